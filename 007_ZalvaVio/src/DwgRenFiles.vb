' Renames or copies a batch of drawing files, naming each one from an attribute value in a chosen
' block or from a template built from the drawing's summary properties. ScnDwg_Click reads every
' listed drawing once to fill the block, tag and property pickers, and caches each block's tags in
' BlkDic. Accept_Click then re-reads each drawing, builds the new name, and either copies the file
' into FolNam or renames it in place. Each file's status goes into the list's fourth column, and
' successes go into a report grid that is sorted and sent on. Option and folder choices are saved
' to the registry on close and restored on load.
Imports System.Collections.Generic

Imports Bricscad.ApplicationServices
Imports Bricscad.EditorInput
Imports AcadApp = Bricscad.ApplicationServices.Application

Imports Teigha.DatabaseServices
Imports Teigha.DatabaseServices.Filters
Imports Teigha.Runtime

Imports DotNetSupp.GenDataGrid
Imports DotNetSupp.GenForms
Imports DotNetSupp.GenRegistry
Imports DotNetSupp.GenStrings
Imports DotNetSupp.GenSystem

''' <summary>
''' Dialog class whose checkboxes pick the name source (OptBlk or OptPrp) and the target (TarRen or
''' TarCpy); Source_Changed and Target_Changed enable only the controls for the chosen option.
''' </summary>
Public Class DwgRenFiles

    '--------------------------------------------
    Dim BlkDic As New Dictionary(Of String, List(Of String))

    ''' <summary>
    ''' Registry subkey for saved settings and the topic key passed to ShowHelp.
    ''' </summary>
    Dim ObjKey As String = "DwgRenFil"

    '--------------------------------------------
    Private Sub BlkLst_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles BlkLst.SelectedIndexChanged
        AttLst.Items.Clear()
        ' Only names that ScnDwg put in BlkDic fill AttLst; other entries leave it empty.
        ' SelectedIndex 0 needs at least one tag.
        Dim Tags As List(Of String) = Nothing
        ' The lookup uses the list text exactly, which matches because BlkLst is filled from the
        ' dictionary's own keys.
        If BlkDic.TryGetValue(BlkLst.Text, Tags) Then
            AttLst.Items.AddRange(Tags.ToArray)
        AttLst.SelectedIndex = 0
        End If
    End Sub

    '--------------------------------------------
    Private Sub Accept_Click(sender As System.Object, e As System.EventArgs) Handles Accept.Click

        Dim FrmMsg As String = ""

        ' Each later failing check overwrites FrmMsg, so only the last failed check is shown. With
        ' no files and no folder, for example, the folder message appears.
        If DwgLst.PrcLst.Rows.Count = 0 Then FrmMsg = "No Files Selected To Process"
        If OptBlk.Checked AndAlso (BlkLst.Text = "" Or AttLst.Text = "") Then FrmMsg = "No Block and/or Attribute Selected"
        ' The template must contain both bracket characters, but their order and pairing are not
        ' checked here.
        If OptPrp.Checked AndAlso (PrpTxt.Text = "" Or Not PrpTxt.Text.Contains("[") Or Not PrpTxt.Text.Contains("]")) Then FrmMsg = "No Property Fields Selected/Designated"
        If TarCpy.Checked AndAlso IsInvalid(FolNam.Text) Then FrmMsg = "No Target Output Folder Designated"

        If IsInvalid(FrmMsg) Then

            Using Dgv As New System.Windows.Forms.DataGridView

                Dgv.AllowUserToAddRows = False
                Dgv.RowHeadersVisible = False
                Dgv.Tag = "Drawing Rename Report"

                Dgv.Columns.Add("COL001", "Original")
                Dgv.Columns.Add("COL002", "Process")
                Dgv.Columns.Add("COL003", "Results")

                ' Files are processed in list order; Cells(0) holds the full path and Cells(3) the
                ' status column that Load hides.
                For Cnt As Integer = 0 To DwgLst.PrcLst.Rows.Count - 1

                    Dim FilMsg As String = ""
                    ' Selecting and scrolling to the current row shows progress; DoEvents at the
                    ' end of the loop lets the grid repaint.
                    DwgLst.PrcLst.Rows.Item(Cnt).Selected = True
                    DwgLst.PrcLst.FirstDisplayedScrollingRowIndex = Cnt
                    Dim OldNam As String = DwgLst.PrcLst.Rows.Item(Cnt).Cells(0).Value

                    ' The same three pre-checks as ScnDwg run here, because files can change
                    ' between scan and run. A .dwl beside the drawing counts as a lock.
                    If Not IO.File.Exists(OldNam) Then
                        FilMsg = "Skipped, Drawing File Missing!"
                    ElseIf IO.File.Exists(IO.Path.ChangeExtension(OldNam, "dwl")) Then
                        FilMsg = "Skipped, Drawing Lock Found!"
                    ElseIf SupExtEditor.DwgVersInt(OldNam) > SupExtEditor.DwgVersMax() Then
                        FilMsg = "Skipped, Drawing Version Higher!"
                    End If

                    If FilMsg.Length = 0 Then

                        Dim NewNam As String = ""

                        ' The drawing is read into a side database with no document, so open
                        ' drawings and the editor are not touched.
                        Using TgtDwg As New Database(False, True)

                        Try
                        TgtDwg.ReadDwgFile(OldNam, System.IO.FileShare.ReadWrite, False, Nothing)

                        Using T As Transaction = TgtDwg.TransactionManager.StartTransaction

                            If OptBlk.Checked Then
                                Dim TarBlkTbl As BlockTable = T.GetObject(TgtDwg.BlockTableId, OpenMode.ForRead)

                                ' Only layout block records are walked, so only block references
                                ' placed directly in model or paper space are matched, not ones
                                ' nested in other blocks.
                                For Each TarBlkId As ObjectId In TarBlkTbl
                                    Dim TarBlkRec As BlockTableRecord = T.GetObject(TarBlkId, OpenMode.ForRead)
                                    If TarBlkRec.IsLayout Then
                                        For Each AttId As ObjectId In TarBlkRec
                                            Dim AttEnt As Entity = T.GetObject(AttId, OpenMode.ForRead)
                                            If TypeOf (AttEnt) Is BlockReference Then
                                                Dim BlkDef As BlockReference = AttEnt
                                                ' Block name and tag are compared
                                                ' case-insensitively, unlike the BlkDic lookup.
                                                If BlkDef.Name.ToUpper = BlkLst.Text.ToUpper AndAlso BlkDef.AttributeCollection.Count > 0 Then
                                                    For Each AttObj As ObjectId In BlkDef.AttributeCollection
                                                        Dim AttRef As AttributeReference = AttObj.GetObject(OpenMode.ForRead)
                                                        If AttRef.Tag.ToUpper = AttLst.Text.ToUpper Then
                                                            ' A matching attribute with empty text does not end
                                                            ' the search. Scanning continues until some
                                                            ' reference yields a non-empty value.
                                                            NewNam = CType(AttRef, DBText).TextString
                                                            Exit For
                                                        End If
                                                    Next
                                                End If
                                            End If
                                            If IsValid(NewNam) Then Exit For
                                        Next
                                    End If
                                    If IsValid(NewNam) Then Exit For
                                Next

                            ElseIf OptPrp.Checked Then
                                ' Each [Item] placeholder is replaced in turn. For example,
                                ' "[Author] - [Revision]" with Author "ABC" and revision "3"
                                ' becomes "ABC - 3".
                                NewNam = PrpTxt.Text.Clone
                                Dim Items As List(Of String) = ExtractList(NewNam, "[", "]")
                                Dim DocSum As New DatabaseSummaryInfoBuilder(TgtDwg.SummaryInfo)
                                Dim DocPrp As System.Collections.IDictionary = DocSum.CustomPropertyTable
                                For Each Item As String In Items
                                    ' The built-in names match case-sensitively; any other item,
                                    ' such as "author", is looked up as a custom property. A
                                    ' placeholder that names no custom property stays in the name
                                    ' as typed, brackets included.
                                    Select Case Item
                                        Case "Author" : NewNam = NewNam.Replace("[Author]", DocSum.Author)
                                        Case "Comments" : NewNam = NewNam.Replace("[Comments]", DocSum.Comments)
                                        Case "HyperlinkBase" : NewNam = NewNam.Replace("[HyperlinkBase]", DocSum.HyperlinkBase)
                                        Case "Keywords" : NewNam = NewNam.Replace("[Keywords]", DocSum.Keywords)
                                        Case "LastSavedBy" : NewNam = NewNam.Replace("[LastSavedBy]", DocSum.LastSavedBy)
                                        Case "Revision" : NewNam = NewNam.Replace("[Revision]", DocSum.RevisionNumber)
                                        Case "Subject" : NewNam = NewNam.Replace("[Subject]", DocSum.Subject)
                                        Case "Title" : NewNam = NewNam.Replace("[Title]", DocSum.Title)
                                        Case Else : If DocPrp.Contains(Item) Then NewNam = NewNam.Replace("[" & Item & "]", DocPrp(Item))
                                    End Select
                                Next
                            End If

                            T.Commit()

                        End Using
                        Catch ex As System.Exception
                            ' Clearing NewNam makes sure a partly built name is never used after a
                            ' read failure.
                            NewNam = ""
                            FilMsg = "Skipped, Drawing Read Error!"
                        End Try

                        End Using

                        ' An empty name from a readable drawing leaves FilMsg empty, so the file
                        ' gets no report row and a blank status.
                        If IsValid(NewNam) Then
                            If TarCpy.Checked Then
                                Try
                                ' The target must resolve inside the chosen folder. A value such
                                ' as "..\x" would leave it and is skipped.
                                If InFolder(FolNam.Text, FolNam.Text & "\" & NewNam & ".dwg") Then
                                    ' Copy overwrites an existing file of the same name in the
                                    ' target folder.
                                    System.IO.File.Copy(OldNam, FolNam.Text & "\" & NewNam & ".dwg", True)
                                    Dgv.Rows.Add(New Object() {OldNam, "Copied To", FolNam.Text & "\" & NewNam & ".dwg"})
                                Else
                                    FilMsg = "Skipped, Target Name Outside Folder!"
                                End If
                                Catch ex As System.Exception
                                    FilMsg = "Skipped, " & ex.Message
                                End Try
                            ElseIf TarRen.Checked Then
                                Try
                                If InFolder(IO.Path.GetDirectoryName(OldNam), IO.Path.GetDirectoryName(OldNam) & "\" & NewNam & ".dwg") Then
                                    ' Move keeps the drawing in its own folder. If a file with the
                                    ' new name already exists, Move throws and its message becomes
                                    ' the status.
                                    System.IO.File.Move(OldNam, IO.Path.GetDirectoryName(OldNam) & "\" & NewNam & ".dwg")
                                    Dgv.Rows.Add(New Object() {OldNam, "Renamed To", IO.Path.GetDirectoryName(OldNam) & "\" & NewNam & ".dwg"})
                                Else
                                    FilMsg = "Skipped, Target Name Outside Folder!"
                                End If
                                Catch ex As System.Exception
                                    FilMsg = "Skipped, " & ex.Message
                                End Try
                            End If
                        End If

                    End If

                    ' Written even when blank, so this replaces any status left by an earlier
                    ' scan.
                    DwgLst.PrcLst.Rows.Item(Cnt).Cells(3).Value = FilMsg
                    DoEvents()

                Next

                ' The report lists only copied or renamed files, sorted by original path; skipped
                ' files appear only in the status column.
                Sort(Dgv, 0, "A")

                SendToBrowser(Dgv)

            End Using

        Else
            MsgBox(FrmMsg, vbExclamation, Me.Text)
        End If

        ' The dialog closes only after a run, so a failed check leaves it open for a correction.
        If IsInvalid(FrmMsg) Then Me.Close()

    End Sub

    '--------------------------------------------
    Private Sub Cancel_Click(sender As System.Object, e As System.EventArgs) Handles Cancel.Click
        Me.Close()
    End Sub

    '--------------------------------------------
    Private Function InFolder(BasFol As String, TarNam As String) As Boolean
        ' The trailing separator stops a sibling such as "C:\Out2" from passing as inside
        ' "C:\Out". GetFullPath resolves ".." before the comparison, which ignores case.
        Dim BasFul As String = IO.Path.GetFullPath(BasFol & "\")
        Return IO.Path.GetFullPath(TarNam).StartsWith(BasFul, System.StringComparison.OrdinalIgnoreCase)
    End Function

    '--------------------------------------------
    Private Sub FolSel_Click(sender As System.Object, e As System.EventArgs) Handles FolSel.Click

        ' The dialog starts at the current folder text when there is one, and the text changes
        ' only on OK.
        Using FolDlg As New FolderBrowserDialog
            FolDlg.Description = "Select Folder"
            FolDlg.ShowNewFolderButton = False
            If FolNam.Text.Length > 0 Then FolDlg.SelectedPath = FolNam.Text
            If FolDlg.ShowDialog = System.Windows.Forms.DialogResult.OK Then FolNam.Text = FolDlg.SelectedPath
        End Using

    End Sub

    '--------------------------------------------
    Private Sub MainForm_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Saves the options and texts for MainForm_Load to restore; the block and tag choices are
        ' not kept, because they come from a scan.
        RegPutValue("ZalvaVio", ObjKey, "OptBlk", OptBlk.Checked)
        RegPutValue("ZalvaVio", ObjKey, "OptPrp", OptPrp.Checked)
        RegPutValue("ZalvaVio", ObjKey, "TarRen", TarRen.Checked)
        RegPutValue("ZalvaVio", ObjKey, "TarCpy", TarCpy.Checked)
        RegPutValue("ZalvaVio", ObjKey, "FolNam", FolNam.Text)
        RegPutValue("ZalvaVio", ObjKey, "PrpTxt", PrpTxt.Text)
    End Sub

    '--------------------------------------------
    Private Sub MainForm_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then Me.Close()
    End Sub

    '--------------------------------------------
    Private Sub MainForm_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load

        ' ActEdt and AppUseBlu are used as they stand; the theme is applied before the controls
        ' are set.
        If DarkTheme(ActEdt) Then SetDark(Me, AppUseBlu)

        Dim DftFol As String = CStr(AcadApp.GetSystemVariable("MYDOCUMENTSPREFIX"))
        Dim PrpDfs As String = "[Author] - [Subject] - [Revision]"

        ' Defaults apply only when nothing is saved yet: property template source and copy target,
        ' with the documents folder as the copy folder.
        OptBlk.Checked = RegGetValue("ZalvaVio", ObjKey, "OptBlk", False)
        OptPrp.Checked = RegGetValue("ZalvaVio", ObjKey, "OptPrp", True)

        TarRen.Checked = RegGetValue("ZalvaVio", ObjKey, "TarRen", False)
        TarCpy.Checked = RegGetValue("ZalvaVio", ObjKey, "TarCpy", True)

        FolNam.Text = RegGetValue("ZalvaVio", ObjKey, "FolNam", DftFol)
        PrpTxt.Text = RegGetValue("ZalvaVio", ObjKey, "PrpTxt", PrpDfs)

        ' Only the path column stays visible; the hidden columns are still written, such as the
        ' status in column 3.
        DwgLst.PrcLst.Columns(1).Visible = False
        DwgLst.PrcLst.Columns(2).Visible = False
        DwgLst.PrcLst.Columns(3).Visible = False

        ' Setting Checked raises CheckedChanged only when the value changes, so this call syncs
        ' the enabled controls when the restored values match the designer's.
        Call Source_Changed(Nothing, Nothing)

        ' Lets the form see keys before the focused control, so Escape closes it from any field.
        Me.KeyPreview = True

    End Sub

    '--------------------------------------------
    Private Sub PrpIns_Click(sender As System.Object, e As System.EventArgs) Handles PrpIns.Click
        If IsValid(PrpLst.Text) Then
            ' Going through the clipboard lets Paste insert at the caret or replace the selection,
            ' but it replaces whatever the clipboard held.
            My.Computer.Clipboard.SetText(PrpLst.Text)
            PrpTxt.Focus()
            PrpTxt.Paste()
        End If
    End Sub

    '--------------------------------------------
    Private Sub ScnDwg_Click(sender As System.Object, e As System.EventArgs) Handles ScnDwg.Click

        If DwgLst.PrcLst.Rows.Count > 0 Then

            For Cnt As Integer = 0 To DwgLst.PrcLst.Rows.Count - 1

                Dim FrmMsg As String = ""
                DwgLst.PrcLst.Rows.Item(Cnt).Selected = True
                DwgLst.PrcLst.FirstDisplayedScrollingRowIndex = Cnt
                Dim DwgNam As String = CStr(DwgLst.PrcLst.Rows.Item(Cnt).Cells(0).Value)

                If Not IO.File.Exists(DwgNam) Then
                    FrmMsg = "Skipped, Drawing File Missing!"
                ElseIf IO.File.Exists(IO.Path.ChangeExtension(DwgNam, "dwl")) Then
                    FrmMsg = "Skipped, Drawing Lock Found!"
                ElseIf SupExtEditor.DwgVersInt(DwgNam) > SupExtEditor.DwgVersMax() Then
                    FrmMsg = "Skipped, Drawing Version Higher!"
                End If

                If FrmMsg.Length = 0 Then
                    ' Disposed in Finally, so read failures do not leave the side database open.
                    Dim TarDwg As New Database(False, True)
                    Try
                    TarDwg.ReadDwgFile(DwgNam, IO.FileShare.ReadWrite, False, Nothing)
                    Using T As Transaction = TarDwg.TransactionManager.StartTransaction
                        Using BlkTbl As BlockTable = TarDwg.BlockTableId.GetObject(OpenMode.ForRead)
                            For Each BtrId As ObjectId In BlkTbl
                                Dim Btr As BlockTableRecord = BtrId.GetObject(OpenMode.ForWrite)
                                ' Kept only are blocks that are not from external references,
                                ' define attributes, and have at least one direct reference; a
                                ' name already in BlkDic keeps its first tag list.
                                If Not (Btr.IsDependent) AndAlso Btr.HasAttributeDefinitions AndAlso Btr.GetBlockReferenceIds(True, False).Count > 0 AndAlso Not BlkDic.ContainsKey(Btr.Name) Then BlkDic.Add(Btr.Name, TagList(Btr))
                            Next
                        End Using
                        For Each Prop As System.Collections.DictionaryEntry In New DatabaseSummaryInfoBuilder(TarDwg.SummaryInfo).CustomPropertyTable
                            Dim PrpStr As String = "[" & Prop.Key & "]"
                            ' Custom names are listed as named in the drawing and only once each.
                            If Not PrpLst.Items.Contains(PrpStr) Then PrpLst.Items.Add(PrpStr)
                        Next
                    End Using
                    Catch ex As System.Exception
                        FrmMsg = "Skipped, Drawing Read Error!"
                    Finally
                        TarDwg.Dispose()
                    End Try
                End If

                ' Only failures are written, so a successful scan leaves any earlier status in
                ' place.
                If IsValid(FrmMsg) Then DwgLst.PrcLst.Rows.Item(Cnt).Cells(3).Value = FrmMsg
                DoEvents()

            Next

            ' The lists are rebuilt only when some block was found. Setting index 0 raises
            ' SelectedIndexChanged, which fills AttLst with that block's tags.
            If BlkDic.Count > 0 Then
                BlkLst.Items.Clear()
                For Each Blk As KeyValuePair(Of String, List(Of String)) In BlkDic
                    BlkLst.Items.Add(Blk.Key)
                Next
                BlkLst.SelectedIndex = 0
            End If

            DwgLst.PrcLst.AutoResizeColumns()
            ' Clearing the current cell drops the highlight left by the progress selection.
            DwgLst.PrcLst.CurrentCell = Nothing

        Else
            MsgBox("No Files Selected!", vbExclamation, Me.Text)
        End If

    End Sub

    '--------------------------------------------
    Private Sub ShoHlp_Click(sender As System.Object, e As System.EventArgs) Handles ShoHlp.Click
        ShowHelp(ActEdt, ObjKey)
    End Sub

    '--------------------------------------------
    Private Sub Source_Changed(sender As System.Object, e As System.EventArgs) Handles OptBlk.CheckedChanged, OptPrp.CheckedChanged
        ' The pickers for the unused name source are disabled, though Accept_Click checks only the
        ' source that is ticked.
        AttLst.Enabled = OptBlk.Checked
        BlkLst.Enabled = OptBlk.Checked
        PrpTxt.Enabled = OptPrp.Checked
        PrpIns.Enabled = OptPrp.Checked
        PrpLst.Enabled = OptPrp.Checked
    End Sub

    '--------------------------------------------
    Private Sub Target_Changed(sender As System.Object, e As System.EventArgs) Handles TarRen.CheckedChanged, TarCpy.CheckedChanged
        ' The folder box and browse button matter only for copying; renaming stays in each
        ' drawing's own folder.
        FolNam.Enabled = TarCpy.Checked
        FolSel.Enabled = TarCpy.Checked
    End Sub

End Class
