' Links AutoCAD drawing objects to rows of an in-memory DataSet that is loaded from and saved to
' xlsx workbooks through ClosedXML. Export walks a user selection and writes each object's handle
' plus type-specific values into a table per object type or block name. Import reads the same
' tables back and writes text or attribute values onto the matching objects. Every lookup goes
' through the HANDLE column, so that column is the link between an object and its row. The
' pickfirst selection event fills a single-record grid, and a sheet grid shows a whole table. Both
' grids go to export helpers and zoom-to-object.
Imports Autodesk.AutoCAD
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.ApplicationServices.Application
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports System.IO
Imports System.Windows.Forms
Imports DotNetSupp

Public Class ObjDataEdit
    ''' <summary>
    ''' Path of the workbook last loaded or saved; while it is empty, Save asks for a file name
    ''' instead of overwriting.
    ''' </summary>
    Dim CurFil As String = ""
    ''' <summary>
    ''' Handle string of the object last highlighted by ShowObject, kept so the next call can
    ''' unhighlight it first.
    ''' </summary>
    Dim LstSho As String = ""
    ''' <summary>
    ''' Object whose record is shown in RecGrd; RecChanged resets it to Null on each selection
    ''' change, and RecSav writes back only while it is valid.
    ''' </summary>
    Dim ActOid As ObjectId = ObjectId.Null
    ''' <summary>
    ''' Registry subkey for the checkbox options and the key passed to ShowHelp.
    ''' </summary>
    Dim ObjKey As String = "ObjDatMgr"

    ''' <summary>
    ''' Records each drawing's DataSet under its database FingerprintGuid; a new or loaded set
    ''' replaces any earlier entry for the same drawing.
    ''' </summary>
    Dim ActDatDic As New Dictionary(Of String, DataSet)
    ''' <summary>
    ''' The DataSet every grid and button works on; it stays Nothing until New, Load or Export
    ''' creates one, and RecChanged does nothing until then.
    ''' </summary>
    Dim ActDatSet As DataSet

    Private Sub AddDocEvents()
        ' Only the document active when the form loads is hooked here; documents created later are
        ' hooked by DocCreated.
        AddHandler DocumentManager.MdiActiveDocument.ImpliedSelectionChanged, AddressOf RecChanged
    End Sub

    Private Sub DocCreated(sender As Object, e As DocumentCollectionEventArgs)
        AddHandler e.Document.ImpliedSelectionChanged, AddressOf RecChanged
    End Sub

    ''' <summary>
    ''' The workbook path is kept in CurFil only after loading, so a later Save writes back to the
    ''' same file.
    ''' </summary>
    Private Sub DatLod_Click(sender As System.Object, e As System.EventArgs) Handles DatLod.Click
        Using FilDlg As New OpenFileDialog
            FilDlg.Filter = "OpenXML Spreadsheets (*.xlsx)|*.xlsx"
            FilDlg.Title = "Select Spreadsheet File"
            FilDlg.InitialDirectory = DwgPath(ActEdt)
            If FilDlg.ShowDialog = DialogResult.OK Then
                CheckLoadData(FilDlg.FileName)
                CurFil = FilDlg.FileName
            End If
        End Using
    End Sub

    Private Sub DatNew_Click(sender As System.Object, e As System.EventArgs) Handles DatNew.Click
        ActDatSet = New DataSet
        ' The set is named after the drawing. For example, "C:\Jobs\plan.dwg" becomes
        ' "C:\JOBS\PLAN" after upper-casing and removing ".DWG", and GetFileNameWithoutExtension
        ' then leaves "PLAN".
        ActDatSet.DataSetName = Path.GetFileNameWithoutExtension(FullName(ActEdt).ToUpper.Replace(".DWG", ""))
        If Not ActDatDic.ContainsKey(ActDbs.FingerprintGuid) Then
            ActDatDic.Add(ActDbs.FingerprintGuid, ActDatSet)
        Else
            ActDatDic(ActDbs.FingerprintGuid) = ActDatSet
        End If
        ' Clearing the grids and CurFil keeps stale rows from being shown or saved over the
        ' previous workbook.
        RecGrd.Rows.Clear()
        ShtSel.SelectedIndex = -1
        ShtGrd.DataSource = Nothing
        CurFil = ""
    End Sub

    Private Sub DatSav_Click(sender As System.Object, e As System.EventArgs) Handles DatSav.Click
        ' With a known workbook the save is silent; otherwise the dialog proposes the drawing's
        ' own path with an .xlsx extension.
        If IsValid(CurFil) Then
            CheckSaveData(CurFil)
        Else
            Using FilDlg As New SaveFileDialog
                FilDlg.Filter = "OpenXML Spreadsheets (*.xlsx)|*.xlsx"
                FilDlg.Title = "Select Spreadsheet File"
                If IsValid(CurFil) Then
                    FilDlg.InitialDirectory = Path.GetDirectoryName(CurFil)
                    FilDlg.FileName = CurFil
                Else
                    FilDlg.InitialDirectory = DwgPath(ActEdt)
                    FilDlg.FileName = Path.ChangeExtension(DwgFull(ActEdt), ".xlsx")
                End If
                If FilDlg.ShowDialog = DialogResult.OK Then
                    CheckSaveData(FilDlg.FileName)
                    CurFil = FilDlg.FileName
                End If
            End Using
        End If
    End Sub

    Private Sub DatXml_Click(sender As System.Object, e As System.EventArgs) Handles DatXml.Click
        ' Writes the schema and the data next to the drawing as <drawing>.xsd and <drawing>.xml,
        ' and only when the set has a name.
        If IsValid(ActDatSet.DataSetName) Then
            ActDatSet.WriteXmlSchema(FullName(ActEdt) & ".xsd")
            ActDatSet.WriteXml(FullName(ActEdt) & ".xml")
        End If
    End Sub

    Private Sub ShtSel_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ShtSel.SelectedIndexChanged
        If ShtSel.SelectedIndex > -1 Then
            ' The grid is bound straight to the DataTable, so edits made in ShtGrd change the
            ' DataSet at once, with no separate save step.
            ShtGrd.DataSource = ActDatSet.Tables(ShtSel.Text)
            If ShtGrd.Columns.Contains("HANDLE") Then
                ' HANDLE is locked because export, import and record lookup all find rows by it;
                ' editing it would cut the row's link to its object.
                ShtGrd.Columns("HANDLE").ReadOnly = True
            End If
            ShtGrd.AutoResizeColumns()
            ShtButtons(True)
        End If
    End Sub

    Private Sub MainForm_Disposed(sender As Object, e As System.EventArgs) Handles Me.Disposed
        ' Stores the six export and import options so that MainForm_Load can restore them next
        ' session.
        RegPutValue("ZalvaVio", ObjKey, "BlkAtt", BlkAtt.Checked)
        RegPutValue("ZalvaVio", ObjKey, "DimTxt", DimTxt.Checked)
        RegPutValue("ZalvaVio", ObjKey, "MtxCon", MtxCon.Checked)
        RegPutValue("ZalvaVio", ObjKey, "PlnAre", PlnAre.Checked)
        RegPutValue("ZalvaVio", ObjKey, "PlnLen", PlnLen.Checked)
        RegPutValue("ZalvaVio", ObjKey, "TxtCon", TxtCon.Checked)
        ' Unhooks every handler that load and DocCreated added, so a disposed form gets no more
        ' selection events.
        RemoveHandler DocumentManager.DocumentCreated, AddressOf DocCreated
        For Each Doc As Document In DocumentManager
            RemoveHandler Doc.ImpliedSelectionChanged, AddressOf RecChanged
        Next
    End Sub

    Private Sub MainForm_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        If DarkTheme(ActEdt) Then SetDark(Me, AppUseBlu)
        ' The caption is prefixed only outside the debugger.
        If Not Debugger.IsAttached Then Text = "ZalvaVio " & Text

        ' Defaults used when no registry value exists: every option is on except polyline length.
        BlkAtt.Checked = CBool(RegGetValue("ZalvaVio", ObjKey, "BlkAtt", True))
        DimTxt.Checked = CBool(RegGetValue("ZalvaVio", ObjKey, "DimTxt", True))
        MtxCon.Checked = CBool(RegGetValue("ZalvaVio", ObjKey, "MtxCon", True))
        PlnAre.Checked = CBool(RegGetValue("ZalvaVio", ObjKey, "PlnAre", True))
        PlnLen.Checked = CBool(RegGetValue("ZalvaVio", ObjKey, "PlnLen", False))
        TxtCon.Checked = CBool(RegGetValue("ZalvaVio", ObjKey, "TxtCon", True))

        AddHandler DocumentManager.DocumentCreated, AddressOf DocCreated

        ' Record and sheet buttons stay disabled until a linked object is selected or a sheet is
        ' chosen.
        RecButtons(False)
        ShtButtons(False)
        AddDocEvents()
    End Sub

    Private Sub DatExp_Click(sender As System.Object, e As System.EventArgs) Handles DatExp.Click
        ' Export creates a fresh DataSet when none exists, so it can run before New or Load.
        If ActDatSet Is Nothing Then DatNew_Click(sender, e)
        ' The form is disabled and AutoCAD brought to the front so the user answers the selection
        ' prompt in the editor, not in this form.
        Enabled = False
        AppActivate(Caption(ActEdt))
        ShowPrompt(ActEdt)
        Dim TypVal As New List(Of TypedValue)
        ' A DxfCode.Start filter of "*" matches any entity type, so the selection is not limited.
        TypVal.Add(New TypedValue(DxfCode.Start, "*"))
        ActEdt.WriteMessage(vbLf & "DS> Select Objects to Export & Link ...")
        Dim SelFil As New Autodesk.AutoCAD.EditorInput.SelectionFilter(TypVal.ToArray)
        Dim OidRes As Autodesk.AutoCAD.EditorInput.PromptSelectionResult = ActEdt.GetSelection(SelFil)
        If OidRes.Status = PromptStatus.OK Then
            Using OidTra As Transaction = ActDbs.TransactionManager.StartTransaction
                Using RecLok As DocumentLock = ActDoc.LockDocument
                    ProgressInit(ActEdt, "Processing:", OidRes.Value.GetObjectIds.Length)
                    For Each ActOid As ObjectId In OidRes.Value.GetObjectIds
                        Dim ObjEnt As Entity = ActOid.GetObject(OpenMode.ForRead)
                        Dim ObjNam As String = SplitLast(ObjEnt.GetType.ToString, "")

                        ' Objects of one type share a table, and block references are split
                        ' further by block name, as GetTableName decides.
                        Dim TabNam As String = GetTableName(ObjEnt)

                        If Not ActDatSet.Tables.Contains(TabNam) Then
                            ActDatSet.Tables.Add(TabNam)
                        End If
                        ' HANDLE is made sure to exist before any row is looked up, since the
                        ' Select below filters on it.
                        ColumnCheckAdd(ActDatSet.Tables(TabNam), "HANDLE", GetType(String))

                        Dim ObjHnd As String = ActOid.Handle.ToString
                        Dim DatRow As DataRow = Nothing
                        ' Finds the object's existing row by handle. With no match a new row is
                        ' added holding only the handle; with exactly one match that row is
                        ' updated in place, so exporting again refreshes values rather than adding
                        ' duplicates.
                        Dim DatRows As DataRow() = ActDatSet.Tables(TabNam).Select("HANDLE = '" & ObjHnd & "'")
                        If DatRows.Length = 0 Then
                            DatRow = ActDatSet.Tables(TabNam).Rows.Add()
                            DatRow("HANDLE") = ObjHnd
                        ElseIf DatRows.Length = 1 Then
                            DatRow = DatRows(0)
                        End If
                        If TypeOf ObjEnt Is BlockReference Then
                            Dim BlkRef As BlockReference = ObjEnt
                            If BlkAtt.Checked Then
                                ' Each key returned by GetAttributes becomes a string column of
                                ' the block's table, so blocks with the same name but different
                                ' attributes widen the table.
                                Dim AttDic As Dictionary(Of String, String) = GetAttributes(BlkRef)
                                For Each KeyVal As KeyValuePair(Of String, String) In AttDic
                                    ColumnCheckAdd(ActDatSet.Tables(TabNam), KeyVal.Key, GetType(String))
                                    DatRow(KeyVal.Key) = KeyVal.Value
                                Next
                            End If
                        ElseIf TypeOf ObjEnt Is Dimension Then
                            Dim Dimed As Dimension = ObjEnt
                            If DimTxt.Checked Then
                                ColumnCheckAdd(ActDatSet.Tables(TabNam), "TEXT", GetType(String))
                                DatRow("TEXT") = SupExtDimension.Mtext(Dimed).Text
                            End If
                        ElseIf TypeOf ObjEnt Is MText Then
                            Dim Mtexed As MText = ObjEnt
                            If MtxCon.Checked Then
                                ColumnCheckAdd(ActDatSet.Tables(TabNam), "TEXT", GetType(String))
                                DatRow("TEXT") = Mtexed.Text
                            End If
                        ElseIf TypeOf ObjEnt Is Polyline Then
                            Dim Poline As Polyline = ObjEnt
                            If PlnAre.Checked Then
                                ' Area and length are stored as Double columns, unlike the text
                                ' columns, so they keep numeric type in the DataSet.
                                ColumnCheckAdd(ActDatSet.Tables(TabNam), "AREA", GetType(Double))
                                DatRow("AREA") = Poline.Area
                            End If
                            If PlnLen.Checked Then
                                ColumnCheckAdd(ActDatSet.Tables(TabNam), "LENGTH", GetType(Double))
                                DatRow("LENGTH") = Poline.Length
                            End If
                        ElseIf TypeOf ObjEnt Is DBText Then
                            Dim Textli As DBText = ObjEnt
                            If TxtCon.Checked Then
                                ColumnCheckAdd(ActDatSet.Tables(TabNam), "TEXT", GetType(String))
                                DatRow("TEXT") = Textli.TextString
                            End If
                        End If
                        ProgressBump(ActEdt)
                    Next
                End Using
                ProgressStop(ActEdt)
                ' The transaction only reads entities, but it is committed rather than aborted
                ' when the loop ends.
                OidTra.Commit()
            End Using
            ' Refreshes the sheet list, since export may have added tables.
            FillDropDowns()
        End If
        Enabled = True
        ShowPrompt(ActEdt)
    End Sub

    Private Sub DatImp_Click(sender As System.Object, e As System.EventArgs) Handles DatImp.Click
        Enabled = False
        AppActivate(Caption(ActEdt))
        ShowPrompt(ActEdt)
        Dim TypVal As New List(Of TypedValue)
        TypVal.Add(New TypedValue(DxfCode.Start, "*"))
        ActEdt.WriteMessage(vbLf & "DS> Select Objects to Import Data ...")
        Dim SelFil As New Autodesk.AutoCAD.EditorInput.SelectionFilter(TypVal.ToArray)
        Dim OidRes As Autodesk.AutoCAD.EditorInput.PromptSelectionResult = ActEdt.GetSelection(SelFil)
        If OidRes.Status = PromptStatus.OK Then
            Using OidTra As Transaction = ActDbs.TransactionManager.StartTransaction
                Using RecLok As DocumentLock = ActDoc.LockDocument
                    ProgressInit(ActEdt, "Processing:", OidRes.Value.GetObjectIds.Length)
                    For Each ActOid As ObjectId In OidRes.Value.GetObjectIds
                        ' Entities are opened for write because matching rows may change their
                        ' text or attributes.
                        Dim ObjEnt As Entity = ActOid.GetObject(OpenMode.ForWrite)
                        Dim ObjNam As String = SplitLast(ObjEnt.GetType.ToString, "")
                        Dim TabNam As String = GetTableName(ObjEnt)
                        ' Objects are skipped unless their table exists and exactly one row
                        ' carries their handle, so import never creates rows.
                        If ActDatSet.Tables.Contains(TabNam) Then
                            Dim ObjHnd As String = ActOid.Handle.ToString
                            Dim DatRows As DataRow() = ActDatSet.Tables(TabNam).Select("HANDLE = '" & ObjHnd & "'")
                            If DatRows.Length = 1 Then
                                Dim DatRow As DataRow = DatRows(0)
                                If TypeOf ObjEnt Is BlockReference Then
                                    Dim BlkRef As BlockReference = ObjEnt
                                    If BlkAtt.Checked Then
                                        Dim AttDic As New Dictionary(Of String, String)
                                        ' Every non-null column, HANDLE included, is passed on
                                        ' under its upper-cased name; if two column names differ
                                        ' only by case, the first one wins. SetAttributes then
                                        ' receives the whole row.
                                        For Each DatCol As DataColumn In ActDatSet.Tables(TabNam).Columns
                                            If Not AttDic.ContainsKey(DatCol.ColumnName.ToUpper) AndAlso Not IsDBNull(DatRow(DatCol.ColumnName)) Then
                                                AttDic(DatCol.ColumnName.ToUpper) = CStr(DatRow(DatCol.ColumnName))
                                            End If
                                        Next
                                        SetAttributes(BlkRef, AttDic)
                                    End If
                                ElseIf TypeOf ObjEnt Is Dimension Then
                                    Dim Dimed As Dimension = ObjEnt
                                    If DimTxt.Checked Then
                                        If ActDatSet.Tables(TabNam).Columns.Contains("TEXT") Then
                                            Dimed.DimensionText = CStr(DatRow("TEXT"))
                                        End If
                                    End If
                                ElseIf TypeOf ObjEnt Is MText Then
                                    Dim Mtexed As MText = ObjEnt
                                    If MtxCon.Checked Then
                                        If ActDatSet.Tables(TabNam).Columns.Contains("TEXT") Then
                                            ' Contents is replaced only when the plain Text
                                            ' differs from the cell. An unchanged value therefore
                                            ' leaves the MText's existing Contents, and any
                                            ' formatting codes in it, as they were.
                                            If CStr(DatRow("TEXT")) <> Mtexed.Text Then Mtexed.Contents = CStr(DatRow("TEXT"))
                                        End If
                                    End If
                                ElseIf TypeOf ObjEnt Is Polyline Then
                                ElseIf TypeOf ObjEnt Is DBText Then
                                    Dim Textli As DBText = ObjEnt
                                    If TxtCon.Checked Then
                                        If ActDatSet.Tables(TabNam).Columns.Contains("TEXT") Then
                                            Textli.TextString = CStr(DatRow("TEXT"))
                                        End If
                                    End If
                                End If
                            End If
                        End If
                        ProgressBump(ActEdt)
                    Next
                End Using
                ProgressStop(ActEdt)
                OidTra.Commit()
            End Using
            FillDropDowns()
        End If
        Enabled = True
        ShowPrompt(ActEdt)
    End Sub

    Private Sub RecGrd_CellEndEdit(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles RecGrd.CellEndEdit
        ' Marks an edited cell red; the value lives only in RecGrd until RecSav copies it into the
        ' row.
        RecGrd(e.ColumnIndex, e.RowIndex).Style.ForeColor = Color.Red
    End Sub

    Private Sub ShoHlp_Click(sender As System.Object, e As System.EventArgs) Handles ShoHlp.Click
        ShowHelp(ActEdt, ObjKey)
    End Sub

    Private Sub TxtCon_TabIndexChanged(sender As Object, e As System.EventArgs) Handles TabCon.SelectedIndexChanged
        ' Tab index 1 is the sheet view; entering it rebuilds the sheet list and clears the grid
        ' so no stale table stays bound.
        If TabCon.SelectedIndex = 1 AndAlso ActDatSet IsNot Nothing Then
            FillDropDowns()
            ShtSel.SelectedIndex = -1
            ShtGrd.DataSource = Nothing
        End If
    End Sub

    Private Sub RecAdd_Click(sender As System.Object, e As System.EventArgs) Handles RecAdd.Click
        Dim FldNam As String = InputBox("Field Name", "Data Connect", "")
        If FldNam.Length > 0 Then
            ' New fields go into the table of the displayed record (its name is in RecLab), so the
            ' column is added to every row of that table.
            If Not ActDatSet.Tables(RecLab.Text).Columns.Contains(FldNam) Then
                ActDatSet.Tables(RecLab.Text).Columns.Add(FldNam, GetType(String))
                ' Existing rows get an empty string instead of DBNull, so later CStr reads of the
                ' new field succeed.
                For JJ As Integer = 0 To ActDatSet.Tables(RecLab.Text).Rows.Count - 1
                    ActDatSet.Tables(RecLab.Text).Rows(JJ)(FldNam) = ""
                Next
                RecGrd.Rows.Add(FldNam, "")
                ' Scrolls to the new last row so the added field is visible for editing.
                RecGrd.FirstDisplayedScrollingRowIndex = RecGrd.RowCount - 1
            Else
                MsgBox("Field Already Exists", MsgBoxStyle.Exclamation, Text)
            End If
        End If
        RecGrd.Focus()
    End Sub

    ''' <summary>
    ''' Runs on every pickfirst change in a hooked document. The record pane is cleared first, and
    ''' it is filled again only when exactly one object is selected and its table holds exactly one
    ''' row with its handle.
    ''' </summary>
    Private Sub RecChanged(sender As Object, e As System.EventArgs)
        If ActDatSet Is Nothing Then
            ' Nop
        Else
            RecLab.Text = "" : RecGrd.Rows.Clear() : RecButtons(False) : ActOid = ObjectId.Null
            Dim OidRes As Autodesk.AutoCAD.EditorInput.PromptSelectionResult = ActEdt.SelectImplied
            If OidRes.Value IsNot Nothing Then
                If OidRes.Value.GetObjectIds.Length = 1 Then
                    Using OidTra As Transaction = ActDbs.TransactionManager.StartTransaction
                        Using RecLok As DocumentLock = ActDoc.LockDocument
                            ' Keeps the selected object in the field, so RecSav can check it is
                            ' still valid.
                            ActOid = OidRes.Value.GetObjectIds(0)
                            Dim ObjEnt As Entity = ActOid.GetObject(OpenMode.ForRead)
                            Dim ObjHnd As String = ObjEnt.Handle.ToString
                            Dim TabNam As String = GetTableName(ObjEnt)
                            If ActDatSet.Tables.Contains(TabNam) Then
                                Dim DatRows As DataRow() = ActDatSet.Tables(TabNam).Select("Handle = '" & ObjHnd & "'")
                                If DatRows.Length = 1 Then
                                    ' One grid row per column, in column order, giving a
                                    ' field-name and value pair. DBNull is shown as an empty
                                    ' string.
                                    For II As Integer = 0 To DatRows(0).ItemArray.Length - 1
                                        Dim FldNam As String = ActDatSet.Tables(TabNam).Columns(II).ColumnName
                                        Dim FldVal As String = ""
                                        If Not IsDBNull(DatRows(0)(II)) Then
                                            FldVal = CStr(DatRows(0)(II))
                                        End If
                                        RecGrd.Rows.Add(FldNam, FldVal)
                                    Next
                                    RecGrd.CurrentCell = Nothing
                                ' RecLab holds the table name; RecAdd, RecDel and RecSav use it to
                                ' find the table again.
                                RecLab.Text = TabNam
                                RecButtons(True)
                                End If
                            End If
                        End Using
                        OidTra.Commit()
                    End Using
                Else

                End If
            End If
        End If
    End Sub

    Private Sub RecDel_Click(sender As System.Object, e As System.EventArgs) Handles RecDel.Click
        ' The field is taken from the grid row that holds the current cell, and nothing happens
        ' when no cell is current.
        If RecGrd.CurrentCell Is Nothing Then Exit Sub
        Dim FldNam As String = RecGrd(0, RecGrd.CurrentCell.RowIndex).Value
        ' HANDLE is protected because removing it would break every handle lookup on this table.
        If Not FldNam.ToUpper.Equals("HANDLE") Then
            If ActDatSet.Tables(RecLab.Text).Columns.Contains(FldNam) Then
                ' Removes the column from the whole table, so the field disappears from every
                ' record of that table, not just this one.
                ActDatSet.Tables(RecLab.Text).Columns.Remove(FldNam)
                RecGrd.Rows.RemoveAt(RecGrd.CurrentCell.RowIndex)
            End If
        Else
            MsgBox("Cannot Delete Handle Field", MsgBoxStyle.Exclamation, "DataConnect")
        End If
    End Sub

    Private Sub RecExl_Click(sender As System.Object, e As System.EventArgs) Handles RecExl.Click
        SendToExcel(RecGrd, False)
    End Sub

    Private Sub RecPrt_Click(sender As System.Object, e As System.EventArgs) Handles RecBro.Click
        SendToBrowser(RecGrd)
    End Sub

    Private Sub RecSav_Click(sender As System.Object, e As System.EventArgs) Handles RecSav.Click
        If ActOid.IsValid Then
            ' Reads the handle from the first grid row. This holds when HANDLE is the table's
            ' first column, as it is in tables made by export, and that row is why the loop below
            ' starts at 1.
            Dim ObjHnd As String = RecGrd(1, 0).Value
            Dim DatRows As DataRow() = ActDatSet.Tables(RecLab.Text).Select("Handle = '" & ObjHnd & "'")
            If DatRows.Length = 1 Then
                For II As Integer = 1 To RecGrd.RowCount - 1
                    Dim FldNam As String = RecGrd(0, II).Value
                    Dim FldVal As String = RecGrd(1, II).Value
                    ' Every later grid row is written into the matching column as a string,
                    ' whether or not it was edited.
                    DatRows(0)(FldNam) = FldVal
                Next
            End If
        End If
    End Sub

    Private Sub RecSho_Click(sender As System.Object, e As System.EventArgs) Handles RecSho.Click
        ' Passes the first grid row's value, the handle when HANDLE is the first column, to
        ' ShowObject.
        If RecGrd.RowCount > 0 Then ShowObject(RecGrd(1, 0).Value.ToString)
    End Sub

    Private Sub RecTbl_Click(sender As System.Object, e As System.EventArgs) Handles RecTbl.Click
        ' SendToTable runs while the active document is locked.
        Using AcLok As DocumentLock = DocumentManager.MdiActiveDocument.LockDocument
            SendToTable(RecGrd)
        End Using
    End Sub

    Private Sub RecWrd_Click(sender As System.Object, e As System.EventArgs) Handles RecWrd.Click
        SendToWord(RecGrd, False)
    End Sub

    Private Sub RecButtons(SetSta As Boolean)
        RecSav.Enabled = SetSta : RecAdd.Enabled = SetSta : RecDel.Enabled = SetSta
        RecSho.Enabled = SetSta : RecBro.Enabled = SetSta
        RecTbl.Enabled = SetSta : RecWrd.Enabled = SetSta : RecExl.Enabled = SetSta
    End Sub

    Private Sub ShtExl_Click(sender As System.Object, e As System.EventArgs) Handles ShtExl.Click
        SendToExcel(ShtGrd, False)
    End Sub

    Private Sub ShtPrt_Click(sender As System.Object, e As System.EventArgs) Handles ShtBro.Click
        SendToBrowser(ShtGrd)
    End Sub

    Private Sub ShtSho_Click(sender As System.Object, e As System.EventArgs) Handles ShtSho.Click
        ' Uses the first column of the current row as the handle, which matches tables whose
        ' HANDLE column comes first.
        If ShtGrd.RowCount > 0 Then ShowObject(ShtGrd(0, ShtGrd.CurrentCell.RowIndex).Value.ToString)
    End Sub

    Private Sub ShtTbl_Click(sender As System.Object, e As System.EventArgs) Handles ShtTbl.Click
        Using AcLok As DocumentLock = DocumentManager.MdiActiveDocument.LockDocument
            SendToTable(ShtGrd)
        End Using
    End Sub

    Private Sub ShtWrd_Click(sender As System.Object, e As System.EventArgs) Handles ShtWrd.Click
        SendToWord(ShtGrd, False)
    End Sub

    Private Sub ShtButtons(SetSta As Boolean)
        ShtSho.Enabled = SetSta : ShtBro.Enabled = SetSta : ShtTbl.Enabled = SetSta
        ShtWrd.Enabled = SetSta : ShtExl.Enabled = SetSta
    End Sub

    Private Sub SndEml_Click(sender As System.Object, e As System.EventArgs) Handles SndEml.Click
        Process.Start("mailto:support@vendor.example?subject=" & "ZalvaVio%20Data%20Connection%20Fields%20Needed")
    End Sub

    Private Sub CheckLoadData(XlsFil As String)
        ' A missing file leaves the current DataSet and grids as they are.
        If Not File.Exists(XlsFil) Then Exit Sub
        Dim RunTim As DateTime = Now
        EchoString(ActEdt, "DS> Loading Data Connection ... ", False)
        DoEvents()
        ' The whole DataSet is rebuilt, so data that was only in the earlier set and never saved
        ' is dropped.
        ActDatSet = New DataSet
        ActDatSet.DataSetName = Path.GetFileNameWithoutExtension(XlsFil.ToUpper)
        Using XlsWrk As New ClosedXML.Excel.XLWorkbook(XlsFil)
            For Each WrkSht As ClosedXML.Excel.IXLWorksheet In XlsWrk.Worksheets
                Dim DatTab As New DataTable
                DatTab.TableName = WrkSht.Name
                ' Row 1 of each worksheet supplies the column names, and every column is typed as
                ' String whatever the cell contents.
                For Each WrkCol As ClosedXML.Excel.IXLColumn In WrkSht.Columns
                    DatTab.Columns.Add(CStr(WrkCol.Cell(1).Value), GetType(String))
                Next
                ActDatSet.Tables.Add(DatTab)
                ' Data comes from the sheet's first table, starting below its header. The indices
                ' move from 1-based to 0-based: sheet row 2, column 1 goes to DataTable row 0,
                ' column 0.
                For II As Integer = 2 To WrkSht.Table(0).RowCount
                    DatTab.Rows.Add()
                    For JJ As Integer = 1 To WrkSht.Table(0).ColumnCount
                        DatTab.Rows(II - 2)(JJ - 1) = WrkSht.Table(0).Cell(II, JJ).Value
                    Next
                Next
            Next
        End Using
        ' The loaded set becomes the entry for the active drawing, replacing any set made earlier
        ' for it.
        If Not ActDatDic.ContainsKey(ActDbs.FingerprintGuid) Then
            ActDatDic.Add(ActDbs.FingerprintGuid, ActDatSet)
        Else
            ActDatDic(ActDbs.FingerprintGuid) = ActDatSet
        End If
        FillDropDowns()
        StaLab.Text = XlsFil
        ' Reports the elapsed load time in seconds with four decimals.
        EchoString(ActEdt, "DS> Loading Data Connection ... " & Now.Subtract(RunTim).TotalSeconds.ToString("0.0000 Seconds"), True)
        DoEvents()
    End Sub

    Private Sub CheckSaveData(XlsFil As String)
        Dim RunTim As DateTime = Now
        EchoString(ActEdt, "DS> Saving Connection Data ... ", False)
        DoEvents()
        Using XlsWrk As New ClosedXML.Excel.XLWorkbook()
            ' ClosedXML adds one worksheet per DataTable, each holding its data as an Excel table,
            ' which the loop then restyles and autofits.
            XlsWrk.Worksheets.Add(ActDatSet)
            For Each WrkSht As ClosedXML.Excel.IXLWorksheet In XlsWrk.Worksheets
                WrkSht.Table(0).Theme = ClosedXML.Excel.XLTableTheme.TableStyleMedium2
                WrkSht.Columns.AdjustToContents()
            Next
            ' SaveAs writes a whole new workbook to the path, so sheets that exist only in the
            ' file on disk are not kept.
            XlsWrk.SaveAs(XlsFil)
        End Using
        StaLab.Text = XlsFil
        EchoString(ActEdt, "DS> Saving Connection Data ... " & Now.Subtract(RunTim).TotalSeconds.ToString("0.0000 Seconds"), True)
        DoEvents()
    End Sub

    Private Sub FillDropDowns()
        ' The sheet list is rebuilt from the current tables, in DataSet order.
        ShtSel.Items.Clear()
        For Each DatTab As DataTable In ActDatSet.Tables
            ShtSel.Items.Add(DatTab.TableName)
        Next
    End Sub

    Private Function GetTableName(ChkEnt As Entity) As String
        ' The default name comes from the entity's type name through SplitLast. Block references
        ' are then named by their block, for example "(DOOR)", and every Dimension subtype shares
        ' one "Dimension" table.
        GetTableName = SplitLast(ChkEnt.GetType.ToString, "")
        If TypeOf ChkEnt Is BlockReference Then
            Dim BlkRef As BlockReference = ChkEnt
            GetTableName = "(" & BlkRef.Name & ")"
        ElseIf TypeOf ChkEnt Is Dimension Then
            GetTableName = "Dimension"
        End If
    End Function

    ''' <summary>
    ''' Zooms to and highlights the object with the given handle string. It first unhighlights the
    ''' previous object, but only when that object still resolves through ObjMix2Oid and is not
    ''' erased.
    ''' </summary>
    Private Sub ShowObject(HndStr As String)
        Enabled = False
        AppActivate(Caption(ActEdt))
        ShowPrompt(ActEdt)
        Using Tra As Transaction = ActDbs.TransactionManager.StartTransaction
            Using Loc As DocumentLock = ActDoc.LockDocument
                If IsValid(LstSho) AndAlso Not ObjMix2Oid(LstSho).IsNull AndAlso Not ObjMix2Oid(LstSho).IsErased Then
                    Dim LstEnt As Entity = ObjMix2Oid(LstSho).GetObject(OpenMode.ForRead)
                    LstEnt.Unhighlight()
                End If
                Dim ActOid As ObjectId = ObjMix2Oid(HndStr)
                Dim ActEnt As Entity = ActOid.GetObject(OpenMode.ForRead)
                ' The zoom window is the entity's geometric extents, so the whole object fills the
                ' view.
                ZoomWindow(ActEdt, ActEnt.GeometricExtents.MinPoint, ActEnt.GeometricExtents.MaxPoint, 0.05)
                ActEnt.Highlight()
            End Using
            Tra.Commit()
        End Using
        ' Remembered only after the transaction completes, so the next call knows which object to
        ' unhighlight.
        LstSho = HndStr
        Enabled = True
    End Sub


End Class
