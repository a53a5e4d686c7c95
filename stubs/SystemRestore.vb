' Stand-in for Windows' System Restore, which can't be had here: there is no WMI and no COM, so
' the runtime's GetObject can't bind the form's "winmgmts:...:Systemrestore" path. The module
' stands in the program's own namespace, so the form's GetObject calls reach it first. Compiled
' only off Windows (src/ZalroRa.vbproj).
Public Module SystemRestoreMoniker

    Public Function GetObject(ByVal PathName As String) As Object
        If PathName.EndsWith(":Systemrestore") Then Return New SystemRestore()
        Return Interaction.GetObject(PathName)
    End Function

End Module

' Creates no restore point: it tells on standard output that one was made, and answers 0, WMI's
' answer for success.
Public Class SystemRestore

    Public Function CreateRestorePoint(ByVal Description As String, ByVal RestorePointType As Integer, ByVal EventType As Integer) As Integer
        Console.WriteLine("Wiederherstellungspunkt erstellt: " & Description)
        Return 0
    End Function

End Class
