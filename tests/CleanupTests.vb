''' <summary>
''' These tests cover the cleanup window's analysis (Button4), which only lists, and its cleanup
''' (Button5), which deletes, on a scratch tree that Tree builds through the Helpers module. The
''' shared constructor puts a fake ipconfig first on PATH, so a DNS flush shows up as ipconfig.log
''' in the current folder, which NewScratch has made the scratch folder. Results are compared as
''' sorted snapshots: Rows for the list and Disk for the disk. All tests share environment variables
''' and the current folder, so they rely on test parallelization being turned off.
''' </summary>
Public Class CleanupTests

    ' An ipconfig ahead of the stand-in on PATH, which notes each call in ipconfig.log of the
    ' current folder.
    Shared Sub New()
        ' The Guid gives each run a folder of its own.
        Dim Bin As String = Path.Combine(Path.GetTempPath(), "bin-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Bin)
        ' The script is written with vbLf line endings, because a carriage return would become
        ' part of the interpreter path. It appends its arguments to ipconfig.log relative to
        ' whatever folder is current when it runs.
        IO.File.WriteAllText(Bin & "/ipconfig", "#!/bin/sh" & vbLf & "echo ""$@"" >> ipconfig.log" & vbLf)
        ' The test waits here so the script is already executable before any test starts it.
        Process.Start("chmod", "+x " & Bin & "/ipconfig").WaitForExit()
        ' Because of the Unix ":" separator, this folder is searched before every other PATH
        ' entry.
        Environment.SetEnvironmentVariable("PATH", Bin & ":" & Environment.GetEnvironmentVariable("PATH"))
    End Sub

    ' Two checked categories with files and nested subfolders, one unchecked category, and a
    ' trash.
    Private Shared Function Tree() As String
        ' The sizes are chosen to land on unit boundaries. The checked files total 1024 + 2048 +
        ' 512 + 512 = 4096 bytes (4 KB), and the folder sub holds 2048 + 512 = 2560 bytes (2,5
        ' KB).
        Dim Dir As String = NewScratch()
        Put(Dir & "/u\temp/a.tmp", 1024)
        Put(Dir & "/u\temp/sub/b.tmp", 2048)
        Put(Dir & "/u\temp/sub/deep/f.tmp", 512)
        Put(Dir & "/u\Downloads/c.zip", 512)
        ' This category stays unchecked, so d.png must survive the cleanup.
        Put(Dir & "/u\.thumbnails/d.png", 10)
        ' The trash lies under XDG_DATA_HOME. The cleanup test expects files and info to stay but
        ' be emptied.
        Put(Dir & "/data/Trash/files/old/e.txt", 10)
        Put(Dir & "/data/Trash/info/old.trashinfo", 10)
        Return Dir
    End Function

    ' Every file and folder below a folder, with the size of each file.
    Private Shared Function Disk(ByVal dir As String) As String()
        ' Sizes are added to files only, so a folder can be told apart from an empty file.
        Return Directory.GetFileSystemEntries(dir, "*", SearchOption.AllDirectories).
            Select(Function(p) p & If(IO.File.Exists(p), " " & New FileInfo(p).Length, "")).OrderBy(Function(p) p).ToArray()
    End Function

    ' The rows of the list: path, size and kind.
    Private Shared Function Rows(ByVal form As ZalroRa.ManualClean) As String()
        ' The rows are sorted, so the assertions do not depend on the order in which the window
        ' lists them.
        Return form.ResultList.Items.Cast(Of ListViewItem)().
            Select(Function(i) String.Join(" | ", i.SubItems.Cast(Of ListViewItem.ListViewSubItem)().Select(Function(s) s.Text))).
            OrderBy(Function(r) r).ToArray()
    End Function

    <Fact>
    Public Sub Analysis_ListsTheCheckedCategories_AndChangesNothing()
        Dim Dir As String = Tree()
        Dim Before As String() = Disk(Dir)
        ' Only Downloads (7) and DNS (9) are checked in the report tests, so the temp rows here
        ' come from CheckBox3.
        Using Form = Window("CheckBox3", "CheckBox7", "CheckBox9")
            Form.Button4.PerformClick()
            ' Two slots of the temporary folders name u\temp: each path is listed once, the
            ' folder sub with its content, and the totals are those of the cleanup below.
            Assert.Equal({Dir & "/u\Downloads/c.zip | 512 Byte | Datei",
                          Dir & "/u\temp/a.tmp | 1 KB | Datei",
                          Dir & "/u\temp/sub | 2,5 KB | Ordner",
                          Dir & "/u\temp/sub/b.tmp | 2 KB | Datei",
                          Dir & "/u\temp/sub/deep/f.tmp | 512 Byte | Datei"}, Rows(Form))
            ' The total counts the four files, 1024 + 2048 + 512 + 512 = 4096 bytes. The folder's
            ' 2,5 KB is not added a second time.
            Assert.Equal("Es wurde(n) insgesamt 4 Datei(en) und 1 Ordner entdeckt, mit einer insgesamten Größe von 4 KB!", Form.Label1.Text)
            Assert.Equal(Color.OrangeRed, Form.Label1.ForeColor)
        End Using
        ' Nor is the DNS cache flushed: ipconfig would have noted it by now.
        Threading.Thread.Sleep(1000)
        ' Comparing the whole tree shows that the analysis deleted nothing.
        Assert.Equal(Before, Disk(Dir))
    End Sub

    <Fact>
    Public Sub Cleanup_DeletesTheCheckedCategories_AndEmptiesTheTrash()
        Dim Dir As String = Tree()
        Using Form = Window("CheckBox3", "CheckBox7", "CheckBox9")
            Form.Button5.PerformClick()
            Assert.Equal({Dir & "/u\Downloads/c.zip | 512 Byte | Datei",
                          Dir & "/u\temp/a.tmp | 1 KB | Datei",
                          Dir & "/u\temp/sub | 0 Byte | Ordner",
                          Dir & "/u\temp/sub/b.tmp | 2 KB | Datei",
                          Dir & "/u\temp/sub/deep/f.tmp | 512 Byte | Datei"}, Rows(Form))
            Assert.Equal("Es wurde(n) insgesamt 4 Datei(en) und 1 Ordner gelöscht, mit einer insgesamten Größe von 4 KB!", Form.Label1.Text)
            Assert.Equal(Color.Green, Form.Label1.ForeColor)
        End Using
        ' ipconfig runs on its own: its note of the flush comes a moment later.
        For Wait As Integer = 1 To 50
            ' This polls for up to 50 × 100 ms = 5 s, because ipconfig is not awaited by the
            ' window.
            If IO.File.Exists(Dir & "/ipconfig.log") Then Exit For
            Threading.Thread.Sleep(100)
        Next
        ' The extra pause lets the script finish writing, so the log's size is final when Disk
        ' reads it.
        Threading.Thread.Sleep(100)
        ' The checked folders and the trash folders remain but are empty, the thumbnail survives,
        ' and the log holds one 10-byte call.
        Assert.Equal({Dir & "/data", Dir & "/data/Trash", Dir & "/data/Trash/files", Dir & "/data/Trash/info", Dir & "/ipconfig.log 10",
                      Dir & "/u\.thumbnails", Dir & "/u\.thumbnails/d.png 10", Dir & "/u\Downloads", Dir & "/u\temp"}, Disk(Dir))
    End Sub

    <Fact>
    Public Sub MozillaProfiles_AreTakenFromTheSeventhLineOfProfilesIni()
        Dim Dir As String = NewScratch()
        Dim AppData As String = Dir & "/cfg\"
        ' The Path entry is the seventh line. The expected path below uses a backslash where the
        ' file has a slash.
        IO.File.WriteAllLines(AppData & "Mozilla\Firefox\profiles.ini",
            {"[General]", "StartWithLastProfile=1", "", "[Profile0]", "Name=default", "IsRelative=1", "Path=Profiles/abc.default"})
        Put(AppData & "Mozilla\Firefox\Profiles\abc.default\cookies.sqlite", 10)
        ' Too short a file leaves the profile out of the path.
        IO.File.WriteAllLines(AppData & "Thunderbird\profiles.ini", {"[General]", "StartWithLastProfile=1"})
        Put(AppData & "Thunderbird\\cookies.sqlite", 10)
        Using Form = Window("CheckBox11")
            Form.Button4.PerformClick()
            ' Listed is not sorted, so this checks that Thunderbird comes before Firefox.
            Assert.Equal({AppData & "Thunderbird\\cookies.sqlite", AppData & "Mozilla\Firefox\Profiles\abc.default\cookies.sqlite"}, Listed(Form))
        End Using
    End Sub

    <Fact>
    Public Sub Sizes_AreShownInSteps_Of1024_AndAddedAcrossUnits()
        Dim Dir As String = NewScratch()
        Put(Dir & "/f/a", 1023)
        Put(Dir & "/f/g/b", 1537)
        ' 1023 is below 1024, so it is never divided.
        Assert.Equal("1023 Byte", ZalroRa.Warten.FileSize(Dir & "/f/a"))
        ' 1537 / 1024 = 1.5009, which rounds to "1,5".
        Assert.Equal("1,5 KB", ZalroRa.Warten.FileSize(Dir & "/f/g/b"))
        Assert.Equal("2,5 KB", ZalroRa.Warten.DirSize(Dir & "/f"))
        Assert.Equal("2 KB", ZalroRa.Warten.FileSizeAdd("1,5 KB", "512 Byte"))
        ' 1023,5 MB + 512 KB = 1073217536 + 524288 = 1073741824 bytes, which is exactly 1024^3.
        Assert.Equal("1 GB", ZalroRa.Warten.FileSizeAdd("1023,5 MB", "512 KB"))
    End Sub

    <Fact>
    Public Sub RestorePoint_IsCreatedByAnalysisAndCleanup_WhichThenDeletesAsUsual()
        Dim Dir As String = Tree()
        Dim Output As New StringWriter()
        Dim Before As TextWriter = Console.Out
        ' The SystemRestore object writes to standard output, so capturing the console shows each
        ' restore point that is made.
        Console.SetOut(Output)
        Try
            Using Form = Window("CheckBox7")
                Form.CheckBox10.Checked = True
                Form.Button4.PerformClick()
                Assert.Matches("^Wiederherstellungspunkt erstellt: .+ Backup\r?\n$", Output.ToString())
                Form.Button5.PerformClick()
                ' Analysis and cleanup each make one restore point, so two lines follow after both
                ' buttons.
                Assert.Matches("^(Wiederherstellungspunkt erstellt: .+ Backup\r?\n){2}$", Output.ToString())
                ' Only Downloads is checked, so only c.zip (512 bytes) is deleted.
                Assert.Equal("Es wurde(n) insgesamt 1 Datei(en) und 0 Ordner gelöscht, mit einer insgesamten Größe von 512 Byte!", Form.Label1.Text)
                Assert.Equal(Color.Green, Form.Label1.ForeColor)
            End Using
        Finally
            ' The console is put back even when an assertion fails, so later tests are unaffected.
            Console.SetOut(Before)
        End Try
        Assert.False(IO.File.Exists(Dir & "/u\Downloads/c.zip"))
    End Sub

End Class
