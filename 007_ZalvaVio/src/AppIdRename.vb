' AppIdRename: the dialog of GenAidRen: renames one of the drawing's registered applications.

Imports Teigha.DatabaseServices

Public Class AppIdRename

    Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ListFill()
    End Sub

    Private Sub ListFill()
        OldNam.Items.Clear()
        Using Trans As Transaction = ActDbs.TransactionManager.StartTransaction
            Dim AppTbl As RegAppTable = Trans.GetObject(ActDbs.RegAppTableId, OpenMode.ForRead)
            For Each AppOid As ObjectId In AppTbl
                Dim AppRec As RegAppTableRecord = Trans.GetObject(AppOid, OpenMode.ForRead)
                If AppRec.Name.ToUpper <> "ACAD" Then OldNam.Items.Add(AppRec.Name)
            Next
            Trans.Commit()
        End Using
    End Sub

    Private Sub Accept_Click(sender As Object, e As EventArgs) Handles Accept.Click
        ' Trimmed, so a name typed with spaces around it is stored without them, and one of only
        ' spaces counts as empty.
        Dim NewStr As String = NewNam.Text.Trim
        If OldNam.SelectedIndex < 0 OrElse NewStr.Length = 0 Then
            EchoString(ActEdt, "DS> Pick an Application Name and type its New Name !!!", True)
            Exit Sub
        End If
        Using Trans As Transaction = ActDbs.TransactionManager.StartTransaction
            Dim AppTbl As RegAppTable = Trans.GetObject(ActDbs.RegAppTableId, OpenMode.ForRead)
            ' Leaving here ends the Using without Commit, so the transaction is disposed and
            ' nothing is renamed.
            If AppTbl.Has(NewStr) Then
                EchoString(ActEdt, "DS> " & NewStr & " already exists !!!", True)
                Exit Sub
            End If
            ' OldNam.Text is the picked list item, looked up by name in the table.
            Dim AppRec As RegAppTableRecord = Trans.GetObject(AppTbl(OldNam.Text), OpenMode.ForWrite)
            AppRec.Name = NewStr
            Trans.Commit()
        End Using
        ' OldNam.Text still holds the old name here, because the list is refilled only afterwards.
        EchoString(ActEdt, "DS> " & OldNam.Text & " renamed to " & NewStr & ".", True)
        NewNam.Text = ""
        ' The refill clears the list, so the renamed entry shows under its new name and nothing
        ' stays picked.
        ListFill()
    End Sub

    Private Sub Cancel_Click(sender As Object, e As EventArgs) Handles Cancel.Click
        Close()
    End Sub

End Class
