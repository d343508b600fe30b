' Searches a list of drawing files for one or more comma-separated words without opening them in
' the editor, and lists the drawings that match. Files enter a grid through file and folder
' dialogs, a text list or drag and drop, all passed through Add2Grid so only unique .dwg paths
' remain. StartStop runs DoProcess, which reads each file into a side database, walks the entity
' and table sources chosen by checkboxes, and hands each candidate string to SearchCheckWord.
' SearchCheckWord marks words in the shared SearchWords array and raises SearchFound, which
' DoProcess polls to stop scanning a drawing early. Checkbox choices are restored from the
' registry on load and written back on close, and the PrcAct flag lets a Stop click, received
' during DoEvents, halt the run.
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.ApplicationServices

Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.PlottingServices

Imports System.Drawing
Imports System.IO
Imports System.Collections.Generic

Imports DotNetSupp.GenSystem
Imports DotNetSupp.GenRegistry
Imports DotNetSupp.GenForms
Imports DotNetSupp.GenStrings

Imports System.Reflection
Imports dwg = DotNetSupp.DwgUtilities

Imports sup = ZalvaVio.SupExtEditor
Imports sup2 = ZalvaVio.AppSupport

Public Class DwgSearch

    ''' <summary>
    ''' Path of the drawing being processed, set per grid row in DoProcess and added to the result
    ''' list when that drawing matches.
    ''' </summary>
    Dim DwgFil As String = ""
    Private IsInit As Boolean = True  'class is loading
    ''' <summary>
    ''' True only while a search run is active; cleared by a Stop click or when DoProcess returns,
    ''' and checked by DoProcess to end the run early.
    ''' </summary>
    Private PrcAct As Boolean = False 'processing active
    ''' <summary>
    ''' Rebuilt from the search box for every drawing, so found flags never carry from one file to
    ''' the next; within a drawing they accumulate across every string checked, which lets an
    ''' all-words search succeed when the words sit in different objects.
    ''' </summary>
    Private SearchWords() As SrcRec 'string array to track found search words
    ''' <summary>
    ''' Set only by SearchCheckWord and reset at the start of each drawing; DoProcess tests it
    ''' before each source so the remaining sources of a matched drawing are skipped.
    ''' </summary>
    Private SearchFound As Boolean 'single found flag
    ''' <summary>
    ''' One entry per search word: its trimmed text and whether it has matched anything in the
    ''' current drawing.
    ''' </summary>
    Private Structure SrcRec
        Public Str As String 'word
        Public Fnd As Boolean 'found flag
    End Structure

    ''' <summary>
    ''' Key used both for the help lookup and for every registry value this form saves and loads.
    ''' </summary>
    Private ObjKey As String = "DwgSrcFil"

    Private Sub AddClear_Click(sender As Object, e As EventArgs) Handles AddClr.Click
        ' Empties the file grid only; paths already in the result list stay.
        PrcGrd.Rows.Clear()
        DoEvents()
    End Sub

    Private Sub AddFiles_Click(sender As Object, e As EventArgs) Handles AddFil.Click

        ' Each chosen path goes through Add2Grid, so duplicates and non-.dwg names are dropped
        ' before the grid is sorted.
        Using opn As New OpenFileDialog
            opn.Filter = "CAD Drawing Files (*.dwg)|*.dwg"
            opn.Title = "Select Drawing Files"
            opn.Multiselect = True
            If opn.ShowDialog = DialogResult.OK Then
                For Each FilNam As String In opn.FileNames
                    Add2Grid(FilNam)
                Next
                ' Sorting on the path column keeps the grid in path order however rows were added;
                ' clearing the current cell then leaves no row highlighted.
                PrcGrd.Sort(PrcGrd.Columns(0), ComponentModel.ListSortDirection.Ascending)
                PrcGrd.CurrentCell = Nothing
            End If
        End Using

    End Sub

    Private Sub AddFolder_Click(sender As Object, e As EventArgs) Handles AddFol.Click

        Dim fbd As New FolderBrowserDialog
        Dim result As DialogResult
        Dim lstFil() As String = Nothing

        fbd.Description = "Select Folder to Scan"
        fbd.ShowNewFolderButton = False
        result = fbd.ShowDialog()

        If (result = Windows.Forms.DialogResult.OK) Then

            Dim FolDir As String = fbd.SelectedPath
            'get file names without subfolders
            If (IncSub.Checked = False) Then
                lstFil = Directory.GetFiles(FolDir, "*.dwg", SearchOption.TopDirectoryOnly)
            Else
                'get file names with subfolders
                Me.Cursor = Cursors.WaitCursor
                ' The wait cursor only appears if the message queue is pumped before the directory
                ' walk, which can take a while on large trees.
                DoEvents()
                Dim TmpInf As New IO.DirectoryInfo(FolDir)
                'accepted directory attributes
                '0x10 Directory
                '0x11 Directory + ReadOnly
                '0x30 Directory + Archive
                '0x2010 Directory + NotContentIndexed
                '0x2012 Directory + Hidden + NotContentIndexed
                '0x2030 Directory + Archive + NotContentIndexed
                Dim DirAtb As New List(Of Integer)(New Integer() {16, 17, 48, 8208, 8210, 8240})
                Dim DirSub As IO.DirectoryInfo
                Dim SubInf() As IO.DirectoryInfo = TmpInf.GetDirectories
                For Each DirSub In SubInf
                    ' Attributes is compared as one whole value against the list, so a subfolder
                    ' must carry exactly one of those combinations; any extra flag excludes that
                    ' folder and everything under it. Folders below an accepted one are then taken
                    ' in full by AllDirectories, whatever their own attributes.
                    If DirAtb.Contains(DirSub.Attributes) Then
                        Dim DirFil() As String = Directory.GetFiles(DirSub.FullName, "*.dwg", SearchOption.AllDirectories)
                        Dim DirLst As New List(Of String)
                        ' Each accepted subfolder's files are appended by copying the running
                        ' array into a new list and back, so lstFil holds every path gathered so
                        ' far.
                        If lstFil IsNot Nothing Then DirLst.AddRange(lstFil)
                        DirLst.AddRange(DirFil)
                        lstFil = DirLst.ToArray
                    End If
                Next
                Me.Cursor = Cursors.Default
                DoEvents()
            End If
            'scan files
            If lstFil IsNot Nothing Then
                ' Add2Grid drops paths already listed, so scanning the same folder twice adds
                ' nothing new.
                For Each sFil As String In lstFil
                    Add2Grid(sFil)
                Next
            End If
            PrcGrd.Sort(PrcGrd.Columns(0), ComponentModel.ListSortDirection.Ascending)
            PrcGrd.CurrentCell = Nothing
        End If

    End Sub

    Private Sub AddList_Click(sender As Object, e As EventArgs) Handles AddLst.Click

        'Open the Data File (txt)
        Dim opn As New OpenFileDialog
        opn.Title = "Select Data Source"
        opn.Filter = "File Name List (*.txt)|*.txt|All files (*.*)|*.*"
        opn.RestoreDirectory = True
        If opn.ShowDialog = DialogResult.OK Then
            Try
                Me.Cursor = Cursors.WaitCursor
                ' Layout is suspended while many rows may be added; Finally resumes it and sorts,
                ' so rows read before an error stay in the grid, sorted.
                PrcGrd.SuspendLayout()
                Using reader As New IO.StreamReader(opn.FileName)
                    ' Peek returns -1 at the end of the stream, ending the loop; lines failing
                    ' IsValid are skipped and non-.dwg paths are then rejected by Add2Grid.
                    Do While reader.Peek >= 0
                        Dim rdLn As String = reader.ReadLine
                        If IsValid(rdLn) Then Add2Grid(rdLn)
                    Loop
                    reader.Close()
                End Using
            Catch
                MsgBox("Error Reading File!", MsgBoxStyle.Exclamation)
            Finally
                PrcGrd.Sort(PrcGrd.Columns(0), ComponentModel.ListSortDirection.Ascending)
                PrcGrd.ResumeLayout()
                Me.Cursor = Cursors.Default
                DoEvents()
            End Try
            PrcGrd.CurrentCell = Nothing
        End If

    End Sub

    Private Sub Cancel_Click(sender As Object, e As EventArgs) Handles Cancel.Click

        ' With OpnExi checked, each selected result path is added to sup2.OpnCol before the form
        ' closes; with no results or the box cleared the form simply closes.
        If SrcRes.Items.Count > 0 Then
            If OpnExi.Checked Then
                For i As Integer = 0 To SrcRes.Items.Count - 1
                    If SrcRes.GetSelected(i) Then
                        sup2.OpnCol.Add(CType(SrcRes.Items(i), String))
                    End If
                Next
            End If
        End If
        Close()

    End Sub

    ''' <summary>
    ''' Runs the search over every grid row in order, writing a status text into column 1 of each
    ''' row and adding matching paths to SrcRes. DoEvents at each row lets a Stop click clear
    ''' PrcAct; the loop checks that flag before each row, again before opening the file, and once
    ''' more after the entity walk.
    ''' </summary>
    Private Sub DoProcess()

        Dim ErrSta As String

        If PrcGrd.Rows.Count > 0 Then
            Me.Cursor = Cursors.WaitCursor
            DoEvents()
            'set progress control
            sup.ProgressInit(sup.ActEdt, "Searching:", PrcGrd.Rows.Count)

            'process list
            For p As Integer = 0 To PrcGrd.Rows.Count - 1
                ' Status is reset per row; an empty status left at the end means the drawing was
                ' read but did not match.
                ErrSta = ""

                If PrcAct = False Then Exit For

                ' Selecting and scrolling to the row keeps the file in progress visible.
                PrcGrd.Rows(p).Selected = True
                PrcGrd.FirstDisplayedScrollingRowIndex = p
                DoEvents()

                'check for viable input drawing file
                DwgFil = CType(PrcGrd.Rows(p).Cells(0).Value, String)
                ' Checks run in order and only the first failure is reported: a missing file, a
                ' lock file beside it (the same path with the extension changed, so C:\a\plan.dwg
                ' is tested as C:\a\plan.dwl), the read-only attribute, and a file version above
                ' the running editor's as given by the sup calls. The read-only test masks the
                ' attribute bits, so a file that is also Archive still counts.
                If File.Exists(DwgFil) = False Then
                    ErrSta = "Skipped, Drawing File Missing!"
                ElseIf File.Exists(Path.ChangeExtension(DwgFil, "dwl")) Then
                    ErrSta = "Skipped, Drawing Lock Found!"
                ElseIf (File.GetAttributes(DwgFil) And FileAttributes.ReadOnly) = FileAttributes.ReadOnly Then
                    ErrSta = "Skipped, Drawing is Read Only!"
                ElseIf sup.DwgVersInt(DwgFil) > sup.VersionNum(sup.ActEdt) Then
                    ErrSta = "Skipped, Drawing Version Higher!"
                End If

                Dim TmpLen As Long = If(File.Exists(DwgFil), FileLen(DwgFil), 0)
                Dim TmpProLen As Long = TmpLen

                'process drawing
                If ErrSta.Length = 0 Then
                    If PrcAct = False Then Exit For
                    TopFrm.Text = "Processing (" & DwgFil & ")"
                    ' Any exception while reading or while searching lands in the Catch below and
                    ' marks the row as unreadable, so that row never shows a found status.
                    Try
                    ' The drawing is read into a separate database that builds no default content
                    ' and is not tied to an open document; the ReadWrite share lets files open
                    ' elsewhere still be read, and the Using blocks dispose transaction and
                    ' database even when the loop is left early.
                    Using db As New Database(False, False)
                        db.ReadDwgFile(DwgFil, IO.FileShare.ReadWrite, False, Nothing)
                        Using tr As Transaction = db.TransactionManager.StartTransaction

                            'initialize search string magement (list of words separated by commas)
                            SearchFound = False 'initialize single found flag
                            ' Words are split on commas and trimmed, so "Steel , beam" yields
                            ' "Steel" and "beam"; two adjacent commas give an empty word, which
                            ' SearchCheckWord handles per match mode.
                            Dim SrcAry() As Object = SrcStr.Text.Split(",")
                            ' ReDim to the upper bound gives one slot per word, and each found
                            ' flag is cleared for this drawing.
                            ReDim SearchWords(UBound(SrcAry))
                            For FndInx As Short = 0 To UBound(SrcAry)
                                SearchWords(FndInx).Str = SrcAry(FndInx).ToString.Trim
                                SearchWords(FndInx).Fnd = False 'initialize word found flag
                            Next

                            ' First pass over block table records: model and paper space have
                            ' their entities searched, records whose names start with "*D" only
                            ' have their MText checked, and entities of other block definitions
                            ' are not walked here, their content being reached only through
                            ' attribute values on references.
                            Dim btb As BlockTable = CType(tr.GetObject(db.BlockTableId, OpenMode.ForRead), BlockTable)  'BLOCK TABLE
                            For Each bid As ObjectId In btb

                                If SearchFound Then Exit For
                                ' Once a match is found no further block records are opened.
                                Dim BlkTabRec As BlockTableRecord = tr.GetObject(bid, OpenMode.ForRead)
                                '*D searches next level (dimension detected)
                                Dim IncLev As Boolean = False
                                ' Names are upper-cased before the prefix test, so "*Model_Space"
                                ' and each numbered paper space record such as "*Paper_Space0"
                                ' qualify.
                                If BlkTabRec.Name.ToUpper.StartsWith("*MODEL") Then
                                    IncLev = True
                                ElseIf BlkTabRec.Name.ToUpper.StartsWith("*PAPER") Then
                                    IncLev = True
                                ElseIf BlkTabRec.Name.ToUpper.StartsWith("*D") Then
                                    If SrcDim.Checked Then 'check dimension text overrides
                                        ' This inner loop has no early exit, so every MText in the
                                        ' record is checked even after SearchFound is set.
                                        For Each eid As ObjectId In BlkTabRec
                                            Dim obj As Entity = CType(tr.GetObject(eid, OpenMode.ForRead), Entity)
                                            If obj.GetType.Name = "MText" Then
                                                Dim mxm As MText = CType(obj, MText)
                                                Dim txt As String = mxm.Contents 'Mtext starts with "\A1;" if called by dimension
                                                ' Strips the four-character "\A1;" prefix:
                                                ' "\A1;12.50" becomes "12.50" through Mid from
                                                ' position 5 for Len minus 4 characters. Other
                                                ' formatting codes in Contents stay in the text.
                                                If txt.StartsWith("\A1;") Then txt = Mid(txt, 5, Len(txt) - 4)
                                                SearchCheckWord(txt)
                                            End If
                                        Next
                                    End If
                                End If

                                If IncLev Then 'process block content

                                    For Each eid As ObjectId In BlkTabRec  'ENTITIES
                                        If SearchFound Then Exit For
                                        'process entity type filter option checkbox
                                        Dim obj As Entity = CType(tr.GetObject(eid, OpenMode.ForRead), Entity)
                                        ' Types are matched by exact runtime class name, so an
                                        ' entity whose class has another name falls through every
                                        ' branch below.
                                        Dim objtyp As String = obj.GetType.Name
                                        If objtyp = "BlockReference" Then
                                            Dim bpr As BlockReference = CType(obj, BlockReference)
                                            'search attributes (only if specifically called as objects are linked by block
                                            If SrcAtt.Checked Then
                                                If bpr.AttributeCollection.Count > 0 Then 'it is common for most blocks to contain no attributes
                                                    Dim attids As AttributeCollection = bpr.AttributeCollection
                                                    'iterate attribute collection
                                                    For Each attid As ObjectId In attids
                                                        ' Attribute references are opened through their
                                                        ' ObjectId rather than through tr.
                                                        Dim atr As AttributeReference = CType(attid.GetObject(OpenMode.ForRead), AttributeReference)
                                                        SearchCheckWord(atr.TextString)
                                                        If SearchFound Then Exit For
                                                    Next
                                                    ' Leaves the entity loop as well once an attribute
                                                    ' has matched.
                                                    If SearchFound Then Exit For
                                                End If
                                            End If

                                            'element by link
                                        ElseIf objtyp = "FeatureControlFrame" Then
                                            If SrcTol.Checked Then
                                                Dim tol As FeatureControlFrame = CType(obj, FeatureControlFrame)
                                                SearchCheckWord(tol.Text)
                                            End If

                                            'image command
                                        ElseIf objtyp = "RasterImage" Then
                                            If SrcImg.Checked Then
                                                Dim ris As RasterImage = CType(obj, RasterImage)
                                                ' The image's definition object holds its source
                                                ' file path, so this searches the image path rather
                                                ' than any displayed text.
                                                Dim rid As RasterImageDef = CType(tr.GetObject(ris.ImageDefId, OpenMode.ForRead), RasterImageDef)
                                                SearchCheckWord(rid.SourceFileName)
                                            End If

                                            'element by link (creates mtext)
                                        ElseIf objtyp = "Leader" Then
                                            If SrcLea.Checked Then
                                            Dim ldr As Leader = CType(obj, Leader)
                                            Try
                                                ' A failure to open or cast the annotation, as with
                                                ' a leader that has none, is swallowed and the
                                                ' leader is skipped.
                                                Dim txtmxm As MText = CType(tr.GetObject(ldr.Annotation, OpenMode.ForRead), MText)
                                                SearchCheckWord(txtmxm.Text)
                                            Catch ex As Exception ' ldr.Annotation blank

                                            End Try
                                            End If

                                        ElseIf objtyp = "MLeader" Then
                                            If SrcMle.Checked Then
                                                Dim mld As MLeader = CType(obj, MLeader)
                                                ' Block-content multileaders are searched by walking
                                                ' the attribute definitions in their block and
                                                ' asking the multileader for its attribute value for
                                                ' each one; MText-content ones search the plain
                                                ' text, and other content types are ignored.
                                                If mld.ContentType = ContentType.BlockContent Then
                                                    Dim mlbid As ObjectId = mld.BlockContentId
                                                    Dim blkrec As BlockTableRecord = CType(mlbid.GetObject(OpenMode.ForRead), BlockTableRecord)
                                                    If blkrec.HasAttributeDefinitions Then
                                                        For Each ocid As ObjectId In blkrec
                                                            Dim ocsub As Entity = CType(ocid.GetObject(OpenMode.ForRead), Entity)
                                                            If TypeOf (ocsub) Is AttributeDefinition Then
                                                                Dim ocd As AttributeDefinition = CType(ocsub, AttributeDefinition)
                                                                ' The attribute reference returned for each
                                                                ' definition is disposed by Using once its text is
                                                                ' checked.
                                                                Using ocr As AttributeReference = mld.GetBlockAttribute(ocid)
                                                                    SearchCheckWord(ocr.TextString)
                                                                    If SearchFound Then Exit For
                                                                End Using
                                                            End If
                                                        Next
                                                    End If
                                                ElseIf mld.ContentType = ContentType.MTextContent Then
                                                    Dim txtl As MText = mld.MText
                                                    SearchCheckWord(txtl.Text)
                                                End If
                                            End If

                                            'direct mtext command
                                        ElseIf objtyp = "MText" Then
                                            If SrcMtx.Checked Then
                                                Dim txtm As MText = CType(obj, MText)
                                                ' MText.Text is the text without formatting codes,
                                                ' unlike the Contents read for dimension text.
                                                SearchCheckWord(txtm.Text)
                                            End If

                                        ElseIf objtyp = "Table" Then 'test tables
                                            If SrcTbl.Checked Then
                                                Dim tbl = CType(obj, Table)
                                                ' Every cell is read with MText formatting ignored;
                                                ' the first two Exit For statements climb out of the
                                                ' column and row loops, and the third leaves the
                                                ' entity loop.
                                                For rl As Long = 0 To tbl.Rows.Count - 1
                                                    For cl As Long = 0 To tbl.Columns.Count - 1
                                                        SearchCheckWord(tbl.Cells(rl, cl).GetTextString(FormatOption.IgnoreMtextFormat))
                                                        If SearchFound Then Exit For
                                                    Next
                                                    If SearchFound Then Exit For
                                                Next
                                                If SearchFound Then Exit For
                                            End If

                                        ElseIf objtyp = "DBText" Then  'direct text string could be either DBText or DBMText (single line all attribute definitions are DBText
                                            If SrcTxt.Checked Then
                                                Dim txtr As DBText = CType(obj, DBText)
                                                SearchCheckWord(txtr.TextString)
                                            End If
                                        End If
                                    Next
                                End If
                            Next

                            ' This Exit For leaves the loop over grid rows, so a Stop click here
                            ' skips the table sources and this row's status and progress step are
                            ' not written.
                            If PrcAct = False Then Exit For

                            'test for app and other table names
                            'search application name
                            If SearchFound = False Then
                                If SrcApp.Checked Then
                                    Using atb As RegAppTable = CType(db.RegAppTableId.GetObject(OpenMode.ForRead, False, True), RegAppTable)
                                        For Each aid As ObjectId In atb
                                            Using arc As RegAppTableRecord = CType(aid.GetObject(OpenMode.ForRead, False, True), RegAppTableRecord)
                                                SearchCheckWord(arc.Name)
                                                If SearchFound Then Exit For
                                            End Using
                                        Next
                                    End Using
                                End If
                            End If

                            'search blocks
                            If SearchFound = False Then
                                ' The whole block table is walked here, so model space, paper
                                ' space and anonymous records are tested by name too.
                                If SrcBlk.Checked Then
                                    Using bkt As BlockTable = CType(db.BlockTableId.GetObject(OpenMode.ForRead, False, True), BlockTable)
                                        For Each tbb As ObjectId In bkt
                                            Using blk As BlockTableRecord = CType(tbb.GetObject(OpenMode.ForRead, False, True), BlockTableRecord)
                                                SearchCheckWord(blk.Name)
                                                If SearchFound Then Exit For
                                            End Using
                                        Next
                                    End Using
                                End If
                            End If

                            'search dimension styles
                            If SearchFound = False Then
                                If SrcDst.Checked Then
                                    Using dtb As DimStyleTable = CType(db.DimStyleTableId.GetObject(OpenMode.ForRead, False, True), DimStyleTable)
                                        For Each tdd As ObjectId In dtb
                                            Using ddr As DimStyleTableRecord = CType(tdd.GetObject(OpenMode.ForRead, False, True), DimStyleTableRecord)
                                                SearchCheckWord(ddr.Name)
                                                If SearchFound Then Exit For
                                            End Using
                                        Next
                                    End Using
                                End If
                            End If

                            'search groups
                            If SearchFound = False Then
                                If SrcGrp.Checked Then
                                    ' Groups live in a dictionary rather than a symbol table, so
                                    ' each entry value is cast to an ObjectId and opened through
                                    ' tr.
                                    Using dct As DBDictionary = CType(tr.GetObject(db.GroupDictionaryId, OpenMode.ForRead, False, True), DBDictionary)
                                        For Each de As DictionaryEntry In dct
                                            Using grp As Group = CType(tr.GetObject(CType(de.Value, ObjectId), OpenMode.ForRead, False, True), Group)
                                                SearchCheckWord(grp.Name)
                                                If SearchFound Then Exit For
                                            End Using
                                        Next
                                    End Using
                                End If
                            End If

                            'search layers
                            If SearchFound = False Then
                                If SrcLay.Checked Then
                                    Using ltb As LayerTable = CType(db.LayerTableId.GetObject(OpenMode.ForRead, False, True), LayerTable)
                                        For Each lid As ObjectId In ltb
                                            Using lyr As LayerTableRecord = CType(lid.GetObject(OpenMode.ForRead, False, True), LayerTableRecord)
                                                SearchCheckWord(lyr.Name)
                                                If SearchFound Then Exit For
                                            End Using
                                        Next
                                    End Using
                                End If
                            End If

                            'search layouts
                            If SearchFound = False Then
                                If SrcLyo.Checked Then
                                    ' Layout names come from the Layout object linked to each
                                    ' record flagged IsLayout, not from the block record name.
                                    Using ltb As BlockTable = CType(db.BlockTableId.GetObject(OpenMode.ForRead, False, True), BlockTable)
                                        For Each tbb As ObjectId In ltb
                                            Using blk As BlockTableRecord = CType(tbb.GetObject(OpenMode.ForRead, False, True), BlockTableRecord)
                                                If blk.IsLayout Then
                                                    Using lto As Layout = CType(tr.GetObject(blk.LayoutId, OpenMode.ForRead, False, True), Layout)
                                                        SearchCheckWord(lto.LayoutName)
                                                        If SearchFound Then Exit For
                                                    End Using
                                                End If
                                            End Using
                                        Next
                                    End Using
                                End If
                            End If

                            'search linetype styles
                            If SearchFound = False Then
                                If SrcLtp.Checked Then
                                    Using ltb As LinetypeTable = CType(db.LinetypeTableId.GetObject(OpenMode.ForRead, False, True), LinetypeTable)
                                        For Each lid As ObjectId In ltb
                                            Using lyp As LinetypeTableRecord = CType(lid.GetObject(OpenMode.ForRead, False, True), LinetypeTableRecord)
                                                SearchCheckWord(lyp.Name)
                                                If SearchFound Then Exit For
                                            End Using
                                        Next
                                    End Using
                                End If
                            End If

                            'search text styles
                            If SearchFound = False Then
                                If SrcTst.Checked Then
                                    Using ttb As TextStyleTable = CType(db.TextStyleTableId.GetObject(OpenMode.ForRead, False, True), TextStyleTable)
                                        For Each tid As ObjectId In ttb
                                            Using stx As TextStyleTableRecord = CType(tid.GetObject(OpenMode.ForRead, False, True), TextStyleTableRecord)
                                                SearchCheckWord(stx.Name)
                                                If SearchFound Then Exit For
                                            End Using
                                        Next
                                    End Using
                                End If
                            End If

                            'search ucs names
                            If SearchFound = False Then
                                If SrcUcs.Checked Then
                                    Using utb As UcsTable = CType(db.UcsTableId.GetObject(OpenMode.ForRead, False, True), UcsTable)
                                        For Each uid As ObjectId In utb
                                            Using ucs As UcsTableRecord = CType(uid.GetObject(OpenMode.ForRead, False, True), UcsTableRecord)
                                                SearchCheckWord(ucs.Name)
                                                If SearchFound Then Exit For
                                            End Using
                                        Next
                                    End Using
                                End If
                            End If

                            'search views
                            If SearchFound = False Then
                                If SrcVue.Checked Then
                                    Using vtb As ViewTable = CType(db.ViewTableId.GetObject(OpenMode.ForRead, False, True), ViewTable)
                                        For Each vid As ObjectId In vtb
                                            Using vue As ViewTableRecord = CType(vid.GetObject(OpenMode.ForRead, False, True), ViewTableRecord)
                                                SearchCheckWord(vue.Name)
                                                If SearchFound Then Exit For
                                            End Using
                                        Next
                                    End Using
                                End If
                            End If

                            'search viewports
                            If SearchFound = False Then
                                If SrcVpt.Checked Then
                                    Using vtb As ViewportTable = CType(db.ViewportTableId.GetObject(OpenMode.ForRead, False, True), ViewportTable)
                                        For Each vid As ObjectId In vtb
                                            Using vpt As ViewportTableRecord = CType(vid.GetObject(OpenMode.ForRead, False, True), ViewportTableRecord)
                                                SearchCheckWord(vpt.Name)
                                                If SearchFound Then Exit For
                                            End Using
                                        Next
                                    End Using
                                End If
                            End If

                            'search XREFs
                            If SearchFound = False Then
                                If SrcXrf.Checked Then
                                    Using xtb As BlockTable = CType(db.BlockTableId.GetObject(OpenMode.ForRead, False, True), BlockTable)
                                        For Each tbb As ObjectId In xtb
                                            Using blk As BlockTableRecord = CType(tbb.GetObject(OpenMode.ForRead, False, True), BlockTableRecord)
                                                ' For external references the stored path is
                                                ' searched, not the block name.
                                                If blk.IsFromExternalReference Then
                                                    SearchCheckWord(blk.PathName)
                                                    If SearchFound Then Exit For
                                                End If
                                            End Using
                                        Next
                                    End Using
                                End If
                            End If

                            'drawing summary meta data
                            If SearchFound = False Then
                                ' Summary fields are read through a builder over db.SummaryInfo;
                                ' each field is checked only while nothing has matched and its box
                                ' is set.
                                Dim dsi As New DatabaseSummaryInfoBuilder(db.SummaryInfo)
                                If SearchFound = False Then If SrcTit.Checked Then SearchCheckWord(dsi.Title)
                                If SearchFound = False Then If SrcSub.Checked Then SearchCheckWord(dsi.Subject)
                                If SearchFound = False Then If SrcAut.Checked Then SearchCheckWord(dsi.Author)
                                If SearchFound = False Then If SrcKey.Checked Then SearchCheckWord(dsi.Keywords)
                                If SearchFound = False Then If SrcCom.Checked Then SearchCheckWord(dsi.Comments)
                                If SearchFound = False Then If SrcLsb.Checked Then SearchCheckWord(dsi.LastSavedBy)
                                If SearchFound = False Then If SrcRev.Checked Then SearchCheckWord(dsi.RevisionNumber)
                                If SearchFound = False And SrcCus.Checked Then
                                    Dim hsh As IDictionary = dsi.CustomPropertyTable 'hash table of custom properties
                                    For Each entry As DictionaryEntry In hsh
                                        ' Custom properties are tested as "key=value": a property
                                        ' Client holding North gives "Client=North", so a
                                        ' substring word such as "Client=" matches any drawing
                                        ' that has that property.
                                        SearchCheckWord(entry.Key & "=" & entry.Value)
                                        If SearchFound Then Exit For
                                    Next
                                End If
                            End If

                            ' A match records the path in SrcRes and sets the row status; a
                            ' drawing without a match keeps an empty status.
                            If SearchFound Then
                                ErrSta = "Search word(s) found in drawing."
                                SrcRes.Items.Add(DwgFil)
                            End If

                        End Using
                    End Using
                    Catch ex As System.Exception
                        ErrSta = "Skipped, Drawing Could Not Be Read!"
                    End Try
                End If
                ' Status is written and the progress bumped once per processed row; rows stopped
                ' by a check show their skip reason here.
                PrcGrd.Rows(p).Cells(1).Value = ErrSta
                sup.ProgressBump(sup.ActEdt)
            Next p
            Me.Cursor = Cursors.Default
            DoEvents()
            sup.ProgressStop(sup.ActEdt)
        Else
            MsgBox("Nothing to Do!", MsgBoxStyle.Exclamation, Text)
        End If

    End Sub

    ''' <summary>
    ''' Adds a path to column 0 only if its extension is .dwg in any letter case and no existing row
    ''' holds the same path ignoring case, so "C:\A.DWG" is rejected when "c:\a.dwg" is listed. The
    ''' duplicate test scans every row, so cost grows with the grid size.
    ''' </summary>
    Private Sub Add2Grid(AddNam As String)

        Dim EleExt As String = Path.GetExtension(AddNam)
        If EleExt.ToUpper <> ".DWG" Then Exit Sub
        Dim AppAdd As Boolean = True
        'test if element already in list
        If PrcGrd.Rows.Count > 0 Then
            For EleInx As Integer = 0 To PrcGrd.Rows.Count - 1
                If UCase(AddNam) = UCase(PrcGrd.Rows(EleInx).Cells(0).Value) Then
                    AppAdd = False
                    Exit For
                End If
            Next
        End If
        If AppAdd = True Then PrcGrd.Rows.Add(AddNam)

    End Sub

    Private Sub Help_Click(sender As Object, e As EventArgs) Handles Help.Click

        sup.ShowHelp(sup.ActEdt, ObjKey)

    End Sub

    Private Sub MainForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        ' Each checkbox state is saved under its control name; MainForm_Load reads the same names
        ' back, so a key renamed here must be renamed there or the saved state is lost.
        RegPutValue("ZalvaVio", ObjKey, "SrcTxt", SrcTxt.Checked)
        RegPutValue("ZalvaVio", ObjKey, "SrcMtx", SrcMtx.Checked)
        RegPutValue("ZalvaVio", ObjKey, "SrcAtt", SrcAtt.Checked)
        RegPutValue("ZalvaVio", ObjKey, "SrcDim", SrcDim.Checked)
        RegPutValue("ZalvaVio", ObjKey, "SrcLea", SrcLea.Checked)
        RegPutValue("ZalvaVio", ObjKey, "SrcTol", SrcTol.Checked)
        RegPutValue("ZalvaVio", ObjKey, "SrcImg", SrcImg.Checked)
        RegPutValue("ZalvaVio", ObjKey, "SrcTbl", SrcTbl.Checked)
        RegPutValue("ZalvaVio", ObjKey, "SrcApp", SrcApp.Checked)
        RegPutValue("ZalvaVio", ObjKey, "SrcBlk", SrcBlk.Checked)
        RegPutValue("ZalvaVio", ObjKey, "SrcDst", SrcDst.Checked)
        RegPutValue("ZalvaVio", ObjKey, "SrcGrp", SrcGrp.Checked)
        RegPutValue("ZalvaVio", ObjKey, "SrcLay", SrcLay.Checked)
        RegPutValue("ZalvaVio", ObjKey, "SrcLyo", SrcLyo.Checked)
        RegPutValue("ZalvaVio", ObjKey, "SrcLtp", SrcLtp.Checked)
        RegPutValue("ZalvaVio", ObjKey, "SrcTst", SrcTst.Checked)
        RegPutValue("ZalvaVio", ObjKey, "SrcUcs", SrcUcs.Checked)
        RegPutValue("ZalvaVio", ObjKey, "SrcVue", SrcVue.Checked)
        RegPutValue("ZalvaVio", ObjKey, "SrcVpt", SrcVpt.Checked)
        RegPutValue("ZalvaVio", ObjKey, "SrcXrf", SrcXrf.Checked)
        RegPutValue("ZalvaVio", ObjKey, "SrcTit", SrcTit.Checked)
        RegPutValue("ZalvaVio", ObjKey, "SrcSub", SrcSub.Checked)
        RegPutValue("ZalvaVio", ObjKey, "SrcAut", SrcAut.Checked)
        RegPutValue("ZalvaVio", ObjKey, "SrcKey", SrcKey.Checked)
        RegPutValue("ZalvaVio", ObjKey, "SrcCom", SrcCom.Checked)
        RegPutValue("ZalvaVio", ObjKey, "SrcLsb", SrcLsb.Checked)
        RegPutValue("ZalvaVio", ObjKey, "SrcRev", SrcRev.Checked)
        RegPutValue("ZalvaVio", ObjKey, "SrcCus", SrcCus.Checked)

    End Sub

    Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        'set dark theme if appropriate
        If sup.DarkTheme(sup.ActEdt) Then SetDark(Me, sup2.AppUseBlu)

        'object keywords
        SrcTxt.Checked = CType(RegGetValue("ZalvaVio", ObjKey, "SrcTxt", True), Boolean)
        ' Defaults apply when no value is stored: only text, MText and attribute searching start
        ' enabled.
        SrcMtx.Checked = CType(RegGetValue("ZalvaVio", ObjKey, "SrcMtx", True), Boolean)
        SrcAtt.Checked = CType(RegGetValue("ZalvaVio", ObjKey, "SrcAtt", True), Boolean)
        SrcDim.Checked = CType(RegGetValue("ZalvaVio", ObjKey, "SrcDim", False), Boolean)
        SrcLea.Checked = CType(RegGetValue("ZalvaVio", ObjKey, "SrcLea", False), Boolean)
        SrcTol.Checked = CType(RegGetValue("ZalvaVio", ObjKey, "SrcTol", False), Boolean)
        SrcImg.Checked = CType(RegGetValue("ZalvaVio", ObjKey, "SrcImg", False), Boolean)
        SrcTbl.Checked = CType(RegGetValue("ZalvaVio", ObjKey, "SrcTbl", False), Boolean)

        'table keywords
        SrcApp.Checked = CType(RegGetValue("ZalvaVio", ObjKey, "SrcApp", False), Boolean)
        SrcBlk.Checked = CType(RegGetValue("ZalvaVio", ObjKey, "SrcBlk", False), Boolean)
        SrcDst.Checked = CType(RegGetValue("ZalvaVio", ObjKey, "SrcDst", False), Boolean)
        SrcGrp.Checked = CType(RegGetValue("ZalvaVio", ObjKey, "SrcGrp", False), Boolean)
        SrcLay.Checked = CType(RegGetValue("ZalvaVio", ObjKey, "SrcLay", False), Boolean)
        SrcLyo.Checked = CType(RegGetValue("ZalvaVio", ObjKey, "SrcLyo", False), Boolean)
        SrcLtp.Checked = CType(RegGetValue("ZalvaVio", ObjKey, "SrcLtp", False), Boolean)
        SrcTst.Checked = CType(RegGetValue("ZalvaVio", ObjKey, "SrcTst", False), Boolean)
        SrcUcs.Checked = CType(RegGetValue("ZalvaVio", ObjKey, "SrcUcs", False), Boolean)
        SrcVue.Checked = CType(RegGetValue("ZalvaVio", ObjKey, "SrcVue", False), Boolean)
        SrcVpt.Checked = CType(RegGetValue("ZalvaVio", ObjKey, "SrcVpt", False), Boolean)
        SrcXrf.Checked = CType(RegGetValue("ZalvaVio", ObjKey, "SrcXrf", False), Boolean)

        'property keywords
        SrcTit.Checked = CType(RegGetValue("ZalvaVio", ObjKey, "SrcTit", False), Boolean)
        SrcSub.Checked = CType(RegGetValue("ZalvaVio", ObjKey, "SrcSub", False), Boolean)
        SrcAut.Checked = CType(RegGetValue("ZalvaVio", ObjKey, "SrcAut", False), Boolean)
        SrcKey.Checked = CType(RegGetValue("ZalvaVio", ObjKey, "SrcKey", False), Boolean)
        SrcCom.Checked = CType(RegGetValue("ZalvaVio", ObjKey, "SrcCom", False), Boolean)
        SrcLsb.Checked = CType(RegGetValue("ZalvaVio", ObjKey, "SrcLsb", False), Boolean)
        SrcRev.Checked = CType(RegGetValue("ZalvaVio", ObjKey, "SrcRev", False), Boolean)
        SrcCus.Checked = CType(RegGetValue("ZalvaVio", ObjKey, "SrcCus", False), Boolean)

        'check bundle to hide logo if not activated
        If Not My.Application.Info.DirectoryPath.Contains(".bundle") Then DotBar.Visible = False

        ' Marks the end of loading, after every checkbox has been restored.
        IsInit = False

    End Sub

    ''' <summary>
    ''' Each dropped path goes through Add2Grid, then columns are resized and the grid resorted by
    ''' path.
    ''' </summary>
    Private Sub PrcLst_DragDrop(sender As Object, e As DragEventArgs)

        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            Dim FilAry() As String = e.Data.GetData(DataFormats.FileDrop)
            For FilInx As Integer = 0 To FilAry.Length - 1
                Add2Grid(FilAry(FilInx))
            Next
            PrcGrd.AutoResizeColumns()
            PrcGrd.Sort(PrcGrd.Columns(0), ComponentModel.ListSortDirection.Ascending)
        End If
    End Sub

    Private Sub PrcLst_DragOver(sender As Object, e As DragEventArgs)

        ' Only file drops set an effect; any other data leaves the effect unset, so the drop is
        ' refused.
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then e.Effect = DragDropEffects.Copy

    End Sub

    Private Sub SaveList_Click(sender As Object, e As EventArgs) Handles SavLst.Click

        Dim fls As New SaveFileDialog
        fls.Title = "Create Data File"
        fls.Filter = "File Name List (*.txt)|*.txt|All files (*.*)|*.*"
        fls.RestoreDirectory = True
        ' Writes one path per line in the current grid order, the same layout AddList_Click reads
        ' back.
        If fls.ShowDialog = DialogResult.OK Then
            Try
                Using writer As New IO.StreamWriter(fls.FileName)
                    For p As Integer = 0 To PrcGrd.Rows.Count - 1
                        writer.WriteLine(PrcGrd.Rows(p).Cells(0).Value)
                    Next
                    writer.Close()
                End Using
            Catch
                MsgBox("Error Creating File!", MsgBoxStyle.Exclamation)
            End Try
        End If

    End Sub

    ''' <summary>
    ''' One button starts and stops: on start it clears old results and sets PrcAct before calling
    ''' DoProcess, which blocks until the run ends; a second click arrives through DoEvents inside
    ''' that run, takes the Else branch and clears PrcAct so DoProcess stops at its next check.
    ''' </summary>
    Private Sub StartStop_Click(sender As Object, e As EventArgs) Handles StartStop.Click

        If PrcAct = False Then
            ' A search box failing IsValid is refused before any results are cleared.
            If IsValid(SrcStr.Text) Then
                SrcRes.Items.Clear()
                StartStop.Text = "Stop"
                PrcAct = True
                DoEvents()
                DoProcess()
                ' Reset after DoProcess returns, whether it ran to the end or was stopped.
                StartStop.Text = "Start"
                PrcAct = False
                DoEvents()
            Else
                MsgBox("No Search String Specified", MsgBoxStyle.Exclamation, Text)
            End If
        Else
            StartStop.Text = "Start"
            TopFrm.Text = "Process Files"
            PrcAct = False
            DoEvents()
        End If

    End Sub

    Private Sub TooDot_Click(sender As Object, e As EventArgs) Handles TooDot.Click

        Process.Start("http://www.alremex.example")

    End Sub

    ''' <summary>
    ''' Tests one candidate string against every search word and updates SearchFound from the
    ''' accumulated found flags. Pattern mode applies Like to the whole string, whole-only mode
    ''' needs exact equality, and otherwise the word must occur as a substring.
    ''' </summary>
    Private Sub SearchCheckWord(ChkStr As String)

        If IsValid(ChkStr) Then
            For SrcInx As Short = 0 To UBound(SearchWords)
                Dim SrcWrd As String = SearchWords(SrcInx).Str
                If MatCas.Checked = False Then
                    ' Case-insensitive matching upper-cases both sides, so "Beam" matches "BEAM";
                    ' pattern mode clears MatCas, so patterns always compare this way.
                    ChkStr = UCase(ChkStr)
                    SrcWrd = UCase(SrcWrd)
                End If
                If PatMat.Checked Then
                    ' Like matches the whole string with wildcards, so "A*" matches "ABC" but not
                    ' "XABC"; "*A*" is needed for a contained match.
                    If ChkStr Like SrcWrd Then SearchWords(SrcInx).Fnd = True
                Else
                    If HolOnl.Checked = False Then
                        ' InStr returns 1 for an empty word, so the length test keeps an empty
                        ' word, from input like "a,,b", from matching in any-word mode, while in
                        ' all-words mode it counts as found and never blocks a match.
                        If InStr(ChkStr, SrcWrd) > 0 AndAlso (SrcWrd.Length > 0 OrElse SrcAll.Checked) Then SearchWords(SrcInx).Fnd = True
                    Else
                        If ChkStr = SrcWrd Then SearchWords(SrcInx).Fnd = True
                    End If
                End If
            Next
            'determine if all search words were found
            Dim AllFnd As Boolean = False
            Dim AnyFnd As Boolean = False
            Dim NonFnd As Boolean = False
            For SrcInx As Integer = 0 To UBound(SearchWords)
                If SearchWords(SrcInx).Fnd Then
                    AnyFnd = True
                Else
                    NonFnd = True
                End If
            Next
            ' Flags persist across calls for the same drawing: searching "pump, valve" with
            ' all-words set and case ignored, a text "pump 3" marks the first word, a later "valve
            ' A" the second, and only then does SearchFound become true. With neither SrcAll nor
            ' SrcAny checked it stays false.
            If NonFnd = False Then AllFnd = True
            If AllFnd And SrcAll.Checked Then
                SearchFound = True
            ElseIf AnyFnd And SrcAny.Checked Then
                SearchFound = True
            End If

        End If

    End Sub

    Private Sub SearchCopy_Click(sender As Object, e As EventArgs) Handles CpyClp.Click

        If SrcRes.Items.Count > 0 Then
            Dim tmp As String = ""
            For Each itm As String In SrcRes.Items
                ' A line break goes before every item except the first, giving one path per line
                ' on the clipboard.
                tmp &= IIf(IsValid(tmp), vbCrLf, "")
                tmp &= itm
            Next
            Clipboard.SetText(tmp)
        End If

    End Sub

    Private Sub SearchDetails_Click(sender As Object, e As EventArgs) Handles ShoDet.Click

        ' The list's Text holds the selected item when exactly one is selected, and that path is
        ' handed to the details dialog.
        If SrcRes.SelectedItems.Count = 1 Then
            Dim AcdDwg As New AcdDwgDetails
            AcdDwg.SetDrawing(SrcRes.Text)
            AcdDwg.ShowDialog()
        Else
            MsgBox("Multiple Files Selected", MsgBoxStyle.Exclamation, "ZalvaVio Search")
        End If

    End Sub

    ''' <summary>
    ''' In pattern mode whole-only and case matching are cleared and disabled; SearchCheckWord
    ''' ignores HolOnl there, and the cleared MatCas makes patterns compare upper-cased. Leaving
    ''' pattern mode re-enables both without restoring earlier checks.
    ''' </summary>
    Private Sub SearchPatternMatch_CheckedChanged(sender As Object, e As EventArgs)

        If PatMat.Checked Then
            HolOnl.Checked = False
            HolOnl.Enabled = False
            MatCas.Checked = False
            MatCas.Enabled = False
        Else
            HolOnl.Enabled = True
            MatCas.Enabled = True
        End If

    End Sub

End Class
