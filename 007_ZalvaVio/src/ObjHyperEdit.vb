Option Explicit On
Imports Teigha.DatabaseServices
Imports Bricscad.ApplicationServices
Imports ZalvaVio.SupExtEditor

''' <summary>
''' Lists the hyperlinks of one picked object and writes the edited list back to it (the links
''' that ObjHypOpn starts).
''' </summary>
Public Class ObjHyperEdit
    ''' <summary>
    ''' Key passed to ShowHelp to pick this dialog's help page.
    ''' </summary>
    Private ObjKey As String = "ObjHypEdt"
    ''' <summary>
    ''' Handle of the object whose links are listed (0 until one is picked).
    ''' </summary>
    Private ObjHnd As Long = 0

    Private Sub ObjSel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ObjSel.Click
        Dim PikPnt As New GenTypeDef.PointXYZ
        Dim PikHnd As Long
        ' The form is hidden so the user can pick in the drawing.
        Me.Hide()
        If AcdApp.PmtGetObject("DS> Select Object: ", PikHnd, PikPnt, "*", "") Then
            ObjHnd = PikHnd
            HypGrd.Rows.Clear()
            Using Trans As Transaction = ActDbs.TransactionManager.StartTransaction
                Dim ObjId As ObjectId = ActDbs.GetObjectId(False, New Handle(ObjHnd), 0)
                Dim ObjEnt As Entity = Trans.GetObject(ObjId, OpenMode.ForRead)
                For Each Hpl As HyperLink In ObjEnt.Hyperlinks
                    HypGrd.Rows.Add(New Object() {Hpl.Name, Hpl.Description, Hpl.SubLocation})
                Next
                Trans.Commit()
            End Using
            HypGrd.Enabled = True
            HypSav.Enabled = True
        End If
        Me.Show()
    End Sub

    Private Sub HypSav_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HypSav.Click
        If ObjHnd = 0 Then Exit Sub
        HypGrd.EndEdit()
        Dim HypCnt As Integer
        Using Trans As Transaction = ActDbs.TransactionManager.StartTransaction
            Dim ObjId As ObjectId = ActDbs.GetObjectId(False, New Handle(ObjHnd), 0)
            Dim ObjEnt As Entity = Trans.GetObject(ObjId, OpenMode.ForWrite)
            ' The object's links are replaced by the rows of the grid; a row without a link is dropped.
            Do While ObjEnt.Hyperlinks.Count > 0
                ObjEnt.Hyperlinks.RemoveAt(0)
            Loop
            For Each Row As DataGridViewRow In HypGrd.Rows
                If Row.IsNewRow Then Continue For
                Dim HypNam As String = CStr(Row.Cells(0).Value)
                If String.IsNullOrWhiteSpace(HypNam) Then Continue For
                ObjEnt.Hyperlinks.Add(New HyperLink With {.Name = HypNam, .Description = CStr(Row.Cells(1).Value) & "", .SubLocation = CStr(Row.Cells(2).Value) & ""})
            Next
            HypCnt = ObjEnt.Hyperlinks.Count
            Trans.Commit()
        End Using
        EchoString(ActEdt, "DS> Hyperlinks Saved (" & HypCnt & ")", True)
    End Sub

    Private Sub ShoHlp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShoHlp.Click
        ShowHelp(ActEdt, ObjKey)
    End Sub
End Class
