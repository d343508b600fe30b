''' <summary>
''' Dialog form whose Accept and Cancel buttons close it, reporting OK or Cancel to the code that
''' showed it.
''' </summary>
Public Class LayManagerRepl
    Private Sub Accept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Accept.Click
        ' DialogResult is set before Close so a ShowDialog caller receives OK as its return value.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub ShoHlp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShoHlp.Click

    End Sub
End Class
