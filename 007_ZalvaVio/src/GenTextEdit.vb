''' <summary>
''' A plain text editing dialog: TxtBox holds the text to edit; callers read TxtBox.Text after the
''' dialog closes (AnnCmdUtils.ValueEdit, the dstp_textedit lisp function).
''' </summary>
Public Class GenTextEdit

    Private Sub Accept_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Accept.Click
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Cancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

End Class
