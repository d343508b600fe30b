' Renames or copies a batch of drawing files, taking the new name either from one block attribute
' or from the drawing's summary properties. A scan pass opens each listed drawing in a side
' database. It collects the attributed block names with their tags into BlkDic, and the custom
' property tokens into PrpLst, and these fill the selection lists. Accept then reopens each
' drawing, builds the new name, and either copies the file into the target folder or renames it in
' place. For each file it writes a status into the list and adds a row to a report grid. Option
' and folder settings are read from the registry on load and written back on close.
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports AcApp = Autodesk.AutoCAD.ApplicationServices.Application
Imports DotNetSupp.GenForms
Imports DotNetSupp.GenDataGrid
Imports DotNetSupp.GenRegistry
Imports DotNetSupp.GenStrings
Imports DotNetSupp.GenSystem

Public Class DwgRenFiles
    ''' <summary>
    ''' Maps each block name to its attribute tag list; ScnDwg fills it and
    ''' BlkLst_SelectedIndexChanged reads it. It is never cleared, so it gathers blocks across
    ''' repeated scans, and the first drawing that supplies a block name fixes that block's tag
    ''' list.
    ''' </summary>
    Dim BlkDic As New Dictionary(Of String, List(Of String))
    ''' <summary>
    ''' Used both as the registry subkey for this dialog's settings and as the help topic key.
    ''' </summary>
    Dim ObjKey As String = "DwgRenFil"

#Region "Control Handlers"
    Private Sub Accept_Click(sender As Object, e As EventArgs) Handles Accept.Click
        Dim ErrMsg As String = ""

        ' Each failing check overwrites ErrMsg, so if several fail only the last message is shown;
        ' an ErrMsg left empty means every check passed.
        If DwgLst.PrcLst.Rows.Count = 0 _
        Then ErrMsg = "No Files Selected To Process"
        If OptBlk.Checked _
        AndAlso (BlkLst.Text = "" Or AttLst.Text = "") _
        Then ErrMsg = "No Block and/or Attribute Selected"
        ' The template must contain at least one "[" and one "]"; plain text such as "Rev" is
        ' rejected.
        If OptPrp.Checked _
        AndAlso (PrpTxt.Text = "" Or Not PrpTxt.Text.Contains("[") Or Not PrpTxt.Text.Contains("]")) _
        Then ErrMsg = "No Property Fields Selected/Designated"
        If TarCpy.Checked _
        AndAlso IsInvalid(FolNam.Text) _
        Then ErrMsg = "No Target Output Folder Designated"
        If IsInvalid(ErrMsg) Then
            ' The report grid is never shown on the form; it is filled, sorted, handed to
            ' SendToBrowser and disposed when the Using block ends.
            Using Rpt As New DataGridView
                With Rpt
                    .AllowUserToAddRows = False
                    .RowHeadersVisible = False
                    .Tag = "Drawing Rename Report"
                    .Columns.Add("COL001", "Original")
                    .Columns.Add("COL002", "Process")
                    .Columns.Add("COL003", "Results")
                End With
                For Idx As Integer = 0 To DwgLst.PrcLst.Rows.Count - 1
                    Dim FnmTxt As String
                    Dim NewNam As String
                    Dim ErrTxt As String = ""
                    ' Selecting and scrolling to the current row shows progress, and the DoEvents
                    ' call at the end of each pass lets the list repaint.
                    DwgLst.PrcLst.Rows(Idx).Selected = True
                    DwgLst.PrcLst.FirstDisplayedScrollingRowIndex = Idx
                    FnmTxt = DwgLst.PrcLst.Rows(Idx).Cells(0).Value
                    ' Skip checks run in order: the file is missing, a .dwl lock file sits beside
                    ' the drawing, or the drawing's version is above DwgVersMax; the first one
                    ' that matches sets the status.
                    If Not System.IO.File.Exists(FnmTxt) Then
                        ErrTxt = "Skipped, Drawing File Missing!"
                    ElseIf IO.File.Exists(IO.Path.ChangeExtension(FnmTxt, "dwl")) Then
                        ErrTxt = "Skipped, Drawing Lock Found!"
                    ElseIf DwgVersInt(FnmTxt) > DwgVersMax() Then
                        ErrTxt = "Skipped, Drawing Version Higher!"
                    End If
                    If ErrTxt.Length = 0 Then
                        NewNam = ""
                        ' The drawing is read into a database with no document and no default
                        ' contents, so it is never opened in the editor; the Using block closes it
                        ' before any copy or move touches the file.
                        Using AppDwg As New Database(False, True)
                        AppDwg.ReadDwgFile(FnmTxt,
                                           IO.FileShare.ReadWrite,
                                           False, Nothing)
                        Using DwgAct = AppDwg.TransactionManager.StartTransaction
                            ' Only layout records (model and paper spaces) are walked, so only
                            ' references placed in a layout count. Block names and tags are
                            ' compared case-insensitively through ToUpper.
                            If OptBlk.Checked Then
                                Dim DwgBlkTbl As BlockTable = DwgAct.GetObject(AppDwg.BlockTableId, OpenMode.ForRead)
                                For Each ID As ObjectId In DwgBlkTbl
                                    Dim RecBlk As BlockTableRecord = DwgAct.GetObject(ID, OpenMode.ForRead)
                                    If RecBlk.IsLayout Then
                                        For Each bltID As ObjectId In RecBlk
                                            Dim ent As Entity
                                            ent = DwgAct.GetObject(bltID, OpenMode.ForRead)
                                            If TypeOf (ent) Is BlockReference Then
                                                Dim BRef As BlockReference
                                                BRef = ent
                                                If BRef.Name.ToUpper = BlkLst.Text.ToUpper _
                                                AndAlso BRef.AttributeCollection.Count > 0 Then
                                                    For Each attID As ObjectId In BRef.AttributeCollection
                                                        Dim AttRef As AttributeReference
                                                        AttRef = attID.GetObject(OpenMode.ForWrite)
                                                        If AttRef.Tag.ToUpper = AttLst.Text.ToUpper Then
                                                            NewNam = AttRef.TextString
                                                            Exit For
                                                        End If
                                                    Next
                                                End If
                                            End If
                                            ' Checked after each entity so the walk stops at the
                                            ' first reference that gives a usable name; while
                                            ' NewNam still fails IsValid the search goes on
                                            ' through later references and layouts.
                                            If IsValid(NewNam) _
                                            Then Exit For
                                        Next
                                    End If
                                    If IsValid(NewNam) _
                                    Then Exit For
                                Next
                            ElseIf OptPrp.Checked Then
                                ' Each token is replaced in the template. For example "[Author] -
                                ' [Revision]" with Author "AB" and revision number "3" becomes "AB
                                ' - 3". A name that is neither a standard field nor a custom
                                ' property keeps its bracketed token in the result.
                                NewNam = PrpTxt.Text.Clone
                                Dim PrpLst As List(Of String) =
                                        ExtractList(NewNam, "[", "]")
                                Dim DwgBld As New DatabaseSummaryInfoBuilder(AppDwg.SummaryInfo)
                                Dim CstPrps As IDictionary = DwgBld.CustomPropertyTable
                                ' Standard names map to the builder's fields, with "Revision"
                                ' reading RevisionNumber; any other name is looked up in the
                                ' custom property table.
                                For Each item As String In PrpLst
                                    Select Case item
                                        Case "Author" : NewNam = NewNam.Replace("[Author]", DwgBld.Author)
                                        Case "Comments" : NewNam = NewNam.Replace("[Comments]", DwgBld.Comments)
                                        Case "HyperlinkBase" : NewNam = NewNam.Replace("[HyperlinkBase]", DwgBld.HyperlinkBase)
                                        Case "Keywords" : NewNam = NewNam.Replace("[Keywords]", DwgBld.Keywords)
                                        Case "LastSavedBy" : NewNam = NewNam.Replace("[LastSavedBy]", DwgBld.LastSavedBy)
                                        Case "Revision" : NewNam = NewNam.Replace("[Revision]", DwgBld.RevisionNumber)
                                        Case "Subject" : NewNam = NewNam.Replace("[Subject]", DwgBld.Subject)
                                        Case "Title" : NewNam = NewNam.Replace("[Title]", DwgBld.Title)
                                        Case Else
                                            If CstPrps.Contains(item) Then
                                                NewNam = NewNam.Replace("[" & item & "]", CstPrps(item))
                                            End If
                                    End Select
                                Next
                            End If
                            DwgAct.Commit()
                        End Using
                        End Using
                        ' An unusable name means the file is neither copied nor renamed, and its
                        ' status stays blank.
                        If IsValid(NewNam) Then
                            If TarCpy.Checked Then
                                ' The path is built by plain joining, so a name holding path parts
                                ' such as "..\x" could leave the folder; IsInsideFolder rejects
                                ' that case.
                                Dim TarPth As String = FolNam.Text & "\" & NewNam & ".dwg"
                                If IsInsideFolder(FolNam.Text, TarPth) Then
                                    ' Overwrite is on, so an existing file with the same name in
                                    ' the target folder is replaced; two drawings that produce the
                                    ' same name leave only the later copy.
                                    System.IO.File.Copy(FnmTxt, TarPth, True)
                                    Rpt.Rows.Add(FnmTxt, "Copied To", TarPth)
                                Else
                                    ErrTxt = "Skipped, Target Outside Folder!"
                                End If
                            ElseIf TarRen.Checked Then
                                Dim TarPth As String = IO.Path.GetDirectoryName(FnmTxt) & "\" & NewNam & ".dwg"
                                ' Move throws if the target already exists or the file cannot be
                                ' moved, and the exception message becomes that row's status.
                                Try
                                If IsInsideFolder(IO.Path.GetDirectoryName(FnmTxt), TarPth) Then
                                    System.IO.File.Move(FnmTxt, TarPth)
                                    Rpt.Rows.Add(FnmTxt, "Renamed To", TarPth)
                                Else
                                    ErrTxt = "Skipped, Target Outside Folder!"
                                End If
                                Catch ex As Exception
                                    ErrTxt = "Skipped, " & ex.Message
                                End Try
                            End If
                        End If
                    End If
                    ' Column 3 holds the status; it is blank when the file was processed or no
                    ' name was found.
                    DwgLst.PrcLst.Rows(Idx).Cells(3).Value = ErrTxt
                    DoEvents()
                Next
                ' The report is sorted ascending on the Original column before it is sent.
                Sort(Rpt, 0, "A")
                SendToBrowser(Rpt)
            End Using
        Else
            MsgBox(ErrMsg, MsgBoxStyle.Exclamation, Text)
        End If
        ' This runs only after processing, so a failed validation leaves the dialog open after its
        ' message.
        If IsInvalid(ErrMsg) Then Close()
    End Sub

    ''' <summary>
    ''' Refills the attribute list with the selected block's tags and picks the first one. ScnDwg's
    ''' setting of BlkLst.SelectedIndex also triggers this.
    ''' </summary>
    Private Sub BlkLst_SelectedIndexChanged(sender As Object, e As EventArgs) Handles BlkLst.SelectedIndexChanged
        If BlkDic.ContainsKey(BlkLst.Text) Then
            AttLst.Items.Clear()
            AttLst.Items.AddRange(BlkDic(BlkLst.Text).ToArray)
            AttLst.SelectedIndex = 0
        End If
    End Sub

    Private Sub Cancel_Click(sender As Object, e As EventArgs) Handles Cancel.Click
        Close()
    End Sub

    Private Sub FolSel_Click(sender As Object, e As EventArgs) Handles FolSel.Click
        ' The browser opens at the folder already typed, when there is one.
        Using ChkDia As New FolderBrowserDialog
            With ChkDia
                .Description = "Select Folder"
                .ShowNewFolderButton = False
                If FolNam.Text.Length > 0 Then
                    .SelectedPath = FolNam.Text
                End If
            End With
            Dim Ans As DialogResult = ChkDia.ShowDialog
            If Ans = DialogResult.OK Then
                FolNam.Text = ChkDia.SelectedPath
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Runs on every way out, including Cancel, Escape and a completed Accept, so the last choices
    ''' come back on the next load.
    ''' </summary>
    Private Sub MainForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        RegPutValue("ZalvaVio", ObjKey, "OptBlk", OptBlk.Checked)
        RegPutValue("ZalvaVio", ObjKey, "OptPrp", OptPrp.Checked)
        RegPutValue("ZalvaVio", ObjKey, "TarRen", TarRen.Checked)
        RegPutValue("ZalvaVio", ObjKey, "TarCpy", TarCpy.Checked)
        RegPutValue("ZalvaVio", ObjKey, "FolNam", FolNam.Text)
        RegPutValue("ZalvaVio", ObjKey, "PrpTxt", PrpTxt.Text)
    End Sub

    Private Sub MainForm_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then Me.Close()
    End Sub

    Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' With no saved values the dialog starts in property mode, copying into the My Documents
        ' folder, with an Author/Subject/Revision template.
        If DarkTheme(SupExtEditor.ActEdt) Then SetDark(Me, AppUseBlu)
        Dim DocLoc As String =
            AcApp.GetSystemVariable("MYDOCUMENTSPREFIX")
        Dim DefVal As String = "[Author] - [Subject] - [Revision]"
        OptBlk.Checked = RegGetValue("ZalvaVio", ObjKey, "OptBlk", False)
        OptPrp.Checked = RegGetValue("ZalvaVio", ObjKey, "OptPrp", True)
        TarRen.Checked = RegGetValue("ZalvaVio", ObjKey, "TarRen", False)
        TarCpy.Checked = RegGetValue("ZalvaVio", ObjKey, "TarCpy", True)
        FolNam.Text = RegGetValue("ZalvaVio", ObjKey, "FolNam", DocLoc)
        PrpTxt.Text = RegGetValue("ZalvaVio", ObjKey, "PrpTxt", DefVal)
        ' Columns 1 to 3 of the file list are hidden; the status column 3 is still written by the
        ' scan and accept passes.
        DwgLst.PrcLst.Columns(1).Visible = False
        DwgLst.PrcLst.Columns(2).Visible = False
        DwgLst.PrcLst.Columns(3).Visible = False
        ' Called directly so the enabled state of the source controls matches the restored
        ' options.
        Source_Changed(Nothing, Nothing)
        ' KeyPreview lets the form's KeyDown see Escape before the focused control does.
        KeyPreview = True
    End Sub

    ''' <summary>
    ''' Puts the selected token on the clipboard, replacing whatever was there, and pastes it at the
    ''' caret in the template box.
    ''' </summary>
    Private Sub PrpIns_Click(sender As Object, e As EventArgs) Handles PrpIns.Click
        If IsValid(PrpLst.Text) Then
            My.Computer.Clipboard.SetText(PrpLst.Text)
            PrpTxt.Focus()
            PrpTxt.Paste()
        End If
    End Sub

    ''' <summary>
    ''' Scans every listed drawing to gather block and property choices without changing any file;
    ''' it uses the same skip checks as Accept.
    ''' </summary>
    Private Sub ScnDwg_Click(sender As Object, e As EventArgs) Handles ScnDwg.Click
        If DwgLst.PrcLst.Rows.Count > 0 Then
            Dim Idx As Integer
            For Idx = 0 To DwgLst.PrcLst.Rows.Count - 1
                Dim FnmTxt As String
                Dim ErrTxt As String = ""
                Dim FilLen As Long
                DwgLst.PrcLst.Rows(Idx).Selected = True
                DwgLst.PrcLst.FirstDisplayedScrollingRowIndex = Idx
                FnmTxt = DwgLst.PrcLst.Rows(Idx).Cells(0).Value
                If Not System.IO.File.Exists(FnmTxt) Then
                    ErrTxt = "Skipped, Drawing File Missing!"
                ElseIf IO.File.Exists(IO.Path.ChangeExtension(FnmTxt, "dwl")) Then
                    ErrTxt = "Skipped, Drawing Lock Found!"
                ElseIf DwgVersInt(FnmTxt) > DwgVersMax() Then
                    ErrTxt = "Skipped, Drawing Version Higher!"
                End If
                If ErrTxt.Length = 0 Then FilLen = FileLen(FnmTxt)
                Dim FilKbt As Long = FilLen
                If ErrTxt.Length = 0 Then
                    ' Same side-database read as Accept, but here the database is disposed by an
                    ' explicit call after the transaction ends.
                    Dim AppDwg As New Database(False, True)
                    AppDwg.ReadDwgFile(FnmTxt,
                                       IO.FileShare.ReadWrite,
                                       False, Nothing)
                    Using DwgAct = AppDwg.TransactionManager.StartTransaction
                        '*************************************
                        'Start by finding the blocks with Attributes
                        Using DwgBlkTbl As BlockTable =
                        AppDwg.BlockTableId.GetObject(OpenMode.ForRead)
                            For Each ID As ObjectId In DwgBlkTbl
                                Dim RecBlk As BlockTableRecord =
                                ID.GetObject(OpenMode.ForWrite)
                                ' Leaves out dependent blocks and blocks without attribute
                                ' definitions. GetBlockReferenceIds(True, False) counts only
                                ' direct references, and a block is listed only if at least one
                                ' exists.
                                If Not RecBlk.IsDependent _
                                AndAlso RecBlk.HasAttributeDefinitions Then
                                    Dim RefIDs As ObjectIdCollection =
                                        RecBlk.GetBlockReferenceIds(True, False)
                                    If RefIDs.Count > 0 Then
                                        If Not BlkDic.ContainsKey(RecBlk.Name) Then
                                            BlkDic.Add(RecBlk.Name,
                                            TagList(RecBlk))
                                        End If
                                    End If
                                End If
                            Next
                        End Using
                        'Run another dictionary for the external properties
                        Dim DwgBld As New DatabaseSummaryInfoBuilder(AppDwg.SummaryInfo)
                        Dim CstPrps As IDictionary = DwgBld.CustomPropertyTable
                        For Each item As DictionaryEntry In CstPrps
                            ' Keys are wrapped in brackets so the entries match the template
                            ' syntax and PrpIns can paste them as they are.
                            Dim Prp As String = "[" & item.Key & "]"
                            ' Custom property names are listed as named in the drawing and only once each.
                            If Not PrpLst.Items.Contains(Prp) Then
                                PrpLst.Items.Add(Prp)
                            End If
                        Next
                    End Using
                    AppDwg.Dispose()
                End If
                If IsValid(ErrTxt) Then
                    DwgLst.PrcLst.Rows(Idx).Cells(3).Value = ErrTxt
                End If
                DoEvents()
            Next
            'If no blocks present don't put them in
            If BlkDic.Count > 0 Then
                ' The list is rebuilt from the whole dictionary, so blocks from earlier scans stay
                ' listed; setting SelectedIndex to 0 fills the attribute list through the
                ' selection handler.
                BlkLst.Items.Clear()
                For Each item As KeyValuePair(Of String, List(Of String)) In BlkDic
                    BlkLst.Items.Add(item.Key)
                Next
                BlkLst.SelectedIndex = 0
            End If
            DwgLst.PrcLst.AutoResizeColumns()
            ' Clearing the current cell removes the last row's highlight left by the progress
            ' display.
            DwgLst.PrcLst.CurrentCell = Nothing
        Else
            MsgBox("No Files Selected!", MsgBoxStyle.Exclamation, Text)
        End If
    End Sub

    Private Sub ShoHlp_Click(sender As Object, e As EventArgs) Handles ShoHlp.Click
        ShowHelp(SupExtEditor.ActEdt, ObjKey)
    End Sub

    Private Sub Source_Changed(sender As Object, e As EventArgs) Handles OptPrp.CheckedChanged, OptBlk.CheckedChanged
        ' Enables only the controls of the chosen name source, block attribute or property
        ' template.
        AttLst.Enabled = OptBlk.Checked
        BlkLst.Enabled = OptBlk.Checked
        PrpTxt.Enabled = OptPrp.Checked
        PrpIns.Enabled = OptPrp.Checked
        PrpLst.Enabled = OptPrp.Checked
    End Sub

    Private Sub Target_Changed(sender As Object, e As EventArgs) Handles TarCpy.CheckedChanged, TarRen.CheckedChanged
        ' The folder controls matter only for copying, because renaming keeps each file in its own
        ' folder.
        FolNam.Enabled = TarCpy.Checked
        FolSel.Enabled = TarCpy.Checked
    End Sub
#End Region

    ''' <summary>
    ''' Compares full paths, after ".." is resolved, against the base with a single trailing
    ''' backslash added. For example, base "C:\Out" and file "C:\Out\..\x.dwg" resolve to "C:\Out\"
    ''' and "C:\x.dwg", which gives False. The added backslash stops "C:\Outer\a.dwg" from matching
    ''' "C:\Out". The comparison ignores case.
    ''' </summary>
    Private Shared Function IsInsideFolder(BasDir As String, FilPth As String) As Boolean
        Dim BasFul As String = IO.Path.GetFullPath(BasDir).TrimEnd("\"c) & "\"
        Dim FilFul As String = IO.Path.GetFullPath(FilPth)
        Return FilFul.StartsWith(BasFul, StringComparison.OrdinalIgnoreCase)
    End Function

End Class
