' InqPstList: the dialog of InqPstLst: the drawing's layouts, each with the plot style table it
' plots with.

Imports Teigha.DatabaseServices

Public Class InqPstList

    ''' <summary>
    ''' The grid is filled once, when the dialog loads. Layouts or style tables changed while it is
    ''' open are not shown until it is opened again.
    ''' </summary>
    Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If DarkTheme(ActEdt) Then SetDark(Me, AppSupport.AppUseBlu)
        PstGrd.Rows.Clear()
        Using Trans As Transaction = ActDbs.TransactionManager.StartTransaction
            For Each KVP As KeyValuePair(Of String, ObjectId) In LayoutDictionary(ActDbs)
                Dim LyoRec As Layout = Trans.GetObject(KVP.Value, OpenMode.ForRead)
                ' The dictionary key is shown as the layout name. A layout with an empty
                ' CurrentStyleSheet is shown as "(none)" rather than a blank cell.
                PstGrd.Rows.Add(New Object() {KVP.Key, If(LyoRec.CurrentStyleSheet = "", "(none)", LyoRec.CurrentStyleSheet)})
            Next
            Trans.Commit()
        End Using
    End Sub

    Private Sub PrtCmd_Click(sender As Object, e As EventArgs) Handles PrtCmd.Click
        PromptOutput(PstGrd)
    End Sub

    Private Sub Cancel_Click(sender As Object, e As EventArgs) Handles Cancel.Click
        Close()
    End Sub

End Class
