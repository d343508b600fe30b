''' <summary>
''' Closes this dialog from its Accept or Cancel button, setting DialogResult first so code that
''' opened it with ShowDialog can tell which button was chosen.
''' </summary>
Public Class LayManagerRepl

    Private Sub Accept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Accept.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
        ' Cancel is what the caller gets back, so it should discard any choices made here.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub ShoHlp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ShoHlp.Click

    End Sub
End Class
