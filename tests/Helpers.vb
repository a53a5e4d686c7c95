' The window's folders, pointed at a scratch folder, and a user who answers its modal dialogs.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Friend Module Helpers

    ' Points every folder that the window reads at a new scratch folder, which is also made the
    ' current folder. A backslash stays part of a file name here: with userprofile at <dir>/u,
    ' the window's UserProfile & "temp" is the entry "u\temp" of <dir>.
    Function NewScratch() As String
        Dim Dir As String = Path.Combine(Path.GetTempPath(), "scratch-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Dir)
        For Each Pair As String() In {({"userprofile", "u"}), ({"allusersprofile", "a"}), ({"systemdrive", "c"}),
                                      ({"commonprogramfiles", "cp"}), ({"XDG_CONFIG_HOME", "cfg"}), ({"XDG_DATA_HOME", "data"})}
            Environment.SetEnvironmentVariable(Pair(0), Dir & "/" & Pair(1))
        Next
        Environment.CurrentDirectory = Dir
        Return Dir
    End Function

    ' Writes a file of the given size, with its folder.
    Sub Put(ByVal file As String, ByVal size As Integer)
        Directory.CreateDirectory(Path.GetDirectoryName(file))
        IO.File.WriteAllBytes(file, New Byte(size - 1) {})
    End Sub

    ' A shown cleanup window with only the given category boxes checked.
    Function Window(ParamArray boxes As String()) As ZalroRa.ManualClean
        Dim Form As New ZalroRa.ManualClean()
        Form.Show()
        Form.Button7.PerformClick()
        For Each Box As String In boxes
            CType(Form.Controls.Find(Box, True)(0), CheckBox).Checked = True
        Next
        Return Form
    End Function

    ' Starts the program as users do, through its Main, on a thread of its own, and takes one
    ' step a tick of its message loop while it runs. Fails when the program ends before the last
    ' step, or has not ended 30 s on.
    Sub RunProgram(ParamArray steps As Action())
        Dim Failure As Exception = Nothing
        Dim Program As New Threading.Thread(
            Sub()
                Dim Pending As New Queue(Of Action)(steps)
                Dim Clock As New Timer With {.Interval = 300}
                AddHandler Clock.Tick,
                    Sub()
                        If Pending.Count = 0 Then Return
                        Try
                            Pending.Dequeue()()
                        Catch ex As Exception
                            Failure = ex
                            Pending.Clear()
                            For Each Open As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                Open.Close()
                            Next
                        End Try
                    End Sub
                Clock.Start()
                Global.ZalroRa.My.MyApplication.Main(New String() {})
                Clock.Dispose()
                If Pending.Count > 0 Then Failure = New Exception("The program ended before all steps were taken.")
            End Sub)
        Program.SetApartmentState(Threading.ApartmentState.STA)
        Program.Start()
        Assert.True(Program.Join(30000), "The program did not end.")
        If Failure IsNot Nothing Then Throw New Exception("A step failed.", Failure)
    End Sub

    ' The only open window of a kind.
    Function Open(Of T As Form)() As T
        Return Application.OpenForms.OfType(Of T)().Single()
    End Function

    ' The paths listed in the window.
    Function Listed(ByVal form As ZalroRa.ManualClean) As List(Of String)
        Return form.ResultList.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text).ToList()
    End Function

End Module

' Answers each modal dialog that opens on this thread in turn, as a user would: clicks the
' button of the next answer ("OK", "Yes", "No", "Cancel"), or for "Save:<file>" types the file
' name and clicks "Save". A dialog beyond the answers is closed, so that no test hangs.
Friend Class User
    Implements IDisposable

    Public ReadOnly Captions As New List(Of String)
    Private ReadOnly Answers As Queue(Of String)
    Private WithEvents Clock As New Timer With {.Interval = 50, .Enabled = True}
    Private Answered As Form

    Sub New(ParamArray answers As String())
        Me.Answers = New Queue(Of String)(answers)
    End Sub

    Private Sub Clock_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Clock.Tick
        ' A dialog stays open for a moment after its button is clicked: it is answered once.
        If Answered IsNot Nothing AndAlso Not (Answered.Visible AndAlso Answered.Modal) Then Answered = Nothing
        Dim Dialog As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Modal AndAlso f.Visible)
        If Dialog Is Nothing OrElse Dialog Is Answered Then Return
        Answered = Dialog
        Clock.Stop()
        Captions.Add(Dialog.Text)
        Dim Answer As String = If(Answers.Count, Answers.Dequeue(), "")
        If Answer.StartsWith("Save:") Then
            Find(Of ComboBox)(Dialog, Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = Answer.Substring(5)
            Answer = "Save"
        End If
        Dim Button As Button = Find(Of Button)(Dialog, Function(b) b.Text.Replace("&", "") = Answer)
        If Button Is Nothing Then Dialog.Close() Else Button.PerformClick()
        Clock.Start()
    End Sub

    Private Shared Function Find(Of T As Control)(ByVal parent As Control, ByVal fits As Func(Of T, Boolean)) As T
        For Each Child As Control In parent.Controls
            If TypeOf Child Is T AndAlso fits(CType(Child, T)) Then Return CType(Child, T)
            Dim Inner As T = Find(Of T)(Child, fits)
            If Inner IsNot Nothing Then Return Inner
        Next
        Return Nothing
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Clock.Dispose()
    End Sub

End Class
