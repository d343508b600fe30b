Imports Teigha.DatabaseServices

''' <summary>
''' Edits the texts of several annotations in one list: Select picks the annotations (attributes by
''' their tags, as the other annotation commands pick them), each text is edited in its row, and OK
''' writes back the rows that changed.
''' </summary>
Public Class AnnEditMulti

    Private ObjKey As String = "AnnEdtMul"

    Private Sub Accept_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Accept.Click
        TxtGrd.EndEdit()
        Dim ChgCnt As Integer = 0
        Using MyTrans As Transaction = ActDbs.TransactionManager.StartTransaction
            For Each CurRow As DataGridViewRow In TxtGrd.Rows
                Dim ObjOid As ObjectId = CType(CurRow.Tag, ObjectId)
                Dim NewTxt As String = CStr(CurRow.Cells("ObjTxt").Value)
                If NewTxt Is Nothing Then NewTxt = ""
                Dim AncObj As Entity = MyTrans.GetObject(ObjOid, OpenMode.ForRead)
                ' Only changed rows are written, so untouched annotations keep their codes.
                If GetText(AncObj, True) <> NewTxt Then
                    AncObj.UpgradeOpen()
                    SetText(AncObj, NewTxt)
                    ChgCnt += 1
                End If
            Next
            MyTrans.Commit()
        End Using
        EchoString(ActEdt, "DS> (" & ChgCnt.ToString & ") Annotation Objects Changed", True)
        Me.Close()
    End Sub

    Private Sub Cancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cancel.Click
        Me.Close()
    End Sub

    Private Sub ObjSel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ObjSel.Click
        ' The dialog is hidden so the drawing can be picked, then shown again afterwards.
        Me.Hide()
        Dim SelLst As List(Of ObjectId) = AnnCmdUtils.SelectAnnotation()
        If SelLst.Count > 0 Then
            TxtGrd.Rows.Clear()
            Using MyTrans As Transaction = ActDbs.TransactionManager.StartTransaction
                For Each ObjOid As ObjectId In SelLst
                    Dim AncObj As Entity = MyTrans.GetObject(ObjOid, OpenMode.ForRead)
                    Dim RowIdx As Integer = TxtGrd.Rows.Add(AncObj.GetType.Name, GetText(AncObj, True))
                    TxtGrd.Rows(RowIdx).Tag = ObjOid
                Next
                MyTrans.Commit()
            End Using
            ObjRes.Text = "(" & Format(SelLst.Count) & ") " & "Objects Selected"
            Accept.Enabled = True
        End If
        Me.Show()
    End Sub

    Private Sub MainForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If DarkTheme(ActEdt) Then
            SetDark(Me, AppUseBlu)
        End If
        ObjRes.Text = ""
    End Sub

End Class
