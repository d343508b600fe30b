' DisFltDwgStrip: the palette of DisFltDwg: a strip with one button per open drawing; a button
' makes its drawing the active one. The strip follows drawings opened and closed.

Imports Bricscad.ApplicationServices

Public Class DisFltDwgStrip

    Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If DarkTheme(ActEdt) Then SetDark(Me, AppSupport.AppUseBlu)
        AddHandler Application.DocumentManager.DocumentCreated, AddressOf DocChanged
        AddHandler Application.DocumentManager.DocumentDestroyed, AddressOf DocDestroyed
        AddHandler Application.DocumentManager.DocumentActivated, AddressOf DocChanged
        StripFill()
    End Sub

    Private Sub MainForm_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        RemoveHandler Application.DocumentManager.DocumentCreated, AddressOf DocChanged
        RemoveHandler Application.DocumentManager.DocumentDestroyed, AddressOf DocDestroyed
        RemoveHandler Application.DocumentManager.DocumentActivated, AddressOf DocChanged
    End Sub

    Private Sub DocChanged(sender As Object, e As DocumentCollectionEventArgs)
        StripFill()
    End Sub

    Private Sub DocDestroyed(sender As Object, e As EventArgs)
        StripFill()
    End Sub

    Private Sub StripFill()
        DwgPnl.Controls.Clear()
        For Each CurDoc As Document In Application.DocumentManager
            Dim DocBtn As New Button With {.Text = IO.Path.GetFileNameWithoutExtension(CurDoc.Name), .Tag = CurDoc,
                .AutoSize = True, .Margin = New Padding(1)}
            ' The active drawing's button is shown pressed (not enabled).
            DocBtn.Enabled = CurDoc IsNot Application.DocumentManager.MdiActiveDocument
            AddHandler DocBtn.Click, AddressOf Dwg_Click
            DwgPnl.Controls.Add(DocBtn)
        Next
    End Sub

    Private Sub Dwg_Click(sender As Object, e As EventArgs)
        Application.DocumentManager.MdiActiveDocument = CType(CType(sender, Button).Tag, Document)
    End Sub

End Class
