Imports System.Threading
Imports System.IO

''' <summary>
''' Manual cleanup form. The checked categories choose the paths. Analyse lists matching files and
''' folders, and cleanup deletes them and lists only what it actually deleted. The list then feeds
''' the user name masking and the saved report.
''' </summary>
Public Class ManualClean

    '-- X Schließen Button --

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' This handler carries no Handles clause; Button1_Click_1 below is the one that declares
        ' Handles Button1.Click and writes the report. Calling Close here closes only this form,
        ' while Button2 ends the whole application.
        Me.Close()
    End Sub

    '-- Load Ereignis --

    Private Sub ManualClean_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Focus goes to the cleanup button, so Enter or Space starts a cleanup right away.
        Button5.Select()
    End Sub

    '-- Button - Bereinigung starten - --

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click

        ' Items.Count is an Integer used as a condition, and any nonzero count is True. Clearing
        ' first makes the list and the totals cover only this run.
        If Me.ResultList.Items.Count Then
            ' The Button3 caption is not reset here. If names were masked after an earlier run,
            ' the caption still offers to restore them, while the new rows carry the plain user
            ' name. A press then only turns "***" back into the name, and rows without it stay as
            ' they are.
            Me.ResultList.Items.Clear()
        End If

        ' Label1 is both the status line and, through its colour, the run-type flag that the save
        ' handler reads. Red marks a run in progress. Only the last lines of this handler turn it
        ' green, and only the end of the analysis turns it orange-red.
        Label1.Text = "Die Bereinigung läuft, bitte haben Sie etwas Geduld ..."
        Label1.ForeColor = Color.Red

        ' The sleep and the whole rest of the handler run on the UI thread. The form stays
        ' unresponsive for this second and for the full duration of the cleanup, because no work
        ' is moved to another thread and no messages are pumped in between.
        Thread.Sleep(1000)

        '-- Erstellen eines Systemwiederherstellungspunkt --

        Dim wmi As Object

        ' CheckBox10 is the only box that decides on a restore point. The select-all and clear-all
        ' buttons never change it, and the report writes its state on a line of its own rather
        ' than in the list of categories.
        If CheckBox10.Checked = True Then
            ' The restore point is created before anything is deleted, so it holds the state
            ' before cleanup. The call is late-bound on Object. An exception here leaves the
            ' handler before any deletion.
            wmi = GetObject("winmgmts:\\.\root\default:Systemrestore")
            ' The three arguments go positionally to the late-bound createrestorepoint call: a
            ' description text and two fixed numbers, passed unchanged. Its return value is
            ' discarded, so a restore point that is refused without an exception does not stop the
            ' run.
            wmi.createrestorepoint("VelmeTec Cleaner Backup", 0, 100)
        End If

        '-- Anfangszeit aufzeichnen --

        time.Text = Format(Now, "HH:mm:ss") & " Uhr"

        '-- Umgebungsvariablen --

        Dim AllUsProfile As String = Environment.GetEnvironmentVariable("allusersprofile", EnvironmentVariableTarget.Process) & "\"
        ' GetFolderPath returns the roaming application data folder of the current user without a
        ' trailing separator. Every later AppData.Replace(Environment.UserName, ...) assumes that
        ' the user name appears literally in this path. If it does not, the replaced path is
        ' simply the user's own folder again.
        Dim AppData As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\"
        ' Each base path gets a trailing "\" so names can be appended directly. The GetFolderPath
        ' results used inline below have no trailing separator, and those lines add "\"
        ' themselves. An unset variable leaves just "\", which is the root of the current drive.
        Dim UserProfile As String = Environment.GetEnvironmentVariable("userprofile", EnvironmentVariableTarget.Process) & "\"
        ' Ordner(6) uses TempPath as it stands, with the trailing backslash added here.
        ' Directory.Exists and the GetFiles calls accept a folder path with or without that final
        ' separator.
        Dim TempPath As String = My.Computer.FileSystem.SpecialDirectories.Temp & "\"
        ' windir is read from the machine-level environment. The other variables come from this
        ' process's environment.
        Dim Windows As String = Environment.GetEnvironmentVariable("windir", EnvironmentVariableTarget.Machine) & "\"
        ' With SystemDrive set to "C:", adding "\" gives "C:\", and Ordner(15) becomes "C:\Logs".
        ' The other base variables work the same way, with names appended directly after the
        ' backslash.
        Dim SystemDrive As String = Environment.GetEnvironmentVariable("systemdrive", EnvironmentVariableTarget.Process) & "\"
        ' CommonProgramFiles feeds folder slots 60 and 126 and file slots 28 to 30. All of these
        ' append names directly after the backslash added here.
        Dim CommonProgramFiles As String = Environment.GetEnvironmentVariable("commonprogramfiles", EnvironmentVariableTarget.Process) & "\"
        ' LocalAppData is the non-roaming counterpart of AppData. The cache slots for the browsers
        ' use it together with the relative profile path read from the roaming profiles.ini, so
        ' the two roots must stay paired the way the slots below combine them.
        Dim LocalAppData As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\"

        '-- Variablen zur Zensur aller Ordner - Sofern notwendig --

        Dim UserProfileCensor As String = UserProfile.Replace(Environment.UserName, "Default User")
        ' ProgramFiles is used for slots 57 to 59 and 123 to 125, for file slot 27 and for the
        ' *.tmp scan further down. Each of these appends a folder name straight after the added
        ' backslash.
        Dim ProgramFiles As String = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles) & "\"
        ' Despite its name, Systemroot holds the System folder, system32, because it is taken from
        ' SpecialFolder.System. So Ordner(30) resolves to the system32 folder & "wbem\Logs", and
        ' slot 34 to system32 & "LogFiles", which is the same folder that slot 40 builds from
        ' Windows & "system32\LogFiles".
        Dim Systemroot As String = Environment.GetFolderPath(Environment.SpecialFolder.System) & "\"
        ' Startup has no trailing separator at this point. The If below strips its last folder
        ' name to reach the Programs folder above it, and slots 61, 62, 127 and 128 then append
        ' folder names to the masked form of that path.
        Dim Startup As String = Environment.GetFolderPath(Environment.SpecialFolder.Startup)

        '-- Variablen zur Zensur aller Ordner - Pflicht --

        If Startup.Contains("Autostart") Then  'WinXP
            ' Example: "...\Start Menu\Programs\Autostart" becomes "...\Start Menu\Programs\".
            ' Replace removes every "\Autostart" in the path, not only the last one.
            Startup = Startup.Replace("\Autostart", "") & "\"
        ElseIf Startup.Contains("Startup") Then 'Vista | Win7
            ' Example: "C:\Users\name\AppData\Roaming\Microsoft\Windows\Start
            ' Menu\Programs\Startup" becomes "...\Start Menu\Programs\". If neither folder name
            ' matches, Startup gets no trailing "\" and the names added later are joined to it
            ' directly.
            Startup = Startup.Replace("\Startup", "") & "\"
        End If
        ' String.Replace is case-sensitive and replaces every occurrence. For example,
        ' "C:\Users\name\...\Programs\" becomes "C:\Users\All Users\...\Programs\". If the casing
        ' of the name in the path differs from Environment.UserName, nothing is replaced and the
        ' current user's folder is used. The same rule applies to every
        ' .Replace(Environment.UserName, ...) below.
        Dim StartupCensor As String = Startup.Replace(Environment.UserName, "All Users")

        '-- Variablen für aktuellen Benutzer und Firefox 3 ermitteln --

        Button1.Enabled = False
        ' All four command buttons are disabled together, including the cleanup button itself, so
        ' no second run, analysis or save can start from this form until the end of the handler
        ' enables them again. If an exception escapes the handler before that point, they stay
        ' disabled.
        Button4.Enabled = False
        Button3.Enabled = False
        Button5.Enabled = False

        ' Nothing is the fallback. In a string concatenation, Nothing adds no characters, so
        ' without a profile slot 45 becomes LocalAppData & "Mozilla\Firefox\\Cache", with two
        ' backslashes in a row, instead of a profile-specific folder.
        Dim CurrentProfile As String = Nothing
        Try
            ' Index 6 is the seventh line of profiles.ini, which is taken to be the Path= entry of
            ' the profile in use. A missing file, or one with fewer than seven lines, throws into
            ' the empty Catch and leaves CurrentProfile as Nothing.
            CurrentProfile = File.ReadAllLines(AppData & "Mozilla\Firefox\profiles.ini")(6)
            ' Keeps the first character and drops the next five, so the line
            ' "Path=Profiles/abc.default" becomes "Profiles/abc.default", then
            ' "Profiles\abc.default" after the slash swap. The result is only right when the value
            ' starts with the same letter as the key, as "Profiles" does after "Path=".
            CurrentProfile = CurrentProfile.Remove(1, 5)
            CurrentProfile = CurrentProfile.Replace("/", "\")
        Catch
        End Try

        Dim CurrentProfileTb As String = Nothing
        Try
            ' profiles.ini is read from the roaming folder, AppData. The cache slot built from
            ' CurrentProfileTb uses LocalAppData, while file slots 13 and 14 use AppData, the same
            ' relative profile path under two roots.
            CurrentProfileTb = File.ReadAllLines(AppData & "Thunderbird\profiles.ini")(6)
            ' Same seventh-line rule as for Firefox. On any failure CurrentProfileTb stays
            ' Nothing.
            CurrentProfileTb = CurrentProfileTb.Remove(1, 5)
            CurrentProfileTb = CurrentProfileTb.Replace("/", "\")
        Catch
        End Try

        '-- Initialisieren der benötigten Arrays --

        Dim Ordner(132) As String
        ' Ordner(132) and Dateien(32) declare upper bounds, which gives 133 and 33 slots. Slot 0
        ' is never filled because every loop runs from 1 to Count - 1, that is to 132 and 32. A
        ' new path needs a larger bound here and in the Analyse handler, or its assignment throws
        ' IndexOutOfRangeException.
        Dim Dateien(32) As String

        '-- Ordner und Dateien auflisten --

        '-- Windows --

        If CheckBox8.Checked = True Then Ordner(1) = AppData.Replace(Environment.UserName, "All Users") & "Microsoft\Dr Watson"
        ' A slot is filled only when its category box is checked, and unchecked slots stay
        ' Nothing. The Analyse handler fills the same slot numbers with the same paths, and both
        ' lists must be changed together or analysis and cleanup cover different sets.
        If CheckBox1.Checked = True Then Ordner(2) = Environment.GetFolderPath(Environment.SpecialFolder.Recent)
        ' The same relative folder name appears twice: slot 3 under the roaming folder and slot 10
        ' under the local one. Each is tried on its own, and a missing one contributes nothing.
        If CheckBox8.Checked = True Then Ordner(3) = AppData & "Microsoft\OIS"

        '-- Programme --

        If CheckBox2.Checked = True Then Ordner(4) = AppData & "Adobe\Flash Player"
        If CheckBox2.Checked = True Then Ordner(5) = AppData & "Macromedia\Flash Player\"

        ' Slot 6 is the current user's temp folder. Files that running programs hold open fail to
        ' delete in the empty Catch blocks and are not listed, so a busy temp folder can report
        ' far fewer files than the analysis found.
        If CheckBox3.Checked = True Then Ordner(6) = TempPath
        If CheckBox4.Checked = True Then Ordner(7) = Environment.GetFolderPath(Environment.SpecialFolder.History)

        If CheckBox3.Checked = True Then Ordner(8) = Environment.GetFolderPath(Environment.SpecialFolder.InternetCache)
        ' Slot 9 lies below slot 8. The recursive passes for slot 8 already reach its files, so by
        ' the time slot 9 comes up the file pass only finds what could not be deleted the first
        ' time.
        If CheckBox3.Checked = True Then Ordner(9) = Environment.GetFolderPath(Environment.SpecialFolder.InternetCache) & "\Content.IE5"

        If CheckBox8.Checked = True Then Ordner(10) = LocalAppData & "Microsoft\OIS"
        ' Two folder names are tried for the same purpose: slot 11 with a German name and slot 12
        ' with the English one. Whichever is missing is skipped by Directory.Exists in the
        ' attribute pass and by the caught exception in the delete passes.
        If CheckBox1.Checked = True Then Ordner(11) = AppData & "Microsoft\Office\Zuletzt verwendet"
        If CheckBox1.Checked = True Then Ordner(12) = AppData & "Microsoft\Office\Recent"
        If CheckBox8.Checked = True Then Ordner(13) = LocalAppData & "Microsoft\CD Burning"

        ' Slot 14 is the current user's cookie folder as reported by the system. Slots 17 and 75
        ' point at the cookie folder of the masked "Default User" profile, and slots 69 and 70 and
        ' 118 and 119 at the service profiles.
        If CheckBox5.Checked = True Then Ordner(14) = Environment.GetFolderPath(Environment.SpecialFolder.Cookies)

        If CheckBox6.Checked = True Then Ordner(15) = SystemDrive & "Logs"
        ' Replacing the user name in AppData points this slot at the same relative folder inside
        ' the "Default User" profile. If the name does not appear in AppData, the slot is the
        ' current user's own folder.
        If CheckBox8.Checked = True Then Ordner(16) = AppData.Replace(Environment.UserName, "Default User") & "Microsoft\Internet Explorer"
        If CheckBox5.Checked = True Then Ordner(17) = UserProfileCensor & "Cookies"
        ' If the user name does not appear literally in TempPath, Replace leaves it unchanged and
        ' slot 18 is the same folder as slot 6. That folder is then processed again, and the later
        ' pass only sees what the first one left.
        If CheckBox3.Checked = True Then Ordner(18) = TempPath.Replace(Environment.UserName, "Default User")
        If CheckBox3.Checked = True Then Ordner(19) = Environment.GetFolderPath(Environment.SpecialFolder.InternetCache).Replace(Environment.UserName, "Default User")

        If CheckBox4.Checked = True Then Ordner(20) = Environment.GetFolderPath(Environment.SpecialFolder.History).Replace(Environment.UserName, "Default User")
        If CheckBox1.Checked = True Then Ordner(21) = Environment.GetFolderPath(Environment.SpecialFolder.Recent).Replace(Environment.UserName, "Default User")

        ' Slot 22 builds exactly the same string as slot 1, and slot 80 repeats it a third time.
        ' All three are filled by the same box.
        If CheckBox8.Checked = True Then Ordner(22) = AppData.Replace(Environment.UserName, "All Users") & "Microsoft\Dr Watson"
        If CheckBox3.Checked = True Then Ordner(23) = AppData.Replace(Environment.UserName, "All Users") & "TEMP"

        If CheckBox3.Checked = True Then Ordner(24) = UserProfile & "temp"
        ' Windows & "Temp" is the system-wide temp folder below the Windows folder. Deleting there
        ' depends on the rights of the running process, and every refused delete is swallowed
        ' without a row.
        If CheckBox3.Checked = True Then Ordner(25) = Windows & "Temp"

        If CheckBox18.Checked = True Then Ordner(26) = AppData.Replace(Environment.UserName, "All Users") & "Symantec\LiveUpdate\Downloads"
        ' UserProfile already ends in a backslash, so slot 27 becomes UserProfile & ".thumbnails",
        ' a folder directly in the profile. Slot 85 builds the same string again.
        If CheckBox18.Checked = True Then Ordner(27) = UserProfile & ".thumbnails"

        If CheckBox6.Checked = True Then Ordner(28) = Windows & "Logs"
        If CheckBox8.Checked = True Then Ordner(29) = LocalAppData & "Microsoft\Office"
        If CheckBox6.Checked = True Then Ordner(30) = Systemroot & "wbem\Logs"
        If CheckBox8.Checked = True Then Ordner(31) = AppData.Replace(Environment.UserName, "All Users") & "Microsoft\Media Index"
        ' History.IE5 lies below the History folder of slot 7. Slot 7's recursive passes reach
        ' these files first, and when CheckBox4 is checked, slot 32 and its twin slot 90 only see
        ' files that were left behind.
        If CheckBox4.Checked = True Then Ordner(32) = Environment.GetFolderPath(Environment.SpecialFolder.History) & "\History.IE5"

        ' CatRoot2 is taken below the System folder. Files there that the system keeps open cannot
        ' be deleted; those fall into the empty Catch and are not listed.
        If CheckBox8.Checked = True Then Ordner(33) = Systemroot & "CatRoot2"
        If CheckBox6.Checked = True Then Ordner(34) = Systemroot & "LogFiles"

        If CheckBox8.Checked = True Then Ordner(35) = Windows & "Debug"

        If CheckBox8.Checked = True Then Ordner(36) = AppData & "Microsoft\Windows\Caches"

        ' AllUsProfile comes from the allusersprofile environment variable, with a backslash
        ' added. Slot 37 and its twin slot 95 append the same relative path to it that slots 36
        ' and 94 append to the roaming folder.
        If CheckBox8.Checked = True Then Ordner(37) = AllUsProfile & "Microsoft\Windows\Caches"
        If CheckBox8.Checked = True Then Ordner(38) = AppData & "Microsoft\Outlook"

        If CheckBox6.Checked = True Then Ordner(39) = Windows & "security\logs"
        If CheckBox6.Checked = True Then Ordner(40) = Windows & "system32\LogFiles"

        If CheckBox8.Checked = True Then Ordner(41) = AppData & "Microsoft\MSN Messenger"

        ' This log folder is taken below the "All Users" form of AppData. Slot 100 repeats it, and
        ' the *.tmp scan further down covers the program folder of the same box.
        If CheckBox15.Checked = True Then Ordner(42) = AppData.Replace(Environment.UserName, "All Users") & "Avira\AntiVir Desktop\LOGFILES"
        If CheckBox18.Checked = True Then Ordner(43) = AppData & "dvdcss"
        If CheckBox6.Checked = True Then Ordner(44) = Windows & "SoftwareDistribution\DataStore\Logs"

        '-- Internetbrowser --

        If CheckBox11.Checked = True Then Ordner(45) = LocalAppData & "Mozilla\Firefox\" & CurrentProfile & "\Cache"
        ' With CurrentProfile = "Profiles\abc.default", slot 46 becomes LocalAppData &
        ' "Mozilla\Firefox\Profiles\abc.default\OfflineCache". Slots 45 and 46 differ only in the
        ' last folder name.
        If CheckBox11.Checked = True Then Ordner(46) = LocalAppData & "Mozilla\Firefox\" & CurrentProfile & "\OfflineCache"
        ' CurrentProfileTb feeds this cache slot and the file slots 13 and 14. If profiles.ini
        ' could not be read, all three paths lack the profile part and point one level higher than
        ' intended.
        If CheckBox11.Checked = True Then Ordner(47) = LocalAppData & "Thunderbird\" & CurrentProfileTb & "\Cache"

        If CheckBox16.Checked = True Then Ordner(48) = AppData.Replace(Environment.UserName, "All Users") & "Spybot - Search & Destroy\Logs"
        ' Slot 49 is repeated as slot 103, and slot 132 builds a parent folder of both, so a
        ' checked CheckBox18 also reaches this cache through slot 132's passes.
        If CheckBox12.Checked = True Then Ordner(49) = LocalAppData & "Google\Chrome\User Data\Default\Cache"

        ' Slots 50 and 51 read from the local folder and slot 52 from the roaming one. The repeats
        ' 104 to 107 follow the same split, with slots 105 and 106 holding the same string.
        If CheckBox14.Checked = True Then Ordner(50) = LocalAppData & "Opera\Opera\cache"
        If CheckBox14.Checked = True Then Ordner(51) = LocalAppData & "Opera\Opera\profile\cache"
        If CheckBox14.Checked = True Then Ordner(52) = AppData & "Opera\Opera\sessions"

        ' These slots append Library folders directly to the profile folder. Where no such folder
        ' exists, the attribute pass skips it through Directory.Exists and the delete passes
        ' through the caught exception.
        If CheckBox13.Checked = True Then Ordner(53) = UserProfile & "Library\Caches\com.apple.safari"
        If CheckBox13.Checked = True Then Ordner(54) = UserProfile & "Library\Caches\Safari"
        If CheckBox13.Checked = True Then Ordner(55) = UserProfile & "Library\Cookies"
        If CheckBox13.Checked = True Then Ordner(56) = UserProfile & "Library\Safari\Icons"

        ' Slots 57 to 62 name whole program folders. As in every folder entry, the files and
        ' subfolders inside are deleted, while the named folder itself stays, even when it ends up
        ' empty.
        If CheckBox17.Checked = True Then Ordner(57) = ProgramFiles & "MyWebSearch"
        If CheckBox17.Checked = True Then Ordner(58) = ProgramFiles & "AskBar"
        If CheckBox17.Checked = True Then Ordner(59) = ProgramFiles & "Gator.com"
        If CheckBox17.Checked = True Then Ordner(60) = CommonProgramFiles & "GMT"
        ' StartupCensor is the Programs menu path of the "All Users" profile once the user name
        ' has been replaced, so slots 61 and 62 are folders of those names in that shared menu.
        If CheckBox17.Checked = True Then Ordner(61) = StartupCensor & "Gator eWallet"
        If CheckBox17.Checked = True Then Ordner(62) = StartupCensor & "GAIN Publishing"

        '-- Services --

        If CheckBox3.Checked = True Then Ordner(63) = TempPath.Replace(Environment.UserName, "NetworkService")
        ' Replacing the user name points the current user's folder at the NetworkService profile.
        ' For example, "C:\Users\name\AppData\Local\Temp\" becomes
        ' "C:\Users\NetworkService\AppData\Local\Temp\". The LocalService lines work the same way.
        If CheckBox3.Checked = True Then Ordner(64) = Environment.GetFolderPath(Environment.SpecialFolder.InternetCache).Replace(Environment.UserName, "NetworkService")
        If CheckBox3.Checked = True Then Ordner(65) = TempPath.Replace(Environment.UserName, "LocalService")
        If CheckBox3.Checked = True Then Ordner(66) = Environment.GetFolderPath(Environment.SpecialFolder.InternetCache).Replace(Environment.UserName, "LocalService")

        If CheckBox4.Checked = True Then Ordner(67) = Environment.GetFolderPath(Environment.SpecialFolder.History).Replace(Environment.UserName, "LocalService")
        If CheckBox4.Checked = True Then Ordner(68) = Environment.GetFolderPath(Environment.SpecialFolder.History).Replace(Environment.UserName, "NetworkService")

        If CheckBox5.Checked = True Then Ordner(69) = Environment.GetFolderPath(Environment.SpecialFolder.Cookies).Replace(Environment.UserName, "LocalService")
        If CheckBox5.Checked = True Then Ordner(70) = Environment.GetFolderPath(Environment.SpecialFolder.Cookies).Replace(Environment.UserName, "NetworkService")

        '-- Dritthersteller --

        If CheckBox8.Checked = True Then Ordner(71) = LocalAppData & "Microsoft\Windows\Explorer"
        ' Slot 72 is the Downloads folder below Documents, and slot 73 is Downloads directly in
        ' the profile. With CheckBox7 checked, every file in them and every subfolder below them
        ' is deleted, not only temporary ones.
        If CheckBox7.Checked = True Then Ordner(72) = Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\Downloads"
        If CheckBox7.Checked = True Then Ordner(73) = UserProfile & "Downloads"
        ' Slot 74 is a whole folder below the roaming application data, and its entire content is
        ' deleted when CheckBox18 is checked.
        If CheckBox18.Checked = True Then Ordner(74) = AppData & "TeamViewer"

        ' From this slot to slot 128, each entry repeats an earlier slot under the same box: 75
        ' matches 17, 76 to 85 match 18 to 27, 86 to 102 match 28 to 44, 103 matches 49, 104 to
        ' 111 match 50 to 56, 112 to 121 match 63 to 72, 122 matches 48, and 123 to 128 match 57
        ' to 62. Only slots 129 to 132 are new.
        If CheckBox5.Checked = True Then Ordner(75) = UserProfileCensor & "Cookies"
        If CheckBox3.Checked = True Then Ordner(76) = TempPath.Replace(Environment.UserName, "Default User")
        If CheckBox3.Checked = True Then Ordner(77) = Environment.GetFolderPath(Environment.SpecialFolder.InternetCache).Replace(Environment.UserName, "Default User")

        If CheckBox4.Checked = True Then Ordner(78) = Environment.GetFolderPath(Environment.SpecialFolder.History).Replace(Environment.UserName, "Default User")
        If CheckBox1.Checked = True Then Ordner(79) = Environment.GetFolderPath(Environment.SpecialFolder.Recent).Replace(Environment.UserName, "Default User")

        If CheckBox8.Checked = True Then Ordner(80) = AppData.Replace(Environment.UserName, "All Users") & "Microsoft\Dr Watson"

        If CheckBox3.Checked = True Then Ordner(81) = AppData.Replace(Environment.UserName, "All Users") & "TEMP"
        If CheckBox3.Checked = True Then Ordner(82) = UserProfile & "temp"
        If CheckBox3.Checked = True Then Ordner(83) = Windows & "Temp"

        If CheckBox18.Checked = True Then Ordner(84) = AppData.Replace(Environment.UserName, "All Users") & "Symantec\LiveUpdate\Downloads"
        If CheckBox18.Checked = True Then Ordner(85) = UserProfile & ".thumbnails"

        If CheckBox6.Checked = True Then Ordner(86) = Windows & "Logs"
        If CheckBox8.Checked = True Then Ordner(87) = LocalAppData & "Microsoft\Office"
        If CheckBox6.Checked = True Then Ordner(88) = Systemroot & "wbem\Logs"
        If CheckBox8.Checked = True Then Ordner(89) = AppData.Replace(Environment.UserName, "All Users") & "Microsoft\Media Index"
        If CheckBox4.Checked = True Then Ordner(90) = Environment.GetFolderPath(Environment.SpecialFolder.History) & "\History.IE5"

        If CheckBox8.Checked = True Then Ordner(91) = Systemroot & "CatRoot2"
        If CheckBox6.Checked = True Then Ordner(92) = Systemroot & "LogFiles"

        If CheckBox8.Checked = True Then Ordner(93) = Windows & "Debug"
        If CheckBox8.Checked = True Then Ordner(94) = AppData & "Microsoft\Windows\Caches"
        If CheckBox8.Checked = True Then Ordner(95) = AllUsProfile & "Microsoft\Windows\Caches"
        If CheckBox8.Checked = True Then Ordner(96) = AppData & "Microsoft\Outlook"

        If CheckBox6.Checked = True Then Ordner(97) = Windows & "security\logs"
        If CheckBox6.Checked = True Then Ordner(98) = Windows & "system32\LogFiles"

        If CheckBox8.Checked = True Then Ordner(99) = AppData & "Microsoft\MSN Messenger"

        If CheckBox15.Checked = True Then Ordner(100) = AppData.Replace(Environment.UserName, "All Users") & "Avira\AntiVir Desktop\LOGFILES"
        If CheckBox18.Checked = True Then Ordner(101) = AppData & "dvdcss"
        If CheckBox6.Checked = True Then Ordner(102) = Windows & "SoftwareDistribution\DataStore\Logs"

        If CheckBox12.Checked = True Then Ordner(103) = LocalAppData & "Google\Chrome\User Data\Default\Cache"

        If CheckBox14.Checked = True Then Ordner(104) = LocalAppData & "Opera\Opera\cache"
        If CheckBox14.Checked = True Then Ordner(105) = LocalAppData & "Opera\Opera\profile\cache"
        If CheckBox14.Checked = True Then Ordner(106) = LocalAppData & "Opera\Opera\profile\cache"
        If CheckBox14.Checked = True Then Ordner(107) = AppData & "Opera\Opera\sessions"

        If CheckBox13.Checked = True Then Ordner(108) = UserProfile & "Library\Caches\com.apple.safari"
        If CheckBox13.Checked = True Then Ordner(109) = UserProfile & "Library\Caches\Safari"
        If CheckBox13.Checked = True Then Ordner(110) = UserProfile & "Library\Cookies"
        If CheckBox13.Checked = True Then Ordner(111) = UserProfile & "Library\Safari\Icons"

        If CheckBox3.Checked = True Then Ordner(112) = TempPath.Replace(Environment.UserName, "NetworkService")
        If CheckBox3.Checked = True Then Ordner(113) = Environment.GetFolderPath(Environment.SpecialFolder.InternetCache).Replace(Environment.UserName, "NetworkService")
        If CheckBox3.Checked = True Then Ordner(114) = TempPath.Replace(Environment.UserName, "LocalService")
        If CheckBox3.Checked = True Then Ordner(115) = Environment.GetFolderPath(Environment.SpecialFolder.InternetCache).Replace(Environment.UserName, "LocalService")

        If CheckBox4.Checked = True Then Ordner(116) = Environment.GetFolderPath(Environment.SpecialFolder.History).Replace(Environment.UserName, "LocalService")
        If CheckBox4.Checked = True Then Ordner(117) = Environment.GetFolderPath(Environment.SpecialFolder.History).Replace(Environment.UserName, "NetworkService")

        If CheckBox5.Checked = True Then Ordner(118) = Environment.GetFolderPath(Environment.SpecialFolder.Cookies).Replace(Environment.UserName, "LocalService")
        If CheckBox5.Checked = True Then Ordner(119) = Environment.GetFolderPath(Environment.SpecialFolder.Cookies).Replace(Environment.UserName, "NetworkService")

        If CheckBox8.Checked = True Then Ordner(120) = LocalAppData & "Microsoft\Windows\Explorer"
        If CheckBox7.Checked = True Then Ordner(121) = Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\Downloads"

        If CheckBox16.Checked = True Then Ordner(122) = AppData.Replace(Environment.UserName, "All Users") & "Spybot - Search & Destroy\Logs"
        If CheckBox17.Checked = True Then Ordner(123) = ProgramFiles & "MyWebSearch"
        If CheckBox17.Checked = True Then Ordner(124) = ProgramFiles & "AskBar"
        If CheckBox17.Checked = True Then Ordner(125) = ProgramFiles & "Gator.com"
        If CheckBox17.Checked = True Then Ordner(126) = CommonProgramFiles & "GMT"
        If CheckBox17.Checked = True Then Ordner(127) = StartupCensor & "Gator eWallet"
        If CheckBox17.Checked = True Then Ordner(128) = StartupCensor & "GAIN Publishing"

        ' Slots 129 to 131 are folders directly in the profile folder. Like every folder entry,
        ' only their content is deleted, and the folders themselves remain.
        If CheckBox8.Checked = True Then Ordner(129) = UserProfile & "Tracing"
        If CheckBox8.Checked = True Then Ordner(130) = UserProfile & "IETldCache"
        If CheckBox8.Checked = True Then Ordner(131) = UserProfile & "IECompatCache"

        ' Slot 132 is the whole LocalAppData & "Google" folder, a parent of slots 49 and 103. With
        ' CheckBox18 checked, every file and subfolder below it is deleted, not only the cache.
        If CheckBox18.Checked = True Then Ordner(132) = LocalAppData & "Google"

        '-- Dateien --

        If CheckBox6.Checked = True Then Dateien(1) = Windows & "0.log"
        ' Dateien holds single files. Their loop runs after the attribute pass and before any
        ' folder is emptied, so a file that also lies inside a folder slot is listed by this loop,
        ' as a row of its own.
        If CheckBox6.Checked = True Then Dateien(2) = Windows & "SchedLgU.txt"
        If CheckBox6.Checked = True Then Dateien(3) = Windows & "setupapi.log"
        If CheckBox6.Checked = True Then Dateien(4) = Windows & "system32\setupmssbei.log"

        ' This file is named in the "All Users" form of AppData, next to the log folder of slots
        ' 48 and 122, which the same box covers.
        If CheckBox16.Checked = True Then Dateien(5) = AppData.Replace(Environment.UserName, "All Users") & "Spybot - Search & Destroy\Statistics.ini"
        ' Each file name is tried in two places, inside the profile subfolder and in the folder
        ' above it. Whichever does not exist fails File.Exists and adds no row.
        If CheckBox14.Checked = True Then Dateien(6) = AppData & "Opera\Opera\profile\cookies4.dat"
        If CheckBox14.Checked = True Then Dateien(7) = AppData & "Opera\Opera\cookies4.dat"
        If CheckBox14.Checked = True Then Dateien(8) = AppData & "Opera\Opera\profile\global.dat"
        If CheckBox14.Checked = True Then Dateien(9) = AppData & "Opera\Opera\global.dat"

        ' Both History.plist and Verlauf.plist are tried below the same folder. A missing one adds
        ' nothing, and the two are listed separately when both exist.
        If CheckBox13.Checked = True Then Dateien(10) = UserProfile & "Library\Safari\History.plist"
        If CheckBox13.Checked = True Then Dateien(11) = UserProfile & "Library\Safari\Downloads.plist"
        If CheckBox13.Checked = True Then Dateien(12) = UserProfile & "Library\Safari\Verlauf.plist"

        ' These two files use AppData, the root where profiles.ini was read, while cache slot 47
        ' uses LocalAppData with the same relative profile path.
        If CheckBox11.Checked = True Then Dateien(13) = AppData & "Thunderbird\" & CurrentProfileTb & "\cookies.sqlite"
        If CheckBox11.Checked = True Then Dateien(14) = AppData & "Thunderbird\" & CurrentProfileTb & "\downloads.sqlite"

        ' The four browser files are deleted only when the profile could be read. Without it, the
        ' path lacks the profile part, and File.Exists is then checked for a file directly in the
        ' parent folder.
        If CheckBox11.Checked = True Then Dateien(15) = AppData & "Mozilla\Firefox\" & CurrentProfile & "\formhistory.sqlite"
        If CheckBox11.Checked = True Then Dateien(16) = AppData & "Mozilla\Firefox\" & CurrentProfile & "\cookies.sqlite"
        If CheckBox11.Checked = True Then Dateien(17) = AppData & "Mozilla\Firefox\" & CurrentProfile & "\sessionstore.js"
        If CheckBox11.Checked = True Then Dateien(18) = AppData & "Mozilla\Firefox\" & CurrentProfile & "\downloads.sqlite"

        ' Slots 19 to 26 are fixed file names below the System folder and its drivers subfolder.
        ' On a system without them, File.Exists is False and nothing is listed or deleted.
        If CheckBox17.Checked = True Then Dateien(19) = Systemroot & "tdssadw.dll"
        If CheckBox17.Checked = True Then Dateien(20) = Systemroot & "tdssl.dll"
        If CheckBox17.Checked = True Then Dateien(21) = Systemroot & "tdssserf.dll"
        If CheckBox17.Checked = True Then Dateien(22) = Systemroot & "tdssmain.dll"
        If CheckBox17.Checked = True Then Dateien(23) = Systemroot & "tdssinit.dll"
        If CheckBox17.Checked = True Then Dateien(24) = Systemroot & "tdsslog.dll"
        If CheckBox17.Checked = True Then Dateien(25) = Systemroot & "tdssservers.dat"
        If CheckBox17.Checked = True Then Dateien(26) = Systemroot & "drivers\tdssserv.sys"
        ' This file lies inside the folder of slot 59. The Dateien loop deletes and lists it
        ' before the folder pass runs, so the folder pass no longer finds it.
        If CheckBox17.Checked = True Then Dateien(27) = ProgramFiles & "Gator.com\Gator\Gator.exe"
        If CheckBox17.Checked = True Then Dateien(28) = CommonProgramFiles & "GMT\GatorStubSetup.exe"
        If CheckBox17.Checked = True Then Dateien(29) = CommonProgramFiles & "GMT\GMT.exe"
        If CheckBox17.Checked = True Then Dateien(30) = CommonProgramFiles & "GMT\GUninstaller.exe"

        ' Slot 31 is taken below the System folder and slot 32 below the Windows folder. Both are
        ' deleted only when CheckBox17 is checked.
        If CheckBox17.Checked = True Then Dateien(31) = Systemroot & "sysconfig32.exe"
        If CheckBox17.Checked = True Then Dateien(32) = Windows & "msnmgr.exe"

        '-- Dateien löschen --

        For i As Integer = 1 To Ordner.Count - 1
            ' This first loop lists nothing. It only resets attributes on every file below each
            ' entry, so that the later deletes don't fail on read-only files.
            ' My.Computer.FileSystem.GetFiles builds the full list first, so one unreadable
            ' subfolder makes it throw, and the empty Catch then skips all attribute changes for
            ' that entry.
            If Ordner(i) <> Nothing Then
                If Directory.Exists(Ordner(i)) Then
                    Try
                        For Each filePath As String In My.Computer.FileSystem.GetFiles _
                            (Ordner(i), FileIO.SearchOption.SearchAllSubDirectories, "*.*")
                            ' FileAttributes.Normal replaces all attributes, so Hidden and System
                            ' are cleared as well as ReadOnly, and files that fail to delete later
                            ' keep these cleared attributes.
                            File.SetAttributes(filePath, FileAttributes.Normal)
                        Next
                    Catch
                    End Try
                End If
            End If
        Next

        For i As Integer = 1 To Dateien.Count - 1
            ' A slot of an unchecked category is Nothing. For strings, <> Nothing is also False
            ' for an empty string, so an empty path is skipped too.
            If Dateien(i) <> Nothing Then
                If File.Exists(Dateien(i)) Then
                    ' The size is read before deletion because it cannot be measured afterwards.
                    ' It reaches column 1 only if the delete succeeds.
                    Dim NewSize = Warten.FileSize(Dateien(i))
                    Try
                        ' Attributes are reset first because File.Delete throws
                        ' UnauthorizedAccessException on a read-only file. A file that still
                        ' cannot be deleted lands in the empty Catch and is not listed, so the
                        ' list holds only what was actually removed.
                        SetAttr(Dateien(i), vbNormal)
                        File.Delete(Dateien(i))
                        ' Every row has three columns: the path in column 0, the size text in
                        ' column 1 and the kind in column 2. The totals, the masking and the
                        ' report read them by these indexes.
                        Dim NewItem = New ListViewItem(Dateien(i))
                        NewItem.SubItems.Add(NewSize)
                        NewItem.SubItems.Add("Datei")
                        ResultList.Items.Add(NewItem)
                    Catch
                    End Try

                End If
            End If
        Next

        '-- Ordner löschen --

        For i As Integer = 1 To Ordner.Count - 1
            ' Several slots hold the same path, for example 17 and 75, 23 and 81, or 1, 22 and 80.
            ' The later pass only sees files the earlier one could not delete.
            Try
                ' A Nothing slot makes GetFiles throw ArgumentNullException, which the outer Catch
                ' swallows, and that is how unchecked categories are skipped here. A missing
                ' folder, or a single unreadable subfolder anywhere below it, also throws, and
                ' then the whole entry contributes nothing.
                Dim files As String() = Directory.GetFiles(Ordner(i), "*.*", SearchOption.AllDirectories)
                ' Directory.GetFiles returns the complete array before the loop starts, so
                ' deleting files inside the loop does not disturb the enumeration.
                Dim file1 As String
                For Each file1 In files
                    ' This is checked again because a file can disappear between enumeration and
                    ' this point.
                    If File.Exists(file1) Then
                        Dim NewSize = Warten.FileSize(file1)
                        Try
                            ' SetAttr with vbNormal is the runtime-library form of the attribute
                            ' reset done in the first pass. It is repeated because files of slots
                            ' the first pass skipped, or new ones, still need it.
                            SetAttr(file1, vbNormal)
                            File.Delete(file1)
                            Dim NewItem = New ListViewItem(file1)
                            NewItem.SubItems.Add(NewSize)
                            NewItem.SubItems.Add("Datei")
                            ResultList.Items.Add(NewItem)
                        Catch
                        End Try
                    End If
                Next file1
            Catch
            End Try
        Next

        ' A Nothing slot makes GetDirectories throw ArgumentNullException, which the outer Catch
        ' swallows, exactly as in the file pass. So unchecked categories contribute no folder
        ' rows.
        For i As Integer = 1 To Ordner.Count - 1
            Try
                ' This pass runs after all the file passes, so the folders that remain mostly hold
                ' files that could not be deleted. The top folder of each entry is never removed,
                ' only the folders beneath it.
                Dim dirs As String() = Directory.GetDirectories(Ordner(i), "*.*", SearchOption.AllDirectories)
                Dim dir1 As String
                For Each dir1 In dirs
                    ' GetDirectories returns nested folders as well. Once a parent has been
                    ' deleted with its subtree, its children fail this check and are skipped
                    ' rather than throwing.
                    If Directory.Exists(dir1) Then
                        ' The size is taken before the delete. If Directory.Delete cannot remove
                        ' everything it throws into the empty Catch and the folder is not listed,
                        ' although part of its content may already be gone.
                        Dim NewSize = Warten.DirSize(dir1)
                        Try
                            Directory.Delete(dir1, True)
                            ' DirSize is measured after the file passes, so a folder row counts
                            ' only the files that remained inside it. The cleanup total adds these
                            ' folder sizes to the file sizes.
                            Dim NewItem = New ListViewItem(dir1)
                            NewItem.SubItems.Add(NewSize)
                            NewItem.SubItems.Add("Ordner")
                            ResultList.Items.Add(NewItem)
                        Catch
                        End Try
                    End If
                Next dir1
            Catch
            End Try
        Next

        '-- Papierkorb leeren --

        Dim hwnd As Integer = Me.Handle.ToInt32
        ' The recycle bin is emptied on every cleanup run, whatever boxes are checked. Its
        ' contents are not added to the list or to the totals.
        Call Warten.clsSafeNativeMethods.SHEmptyRecycleBin(hwnd, Nothing, 7)
        ' This refreshes the recycle bin icon so it shows the new state.
        Call Warten.clsSafeNativeMethods.SHUpdateRecycleBinIcon()

        '-- Logdateien löschen --

        If CheckBox6.Checked = True Then

            ' Each search below sits in its own Try, so a missing or unreadable folder skips only
            ' that one block. The remaining blocks still run.
            Try
                ' "Default User" is swapped in for the current user's name. Every *.log file at
                ' any depth below that profile is taken.
                For Each lo In IO.Directory.GetFiles(UserProfile.Replace(System.Environment.UserName, "Default User"), "*.log", System.IO.SearchOption.AllDirectories)
                    ' The file can vanish between the search and this check, for example when an
                    ' earlier block in this handler already deleted it.
                    If File.Exists(lo) Then
                        Dim NewSize = Warten.FileSize(lo)
                        Try
                            SetAttr(lo, vbNormal)
                            File.Delete(lo)
                            Dim NewItem = New ListViewItem(lo)
                            NewItem.SubItems.Add(NewSize)
                            NewItem.SubItems.Add("Datei")
                            ResultList.Items.Add(NewItem)
                        Catch : End Try
                    End If
                Next lo
            Catch : End Try

            Try
                ' *.log and *.txt files at every depth below the Windows folder. Files that are in
                ' use or protected fail to delete and stay unlisted.
                For Each l In IO.Directory.GetFiles(Windows, "*.log", System.IO.SearchOption.AllDirectories)
                    If File.Exists(l) Then
                        Dim NewSize = Warten.FileSize(l)
                        Try
                            SetAttr(l, vbNormal)
                            File.Delete(l)
                            Dim NewItem = New ListViewItem(l)
                            NewItem.SubItems.Add(NewSize)
                            NewItem.SubItems.Add("Datei")
                            ResultList.Items.Add(NewItem)
                        Catch : End Try
                    End If
                Next l
            Catch : End Try

            ' The *.txt search covers every depth of the Windows folder, so every text file there
            ' that can be deleted is removed and listed, not only logs.
            Try
                For Each l In IO.Directory.GetFiles(Windows, "*.txt", System.IO.SearchOption.AllDirectories)
                    If File.Exists(l) Then
                        Dim NewSize = Warten.FileSize(l)
                        Try
                            SetAttr(l, vbNormal)
                            File.Delete(l)
                            Dim NewItem = New ListViewItem(l)
                            NewItem.SubItems.Add(NewSize)
                            NewItem.SubItems.Add("Datei")
                            ResultList.Items.Add(NewItem)
                        Catch : End Try
                    End If
                Next l
            Catch : End Try

        End If

        '-- Logdateien und Sonstiges löschen --

        If CheckBox8.Checked = True Then

            Try
                ' TopDirectoryOnly takes only files lying directly in this folder, and subfolders
                ' are left alone. The same applies to the six blocks that follow.
                For Each lw In IO.Directory.GetFiles(AllUsProfile, "*", System.IO.SearchOption.TopDirectoryOnly)
                    If File.Exists(lw) Then
                        Dim NewSize = Warten.FileSize(lw)
                        Try
                            SetAttr(lw, vbNormal)
                            File.Delete(lw)
                            Dim NewItem = New ListViewItem(lw)
                            NewItem.SubItems.Add(NewSize)
                            NewItem.SubItems.Add("Datei")
                            ResultList.Items.Add(NewItem)
                        Catch : End Try
                    End If
                Next lw
            Catch : End Try

            ' UserProfileCensor is the profile path with the user name replaced by "Default User".
            ' If that replacement changed nothing, this block repeats the current profile's
            ' top-level files, which the last block of this group also takes.
            Try
                For Each lw In IO.Directory.GetFiles(UserProfileCensor, "*", System.IO.SearchOption.TopDirectoryOnly)
                    If File.Exists(lw) Then
                        Dim NewSize = Warten.FileSize(lw)
                        Try
                            SetAttr(lw, vbNormal)
                            File.Delete(lw)
                            Dim NewItem = New ListViewItem(lw)
                            NewItem.SubItems.Add(NewSize)
                            NewItem.SubItems.Add("Datei")
                            ResultList.Items.Add(NewItem)
                        Catch : End Try
                    End If
                Next lw
            Catch : End Try

            Try
                ' Only the files lying directly in the roaming Microsoft folder are taken. Its
                ' subfolders stay untouched here, although several of them are folder slots of
                ' their own above.
                For Each lw In IO.Directory.GetFiles(AppData & "Microsoft", "*", System.IO.SearchOption.TopDirectoryOnly)
                    If File.Exists(lw) Then
                        Dim NewSize = Warten.FileSize(lw)
                        Try
                            SetAttr(lw, vbNormal)
                            File.Delete(lw)
                            Dim NewItem = New ListViewItem(lw)
                            NewItem.SubItems.Add(NewSize)
                            NewItem.SubItems.Add("Datei")
                            ResultList.Items.Add(NewItem)
                        Catch : End Try
                    End If
                Next lw
            Catch : End Try

            Try
                ' Every loose file directly in the local application data folder is deleted,
                ' whatever its name or extension.
                For Each lw In IO.Directory.GetFiles(LocalAppData, "*", System.IO.SearchOption.TopDirectoryOnly)
                    If File.Exists(lw) Then
                        Dim NewSize = Warten.FileSize(lw)
                        Try
                            SetAttr(lw, vbNormal)
                            File.Delete(lw)
                            Dim NewItem = New ListViewItem(lw)
                            NewItem.SubItems.Add(NewSize)
                            NewItem.SubItems.Add("Datei")
                            ResultList.Items.Add(NewItem)
                        Catch : End Try
                    End If
                Next lw
            Catch : End Try

            Try
                ' The same top-level rule for the roaming application data folder: all loose files
                ' are deleted, and subfolders stay.
                For Each lw In IO.Directory.GetFiles(AppData, "*", System.IO.SearchOption.TopDirectoryOnly)
                    If File.Exists(lw) Then
                        Dim NewSize = Warten.FileSize(lw)
                        Try
                            SetAttr(lw, vbNormal)
                            File.Delete(lw)
                            Dim NewItem = New ListViewItem(lw)
                            NewItem.SubItems.Add(NewSize)
                            NewItem.SubItems.Add("Datei")
                            ResultList.Items.Add(NewItem)
                        Catch : End Try
                    End If
                Next lw
            Catch : End Try

            Try
                For Each lw In IO.Directory.GetFiles(AppData.Replace(Environment.UserName, "All Users") & "Microsoft", "*", System.IO.SearchOption.TopDirectoryOnly)
                    If File.Exists(lw) Then
                        Dim NewSize = Warten.FileSize(lw)
                        Try
                            SetAttr(lw, vbNormal)
                            File.Delete(lw)
                            Dim NewItem = New ListViewItem(lw)
                            NewItem.SubItems.Add(NewSize)
                            NewItem.SubItems.Add("Datei")
                            ResultList.Items.Add(NewItem)
                        Catch : End Try
                    End If
                Next lw
            Catch : End Try

            Try
                ' This is the "All Users" form of AppData, and every loose file directly in it is
                ' deleted, not the folders below.
                For Each lw In IO.Directory.GetFiles(AppData.Replace(Environment.UserName, "All Users"), "*", System.IO.SearchOption.TopDirectoryOnly)
                    If File.Exists(lw) Then
                        Dim NewSize = Warten.FileSize(lw)
                        Try
                            SetAttr(lw, vbNormal)
                            File.Delete(lw)
                            Dim NewItem = New ListViewItem(lw)
                            NewItem.SubItems.Add(NewSize)
                            NewItem.SubItems.Add("Datei")
                            ResultList.Items.Add(NewItem)
                        Catch : End Try
                    End If
                Next lw
            Catch : End Try

            Try
                ' Every loose file directly in the user's profile folder, of any name, is deleted
                ' and listed when CheckBox8 is checked.
                For Each lw In IO.Directory.GetFiles(UserProfile, "*", System.IO.SearchOption.TopDirectoryOnly)
                    If File.Exists(lw) Then
                        Dim NewSize = Warten.FileSize(lw)
                        Try
                            SetAttr(lw, vbNormal)
                            File.Delete(lw)
                            Dim NewItem = New ListViewItem(lw)
                            NewItem.SubItems.Add(NewSize)
                            NewItem.SubItems.Add("Datei")
                            ResultList.Items.Add(NewItem)
                        Catch : End Try
                    End If
                Next lw
            Catch : End Try

        End If

        '-- Avira Antivir - Temp-Dateien --

        If CheckBox15.Checked = True Then

            Try
                ' Only *.tmp files, at any depth, below the Avira program folder.
                For Each avi In IO.Directory.GetFiles(ProgramFiles & "Avira\AntiVir Desktop", "*.tmp", System.IO.SearchOption.AllDirectories)
                    If File.Exists(avi) Then
                        Dim NewSize = Warten.FileSize(avi)
                        Try
                            SetAttr(avi, vbNormal)
                            File.Delete(avi)
                            Dim NewItem = New ListViewItem(avi)
                            NewItem.SubItems.Add(NewSize)
                            NewItem.SubItems.Add("Datei")
                            ResultList.Items.Add(NewItem)
                        Catch : End Try
                    End If
                Next avi
            Catch : End Try

        End If

        '-- Logdateien --

        If CheckBox6.Checked = True Then

            Try
                ' This takes *.log at every depth below the all-users profile folder, independent
                ' of the folder slots above.
                For Each logs In IO.Directory.GetFiles(AllUsProfile, "*.log", System.IO.SearchOption.AllDirectories)
                    If File.Exists(logs) Then
                        Dim NewSize = Warten.FileSize(logs)
                        Try
                            SetAttr(logs, vbNormal)
                            File.Delete(logs)
                            Dim NewItem = New ListViewItem(logs)
                            NewItem.SubItems.Add(NewSize)
                            NewItem.SubItems.Add("Datei")
                            ResultList.Items.Add(NewItem)
                        Catch : End Try
                    End If
                Next logs
            Catch : End Try

        End If

        ' A second If on CheckBox6 only orders the passes: this one runs after the Avira temp
        ' block and covers the current profile.
        If CheckBox6.Checked = True Then

            Try
                ' Every *.log at any depth below the current profile is taken. When the earlier
                ' "Default User" replacement changed nothing, that earlier pass has already
                ' covered this tree, and only what it left is found here.
                For Each log In IO.Directory.GetFiles(UserProfile, "*.log", System.IO.SearchOption.AllDirectories)
                    If File.Exists(log) Then
                        Dim NewSize = Warten.FileSize(log)
                        Try
                            SetAttr(log, vbNormal)
                            File.Delete(log)
                            Dim NewItem = New ListViewItem(log)
                            NewItem.SubItems.Add(NewSize)
                            NewItem.SubItems.Add("Datei")
                            ResultList.Items.Add(NewItem)
                        Catch : End Try
                    End If
                Next log
            Catch : End Try

        End If


        '-- DNS Resolver Cache löschen --

        If CheckBox9.Checked = True Then Shell("ipconfig /flushdns", AppWinStyle.Hide)

        ' FolderCount counts the folder rows. The file count is the remaining rows.
        Dim TotalSize = "0 Byte"
        ' Counted from column 2 after all passes, so folders deleted in any pass are included.
        ' Everything not marked "Ordner" counts as a file in the message.
        Dim FolderCount As Integer = 0

        For i As Integer = 0 To ResultList.Items.Count - 1
            ' Column 2 holds the literal "Datei" or "Ordner", and the folder count depends on this
            ' exact text.
            If ResultList.Items.Item(i).SubItems(2).Text = "Ordner" Then FolderCount += 1
        Next

        ' Unlike the analysis, the cleanup total adds folder rows as well as file rows. Example:
        ' two deleted files of 1 KB each and one folder row of 3 KB give "5 KB", assuming
        ' FileSizeAdd sums the way these strings are read.
        For i As Integer = 0 To ResultList.Items.Count - 1
            ' Sizes are summed as the display strings from column 1, starting from "0 Byte".
            TotalSize = Warten.FileSizeAdd(TotalSize, ResultList.Items.Item(i).SubItems(1).Text)
        Next

        ' For example, 10 rows of which 3 are folders is reported as 7 files and 3 folders.
        Label1.Text = "Es wurde(n) insgesamt " & ResultList.Items.Count - FolderCount & " Datei(en) und " & FolderCount & " Ordner gelöscht, mit einer insgesamten Größe von " & TotalSize & "!"
        ' Green marks a finished cleanup. The save handler checks this exact colour to head the
        ' report as a cleanup, and any other colour is reported as an analysis.
        Label1.ForeColor = Color.Green

        Button1.Enabled = True
        Button4.Enabled = True
        Button3.Enabled = True
        ' The buttons are enabled again only when the handler reaches this point, so the list, the
        ' label and the buttons change together once the run is complete.
        Button5.Enabled = True

    End Sub

    '-- Button - Analysieren - --

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click

        ' This handler builds the same path set as the cleanup handler but only lists matches;
        ' nothing is changed on disk. Any path added to one handler must be added to the other.
        If Me.ResultList.Items.Count Then
            ' The same clearing rule as in cleanup: an analysis replaces the earlier list rather
            ' than adding to it, and the Button3 caption is left as it was.
            Me.ResultList.Items.Clear()
        End If

        Label1.Text = "Die Analyse läuft, bitte haben Sie etwas Geduld ..."
        Label1.ForeColor = Color.Red

        ' The pause blocks the form in the same way as in cleanup, and the analysis that follows
        ' also runs on the UI thread.
        Thread.Sleep(1000)

        '-- Erstellen eines Systemwiederherstellungspunkt --

        Dim wmi As Object

        ' A restore point is also created here when the box is checked, even though nothing is
        ' deleted.
        If CheckBox10.Checked = True Then
            wmi = GetObject("winmgmts:\\.\root\default:Systemrestore")
            ' Here too, the result of the late-bound call is discarded. An exception leaves the
            ' handler before the buttons are disabled, so the form stays usable.
            wmi.createrestorepoint("VelmeTec Cleaner Backup", 0, 100)
        End If

        '-- Anfangszeit aufzeichnen --

        time.Text = Format(Now, "HH:mm:ss") & " Uhr"

        '-- Umgebungsvariablen --

        Dim AllUsProfile As String = Environment.GetEnvironmentVariable("allusersprofile", EnvironmentVariableTarget.Process) & "\"
        ' Each handler computes its own base paths in local variables. Nothing is shared through
        ' fields, so a change to any base path must be made in both handlers.
        Dim AppData As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\"
        Dim UserProfile As String = Environment.GetEnvironmentVariable("userprofile", EnvironmentVariableTarget.Process) & "\"
        Dim TempPath As String = My.Computer.FileSystem.SpecialDirectories.Temp & "\"
        Dim Windows As String = Environment.GetEnvironmentVariable("windir", EnvironmentVariableTarget.Machine) & "\"
        Dim SystemDrive As String = Environment.GetEnvironmentVariable("systemdrive", EnvironmentVariableTarget.Process) & "\"
        Dim CommonProgramFiles As String = Environment.GetEnvironmentVariable("commonprogramfiles", EnvironmentVariableTarget.Process) & "\"
        Dim LocalAppData As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\"

        '-- Variablen zur Zensur aller Ordner - Sofern notwendig --

        Dim UserProfileCensor As String = UserProfile.Replace(Environment.UserName, "Default User")
        Dim ProgramFiles As String = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles) & "\"
        Dim Systemroot As String = Environment.GetFolderPath(Environment.SpecialFolder.System) & "\"
        Dim Startup As String = Environment.GetFolderPath(Environment.SpecialFolder.Startup)

        '-- Variablen zur Zensur aller Ordner - Pflicht --

        If Startup.Contains("Autostart") Then  'WinXP
            Startup = Startup.Replace("\Autostart", "") & "\"
        ElseIf Startup.Contains("Startup") Then 'Vista | Win7
            Startup = Startup.Replace("\Startup", "") & "\"
        End If
        ' StartupCensor is built with the same replacement as in cleanup, so the analysis lists
        ' the same Programs-menu folders that cleanup would empty.
        Dim StartupCensor As String = Startup.Replace(Environment.UserName, "All Users")

        '-- Variablen für aktuellen Benutzer und Firefox 3 ermitteln --

        Button1.Enabled = False
        Button4.Enabled = False
        Button3.Enabled = False
        ' Disabling the buttons here keeps cleanup from starting while the list is still being
        ' filled.
        Button5.Enabled = False

        Dim CurrentProfile As String = Nothing
        Try
            CurrentProfile = File.ReadAllLines(AppData & "Mozilla\Firefox\profiles.ini")(6)
            CurrentProfile = CurrentProfile.Remove(1, 5)
            ' The profile path is derived with the same seventh-line rule as in cleanup, so both
            ' handlers fail or succeed alike on the same profiles.ini.
            CurrentProfile = CurrentProfile.Replace("/", "\")
        Catch
        End Try

        Dim CurrentProfileTb As String = Nothing
        Try
            CurrentProfileTb = File.ReadAllLines(AppData & "Thunderbird\profiles.ini")(6)
            ' Same rule for Thunderbird, and CurrentProfileTb stays Nothing on failure.
            CurrentProfileTb = CurrentProfileTb.Remove(1, 5)
            CurrentProfileTb = CurrentProfileTb.Replace("/", "\")
        Catch
        End Try

        '-- Initialisieren der benötigten Arrays --

        Dim Ordner(132) As String
        ' The same bounds as in cleanup, 132 and 32, and the same slot numbers. If one handler
        ' gets a new slot and the other does not, the analysis stops predicting the cleanup.
        Dim Dateien(32) As String

        '-- Ordner und Dateien auflisten --

        '-- Windows --

        If CheckBox8.Checked = True Then Ordner(1) = AppData.Replace(Environment.UserName, "All Users") & "Microsoft\Dr Watson"
        If CheckBox1.Checked = True Then Ordner(2) = Environment.GetFolderPath(Environment.SpecialFolder.Recent)
        If CheckBox8.Checked = True Then Ordner(3) = AppData & "Microsoft\OIS"

        '-- Programme --

        If CheckBox2.Checked = True Then Ordner(4) = AppData & "Adobe\Flash Player"
        If CheckBox2.Checked = True Then Ordner(5) = AppData & "Macromedia\Flash Player\"

        ' The analysis reads the boxes at the moment of its own click. Changing boxes between an
        ' analysis and a cleanup makes the two cover different sets.
        If CheckBox3.Checked = True Then Ordner(6) = TempPath
        If CheckBox4.Checked = True Then Ordner(7) = Environment.GetFolderPath(Environment.SpecialFolder.History)

        If CheckBox3.Checked = True Then Ordner(8) = Environment.GetFolderPath(Environment.SpecialFolder.InternetCache)
        If CheckBox3.Checked = True Then Ordner(9) = Environment.GetFolderPath(Environment.SpecialFolder.InternetCache) & "\Content.IE5"

        If CheckBox8.Checked = True Then Ordner(10) = LocalAppData & "Microsoft\OIS"
        If CheckBox1.Checked = True Then Ordner(11) = AppData & "Microsoft\Office\Zuletzt verwendet"
        If CheckBox1.Checked = True Then Ordner(12) = AppData & "Microsoft\Office\Recent"
        If CheckBox8.Checked = True Then Ordner(13) = LocalAppData & "Microsoft\CD Burning"

        If CheckBox5.Checked = True Then Ordner(14) = Environment.GetFolderPath(Environment.SpecialFolder.Cookies)

        If CheckBox6.Checked = True Then Ordner(15) = SystemDrive & "Logs"
        If CheckBox8.Checked = True Then Ordner(16) = AppData.Replace(Environment.UserName, "Default User") & "Microsoft\Internet Explorer"
        If CheckBox5.Checked = True Then Ordner(17) = UserProfileCensor & "Cookies"
        If CheckBox3.Checked = True Then Ordner(18) = TempPath.Replace(Environment.UserName, "Default User")
        If CheckBox3.Checked = True Then Ordner(19) = Environment.GetFolderPath(Environment.SpecialFolder.InternetCache).Replace(Environment.UserName, "Default User")

        If CheckBox4.Checked = True Then Ordner(20) = Environment.GetFolderPath(Environment.SpecialFolder.History).Replace(Environment.UserName, "Default User")
        If CheckBox1.Checked = True Then Ordner(21) = Environment.GetFolderPath(Environment.SpecialFolder.Recent).Replace(Environment.UserName, "Default User")

        If CheckBox8.Checked = True Then Ordner(22) = AppData.Replace(Environment.UserName, "All Users") & "Microsoft\Dr Watson"
        If CheckBox3.Checked = True Then Ordner(23) = AppData.Replace(Environment.UserName, "All Users") & "TEMP"

        If CheckBox3.Checked = True Then Ordner(24) = UserProfile & "temp"
        If CheckBox3.Checked = True Then Ordner(25) = Windows & "Temp"

        If CheckBox18.Checked = True Then Ordner(26) = AppData.Replace(Environment.UserName, "All Users") & "Symantec\LiveUpdate\Downloads"
        If CheckBox18.Checked = True Then Ordner(27) = UserProfile & ".thumbnails"

        If CheckBox6.Checked = True Then Ordner(28) = Windows & "Logs"
        If CheckBox8.Checked = True Then Ordner(29) = LocalAppData & "Microsoft\Office"
        If CheckBox6.Checked = True Then Ordner(30) = Systemroot & "wbem\Logs"
        If CheckBox8.Checked = True Then Ordner(31) = AppData.Replace(Environment.UserName, "All Users") & "Microsoft\Media Index"
        If CheckBox4.Checked = True Then Ordner(32) = Environment.GetFolderPath(Environment.SpecialFolder.History) & "\History.IE5"

        If CheckBox8.Checked = True Then Ordner(33) = Systemroot & "CatRoot2"
        If CheckBox6.Checked = True Then Ordner(34) = Systemroot & "LogFiles"

        If CheckBox8.Checked = True Then Ordner(35) = Windows & "Debug"

        If CheckBox8.Checked = True Then Ordner(36) = AppData & "Microsoft\Windows\Caches"

        If CheckBox8.Checked = True Then Ordner(37) = AllUsProfile & "Microsoft\Windows\Caches"
        If CheckBox8.Checked = True Then Ordner(38) = AppData & "Microsoft\Outlook"

        If CheckBox6.Checked = True Then Ordner(39) = Windows & "security\logs"
        If CheckBox6.Checked = True Then Ordner(40) = Windows & "system32\LogFiles"

        If CheckBox8.Checked = True Then Ordner(41) = AppData & "Microsoft\MSN Messenger"

        If CheckBox15.Checked = True Then Ordner(42) = AppData.Replace(Environment.UserName, "All Users") & "Avira\AntiVir Desktop\LOGFILES"
        If CheckBox18.Checked = True Then Ordner(43) = AppData & "dvdcss"
        If CheckBox6.Checked = True Then Ordner(44) = Windows & "SoftwareDistribution\DataStore\Logs"

        '-- Internetbrowser --

        If CheckBox11.Checked = True Then Ordner(45) = LocalAppData & "Mozilla\Firefox\" & CurrentProfile & "\Cache"
        If CheckBox11.Checked = True Then Ordner(46) = LocalAppData & "Mozilla\Firefox\" & CurrentProfile & "\OfflineCache"
        If CheckBox11.Checked = True Then Ordner(47) = LocalAppData & "Thunderbird\" & CurrentProfileTb & "\Cache"

        If CheckBox16.Checked = True Then Ordner(48) = AppData.Replace(Environment.UserName, "All Users") & "Spybot - Search & Destroy\Logs"
        If CheckBox12.Checked = True Then Ordner(49) = LocalAppData & "Google\Chrome\User Data\Default\Cache"

        If CheckBox14.Checked = True Then Ordner(50) = LocalAppData & "Opera\Opera\cache"
        If CheckBox14.Checked = True Then Ordner(51) = LocalAppData & "Opera\Opera\profile\cache"
        If CheckBox14.Checked = True Then Ordner(52) = AppData & "Opera\Opera\sessions"

        If CheckBox13.Checked = True Then Ordner(53) = UserProfile & "Library\Caches\com.apple.safari"
        If CheckBox13.Checked = True Then Ordner(54) = UserProfile & "Library\Caches\Safari"
        If CheckBox13.Checked = True Then Ordner(55) = UserProfile & "Library\Cookies"
        If CheckBox13.Checked = True Then Ordner(56) = UserProfile & "Library\Safari\Icons"

        If CheckBox17.Checked = True Then Ordner(57) = ProgramFiles & "MyWebSearch"
        If CheckBox17.Checked = True Then Ordner(58) = ProgramFiles & "AskBar"
        If CheckBox17.Checked = True Then Ordner(59) = ProgramFiles & "Gator.com"
        If CheckBox17.Checked = True Then Ordner(60) = CommonProgramFiles & "GMT"
        If CheckBox17.Checked = True Then Ordner(61) = StartupCensor & "Gator eWallet"
        If CheckBox17.Checked = True Then Ordner(62) = StartupCensor & "GAIN Publishing"

        '-- Services --

        If CheckBox3.Checked = True Then Ordner(63) = TempPath.Replace(Environment.UserName, "NetworkService")
        If CheckBox3.Checked = True Then Ordner(64) = Environment.GetFolderPath(Environment.SpecialFolder.InternetCache).Replace(Environment.UserName, "NetworkService")
        If CheckBox3.Checked = True Then Ordner(65) = TempPath.Replace(Environment.UserName, "LocalService")
        If CheckBox3.Checked = True Then Ordner(66) = Environment.GetFolderPath(Environment.SpecialFolder.InternetCache).Replace(Environment.UserName, "LocalService")

        If CheckBox4.Checked = True Then Ordner(67) = Environment.GetFolderPath(Environment.SpecialFolder.History).Replace(Environment.UserName, "LocalService")
        If CheckBox4.Checked = True Then Ordner(68) = Environment.GetFolderPath(Environment.SpecialFolder.History).Replace(Environment.UserName, "NetworkService")

        If CheckBox5.Checked = True Then Ordner(69) = Environment.GetFolderPath(Environment.SpecialFolder.Cookies).Replace(Environment.UserName, "LocalService")
        If CheckBox5.Checked = True Then Ordner(70) = Environment.GetFolderPath(Environment.SpecialFolder.Cookies).Replace(Environment.UserName, "NetworkService")

        '-- Dritthersteller --

        If CheckBox8.Checked = True Then Ordner(71) = LocalAppData & "Microsoft\Windows\Explorer"
        If CheckBox7.Checked = True Then Ordner(72) = Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\Downloads"
        If CheckBox7.Checked = True Then Ordner(73) = UserProfile & "Downloads"
        If CheckBox18.Checked = True Then Ordner(74) = AppData & "TeamViewer"

        If CheckBox5.Checked = True Then Ordner(75) = UserProfileCensor & "Cookies"
        If CheckBox3.Checked = True Then Ordner(76) = TempPath.Replace(Environment.UserName, "Default User")
        If CheckBox3.Checked = True Then Ordner(77) = Environment.GetFolderPath(Environment.SpecialFolder.InternetCache).Replace(Environment.UserName, "Default User")

        If CheckBox4.Checked = True Then Ordner(78) = Environment.GetFolderPath(Environment.SpecialFolder.History).Replace(Environment.UserName, "Default User")
        If CheckBox1.Checked = True Then Ordner(79) = Environment.GetFolderPath(Environment.SpecialFolder.Recent).Replace(Environment.UserName, "Default User")

        If CheckBox8.Checked = True Then Ordner(80) = AppData.Replace(Environment.UserName, "All Users") & "Microsoft\Dr Watson"

        If CheckBox3.Checked = True Then Ordner(81) = AppData.Replace(Environment.UserName, "All Users") & "TEMP"
        If CheckBox3.Checked = True Then Ordner(82) = UserProfile & "temp"
        If CheckBox3.Checked = True Then Ordner(83) = Windows & "Temp"

        If CheckBox18.Checked = True Then Ordner(84) = AppData.Replace(Environment.UserName, "All Users") & "Symantec\LiveUpdate\Downloads"
        If CheckBox18.Checked = True Then Ordner(85) = UserProfile & ".thumbnails"

        If CheckBox6.Checked = True Then Ordner(86) = Windows & "Logs"
        If CheckBox8.Checked = True Then Ordner(87) = LocalAppData & "Microsoft\Office"
        If CheckBox6.Checked = True Then Ordner(88) = Systemroot & "wbem\Logs"
        If CheckBox8.Checked = True Then Ordner(89) = AppData.Replace(Environment.UserName, "All Users") & "Microsoft\Media Index"
        If CheckBox4.Checked = True Then Ordner(90) = Environment.GetFolderPath(Environment.SpecialFolder.History) & "\History.IE5"

        If CheckBox8.Checked = True Then Ordner(91) = Systemroot & "CatRoot2"
        If CheckBox6.Checked = True Then Ordner(92) = Systemroot & "LogFiles"

        If CheckBox8.Checked = True Then Ordner(93) = Windows & "Debug"
        If CheckBox8.Checked = True Then Ordner(94) = AppData & "Microsoft\Windows\Caches"
        If CheckBox8.Checked = True Then Ordner(95) = AllUsProfile & "Microsoft\Windows\Caches"
        If CheckBox8.Checked = True Then Ordner(96) = AppData & "Microsoft\Outlook"

        If CheckBox6.Checked = True Then Ordner(97) = Windows & "security\logs"
        If CheckBox6.Checked = True Then Ordner(98) = Windows & "system32\LogFiles"

        If CheckBox8.Checked = True Then Ordner(99) = AppData & "Microsoft\MSN Messenger"

        If CheckBox15.Checked = True Then Ordner(100) = AppData.Replace(Environment.UserName, "All Users") & "Avira\AntiVir Desktop\LOGFILES"
        If CheckBox18.Checked = True Then Ordner(101) = AppData & "dvdcss"
        If CheckBox6.Checked = True Then Ordner(102) = Windows & "SoftwareDistribution\DataStore\Logs"

        If CheckBox12.Checked = True Then Ordner(103) = LocalAppData & "Google\Chrome\User Data\Default\Cache"

        If CheckBox14.Checked = True Then Ordner(104) = LocalAppData & "Opera\Opera\cache"
        If CheckBox14.Checked = True Then Ordner(105) = LocalAppData & "Opera\Opera\profile\cache"
        If CheckBox14.Checked = True Then Ordner(106) = LocalAppData & "Opera\Opera\profile\cache"
        If CheckBox14.Checked = True Then Ordner(107) = AppData & "Opera\Opera\sessions"

        If CheckBox13.Checked = True Then Ordner(108) = UserProfile & "Library\Caches\com.apple.safari"
        If CheckBox13.Checked = True Then Ordner(109) = UserProfile & "Library\Caches\Safari"
        If CheckBox13.Checked = True Then Ordner(110) = UserProfile & "Library\Cookies"
        If CheckBox13.Checked = True Then Ordner(111) = UserProfile & "Library\Safari\Icons"

        If CheckBox3.Checked = True Then Ordner(112) = TempPath.Replace(Environment.UserName, "NetworkService")
        If CheckBox3.Checked = True Then Ordner(113) = Environment.GetFolderPath(Environment.SpecialFolder.InternetCache).Replace(Environment.UserName, "NetworkService")
        If CheckBox3.Checked = True Then Ordner(114) = TempPath.Replace(Environment.UserName, "LocalService")
        If CheckBox3.Checked = True Then Ordner(115) = Environment.GetFolderPath(Environment.SpecialFolder.InternetCache).Replace(Environment.UserName, "LocalService")

        If CheckBox4.Checked = True Then Ordner(116) = Environment.GetFolderPath(Environment.SpecialFolder.History).Replace(Environment.UserName, "LocalService")
        If CheckBox4.Checked = True Then Ordner(117) = Environment.GetFolderPath(Environment.SpecialFolder.History).Replace(Environment.UserName, "NetworkService")

        If CheckBox5.Checked = True Then Ordner(118) = Environment.GetFolderPath(Environment.SpecialFolder.Cookies).Replace(Environment.UserName, "LocalService")
        If CheckBox5.Checked = True Then Ordner(119) = Environment.GetFolderPath(Environment.SpecialFolder.Cookies).Replace(Environment.UserName, "NetworkService")

        If CheckBox8.Checked = True Then Ordner(120) = LocalAppData & "Microsoft\Windows\Explorer"
        If CheckBox7.Checked = True Then Ordner(121) = Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\Downloads"

        If CheckBox16.Checked = True Then Ordner(122) = AppData.Replace(Environment.UserName, "All Users") & "Spybot - Search & Destroy\Logs"
        If CheckBox17.Checked = True Then Ordner(123) = ProgramFiles & "MyWebSearch"
        If CheckBox17.Checked = True Then Ordner(124) = ProgramFiles & "AskBar"
        If CheckBox17.Checked = True Then Ordner(125) = ProgramFiles & "Gator.com"
        If CheckBox17.Checked = True Then Ordner(126) = CommonProgramFiles & "GMT"
        If CheckBox17.Checked = True Then Ordner(127) = StartupCensor & "Gator eWallet"
        If CheckBox17.Checked = True Then Ordner(128) = StartupCensor & "GAIN Publishing"

        If CheckBox8.Checked = True Then Ordner(129) = UserProfile & "Tracing"
        If CheckBox8.Checked = True Then Ordner(130) = UserProfile & "IETldCache"
        If CheckBox8.Checked = True Then Ordner(131) = UserProfile & "IECompatCache"

        If CheckBox18.Checked = True Then Ordner(132) = LocalAppData & "Google"

        '-- Dateien --

        If CheckBox6.Checked = True Then Dateien(1) = Windows & "0.log"
        If CheckBox6.Checked = True Then Dateien(2) = Windows & "SchedLgU.txt"
        If CheckBox6.Checked = True Then Dateien(3) = Windows & "setupapi.log"
        If CheckBox6.Checked = True Then Dateien(4) = Windows & "system32\setupmssbei.log"

        If CheckBox16.Checked = True Then Dateien(5) = AppData.Replace(Environment.UserName, "All Users") & "Spybot - Search & Destroy\Statistics.ini"
        If CheckBox14.Checked = True Then Dateien(6) = AppData & "Opera\Opera\profile\cookies4.dat"
        If CheckBox14.Checked = True Then Dateien(7) = AppData & "Opera\Opera\cookies4.dat"
        If CheckBox14.Checked = True Then Dateien(8) = AppData & "Opera\Opera\profile\global.dat"
        If CheckBox14.Checked = True Then Dateien(9) = AppData & "Opera\Opera\global.dat"

        If CheckBox13.Checked = True Then Dateien(10) = UserProfile & "Library\Safari\History.plist"
        If CheckBox13.Checked = True Then Dateien(11) = UserProfile & "Library\Safari\Downloads.plist"
        If CheckBox13.Checked = True Then Dateien(12) = UserProfile & "Library\Safari\Verlauf.plist"

        If CheckBox11.Checked = True Then Dateien(13) = AppData & "Thunderbird\" & CurrentProfileTb & "\cookies.sqlite"
        If CheckBox11.Checked = True Then Dateien(14) = AppData & "Thunderbird\" & CurrentProfileTb & "\downloads.sqlite"

        If CheckBox11.Checked = True Then Dateien(15) = AppData & "Mozilla\Firefox\" & CurrentProfile & "\formhistory.sqlite"
        If CheckBox11.Checked = True Then Dateien(16) = AppData & "Mozilla\Firefox\" & CurrentProfile & "\cookies.sqlite"
        If CheckBox11.Checked = True Then Dateien(17) = AppData & "Mozilla\Firefox\" & CurrentProfile & "\sessionstore.js"
        If CheckBox11.Checked = True Then Dateien(18) = AppData & "Mozilla\Firefox\" & CurrentProfile & "\downloads.sqlite"

        If CheckBox17.Checked = True Then Dateien(19) = Systemroot & "tdssadw.dll"
        If CheckBox17.Checked = True Then Dateien(20) = Systemroot & "tdssl.dll"
        If CheckBox17.Checked = True Then Dateien(21) = Systemroot & "tdssserf.dll"
        If CheckBox17.Checked = True Then Dateien(22) = Systemroot & "tdssmain.dll"
        If CheckBox17.Checked = True Then Dateien(23) = Systemroot & "tdssinit.dll"
        If CheckBox17.Checked = True Then Dateien(24) = Systemroot & "tdsslog.dll"
        If CheckBox17.Checked = True Then Dateien(25) = Systemroot & "tdssservers.dat"
        If CheckBox17.Checked = True Then Dateien(26) = Systemroot & "drivers\tdssserv.sys"
        If CheckBox17.Checked = True Then Dateien(27) = ProgramFiles & "Gator.com\Gator\Gator.exe"
        If CheckBox17.Checked = True Then Dateien(28) = CommonProgramFiles & "GMT\GatorStubSetup.exe"
        If CheckBox17.Checked = True Then Dateien(29) = CommonProgramFiles & "GMT\GMT.exe"
        If CheckBox17.Checked = True Then Dateien(30) = CommonProgramFiles & "GMT\GUninstaller.exe"

        If CheckBox17.Checked = True Then Dateien(31) = Systemroot & "sysconfig32.exe"
        If CheckBox17.Checked = True Then Dateien(32) = Windows & "msnmgr.exe"

        '-- Dateien suchen --

        For i As Integer = 1 To Dateien.Count - 1
            ' Files that exist are listed with their size and left untouched.
            If Dateien(i) <> Nothing Then
                ' This is only listed, so the same file appears on every analysis until a cleanup
                ' deletes it.
                If File.Exists(Dateien(i)) Then
                    Dim NewSize = Warten.FileSize(Dateien(i))
                    Try
                        Dim NewItem = New ListViewItem(Dateien(i))
                        NewItem.SubItems.Add(NewSize)
                        NewItem.SubItems.Add("Datei")
                        ResultList.Items.Add(NewItem)
                    Catch
                    End Try

                End If
            End If
        Next i

        '-- Sonstiges --

        For i As Integer = 1 To Ordner.Count - 1
            Try
                ' There is no Directory.Exists check here. A missing folder or a Nothing slot
                ' throws, and the outer Catch skips the entry with no rows.
                Dim files As String() = Directory.GetFiles(Ordner(i), "*.*", SearchOption.AllDirectories)
                Dim file1 As String
                For Each file1 In files
                    If File.Exists(file1) Then
                        ' FileSize is measured now, before anything is removed, so a file row
                        ' shows the same size that cleanup would read just before deleting it.
                        Dim NewSize = Warten.FileSize(file1)
                        Try
                            Dim NewItem = New ListViewItem(file1)
                            NewItem.SubItems.Add(NewSize)
                            NewItem.SubItems.Add("Datei")
                            ResultList.Items.Add(NewItem)
                        Catch
                        End Try
                    End If
                Next file1
            Catch
            End Try
        Next i

        For i As Integer = 1 To Ordner.Count - 1
            Try
                ' Only the folders directly below the entry, as cleanup deletes each of them with
                ' all the folders inside.
                Dim dirs As String() = Directory.GetDirectories(Ordner(i), "*.*", SearchOption.TopDirectoryOnly)
                Dim dir1 As String
                For Each dir1 In dirs
                    If Directory.Exists(dir1) Then
                        ' DirSize measures the whole content here, because no file has been
                        ' removed yet, whereas cleanup measures folders only after their files are
                        ' gone.
                        Dim NewSize = Warten.DirSize(dir1)
                        Try
                            Dim NewItem = New ListViewItem(dir1)
                            NewItem.SubItems.Add(NewSize)
                            NewItem.SubItems.Add("Ordner")
                            ' The folder rows go into the list with their size in column 1, but
                            ' the total further down adds only rows marked "Datei".
                            ResultList.Items.Add(NewItem)
                        Catch
                        End Try
                    End If
                Next dir1
            Catch
            End Try
        Next i

        '-- Logdateien --

        If CheckBox6.Checked = True Then

            Try
                ' The same "Default User" replacement as in cleanup. If the user name is not
                ' found, this pass lists the current profile's logs, and the deduplication below
                ' removes the repeats.
                For Each w In IO.Directory.GetFiles(UserProfile.Replace(System.Environment.UserName, "Default User"), "*.log", System.IO.SearchOption.AllDirectories)
                    If File.Exists(w) Then
                        Dim NewSize = Warten.FileSize(w)
                        Try
                            Dim NewItem = New ListViewItem(w)
                            NewItem.SubItems.Add(NewSize)
                            NewItem.SubItems.Add("Datei")
                            ResultList.Items.Add(NewItem)
                        Catch : End Try
                    End If
                Next w
            Catch : End Try

            Try
                ' These *.log files at every depth of the Windows folder are listed even when
                ' cleanup could not delete them later, so this count can exceed what a cleanup
                ' removes.
                For Each c In IO.Directory.GetFiles(Windows, "*.log", System.IO.SearchOption.AllDirectories)
                    If File.Exists(c) Then
                        Dim NewSize = Warten.FileSize(c)
                        Try
                            Dim NewItem = New ListViewItem(c)
                            NewItem.SubItems.Add(NewSize)
                            NewItem.SubItems.Add("Datei")
                            ResultList.Items.Add(NewItem)
                        Catch : End Try
                    End If
                Next c
            Catch : End Try

            Try
                ' Every *.txt below the Windows folder is listed here, the same set that cleanup
                ' would try to delete.
                For Each t In IO.Directory.GetFiles(Windows, "*.txt", System.IO.SearchOption.AllDirectories)
                    If File.Exists(t) Then
                        Dim NewSize = Warten.FileSize(t)
                        Try
                            Dim NewItem = New ListViewItem(t)
                            NewItem.SubItems.Add(NewSize)
                            NewItem.SubItems.Add("Datei")
                            ResultList.Items.Add(NewItem)
                        Catch : End Try
                    End If
                Next t
            Catch : End Try

        End If

        '-- Logdateien und Sonstiges --

        If CheckBox8.Checked = True Then

            Try
                ' Each of the seven top-level scans lists every loose file directly in its folder,
                ' matching the set that cleanup deletes for CheckBox8.
                For Each lw In IO.Directory.GetFiles(AllUsProfile, "*", System.IO.SearchOption.TopDirectoryOnly)
                    If File.Exists(lw) Then
                        Dim NewSize = Warten.FileSize(lw)
                        Try
                            Dim NewItem = New ListViewItem(lw)
                            NewItem.SubItems.Add(NewSize)
                            NewItem.SubItems.Add("Datei")
                            ResultList.Items.Add(NewItem)
                        Catch : End Try
                    End If
                Next lw
            Catch : End Try

            Try
                For Each lw In IO.Directory.GetFiles(UserProfileCensor, "*", System.IO.SearchOption.TopDirectoryOnly)
                    If File.Exists(lw) Then
                        Dim NewSize = Warten.FileSize(lw)
                        Try
                            Dim NewItem = New ListViewItem(lw)
                            NewItem.SubItems.Add(NewSize)
                            NewItem.SubItems.Add("Datei")
                            ResultList.Items.Add(NewItem)
                        Catch : End Try
                    End If
                Next lw
            Catch : End Try

            Try
                For Each lw In IO.Directory.GetFiles(AppData & "Microsoft", "*", System.IO.SearchOption.TopDirectoryOnly)
                    If File.Exists(lw) Then
                        Dim NewSize = Warten.FileSize(lw)
                        Try
                            Dim NewItem = New ListViewItem(lw)
                            NewItem.SubItems.Add(NewSize)
                            NewItem.SubItems.Add("Datei")
                            ResultList.Items.Add(NewItem)
                        Catch : End Try
                    End If
                Next lw
            Catch : End Try

            Try
                For Each lw In IO.Directory.GetFiles(LocalAppData, "*", System.IO.SearchOption.TopDirectoryOnly)
                    If File.Exists(lw) Then
                        Dim NewSize = Warten.FileSize(lw)
                        Try
                            Dim NewItem = New ListViewItem(lw)
                            NewItem.SubItems.Add(NewSize)
                            NewItem.SubItems.Add("Datei")
                            ResultList.Items.Add(NewItem)
                        Catch : End Try
                    End If
                Next lw
            Catch : End Try

            Try
                For Each lw In IO.Directory.GetFiles(AppData, "*", System.IO.SearchOption.TopDirectoryOnly)
                    If File.Exists(lw) Then
                        Dim NewSize = Warten.FileSize(lw)
                        Try
                            Dim NewItem = New ListViewItem(lw)
                            NewItem.SubItems.Add(NewSize)
                            NewItem.SubItems.Add("Datei")
                            ResultList.Items.Add(NewItem)
                        Catch : End Try
                    End If
                Next lw
            Catch : End Try

            Try
                For Each lw In IO.Directory.GetFiles(AppData.Replace(Environment.UserName, "All Users") & "Microsoft", "*", System.IO.SearchOption.TopDirectoryOnly)
                    If File.Exists(lw) Then
                        Dim NewSize = Warten.FileSize(lw)
                        Try
                            Dim NewItem = New ListViewItem(lw)
                            NewItem.SubItems.Add(NewSize)
                            NewItem.SubItems.Add("Datei")
                            ResultList.Items.Add(NewItem)
                        Catch : End Try
                    End If
                Next lw
            Catch : End Try

            Try
                For Each lw In IO.Directory.GetFiles(AppData.Replace(Environment.UserName, "All Users"), "*", System.IO.SearchOption.TopDirectoryOnly)
                    If File.Exists(lw) Then
                        Dim NewSize = Warten.FileSize(lw)
                        Try
                            Dim NewItem = New ListViewItem(lw)
                            NewItem.SubItems.Add(NewSize)
                            NewItem.SubItems.Add("Datei")
                            ResultList.Items.Add(NewItem)
                        Catch : End Try
                    End If
                Next lw
            Catch : End Try

            Try
                For Each lw In IO.Directory.GetFiles(UserProfile, "*", System.IO.SearchOption.TopDirectoryOnly)
                    If File.Exists(lw) Then
                        Dim NewSize = Warten.FileSize(lw)
                        Try
                            Dim NewItem = New ListViewItem(lw)
                            NewItem.SubItems.Add(NewSize)
                            NewItem.SubItems.Add("Datei")
                            ResultList.Items.Add(NewItem)
                        Catch : End Try
                    End If
                Next lw
            Catch : End Try

        End If

        '-- Avira Antivir - Temp-Dateien --

        If CheckBox15.Checked = True Then

            Try
                ' Only *.tmp files are listed, at every depth of this program folder, the same as
                ' in cleanup.
                For Each avi In IO.Directory.GetFiles(ProgramFiles & "Avira\AntiVir Desktop", "*.tmp", System.IO.SearchOption.AllDirectories)
                    If File.Exists(avi) Then
                        Dim NewSize = Warten.FileSize(avi)
                        Try
                            Dim NewItem = New ListViewItem(avi)
                            NewItem.SubItems.Add(NewSize)
                            NewItem.SubItems.Add("Datei")
                            ResultList.Items.Add(NewItem)
                        Catch : End Try
                    End If
                Next avi
            Catch : End Try

        End If

        '-- Logdateien --

        If CheckBox6.Checked = True Then

            Try
                ' This lists *.log at every depth below the all-users profile folder. A file
                ' already listed by an earlier pass is dropped by the deduplication at the end.
                For Each logs In IO.Directory.GetFiles(AllUsProfile, "*.log", System.IO.SearchOption.AllDirectories)
                    If File.Exists(logs) Then
                        Dim NewSize = Warten.FileSize(logs)
                        Try
                            Dim NewItem = New ListViewItem(logs)
                            NewItem.SubItems.Add(NewSize)
                            NewItem.SubItems.Add("Datei")
                            ResultList.Items.Add(NewItem)
                        Catch : End Try
                    End If
                Next logs
            Catch : End Try

            Try
                ' This pass often repeats files of the "Default User" pass when that replacement
                ' changed nothing. Those repeats are removed below.
                For Each log In IO.Directory.GetFiles(UserProfile, "*.log", System.IO.SearchOption.AllDirectories)
                    If File.Exists(log) Then
                        Dim NewSize = Warten.FileSize(log)
                        Try
                            Dim NewItem = New ListViewItem(log)
                            NewItem.SubItems.Add(NewSize)
                            NewItem.SubItems.Add("Datei")
                            ResultList.Items.Add(NewItem)
                        Catch : End Try
                    End If
                Next log
            Catch : End Try

        End If

        '-- Doppelt gefundene Pfade nur einmal auflisten --

        ' Several slots and passes reach the same path, for example the slots 24 and 82, or a log
        ' file in a temporary folder. Cleanup deletes it in the first pass that reaches it and
        ' lists it once, so the first row is kept here and the later ones are removed.
        Dim Gefunden As New HashSet(Of String)
        ' ToArray copies the rows before the loop starts, so removing rows inside it does not
        ' change the collection being enumerated.
        For Each Eintrag As ListViewItem In ResultList.Items.Cast(Of ListViewItem)().ToArray()
            ' HashSet.Add returns False for a path already seen, and the default string comparison
            ' is case-sensitive, so two paths differing only in letter case both stay. For
            ' example, file slot 27 also comes up again in slot 59's folder pass, and only its
            ' first row is kept.
            If Not Gefunden.Add(Eintrag.Text) Then ResultList.Items.Remove(Eintrag)
        Next

        ' Counted after deduplication, so each folder counts once, even if several slots lead to
        ' it.
        Dim FolderCount = 0

        For i As Integer = 0 To ResultList.Items.Count - 1
            If ResultList.Items.Item(i).SubItems(2).Text = "Ordner" Then FolderCount += 1
        Next

        Dim TotalSize = "0 Byte"

        For i As Integer = 0 To ResultList.Items.Count - 1
            ' A folder row shows the size of its content, whose files are rows of their own.
            If ResultList.Items.Item(i).SubItems(2).Text = "Datei" Then TotalSize = Warten.FileSizeAdd(TotalSize, ResultList.Items.Item(i).SubItems(1).Text)
        Next

        ' Same count rule as after cleanup: rows marked "Ordner" are folders, and all other rows
        ' are files.
        Label1.Text = "Es wurde(n) insgesamt " & ResultList.Items.Count - FolderCount & " Datei(en) und " & FolderCount & " Ordner entdeckt, mit einer insgesamten Größe von " & TotalSize & "!"
        ' OrangeRed rather than Green, so a report saved after this run is headed as an analysis.
        Label1.ForeColor = Color.OrangeRed

        Button1.Enabled = True
        Button4.Enabled = True
        Button3.Enabled = True
        ' Enabled again only after the list, the label and its colour are final, so a save started
        ' now sees the finished analysis.
        Button5.Enabled = True

    End Sub

    ''' <summary>
    ''' Sets all seventeen category boxes, 1 to 9 and 11 to 18, to checked. Setting a box that is
    ''' already checked changes nothing.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        ' CheckBox10, the restore point option, is left as it is. The same applies to clearing all
        ' boxes.
        CheckBox1.Checked = True
        CheckBox2.Checked = True
        CheckBox3.Checked = True
        CheckBox4.Checked = True
        CheckBox5.Checked = True
        CheckBox6.Checked = True
        CheckBox7.Checked = True
        CheckBox8.Checked = True
        CheckBox9.Checked = True
        CheckBox11.Checked = True
        CheckBox12.Checked = True
        CheckBox13.Checked = True
        CheckBox14.Checked = True
        CheckBox15.Checked = True
        CheckBox16.Checked = True
        CheckBox17.Checked = True
        CheckBox18.Checked = True
    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        ' CheckBox10 is not touched here either.
        CheckBox1.Checked = False
        ' Clears the same seventeen boxes that select-all sets, so the two buttons stay exact
        ' opposites.
        CheckBox2.Checked = False
        CheckBox3.Checked = False
        CheckBox4.Checked = False
        CheckBox5.Checked = False
        CheckBox6.Checked = False
        CheckBox7.Checked = False
        CheckBox8.Checked = False
        CheckBox9.Checked = False
        CheckBox11.Checked = False
        CheckBox12.Checked = False
        CheckBox13.Checked = False
        CheckBox14.Checked = False
        CheckBox15.Checked = False
        CheckBox16.Checked = False
        CheckBox17.Checked = False
        CheckBox18.Checked = False
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' This ends the whole application, not only this form.
        Application.Exit()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        ' Items.Count is used as a condition. Zero rows, either no run yet or a run that found
        ' nothing, leads to the message at the end in both cases.
        If Me.ResultList.Items.Count Then

            ' The button caption doubles as the masking state. The comparison uses the exact
            ' German text, so changing the caption in only one place breaks the toggle.
            If Me.Button3.Text <> "Name wiederherstellen" Then

                For i As Integer = 0 To ResultList.Items.Count - 1
                    ' Every occurrence is replaced, also where the name is part of another folder
                    ' or file name. With user name "name", "C:\Users\name\Temp\x.tmp" becomes
                    ' "C:\Users\***\Temp\x.tmp".
                    If ResultList.Items.Item(i).SubItems(0).Text.Contains(System.Environment.UserName) Then
                        ' Only column 0 is changed. The saved report reads this column, so it
                        ' contains the masked paths. Matching is case-sensitive, like
                        ' String.Replace elsewhere.
                        ResultList.Items.Item(i).SubItems(0).Text = ResultList.Items.Item(i).SubItems(0).Text.Replace(System.Environment.UserName, "***")
                    End If
                Next

                ' The caption is switched only after all rows are masked, so the next press takes
                ' the restore branch.
                Me.Button3.Text = "Name wiederherstellen"
                MsgBox("Ihr Benutzername wurde in der Logdatei erfolgreich zensiert!", MsgBoxStyle.Information, "Benutzername zensiert!")
            Else

                For i As Integer = 0 To ResultList.Items.Count - 1
                    ' Every "***" is turned back into the user name, including any that was
                    ' already in a path before masking.
                    If ResultList.Items.Item(i).SubItems(0).Text.Contains("***") Then
                        ' With user name "name", "C:\Users\***\Temp\x.tmp" becomes
                        ' "C:\Users\name\Temp\x.tmp" again. A path that contained "***" of its own
                        ' also gets the name.
                        ResultList.Items.Item(i).SubItems(0).Text = ResultList.Items.Item(i).SubItems(0).Text.Replace("***", System.Environment.UserName)
                    End If
                Next

                ' Setting the caption back makes the next press mask again. Any caption other than
                ' "Name wiederherstellen" is treated as unmasked.
                Me.Button3.Text = "Benutzername ändern"
                MsgBox("Ihr Benutzername wurde wiederhergestellt!", MsgBoxStyle.Information, "Benutzername wiederhergestellt!")
            End If

        Else

            ' The same message as in the save handler, so both buttons refuse to work on an empty
            ' list.
            MsgBox("Sie müssen zuerst entweder die Analyse oder Bereinigung durchführen!", MsgBoxStyle.Critical, "Logdatei existiert noch nicht!")

        End If
    End Sub

    ''' <summary>
    ''' Writes the report as plain text: a header, the system name, the date and time, the checked
    ''' categories, the restore-point setting, a heading chosen by Label1's colour, the summary
    ''' line, then one line per row and a closing line.
    ''' </summary>
    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        ' An empty list stops the save, and the message at the end is shown instead.
        If Me.ResultList.Items.Count Then

            ' The dialog result is not checked; FileName is checked instead. It is reset to
            ' Nothing at the end of this handler, so a cancelled dialog is seen as no choice.
            SaveFileDialog1.ShowDialog()
            ' For strings, <> Nothing is also False for an empty string.
            If SaveFileDialog1.FileName <> Nothing Then

                ' FileName is copied for the step that opens the file at the end. Writing and the
                ' message read SaveFileDialog1.FileName directly.
                Dim FileName As String = SaveFileDialog1.FileName
                ' RegRead receives the full key path with the value name last. The code treats an
                ' empty or Nothing result in Version as having no such entry.
                Dim Version = Warten.RegRead("HKLM\Software\Microsoft\Windows NT\CurrentVersion\CSDVersion")
                Dim Betriebs = Warten.RegRead("HKLM\Software\Microsoft\Windows NT\CurrentVersion\ProductName")
                Dim objStreamWriter As StreamWriter

                ' Overwrites any existing file of that name.
                objStreamWriter = New StreamWriter(SaveFileDialog1.FileName)

                ' StreamWriter without an encoding argument writes UTF-8 without a byte order
                ' mark, which decides how the umlauts in the German texts appear in other
                ' programs.
                objStreamWriter.WriteLine("VelmeTec Cleaner 2.0")
                objStreamWriter.WriteLine("Manuelle Bereinigung - ManualClean")
                ' A string compared with Nothing is also equal when it is empty. An empty or
                ' missing service-pack entry therefore prints the product name alone.
                If Version = Nothing Then
                    objStreamWriter.WriteLine(Betriebs)
                Else
                    objStreamWriter.WriteLine(Betriebs & " - " & Version)
                End If

                ' time.Text holds the start time of the last run, while the date is taken when the
                ' report is saved.
                objStreamWriter.WriteLine(Format(Now, "dd.MM.yyyy") & " - " & time.Text)
                objStreamWriter.WriteLine()
                ' Each checked box adds its own caption text, so the report follows whatever
                ' captions the form shows.
                objStreamWriter.WriteLine("Aktivierte Methoden:")

                If CheckBox1.Checked = True Then objStreamWriter.WriteLine(CheckBox1.Text)
                If CheckBox2.Checked = True Then objStreamWriter.WriteLine(CheckBox2.Text)
                If CheckBox3.Checked = True Then objStreamWriter.WriteLine(CheckBox3.Text)
                If CheckBox4.Checked = True Then objStreamWriter.WriteLine(CheckBox4.Text)
                If CheckBox5.Checked = True Then objStreamWriter.WriteLine(CheckBox5.Text)
                If CheckBox6.Checked = True Then objStreamWriter.WriteLine(CheckBox6.Text)
                If CheckBox7.Checked = True Then objStreamWriter.WriteLine(CheckBox7.Text)
                If CheckBox8.Checked = True Then objStreamWriter.WriteLine(CheckBox8.Text)
                If CheckBox9.Checked = True Then objStreamWriter.WriteLine(CheckBox9.Text)

                If CheckBox11.Checked = True Then objStreamWriter.WriteLine(CheckBox11.Text)
                If CheckBox12.Checked = True Then objStreamWriter.WriteLine(CheckBox12.Text)
                If CheckBox13.Checked = True Then objStreamWriter.WriteLine(CheckBox13.Text)
                If CheckBox14.Checked = True Then objStreamWriter.WriteLine(CheckBox14.Text)
                If CheckBox15.Checked = True Then objStreamWriter.WriteLine(CheckBox15.Text)
                If CheckBox16.Checked = True Then objStreamWriter.WriteLine(CheckBox16.Text)
                If CheckBox17.Checked = True Then objStreamWriter.WriteLine(CheckBox17.Text)
                If CheckBox18.Checked = True Then objStreamWriter.WriteLine(CheckBox18.Text)

                objStreamWriter.WriteLine()
                ' CheckBox10 is reported on its own line, with Ein or Aus, whatever its state.
                If CheckBox10.Checked = True Then
                    objStreamWriter.WriteLine(CheckBox10.Text & ": Ein")
                Else
                    objStreamWriter.WriteLine(CheckBox10.Text & ": Aus")
                End If

                objStreamWriter.WriteLine()
                ' Green is set only at the end of the cleanup handler, and every other colour is
                ' treated as an analysis.
                If Label1.ForeColor = Color.Green Then
                    objStreamWriter.WriteLine("=============================")
                    objStreamWriter.WriteLine("Protokoll der Bereinigung")
                    objStreamWriter.WriteLine("=============================")
                Else
                    objStreamWriter.WriteLine("=============================")
                    objStreamWriter.WriteLine("Protokoll der Analyse")
                    objStreamWriter.WriteLine("=============================")
                End If

                objStreamWriter.WriteLine()
                ' Label1.Text is written as it stands, so it carries the counts and the size text
                ' of the last run. Masking with Button3 changes only the rows, not this line.
                If Label1.ForeColor = Color.Green Then
                    objStreamWriter.WriteLine(Label1.Text)
                    objStreamWriter.WriteLine()
                    objStreamWriter.WriteLine("Gelöschte Dateien und Ordner:")
                Else
                    objStreamWriter.WriteLine(Label1.Text)
                    objStreamWriter.WriteLine()
                    objStreamWriter.WriteLine("Gefundene Dateien und Ordner:")
                End If

                '-- Strings in Logdatei schreiben --

                For index As Integer = 0 To ResultList.Items.Count - 1
                    ' One line per row: the path and the size text. Column 2 is not written.
                    objStreamWriter.WriteLine(ResultList.Items(index).SubItems(0).Text & " - " & ResultList.Items(index).SubItems(1).Text)
                Next index

                '-- Ende --

                objStreamWriter.WriteLine()
                ' The same colour test as above. All three tests read the same Label1.ForeColor,
                ' so they always agree within one save.
                If Label1.ForeColor = Color.Green Then
                    objStreamWriter.WriteLine("Bereinigung erfolgreich durchgeführt!")
                Else
                    objStreamWriter.WriteLine("Analyse erfolgreich durchgeführt!")
                End If
                ' Close flushes the buffered text to the file, so the message below only appears
                ' once the file is complete.
                objStreamWriter.Close()

                '-- Prüfen ob Logdatei für Shell geöffnet werden soll und wenn ja, Shell durchführen! --

                Dim Antwort As MsgBoxResult = MsgBox("Die Logdatei wurde unter """ & SaveFileDialog1.FileName & """ gespeichert!" & System.Environment.NewLine & System.Environment.NewLine & "Möchten Sie die Logdatei jetzt öffnen?", MsgBoxStyle.YesNo Or MsgBoxStyle.Information, "Logdatei gespeichert! Jetzt öffnen?")
                ' Only Yes opens the file. With No, the handler goes on to reset FileName.
                If Antwort = MsgBoxResult.Yes Then
                    ' The path is quoted so that names with spaces reach Notepad as one argument.
                    ' Shell returns without waiting for Notepad.
                    Shell("notepad """ & FileName & """", AppWinStyle.NormalFocus)
                End If

            End If

            ' The reset makes the next dialog start empty. If that dialog is cancelled, FileName
            ' stays Nothing and the check above treats it as no file chosen.
            SaveFileDialog1.FileName = Nothing

        Else
            ' This is the same check as in the masking handler: without rows there is nothing to
            ' report.
            MsgBox("Sie müssen zuerst entweder die Analyse oder Bereinigung durchführen!", MsgBoxStyle.Critical, "Logdatei existiert noch nicht!")
        End If
    End Sub

    ''' <summary>
    ''' Selection is shown before this form closes, so it appears before this window goes away.
    ''' </summary>
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        Selection.Show()
        Me.Close()
    End Sub

End Class
