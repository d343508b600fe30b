Imports DotNetSupp

''' <summary>
''' Layout quick select (LyoQuiSel): lists the drawing's layouts in tab order, the current one
''' selected, and makes the one picked current.
''' </summary>
Public Class LyoSelect

  Dim ObjKey As String = "LyoQuiSel"

  Private Sub Accept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Accept.Click, LyoLst.DoubleClick
    If LyoLst.SelectedItem Is Nothing Then
      SupExtEditor.EchoString(SupExtEditor.ActEdt, vbLf & "DS> No Layout Selected !!!", True)
      Exit Sub
    End If
    Bricscad.ApplicationServices.Application.SetSystemVariable("CTAB", CStr(LyoLst.SelectedItem))
    Close()
  End Sub

  Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
    Close()
  End Sub

  Private Sub MainForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    If SupExtEditor.DarkTheme(SupExtEditor.ActEdt) Then GenForms.SetDark(Me, AppSupport.AppUseBlu)
    LyoLst.Items.AddRange(SupExtEditor.LayoutList(SupExtEditor.ActEdt).ToArray)
    LyoLst.SelectedItem = CStr(Bricscad.ApplicationServices.Application.GetSystemVariable("CTAB"))
  End Sub

End Class
