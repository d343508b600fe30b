''' <summary>
''' Settings dialog that applies the dark theme when the active editor uses it, offers counts 1 to
''' 100, and lets the user browse for a .dwt template path; Accept and Cancel both only close it.
''' </summary>
Public Class LyoMgrNew

    Private Sub Accept_Click(sender As Object, e As EventArgs) Handles Accept.Click
        Close()
    End Sub

    Private Sub Cancel_Click(sender As Object, e As EventArgs) Handles Cancel.Click
        Close()
    End Sub

    Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If SupExtEditor.DarkTheme(SupExtEditor.ActEdt) Then DotNetSupp.GenForms.SetDark(Me, AppSupport.AppUseBlu)
        For iInt As Integer = 1 To 100
            MakCnt.Items.Add(iInt.ToString)
        Next iInt
        ' Index 0 holds the entry "1", so the count starts at one.
        MakCnt.SelectedIndex = 0
    End Sub

    Private Sub TmpSel_Click(sender As Object, e As EventArgs) Handles TmpSel.Click
        Dim ofd As New OpenFileDialog
        ofd.Filter = "CAD Drawing Templates (*.dwt)|*.dwt"
        ofd.Title = "Select File"
        ' The path is written only on OK, so cancelling keeps any earlier text in TmpFil.
        If ofd.ShowDialog = Windows.Forms.DialogResult.OK Then TmpFil.Text = ofd.FileName
    End Sub
End Class
