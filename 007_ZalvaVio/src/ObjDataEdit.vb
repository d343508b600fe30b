' Links BricsCAD drawing objects to rows of an in-memory DataSet. Each kind of object gets its own
' DataTable, and rows are matched by the object's handle string in a HANDLE column. Export reads
' the selected entities and writes attribute, text, area or length values into their rows; import
' writes row values back onto the entities. The DataSet is loaded from and saved to an .xlsx
' workbook with one worksheet per table. It is browsed per sheet in ShtGrd, and per object in
' RecGrd whenever the pickfirst selection holds exactly one linked object. ActDatSet is the shared
' state behind export, import, both grids and record edits, and RecLab.Text carries the active
' table name from RecChanged to the record buttons.
Imports System.IO
Imports ClosedXML.Excel
Imports Bricscad.ApplicationServices
Imports Teigha.DatabaseServices
Imports Bricscad.EditorInput
Imports DotNetSupp

Public Class ObjDataEdit
    Private Sub AddDocEvents()
        ' Hooks only the document that is active when the form loads; documents opened later are
        ' hooked through DocCreated.
        AddHandler Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.ImpliedSelectionChanged, AddressOf RecChanged
    End Sub
    Private Sub DocCreated(sender As Object, e As DocumentCollectionEventArgs)
        ' Each newly created document gets the same pickfirst handler, so RecGrd follows selection
        ' in every drawing opened while the form is alive.
        AddHandler e.Document.ImpliedSelectionChanged, AddressOf RecChanged
    End Sub
    '/// used in form
    Private CurFil As String = ""
    ''' <summary>
    ''' Handle string of the object last highlighted by ShowObject, kept so that the next call can
    ''' unhighlight it first.
    ''' </summary>
    Private LstSho As String = ""
    ''' <summary>
    ''' Object currently shown in RecGrd, or ObjectId.Null when the selection matched nothing;
    ''' RecSav acts only while this is valid.
    ''' </summary>
    Private ActOid As ObjectId = ObjectId.Null
    '/// for this form
    Private ObjKey As String = "ObjDatMgr"
    '/// save updated dataset to Dictionary
    Private ActDatDic As New Dictionary(Of String, DataSet)
    ''' <summary>
    ''' The working data set; it is Nothing until New, Load or Export creates one, and import,
    ''' RecAdd, XML output and the sheet list all dereference it.
    ''' </summary>
    Private ActDatSet As DataSet
    '/// Connect Data Menu
    Private Sub DatLod_Click(sender As Object, e As EventArgs) Handles DatLod.Click
        '/// open saved drawing connection data
        Using FilDlg As New System.Windows.Forms.OpenFileDialog
            ' Loading parses the workbook with ClosedXML, so only OpenXML workbooks are offered.
            FilDlg.Filter = "OpenXML Spreadsheets (*.xlsx)|*.xlsx"
            FilDlg.Title = "Select Spreadsheet File"
            FilDlg.InitialDirectory = SupExtEditor.DwgPath(SupExtEditor.ActEdt)
            If FilDlg.ShowDialog = Windows.Forms.DialogResult.OK Then
                '/// assume we can compare stored values and db handles
                CheckLoadData(FilDlg.FileName)
                ' The path is kept so that a later save defaults to the same file.
                CurFil = FilDlg.FileName
            End If
        End Using
    End Sub
    Private Sub DatNew_Click(sender As Object, e As EventArgs) Handles DatNew.Click
        ActDatSet = New DataSet
        ' The upper-cased ".DWG" is stripped before the extension is removed, so "plan.dwg"
        ' becomes "PLAN"; the name also acts as the guard in DatXml.
        ActDatSet.DataSetName = IO.Path.GetFileNameWithoutExtension(SupExtEditor.FullName(SupExtEditor.ActEdt).ToUpper.Replace(".DWG", ""))
        ' The set is stored under the drawing database's fingerprint GUID, and any set already
        ' held for that drawing is replaced rather than added twice.
        If ActDatDic.ContainsKey(SupExtDatabase.ActDbs.FingerprintGuid) = False Then
            ActDatDic.Add(SupExtDatabase.ActDbs.FingerprintGuid, ActDatSet)
        Else
            ActDatDic(SupExtDatabase.ActDbs.FingerprintGuid) = ActDatSet
        End If
        ' Both grids and the sheet combo are reset so that nothing from the discarded set stays
        ' visible, and CurFil is cleared so the next save suggests a name taken from the drawing.
        RecGrd.Rows.Clear()
        ShtSel.SelectedIndex = -1
        ShtGrd.DataSource = Nothing
        CurFil = ""
    End Sub
    Private Sub DatSav_Click(sender As Object, e As EventArgs) Handles DatSav.Click
        '/// saved drawing connection data
        Using FilDlg As New System.Windows.Forms.SaveFileDialog
            FilDlg.Filter = "OpenXML Spreadsheets (*.xlsx)|*.xlsx"
            FilDlg.Title = "Select Spreadsheet File"
            ' With a previously used file, the dialog reopens on that file; otherwise it proposes
            ' the drawing's own path with .xlsx in place of .dwg.
            If GenStrings.IsValid(CurFil) = True Then
                FilDlg.InitialDirectory = IO.Path.GetDirectoryName(CurFil)
                FilDlg.FileName = CurFil
            Else
                FilDlg.InitialDirectory = SupExtEditor.DwgPath(SupExtEditor.ActEdt)
                FilDlg.FileName = IO.Path.ChangeExtension(SupExtEditor.DwgFull(SupExtEditor.ActEdt), ".xlsx")
            End If
            If FilDlg.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' CurFil is updated only after the workbook has been written, so a cancelled
                ' dialog keeps the old default.
                CheckSaveData(FilDlg.FileName)
                CurFil = FilDlg.FileName
            End If
        End Using
    End Sub
    Private Sub DatXml_Click(sender As Object, e As EventArgs) Handles DatXml.Click
        ' ActDatSet must already exist here. The schema and data are written beside the drawing
        ' with ".xsd" and ".xml" appended to its full name, as in "plan.dwg.xml".
        If GenStrings.IsValid(ActDatSet.DataSetName) Then
            ActDatSet.WriteXmlSchema(SupExtEditor.FullName(SupExtEditor.ActEdt) & ".xsd")
            ActDatSet.WriteXml(SupExtEditor.FullName(SupExtEditor.ActEdt) & ".xml")
        End If

    End Sub
    '/// Sheet Grid
    Private Sub ShtSel_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ShtSel.SelectedIndexChanged
        If ShtSel.SelectedIndex > -1 Then
            ' The grid binds directly to the DataTable named by the combo text, so edits in ShtGrd
            ' change the data set itself.
            ShtGrd.DataSource = ActDatSet.Tables(ShtSel.Text)
            ' HANDLE is locked because it is the only link between a row and its drawing object;
            ' editing it would orphan the row.
            If ShtGrd.Columns.Contains("HANDLE") Then ShtGrd.Columns("HANDLE").ReadOnly = True
            ShtGrd.AutoResizeColumns()
            ShtButtons(True)
        End If
    End Sub
    '/// Form
    Private Sub MainForm_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        '/// save settings
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "BlkAtt", BlkAtt.Checked)
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "DimTxt", DimTxt.Checked)
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "MtxCon", MtxCon.Checked)
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "PlnAre", PlnAre.Checked)
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "PlnLen", PlnLen.Checked)
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "TxtCon", TxtCon.Checked)
        '/// no longer need doc events so stop capturing and disposing
        RemoveHandler Bricscad.ApplicationServices.Application.DocumentManager.DocumentCreated, AddressOf DocCreated
        ' Handlers are removed from every open document, which also covers documents hooked
        ' through DocCreated.
        For Each Doc As Document In Bricscad.ApplicationServices.Application.DocumentManager
            RemoveHandler Doc.ImpliedSelectionChanged, AddressOf RecChanged
        Next
    End Sub
    Private Sub MainForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        '/// if using dark theme in bricscad
        If SupExtEditor.DarkTheme(SupExtEditor.ActEdt) Then GenForms.SetDark(Me, AppUseBlu)
        '/// re-adjust edit title
        If Debugger.IsAttached = False Then Me.Text = "ZalvaVio " & Me.Text
        '/// on loadup we need to retrieve our previous settings.
        BlkAtt.Checked = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "BlkAtt", True)
        DimTxt.Checked = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "DimTxt", True)
        MtxCon.Checked = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "MtxCon", True)
        PlnAre.Checked = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "PlnAre", True)
        PlnLen.Checked = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "PlnLen", False)
        TxtCon.Checked = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "TxtCon", True)
        '/// watch for new drawings to add the events later
        AddHandler Bricscad.ApplicationServices.Application.DocumentManager.DocumentCreated, AddressOf DocCreated
        '/// set panel button states
        RecButtons(False)
        ShtButtons(False)
        '/// in case drawing already open
        AddDocEvents()
    End Sub
    '/// ribbon
    Private Sub DatExp_Click(sender As Object, e As EventArgs) Handles DatExp.Click
        ' Export creates an empty data set on demand, so it can run before New or Load.
        If ActDatSet Is Nothing Then DatNew_Click(sender, e)
        '/// export handle data to linc data
        '/// basic isValid fields to record
        Dim FltRes As List(Of TypedValue) = New List(Of TypedValue)
        ' A start-code filter of "*" accepts every entity type; the table and the columns are
        ' decided per entity afterwards.
        FltRes.Add(New TypedValue(DxfCode.Start, "*"))
        ' The form is disabled and the CAD window brought forward so that the user picks objects
        ' in the drawing; both are restored at the end whatever the prompt result.
        Me.Enabled = False
        AppActivate(SupExtEditor.Caption(SupExtEditor.ActEdt))
        SupExtEditor.ShowPrompt(SupExtEditor.ActEdt)
        SupExtEditor.ActEdt.WriteMessage(vbLf & "DS> Select Objects to Export & Link ...")
        Dim FltSel As SelectionFilter = New SelectionFilter(FltRes.ToArray)
        Dim SelRes As PromptSelectionResult = SupExtEditor.ActEdt.GetSelection(FltSel)
        If SelRes.Status = PromptStatus.OK Then
            Using ActTrn As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
                Using SupExtEditor.ActDoc.LockDocument
                    SupExtEditor.ProgressInit(SupExtEditor.ActEdt, "Processing:", SelRes.Value.GetObjectIds.Length)
                    For Each SelOid As ObjectId In SelRes.Value.GetObjectIds
                        ' Entities are only read here; all values flow from the drawing into the
                        ' data set.
                        Dim SelEnt As Entity = SelOid.GetObject(OpenMode.ForRead)
                        '/// determine datatable by some generic criteria
                        Dim DatTbl As String = GetTableName(SelEnt)
                        '/// create connection table to add added colums & rows
                        If ActDatSet.Tables.Contains(DatTbl) = False Then ActDatSet.Tables.Add(DatTbl)
                        '/// add handle column
                        GenDataTable.ColumnCheckAdd(ActDatSet.Tables(DatTbl), "HANDLE", GetType(String))
                        '/// add value to handle column
                        Dim HndStr As String = SelOid.Handle.ToString
                        '/// create or get the right row(s)
                        Dim DatRow As DataRow = Nothing
                        ' A handle is unique within a drawing, so zero matches means the object
                        ' has not been exported before and one match means this export refreshes
                        ' that row.
                        Dim SelRow() As DataRow = ActDatSet.Tables(DatTbl).Select("HANDLE = '" & HndStr & "'")
                        If SelRow.Length = 0 Then
                            '/// create new row
                            DatRow = ActDatSet.Tables(DatTbl).Rows.Add()
                            ' A new row gets only its handle; fields that no object fills stay
                            ' DBNull, which RecChanged shows as empty text and import skips for
                            ' block attributes.
                            DatRow("HANDLE") = HndStr
                        ElseIf SelRow.Length = 1 Then
                            '/// one row matching criteria, that's fine
                            DatRow = SelRow(0)
                        Else
                            '/// more than one row matching crterion, bad, not good
                        End If
                        '/// watch for different types of entities
                        If TypeOf SelEnt Is BlockReference Then
                            '/// if selected entity is a block reference then pick up attributes if required
                            Dim BrfEnt As BlockReference = SelEnt
                            If BlkAtt.Checked = True Then
                                ' Each attribute tag becomes a column of the block's table, so
                                ' blocks with the same name share one set of columns.
                                Dim AttDic As Dictionary(Of String, String) = SupExtBlockRef.GetAttributes(BrfEnt)
                                For Each KeyVlu As KeyValuePair(Of String, String) In AttDic
                                    '/// add attributes as custom columns
                                    GenDataTable.ColumnCheckAdd(ActDatSet.Tables(DatTbl), KeyVlu.Key, GetType(String))
                                    DatRow(KeyVlu.Key) = KeyVlu.Value
                                Next
                            End If
                        ElseIf TypeOf SelEnt Is Dimension Then
                            Dim DimEnt As Dimension = SelEnt
                            If DimTxt.Checked = True Then
                                GenDataTable.ColumnCheckAdd(ActDatSet.Tables(DatTbl), "TEXT", GetType(String))
                                ' Dimension text is taken from the dimension's MText through
                                ' SupExtDimension, not from a DimensionText override.
                                DatRow("TEXT") = SupExtDimension.Mtext(DimEnt).Text
                            End If
                        ElseIf TypeOf SelEnt Is MText Then
                            Dim MctEnt As MText = SelEnt
                            If MtxCon.Checked = True Then
                                GenDataTable.ColumnCheckAdd(ActDatSet.Tables(DatTbl), "TEXT", GetType(String))
                                DatRow("TEXT") = MctEnt.Text
                            End If
                        ElseIf TypeOf SelEnt Is Polyline Then
                            Dim PlyEnt As Polyline = SelEnt
                            If PlnAre.Checked = True Then
                                ' Area and length are stored as Double columns, unlike the text
                                ' fields, which are String.
                                GenDataTable.ColumnCheckAdd(ActDatSet.Tables(DatTbl), "AREA", GetType(Double))
                                DatRow("AREA") = PlyEnt.Area
                            End If
                            If PlnLen.Checked = True Then
                                GenDataTable.ColumnCheckAdd(ActDatSet.Tables(DatTbl), "LENGTH", GetType(Double))
                                DatRow("LENGTH") = PlyEnt.Length
                            End If
                        ElseIf TypeOf SelEnt Is DBText Then
                            Dim TxtEnt As DBText = SelEnt
                            If TxtCon.Checked = True Then
                                GenDataTable.ColumnCheckAdd(ActDatSet.Tables(DatTbl), "TEXT", GetType(String))
                                DatRow("TEXT") = TxtEnt.TextString
                            End If
                        End If
                        ' The progress counter advances once per selected object, matching the
                        ' count given to ProgressInit.
                        SupExtEditor.ProgressBump(SupExtEditor.ActEdt)
                    Next
                End Using
                SupExtEditor.ProgressStop(SupExtEditor.ActEdt)
                ' The transaction is committed even though nothing was opened for write, which
                ' ends it normally rather than aborting.
                ActTrn.Commit()
            End Using
            ' The sheet combo is rebuilt so that tables created by this export can be picked.
            FillDropDowns()
        End If
        Me.Enabled = True
        SupExtEditor.ShowPrompt(SupExtEditor.ActEdt)
    End Sub
    ''' <summary>
    ''' Import mirrors export: for each selected object whose table and row exist, the stored values
    ''' are written back to the entity. ActDatSet must already exist.
    ''' </summary>
    Private Sub DatImp_Click(sender As Object, e As EventArgs) Handles DatImp.Click
        '/// export attribute into to datagrid
        '/// basic isValid fields to record
        Dim FltRes As List(Of TypedValue) = New List(Of TypedValue)
        FltRes.Add(New TypedValue(DxfCode.Start, "*"))
        Me.Enabled = False
        AppActivate(SupExtEditor.Caption(SupExtEditor.ActEdt))
        SupExtEditor.ShowPrompt(SupExtEditor.ActEdt)
        SupExtEditor.ActEdt.WriteMessage(vbLf & "DS> Select Objects to Import Data ...")
        Dim FltSel As SelectionFilter = New SelectionFilter(FltRes.ToArray)
        Dim SelRes As PromptSelectionResult = SupExtEditor.ActEdt.GetSelection(FltSel)
        If SelRes.Status = PromptStatus.OK Then
            Using ActTrn As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
                Using SupExtEditor.ActDoc.LockDocument
                    SupExtEditor.ProgressInit(SupExtEditor.ActEdt, "Processing:", SelRes.Value.GetObjectIds.Length)
                    For Each SelOid As ObjectId In SelRes.Value.GetObjectIds
                        ' Entities are opened for write because text, dimension overrides and
                        ' attributes may be changed.
                        Dim SelEnt As Entity = SelOid.GetObject(OpenMode.ForWrite)
                        Dim DatTbl As String = GetTableName(SelEnt)
                        If ActDatSet.Tables.Contains(DatTbl) Then
                            '/// get row for selected handle
                            Dim HndStr As String = SelOid.Handle.ToString
                            Dim SelRow() As DataRow = ActDatSet.Tables(DatTbl).Select("HANDLE = '" & HndStr & "'")
                            ' Objects with no row, or with more than one row, for their handle are
                            ' left untouched.
                            If SelRow.Length = 1 Then
                                Dim DatRow As DataRow = SelRow(0)
                                If TypeOf SelEnt Is BlockReference Then
                                    Dim BrfEnt As BlockReference = SelEnt
                                    If BlkAtt.Checked = True Then
                                        ' Column names are upper-cased and paired with their row
                                        ' values, skipping DBNull. With columns HANDLE, ROOM and
                                        ' Room, only HANDLE and the first of ROOM/Room are kept,
                                        ' and SetAttributes receives that map.
                                        Dim HasRow As New Dictionary(Of String, String)
                                        For Each DatCol As DataColumn In ActDatSet.Tables(DatTbl).Columns
                                            If HasRow.ContainsKey(DatCol.ColumnName.ToUpper) = False AndAlso IsDBNull(DatRow(DatCol.ColumnName)) = False Then HasRow(DatCol.ColumnName.ToUpper) = CStr(DatRow(DatCol.ColumnName))
                                        Next
                                        SupExtBlockRef.SetAttributes(BrfEnt, HasRow)
                                    End If
                                ElseIf TypeOf SelEnt Is Dimension Then
                                    Dim DimEnt As Dimension = SelEnt
                                    If DimTxt.Checked = True Then
                                        If ActDatSet.Tables(DatTbl).Columns.Contains("TEXT") Then
                                            ' The stored text is assigned as the dimension text
                                            ' override.
                                            DimEnt.DimensionText = DatRow("TEXT")
                                        End If
                                    End If
                                ElseIf TypeOf SelEnt Is MText Then
                                    Dim MctEnt As MText = SelEnt
                                    If MtxCon.Checked = True Then
                                        If ActDatSet.Tables(DatTbl).Columns.Contains("TEXT") Then
                                            ' Contents is assigned only when the stored text
                                            ' differs from the plain text, so an unchanged row
                                            ' leaves the formatting codes already in the MText as
                                            ' they are.
                                            If CStr(DatRow("TEXT")) <> MctEnt.Text Then MctEnt.Contents = DatRow("TEXT")
                                        End If
                                    End If
                                ElseIf TypeOf SelEnt Is Polyline Then
                                ElseIf TypeOf SelEnt Is DBText Then
                                    Dim TxtEnt As DBText = SelEnt
                                    If TxtCon.Checked = True Then
                                        If ActDatSet.Tables(DatTbl).Columns.Contains("TEXT") Then
                                            TxtEnt.TextString = DatRow("TEXT")
                                        End If
                                    End If
                                End If
                            End If
                        End If
                        SupExtEditor.ProgressBump(SupExtEditor.ActEdt)
                    Next
                End Using
                SupExtEditor.ProgressStop(SupExtEditor.ActEdt)
                ActTrn.Commit()
            End Using
            ' Import changes no tables, but the sheet combo is refreshed the same way as after
            ' export.
            FillDropDowns()
        End If
        Me.Enabled = True
        SupExtEditor.ShowPrompt(SupExtEditor.ActEdt)
    End Sub
    Private Sub RecGrd_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles RecGrd.CellEndEdit
        ' An edited cell turns red as a visual cue; the value reaches the data set only when
        ' RecSav is pressed, and the mark is lost when RecChanged clears the grid.
        RecGrd(e.ColumnIndex, e.RowIndex).Style.ForeColor = Color.Red
    End Sub
    Private Sub ShoHlp_Click(sender As Object, e As EventArgs) Handles ShoHlp.Click
        SupExtEditor.ShowHelp(SupExtEditor.ActEdt, ObjKey)
    End Sub
    '/// tab control
    Private Sub TxtCon_TabIndexChanged(sender As Object, e As EventArgs) Handles TabCon.SelectedIndexChanged
        ' Opening the second tab rebuilds the sheet list from the current data set and unbinds
        ' ShtGrd, so the user picks a sheet afresh.
        If TabCon.SelectedIndex = 1 AndAlso ActDatSet IsNot Nothing Then
            FillDropDowns()
            ShtSel.SelectedIndex = -1
            ShtGrd.DataSource = Nothing
        End If
    End Sub
    '/// record edit
    Private Sub RecAdd_Click(sender As Object, e As EventArgs) Handles RecAdd.Click
        Dim AddNam As String = InputBox("Field Name", "Data Connect")
        ' InputBox returns an empty string on cancel, which this length check treats as no field.
        If AddNam.Length > 0 Then
            ' RecLab.Text holds the table of the shown record, as set in RecChanged; the new
            ' column is added to the whole table.
            If ActDatSet.Tables(RecLab.Text).Columns.Contains(AddNam) = False Then
                ActDatSet.Tables(RecLab.Text).Columns.Add(AddNam, GetType(String))
                ' Every existing row gets an empty string instead of DBNull, so import and the
                ' grids see a defined value for the new field.
                For RowIdx As Integer = 0 To ActDatSet.Tables(RecLab.Text).Rows.Count - 1
                    ActDatSet.Tables(RecLab.Text).Rows(RowIdx).Item(AddNam) = ""
                Next
                ' The new field is appended as a name/value row and scrolled into view so it can
                ' be filled in before saving.
                RecGrd.Rows.Add(New Object() {AddNam, ""})
                RecGrd.FirstDisplayedScrollingRowIndex = RecGrd.RowCount - 1
            Else
                MsgBox("Field Already Exists", MsgBoxStyle.Exclamation, Me.Text)
            End If
        End If
        RecGrd.Focus()
    End Sub
    ''' <summary>
    ''' Runs on every pickfirst change in a hooked document. The grid and buttons are cleared first,
    ''' so a selection of zero or several objects, or an object with no row, leaves an empty,
    ''' disabled record panel.
    ''' </summary>
    Private Sub RecChanged(sender As Object, e As EventArgs)
        '/// if selection has changed then clears current rec grid, findout what is
        '/// selected, if only one object selected then tries to match record, finally
        '/// setting play lebel and fieling up grid if possible. 
        If ActDatSet IsNot Nothing Then
            RecLab.Text = ""
            RecGrd.Rows.Clear()
            RecButtons(False)
            ActOid = ObjectId.Null
            ' SelectImplied reads the current pickfirst set without prompting the user.
            Dim SelRes As PromptSelectionResult = SupExtEditor.ActEdt.SelectImplied
            If SelRes.Value IsNot Nothing Then
                If SelRes.Value.GetObjectIds.Length = 1 Then
                    '/// find isValid table for clicked object
                    Using ActTrn As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
                        Using SupExtEditor.ActDoc.LockDocument
                            ActOid = SelRes.Value.GetObjectIds(0)
                            '/// get selected object and table name
                            Dim SelEnt As Entity = ActOid.GetObject(OpenMode.ForRead)
                            Dim HndStr As String = SelEnt.Handle.ToString
                            Dim DatTbl As String = GetTableName(SelEnt)
                            If ActDatSet.Tables.Contains(DatTbl) Then
                                Dim SelRow() As DataRow = ActDatSet.Tables(DatTbl).Select("Handle = '" & HndStr & "'")
                                If SelRow.Length = 1 Then
                                    ' Each column becomes one grid row of name and value, in
                                    ' column order; a table with HANDLE and TEXT gives two rows,
                                    ' so HANDLE is the first row whenever it is the first column.
                                    For ColIdx As Integer = 0 To SelRow(0).ItemArray.Length - 1
                                        Dim FldNam As String = ActDatSet.Tables(DatTbl).Columns(ColIdx).ColumnName
                                        Dim FldVal As String = ""
                                        If IsDBNull(SelRow(0)(ColIdx)) = False Then FldVal = SelRow(0)(ColIdx)
                                        RecGrd.Rows.Add(New Object() {FldNam, FldVal})
                                    Next
                                    ' Clearing the current cell keeps the first row from appearing
                                    ' selected, and RecDel exits while no cell is current.
                                    RecGrd.CurrentCell = Nothing
                                    ' RecLab.Text also serves as the key of the active table for
                                    ' RecAdd, RecDel and RecSav. It is set only when a row matched
                                    ' the handle.
                                    RecLab.Text = DatTbl
                                    RecButtons(True)
                                End If
                            End If
                        End Using
                        ActTrn.Commit()
                    End Using
                End If
            End If
        End If
    End Sub
    Private Sub RecDel_Click(sender As Object, e As EventArgs) Handles RecDel.Click
        ' Column 0 of the current grid row holds the field name.
        If RecGrd.CurrentCell Is Nothing Then Exit Sub
        Dim DelNam As String = RecGrd(0, RecGrd.CurrentCell.RowIndex).Value
        ' The HANDLE field is refused in any letter case because removing it would break every
        ' row's link to its object.
        If DelNam.ToUpper.Equals("HANDLE") = False Then
            If ActDatSet.Tables(RecLab.Text).Columns.Contains(DelNam) Then
                ' The column is removed from the table, so the field is dropped from every record
                ' of that table, not just the shown one.
                ActDatSet.Tables(RecLab.Text).Columns.Remove(DelNam)
                RecGrd.Rows.RemoveAt(RecGrd.CurrentCell.RowIndex)
            End If
        Else
            MsgBox("Cannot Delete Handle Field", MsgBoxStyle.Exclamation, "DataConnect")
        End If
    End Sub
    Private Sub RecExl_Click(sender As Object, e As EventArgs) Handles RecExl.Click
        GenDataGrid.SendToExcel(RecGrd, False)
    End Sub
    Private Sub RecPrt_Click(sender As Object, e As EventArgs) Handles RecBro.Click
        SupExtDataGrid.SendToBrowser(RecGrd)
    End Sub
    Private Sub RecSav_Click(sender As Object, e As EventArgs) Handles RecSav.Click
        ' Only runs while RecChanged has a matched object on display.
        If ActOid.IsValid Then
            '/// find table and row representing selected
            Dim HndVal As String = RecGrd(1, 0).Value
            Dim SelRow() As DataRow = ActDatSet.Tables(RecLab.Text).Select("Handle = '" & HndVal & "'")
            If SelRow.Length = 1 Then
                '/// cycle through grid fields, picking up current values now basically updating selrow
                For RowIdx As Integer = 1 To RecGrd.RowCount - 1
                    Dim FldNam As String = RecGrd(0, RowIdx).Value
                    Dim FldVal As String = RecGrd(1, RowIdx).Value
                    SelRow(0).Item(FldNam) = FldVal
                Next
            End If
        End If
    End Sub
    Private Sub RecSho_Click(sender As Object, e As EventArgs) Handles RecSho.Click
        ' The first grid row's value is passed to ShowObject as the handle string.
        If RecGrd.RowCount > 0 Then ShowObject(RecGrd(1, 0).Value.ToString)
    End Sub
    Private Sub RecTbl_Click(sender As Object, e As EventArgs) Handles RecTbl.Click
        ' The active document is locked for the duration of the table output.
        Using Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.LockDocument
            SupExtDataGrid.SendToTable(RecGrd)
        End Using
    End Sub
    Private Sub RecWrd_Click(sender As Object, e As EventArgs) Handles RecWrd.Click
        GenDataGrid.SendToWord(RecGrd, False)
    End Sub
    ''' <summary>
    ''' Enables or disables all eight record buttons together; RecChanged turns them on only after a
    ''' row has been matched.
    ''' </summary>
    Private Sub RecButtons(SetSta As Boolean)
        RecSav.Enabled = SetSta
        RecAdd.Enabled = SetSta
        RecDel.Enabled = SetSta
        RecSho.Enabled = SetSta
        RecBro.Enabled = SetSta
        RecTbl.Enabled = SetSta
        RecWrd.Enabled = SetSta
        RecExl.Enabled = SetSta
    End Sub
    '/// sheet grid
    Private Sub ShtExl_Click(sender As Object, e As EventArgs) Handles ShtExl.Click
        GenDataGrid.SendToExcel(ShtGrd, False)
    End Sub
    Private Sub ShtPrt_Click(sender As Object, e As EventArgs) Handles ShtBro.Click
        SupExtDataGrid.SendToBrowser(ShtGrd)
    End Sub
    Private Sub ShtSho_Click(sender As Object, e As EventArgs) Handles ShtSho.Click
        ' Column 0 of the current sheet row is taken as the handle, so this relies on HANDLE being
        ' the sheet's first column and on a current cell existing.
        If ShtGrd.RowCount > 0 Then ShowObject(ShtGrd(0, ShtGrd.CurrentCell.RowIndex).Value.ToString)
    End Sub
    Private Sub ShtTbl_Click(sender As Object, e As EventArgs) Handles ShtTbl.Click
        Using Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.LockDocument
            SupExtDataGrid.SendToTable(ShtGrd)
        End Using
    End Sub
    Private Sub ShtWrd_Click(sender As Object, e As EventArgs) Handles ShtWrd.Click
        GenDataGrid.SendToWord(ShtGrd, False)
    End Sub
    ''' <summary>
    ''' Enables or disables the five sheet-grid output buttons together; ShtSel enables them once a
    ''' sheet is bound.
    ''' </summary>
    Private Sub ShtButtons(SetSta As Boolean)
        ShtSho.Enabled = SetSta
        ShtBro.Enabled = SetSta
        ShtTbl.Enabled = SetSta
        ShtWrd.Enabled = SetSta
        ShtExl.Enabled = SetSta
    End Sub
    '/// left panel
    Private Sub SndEml_Click(sender As Object, e As EventArgs) Handles SndEml.Click
        ' Opens the default mail handler with a prefilled subject line.
        Process.Start("mailto:support@vendor.example?subject=ZalvaVio%20Data%20Connection%20Fields%20Needed")
    End Sub
    '/// support
    Private Sub CheckLoadData(XlsFil As String)
        ' A missing file is ignored and the current data set stays as it is.
        If File.Exists(XlsFil) Then
            '/// report on progress and going to take some time
            Dim TmeBeg As Date = Now
            SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Loading Data Connection ... ", False)
            ' DoEvents lets the command line repaint the message before the workbook is parsed.
            GenSystem.DoEvents()
            '/// new database
            ActDatSet = New DataSet
            ActDatSet.DataSetName = IO.Path.GetFileNameWithoutExtension(XlsFil.ToUpper)
            '/// munch through each worksheet and add to set
            Using DrwMgr As New XLWorkbook(XlsFil)
                For Each SrcTbl In DrwMgr.Worksheets
                    '/// create table using name from workssheets
                    Dim DatTbl As New DataTable
                    DatTbl.TableName = SrcTbl.Name
                    '/// add columns to table
                    For Each WrkCol In SrcTbl.Columns
                        ' Row 1 of each used column supplies the column name, and every column is
                        ' typed String regardless of the cell contents.
                        DatTbl.Columns.Add(WrkCol.Cell(1).Value, GetType(String))
                    Next
                    '/// finally created table so add to set
                    ActDatSet.Tables.Add(DatTbl)
                    '/// add every row
                    For RowIdx As Integer = 2 To SrcTbl.Table(0).RowCount
                        DatTbl.Rows.Add()
                        For ColIdx As Integer = 1 To SrcTbl.Table(0).ColumnCount
                            DatTbl.Rows(RowIdx - 2)(ColIdx - 1) = SrcTbl.Table(0).Cell(RowIdx, ColIdx).Value
                        Next
                    Next
                Next
            End Using
            '/// if Dictionary contained then replace else add new setting
            If ActDatDic.ContainsKey(SupExtDatabase.ActDbs.FingerprintGuid) = False Then
                ' The loaded set is stored under the drawing's fingerprint GUID, replacing any set
                ' held for it, as in DatNew.
                ActDatDic.Add(SupExtDatabase.ActDbs.FingerprintGuid, ActDatSet)
            Else
                ActDatDic(SupExtDatabase.ActDbs.FingerprintGuid) = ActDatSet
            End If
            '/// add the combo combo for each sheet
            FillDropDowns()
            '/// finished give time taken and setup 
            StaLab.Text = XlsFil
            ' The elapsed time is echoed with four decimals, measured from TmeBeg taken before
            ' parsing began.
            SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Loading Data Connection ... " & Now.Subtract(TmeBeg).TotalSeconds.ToString("0.0000 Seconds"), True)
            GenSystem.DoEvents()
        End If
    End Sub
    ''' <summary>
    ''' Writes the whole data set to a new workbook and overwrites XlsFil; ActDatSet must already
    ''' exist.
    ''' </summary>
    Private Sub CheckSaveData(XlsFil As String)
        '/// report on progress and going to take some time
        Dim TmeBeg As Date = Now
        SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Saving Connection Data ... ", False)
        GenSystem.DoEvents()
        '/// basically the opposite of above code 
        Using DrwMgr As New XLWorkbook()
            ' ClosedXML adds one worksheet per DataTable, named after the table and holding it as
            ' an Excel table, which is the shape CheckLoadData reads back.
            DrwMgr.Worksheets.Add(ActDatSet)
            For Each ActTbl As IXLWorksheet In DrwMgr.Worksheets
                ' Each sheet's first table gets a built-in style and its columns are fitted to
                ' their contents, purely for readability.
                ActTbl.Table(0).Theme = XLTableTheme.TableStyleMedium2
                ActTbl.Columns.AdjustToContents()
            Next
            DrwMgr.SaveAs(XlsFil)
        End Using
        StaLab.Text = XlsFil
        SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Saving Connection Data ... " & Now.Subtract(TmeBeg).TotalSeconds.ToString("0.0000 Seconds"), True)
        GenSystem.DoEvents()
    End Sub
    Private Sub FillDropDowns()
        ' The combo is cleared first so that repeated refreshes after export, import or load never
        ' duplicate sheet names.
        ShtSel.Items.Clear()
        '/// fillup sheet combo 
        For Each DatTbl As DataTable In ActDatSet.Tables
            ShtSel.Items.Add(DatTbl.TableName)
        Next
    End Sub
    ''' <summary>
    ''' Chooses the table for an entity. Block references go to a table per block name, so block
    ''' "DOOR" maps to "(DOOR)"; every dimension subtype shares "Dimension"; all other entities use
    ''' a name derived from their .NET type name.
    ''' </summary>
    Private Function GetTableName(ChkEnt As Entity) As String
        '/// GetTableName
        Dim TblNam As String = GenStrings.SplitLast(ChkEnt.GetType.ToString, "")
        '/// different select and fill 
        If TypeOf ChkEnt Is BlockReference Then
            Dim BrfEnt As BlockReference = ChkEnt
            TblNam = "(" & BrfEnt.Name & ")"
        ElseIf TypeOf ChkEnt Is Dimension Then
            TblNam = "Dimension"
        End If
        ' Export, import and RecChanged must agree on this mapping, or rows would no longer be
        ' found for their objects.
        GetTableName = TblNam
    End Function
    ''' <summary>
    ''' Zooms to the object with the given handle and highlights it, moving the highlight off the
    ''' object shown before.
    ''' </summary>
    Private Sub ShowObject(HndStr As String)
        '/// zoom to selected object and change color
        Me.Enabled = False
        AppActivate(SupExtEditor.Caption(SupExtEditor.ActEdt))
        SupExtEditor.ShowPrompt(SupExtEditor.ActEdt)
        Using ActTrn As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
            Using SupExtEditor.ActDoc.LockDocument
                '/// unhighlight last object
                If GenStrings.IsValid(LstSho) Then
                    Dim LstOid As ObjectId = SupExtObjectId.ObjMix2Oid(LstSho)
                    ' A handle that no longer resolves, or whose object was erased, is skipped
                    ' instead of being reopened.
                    If Not LstOid.IsNull AndAlso Not LstOid.IsErased Then
                    Dim LstEnt As Entity = SupExtObjectId.ObjMix2Oid(LstSho).GetObject(OpenMode.ForRead)
                    LstEnt.Unhighlight()
                    End If
                End If
                '/// get actual
                Dim InsNod As ObjectId = SupExtObjectId.ObjMix2Oid(HndStr)
                ' The handle is resolved again through ObjMix2Oid, and the object's geometric
                ' extents set the zoom window.
                Dim InsEnt As Entity = InsNod.GetObject(OpenMode.ForRead)
                SupExtEditor.ZoomWindow(SupExtEditor.ActEdt, InsEnt.GeometricExtents.MinPoint, InsEnt.GeometricExtents.MaxPoint, 0.05)
                InsEnt.Highlight()
            End Using
            ActTrn.Commit()
        End Using
        ' The handle is stored only after a successful highlight, so the next call unhighlights
        ' exactly this object.
        LstSho = HndStr
        Me.Enabled = True
    End Sub
End Class
