' GenDwgNotes: the dialog of GenDwgNot: the drawing's notes, kept as the comments of its drawing
' properties, shown and edited.

Imports Teigha.DatabaseServices

Public Class GenDwgNotes

    Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If DarkTheme(ActEdt) Then SetDark(Me, AppSupport.AppUseBlu)
        NotTxt.Text = If(New DatabaseSummaryInfoBuilder(ActDbs.SummaryInfo).Comments, "")
    End Sub

    Private Sub Accept_Click(sender As Object, e As EventArgs) Handles Accept.Click
        Dim SumBld As New DatabaseSummaryInfoBuilder(ActDbs.SummaryInfo)
        SumBld.Comments = NotTxt.Text
        ActDbs.SummaryInfo = SumBld.ToDatabaseSummaryInfo
        EchoString(ActEdt, "DS> Drawing Notes Saved.", True)
        Close()
    End Sub

    Private Sub Cancel_Click(sender As Object, e As EventArgs) Handles Cancel.Click
        Close()
    End Sub

End Class
