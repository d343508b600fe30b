' InqGridList: the dialog of InqGrdLst: the selected objects in a grid, one row each (handle, type,
' layer, colour, line type), which can be written to the command line.

Imports Teigha.DatabaseServices
Imports Bricscad.EditorInput

Public Class InqGridList

    Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If DarkTheme(ActEdt) Then SetDark(Me, AppSupport.AppUseBlu)
    End Sub

    ''' <summary>
    ''' Hides the dialog during the on-screen selection and shows it again afterwards. The grid is
    ''' cleared only when a selection succeeds, so a cancel keeps the rows listed before.
    ''' </summary>
    Private Sub SelObj_Click(sender As Object, e As EventArgs) Handles SelObj.Click
        Hide()
        ' The "*" pattern on the start (type name) code matches every object type, so the filter
        ' lets any entity through.
        Dim SelFlt As New SelectionFilter({New TypedValue(DxfCode.Start, "*")})
        Dim SelRes As PromptSelectionResult = ActEdt.GetSelection(SelFlt)
        If SelRes.Status = PromptStatus.OK Then
            LstGrd.Rows.Clear()
            Using Trans As Transaction = ActDbs.TransactionManager.StartTransaction
                For Each EntOid As ObjectId In SelRes.Value.GetObjectIds
                    Dim CurEnt As Entity = Trans.GetObject(EntOid, OpenMode.ForRead)
                    ' One row per selected object, in selection-set order. The five values must
                    ' stay in the same order as the grid's columns: handle, type name, layer,
                    ' colour display name, line type.
                    LstGrd.Rows.Add(New Object() {EntOid.Handle.ToString, CurEnt.GetType.Name, CurEnt.Layer, CurEnt.Color.ColorNameForDisplay, CurEnt.Linetype})
                Next
                Trans.Commit()
            End Using
        End If
        Show()
    End Sub

    Private Sub PrtCmd_Click(sender As Object, e As EventArgs) Handles PrtCmd.Click
        ' An empty grid gives only a message, so PromptOutput is never called with no rows.
        If LstGrd.Rows.Count = 0 Then
            EchoString(ActEdt, "DS> No Objects Listed !!!", True)
            Exit Sub
        End If
        PromptOutput(LstGrd)
    End Sub

    Private Sub Cancel_Click(sender As Object, e As EventArgs) Handles Cancel.Click
        Close()
    End Sub

End Class
