' Dialog that gathers a base name, start value, increment and padding choice, closing on Accept
' only when all three text fields pass validation.
Imports DotNetSupp

Public Class LyoMgrRenSeq
	Private Sub Accept_Click(sender As Object, e As EventArgs) Handles Accept.Click
		' Any one invalid field keeps the dialog open with a warning.
		If GenStrings.IsInvalid(BasNam.Text) Or GenStrings.IsInvalid(BegVal.Text) Or GenStrings.IsInvalid(IncVal.Text) Then
			MsgBox("Nothing To Do", vbExclamation)
		Else
			Me.Close()
		End If
	End Sub
	Private Sub Cancel_Click(sender As Object, e As EventArgs) Handles Cancel.Click
		Me.Close()
	End Sub
	Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
		If SupExtEditor.DarkTheme(SupExtEditor.ActEdt) Then GenForms.SetDark(Me, AppSupport.AppUseBlu)
		' Each option pairs an extra-digit count with an example.
		RgtSet.Items.Add("0 (1)")
		RgtSet.Items.Add("1 (01)")
		RgtSet.Items.Add("2 (001)")
		RgtSet.Text = "0 (1)"
		' Defaults give 1, 2, 3 and so on.
		BegVal.Text = "1"
		IncVal.Text = "1"
		BegVal.Focus()
	End Sub
End Class
