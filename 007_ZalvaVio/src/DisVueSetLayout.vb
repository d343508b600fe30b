' DisVueSetLayout: the dialog of DisVueLyo: a named view and a layout are picked; OK makes the
' layout current and shows the view in it.

Imports Teigha.DatabaseServices
Imports Bricscad.ApplicationServices

Public Class DisVueSetLayout

    ''' <summary>
    ''' The view list gets the name of every record in the view table. The layout list gets the keys
    ''' of LayoutDictionary. The layout named by the CTAB system variable is then preselected, so OK
    ''' without a new pick keeps the current layout.
    ''' </summary>
    Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If DarkTheme(ActEdt) Then SetDark(Me, AppSupport.AppUseBlu)
        VueLst.Items.Clear()
        Using Trans As Transaction = ActDbs.TransactionManager.StartTransaction
            For Each VueOid As ObjectId In CType(Trans.GetObject(ActDbs.ViewTableId, OpenMode.ForRead), ViewTable)
                VueLst.Items.Add(CType(Trans.GetObject(VueOid, OpenMode.ForRead), ViewTableRecord).Name)
            Next
            Trans.Commit()
        End Using
        LyoLst.Items.Clear()
        For Each LyoNam As String In LayoutDictionary(ActDbs).Keys
            LyoLst.Items.Add(LyoNam)
        Next
        LyoLst.SelectedItem = CStr(Application.GetSystemVariable("CTAB"))
    End Sub

    Private Sub Accept_Click(sender As Object, e As EventArgs) Handles Accept.Click
        If VueLst.SelectedIndex < 0 OrElse LyoLst.SelectedIndex < 0 Then
            EchoString(ActEdt, "DS> Pick a View and a Layout !!!", True)
            Exit Sub
        End If
        ' CTAB is switched before the transaction starts, so the view is set in the layout that
        ' has just been made current. Both names come from the Text of the picked list items.
        Application.SetSystemVariable("CTAB", LyoLst.Text)
        Using Trans As Transaction = ActDbs.TransactionManager.StartTransaction
            Dim VueTbl As ViewTable = Trans.GetObject(ActDbs.ViewTableId, OpenMode.ForRead)
            ' The picked view name indexes the view table to get the record's id. That record is
            ' opened for read and passed to SetCurrentView.
            ActEdt.SetCurrentView(Trans.GetObject(VueTbl(VueLst.Text), OpenMode.ForRead))
            Trans.Commit()
        End Using
        EchoString(ActEdt, "DS> View [" & VueLst.Text & "] set in Layout [" & LyoLst.Text & "].", True)
        Close()
    End Sub

    Private Sub Cancel_Click(sender As Object, e As EventArgs) Handles Cancel.Click
        Close()
    End Sub

End Class
