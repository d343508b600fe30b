' AppIdDelete: the dialog of GenAidDel: lists the drawing's registered applications and deletes
' the checked ones that no object's extended data uses.

Imports Teigha.DatabaseServices

Public Class AppIdDelete

    Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ListFill()
    End Sub

    ''' <summary>
    ''' Clears first so a refill after Accept shows only the names still in the table; ACAD is
    ''' compared upper-cased, so any casing of it is left out.
    ''' </summary>
    Private Sub ListFill()
        AppLst.Items.Clear()
        Using Trans As Transaction = ActDbs.TransactionManager.StartTransaction
            Dim AppTbl As RegAppTable = Trans.GetObject(ActDbs.RegAppTableId, OpenMode.ForRead)
            For Each AppOid As ObjectId In AppTbl
                Dim AppRec As RegAppTableRecord = Trans.GetObject(AppOid, OpenMode.ForRead)
                ' ACAD is the host's own application and stays.
                If AppRec.Name.ToUpper <> "ACAD" Then AppLst.Items.Add(AppRec.Name)
            Next
            Trans.Commit()
        End Using
    End Sub

    ''' <summary>The names of the applications that some object's extended data uses.</summary>
    Private Function UsedNames(ByVal Trans As Transaction) As HashSet(Of String)
        ' Case-insensitive, so a checked name such as MyApp counts as used when extended data
        ' names it MYAPP.
        Dim RetSet As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
        Dim BlkTbl As BlockTable = Trans.GetObject(ActDbs.BlockTableId, OpenMode.ForRead)
        ' Walks every block table record, layouts and block definitions alike, and reads the
        ' extended data of each entity they own.
        For Each BlkOid As ObjectId In BlkTbl
            Dim BlkRec As BlockTableRecord = Trans.GetObject(BlkOid, OpenMode.ForRead)
            For Each EntOid As ObjectId In BlkRec
                Dim XdtBuf As ResultBuffer = Trans.GetObject(EntOid, OpenMode.ForRead).XData
                If XdtBuf Is Nothing Then Continue For
                For Each TypVal As TypedValue In XdtBuf
                    ' Each application's part of the extended data opens with a
                    ' registered-application-name value, so collecting those values gives every
                    ' name in use.
                    If TypVal.TypeCode = DxfCode.ExtendedDataRegAppName Then RetSet.Add(CStr(TypVal.Value))
                Next
            Next
        Next
        Return RetSet
    End Function

    Private Sub Accept_Click(sender As Object, e As EventArgs) Handles Accept.Click
        If AppLst.CheckedItems.Count = 0 Then
            EchoString(ActEdt, "DS> No Application Names Checked !!!", True)
            Exit Sub
        End If
        Dim DelCnt As Integer = 0
        Using Trans As Transaction = ActDbs.TransactionManager.StartTransaction
            ' The used set is built in the same transaction before anything is erased.
            Dim UseSet As HashSet(Of String) = UsedNames(Trans)
            Dim AppTbl As RegAppTable = Trans.GetObject(ActDbs.RegAppTableId, OpenMode.ForRead)
            For Each AppNam As String In AppLst.CheckedItems
                ' A name still in use is reported and skipped; the others are erased through the
                ' table's name lookup.
                If UseSet.Contains(AppNam) Then
                    EchoString(ActEdt, "DS> " & AppNam & " is in use, not deleted.", True)
                Else
                    Trans.GetObject(AppTbl(AppNam), OpenMode.ForWrite).Erase()
                    DelCnt += 1
                End If
            Next
            Trans.Commit()
        End Using
        EchoString(ActEdt, "DS> " & DelCnt & " Application Name(s) Deleted.", True)
        ' Refilling drops the erased names from the list and clears the checks.
        ListFill()
    End Sub

    Private Sub Cancel_Click(sender As Object, e As EventArgs) Handles Cancel.Click
        Close()
    End Sub

End Class
