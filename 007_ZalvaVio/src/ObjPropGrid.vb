' Shows the properties of selected drawing objects in an editable grid and writes edited values
' back to the drawing. ObjSel_Click fills DatSet from the selection through
' ExtProperties.GetDataSet, and DataSetInit lists its tables. Choosing a table binds it to WrkGrd
' through DataGridInit. Each edit turns the cell red and records the row's key from column 0 in
' ChgLst. Accept_Click writes DatSet back only when ChgLst holds keys. Data can also be exported
' to or imported from .xlsx, .xml and .xmz files, or sent to other outputs from the toolbar.
Imports Teigha.Geometry
Imports Teigha.DatabaseServices
Imports Teigha.Runtime
Imports System.IO
Imports System.Xml
Imports Bricscad.ApplicationServices
Imports Bricscad.Windows
Imports Bricscad.EditorInput
Imports Microsoft.VisualBasic.ControlChars

Imports DotNetSupp

Public Class ObjPropGrid

    ''' <summary>
    ''' Stays True until MainForm_Load ends, so TblLst_SelectedIndexChanged does not bind a table
    ''' while the form is still being built.
    ''' </summary>
    Private IsInit As Boolean = True
    ''' <summary>
    ''' Used both as the registry key for saved settings and as the help topic.
    ''' </summary>
    Private ObjKey As String = "ObjPrpMan"
    ''' <summary>
    ''' Column name holding each row's object key, read by TbrZom_Click.
    ''' </summary>
    Private HndStr As String = "Handle"

    ''' <summary>
    ''' Row keys (column 0 values) of rows edited since the data was loaded.
    ''' </summary>
    Private ChgLst As New List(Of String)
    Private DatSet As New DataSet
    ''' <summary>
    ''' The table currently bound to WrkGrd, picked from DatSet through TblLst.
    ''' </summary>
    Private DatTbl As New DataTable
    ''' <summary>
    ''' Text colour for the key column and read-only columns; MainForm_Load sets a lighter grey
    ''' under a dark theme.
    ''' </summary>
    Private NulCol As Color = Color.DarkGray
    Private CmdLst As New Dictionary(Of String, GenDataGrid.GridProcType)

    Private Sub Accept_Click(sender As Object, e As EventArgs) Handles Accept.Click

        ' With no recorded edits nothing is written, so accepting an untouched grid only closes
        ' the form.
        If ChgLst.Count > 0 Then
            Using Trn As Transaction = ActDbs.TransactionManager.StartTransaction
                ExtProperties.PutDataSet(DatSet)
                Trn.Commit()
            End Using
        End If

        Close()

    End Sub

    Private Sub ActLst_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ActLst.SelectedIndexChanged
        ' ActLst is filled only from CmdLst keys in MainForm_Load, so the lookup finds the chosen
        ' entry; the entry's EnaOne and EnaTwo flags show or hide each label and value box, and
        ' DefOne and DefTwo set their default text.
        Dim ProCls As GenDataGrid.GridProcType = CmdLst.Item(ActLst.Text)
        LabOne.Enabled = ProCls.EnaOne
        LabOne.Text = ProCls.DefOne
        LabOne.Visible = ProCls.EnaOne
        ValOne.Enabled = ProCls.EnaOne
        ValOne.Text = ProCls.DefOne
        ValOne.Visible = ProCls.EnaOne
        LabTwo.Enabled = ProCls.EnaTwo
        LabTwo.Text = ProCls.DefTwo
        LabTwo.Visible = ProCls.EnaTwo
        ValTwo.Enabled = ProCls.EnaTwo
        ValTwo.Text = ProCls.DefTwo
        ValTwo.Visible = ProCls.EnaTwo
    End Sub

    Private Sub Cancel_Click(sender As Object, e As EventArgs) Handles Cancel.Click
        Close()
    End Sub

    Private Sub ColDel_Click(sender As Object, e As EventArgs) Handles ColDel.Click

        ' The start values let an empty pass be caught: if no selected cell lies beyond column 0,
        ' CllMax stays below CllMin and the removal loop never runs.
        Dim CllMin As Integer = Integer.MaxValue
        Dim CllMax As Integer = Integer.MinValue
        For Each Cel As DataGridViewCell In WrkGrd.SelectedCells
            ' Column 0 holds the object key and is never removed.
            If Cel.ColumnIndex > 0 Then
                CllMin = Math.Min(CllMin, Cel.ColumnIndex)
                CllMax = Math.Max(CllMax, Cel.ColumnIndex)
            End If
        Next

        ' Removes every column from the highest selected index down to the lowest, including
        ' unselected ones in between; with cells in columns 2 and 4 selected, columns 4, 3 and 2
        ' go. Going downward keeps the lower indices valid while earlier ones are removed.
        For Col As Integer = CllMax To CllMin Step -1
            DatTbl.Columns.RemoveAt(Col)
        Next

    End Sub

    Private Sub ColHid_Click(sender As Object, e As EventArgs) Handles ColHid.Click
        DataColsVisible()
    End Sub

    Private Sub CmdBeg_Click(sender As Object, e As EventArgs) Handles CmdBeg.Click
        Dim ProcCmd As String = ActLst.Text
        Select Case ProcCmd
            ' Keeps selected only the cells whose text equals ValOne ignoring case, then selects
            ' and highlights the matching objects in the drawing.
            Case "Select Content"
                ' This local list is separate from the ChgLst field, so matches found here are not
                ' counted as edits.
                Dim ChgLst As New List(Of String)
                Dim CelCnt As Integer = WrkGrd.GetCellCount(DataGridViewElementStates.Selected)
                ' With nothing selected the search runs over the whole grid.
                If CelCnt = 0 Then
                    WrkGrd.SelectAll()
                    CelCnt = WrkGrd.GetCellCount(DataGridViewElementStates.Selected)
                End If
                Dim SelCel As DataGridViewSelectedCellCollection = WrkGrd.SelectedCells
                For Cel As Integer = 0 To CelCnt - 1
                    Dim Row As Integer = SelCel(Cel).RowIndex
                    Dim Col As Integer = SelCel(Cel).ColumnIndex
                    Dim CelStr As String = If(WrkGrd.Item(Col, Row).Value Is Nothing, "", WrkGrd.Item(Col, Row).Value.ToString)
                    If ValOne.Text.ToUpper.Equals(CelStr.ToUpper) Then
                        WrkGrd.Item(Col, Row).Selected = True
                        ' The row key comes from column 0; a row with two matching cells adds its
                        ' key twice.
                        ChgLst.Add(CStr(WrkGrd.Item(0, Row).Value))
                    Else
                        WrkGrd.Item(Col, Row).Selected = False
                    End If
                Next

                If ChgLst.Count > 0 Then
                    Dim Matrix As New List(Of ObjectId)
                    For Each Item As String In ChgLst
                        Matrix.Add(ObjMix2Oid(Item))
                    Next
                    SupExtEditor.SetSelection(ActEdt, Matrix)
                    SupExtEditor.Highlight(ActEdt, Matrix)
                End If

            Case Else
                ' Every other action is handed to GenDataGrid.ProcessApply with the action name
                ' and both value boxes.
                GenDataGrid.ProcessApply(WrkGrd, ActLst.Text, ValOne.Text, ValTwo.Text)
        End Select
    End Sub

    Private Sub DatExp_Click(sender As Object, e As EventArgs) Handles DatExp.Click

        If DatSet.Tables.Count > 0 Then
            Using SfnFil As SaveFileDialog = New SaveFileDialog()
                SfnFil.Filter = "All Supported Formats|*.xlsx;*.xml;*.xmz|Excel Spreadsheet Files (*.xlsx)|*.xlsx|Extensible Markup File (*.xml)|*.xml|Extensible Markup Zip (*.xmz)|*.xmz"
                SfnFil.InitialDirectory = DwgPath(ActEdt)
                SfnFil.Title = "Designate Output File"
                If SfnFil.ShowDialog = DialogResult.OK Then

                    Select Case Path.GetExtension(SfnFil.FileName).ToUpper
                        Case ".XLSX"
                            GenDataTable.SaveXLSx(DatSet, SfnFil.FileName, True)
                        Case ".XML"
                            Dim dsnSpc As String = SfnFil.FileName
                            ' Writes the schema next to the data with the same name, e.g. out.xml
                            ' and out.xsd, so column types can be restored on import.
                            Dim schSpc As String = Path.ChangeExtension(dsnSpc, ".xsd")
                            DatSet.WriteXml(dsnSpc)
                            DatSet.WriteXmlSchema(schSpc)
                        Case ".XMZ"
                            GenDataTable.SaveData(DatSet, SfnFil.FileName)
                        Case Else
                            ' An unknown extension writes nothing.
                            Return
                    End Select

                End If
            End Using
        End If

    End Sub

    Private Sub DatImp_Click(sender As Object, e As EventArgs) Handles DatImp.Click
        Using LodFil As OpenFileDialog = New OpenFileDialog()
            LodFil.Filter = "All Supported Formats|*.xlsx;*.xml;*.xmz|Excel Spreadsheet Files (*.xlsx)|*.xlsx|Extensible Markup File (*.xml)|*.xml|Extensible Markup Zip (*.xmz)|*.xmz"
            LodFil.InitialDirectory = DwgPath(ActEdt)
            LodFil.Title = "Select Imput File"
            If LodFil.ShowDialog = DialogResult.OK Then

                Select Case Path.GetExtension(LodFil.FileName).ToUpper
                    Case ".XLSX"
                        GenDataTable.LoadXLSx(DatSet, LodFil.FileName)
                    Case ".XML"
                        Dim dsnSpc As String = LodFil.FileName
                        Dim schSpc As String = Path.ChangeExtension(dsnSpc, ".xsd")
                        ' DTD processing is prohibited and no resolver is set, so neither file can
                        ' pull in outside content while being read.
                        Dim XmlSet As New XmlReaderSettings With {.DtdProcessing = DtdProcessing.Prohibit, .XmlResolver = Nothing}
                        ' The schema is read first when present so columns keep their types;
                        ' without it ReadXml infers the columns from the data.
                        If File.Exists(schSpc) Then
                            Using SchRdr As XmlReader = XmlReader.Create(schSpc, XmlSet)
                                DatSet.ReadXmlSchema(SchRdr)
                            End Using
                        End If
                        Using DsnRdr As XmlReader = XmlReader.Create(dsnSpc, XmlSet)
                            DatSet.ReadXml(DsnRdr)
                        End Using
                    Case ".XMZ"
                        GenDataTable.LoadData(DatSet, LodFil.FileName)
                End Select

                ' Runs for every extension, including one that matched no case and loaded nothing.
                DataSetInit()
                DataGridInit()

            End If
        End Using

    End Sub

    Private Sub MainForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Saves the C/A state of ColHid so MainForm_Load restores it next time, defaulting to "C".
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "ObjRng", ColHid.Text)
    End Sub

    Private Sub MainForm_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' KeyPreview, set in MainForm_Load, lets Escape reach here even when a child control has
        ' focus.
        If e.KeyCode = Keys.Escape Then
            Cancel_Click(Nothing, Nothing)
        End If
    End Sub

    Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        If Not Debugger.IsAttached Then
            Text = "ZalvaVio " & Text
        End If
        ColHid.Text = CStr(GenRegistry.RegGetValue("ZalvaVio", ObjKey, "ObjRng", "C"))

        If DarkTheme(ActEdt) Then
            GenForms.SetDark(Me, AppUseBlu)
            NulCol = Color.FromArgb(160, 160, 160)
        End If

        CmdLst = GenDataGrid.ProcessList()
        For Each Pro As KeyValuePair(Of String, GenDataGrid.GridProcType) In CmdLst
            ActLst.Items.Add(Pro.Key)
        Next

        Me.KeyPreview = True

        ' Cleared last, after every control is filled, so later table changes rebind the grid.
        IsInit = False

    End Sub

    Private Sub ObjRng_Click(sender As Object, e As EventArgs)

        ' Toggles between "C" (Common) and "A" (All), the value stored in the registry on closing.
        If ColHid.Text = "C" Then
            ColHid.Text = "A"
            ColHid.ToolTipText = "All"
        Else
            ColHid.Text = "C"
            ColHid.ToolTipText = "Common"
        End If

    End Sub

    Private Sub ObjSel_Click(sender As Object, e As EventArgs) Handles ObjSel.Click

        ' The form is hidden so the user can pick objects in the drawing, and shown again whatever
        ' the prompt result.
        FormHide(ActEdt, Me, False)
        Dim TypVal As New List(Of TypedValue)
        ' A start filter of "*" lets objects of every type pass.
        TypVal.Add(New TypedValue(DxfCode.Start, "*"))
        Dim SelFlt As New SelectionFilter(TypVal.ToArray)
        Dim PmtSel As PromptSelectionResult = ActEdt.GetSelection(SelFlt)
        If PmtSel.Status = PromptStatus.OK Then
            Dim SelLst As List(Of ObjectId) = New List(Of ObjectId)(PmtSel.Value.GetObjectIds)
            Using Trn As Transaction = ActDbs.TransactionManager.StartTransaction
                ' Replaces the whole DatSet; DataSetInit then selects the first table, which binds
                ' it.
                DatSet = ExtProperties.GetDataSet(SelLst)
                Trn.Commit()
            End Using

            DataSetInit()

        End If

        FormShow(ActEdt, Me, False)
        TblLst.Focus()
        GenSystem.DoEvents()

    End Sub

    Private Sub ShoHlp_Click(sender As Object, e As EventArgs) Handles ShoHlp.Click
        ShowHelp(ActEdt, ObjKey)
    End Sub

    Private Sub TblLst_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TblLst.SelectedIndexChanged
        If Not IsInit Then
            DatTbl = DatSet.Tables(TblLst.Text)
            DataGridInit()
        End If
    End Sub

    Private Sub WrkGrd_CellBeginEdit(sender As Object, e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles WrkGrd.CellBeginEdit
        ' While editing, a Double cell drops its "F3" format so the full stored value is shown,
        ' e.g. 1.23456 instead of 1.235.
        If DatTbl.Columns(e.ColumnIndex).DataType.ToString = "System.Double" Then
            WrkGrd.CurrentCell.Style.Format = ""
        End If
    End Sub

    Private Sub WrkGrd_CellValueChanged(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles WrkGrd.CellValueChanged
        If DatTbl.Columns(e.ColumnIndex).DataType.ToString = "System.Double" Then
            ' Restores the three-decimal display after the edit.
            WrkGrd.CurrentCell.Style.Format = "F3"
        End If
        ' Red marks the edited cell; the row key is recorded for Accept_Click.
        WrkGrd.Item(e.ColumnIndex, e.RowIndex).Style.ForeColor = Color.Red
        Dim RowKey As String = WrkGrd.Item(0, e.RowIndex).Value.ToString
        GenStrings.CheckAdd(ChgLst, RowKey)
    End Sub

    Private Sub WrkGrd_CurrentCellChanged(sender As Object, e As System.EventArgs) Handles WrkGrd.CurrentCellChanged

    End Sub

    Private Sub WrkGrd_CurrentCellDirtyStateChanged(sender As Object, e As System.EventArgs) Handles WrkGrd.CurrentCellDirtyStateChanged
        If WrkGrd.IsCurrentCellDirty Then
            ' Check box cells are committed at once, so CellValueChanged fires on the click rather
            ' than only when the cell is left.
            If WrkGrd.Columns(WrkGrd.CurrentCell.ColumnIndex).CellType.Equals(GetType(DataGridViewCheckBoxCell)) Then
                WrkGrd.CommitEdit(DataGridViewDataErrorContexts.Commit)
            End If
        End If
    End Sub

    Private Sub DataColsVisible()

        ' A table with only its key column has nothing to hide.
        If DatTbl.Columns.Count > 1 Then
            WrkGrd.SuspendLayout()
            For Each Col As DataColumn In DatTbl.Columns
                WrkGrd.Columns(Col.ColumnName).Visible = True
                ' Columns captioned "RO" are read-only; while ColHid is checked they are hidden,
                ' except the Handle column, which stays visible.
                If Col.Caption = "RO" Then
                    If Not Col.ColumnName = "Handle" Then
                        If ColHid.Checked Then
                            WrkGrd.Columns(Col.ColumnName).Visible = False
                        End If
                    End If
                End If
            Next
            WrkGrd.ResumeLayout()
        End If

    End Sub

    Private Sub DataGridInit()

        ' The data source is removed before clearing rows, then the grid is rebound so its columns
        ' are generated again from DatTbl.
        WrkGrd.DataSource = Nothing
        WrkGrd.SuspendLayout()
        WrkGrd.Rows.Clear()
        WrkGrd.DataSource = DatTbl

        WrkGrd.Columns.Item(0).ReadOnly = True
        WrkGrd.Columns.Item(0).DefaultCellStyle.ForeColor = NulCol

        ' Grid column Col is matched to DatTbl column Col by index, which holds because the grid
        ' columns come from the table in order.
        For Col As Integer = 1 To WrkGrd.Columns.Count - 1
            Select Case DatTbl.Columns(Col).DataType.ToString
                Case "System.Boolean"
                Case "System.Double"
                    ' Doubles show three decimals, e.g. 2.5 as 2.500, aligned right.
                    WrkGrd.Columns.Item(Col).DefaultCellStyle.Format = "F3"
                    WrkGrd.Columns.Item(Col).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                Case "System.Integer", "System.Int32"
                    WrkGrd.Columns.Item(Col).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                Case "System.String"
            End Select

            If DatTbl.Columns(Col).Caption = "RO" Then
                WrkGrd.Columns.Item(Col).DefaultCellStyle.ForeColor = NulCol
                WrkGrd.Columns.Item(Col).ReadOnly = True
            End If
        Next

        WrkGrd.AutoResizeColumns()
        ' Hidden columns are reapplied after rebinding, since the new columns start visible.
        If ColHid.Checked Then
            DataColsVisible()
        End If

        WrkGrd.ResumeLayout()
        ' No cell is current after binding, so TbrZom_Click does nothing until the user picks a
        ' cell.
        WrkGrd.CurrentCell = Nothing

    End Sub

    Private Sub DataSetInit()

        TblLst.Items.Clear()
        If DatSet.Tables.Count > 0 Then

            For Each Tbl As DataTable In DatSet.Tables
                TblLst.Items.Add(Tbl.TableName)
            Next

            ' Items.Clear left the index at -1, so selecting 0 raises TblLst_SelectedIndexChanged,
            ' which binds the first table once IsInit is False.
            TblLst.SelectedIndex = 0
        End If

    End Sub

    Private Sub TbrAsc_Click(sender As Object, e As EventArgs) Handles TbrAsc.Click

        Dim SrtLst As New List(Of String)

        For Each Col As DataGridViewColumn In WrkGrd.Columns
            SrtLst.Add(Col.Name)
        Next

        ' Only the display order changes; column indices in the grid and the table stay as they
        ' were.
        SrtLst.Sort()

        Dim Ind As Integer = 0
        For Each Itm As String In SrtLst
            WrkGrd.Columns.Item(Itm).DisplayIndex = Ind
            Ind = Ind + 1
        Next

    End Sub

    Private Sub TbrCpy_Click(sender As Object, e As EventArgs) Handles TbrCpy.Click
        GenDataGrid.Copy(WrkGrd)
    End Sub

    Private Sub TbrDes_Click(sender As Object, e As EventArgs) Handles TbrDes.Click

        Dim SrtLst As New List(Of String)

        For Each Col As DataGridViewColumn In WrkGrd.Columns
            SrtLst.Add(Col.Name)
        Next

        SrtLst.Sort()
        ' Same as the ascending sort, with the sorted names reversed.
        SrtLst.Reverse()

        Dim Ind As Integer = 0
        For Each Itm As String In SrtLst
            WrkGrd.Columns.Item(Itm).DisplayIndex = Ind
            Ind = Ind + 1
        Next

    End Sub

    Private Sub TbrExl_Click(sender As Object, e As EventArgs) Handles TbrExl.Click
        GenDataGrid.SendToExcel(WrkGrd, True)
    End Sub

    Private Sub TbrPrt_Click(sender As Object, e As EventArgs) Handles TbrPrt.Click
        SupExtDataGrid.SendToBrowser(WrkGrd)
    End Sub

    Private Sub TbrTbl_Click(sender As Object, e As EventArgs) Handles TbrTbl.Click
        SupExtDataGrid.SendToTable(WrkGrd)
    End Sub

    Private Sub TbrWrd_Click(sender As Object, e As EventArgs) Handles TbrWrd.Click
        GenDataGrid.SendToWord(WrkGrd, True)
    End Sub

    Private Sub TbrZom_Click(sender As Object, e As EventArgs) Handles TbrZom.Click

        ' The key is read from the Handle column of the current cell's row and turned into an
        ' object id with ObjMix2Oid.
        If WrkGrd.CurrentCell IsNot Nothing Then        ' Not a Blank Row
            Using Trn As Transaction = ActDbs.TransactionManager.StartTransaction
            Dim Ent As Entity = DirectCast(ObjMix2Oid(CStr(WrkGrd.Item(HndStr, WrkGrd.CurrentCell.RowIndex).Value)).GetObject(OpenMode.ForRead), Entity)
            With Ent.GeometricExtents
                FormHide(ActEdt, Me, False)
                ' Zooms to the object's extents with a 0.05 margin factor, then holds the
                ' highlight until the user presses Enter at the command line.
                ZoomWindow(ActEdt, .MinPoint, .MaxPoint, 0.05F)
                Ent.Highlight()
                Dim PmtOpt As New PromptStringOptions(vbCrLf & "DS> Press ENTER to continue:")
                ActEdt.GetString(PmtOpt)
                Ent.Unhighlight()
                FormShow(ActEdt, Me, False)
            End With
            Trn.Commit()
            End Using
        End If

    End Sub

End Class
