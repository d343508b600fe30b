' A Windows Forms dialog builds a list of drawing files and scans each one for comma-separated
' search words through the Teigha database API, listing every drawing that matches. Files reach
' the grid PrcGrd through the file, folder, list-file and drag-drop handlers, which all pass each
' path through Add2Grid so that only unique .dwg paths are kept. StartStop_Click sets the shared
' PrcAct flag and calls DoProcess, which reads each drawing into memory, rebuilds SearchWords, and
' feeds every enabled text source to SearchCheckWord until SearchFound becomes true.
' SearchCheckWord keeps per-word hits for the whole drawing, so an all-words match can come from
' different entities. The choice of sources to search is restored on Load and saved on closing
' under the registry key held in ObjKey.
Imports System.Collections.Generic
Imports System.Data
Imports System.Linq
Imports System.Windows.Forms
Imports System.IO

Imports DotNetSupp
Imports DotNetSupp.GenForms
Imports DotNetSupp.GenStrings
Imports DotNetSupp.GenRegistry

Imports Teigha.Runtime
Imports Teigha.Colors
Imports Teigha.DatabaseServices
Imports Teigha.Geometry

Public Class DwgSearch

    ''' <summary>
    ''' Holds one search word and whether it has matched anywhere in the current drawing; Fnd only
    ''' goes from False to True during a file and is reset when DoProcess rebuilds the array for the
    ''' next file.
    ''' </summary>
    Private Structure SrcRec
        Dim Str As String
        Dim Fnd As Boolean
    End Structure
    ''' <summary>
    ''' Path of the drawing being processed; DoProcess sets it from grid column 0 and uses it for
    ''' the skip checks, the window title and the result list.
    ''' </summary>
    Dim DwgFil As String = ""
    ''' <summary>
    ''' Starts True and is cleared as the last step of MainForm_Load, after every check box has been
    ''' restored.
    ''' </summary>
    Dim IsInit As Boolean = True
    ''' <summary>
    ''' True while DoProcess runs. The DoEvents calls let a Stop click clear it, and DoProcess tests
    ''' it between files and before reading a drawing to end the scan early. AddClear_Click also
    ''' refuses to empty the grid while it is set.
    ''' </summary>
    Dim PrcAct As Boolean = False
    ''' <summary>
    ''' One entry per comma-separated piece of the search text, rebuilt for each drawing.
    ''' </summary>
    Dim SearchWords() As SrcRec
    ''' <summary>
    ''' Set True by SearchCheckWord once the any/all rule is met; every scan loop in DoProcess tests
    ''' it so that nothing more in the current drawing is searched.
    ''' </summary>
    Dim SearchFound As Boolean
    ''' <summary>
    ''' Serves both as the registry key for the saved check box states and as the help topic passed
    ''' to ShowHelp.
    ''' </summary>
    Dim ObjKey As String = "DwgSrcFil"

    Private Sub AddClear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AddClr.Click

        ' DoProcess indexes PrcGrd.Rows by position across DoEvents calls, so clearing rows while
        ' a scan runs is refused.
        If PrcAct Then Exit Sub
        PrcGrd.Rows.Clear()
        GenSystem.DoEvents()

    End Sub

    Private Sub AddFiles_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AddFil.Click

        ' Several drawings can be picked at once; each goes through Add2Grid, which drops
        ' duplicates, and the grid is sorted once on the path column afterwards.
        Using FilDlg As New OpenFileDialog
            FilDlg.Filter = "CAD Drawing Files (*.dwg)|*.dwg"
            FilDlg.Title = "Select Drawing Files"
            FilDlg.Multiselect = True
            If FilDlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
                For Each DwgNam As String In FilDlg.FileNames
                    Add2Grid(DwgNam)
                Next DwgNam
                ' Sort direction 0 is ascending; clearing CurrentCell afterwards leaves no row
                ' highlighted.
                PrcGrd.Sort(PrcGrd.Columns(0), 0)
                PrcGrd.CurrentCell = Nothing
            End If
        End Using

    End Sub

    ''' <summary>
    ''' Without IncSub only the chosen folder's own .dwg files are added. With IncSub the top-level
    ''' files come first, then each immediate subfolder whose attribute value exactly equals one of
    ''' the FolAtt entries is searched recursively with AllDirectories. Other immediate subfolders
    ''' are skipped entirely, and folders nested inside an accepted one are not filtered at all.
    ''' </summary>
    Private Sub AddFolder_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AddFol.Click

        Dim FolPth As String
        Dim FolDlg As New FolderBrowserDialog
        Dim FilLst() As String = Nothing
        FolDlg.Description = "Select Folder to Scan"
        FolDlg.ShowNewFolderButton = False
        If FolDlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
            FolPth = FolDlg.SelectedPath
            If Not IncSub.Checked Then
                FilLst = System.IO.Directory.GetFiles(FolPth, "*.dwg", SearchOption.TopDirectoryOnly)
            Else
                Cursor = Cursors.WaitCursor
                GenSystem.DoEvents()
                Dim FolInf As New DirectoryInfo(FolPth)
                FilLst = System.IO.Directory.GetFiles(FolPth, "*.dwg", SearchOption.TopDirectoryOnly)
                ' The whole attribute value is compared as an integer, so a folder qualifies only
                ' when its attribute combination is exactly one of these numbers, not when it
                ' merely contains one of them.
                Dim FolAtt As New List(Of Int32) From {16, 17, 48, 8208, 8210, 8240}
                For Each SubFol As IO.DirectoryInfo In FolInf.GetDirectories
                    If FolAtt.Contains(SubFol.Attributes) Then
                        Dim RawLst As String() = Directory.GetFiles(SubFol.FullName, "*.dwg", System.IO.SearchOption.AllDirectories)
                        Dim FolLst As New List(Of String)
                        ' Appends this subfolder's files to those gathered so far; FilLst is
                        ' rebuilt as a new array for each accepted subfolder.
                        If FilLst IsNot Nothing Then FolLst.AddRange(FilLst)
                        FolLst.AddRange(RawLst)
                        FilLst = FolLst.ToArray
                    End If
                Next SubFol
                Cursor = Cursors.Default
                GenSystem.DoEvents()
            End If
            ' Add2Grid filters to .dwg and removes duplicates, so files already in the grid are
            ' not added twice.
            If FilLst IsNot Nothing Then
                For Each FilNam As String In FilLst
                    Add2Grid(FilNam)
                Next FilNam
            End If
            PrcGrd.Sort(PrcGrd.Columns(0), 0)
            PrcGrd.CurrentCell = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Reads a text file with one drawing path per line; SaveList_Click writes the same format, so
    ''' a saved list can be loaded back. Lines that IsValid rejects are skipped, and Add2Grid drops
    ''' non-.dwg and duplicate paths.
    ''' </summary>
    Private Sub AddList_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AddLst.Click

        Dim OpnDlg As New OpenFileDialog()
        OpnDlg.Title = "Select Data Source"
        OpnDlg.Filter = "File Name List (*.txt)|*.txt|All files (*.*)|*.*"
        OpnDlg.RestoreDirectory = True
        If OpnDlg.ShowDialog() = DialogResult.OK Then
            Try
                Cursor = Cursors.WaitCursor
                ' Layout is suspended for the bulk add. The Finally block resumes it and sorts
                ' even when reading fails part way, so rows read before the error stay in the
                ' grid.
                PrcGrd.SuspendLayout()
                Using TxtDat As StreamReader = New StreamReader(OpnDlg.FileName)
                    While TxtDat.Peek >= 0
                        Dim FilNam As String = TxtDat.ReadLine()
                        If IsValid(FilNam) Then
                            Add2Grid(FilNam)
                        End If
                    End While
                    TxtDat.Close()
                End Using
            Catch
                MsgBox("Error Reading File!", MsgBoxStyle.Exclamation)
            Finally
                PrcGrd.Sort(PrcGrd.Columns(0), 0)
                PrcGrd.ResumeLayout()
                Cursor = Cursors.Default
                GenSystem.DoEvents()
            End Try
            PrcGrd.CurrentCell = Nothing
        End If

    End Sub

    Private Sub Cancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cancel.Click

        ' When OpnExi is checked, each selected result path is added to OpnCol before the form
        ' closes; with nothing selected or the box unchecked, nothing is passed on.
        If SrcRes.Items.Count > 0 Then
            If OpnExi.Checked Then
                For NamIdx As Integer = 0 To SrcRes.Items.Count - 1
                    If SrcRes.GetSelected(NamIdx) Then OpnCol.Add(SrcRes.Items(NamIdx))
                Next NamIdx
            End If
        End If
        Close()

    End Sub

    ''' <summary>
    ''' Runs the scan over the grid rows in order and expects StartStop_Click to have set PrcAct.
    ''' Each file first goes through skip checks, then is read into a standalone Database; the
    ''' enabled entity sources in model and paper space are searched, followed by the enabled symbol
    ''' tables, groups, layouts, external references and summary properties, stopping once
    ''' SearchFound is set. A status string goes into column 1 of the row, and matching paths go
    ''' into SrcRes.
    ''' </summary>
    Private Sub DoProcess()

        Dim DwgTxt As String

        If PrcGrd.Rows.Count > 0 Then
            Cursor = Cursors.WaitCursor
            GenSystem.DoEvents()
            ' Progress is sized to the row count, bumped once for each row that finishes,
            ' including skipped and failed ones, and stopped after the loop even when a Stop ends
            ' it early.
            ProgressInit(ActEdt, "Searching:", PrcGrd.Rows.Count)
            For PrcIdx As Integer = 0 To PrcGrd.Rows.Count - 1 'Handle each file in list
                ' DwgTxt is reset so that an empty value after the checks means the file passed
                ' every skip test; a cleared PrcAct ends the loop before the next row is touched.
                DwgTxt = "" : If Not PrcAct Then Exit For
                ' Selecting and scrolling to the row, then calling DoEvents, shows progress and
                ' lets a pending Stop click run.
                PrcGrd.Rows(PrcIdx).Selected = True : PrcGrd.FirstDisplayedScrollingRowIndex = PrcIdx : GenSystem.DoEvents()
                DwgFil = PrcGrd.Rows(PrcIdx).Cells(0).Value
                ' The checks run in order and only the first one that fails sets the message: a
                ' missing file, a file with the same name and a .dwl extension beside it, a
                ' read-only attribute, or a drawing version above what VersionNum(ActEdt) reports.
                If Not File.Exists(DwgFil) Then
                    DwgTxt = "Skipped, Drawing File Missing!"
                ElseIf File.Exists(Path.ChangeExtension(DwgFil, "dwl")) Then
                    DwgTxt = "Skipped, Drawing Lock Found!"
                ElseIf (System.IO.File.GetAttributes(DwgFil) And System.IO.FileAttributes.ReadOnly) = System.IO.FileAttributes.ReadOnly Then
                    DwgTxt = "Skipped, Drawing is Read Only!"
                ElseIf DwgVersInt(DwgFil) > VersionNum(ActEdt) Then
                    DwgTxt = "Skipped, Drawing Version Higher!"
                End If
                If DwgTxt.Length = 0 Then 'Ready to go!
                    ' PrcAct is checked again because the DoEvents above may have handled a Stop
                    ' click.
                    If Not PrcAct Then Exit For Else TopFrm.Text = "Processing (" & DwgFil & ")"
                    Try
                    ' Database(False, False) creates an empty database with no default drawing and
                    ' no document, and the file is read into it; FileShare.ReadWrite lets the file
                    ' stay open elsewhere while it is read.
                    Using DwgDat As New Database(False, False)
                        DwgDat.ReadDwgFile(DwgFil, IO.FileShare.ReadWrite, False, Nothing)
                        ' Everything is opened ForRead and nothing is committed, so the
                        ' transaction simply ends when it is disposed and the drawing file is
                        ' never written.
                        Using Trx As Transaction = DwgDat.TransactionManager.StartTransaction
                            'Prepare Searching for One or More Words
                            SearchFound = False
                            ' The words are split and trimmed for every drawing, so SearchWords
                            ' starts fresh each time. For "bolt, nut" the pieces are "bolt" and "
                            ' nut", stored as "bolt" and "nut" with Fnd False.
                            Dim SrcWrd() As Object = SrcStr.Text.Split(",")
                            ReDim SearchWords(0 To UBound(SrcWrd))
                            For SrcIdx As Int16 = 0 To UBound(SrcWrd)
                                SearchWords(SrcIdx).Str = SrcWrd(SrcIdx).ToString.Trim : SearchWords(SrcIdx).Fnd = False
                            Next SrcIdx
                            Dim BlkTbl As BlockTable = Trx.GetObject(DwgDat.BlockTableId(), OpenMode.ForRead, False)
                            ' Only records whose names begin with *MODEL or *PAPER are searched
                            ' entity by entity, and every paper-space record fits the *PAPER
                            ' prefix. Records beginning with *D get a separate MText-only pass
                            ' when SrcDim is checked, and all other blocks are skipped here.
                            For Each ObjId As ObjectId In BlkTbl 'Loop Blocks Looking for Text! -----------------------------------------
                                If SearchFound Then Exit For
                                Dim BlkRec As BlockTableRecord = Trx.GetObject(ObjId, OpenMode.ForRead, False)
                                Dim MdlPsp As Boolean = False
                                If BlkRec.Name.ToUpper.StartsWith("*MODEL") Then
                                    MdlPsp = True
                                ElseIf BlkRec.Name.ToUpper.StartsWith("*PAPER") Then
                                    MdlPsp = True
                                ElseIf BlkRec.Name.ToUpper.StartsWith("*D") Then 'Anonymous Dimension Block
                                    If SrcDim.Checked Then
                                        For Each OnObj As ObjectId In BlkRec
                                            Dim OnEnt As Entity = Trx.GetObject(OnObj, OpenMode.ForRead, False)
                                            ' Types are matched by their exact runtime name, so an
                                            ' entity of a derived type does not take this path;
                                            ' the same holds for the Select Case below.
                                            If OnEnt.GetType().Name = "MText" Then
                                                Dim DimTxt As String = CType(OnEnt, MText).Contents
                                                ' Mid from position 5 with length Len-4 keeps the
                                                ' text after the four-character \A1; prefix, so
                                                ' "\A1;25.4" becomes "25.4".
                                                If DimTxt.StartsWith("\A1;") Then DimTxt = Mid(DimTxt, 5, Len(DimTxt) - 4)
                                                SearchCheckWord(DimTxt)
                                            End If
                                        Next OnObj
                                    End If
                                End If
                                If MdlPsp Then
                                    For Each OnObj As ObjectId In BlkRec
                                        If SearchFound Then Exit For
                                        Dim OnEnt As Entity = Trx.GetObject(OnObj, OpenMode.ForRead, False)
                                        Select Case OnEnt.GetType().Name
                                            Case "BlockReference" 'As BlockReference
                                                Dim AtcBrf As BlockReference = OnEnt
                                                ' Attributes are read only from block references
                                                ' placed in model or paper space; each attribute's
                                                ' TextString is checked, and the loop leaves the
                                                ' reference at the first match.
                                                If SrcAtt.Checked AndAlso AtcBrf.AttributeCollection.Count > 0 Then
                                                    Dim BrfAtt As AttributeCollection = AtcBrf.AttributeCollection
                                                    For Each AttObj As ObjectId In BrfAtt
                                                        Dim AtrRef As AttributeReference = AttObj.GetObject(OpenMode.ForRead)
                                                        SearchCheckWord(AtrRef.TextString)
                                                        If SearchFound Then Exit For
                                                    Next AttObj
                                                End If
                                                ' Leaves the entity loop once found, and the test
                                                ' after that loop then leaves the block loop as
                                                ' well.
                                                If SearchFound Then Exit For
                                            Case "FeatureControlFrame"
                                                If SrcTol.Checked Then
                                                    Dim FcfEnt As FeatureControlFrame = OnEnt
                                                    SearchCheckWord(FcfEnt.Text)
                                                End If
                                            Case "RasterImage"
                                                If SrcImg.Checked Then
                                                    Dim ImgEnt As RasterImage = OnEnt
                                                    ' The text checked is the image definition's source
                                                    ' file name, so a word matches against the image
                                                    ' path, not against anything drawn.
                                                    Dim RefDef As RasterImageDef = Trx.GetObject(ImgEnt.ImageDefId, OpenMode.ForRead, False)
                                                    SearchCheckWord(RefDef.SourceFileName)
                                                End If
                                            Case "Leader" 'BricsCAD Leader
                                                If SrcLea.Checked Then
                                                    Dim LdrEnt As Leader = OnEnt
                                                    ' Any exception while opening the annotation, such
                                                    ' as a leader with no annotation or one that is not
                                                    ' MText, is swallowed and that leader is skipped.
                                                    Try
                                                        Dim AnoMtx As MText = Trx.GetObject(LdrEnt.Annotation, OpenMode.ForRead, False)
                                                        SearchCheckWord(AnoMtx.Text)
                                                    Catch ex As System.Exception
                                                    End Try
                                                End If
                                            Case "MLeader" 'BricsCAD MultiLeader
                                                If SrcMle.Checked Then
                                                    Dim MldEnt As MLeader = OnEnt
                                                    ' Block content is searched through the MLeader's
                                                    ' own attribute values: each AttributeDefinition in
                                                    ' the content block is used to fetch the matching
                                                    ' AttributeReference from the leader. MText content
                                                    ' is searched through its plain Text.
                                                    If MldEnt.ContentType = ContentType.BlockContent Then
                                                        Dim BlkTid As ObjectId = MldEnt.BlockContentId
                                                        Dim BlkRef As BlockTableRecord = BlkTid.GetObject(OpenMode.ForRead)
                                                        If BlkRef.HasAttributeDefinitions Then
                                                            For Each ArfDef As ObjectId In BlkRef
                                                                Dim ArfOnt As Entity = ArfDef.GetObject(OpenMode.ForRead)
                                                                If TypeOf ArfOnt Is AttributeDefinition Then
                                                                    Dim ArdOnt As AttributeDefinition = ArfOnt
                                                                    ' GetBlockAttribute returns an AttributeReference
                                                                    ' that the Using disposes once its text has been
                                                                    ' checked.
                                                                    Using ArfRef As AttributeReference = MldEnt.GetBlockAttribute(ArfDef)
                                                                        SearchCheckWord(ArfRef.TextString)
                                                                    End Using
                                                                    ' The search leaves the content block at the first
                                                                    ' attribute that matches.
                                                                    If SearchFound Then Exit For
                                                                End If
                                                            Next ArfDef
                                                        End If
                                                    ElseIf MldEnt.ContentType = ContentType.MTextContent Then
                                                        Dim LocMtx As MText = MldEnt.MText
                                                        SearchCheckWord(LocMtx.Text)
                                                    End If
                                                End If
                                            Case "MText"
                                                If SrcMtx.Checked Then
                                                    Dim LclMtx As MText = OnEnt
                                                    SearchCheckWord(LclMtx.Text)
                                                End If
                                            Case "Table"
                                                If SrcTbl.Checked Then
                                                    Dim TblMcd As Table = OnEnt
                                                    ' Each cell's text is read with MText formatting
                                                    ' codes ignored, row by row; the nested Exit For
                                                    ' tests leave the cell loops and then the entity
                                                    ' loop once a match is found.
                                                    For TblRow As Long = 0 To TblMcd.Rows.Count - 1
                                                        For TblCol As Long = 0 To TblMcd.Columns.Count - 1
                                                            SearchCheckWord(TblMcd.TextString(TblRow, TblCol, FormatOption.IgnoreMtextFormat))
                                                            If SearchFound Then Exit For
                                                        Next TblCol
                                                        If SearchFound Then Exit For
                                                    Next TblRow
                                                End If
                                                If SearchFound Then Exit For
                                            Case "DBText"
                                                If SrcTxt.Checked Then
                                                    Dim LclTxt As DBText = OnEnt
                                                    SearchCheckWord(LclTxt.TextString)
                                                End If
                                        End Select
                                    Next OnObj
                                    If SearchFound Then Exit For
                                End If
                            Next ObjId
                            ' A Stop at this point leaves the grid loop at once, so this row gets
                            ' no status text, and the Using blocks dispose the transaction and the
                            ' database.
                            If Not PrcAct Then Exit For
                            ' Each table search below runs only while nothing has matched, in a
                            ' fixed order, and checks record names only, so a word matches a
                            ' layer, style or view by its name.
                            If Not SearchFound Then 'Search for Text in Various Tables ---------------------------------------------
                                If SrcApp.Checked Then
                                    Using TblApp As RegAppTable = DwgDat.RegAppTableId.GetObject(OpenMode.ForRead, False, True)
                                        For Each ObjId As ObjectId In TblApp
                                            Using RecApp As RegAppTableRecord = ObjId.GetObject(OpenMode.ForRead, False, True)
                                                SearchCheckWord(RecApp.Name)
                                                If SearchFound Then Exit For
                                            End Using
                                        Next ObjId
                                    End Using
                                End If
                            End If
                            If Not SearchFound Then
                                If SrcBlk.Checked Then
                                    Using TblBlk As BlockTable = DwgDat.BlockTableId.GetObject(OpenMode.ForRead, False, True)
                                        For Each ObjId As ObjectId In TblBlk
                                            Using RecBlk As BlockTableRecord = ObjId.GetObject(OpenMode.ForRead, False, True)
                                                SearchCheckWord(RecBlk.Name)
                                                If SearchFound Then Exit For
                                            End Using
                                        Next ObjId
                                    End Using
                                End If
                            End If
                            If Not SearchFound Then
                                If SrcDst.Checked Then
                                    Using TblDst As DimStyleTable = DwgDat.DimStyleTableId.GetObject(OpenMode.ForRead, False, True)
                                        For Each ObjId As ObjectId In TblDst
                                            Using RecDst As DimStyleTableRecord = ObjId.GetObject(OpenMode.ForRead, False, True)
                                                SearchCheckWord(RecDst.Name)
                                                If SearchFound Then Exit For
                                            End Using
                                        Next ObjId
                                    End Using
                                End If
                            End If
                            If Not SearchFound Then
                                If SrcGrp.Checked Then
                                    ' Groups live in a dictionary rather than a symbol table, so
                                    ' entries are walked as key/value pairs and each value is
                                    ' opened as a Group.
                                    Using TblGrp As DBDictionary = Trx.GetObject(DwgDat.GroupDictionaryId, OpenMode.ForRead)
                                        For Each GrpDic As DictionaryEntry In TblGrp
                                            Using RecGrp As Group = Trx.GetObject(GrpDic.Value, OpenMode.ForRead)
                                                SearchCheckWord(RecGrp.Name)
                                                If SearchFound Then Exit For
                                            End Using
                                        Next GrpDic
                                    End Using
                                End If
                            End If
                            If Not SearchFound Then
                                If SrcLay.Checked Then
                                    Using TblLay As LayerTable = DwgDat.LayerTableId.GetObject(OpenMode.ForRead, False, True)
                                        For Each ObjId As ObjectId In TblLay
                                            Using RecLay As LayerTableRecord = ObjId.GetObject(OpenMode.ForRead, False, True)
                                                SearchCheckWord(RecLay.Name)
                                                If SearchFound Then Exit For
                                            End Using
                                        Next ObjId
                                    End Using
                                End If
                            End If
                            If Not SearchFound Then
                                If SrcLyo.Checked Then
                                    Using TblBlk As BlockTable = DwgDat.BlockTableId.GetObject(OpenMode.ForRead, False, True) '^
                                        For Each ObjId As ObjectId In TblBlk
                                            Using RecBlk As BlockTableRecord = ObjId.GetObject(OpenMode.ForRead, False, True) '^
                                                ' Only block records that own a layout are used, and
                                                ' the layout name is checked rather than the block
                                                ' record name.
                                                If RecBlk.IsLayout Then
                                                    Using LytDat As Layout = Trx.GetObject(RecBlk.LayoutId, OpenMode.ForRead)
                                                        SearchCheckWord(LytDat.LayoutName)
                                                        If SearchFound Then Exit For
                                                    End Using
                                                End If '^
                                            End Using '^
                                        Next ObjId
                                    End Using
                                End If
                            End If
                            If Not SearchFound Then
                                If SrcLtp.Checked Then
                                    Using TblLtp As LinetypeTable = DwgDat.LinetypeTableId.GetObject(OpenMode.ForRead, False, True)
                                        For Each ObjId As ObjectId In TblLtp
                                            Using RecLtp As LinetypeTableRecord = ObjId.GetObject(OpenMode.ForRead, False, True)
                                                SearchCheckWord(RecLtp.Name)
                                                If SearchFound Then Exit For
                                            End Using
                                        Next ObjId
                                    End Using
                                End If
                            End If
                            If Not SearchFound Then
                                If SrcTst.Checked Then
                                    Using TblTst As TextStyleTable = DwgDat.TextStyleTableId.GetObject(OpenMode.ForRead, False, True)
                                        For Each ObjId As ObjectId In TblTst
                                            Using RecTst As TextStyleTableRecord = ObjId.GetObject(OpenMode.ForRead, False, True)
                                                SearchCheckWord(RecTst.Name)
                                                If SearchFound Then Exit For
                                            End Using
                                        Next ObjId
                                    End Using
                                End If
                            End If
                            If Not SearchFound Then
                                If SrcUcs.Checked Then
                                    Using TblUcs As UcsTable = DwgDat.UcsTableId.GetObject(OpenMode.ForRead, False, True)
                                        For Each ObjId As ObjectId In TblUcs
                                            Using RecUcs As UcsTableRecord = ObjId.GetObject(OpenMode.ForRead, False, True)
                                                SearchCheckWord(RecUcs.Name)
                                                If SearchFound Then Exit For
                                            End Using
                                        Next ObjId
                                    End Using
                                End If
                            End If
                            If Not SearchFound Then
                                If SrcVue.Checked Then
                                    Using TblVue As ViewTable = DwgDat.ViewTableId.GetObject(OpenMode.ForRead, False, True)
                                        For Each ObjId As ObjectId In TblVue
                                            Using RecVue As ViewTableRecord = ObjId.GetObject(OpenMode.ForRead, False, True)
                                                SearchCheckWord(RecVue.Name)
                                                If SearchFound Then Exit For
                                            End Using
                                        Next ObjId
                                    End Using
                                End If
                            End If
                            If Not SearchFound Then
                                If SrcVpt.Checked Then
                                    Using TblVpt As ViewportTable = DwgDat.ViewportTableId.GetObject(OpenMode.ForRead, False, True)
                                        For Each ObjId As ObjectId In TblVpt
                                            Using RecVpt As ViewportTableRecord = ObjId.GetObject(OpenMode.ForRead, False, True)
                                                SearchCheckWord(RecVpt.Name)
                                                If SearchFound Then Exit For
                                            End Using
                                        Next ObjId
                                    End Using
                                End If
                            End If
                            If Not SearchFound Then
                                If SrcXrf.Checked Then
                                    Using TblBlk As BlockTable = DwgDat.BlockTableId.GetObject(OpenMode.ForRead, False, True) '^
                                        For Each ObjId As ObjectId In TblBlk
                                            Using RecBlk As BlockTableRecord = ObjId.GetObject(OpenMode.ForRead, False, True) '^
                                                ' For external references the stored path is
                                                ' checked, so a word can match a folder or file name
                                                ' in the reference path.
                                                If RecBlk.IsFromExternalReference Then
                                                    SearchCheckWord(RecBlk.PathName)
                                                    If SearchFound Then Exit For
                                                End If
                                            End Using '^
                                        Next ObjId
                                    End Using
                                End If
                            End If
                            '^ Make it easeir to collapse ---------------------------------------------------------------------------------
                            If Not SearchFound Then
                                ' Summary fields are checked one at a time in this order, each
                                ' only if its box is checked and nothing has matched yet.
                                Dim DbsInf As New DatabaseSummaryInfoBuilder(DwgDat.SummaryInfo)
                                If Not SearchFound Then If SrcTit.Checked Then SearchCheckWord(DbsInf.Title)
                                If Not SearchFound Then If SrcSub.Checked Then SearchCheckWord(DbsInf.Subject)
                                If Not SearchFound Then If SrcAut.Checked Then SearchCheckWord(DbsInf.Author)
                                If Not SearchFound Then If SrcKey.Checked Then SearchCheckWord(DbsInf.Keywords)
                                If Not SearchFound Then If SrcCom.Checked Then SearchCheckWord(DbsInf.Comments)
                                If Not SearchFound Then If SrcLsb.Checked Then SearchCheckWord(DbsInf.LastSavedBy)
                                If Not SearchFound Then If SrcRev.Checked Then SearchCheckWord(DbsInf.RevisionNumber)
                                If Not SearchFound AndAlso SrcCus.Checked Then
                                    For Each CstDic As DictionaryEntry In DbsInf.CustomPropertyTable()
                                        ' Each custom property is tested as "key=value", so with
                                        ' pattern matching a word such as "CLIENT=*" finds
                                        ' drawings that have that property with any value.
                                        SearchCheckWord(CstDic.Key & "=" & CstDic.Value)
                                        If SearchFound Then Exit For
                                    Next CstDic
                                End If
                            End If
                            '-----------------------------------------------------------------------------------------------------------------
                            If SearchFound Then
                                ' The path is added to the results only after every phase finishes
                                ' without an exception; an error anywhere above goes to the Catch
                                ' and the file is not listed.
                                DwgTxt = "Search word(s) found in drawing."
                                SrcRes.Items.Add(DwgFil)
                            End If
                        End Using
                    End Using
                    Catch ex As System.Exception
                        ' Any failure while reading or searching, such as an unreadable file,
                        ' becomes this status instead of stopping the whole run.
                        DwgTxt = "Skipped, Drawing Could Not Be Read!"
                    End Try
                End If
                ' Written for each row that completes, whether it matched, was skipped or neither;
                ' an empty string means the drawing was read and nothing matched.
                PrcGrd.Rows(PrcIdx).Cells(1).Value = DwgTxt
                ProgressBump(ActEdt)
            Next PrcIdx
            Cursor = Cursors.Default
            GenSystem.DoEvents()
            ProgressStop(ActEdt)
        Else
            MsgBox("Nothing to Do!", MsgBoxStyle.Exclamation, Text)
        End If
        Exit Sub

    End Sub

    Private Sub Help_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Help.Click

        ShowHelp(ActEdt, ObjKey)

    End Sub

    ''' <summary>
    ''' Saves each source check box under its own name in the registry section for ZalvaVio and
    ''' ObjKey; the value names must stay the same as those read in MainForm_Load. The matching
    ''' options and the any/all choice are not stored.
    ''' </summary>
    Private Sub MainForm_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing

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

    ''' <summary>
    ''' Restores the check boxes saved on closing; with no saved value, plain text, MText and
    ''' attributes default to checked and every other source to unchecked.
    ''' </summary>
    Private Sub MainForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        If DarkTheme(ActEdt) Then SetDark(Me, AppSupport.AppUseBlu)
        SrcTxt.Checked = RegGetValue("ZalvaVio", ObjKey, "SrcTxt", True)
        SrcMtx.Checked = RegGetValue("ZalvaVio", ObjKey, "SrcMtx", True)
        SrcAtt.Checked = RegGetValue("ZalvaVio", ObjKey, "SrcAtt", True)
        SrcDim.Checked = RegGetValue("ZalvaVio", ObjKey, "SrcDim", False)
        SrcLea.Checked = RegGetValue("ZalvaVio", ObjKey, "SrcLea", False)
        SrcTol.Checked = RegGetValue("ZalvaVio", ObjKey, "SrcTol", False)
        SrcImg.Checked = RegGetValue("ZalvaVio", ObjKey, "SrcImg", False)
        SrcTbl.Checked = RegGetValue("ZalvaVio", ObjKey, "SrcTbl", False)

        SrcApp.Checked = RegGetValue("ZalvaVio", ObjKey, "SrcApp", False)
        SrcBlk.Checked = RegGetValue("ZalvaVio", ObjKey, "SrcBlk", False)
        SrcDst.Checked = RegGetValue("ZalvaVio", ObjKey, "SrcDst", False)
        SrcGrp.Checked = RegGetValue("ZalvaVio", ObjKey, "SrcGrp", False)
        SrcLay.Checked = RegGetValue("ZalvaVio", ObjKey, "SrcLay", False)
        SrcLyo.Checked = RegGetValue("ZalvaVio", ObjKey, "SrcLyo", False)
        SrcLtp.Checked = RegGetValue("ZalvaVio", ObjKey, "SrcLtp", False)
        SrcTst.Checked = RegGetValue("ZalvaVio", ObjKey, "SrcTst", False)
        SrcUcs.Checked = RegGetValue("ZalvaVio", ObjKey, "SrcUcs", False)
        SrcVue.Checked = RegGetValue("ZalvaVio", ObjKey, "SrcVue", False)
        SrcVpt.Checked = RegGetValue("ZalvaVio", ObjKey, "SrcVpt", False)
        SrcXrf.Checked = RegGetValue("ZalvaVio", ObjKey, "SrcXrf", False)

        SrcTit.Checked = RegGetValue("ZalvaVio", ObjKey, "SrcTit", False)
        SrcSub.Checked = RegGetValue("ZalvaVio", ObjKey, "SrcSub", False)
        SrcAut.Checked = RegGetValue("ZalvaVio", ObjKey, "SrcAut", False)
        SrcKey.Checked = RegGetValue("ZalvaVio", ObjKey, "SrcKey", False)
        SrcCom.Checked = RegGetValue("ZalvaVio", ObjKey, "SrcCom", False)
        SrcLsb.Checked = RegGetValue("ZalvaVio", ObjKey, "SrcLsb", False)
        SrcRev.Checked = RegGetValue("ZalvaVio", ObjKey, "SrcRev", False)
        SrcCus.Checked = RegGetValue("ZalvaVio", ObjKey, "SrcCus", False)

        ' DotBar is shown only when the application runs from a path containing ".bundle".
        If Not My.Application.Info.DirectoryPath.Contains(".bundle") Then DotBar.Visible = False

        IsInit = False

    End Sub

    ''' <summary>
    ''' Every dropped path goes through Add2Grid, so folders and non-.dwg files are ignored and
    ''' duplicates are dropped; columns are resized before the grid is re-sorted.
    ''' </summary>
    Private Sub PrcLst_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)

        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            Dim Files() As String = CType(e.Data.GetData(DataFormats.FileDrop), String())
            For DlgIdx As Integer = 0 To Files.Length - 1
                Add2Grid(Files(DlgIdx))
            Next DlgIdx
            PrcGrd.AutoResizeColumns()
            PrcGrd.Sort(PrcGrd.Columns(0), 0)
        End If

    End Sub

    Private Sub PrcLst_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)

        ' Leaving Effect unset for other data refuses the drop, so only file lists reach
        ' PrcLst_DragDrop.
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then e.Effect = DragDropEffects.Copy

    End Sub

    ''' <summary>
    ''' Writes column 0 of every row, one path per line in the current grid order, which is the
    ''' format AddList_Click reads back.
    ''' </summary>
    Private Sub SaveList_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SavLst.Click

        Dim SavDlg As New SaveFileDialog()
        SavDlg.Title = "Create Data File"
        SavDlg.Filter = "File Name List (*.txt)|*.txt|All files (*.*)|*.*"
        SavDlg.RestoreDirectory = True
        If SavDlg.ShowDialog() = DialogResult.OK Then
            Try
                Using TxtDat As StreamWriter = New StreamWriter(SavDlg.FileName)
                    For PrcIdx As Integer = 0 To PrcGrd.Rows.Count - 1
                        TxtDat.WriteLine(PrcGrd.Rows(PrcIdx).Cells(0).Value)
                    Next PrcIdx
                    TxtDat.Close()
                End Using
            Catch
                MsgBox("Error Creating File!", MsgBoxStyle.Exclamation)
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Acts as a toggle. A first click requires search text, clears old results, sets PrcAct and
    ''' runs DoProcess synchronously, resetting the button when it returns. A click during the scan
    ''' arrives through DoEvents, re-enters this handler and only clears PrcAct, so DoProcess stops
    ''' at its next check.
    ''' </summary>
    Private Sub StartStop_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles StartStop.Click

        If Not PrcAct Then
            If IsValid(SrcStr.Text) Then
                SrcRes.Items.Clear()
                StartStop.Text = "Stop"
                PrcAct = True
                GenSystem.DoEvents()
                DoProcess()
                StartStop.Text = "Start"
                PrcAct = False
                GenSystem.DoEvents()
            Else
                MsgBox("No Search String Specified", MsgBoxStyle.Exclamation, Text)
            End If
        Else
            StartStop.Text = "Start"
            TopFrm.Text = "Process Files"
            PrcAct = False
            GenSystem.DoEvents()
            Exit Sub
        End If

    End Sub

    Private Sub TooDot_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TooDot.Click

        Process.Start("http://www.alremex.com")

    End Sub

    ''' <summary>
    ''' Adds a path only if its extension is .dwg in any letter case and no existing row holds the
    ''' same text ignoring case. The duplicate test compares full path strings and scans every row,
    ''' so each add takes time in proportion to the grid size.
    ''' </summary>
    Private Sub Add2Grid(ByVal AddNam As String)

        If Path.GetExtension(AddNam).ToUpper = ".DWG" Then
            Dim AddAdd As Boolean = True
            If PrcGrd.Rows.Count > 0 Then
                For PrcIdx As Integer = 0 To PrcGrd.Rows.Count - 1
                    If UCase(AddNam) = UCase(PrcGrd.Rows(PrcIdx).Cells(0).Value) Then
                        AddAdd = False
                        Exit For
                    End If
                Next
            End If
            If AddAdd Then
                PrcGrd.Rows.Add(AddNam)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Tests one text value against every search word, then decides whether the drawing as a whole
    ''' now matches. Words found in earlier calls keep their Fnd flag, so with All Words selected,
    ''' "bolt" in one text and "nut" in another together set SearchFound. Texts that IsValid rejects
    ''' are ignored.
    ''' </summary>
    Private Sub SearchCheckWord(ByVal ChkStr As String)

        If IsValid(ChkStr) Then
            For SrcIdx As Int16 = 0 To UBound(SearchWords)
                Dim CmpStr As String = SearchWords(SrcIdx).Str
                ' With match case off both sides are upper-cased, so "Nut" finds "WALNUT"; ChkStr
                ' stays upper-cased for the remaining words.
                If Not MatCas.Checked Then
                    ChkStr = UCase(ChkStr)
                    CmpStr = UCase(CmpStr)
                End If
                If PatMat.Checked Then
                    ' Like takes wildcard patterns such as "A-1??" or "*PLAN*". The whole text
                    ' must fit the pattern, so a plain word with no wildcard works like a
                    ' whole-text match.
                    If ChkStr Like CmpStr Then SearchWords(SrcIdx).Fnd = True
                Else
                    If Not HolOnl.Checked Then
                        ' InStr returns a 1-based position, so a hit at the first character gives
                        ' 1 and only 0 means absent. An empty search word, as from "a,,b", gives 1;
                        ' it counts as found only for All Words, so Any Word needs a real word.
                        If InStr(ChkStr, CmpStr) <> 0 AndAlso (CmpStr.Length > 0 OrElse SrcAll.Checked) Then SearchWords(SrcIdx).Fnd = True
                    Else
                        ' Whole-only mode needs the entire text to equal the word, so "NUT"
                        ' matches "NUT" but not "NUT M8".
                        If ChkStr = CmpStr Then SearchWords(SrcIdx).Fnd = True
                    End If
                End If
            Next SrcIdx

            ' After the per-word pass every Fnd flag is tallied. With SrcAll checked all words
            ' must be found, and with SrcAny one is enough; if neither is checked SearchFound is
            ' never set. Worked case: words "bolt" and "nut" in All mode, the text "HEX BOLT" sets
            ' only bolt, so nothing changes; a later "NUT M8" sets nut and SearchFound becomes
            ' True.
            Dim MtcAll As Boolean = False
            Dim MtcAny As Boolean = False
            Dim NomAny As Boolean = False
            For SrcIdx As Integer = 0 To UBound(SearchWords)
                If SearchWords(SrcIdx).Fnd Then
                    MtcAny = True
                Else : NomAny = True
                End If
            Next
            If Not NomAny Then MtcAll = True
            If MtcAll And SrcAll.Checked Then
                SearchFound = True
            ElseIf MtcAny And SrcAny.Checked Then
                SearchFound = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' Joins the result paths with line breaks, adding a break before each path once IsValid
    ''' accepts the text built so far, and puts the result on the clipboard.
    ''' </summary>
    Private Sub SearchCopy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CpyClp.Click

        If SrcRes.Items.Count > 0 Then
            Dim CopStr As String = "" : For Each ResTxt As String In SrcRes.Items
                CopStr &= IIf(IsValid(CopStr), vbNewLine, "") & ResTxt
            Next ResTxt
            Clipboard.SetText(CopStr)
        End If

    End Sub

    ''' <summary>
    ''' With exactly one result selected, the list box Text is that item's path, which is handed to
    ''' AcdDwgDetails and shown in a modal dialog.
    ''' </summary>
    Private Sub SearchDetails_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ShoDet.Click

        If SrcRes.SelectedItems.Count = 1 Then
            Dim FilDet As New AcdDwgDetails
            FilDet.SetDrawing(SrcRes.Text)
            FilDet.ShowDialog()
        Else
            MsgBox("Multiple Files Selected", MsgBoxStyle.Exclamation, "ZalvaVio Search")
        End If

    End Sub

    ''' <summary>
    ''' Turning pattern matching on clears and disables whole-only and match-case, so patterns are
    ''' always compared upper-cased; turning it off re-enables them without restoring their earlier
    ''' values.
    ''' </summary>
    Private Sub SearchPatternMatch_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        If PatMat.Checked Then
            HolOnl.Checked = False : HolOnl.Enabled = False
            MatCas.Checked = False : MatCas.Enabled = False
        Else
            HolOnl.Enabled = True
            MatCas.Enabled = True
        End If

    End Sub

End Class
