''' <summary>
''' Helpers of the cleanup window: sizes as display text, the registry and the recycle bin.
''' </summary>
Public Class Warten

    ''' <summary>
    ''' The units rise in steps of 1024, and their order matters twice: SizeText uses the number of
    ''' divisions as the index, and SizeBytes reads the exponent back through Array.IndexOf. Sizes
    ''' of 1024 GB or more stay in GB.
    ''' </summary>
    Private Shared ReadOnly Einheiten As String() = {"Byte", "KB", "MB", "GB"}
    ''' <summary>
    ''' German culture is used for both writing and parsing, so the decimal comma in "1,5 KB" reads
    ''' back the same way whatever the machine's own culture is.
    ''' </summary>
    Private Shared ReadOnly Kultur As Globalization.CultureInfo = Globalization.CultureInfo.GetCultureInfo("de-DE")

    '-- Größe einer Datei als Text --

    Public Shared Function FileSize(ByVal path As String) As String
        ' FileInfo.Length throws FileNotFoundException for a path that does not exist.
        Return SizeText(New IO.FileInfo(path).Length)
    End Function

    '-- Größe eines Ordners mit allen Unterordnern als Text --

    Public Shared Function DirSize(ByVal path As String) As String
        Dim Summe As Long = 0
        ' AllDirectories adds the files of every nested folder, while folders themselves add
        ' nothing, so an empty tree gives "0 Byte". For example, 1023 + 1537 = 2560 bytes gives
        ' "2,5 KB".
        For Each Datei As String In IO.Directory.GetFiles(path, "*", IO.SearchOption.AllDirectories)
            Summe += New IO.FileInfo(Datei).Length
        Next
        Return SizeText(Summe)
    End Function

    '-- Zwei Größenangaben addieren --

    Public Shared Function FileSizeAdd(ByVal total As String, ByVal size As String) As String
        ' Both texts are turned back into bytes before adding. For example, "1,5 KB" + "512 Byte"
        ' is 1536 + 512 = 2048 bytes, which gives "2 KB".
        Return SizeText(CLng(SizeBytes(total) + SizeBytes(size)))
    End Function

    '-- Registrierungswert lesen, z.B. "HKLM\Software\...\ProductName" --

    Public Shared Function RegRead(ByVal path As String) As Object
        ' The text before the last backslash is the key and the text after it is the value name. A
        ' path with no backslash makes Substring throw. Only the "HKLM\" short form is expanded,
        ' because Registry.GetValue needs the full root name; Substring(4) keeps the backslash.
        Dim Schluessel As String = path.Substring(0, path.LastIndexOf("\"))
        If Schluessel.StartsWith("HKLM\") Then Schluessel = "HKEY_LOCAL_MACHINE" & Schluessel.Substring(4)
        Return Microsoft.Win32.Registry.GetValue(Schluessel, path.Substring(path.LastIndexOf("\") + 1), Nothing)
    End Function

    Private Shared Function SizeText(ByVal bytes As Double) As String
        Dim Stufe As Integer = 0
        ' For example, 1537 bytes is divided once and becomes 1.50 KB, while 1023 is never divided
        ' and stays "1023 Byte".
        Do While bytes >= 1024 AndAlso Stufe < Einheiten.Length - 1
            bytes /= 1024
            Stufe += 1
        Loop
        ' Rounding to two places and then the "0.##" format drop trailing zeros, so 2.50 is shown
        ' as "2,5" and 4.00 as "4".
        Return Math.Round(bytes, 2).ToString("0.##", Kultur) & " " & Einheiten(Stufe)
    End Function

    Private Shared Function SizeBytes(ByVal text As String) As Double
        Dim Teile As String() = text.Split(" "c)
        ' The text must be a number, one space, then a unit from Einheiten. For example, "512 KB"
        ' gives 512 × 1024^1 = 524288 bytes.
        Return Double.Parse(Teile(0), Kultur) * 1024 ^ Array.IndexOf(Einheiten, Teile(1))
    End Function

    '-- Papierkorb (shell32) --

    Friend NotInheritable Class clsSafeNativeMethods

        ''' <summary>
        ''' Both declarations bind to shell32 exports by name, and both are called through this
        ''' nested class.
        ''' </summary>
        <System.Runtime.InteropServices.DllImport("shell32.dll")>
        Public Shared Function SHEmptyRecycleBin(ByVal hwnd As Integer, ByVal pszRootPath As String, ByVal dwFlags As Integer) As Integer
        End Function

        <System.Runtime.InteropServices.DllImport("shell32.dll")>
        Public Shared Function SHUpdateRecycleBinIcon() As Integer
        End Function

    End Class

End Class
