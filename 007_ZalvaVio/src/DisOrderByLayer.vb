' DisOrderByLayer: the dialog of DisOrdLay: the drawing's layers in a list that is put in order
' (top of the list drawn on top); Accept sets the draw order of the current space by it.

Imports Teigha.DatabaseServices

Public Class DisOrderByLayer

    Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If DarkTheme(ActEdt) Then SetDark(Me, AppSupport.AppUseBlu)
        LayLst.Items.Clear()
        For Each LayNam As String In LayerList(ActDbs, False)
            LayLst.Items.Add(LayNam)
        Next
    End Sub

    Private Sub MoveItem(ByVal Stp As Integer)
        Dim Idx As Integer = LayLst.SelectedIndex
        If Idx < 0 OrElse Idx + Stp < 0 OrElse Idx + Stp >= LayLst.Items.Count Then Exit Sub
        Dim Itm As Object = LayLst.Items(Idx)
        LayLst.Items.RemoveAt(Idx)
        LayLst.Items.Insert(Idx + Stp, Itm)
        LayLst.SelectedIndex = Idx + Stp
    End Sub

    Private Sub MovUp_Click(sender As Object, e As EventArgs) Handles MovUp.Click
        MoveItem(-1)
    End Sub

    Private Sub MovDwn_Click(sender As Object, e As EventArgs) Handles MovDwn.Click
        MoveItem(1)
    End Sub

    Private Sub Accept_Click(sender As Object, e As EventArgs) Handles Accept.Click
        Dim EntCnt As Integer = 0
        Using Trans As Transaction = ActDbs.TransactionManager.StartTransaction
            Dim BlkRec As BlockTableRecord = Trans.GetObject(ActDbs.CurrentSpaceId, OpenMode.ForRead)
            Dim DrwOrd As DrawOrderTable = Trans.GetObject(BlkRec.DrawOrderTableId, OpenMode.ForWrite)
            ' The bottom layer of the list goes to the top first, so the first layer of the list
            ' ends on top of all.
            For Idx As Integer = LayLst.Items.Count - 1 To 0 Step -1
                Dim LayNam As String = CStr(LayLst.Items(Idx))
                Dim OidCol As New ObjectIdCollection
                For Each EntOid As ObjectId In BlkRec
                    Dim CurEnt As Entity = Trans.GetObject(EntOid, OpenMode.ForRead)
                    If String.Equals(CurEnt.Layer, LayNam, StringComparison.OrdinalIgnoreCase) Then OidCol.Add(EntOid)
                Next
                If OidCol.Count > 0 Then DrwOrd.MoveToTop(OidCol) : EntCnt += OidCol.Count
            Next
            Trans.Commit()
        End Using
        EchoString(ActEdt, "DS> Draw Order set for " & EntCnt & " Object(s).", True)
        Close()
    End Sub

    Private Sub Cancel_Click(sender As Object, e As EventArgs) Handles Cancel.Click
        Close()
    End Sub

End Class
