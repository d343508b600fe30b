' Lets the user pick AutoCAD entities and edit their properties as tables in a grid, then write
' the edits back to the drawing. ObjSel_Click fills DatSet through ExtProperties.GetDataSet, and
' DatImp_Click fills it from a file. DataSetInit lists the tables, and selecting one binds it
' through DataGridInit. Cell edits record the row key from column 0 in ChgLst. Accept_Click writes
' DatSet back inside a transaction only when that list is non-empty, and DatExp_Click saves DatSet
' to a file.
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports System.Data
Imports System.Windows.Forms

Imports DotNetSupp

Public Class ObjPropGrid
    ''' <summary>
    ''' Stays True until MainForm_Load finishes, so TblLst_SelectedIndexChanged does not rebind the
    ''' grid before the form is ready.
    ''' </summary>
    Private IsInit As Boolean = True
    ''' <summary>
    ''' Serves both as the registry key that holds the ColHid setting and as the help topic passed
    ''' to ShowHelp.
    ''' </summary>
    Private ObjKey As String = "ObjPrpMan"
    ''' <summary>
    ''' Names the grid column that TbrZom_Click reads to find the entity of the current row.
    ''' </summary>
    Private HndStr As String = "Handle"
    ''' <summary>
    ''' Holds the column 0 keys of edited rows; a non-empty list is what makes Accept_Click write
    ''' DatSet back to the drawing.
    ''' </summary>
    Private ChgLst As New List(Of String)
    Private DatSet As New DataSet
    Private DatTbl As New DataTable
    ''' <summary>
    ''' Foreground colour for the key column and read-only columns; MainForm_Load replaces it with a
    ''' lighter grey under a dark editor theme.
    ''' </summary>
    Private NulCol As Color = Color.DarkGray
    ''' <summary>
    ''' Maps each action name shown in ActLst to the settings that decide which parameter fields it
    ''' uses.
    ''' </summary>
    Private CmdLst As New Dictionary(Of String, GenDataGrid.GridProcType)

    ''' <summary>
    ''' MainForm_Load sets KeyPreview, so Escape reaches the form even while a child control has
    ''' focus.
    ''' </summary>
    Private Sub MainForm_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then
            Cancel_Click(Nothing, Nothing)
        End If
    End Sub
    Private Sub MainForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Not Debugger.IsAttached Then
            Me.Text = "ZalvaVio " & Me.Text
        End If

        ' The ColHid text is restored with a default of "C" and saved again in
        ' MainForm_FormClosing.
        ColHid.Text = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "ObjRng", "C")
        If SupExtEditor.DarkTheme(SupExtEditor.ActEdt) Then
            GenForms.SetDark(Me, AppSupport.AppUseBlu)
            NulCol = Color.FromArgb(160, 160, 160)
        End If

        ' ActLst is filled from the keys of this dictionary, so a selected item can always be
        ' looked up in ActLst_SelectedIndexChanged.
        CmdLst = GenDataGrid.ProcessList
        For Each Itm As KeyValuePair(Of String, GenDataGrid.GridProcType) In CmdLst
            ActLst.Items.Add(Itm.Key)
        Next

        Me.KeyPreview = True
        Me.IsInit = False
    End Sub
    Private Sub MainForm_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "ObjRng", ColHid.Text)
    End Sub

    Private Sub ActLst_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ActLst.SelectedIndexChanged
        ' Each flag controls both Enabled and Visible of a label and its text box, and both are
        ' given the default text. An action with EnaTwo False therefore shows only the first
        ' field.
        Dim Itm As GenDataGrid.GridProcType = CmdLst(ActLst.Text)
        LabOne.Enabled = Itm.EnaOne
        LabOne.Text = Itm.DefOne
        LabOne.Visible = Itm.EnaOne

        ValOne.Enabled = Itm.EnaOne
        ValOne.Text = Itm.DefOne
        ValOne.Visible = Itm.EnaOne

        LabTwo.Enabled = Itm.EnaTwo
        LabTwo.Text = Itm.DefTwo
        LabTwo.Visible = Itm.EnaTwo

        ValTwo.Enabled = Itm.EnaTwo
        ValTwo.Text = Itm.DefTwo
        ValTwo.Visible = Itm.EnaTwo
    End Sub

    ''' <summary>
    ''' With no recorded edits, the form closes without opening a transaction or touching the
    ''' drawing.
    ''' </summary>
    Private Sub Accept_Click(sender As System.Object, e As System.EventArgs) Handles Accept.Click
        If ChgLst.Count > 0 Then
            Using Trans As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
                ExtProperties.PutDataSet(DatSet)
                Trans.Commit()
            End Using
        End If

        Me.Close()
    End Sub
    Private Sub Cancel_Click(sender As System.Object, e As System.EventArgs) Handles Cancel.Click
        Me.Close()
    End Sub
    Private Sub ColDel_Click(sender As System.Object, e As System.EventArgs) Handles ColDel.Click
        ' The bounds start at opposite extremes so that Min and Max narrow them to the selected
        ' range. Column 0 holds the row key and is never removed. If only column 0 cells, or no
        ' cells, are selected, the bounds stay crossed and the removal loop does not run.
        Dim Col0 As Integer = Integer.MaxValue
        Dim Col1 As Integer = Integer.MinValue
        For Each Cell As DataGridViewCell In WrkGrd.SelectedCells
            If Cell.ColumnIndex > 0 Then
                Col0 = Math.Min(Col0, Cell.ColumnIndex)
                Col1 = Math.Max(Col1, Cell.ColumnIndex)
            End If
        Next

        ' Removal runs from the highest index down, so earlier removals do not shift the indices
        ' still to be removed. Every column between the bounds goes, selected or not: cells in
        ' columns 2 and 5 remove 5, 4, 3 and 2. Grid indices are used directly as DataTable column
        ' indices.
        For Col As Integer = Col1 To Col0 Step -1
            DatTbl.Columns.RemoveAt(Col)
        Next
    End Sub
    Private Sub ColHid_Click(sender As System.Object, e As System.EventArgs) Handles ColHid.Click
        DataColsVisible()
    End Sub
    Private Sub CmdBeg_Click(sender As System.Object, e As System.EventArgs) Handles CmdBeg.Click
        Dim ActPth As String = ActLst.Text
        Dim Row As Integer
        Dim Col As Integer
        Dim Cell As String

        ' "Select Content" filters the grid selection against ValOne and passes the matching
        ' entities to the editor selection. Every other action goes to GenDataGrid.ProcessApply
        ' with both parameter values.
        Select Case ActPth
            Case "Select Content"
                Dim LplCnt As Integer
                Dim OidLst As New List(Of String)

                ' With nothing selected, the whole grid is selected first, so the match runs over
                ' every cell.
                LplCnt = WrkGrd.GetCellCount(DataGridViewElementStates.Selected)
                If LplCnt = 0 Then
                    WrkGrd.SelectAll()
                    LplCnt = WrkGrd.GetCellCount(DataGridViewElementStates.Selected)
                End If

                ' SelectedCells is copied to a list first, because the loop below changes Selected
                ' flags, and that would change the live collection while it is being indexed.
                Dim SelCells As New List(Of DataGridViewCell)
                For Each SelCell As DataGridViewCell In WrkGrd.SelectedCells
                    SelCells.Add(SelCell)
                Next

                For Lpl = 0 To LplCnt - 1
                    Row = SelCells(Lpl).RowIndex
                    Col = SelCells(Lpl).ColumnIndex
                    ' An empty cell compares as "", so an empty ValOne matches empty cells. The
                    ' comparison ignores case: "layer1" matches "LAYER1".
                    Cell = If(WrkGrd(Col, Row).Value Is Nothing, "", WrkGrd(Col, Row).Value.ToString)
                    If ValOne.Text.ToUpper.Equals(Cell.ToUpper) Then
                        WrkGrd(Col, Row).Selected = True
                        ' The key is taken from column 0 of the matching row. A row with several
                        ' matching cells adds its key once per match.
                        OidLst.Add(WrkGrd(0, Row).Value)
                    Else
                        WrkGrd(Col, Row).Selected = False
                    End If
                Next

                If OidLst.Count > 0 Then
                    Dim NewOids As New List(Of ObjectId)
                    For Each LclStr In OidLst
                        ' Each column 0 string is turned back into an ObjectId before the editor
                        ' selection and highlight are set.
                        NewOids.Add(SupExtObjectId.ObjMix2Oid(LclStr))
                    Next
                    SupExtEditor.SetSelection(SupExtEditor.ActEdt, NewOids)
                    SupExtEditor.Highlight(SupExtEditor.ActEdt, NewOids)
                End If
            Case Else
                GenDataGrid.ProcessApply(WrkGrd, ActLst.Text, ValOne.Text, ValTwo.Text)
        End Select

    End Sub
    Private Sub DatExp_Click(sender As System.Object, e As System.EventArgs) Handles DatExp.Click
        ' With no tables loaded there is nothing to save. An extension other than the three listed
        ' writes nothing.
        If DatSet.Tables.Count > 0 Then
            Using Dlg As New SaveFileDialog
                Dlg.Filter = "All Supported Formats|*.xlsx;*.xml;*.xmz|" &
                             "Excel Spreadsheet Files (*.xlsx)|*.xlsx|" &
                             "Extensible Markup File (*.xml)|*.xml|" &
                             "Extensible Markup Zip (*.xmz)|*.xmz"
                Dlg.InitialDirectory = SupExtEditor.DwgPath(SupExtEditor.ActEdt)
                Dlg.Title = "Designate Output File"

                If Dlg.ShowDialog = Windows.Forms.DialogResult.OK Then
                    Dim Ext As String = IO.Path.GetExtension(Dlg.FileName).ToUpper
                    Select Case Ext
                        Case ".XLSX"
                            GenDataTable.SaveXLSx(DatSet, Dlg.FileName, True)
                        Case ".XML"
                            Dim FleNme As String = Dlg.FileName
                            ' XML output is written as the data file plus an .xsd schema with the
                            ' same base name, which DatImp_Click reads back when it is present.
                            Dim SchFle As String = IO.Path.ChangeExtension(FleNme, ".xsd")
                            DatSet.WriteXml(FleNme)
                            DatSet.WriteXmlSchema(SchFle)
                        Case ".XMZ"
                            GenDataTable.SaveData(DatSet, Dlg.FileName)
                    End Select
                End If
            End Using
        End If
    End Sub
    ''' <summary>
    ''' Import reads into the existing DatSet and then rebuilds the table list and the grid.
    ''' </summary>
    Private Sub DatImp_Click(sender As System.Object, e As System.EventArgs) Handles DatImp.Click
        Using Dlg As New OpenFileDialog
            Dlg.Filter = "All Supported Formats|*.xlsx;*.xml;*.xmz|" &
                         "Excel Spreadsheet Files (*.xlsx)|*.xlsx|" &
                         "Extensible Markup File (*.xml)|*.xml|" &
                         "Extensible Markup Zip (*.xmz)|*.xmz"
            Dlg.InitialDirectory = SupExtEditor.DwgPath(SupExtEditor.ActEdt)
            Dlg.Title = "Select Imput File"

            If Dlg.ShowDialog = Windows.Forms.DialogResult.OK Then
                Dim Ext As String = IO.Path.GetExtension(Dlg.FileName).ToUpper
                Select Case Ext
                    Case ".XLSX"
                        GenDataTable.LoadXLSx(DatSet, Dlg.FileName)
                    Case ".XML"
                        Dim FleNme As String = Dlg.FileName
                        Dim SchFle As String = IO.Path.ChangeExtension(FleNme, ".xsd")
                        ' DTD processing is prohibited and no resolver is set, so neither the
                        ' schema nor the data file can pull in external content while it is read.
                        Dim XmlSet As New Xml.XmlReaderSettings With {.DtdProcessing = Xml.DtdProcessing.Prohibit, .XmlResolver = Nothing}
                        ' The schema is read before the data, so column types come from the .xsd
                        ' when it exists beside the file.
                        If IO.File.Exists(SchFle) Then
                            Using SchRdr As Xml.XmlReader = Xml.XmlReader.Create(SchFle, XmlSet)
                                DatSet.ReadXmlSchema(SchRdr)
                            End Using
                        End If
                        Using DatRdr As Xml.XmlReader = Xml.XmlReader.Create(FleNme, XmlSet)
                            DatSet.ReadXml(DatRdr)
                        End Using
                    Case ".XMZ"
                        GenDataTable.LoadData(DatSet, Dlg.FileName)
                End Select
                DataSetInit()
                DataGridInit()
            End If
        End Using
    End Sub
    ''' <summary>
    ''' Switches the ColHid text between "C" (Common) and "A" (All), together with its tooltip.
    ''' </summary>
    Private Sub ObjRng_Click(sender As System.Object, e As System.EventArgs)
        If ColHid.Text = "C" Then
            ColHid.Text = "A"
            ColHid.ToolTipText = "All"
        Else
            ColHid.Text = "C"
            ColHid.ToolTipText = "Common"
        End If
    End Sub
    ''' <summary>
    ''' The form is hidden so the user can pick in the drawing, and it is shown again whether or not
    ''' the selection succeeds.
    ''' </summary>
    Private Sub ObjSel_Click(sender As System.Object, e As System.EventArgs) Handles ObjSel.Click
        SupExtEditor.FormHide(SupExtEditor.ActEdt, Me, False)

        Dim Typs As New List(Of TypedValue)
        ' DXF group code 0 with "*" matches any entity type, so the filter admits every selected
        ' object.
        Typs.Add(New TypedValue(0, "*"))
        Dim Fltr As New Autodesk.AutoCAD.EditorInput.SelectionFilter(Typs.ToArray)
        Dim Resp As PromptSelectionResult = SupExtEditor.ActEdt.GetSelection(Fltr)

        If Resp.Status = PromptStatus.OK Then
            Dim Oids As New List(Of ObjectId)(Resp.Value.GetObjectIds)
            Using Trans As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
                ' The new DataSet replaces the previous one entirely and is read inside a
                ' committed transaction.
                DatSet = ExtProperties.GetDataSet(Oids)
                Trans.Commit()
            End Using
            DataSetInit()
        End If

        SupExtEditor.FormShow(SupExtEditor.ActEdt, Me, False)
        TblLst.Focus()
        GenSystem.DoEvents()
    End Sub
    Private Sub ShoHlp_Click(sender As System.Object, e As System.EventArgs) Handles ShoHlp.Click
        SupExtEditor.ShowHelp(SupExtEditor.ActEdt, ObjKey)
    End Sub
    Private Sub TblLst_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles TblLst.SelectedIndexChanged
        If Not IsInit Then
            ' The table is found by the name shown in TblLst, which DataSetInit fills from
            ' DatSet.Tables.
            DatTbl = DatSet.Tables(TblLst.Text)
            DataGridInit()
        End If
    End Sub

    Private Sub WrkGrd_CellBeginEdit(sender As System.Object, e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles WrkGrd.CellBeginEdit
        ' The F3 format is removed while a Double cell is being edited, so the stored value
        ' appears unrounded. CellValueChanged puts F3 back, so 1.23456 shows as 1.235 again
        ' afterwards.
        If DatTbl.Columns(e.ColumnIndex).DataType.ToString = "System.Double" Then
            WrkGrd.CurrentCell.Style.Format = ""
        End If
    End Sub
    Private Sub WrkGrd_CellValueChanged(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles WrkGrd.CellValueChanged
        If DatTbl.Columns(e.ColumnIndex).DataType.ToString = "System.Double" Then
            WrkGrd.CurrentCell.Style.Format = "F3"
        End If

        ' The changed cell turns red, and its row key is recorded for Accept_Click.
        WrkGrd(e.ColumnIndex, e.RowIndex).Style.ForeColor = Color.Red
        Dim Key As String = WrkGrd(0, e.RowIndex).Value.ToString
        GenStrings.CheckAdd(ChgLst, Key)
    End Sub
    Private Sub WrkGrd_CurrentCellChanged(sender As System.Object, e As System.EventArgs) Handles WrkGrd.CurrentCellChanged
    End Sub
    Private Sub WrkGrd_CurrentCellDirtyStateChanged(sender As System.Object, e As System.EventArgs) Handles WrkGrd.CurrentCellDirtyStateChanged
        ' Checkbox edits are committed as soon as they become dirty, so CellValueChanged fires on
        ' the click instead of waiting for the cell to lose focus.
        If Me.WrkGrd.IsCurrentCellDirty AndAlso Me.WrkGrd.Columns(WrkGrd.CurrentCell.ColumnIndex).CellType.Equals(GetType(DataGridViewCheckBoxCell)) Then
            Me.WrkGrd.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End If
    End Sub

    Private Sub DataColsVisible()
        ' Every column is made visible first. When ColHid is checked, columns captioned "RO" are
        ' hidden again, except Handle. Grid columns are found by DataColumn name, which matches
        ' the columns generated by binding.
        If DatTbl.Columns.Count > 1 Then
            WrkGrd.SuspendLayout()
            For Each Dcl As DataColumn In DatTbl.Columns
                WrkGrd.Columns(Dcl.ColumnName).Visible = True

                If Dcl.Caption = "RO" AndAlso Not Dcl.ColumnName = "Handle" Then
                    If ColHid.Checked Then
                        WrkGrd.Columns(Dcl.ColumnName).Visible = False
                    End If
                End If
            Next
            WrkGrd.ResumeLayout()
        End If

    End Sub
    Private Sub DataGridInit()
        ' The grid is unbound before Rows.Clear, because rows of a bound grid cannot be cleared
        ' directly.
        WrkGrd.DataSource = Nothing
        WrkGrd.SuspendLayout()
        WrkGrd.Rows.Clear()

        WrkGrd.DataSource = DatTbl
        WrkGrd.Columns(0).ReadOnly = True
        WrkGrd.Columns(0).DefaultCellStyle.ForeColor = NulCol
        ' Column 0 is skipped here because it was already made read-only above. The loop pairs
        ' grid and DataTable columns by index: Double columns get F3 and right alignment, and
        ' Int32 columns get right alignment.
        For Col As Integer = 1 To WrkGrd.Columns.Count - 1
            Select Case DatTbl.Columns(Col).DataType.ToString
                Case "System.Boolean"

                Case "System.Double"
                    WrkGrd.Columns(Col).DefaultCellStyle.Format = "F3"
                    WrkGrd.Columns(Col).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                Case "System.Integer", "System.Int32"
                    WrkGrd.Columns(Col).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                Case "System.String"

            End Select
            ' A column whose caption is "RO" is shown greyed and made read-only, whatever its
            ' type.
            If DatTbl.Columns(Col).Caption = "RO" Then
                WrkGrd.Columns(Col).DefaultCellStyle.ForeColor = NulCol
                WrkGrd.Columns(Col).ReadOnly = True
            End If
        Next

        WrkGrd.AutoResizeColumns()
        If ColHid.Checked Then
            DataColsVisible()
        End If

        WrkGrd.ResumeLayout()
        ' Clearing the current cell leaves no cell focused or selected after the grid is bound.
        WrkGrd.CurrentCell = Nothing
    End Sub
    Private Sub DataSetInit()
        TblLst.Items.Clear()

        If DatSet.Tables.Count > 0 Then
            For Each Tbl As DataTable In DatSet.Tables
                TblLst.Items.Add(Tbl.TableName)
            Next
            ' Selecting index 0 raises TblLst_SelectedIndexChanged, which binds the first table.
            ' With no tables the list stays empty and the grid keeps its previous binding.
            TblLst.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Display order is set from column names sorted ascending with the default string comparer.
    ''' Column 0 is sorted with the rest, so the key column can move.
    ''' </summary>
    Private Sub TbrAsc_Click(sender As System.Object, e As System.EventArgs) Handles TbrAsc.Click
        Dim ColNme As New List(Of String)
        For Each LopCol As DataGridViewColumn In WrkGrd.Columns
            ColNme.Add(LopCol.Name)
        Next
        ColNme.Sort()

        Dim ColInd As Integer = 0
        For Each LopStr In ColNme
            WrkGrd.Columns(LopStr).DisplayIndex = ColInd
            ColInd += 1
        Next
    End Sub
    ''' <summary>
    ''' This handler and the toolbar handlers after it pass the grid itself, not DatSet, to the
    ''' output helpers.
    ''' </summary>
    Private Sub TbrCpy_Click(sender As System.Object, e As System.EventArgs) Handles TbrCpy.Click
        GenDataGrid.Copy(WrkGrd)
    End Sub
    ''' <summary>
    ''' Same as TbrAsc_Click, but with the sorted names reversed, so columns run in descending name
    ''' order.
    ''' </summary>
    Private Sub TbrDes_Click(sender As System.Object, e As System.EventArgs) Handles TbrDes.Click
        Dim ColNme As New List(Of String)
        For Each LopCol As DataGridViewColumn In WrkGrd.Columns
            ColNme.Add(LopCol.Name)
        Next
        ColNme.Sort()
        ColNme.Reverse()

        Dim ColInd As Integer = 0
        For Each LopStr In ColNme
            WrkGrd.Columns(LopStr).DisplayIndex = ColInd
            ColInd += 1
        Next
    End Sub
    Private Sub TbrExl_Click(sender As System.Object, e As System.EventArgs) Handles TbrExl.Click
        GenDataGrid.SendToExcel(WrkGrd, True)
    End Sub
    Private Sub TbrPrt_Click(sender As System.Object, e As System.EventArgs) Handles TbrPrt.Click
        SupExtDataGrid.SendToBrowser(WrkGrd)
    End Sub
    Private Sub TbrTbl_Click(sender As System.Object, e As System.EventArgs) Handles TbrTbl.Click
        SupExtDataGrid.SendToTable(WrkGrd)
    End Sub
    Private Sub TbrWrd_Click(sender As System.Object, e As System.EventArgs) Handles TbrWrd.Click
        GenDataGrid.SendToWord(WrkGrd, True)
    End Sub
    Private Sub TbrZom_Click(sender As System.Object, e As System.EventArgs) Handles TbrZom.Click
        ' With no current cell there is no row to read a handle from.
        If WrkGrd.CurrentCell Is Nothing Then Exit Sub

        Dim Hnd As String = WrkGrd(HndStr, WrkGrd.CurrentCell.RowIndex).Value
        Dim Oid As ObjectId = SupExtObjectId.ObjMix2Oid(Hnd)
        Using Trans As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
        ' The entity is opened read-only only to get its extents and to highlight it. It stays
        ' open across the prompt until the transaction commits.
        Dim Ent As Entity = Oid.GetObject(OpenMode.ForRead)
        Dim Bbx As Extents3d = Ent.GeometricExtents

        SupExtEditor.FormHide(SupExtEditor.ActEdt, Me, False)
        SupExtEditor.ZoomWindow(SupExtEditor.ActEdt, Bbx.MinPoint, Bbx.MaxPoint, 0.05F)
        Ent.Highlight()

        ' The prompt pauses so the user can look at the zoomed entity. Its result is ignored, so
        ' any response unhighlights the entity and returns to the form.
        Dim PmtOpt As New PromptStringOptions(vbCrLf & "DS> Press ENTER to continue:")
        Dim PmtRes As PromptResult = SupExtEditor.ActEdt.GetString(PmtOpt)

        Ent.Unhighlight()
        Trans.Commit()
        End Using
        SupExtEditor.FormShow(SupExtEditor.ActEdt, Me, False)
    End Sub
End Class
