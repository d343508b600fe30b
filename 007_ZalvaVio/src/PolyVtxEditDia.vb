' Lets the user edit three text fields, VtxNor, VtxEas and VtxElv, then confirm or dismiss the
' form. Accept and Cancel each set DialogResult before closing, so the caller can tell which one
' was chosen. HelpShow opens help for the active editor using ObjKey.
Imports System.Windows.Forms

Public Class PolyVtxEditDia
    ''' <summary>
    ''' Help key passed to SupExtEditor.ShowHelp when HelpShow is clicked.
    ''' </summary>
    Private ObjKey As String = "PlnVtxEdt"

    Private Sub Accept_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Accept.Click
        ' The caller reads this value after Close to decide whether to apply the edits.
        DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cancel.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub HelpShow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles HelpShow.Click
        SupExtEditor.ShowHelp(SupExtEditor.ActEdt(), ObjKey)
    End Sub

    Private Sub VtxNor_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles VtxNor.GotFocus
        ' Selecting the whole text on focus lets typing replace the old value outright.
        VtxNor.SelectionStart = 0
        VtxNor.SelectionLength = Len(VtxNor.Text)
    End Sub

    Private Sub VtxEas_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles VtxEas.GotFocus
        VtxEas.SelectionStart = 0
        VtxEas.SelectionLength = Len(VtxEas.Text)
    End Sub

    Private Sub VtxElv_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles VtxElv.GotFocus
        VtxElv.SelectionStart = 0
        VtxElv.SelectionLength = Len(VtxElv.Text)
    End Sub
End Class
