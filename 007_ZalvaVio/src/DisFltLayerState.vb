' Refills the form's list when it loads and whenever another drawing becomes current, and applies
' the dark theme if the active editor uses one.
Imports Bricscad.ApplicationServices
Imports Teigha.DatabaseServices

Public Class DisFltLayerState

    Private Sub DocChanged(sender As Object, e As DocumentCollectionEventArgs)
        UpdateList()
    End Sub

    Private Sub MainForm_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        ' Detaching here keeps the application-wide event from calling into this form after it is
        ' disposed.
        RemoveHandler Bricscad.ApplicationServices.Application.DocumentManager.DocumentBecameCurrent, AddressOf DocChanged
    End Sub

    Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If SupExtEditor.DarkTheme(SupExtEditor.ActEdt()) Then DotNetSupp.GenForms.SetDark(Me, AppSupport.AppUseBlu)
        AddHandler Bricscad.ApplicationServices.Application.DocumentManager.DocumentBecameCurrent, AddressOf DocChanged
        UpdateList()
    End Sub

    Private Sub UpdateList()
        StaLst.Items.Clear()
        StaLst.Items.Add("")
        ' Selecting the blank entry raises StaLst's SelectedIndexChanged.
        StaLst.SelectedIndex = 0
    End Sub

    Private Sub StaLst_SelectedIndexChanged(sender As Object, e As EventArgs) Handles StaLst.SelectedIndexChanged

    End Sub

End Class
