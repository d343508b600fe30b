' A form that turns a rectangular arrangement of drawing text into a data grid and then into a
' table. The pick button hides the form and asks for either TEXT/MTEXT entities directly or the
' LINE/LWPOLYLINE entities around them, and SupExtText.Array2Table builds a grid from the result.
' A successful pick stores that grid, shows its size and enables Accept. Accept sends the grid to
' SupExtDataGrid.SendToTable with the title. The three option checkboxes are read from the
' registry on load and written back on every close.
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports Bricscad.EditorInput
Imports DotNetSupp.GenRegistry
Imports DotNetSupp.GenForms

Public Class TblConvText
    ''' <summary>
    ''' Grid from the most recent successful pick; Accept is enabled only after this is set.
    ''' </summary>
    Private WrkGrd As DataGridView = Nothing
    Private ObjKey As String = "TblCnvTxt"
    Private Sub Accept_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Accept.Click
        ' The title travels in the grid's Tag, since SendToTable receives only the grid.
        WrkGrd.Tag = TblTit.Text
        SupExtDataGrid.SendToTable(WrkGrd)
        WrkGrd = Nothing
        Me.Close()
    End Sub

    Private Sub Help_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Help.Click
        SupExtEditor.ShowHelp(SupExtEditor.ActEdt, ObjKey)
    End Sub

    ''' <summary>
    ''' Runs on every close, Accept or cancel, so the next Load restores the same choices.
    ''' </summary>
    Private Sub TblConvText_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        RegPutValue("ZalvaVio", "AppGenSet", "AddRet", AddRet.Checked)
        RegPutValue("ZalvaVio", "AppGenSet", "MthFre", MthFre.Checked)
        RegPutValue("ZalvaVio", "AppGenSet", "MthLin", MthLin.Checked)
    End Sub

    Private Sub MainForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        If SupExtEditor.DarkTheme(SupExtEditor.ActEdt) = True Then
            SetDark(Me, AppSupport.AppUseBlu)
        End If
        AddRet.Checked = RegGetValue("ZalvaVio", "AppGenSet", "AddRet", False)
        MthFre.Checked = RegGetValue("ZalvaVio", "AppGenSet", "MthFre", False)
        ' MthLin defaults to True, but only MthFre is tested at the pick, so any unchecked MthFre
        ' means the line method.
        MthLin.Checked = RegGetValue("ZalvaVio", "AppGenSet", "MthLin", True)
        Accept.Enabled = False
    End Sub

    Private Sub ObjSel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ObjSel.Click
        ' Hidden so the user can pick in the drawing; it is shown again at the end whatever the
        ' outcome.
        SupExtEditor.FormHide(SupExtEditor.ActEdt, Me, False)
        If MthFre.Checked = True Then
            Dim Values As New List(Of TypedValue)()
            Values.Add(New TypedValue(DxfCode.Start, "TEXT,MTEXT"))
            SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Select a Rectangular Array of Text/Mtext ...", True)
            Dim Filter As New SelectionFilter(Values.ToArray())
            Dim ObjSelSet As PromptSelectionResult = SupExtEditor.ActEdt.GetSelection(Filter)
            If ObjSelSet.Status = PromptStatus.OK Then
                Using tr As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction()
                    ' The False flag here and True in the line branch are the only differences
                    ' between the two Array2Table calls.
                    WrkGrd = SupExtText.Array2Table(New List(Of ObjectId)(ObjSelSet.Value.GetObjectIds()), False, AddRet.Checked)
                    tr.Commit()
                End Using
            End If
        Else
            Dim Values As New List(Of TypedValue)()
            Values.Add(New TypedValue(DxfCode.Start, "LINE,LWPOLYLINE"))
            SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Select Linear Objects Surrounding Text/Mtext ...", True)
            Dim Filter As New SelectionFilter(Values.ToArray())
            Dim ObjSelSet As PromptSelectionResult = SupExtEditor.ActEdt.GetSelection(Filter)
            If ObjSelSet.Status = PromptStatus.OK Then
                Using tr As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction()
                    WrkGrd = SupExtText.Array2Table(New List(Of ObjectId)(ObjSelSet.Value.GetObjectIds()), True, AddRet.Checked)
                    tr.Commit()
                End Using
            End If
        End If
        ' A cancelled pick leaves any earlier grid in place, so the label and Accept reflect that
        ' grid.
        If WrkGrd Is Nothing = False Then
            ' Each count is shown as the grid holds it; a grid of 3 rows and 2 columns shows
            ' "(3) Rows x (2) Columns".
            ObjRes.Text = "(" & WrkGrd.RowCount & ") Rows x (" & WrkGrd.ColumnCount & ") Columns Selected"
            Accept.Enabled = True
        End If
        SupExtEditor.FormShow(SupExtEditor.ActEdt, Me, False)
    End Sub

End Class
