''' <summary>
''' These tests start the real program through RunProgram, which runs Main on an STA thread of its
''' own and takes one step per timer tick. The Selection window comes first. Its Button1 opens the
''' cleanup window and closes Selection, and the cleanup window's Button8 brings Selection back. The
''' program must end on its own within 30 s, so every test closes its last window. Button2
''' ("Schließen") closes every open window, including an extra Selection, so none remain.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub Start_OpensSelection_WhichOpensTheCleanupWindow_AndBack()
        RunProgram(
            Sub()
                Assert.True(Open(Of ZalroRa.Selection)().Visible)
                Assert.Empty(Application.OpenForms.OfType(Of ZalroRa.ManualClean)())
                Open(Of ZalroRa.Selection)().Button1.PerformClick()
            End Sub,
            Sub()
                Dim Window As ZalroRa.ManualClean = Open(Of ZalroRa.ManualClean)()
                Assert.True(Window.Visible)
                Assert.NotNull(Window.PictureBox1.Image)
                Assert.Equal(16, Window.Icon.Width)
                Assert.Empty(Application.OpenForms.OfType(Of ZalroRa.Selection)())
                Window.Button8.PerformClick()
            End Sub,
            Sub()
                Assert.True(Open(Of ZalroRa.Selection)().Visible)
                Assert.Empty(Application.OpenForms.OfType(Of ZalroRa.ManualClean)())
                Open(Of ZalroRa.Selection)().Close()
            End Sub)
    End Sub

    <Fact>
    Public Sub Close_EndsTheWholeProgram()
        RunProgram(
            Sub() Open(Of ZalroRa.Selection)().Button1.PerformClick(),
            Sub()
                ' A second window stays open beside the cleanup window: "Schließen" ends both.
                Call New ZalroRa.Selection().Show()
                Open(Of ZalroRa.ManualClean)().Button2.PerformClick()
            End Sub)
        Assert.Empty(Application.OpenForms)
    End Sub

End Class
