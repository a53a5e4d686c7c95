''' <summary>
''' These tests cover the cleanup window's report (Button1), its user-name masking (Button3) and its
''' all-on and all-off buttons (Button6 and Button7). The User helper answers each modal dialog in
''' turn and records its caption, so the dialogs' order and titles are checked too. WithWindows
''' writes the product name and service pack under HKEY_LOCAL_MACHINE for the report's header, which
''' is state shared across tests that it removes again in a Finally block. Reports are saved into a
''' scratch folder through the save dialog's file name box.
''' </summary>
Public Class WindowTests

    Private Const Key As String = "HKEY_LOCAL_MACHINE\Software\Microsoft\Windows NT\CurrentVersion"

    ' Sets the Windows product name and service pack in the registry (Nothing: no value), runs
    ' the action and removes them again.
    Private Shared Sub WithWindows(ByVal product As String, ByVal servicePack As String, ByVal action As Action)
        ' Registry.SetValue creates the key if it does not exist yet.
        Microsoft.Win32.Registry.SetValue(Key, "ProductName", product)
        ' Passing Nothing leaves CSDVersion unset, so the header shows the product name alone.
        If servicePack IsNot Nothing Then Microsoft.Win32.Registry.SetValue(Key, "CSDVersion", servicePack)
        Try
            action()
        Finally
            ' Substring(19) removes "HKEY_LOCAL_MACHINE\" (18 characters and a backslash), leaving
            ' the subkey path under LocalMachine.
            Using Values = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(Key.Substring(19), True)
                Values.DeleteValue("ProductName", False)
                ' Passing False makes DeleteValue skip a value that was never set, such as
                ' CSDVersion when servicePack is Nothing.
                Values.DeleteValue("CSDVersion", False)
            End Using
        End Try
    End Sub

    <Fact>
    Public Sub Report_AfterAnalysis_IsWrittenAndOpened()
        Dim Dir As String = NewScratch()
        Put(Dir & "/u\Downloads/a.zip", 1536)
        WithWindows("Windows 7 Professional", "Service Pack 1",
            Sub()
                ' The save dialog gets the report path, and "Yes" answers the question of whether
                ' to open it. Disposing User stops its timer.
                Using Form = Window("CheckBox7", "CheckBox9"), Answers As New User("Save:" & Dir & "/report.txt", "Yes")
                    Form.Button4.PerformClick()
                    Form.Button1.PerformClick()
                    ' Exactly two dialogs appear: the save dialog and the question.
                    Assert.Equal({"Logdatei speichern unter ...", "Logdatei gespeichert! Jetzt öffnen?"}, Answers.Captions)
                    ' From the second line on: the first is the product's name.
                    Assert.Equal({"Manuelle Bereinigung - ManualClean",
                                  "Windows 7 Professional - Service Pack 1",
                                  Format(Now, "dd.MM.yyyy") & " - " & Form.time.Text, "",
                                  "Aktivierte Methoden:", "Meine Downloads", "DNS Auflösungscache leeren", "",
                                  "Systemwiederherstellungspunkt erstellen: Aus", "",
                                  "=============================", "Protokoll der Analyse", "=============================", "",
                                  Form.Label1.Text, "", "Gefundene Dateien und Ordner:",
                                  Dir & "/u\Downloads/a.zip - 1,5 KB", "",
                                  "Analyse erfolgreich durchgeführt!"}, IO.File.ReadAllLines(Dir & "/report.txt").Skip(1))
                End Using
            End Sub)
    End Sub

    <Fact>
    Public Sub Report_AfterCleanup_WithoutServicePack_WithRestorePointBox()
        Dim Dir As String = NewScratch()
        Put(Dir & "/u\Downloads/a.zip", 10)
        WithWindows("Windows 7 Professional", Nothing,
            Sub()
                Using Form = Window("CheckBox7"), Answers As New User("Save:" & Dir & "/report.txt", "No")
                    ' The restore point box is checked only after the run, yet the report says
                    ' "Ein". So the report reads the box's state when it is written.
                    Form.Button5.PerformClick()
                    Form.CheckBox10.Checked = True
                    Form.Button1.PerformClick()
                    Dim Report As String() = IO.File.ReadAllLines(Dir & "/report.txt")
                    ' The third line holds only the product name, with no " - " because there is
                    ' no service pack.
                    Assert.Equal("Windows 7 Professional", Report(2))
                    Assert.Contains("Systemwiederherstellungspunkt erstellen: Ein", Report)
                    ' This compares the last nine lines: the cleanup section's title and results.
                    Assert.Equal({"Protokoll der Bereinigung", "=============================", "",
                                  "Es wurde(n) insgesamt 1 Datei(en) und 0 Ordner gelöscht, mit einer insgesamten Größe von 10 Byte!", "",
                                  "Gelöschte Dateien und Ordner:", Dir & "/u\Downloads/a.zip - 10 Byte", "",
                                  "Bereinigung erfolgreich durchgeführt!"}, Report.Skip(Report.Length - 9))
                End Using
            End Sub)
    End Sub

    <Fact>
    Public Sub ReportAndMasking_RefuseBeforeAnyRun_AndACancelledDialogWritesNothing()
        Dim Dir As String = NewScratch()
        Put(Dir & "/u\Downloads/a.zip", 10)
        ' The two "OK" answers dismiss the refusals, and "Cancel" closes the save dialog.
        Using Form = Window("CheckBox7"), Answers As New User("OK", "OK", "Cancel")
            Form.Button1.PerformClick()
            ' Before any run, masking refuses with the same caption as the report and leaves its
            ' button text unchanged.
            Form.Button3.PerformClick()
            Assert.Equal("Benutzername ändern", Form.Button3.Text)
            Form.Button4.PerformClick()
            Form.Button1.PerformClick()
            Assert.Equal({"Logdatei existiert noch nicht!", "Logdatei existiert noch nicht!", "Logdatei speichern unter ..."}, Answers.Captions)
        End Using
        ' Scratch folders such as "u\Downloads" are directories, so finding no files means the
        ' cancelled dialog wrote nothing.
        Assert.Empty(Directory.GetFiles(Dir))
    End Sub

    <Fact>
    Public Sub Masking_HidesTheUserNameInListAndReport_AndPutsItBack()
        Dim Dir As String = NewScratch()
        ' The user profile is named after the real user, so that name appears in the listed paths.
        Environment.SetEnvironmentVariable("userprofile", Dir & "/" & Environment.UserName)
        Put(Dir & "/" & Environment.UserName & "\Downloads/a.zip", 10)
        Using Form = Window("CheckBox7"), Answers As New User("OK", "Save:" & Dir & "/report.txt", "No", "OK")
            Form.Button4.PerformClick()
            Form.Button3.PerformClick()
            ' Masking replaces the user name with "***" in the list.
            Assert.Equal({Dir & "/***\Downloads/a.zip"}, Listed(Form))
            Assert.Equal("Name wiederherstellen", Form.Button3.Text)
            Form.Button1.PerformClick()
            ' A report written while masked carries the masked path.
            Assert.Contains(Dir & "/***\Downloads/a.zip - 10 Byte", IO.File.ReadAllLines(Dir & "/report.txt"))
            ' A second click restores the real name.
            Form.Button3.PerformClick()
            Assert.Equal({Dir & "/" & Environment.UserName & "\Downloads/a.zip"}, Listed(Form))
            Assert.Equal("Benutzername ändern", Form.Button3.Text)
            Assert.Equal({"Benutzername zensiert!", "Logdatei speichern unter ...", "Logdatei gespeichert! Jetzt öffnen?", "Benutzername wiederhergestellt!"}, Answers.Captions)
        End Using
    End Sub

    <Fact>
    Public Sub AllOnAndAllOff_SetEveryCategory_AndLeaveTheRestorePointBox()
        Using Form As New ZalroRa.ManualClean()
            Form.Show()
            ' Every box from 1 to 18 except 10 is a category. CheckBox10 is the restore point box.
            Dim Categories = Enumerable.Range(1, 18).Where(Function(n) n <> 10).Select(Function(n) CType(Form.Controls.Find("CheckBox" & n, True)(0), CheckBox)).ToList()
            Form.CheckBox10.Checked = True
            ' Button7 clears every category but leaves CheckBox10 checked, and Button6 below sets
            ' them all while leaving it unchecked.
            Form.Button7.PerformClick()
            Assert.All(Categories, Sub(c) Assert.False(c.Checked))
            Assert.True(Form.CheckBox10.Checked)
            Form.CheckBox10.Checked = False
            Form.Button6.PerformClick()
            Assert.All(Categories, Sub(c) Assert.True(c.Checked))
            Assert.False(Form.CheckBox10.Checked)
        End Using
    End Sub

End Class
