''' <summary>
''' Selection window, the program's first window. It leads to the manual cleanup.
''' </summary>
Public Class Selection

    '-- Button - Manuelle Bereinigung - --

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ManualClean.Show()
        Me.Close()
    End Sub

End Class
