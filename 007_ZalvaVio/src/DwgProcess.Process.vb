#Region "Imports"

Imports System.IO
Imports Teigha.DatabaseServices
Imports Teigha.Colors
Imports Teigha.Geometry
Imports Teigha.LayerManager
Imports DotNetSupp

Imports BrxDb = Teigha.DatabaseServices
Imports BrxCor = Teigha.Runtime
Imports BrxGi = Teigha.GraphicsInterface
Imports BrxGe = Teigha.Geometry

#End Region

Partial Public Class DwgProcess
    Inherits System.Windows.Forms.Form

#Region "Process"
    ''' <summary>
    ''' Runs the command list against each drawing in the list, one at a time. For each drawing it
    ''' runs the skip checks, opens the file and runs every command in one transaction. If anything
    ''' changed, it backs up the file, saves in the chosen format and replaces the file. Finally it
    ''' writes sizes and status to the grid.
    ''' </summary>
    Private Sub DoProcess()
        ' Both the drawing list and the command list must be non-empty; otherwise only a message
        ' is shown.
        If DwgLst.PrcLst.Rows.Count > 0 And CmdLst.Items.Count > 0 Then
            ' Command names are copied once, and every drawing runs them in this order.
            Dim CmdArr As New List(Of String)
            ' The command names are copied into a separate list before any drawing is opened, so
            ' the loop below reads this fixed copy while the CmdLst box itself is changed for each
            ' command to show its Text and SelectedIndex as progress.
            For Each Itm As String In CmdLst.Items
                CmdArr.Add(Itm)
            Next

            ' The include and exclude lists are built once for the whole run, not per drawing.
            ' Both are upper-cased because they are matched against upper-cased dictionary keys.
            ' "A,B" gives two entries; spaces are kept, so "A, B" gives "A" and " B".
            If PurDic.Checked Then
                ' IncLst and ExcLst are rebuilt only when both the dictionary purge option and the
                ' specific-names option are checked. Otherwise they keep whatever they held before
                ' this run, and the Purge command reads them only in its PurSpc branch.
                If PurSpc.Checked Then
                    ' An empty include box clears the list, so the include loop in Purge matches
                    ' nothing and no dictionary entry is chosen by name. Only PurAll can then
                    ' remove entries.
                    If PurInc.Text.Length = 0 Then
                        IncLst.Clear()
                    Else
                        ' A new list replaces the old one instead of adding to it. Box text
                        ' "*xref*,^acad" is upper-cased and split into the two entries "*XREF*"
                        ' and "^ACAD".
                        IncLst = New List(Of String)(PurInc.Text.ToUpper.Split(","))
                    End If

                    ' An empty exclude box clears the list, so no entry chosen by the include list
                    ' is protected from removal.
                    If PurExc.Text.Length = 0 Then
                        ExcLst.Clear()
                    Else
                        ' The exclude box is parsed the same way as the include box: it is
                        ' upper-cased and then split at each comma, with no trimming.
                        ExcLst = New List(Of String)(PurExc.Text.ToUpper.Split(","))
                    End If
                End If
            End If

            ' IsProc is raised before the first drawing is touched and lowered after the grid has
            ' been resized at the end of the loop.
            IsProc = True
            ' FilCtr is the 1-based number of the drawing being processed, out of FilTot.
            FilCtr = 0
            ' FilTot is the number of grid rows when the run starts. The loop bound on the next
            ' line is taken from the same count, so the two agree for the whole run.
            FilTot = DwgLst.PrcLst.Rows.Count
            ' Dwg is the 0-based grid row index used to read the path and to write sizes and
            ' status, while FilCtr is the matching 1-based number.
            For Dwg As Integer = 0 To DwgLst.PrcLst.Rows.Count - 1
                ' FilCtr is incremented before the stop check. When a stop request arrives, it
                ' already includes the drawing that is then not started.
                FilCtr += 1

                ' An empty status means that no skip reason has been found yet. The checks below
                ' may fill it, and its length decides whether the drawing is opened at all.
                Dim DwgSts As String = ""

                ' PrcAct is checked before each drawing and before each command; clearing it stops
                ' the run at the next check.
                If Not PrcAct Then Exit Sub

                ' Selecting the row and scrolling to it show the user which drawing is being
                ' processed. The grid's existing selection is not cleared here.
                DwgLst.PrcLst.Rows(Dwg).Selected = True
                ' Setting this index puts the current row at the top of the grid's visible area,
                ' so long lists follow the run as it goes.
                DwgLst.PrcLst.FirstDisplayedScrollingRowIndex = Dwg
                ' Lets the grid repaint, and lets a stop request be handled, between drawings.
                GenSystem.DoEvents()

                ' Column 0 of the row holds the full drawing path. Every other file name used for
                ' this drawing (the lock file, log, backup and temporary save file) is derived
                ' from it.
                DwgFil = DwgLst.PrcLst.Rows(Dwg).Cells(0).Value

                ' The checks run in order and only the first matching reason is recorded. A
                ' skipped drawing is never opened.
                If Not IO.File.Exists(DwgFil) Then
                    ' The missing-file test comes first because the read-only and version checks
                    ' below both need the file to exist.
                    DwgSts = "Skipped, Drawing File Missing!"
                ElseIf IO.File.Exists(IO.Path.ChangeExtension(DwgFil, "dwl")) Then
                    ' The lock name keeps the folder and base name and swaps the extension, so
                    ' "C:\Jobs\A.dwg" is checked against "C:\Jobs\A.dwl". Any file with that name
                    ' skips the drawing, whatever its age or content.
                    DwgSts = "Skipped, Drawing Lock Found!"
                ElseIf (IO.File.GetAttributes(DwgFil) And IO.FileAttributes.ReadOnly) = IO.FileAttributes.ReadOnly Then
                    ' The ReadOnly bit is masked out of the attribute flags and compared on its
                    ' own. Other attributes such as Hidden or Archive do not affect this test.
                    DwgSts = "Skipped, Drawing is Read Only!"
                ElseIf SupExtEditor.DwgVersInt(DwgFil) > SupExtEditor.DwgVersMax Then
                    ' The value DwgVersInt returns for the file is compared with DwgVersMax. Only
                    ' a strictly larger value skips the drawing, so a file whose value equals the
                    ' maximum is still opened.
                    DwgSts = "Skipped, Drawing Version Higher!"
                End If

                ' FileLen gives the size in bytes. A missing file records 0, so a row skipped as
                ' missing shows "0KB" in both size columns.
                Dim DwgFilSiz1 As Long = If(IO.File.Exists(DwgFil), FileLen(DwgFil), 0)
                ' Stays equal to the first size unless the file is rewritten.
                Dim DwgFilSiz2 As Long = DwgFilSiz1

                ' Only a drawing that passed all four checks is read. Every skipped drawing goes
                ' straight to the grid update below with its reason.
                If DwgSts.Length = 0 Then
                    ' Drw is the changed flag for this drawing. Editing commands set it, and after
                    ' the command loop it decides relocking, backup and saving. The Blocks,
                    ' Extract and Tables commands never set it.
                    Dim Drw As Boolean = False
                    ' Log lines are appended to a .log file beside the drawing, named after it.
                    Dim LogFil As String = Path.ChangeExtension(DwgFil, ".log")
                    ' Read before any save; used only when PreDat is checked, to restore the
                    ' modified time after the file is rewritten.
                    Dim DteRec As Date = Directory.GetLastWriteTime(DwgFil)

                    ' An empty database with no default objects and no document; ReadDwgFile fills
                    ' it from the file.
                    Dim BrxDwg As New BrxDb.Database(False, True)
                    ' FileShare.ReadWrite lets other programs keep reading and writing the file
                    ' while it is open here.
                    BrxDwg.ReadDwgFile(DwgFil, FileShare.ReadWrite, False, Nothing)
                    ' One transaction covers every command for this drawing. If an exception
                    ' leaves this block before Commit, disposing the transaction aborts all
                    ' changes. Nothing is saved before Commit, so the file on disk is then left as
                    ' it was.
                    Using Trn As Transaction = BrxDwg.TransactionManager.StartTransaction
                        ' Open mode 0 is OpenMode.ForRead. Commands that write to these tables
                        ' call UpgradeOpen first.
                        Dim BlkTbl As BlockTable = BrxDwg.BlockTableId.GetObject(0)
                        ' The layer table is shared by the Layer, Replace and Purge commands.
                        ' Replace upgrades it to write before adding new layer records.
                        Dim LayTbl As LayerTable = BrxDwg.LayerTableId.GetObject(0)
                        ' The linetype table is shared by the Layer, Replace and States commands.
                        ' The Layer command upgrades it before it looks up or loads a linetype.
                        Dim LinTbl As LinetypeTable = BrxDwg.LinetypeTableId.GetObject(0)

                        ' All commands share the tables opened above, the same transaction and the
                        ' same Drw flag. A change made by one command is therefore seen by the
                        ' commands after it in the list, and any command that changes the drawing
                        ' causes a save.
                        For Each CmdTxt As String In CmdArr
                            ' LayerRelock receives names only in the Replace command. It is
                            ' emptied here at the start of every command.
                            LayerRelock.Clear()
                            ' Putting the command name in the list box text shows which command is
                            ' running on the current drawing.
                            CmdLst.Text = CmdTxt
                            '///////////////////////////////////////////////////////////////////////////////
                            If Not PrcAct Then Exit Sub
                            '///////////////////////////////////////////////////////////////////////////////
                            CmdLst.SelectedIndex = CmdLst.Items.IndexOf(CmdTxt)
                            ' Each case below works on the same open database inside the one
                            ' transaction. A command name with no matching case does nothing for
                            ' this drawing.
                            Select Case CmdTxt
                                Case "Blocks"
                                    ' Walks every block record, not only model and paper space, so
                                    ' inserts nested inside block definitions are counted and
                                    ' listed too.
                                    For Each BlkTblRec As ObjectId In BlkTbl
                                        ' Each block table record is opened so that its entity ids
                                        ' can be enumerated. This command only reads from the
                                        ' record.
                                        Dim BtrBlk As BlockTableRecord = Trn.GetObject(BlkTblRec, OpenMode.ForWrite)
                                        For Each Obj As ObjectId In BtrBlk
                                            ' Every id in the record is opened as an Entity
                                            ' through the transaction, in read mode.
                                            Dim DbObj As Entity = Trn.GetObject(Obj, OpenMode.ForRead)
                                            ' Only inserts are counted. All other entity types in
                                            ' the record are passed over.
                                            If TypeOf DbObj Is BlockReference Then
                                                Dim BlkRef As BlockReference = DbObj
                                                ' Counts are kept per upper-cased name and add up
                                                ' over every drawing in the run; nothing in this
                                                ' method clears them.
                                                If Not BlocksCntDic.ContainsKey(BlkRef.Name.ToUpper) Then BlocksCntDic.Add(BlkRef.Name.ToUpper, 1) Else BlocksCntDic(BlkRef.Name.ToUpper) += 1
                                                ' The definition is opened through the insert's
                                                ' BlockTableRecord id, and its name, upper-cased,
                                                ' begins the attribute line written below.
                                                Dim BlkDef As BlockTableRecord = CType(Trn.GetObject(BlkRef.BlockTableRecord, OpenMode.ForRead), BlockTableRecord)
                                                ' An insert without attributes still adds to the
                                                ' count above but writes no line to BlocksDatLst.
                                                If BlkRef.AttributeCollection.Count > 0 Then
                                                    ' Atts collects the tag and value pairs of this one
                                                    ' insert and is started fresh for each insert.
                                                    Dim Atts As String = ""
                                                    Dim AttCol As AttributeCollection = BlkRef.AttributeCollection
                                                    For Each BlkAttID As ObjectId In AttCol
                                                        ' Each attribute reference is opened through its own
                                                        ' id rather than through Trn, in read mode.
                                                        Dim AttRef As AttributeReference = BlkAttID.GetObject(OpenMode.ForRead)
                                                        ' One entry per insert with attributes, as
                                                        ' "NAME¦TAG§value¦TAG§value". A DOOR insert with
                                                        ' W=900 and H=2100 gives "DOOR¦W§900¦H§2100".
                                                        Atts &= IIf(GenStrings.IsValid(Atts), "¦", "")
                                                        ' Tags are upper-cased and values keep their case,
                                                        ' and "§" separates each tag from its value.
                                                        Atts &= AttRef.Tag.ToUpper & "§" & AttRef.TextString
                                                    Next

                                                    ' Lines build up over every insert in every drawing
                                                    ' of the run, and duplicates are kept. Two identical
                                                    ' DOOR inserts therefore add two identical lines.
                                                    BlocksDatLst.Add(BlkDef.Name.ToUpper & "¦" & Atts)
                                                End If
                                            End If
                                        Next
                                    Next

                                ' Delete first erases inserts of the listed blocks everywhere in
                                ' the drawing, then tries to remove the listed definitions that
                                ' are no longer referenced.
                                Case "Delete"
                                    ' Each line of the text box names one block, upper-cased.
                                    ' StringSplitOptions.None keeps empty entries, so a trailing
                                    ' line break adds an empty entry, and the list always has at
                                    ' least one element.
                                    Dim BlkDelLst As New List(Of String)(DelBlkFld.Text.ToUpper.Split({vbCrLf}, StringSplitOptions.None))
                                    For Each BlkTblRec As ObjectId In BlkTbl
                                        ' Each block record is visited, so inserts nested inside
                                        ' other block definitions are found as well as those in
                                        ' model and paper space.
                                        Dim BtrBlk As BlockTableRecord = Trn.GetObject(BlkTblRec, OpenMode.ForWrite)
                                        For Each Obj As ObjectId In BtrBlk
                                            ' Each entity is opened for read, and only a matching
                                            ' insert is upgraded below, so nothing else in the
                                            ' record is opened for write.
                                            Dim AdsObj As Entity = Trn.GetObject(Obj, OpenMode.ForRead)
                                            If TypeOf AdsObj Is BlockReference Then
                                                ' Inserts are erased only when DelBlkTog is checked.
                                                ' Names are compared upper-cased against the list.
                                                If DelBlkTog.Checked Then
                                                    Dim BlkRef As BlockReference = AdsObj
                                                    ' Matching uses the insert's Name, upper-cased,
                                                    ' against the upper-cased list, so "door" in the box
                                                    ' matches an insert of "Door".
                                                    If BlkDelLst.Contains(BlkRef.Name.ToUpper) Then
                                                        ' The insert was opened for read above, so it has to
                                                        ' be upgraded to write before Erase can be called.
                                                        BlkRef.UpgradeOpen()
                                                        BlkRef.Erase()
                                                        Drw = True
                                                    End If
                                                End If
                                            End If
                                        Next
                                    Next

                                    ' Definitions are considered only once a change has been made,
                                    ' and only those named in the list.
                                    If Drw And BlkDelLst.Count > 0 Then
                                        ' The collection gathers ids of definitions whose names
                                        ' appear in the list. It is used as the purge candidate
                                        ' set below.
                                        Dim ObjIdCol As New ObjectIdCollection
                                        For Each BlkTblRec As ObjectId In BlkTbl
                                            Dim BtrBlk As BlockTableRecord = BlkTblRec.GetObject(0)
                                            ' Any record whose upper-cased name is in the list is
                                            ' a candidate, including layout records if a layout
                                            ' block name has been typed.
                                            If BlkDelLst.Contains(BtrBlk.Name.ToUpper) Then
                                                ObjIdCol.Add(BlkTblRec)
                                            End If
                                        Next

                                        ' Leaves only definitions that nothing references any
                                        ' more, so a listed block still inserted elsewhere keeps
                                        ' its definition.
                                        BrxDwg.Purge(ObjIdCol)
                                        ' Purge has removed every id that is still referenced. An
                                        ' empty collection means that each listed definition is
                                        ' still in use, and nothing is erased.
                                        If ObjIdCol.Count > 0 Then
                                            For Each BlkTmp As ObjectId In ObjIdCol
                                                ' Each remaining id is opened for write through the
                                                ' id itself, so the record can be erased.
                                                Dim BtrTmp As BlockTableRecord = BlkTmp.GetObject(OpenMode.ForWrite)
                                                ' Logged before Erase, while the record's name can
                                                ' still be read.
                                                If CreLog.Checked Then My.Computer.FileSystem.WriteAllText(LogFil, String.Format("[{0}] Block inserts and definition {1} removed." & vbCrLf, Now.ToString, BtrTmp.Name), True)
                                                ' An Erase that throws is ignored. The log line
                                                ' above has already been written in that case, so
                                                ' the log can name a definition that is still in the
                                                ' drawing.
                                                Try
                                                    BtrTmp.Erase()
                                                Catch ex As Exception
                                                End Try
                                            Next
                                        End If
                                    End If

                                ' Extract appends text to the ExtractResults box and never edits
                                ' the drawing, so on its own it does not cause a save.
                                Case "Extract"
                                    ' Each drawing's output starts with its path between two lines
                                    ' of 60 dashes.
                                    ExtractResults.Text &= StrDup(60, "-") & vbCrLf
                                    ' The drawing's full path sits between the two dashed lines
                                    ' and heads its block of output.
                                    ExtractResults.Text &= DwgFil & vbCrLf
                                    ExtractResults.Text &= StrDup(60, "-") & vbCrLf

                                    ' Every block record is visited, but only the records chosen
                                    ' by name prefix below are scanned.
                                    For Each BlkTblRec As ObjectId In BlkTbl
                                        Dim BtrBlk As BlockTableRecord = Trn.GetObject(BlkTblRec, OpenMode.ForWrite)
                                        ' BlkPrc marks whether this record's entities go through
                                        ' the type switch below. Only model and paper space set
                                        ' it.
                                        Dim BlkPrc As Boolean = False
                                        ' Only model space and paper space layouts are scanned for
                                        ' text; other definitions are skipped, apart from the *D
                                        ' blocks below.
                                        If BtrBlk.Name.ToUpper.StartsWith("*MODEL") Then
                                            BlkPrc = True
                                        ElseIf BtrBlk.Name.ToUpper.StartsWith("*PAPER") Then
                                            BlkPrc = True
                                        ElseIf BtrBlk.Name.ToUpper.StartsWith("*D") Then
                                            ' Inside "*D" records only MText entities are read,
                                            ' and only when ExtDim is checked. Because the "*D"
                                            ' test comes after the *MODEL and *PAPER tests, layout
                                            ' records never reach it.
                                            If ExtDim.Checked Then
                                                For Each Obj As ObjectId In BtrBlk
                                                    Dim EntityObj As Entity = Trn.GetObject(Obj, OpenMode.ForRead)
                                                    ' The type is compared by exact class name, the same
                                                    ' way as in the switch below.
                                                    If EntityObj.GetType().Name = "MText" Then
                                                        Dim DimTxt As String = CType(EntityObj, MText).Contents
                                                        ' Strips a leading "\A1;", so "\A1;12.50" is written
                                                        ' as "12.50".
                                                        If DimTxt.StartsWith("\A1;") Then DimTxt = Mid(DimTxt, 5, Len(DimTxt) - 4)
                                                        ' Contents is the raw MText string, so any
                                                        ' formatting codes other than the stripped "\A1;"
                                                        ' stay in the written line.
                                                        ExtractResults.Text &= DimTxt & vbCrLf
                                                    End If
                                                Next
                                            End If
                                        End If

                                        ' Only model and paper space records reach this switch, so
                                        ' text inside block definitions other than "*D" records is
                                        ' not extracted.
                                        If BlkPrc Then
                                            For Each Obj As ObjectId In BtrBlk
                                                Dim EntityObj As Entity = Trn.GetObject(Obj, OpenMode.ForRead)
                                                ' Type names are compared exactly, so subclasses of
                                                ' these types are not extracted.
                                                Select Case EntityObj.GetType().Name
                                                    ' For inserts only the attribute values are written,
                                                    ' one per line. The block name and the tags are not
                                                    ' written.
                                                    Case "BlockReference"
                                                        If ExtAtt.Checked Then
                                                            Dim BlkAtt As BlockReference = EntityObj
                                                            If BlkAtt.AttributeCollection.Count > 0 Then
                                                                Dim AttCol As AttributeCollection = BlkAtt.AttributeCollection
                                                                For Each BlkAttID As ObjectId In AttCol
                                                                    Dim AttRef As AttributeReference = BlkAttID.GetObject(OpenMode.ForRead)
                                                                    ' Each attribute's TextString becomes its own line,
                                                                    ' in the order the attribute collection returns the
                                                                    ' attributes.
                                                                    ExtractResults.Text &= AttRef.TextString & vbCrLf
                                                                Next
                                                            End If
                                                        End If
                                                    Case "Leader"
                                                        If ExtLea.Checked Then
                                                            ' A leader without an MText annotation throws here
                                                            ' and is skipped.
                                                            Try
                                                                ' The entity is cast to Leader, and its Annotation
                                                                ' id is opened as MText on the next line.
                                                                Dim LeaCol As Leader = EntityObj
                                                                Dim LeaTxt As MText = Trn.GetObject(LeaCol.Annotation, OpenMode.ForRead)
                                                                ' Text gives the MText string without formatting
                                                                ' codes, unlike Contents, which is used for the "*D"
                                                                ' records above.
                                                                ExtractResults.Text &= LeaTxt.Text & vbCrLf
                                                            Catch ex As Exception
                                                            End Try
                                                        End If
                                                    Case "MLeader"
                                                        If ExtLea.Checked Then
                                                            ' A multileader's MText property supplies its text,
                                                            ' and the same Text property is written as for plain
                                                            ' MText.
                                                            Dim LeaCol As MText = CType(EntityObj, MLeader).MText
                                                            ExtractResults.Text &= LeaCol.Text & vbCrLf
                                                        End If
                                                    Case "MText"
                                                        If ExtMtx.Checked Then
                                                            Dim MtxCol As MText = EntityObj
                                                            ' Plain MText in model and paper space is written as
                                                            ' one entry. A text that spans several lines in the
                                                            ' drawing may span several output lines.
                                                            ExtractResults.Text &= MtxCol.Text & vbCrLf
                                                        End If
                                                    Case "Table"
                                                        If ExtTbl.Checked Then
                                                            Dim TbuCol As Table = EntityObj
                                                            ' One output line per table row, with cells
                                                            ' separated by tabs and MText formatting removed.
                                                            For TbuCollRow As Long = 0 To TbuCol.Rows.Count - 1
                                                                Dim TxtLin As String = ""
                                                                For TbuCollCol As Long = 0 To TbuCol.Columns.Count - 1
                                                                    TxtLin &= IIf(GenStrings.IsValid(TxtLin), vbTab, "")
                                                                    ' FormatOption.IgnoreMtextFormat gives each cell's
                                                                    ' text without MText formatting codes.
                                                                    TxtLin &= TbuCol.TextString(TbuCollRow, TbuCollCol, FormatOption.IgnoreMtextFormat)
                                                                Next

                                                                ' Each table row becomes exactly one output line, so
                                                                ' a table of 4 rows adds 4 lines.
                                                                ExtractResults.Text &= TxtLin & vbCrLf
                                                            Next
                                                        End If
                                                    Case "DBText"
                                                        If ExtTxt.Checked Then
                                                            ' Single-line text writes its TextString unchanged.
                                                            Dim TxtCol As String = CType(EntityObj, DBText).TextString
                                                            ExtractResults.Text &= TxtCol & vbCrLf
                                                        End If
                                                End Select
                                            Next
                                        End If
                                    Next

                                    ' The builder copies the drawing's summary info so its fields
                                    ' can be read by name. This command only reads from it and
                                    ' never assigns it back.
                                    Dim DbsImt As DatabaseSummaryInfoBuilder = New DatabaseSummaryInfoBuilder(BrxDwg.SummaryInfo)
                                    ' Each checked field adds one line even when that field is
                                    ' empty, so for a given set of options every drawing gives the
                                    ' same number of standard lines.
                                    If ExtTit.Checked Then ExtractResults.Text &= DbsImt.Title & vbCrLf
                                    If ExtSub.Checked Then ExtractResults.Text &= DbsImt.Subject & vbCrLf
                                    If ExtAut.Checked Then ExtractResults.Text &= DbsImt.Author & vbCrLf
                                    If ExtKey.Checked Then ExtractResults.Text &= DbsImt.Keywords & vbCrLf
                                    If ExtCom.Checked Then ExtractResults.Text &= DbsImt.Comments & vbCrLf
                                    If ExtLsb.Checked Then ExtractResults.Text &= DbsImt.LastSavedBy & vbCrLf
                                    ' These seven fields follow a fixed order: title, subject,
                                    ' author, keywords, comments, last saved by and revision
                                    ' number.
                                    If ExtRev.Checked Then ExtractResults.Text &= DbsImt.RevisionNumber & vbCrLf

                                    ' Custom properties are written as Key=Value lines after the
                                    ' standard fields.
                                    Dim DctCol As IDictionaryEnumerator = DbsImt.CustomPropertyTable.GetEnumerator

                                    ' Custom properties are written whatever the Ext check boxes
                                    ' say. A drawing with none adds no lines here.
                                    Do While DctCol.MoveNext
                                        Dim DctEtr As DictionaryEntry = DctCol.Current
                                        ' Key and Value are joined with "=", so a property
                                        ' "Client" holding "North" writes "Client=North".
                                        Dim DctOut As String = DctEtr.Key & "=" & DctEtr.Value
                                        ExtractResults.Text &= DctOut & vbCrLf
                                    Loop

                                ' Layer applies each row of LayerPrcGrd to the named layer of this
                                ' drawing and marks the drawing changed for every layer it finds.
                                Case "Layer"
                                    ' Column 0 names the layer to edit and column 1 an optional
                                    ' new name; columns 2 to 10 hold its properties. Rows whose
                                    ' layer is missing are ignored, and an empty cell leaves that
                                    ' property unchanged.
                                    For Grd As Integer = 0 To LayerPrcGrd.RowCount - 1
                                        ' The layer lookup uses this column 0 value exactly as
                                        ' typed.
                                        Dim Lbo As String = LayerPrcGrd.Item(0, Grd).Value
                                        ' The value in column 1 is used below as the layer's new
                                        ' name.
                                        Dim LayOri As String = LayerPrcGrd.Item(1, Grd).Value
                                        Dim Loff As String = LayerPrcGrd.Item(2, Grd).Value
                                        Dim Lfrz As String = LayerPrcGrd.Item(3, Grd).Value
                                        Dim Llck As String = LayerPrcGrd.Item(4, Grd).Value
                                        Dim Lclr As String = LayerPrcGrd.Item(5, Grd).Value
                                        Dim Ltyp As String = LayerPrcGrd.Item(6, Grd).Value
                                        Dim Llwt As String = LayerPrcGrd.Item(7, Grd).Value
                                        Dim Lstl As String = LayerPrcGrd.Item(8, Grd).Value
                                        Dim Lplt As String = LayerPrcGrd.Item(9, Grd).Value
                                        Dim Ldesc As String = LayerPrcGrd.Item(10, Grd).Value
                                        ' Rows whose column 0 names no layer in this drawing are
                                        ' skipped, so one grid can be run over drawings that have
                                        ' different layers.
                                        If LayTbl.Has(Lbo) Then
                                            ' The record is opened for write once, and every
                                            ' property below is set on this same record.
                                            Dim LayTblRec As LayerTableRecord = Trn.GetObject(LayTbl.Item(Lbo), OpenMode.ForWrite)
                                            ' The rename is applied first, but later properties go
                                            ' to the same record object, so they still reach the
                                            ' renamed layer.
                                            If Not String.IsNullOrEmpty(LayOri) Then
                                                ' A rename that would clash with an existing layer
                                                ' is not attempted; it is echoed to the editor
                                                ' instead.
                                                If Not LayTbl.Has(LayOri) Then
                                                    ' Assigning Name renames the layer in place. Objects
                                                    ' on the layer stay on it, because they refer to the
                                                    ' record and not to its name.
                                                    LayTblRec.Name = LayOri
                                                Else
                                                    ' The failure is written to the active editor
                                                    ' through EchoString, and the row's other properties
                                                    ' are still applied.
                                                    SupExtEditor.EchoString(SupExtEditor.ActEdt, "Layer Rename [" & Lbo & "] to [" & LayOri & "] Failed", True)
                                                End If
                                            End If

                                            ' "N" turns the layer off and any other value turns it
                                            ' on. For frozen and locked, "Y" sets the flag and any
                                            ' other value clears it.
                                            If Not String.IsNullOrEmpty(Loff) Then LayTblRec.IsOff = CBool(IIf(Loff = "N", True, False))
                                            ' The test is case-sensitive: "y" is not equal to "Y",
                                            ' so it clears the frozen flag. The same holds for the
                                            ' locked flag on the next line.
                                            If Not String.IsNullOrEmpty(Lfrz) Then LayTblRec.IsFrozen = CBool(IIf(Lfrz = "Y", True, False))
                                            If Not String.IsNullOrEmpty(Llck) Then LayTblRec.IsLocked = CBool(IIf(Llck = "Y", True, False))
                                            ' An empty colour cell leaves the colour unchanged. A
                                            ' non-empty cell takes one of the two forms checked
                                            ' below.
                                            If Not String.IsNullOrEmpty(Lclr) Then
                                                ' "255,0,0" sets a true colour, and a list with
                                                ' other than three parts is ignored. A plain number
                                                ' such as "1" is taken as an ACI index.
                                                If Lclr.Contains(",") Then
                                                    ' The text is split at commas, and each part is
                                                    ' converted by CByte, so every part must be a number
                                                    ' from 0 to 255 for the conversion to succeed.
                                                    Dim clrSpl As New List(Of String)(Lclr.Split(","))
                                                    ' For "255,0,0" the three parts become 255, 0 and 0,
                                                    ' passed to FromRgb as red, green and blue. "255,0"
                                                    ' has two parts and changes nothing.
                                                    If clrSpl.Count = 3 Then LayTblRec.Color = Color.FromRgb(CByte(clrSpl(0)), CByte(clrSpl(1)), CByte(clrSpl(2)))
                                                Else
                                                    ' IsNumeric filters out text such as "red", which
                                                    ' leaves the colour unchanged. A number is passed as
                                                    ' the ACI index.
                                                    If IsNumeric(Lclr) Then LayTblRec.Color = Color.FromColorIndex(ColorMethod.ByAci, Lclr)
                                                End If
                                            End If

                                            If Not String.IsNullOrEmpty(Ltyp) Then
                                                ' The linetype table is upgraded before any lookup,
                                                ' because loading from ACAD.LIN below adds a record
                                                ' to it.
                                                LinTbl.UpgradeOpen()
                                                ' A linetype not yet in the drawing is loaded from
                                                ' ACAD.LIN first; if loading fails, the layer keeps
                                                ' its current linetype.
                                                If LinTbl.Has(Ltyp) Then
                                                    ' The lookup on the line above uses the name as
                                                    ' typed, while this test compares it upper-cased, so
                                                    ' "Continuous" also takes the special id below.
                                                    If Ltyp.ToUpper = "CONTINUOUS" Then
                                                        ' The continuous linetype id comes from
                                                        ' SymbolUtilityServices for this database rather
                                                        ' than from the table's indexer.
                                                        LayTblRec.LinetypeObjectId = SymbolUtilityServices.GetLinetypeContinuousId(BrxDwg)
                                                    Else
                                                        ' Any other linetype already in the drawing is
                                                        ' assigned by its table id.
                                                        LayTblRec.LinetypeObjectId = LinTbl.Item(Ltyp)
                                                    End If
                                                Else
                                                    Try
                                                        ' LoadLineTypeFile adds the named linetype from
                                                        ' ACAD.LIN to this database. The file is located by
                                                        ' the host's support path.
                                                        BrxDwg.LoadLineTypeFile(Ltyp, "ACAD.LIN")
                                                        ' The table is checked again after loading, and the
                                                        ' layer gets the linetype only if the load actually
                                                        ' added it.
                                                        If LinTbl.Has(Ltyp) Then LayTblRec.LinetypeObjectId = LinTbl.Item(Ltyp)
                                                    Catch ex As Exception
                                                    End Try
                                                End If
                                            End If

                                            ' SupExtWeights.WeightIndex turns the cell text into a
                                            ' lineweight value, which is then cast to the
                                            ' LineWeight enumeration.
                                            If Not String.IsNullOrEmpty(Llwt) Then LayTblRec.LineWeight = CType(SupExtWeights.WeightIndex(Llwt), LineWeight)
                                            ' The plot style name is assigned as typed, and no
                                            ' check is made that the style exists.
                                            If Not String.IsNullOrEmpty(Lstl) Then LayTblRec.PlotStyleName = Lstl
                                            If Not String.IsNullOrEmpty(Lplt) Then
                                                ' Only "Y" and "N" change plottability; other text
                                                ' leaves it as it is.
                                                If Lplt.ToUpper = "Y" Then LayTblRec.IsPlottable = True
                                                ' The comparison is upper-cased, so "y" and "Y" both
                                                ' make the layer plottable.
                                                If Lplt.ToUpper = "N" Then LayTblRec.IsPlottable = False
                                            End If

                                            ' A non-empty description replaces the old one. An
                                            ' empty cell keeps the old one.
                                            If Not String.IsNullOrEmpty(Ldesc) Then LayTblRec.Description = Ldesc

                                            ' Any row naming an existing layer marks the drawing
                                            ' changed, even when all its other cells are empty.
                                            Drw = True
                                        End If
                                    Next
                                ' PropSet writes the checked summary fields and the custom
                                ' property rows into this drawing's summary info.
                                Case "PropSet"
                                    Dim DbsImt As DatabaseSummaryInfoBuilder = New DatabaseSummaryInfoBuilder(BrxDwg.SummaryInfo)
                                    ' Each checked field takes its text through PrpGetString.
                                    ' Unchecked fields keep their current values, because the
                                    ' builder started as a copy of them.
                                    If PrpTit.Checked Then DbsImt.Title = PrpGetString(PrpFL1.Text)
                                    If PrpSub.Checked Then DbsImt.Subject = PrpGetString(PrpFL2.Text)
                                    If PrpAut.Checked Then DbsImt.Author = PrpGetString(PrpFL3.Text)
                                    If PrpKey.Checked Then DbsImt.Keywords = PrpGetString(PrpFL4.Text)
                                    If PrpCom.Checked Then DbsImt.Comments = PrpGetString(PrpFL5.Text)
                                    If PrpHlb.Checked Then DbsImt.HyperlinkBase = PrpGetString(PrpFL6.Text)
                                    If PrpLsb.Checked Then DbsImt.LastSavedBy = PrpGetString(PrpFL7.Text)
                                    ' Only these eight standard fields can be set. Each has its
                                    ' own check box and text field.
                                    If PrpRev.Checked Then DbsImt.RevisionNumber = PrpGetString(PrpFL8.Text)

                                    ' The last grid row is never read, so custom properties are
                                    ' processed only when there are two or more rows.
                                    If PrpGrd.RowCount > 1 Then
                                        ' CldPrp is the builder's own custom property table, so
                                        ' entries changed or added below reach the builder
                                        ' directly.
                                        Dim CldPrp As System.Collections.IDictionary = DbsImt.CustomPropertyTable

                                        ' Grid rows 0 to RowCount - 2 are read, so with 3 rows in
                                        ' the grid, rows 0 and 1 are processed.
                                        For Grd As Integer = 0 To PrpGrd.RowCount - 2
                                            Dim ChkFlg As Boolean = False
                                            Dim NamVal As String = PrpGrd.Item(0, Grd).Value
                                            Dim TxtVal As String = PrpGrd.Item(1, Grd).Value
                                            ' Custom values go through PrpGetString, just as the
                                            ' standard fields above do.
                                            Dim SpcVal As String = PrpGetString(TxtVal)

                                            ' The key is looked up ignoring case and the stored
                                            ' spelling is reused, so "client" updates an existing
                                            ' "Client" instead of adding a second key.
                                            For Each Ckey As String In CldPrp.Keys
                                                If Ckey.ToUpper = NamVal.ToUpper Then
                                                    NamVal = Ckey
                                                    ChkFlg = True
                                                    Exit For
                                                End If
                                            Next

                                            ' When a key already exists under another case, the
                                            ' stored spelling is set. Otherwise the name is added
                                            ' exactly as typed in the grid.
                                            If ChkFlg Then
                                                CldPrp.Item(NamVal) = SpcVal
                                            Else
                                                CldPrp.Add(NamVal, SpcVal)
                                            End If
                                        Next
                                    End If

                                    ' Edits made on the builder reach the drawing only when it is
                                    ' turned back into summary info and assigned here.
                                    BrxDwg.SummaryInfo = DbsImt.ToDatabaseSummaryInfo()
                                    ' PropSet marks the drawing changed every time it runs, even
                                    ' when no box is checked and the grid has a single row.
                                    Drw = True
                                ' Purge runs its optional steps in a fixed order. Later steps see
                                ' what earlier ones erased, which is why the table purge loop
                                ' comes before the layer purge.
                                Case "Purge"
                                    If PurDic.Checked Then
                                        ' The named objects dictionary is opened for write so that
                                        ' chosen entries can be removed by key.
                                        Dim DbObj As DBDictionary = Trn.GetObject(BrxDwg.NamedObjectsDictionaryId, OpenMode.ForWrite)
                                        ' Each entry's Key is the dictionary name. It is
                                        ' upper-cased before matching because the include and
                                        ' exclude lists are upper-cased.
                                        For Each DbEty As System.Collections.DictionaryEntry In DbObj
                                            Dim DprDel As Boolean = False
                                            ' PurAll removes every entry of the named objects
                                            ' dictionary, whatever its name.
                                            If PurAll.Checked Then
                                                DprDel = True
                                            ElseIf PurSpc.Checked Then
                                                ' An entry wrapped in asterisks is a plain substring
                                                ' test: "*XREF*" matches any key containing XREF.
                                                ' Any other entry is used as a regular expression,
                                                ' so "^ACAD_" matches keys that start with ACAD_.
                                                For Each Itm As String In IncLst
                                                    ' An entry counts as a substring pattern only when
                                                    ' it starts and ends with an asterisk. "*XREF" alone
                                                    ' goes to the regular expression branch.
                                                    If Itm.StartsWith("*") AndAlso Itm.EndsWith("*") Then
                                                        ' Substring(1, Length - 2) removes one character
                                                        ' from each end: "*XREF*" has 6 characters and gives
                                                        ' the 4 characters "XREF".
                                                        Itm = Itm.Substring(1, Itm.Length - 2)
                                                        If DbEty.Key.ToString.ToUpper.Contains(Itm) Then
                                                            DprDel = True
                                                            Exit For
                                                        End If
                                                    Else
                                                        ' Regex.IsMatch looks for the pattern anywhere in
                                                        ' the key unless the pattern is anchored, so "ACAD"
                                                        ' matches "MY_ACAD_DATA".
                                                        If System.Text.RegularExpressions.Regex.IsMatch(DbEty.Key.ToString.ToUpper, Itm) Then
                                                            DprDel = True
                                                            Exit For
                                                        End If
                                                    End If

                                                Next

                                                ' Exclusions run after inclusions and reset DprDel,
                                                ' so a key matched by both lists is kept.
                                                For Each Itm As String In ExcLst
                                                    If Itm.StartsWith("*") AndAlso Itm.EndsWith("*") Then
                                                        Itm = Itm.Substring(1, Itm.Length - 2)
                                                        If DbEty.Key.ToString.ToUpper.Contains(Itm) Then
                                                            DprDel = False
                                                            Exit For
                                                        End If
                                                    Else
                                                        If System.Text.RegularExpressions.Regex.IsMatch(DbEty.Key.ToString.ToUpper, Itm) Then
                                                            DprDel = False
                                                            Exit For
                                                        End If
                                                    End If
                                                Next
                                            End If

                                            If DprDel Then
                                                ' The entry is removed from the dictionary by its
                                                ' key.
                                                DbObj.Remove(DbEty.Key)
                                                Drw = True
                                            End If
                                        Next
                                    End If

                                    ' PurBla gives a name to block records whose name is empty.
                                    If PurBla.Checked Then
                                        Dim BlkSym As BlockTable = BrxDwg.BlockTableId.GetObject(0)
                                        For Each BlkTblRec As ObjectId In BlkSym
                                            ' Each record is opened for read and is upgraded only
                                            ' when its name is empty, so the other records stay
                                            ' read-only.
                                            Dim BtrBlk As BlockTableRecord = Trn.GetObject(BlkTblRec, OpenMode.ForRead)
                                            ' Each block record with an empty name is renamed to
                                            ' BLANK_ plus a date-time key, and the new name is
                                            ' logged.
                                            If BtrBlk.Name = "" Then
                                                BtrBlk.UpgradeOpen()
                                                BtrBlk.Name = "BLANK_" & GenDateTime.DateTimeKey(Nothing)
                                                Drw = True
                                                ' The log is written after the rename, so it records
                                                ' the new name.
                                                If CreLog.Checked Then My.Computer.FileSystem.WriteAllText(LogFil, String.Format("[{0}] Blank block renamed to {1}" & vbCrLf, Now.ToString, BtrBlk.Name), True)
                                            End If
                                        Next
                                    End If

                                    ' PurDot erases draw order tables from block records.
                                    If PurDot.Checked Then
                                        For Each BlkTblRec As ObjectId In BlkTbl
                                            Dim BtrBlk As BlockTableRecord = BlkTblRec.GetObject(0)
                                            Dim BtrXtn As ObjectId = BtrBlk.ExtensionDictionary
                                            ' The draw order table is erased only for blocks that
                                            ' have an extension dictionary.
                                            If BtrXtn.IsValid Then
                                                ' The draw order table is opened through the
                                                ' record's DrawOrderTableId, cast to DrawOrderTable
                                                ' and erased.
                                                CType(BtrBlk.DrawOrderTableId.GetObject(OpenMode.ForWrite), DrawOrderTable).Erase()
                                                Drw = True
                                            End If
                                        Next
                                    End If

                                    If PurFlt.Checked Then
                                        Dim LyrFil As LayerFilter = Nothing
                                        ' LayerFilters returns the filter tree. Changes made to it
                                        ' reach the drawing only when the tree is assigned back
                                        ' after the loop.
                                        Dim LyrFilTre As LayerFilterTree = BrxDwg.LayerFilters
                                        ' Only the filters directly under the root are enumerated
                                        ' by this loop.
                                        Dim LyrFilTot As LayerFilterCollection = LyrFilTre.Root.NestedFilters
                                        ' Walks backwards, so removing a filter does not shift the
                                        ' indexes still to be visited. Only filters with
                                        ' AllowDelete set are removed.
                                        For Ptr As Integer = LyrFilTot.Count - 1 To 0 Step -1
                                            LyrFil = LyrFilTot.Item(Ptr)
                                            ' A filter whose AllowDelete is False stays in the
                                            ' tree and does not mark the drawing changed.
                                            If LyrFil.AllowDelete Then
                                                LyrFilTot.Remove(LyrFil)
                                                Drw = True
                                            End If
                                        Next

                                        ' The filter tree is assigned back, so the removals are
                                        ' stored in the drawing.
                                        BrxDwg.LayerFilters = LyrFilTre
                                    End If

                                    If PurSta.Checked Then
                                        ' The manager deletes each state by name. The dictionary
                                        ' opened below is used only to list the names.
                                        Dim MgrLay As LayerStateManager = BrxDwg.LayerStateManager
                                        ' True creates the layer states dictionary when the
                                        ' drawing has none, so there is always a dictionary to
                                        ' read.
                                        Dim DwgDic As DBDictionary = Trn.GetObject(BrxDwg.LayerStateManager.LayerStatesDictionaryId(True), OpenMode.ForRead)
                                        For Each vsKey As System.Collections.DictionaryEntry In DwgDic
                                            ' Each dictionary key is a layer state name and is
                                            ' passed to DeleteLayerState.
                                            MgrLay.DeleteLayerState(vsKey.Key)
                                            ' Drw is set for each state. A dictionary with no
                                            ' states leaves Drw as it was.
                                            Drw = True
                                        Next
                                    End If

                                    If PurLmn.Checked Then
                                        ' The RegApp table is opened only to test whether the
                                        ' "RAK" application is registered.
                                        Dim RegTbl As RegAppTable = Trn.GetObject(BrxDwg.RegAppTableId, OpenMode.ForRead)
                                        ' Runs only when the drawing registers the "RAK"
                                        ' application. A buffer holding just the 1001 application
                                        ' name entry clears that application's xdata on each
                                        ' layer.
                                        If RegTbl.Has("RAK") Then
                                            Dim XDatCol As New ResultBuffer
                                            XDatCol.Add(New TypedValue(DxfCode.ExtendedDataRegAppName, "RAK"))
                                            Dim LaySym As LayerTable = BrxDwg.LayerTableId.GetObject(0)
                                            For Each LayId As ObjectId In LaySym
                                                ' Every layer in the table is opened for write,
                                                ' whether or not it carries xdata for this
                                                ' application.
                                                Dim LayTblRec As LayerTableRecord = Trn.GetObject(LayId, OpenMode.ForWrite)
                                                ' The same buffer is assigned to every layer. It
                                                ' holds the application name and no data.
                                                LayTblRec.XData = XDatCol
                                            Next
                                            Drw = True
                                        End If
                                    End If

                                    ' Either option makes the loop walk the entities of model and
                                    ' paper space only. Block definitions are not scanned.
                                    If PurEmp.Checked Or PurZer.Checked Then
                                        For Each BlkTblRec As ObjectId In BlkTbl
                                            Dim BtrBlk As BlockTableRecord = Trn.GetObject(BlkTblRec, OpenMode.ForWrite)
                                            ' This is the same name-prefix test as in Extract, so
                                            ' every paper space layout record is included.
                                            If BtrBlk.Name.ToUpper.StartsWith("*MODEL") Or BtrBlk.Name.ToUpper.StartsWith("*PAPER") Then
                                                For Each Obj As ObjectId In BtrBlk
                                                    Dim AdsObj As Entity = Trn.GetObject(Obj, OpenMode.ForRead)
                                                    ' Objects on locked layers are never erased by these
                                                    ' options.
                                                    If Not CType(Trn.GetObject(LayTbl.Item(AdsObj.Layer), OpenMode.ForRead), LayerTableRecord).IsLocked Then
                                                        Select Case AdsObj.GetType().Name
                                                            Case "DBText"
                                                                If PurEmp.Checked Then
                                                                    Dim BtrTxt As DBText = AdsObj
                                                                    ' Only an exactly empty string counts as empty, so a
                                                                    ' text made only of spaces is kept.
                                                                    If BtrTxt.TextString = "" Then
                                                                        BtrTxt.UpgradeOpen()
                                                                        BtrTxt.Erase()
                                                                        Drw = True
                                                                    End If
                                                                End If
                                                            Case "MText"
                                                                If PurEmp.Checked Then
                                                                    Dim BtrMtx As MText = AdsObj
                                                                    ' MText whose contents are only the "\A1;" alignment
                                                                    ' code shows no text, so it counts as empty.
                                                                    If BtrMtx.Contents = "" Or BtrMtx.Contents = "\A1;" Then
                                                                        ' The MText was opened for read above, so it is
                                                                        ' upgraded before it is erased.
                                                                        BtrMtx.UpgradeOpen()
                                                                        BtrMtx.Erase()
                                                                        Drw = True
                                                                    End If
                                                                End If
                                                            Case Else
                                                                If PurZer.Checked Then
                                                                    Try
                                                                        ' Anything that is not a curve fails this cast and
                                                                        ' lands in the empty Catch, so only curves are
                                                                        ' tested. A curve whose length at its end parameter
                                                                        ' is 0 is erased, for example a line with both ends
                                                                        ' on the same point.
                                                                        Dim BtrCve As Curve = AdsObj
                                                                        ' The length is compared exactly with 0, so a curve
                                                                        ' 0.0001 units long is kept.
                                                                        Dim BtrEnd As Double = BtrCve.GetDistanceAtParameter(BtrCve.EndParam)
                                                                        If BtrEnd = 0 Then
                                                                            AdsObj.UpgradeOpen()
                                                                            AdsObj.Erase()
                                                                            Drw = True
                                                                        End If
                                                                    Catch ex As Exception
                                                                    End Try
                                                                End If
                                                        End Select
                                                    End If
                                                Next
                                            End If
                                        Next
                                    End If
                                    '///////////////////////////////////////////////////////////////////////////////
                                    If Not PrcAct Then Exit Sub
                                    '///////////////////////////////////////////////////////////////////////////////
                                    If PurGrp.Checked Then
                                        ' The group dictionary is opened for write, and each group
                                        ' is opened for write in the loop so it can be erased.
                                        Dim GrpDic As DBDictionary = Trn.GetObject(BrxDwg.GroupDictionaryId, OpenMode.ForWrite)
                                        For Each GrpIt As System.Collections.DictionaryEntry In GrpDic
                                            ' Each dictionary value is a group id, opened through
                                            ' the transaction.
                                            Dim DtbGrp As Group = Trn.GetObject(GrpIt.Value, OpenMode.ForWrite)
                                            ' Empty groups are always erased; groups with members
                                            ' are erased only when PurGrA is also checked.
                                            If DtbGrp.NumEntities = 0 Then
                                                DtbGrp.Erase()
                                                Drw = True
                                            Else
                                                If PurGrA.Checked Then
                                                    DtbGrp.Erase()
                                                    Drw = True
                                                End If
                                            End If
                                        Next
                                    End If

                                    ' PurPcf removes every named page setup stored in the plot
                                    ' settings dictionary.
                                    If PurPcf.Checked Then
                                        Dim DbPcf As DBDictionary = Trn.GetObject(BrxDwg.PlotSettingsDictionaryId, OpenMode.ForWrite)
                                        For Each VbPcf As System.Collections.DictionaryEntry In DbPcf
                                            Dim AdPcf As PlotSettings = Trn.GetObject(VbPcf.Value, OpenMode.ForRead)
                                            ' The entry is removed by the settings object's id,
                                            ' and each entry marks the drawing changed.
                                            DbPcf.Remove(AdPcf.Id)
                                            Drw = True
                                        Next
                                    End If

                                    ' One collection gathers the candidates from every checked
                                    ' table, so the loop below purges them all together.
                                    Dim ObjIdCol As New ObjectIdCollection

                                    ' Xref-dependent records join the purge set only when PurDep
                                    ' is checked. The same rule holds for every table below.
                                    If PurAid.Checked Then
                                        ' RegApp records are candidates for the shared purge set.
                                        ' Purge later keeps only the ones that nothing references.
                                        Dim RegSym As RegAppTable = Trn.GetObject(BrxDwg.RegAppTableId, OpenMode.ForRead)
                                        For Each AppId As ObjectId In RegSym
                                            Dim ApeId As RegAppTableRecord = Trn.GetObject(AppId, OpenMode.ForRead)
                                            If Not ApeId.IsDependent Then
                                                ObjIdCol.Add(AppId)
                                            Else
                                                If PurDep.Checked Then ObjIdCol.Add(AppId)
                                            End If
                                        Next
                                    End If

                                    If PurAnn.Checked Then
                                        Dim ObjCon As ObjectContextManager = BrxDwg.ObjectContextManager
                                        If Not ObjCon Is Nothing Then
                                            ' Annotation scales are found in the context
                                            ' collection named "ACDB_ANNOTATIONSCALES". A drawing
                                            ' without that collection adds no ids.
                                            Dim ObjCol As ObjectContextCollection = ObjCon.GetContextCollection("ACDB_ANNOTATIONSCALES")
                                            If Not ObjCol Is Nothing Then
                                                For Each ObjCtx As ObjectContext In ObjCol
                                                    If TypeOf ObjCtx Is AnnotationScale Then
                                                        ' Annotation scales are purged like table records,
                                                        ' through an ObjectId built from each scale's unique
                                                        ' identifier.
                                                        ObjIdCol.Add(New ObjectId(ObjCtx.UniqueIdentifier))
                                                    End If
                                                Next
                                            End If
                                        End If
                                    End If

                                    ' Every block record is a candidate, including layout and
                                    ' model space records. The purge call narrows the set to
                                    ' records that nothing references.
                                    If PurBlk.Checked Then
                                        Dim BlkSym As BlockTable = BrxDwg.BlockTableId.GetObject(0)
                                        For Each BlkTblRec As ObjectId In BlkSym
                                            Dim BlkRef As BlockTableRecord = Trn.GetObject(BlkTblRec, OpenMode.ForRead)
                                            If Not BlkRef.IsDependent Then
                                                ObjIdCol.Add(BlkTblRec)
                                            Else
                                                If PurDep.Checked Then ObjIdCol.Add(BlkTblRec)
                                            End If
                                        Next
                                    End If

                                    ' Dimension styles follow the same candidate rule as the other
                                    ' tables: a style that is not xref-dependent is always added.
                                    If PurDim.Checked Then
                                        Dim DimSym As DimStyleTable = Trn.GetObject(BrxDwg.DimStyleTableId, OpenMode.ForRead)
                                        For Each DimId As ObjectId In DimSym
                                            Dim DtbDim As DimStyleTableRecord = Trn.GetObject(DimId, OpenMode.ForRead)
                                            If Not DtbDim.IsDependent Then
                                                ObjIdCol.Add(DimId)
                                            Else
                                                If PurDep.Checked Then ObjIdCol.Add(DimId)
                                            End If
                                        Next
                                    End If

                                    ' Linetype records join the set under the same rule, and Purge
                                    ' later drops every linetype still in use.
                                    If PurLtp.Checked Then
                                        Dim LtpSym As LinetypeTable = Trn.GetObject(BrxDwg.LinetypeTableId, OpenMode.ForRead)
                                        For Each LtpId As ObjectId In LtpSym
                                            Dim LtpRef As LinetypeTableRecord = Trn.GetObject(LtpId, OpenMode.ForRead)
                                            If Not LtpRef.IsDependent Then
                                                ObjIdCol.Add(LtpId)
                                            Else
                                                If PurDep.Checked Then ObjIdCol.Add(LtpId)
                                            End If
                                        Next
                                    End If

                                    ' Text styles join the shared set under the same rule.
                                    If PurSty.Checked Then
                                        Dim StySym As TextStyleTable = Trn.GetObject(BrxDwg.TextStyleTableId, OpenMode.ForRead)
                                        For Each StyId As ObjectId In StySym
                                            Dim StyRef As TextStyleTableRecord = Trn.GetObject(StyId, OpenMode.ForRead)
                                            If Not StyRef.IsDependent Then
                                                ObjIdCol.Add(StyId)
                                            Else
                                                If PurDep.Checked Then ObjIdCol.Add(StyId)
                                            End If
                                        Next
                                    End If

                                    ' UCS records join the shared set under the same rule.
                                    If PurUcs.Checked Then
                                        Dim UcsSym As UcsTable = Trn.GetObject(BrxDwg.UcsTableId, OpenMode.ForRead)
                                        For Each UcsId As ObjectId In UcsSym
                                            Dim UcsRef As UcsTableRecord = Trn.GetObject(UcsId, OpenMode.ForRead)
                                            If Not UcsRef.IsDependent Then
                                                ObjIdCol.Add(UcsId)
                                            Else
                                                If PurDep.Checked Then ObjIdCol.Add(UcsId)
                                            End If
                                        Next
                                    End If

                                    ' View records join the shared set under the same rule.
                                    If PurVue.Checked Then
                                        Dim VueSym As ViewTable = Trn.GetObject(BrxDwg.ViewTableId, OpenMode.ForRead)
                                        For Each VueId As ObjectId In VueSym
                                            Dim VueRef As ViewTableRecord = Trn.GetObject(VueId, OpenMode.ForRead)
                                            If Not VueRef.IsDependent Then
                                                ObjIdCol.Add(VueId)
                                            Else
                                                If PurDep.Checked Then ObjIdCol.Add(VueId)
                                            End If
                                        Next
                                    End If

                                    ' Purge narrows the collection to records nothing references.
                                    ' Erasing them can free others, such as a block whose only
                                    ' insert sat inside another purged block. So the loop repeats:
                                    ' each pass purges, erases what is left, and carries the ids
                                    ' that were not erased into the next pass. It stops when a
                                    ' pass finds nothing purgeable, or after 25 passes.
                                    If ObjIdCol.Count > 0 Then
                                        ' IdxCtr counts the passes and is checked against the cap
                                        ' of 25 at the end of each pass.
                                        Dim IdxCtr As Integer = 0
                                        ' IdxDne ends the loop, either when a pass finds nothing
                                        ' to purge or when the cap is reached.
                                        Dim IdxDne As Boolean = False
                                        Do
                                            IdxCtr += 1
                                            ' RepCol starts as every candidate of this pass, and
                                            ' each id erased below is taken out of it. What
                                            ' remains is the set to try again: with 10 candidates
                                            ' of which 3 are erased, the next pass checks the
                                            ' other 7.
                                            Dim RepCol As New ObjectIdCollection
                                            ' RepCol begins each pass as a copy of every
                                            ' candidate, taken before Purge narrows ObjIdCol.
                                            For Each ObjId As ObjectId In ObjIdCol
                                                RepCol.Add(ObjId)
                                            Next

                                            ' After this call ObjIdCol holds only the ids that
                                            ' nothing in the drawing references; referenced ids
                                            ' are removed from it.
                                            BrxDwg.Purge(ObjIdCol)

                                            ' An empty collection after Purge means nothing among
                                            ' the candidates is unreferenced, and the loop stops.
                                            If ObjIdCol.Count > 0 Then
                                                For Each ObjId As ObjectId In ObjIdCol
                                                    ' Each purgeable id is opened for write so that it
                                                    ' can be erased.
                                                    Dim DtbObj As DBObject = Trn.GetObject(ObjId, OpenMode.ForWrite)
                                                    ' An Erase that throws leaves the id in RepCol, so
                                                    ' it is tried again on the next pass.
                                                    Try
                                                        DtbObj.Erase()
                                                        ' Removing the erased id from RepCol keeps it out of
                                                        ' the next pass.
                                                        RepCol.Remove(ObjId)
                                                        Drw = True
                                                    Catch ex As Exception
                                                    End Try
                                                Next

                                                ' ObjIdCol is rebuilt from RepCol, so the next pass
                                                ' retries both the referenced ids and those that
                                                ' failed to erase.
                                                ObjIdCol.Clear()
                                                For Each ObjId As ObjectId In RepCol
                                                    ObjIdCol.Add(ObjId)
                                                Next
                                            Else
                                                ' A pass with nothing purgeable ends the loop. The
                                                ' ids that are still referenced stay in ObjIdCol.
                                                IdxDne = True
                                            End If

                                            ' Caps the work at 25 passes, even when some ids keep
                                            ' failing to erase and the collection never empties.
                                            If IdxCtr >= 25 Then IdxDne = True
                                        Loop Until IdxDne
                                    End If

                                    ' Layers are collected after the other tables have been
                                    ' erased. A layer used only by objects removed above therefore
                                    ' already counts as unreferenced here. ObjIdCol may still hold
                                    ' ids left over when the loop above stopped at its cap.
                                    If PurLay.Checked Then
                                        ' Every layer that is not dependent, and dependent layers
                                        ' when PurDep is checked, are added to whatever ObjIdCol
                                        ' still holds.
                                        For Each LyrId As ObjectId In LayTbl
                                            Dim LayTblRec As LayerTableRecord = Trn.GetObject(LyrId, OpenMode.ForRead)
                                            If Not LayTblRec.IsDependent Then
                                                ObjIdCol.Add(LyrId)
                                            Else
                                                If PurDep.Checked Then ObjIdCol.Add(LyrId)
                                            End If
                                        Next

                                        ' A single purge pass; every layer left in the collection
                                        ' after it is erased.
                                        BrxDwg.Purge(ObjIdCol)
                                        ' After Purge, every id left is erased, whatever table it
                                        ' came from.
                                        For Each LyrId As ObjectId In ObjIdCol
                                            Dim DtbObj As DBObject = Trn.GetObject(LyrId, OpenMode.ForWrite)
                                            ' This Erase is not wrapped in Try. An exception here
                                            ' leaves the Using block before Commit, and the
                                            ' transaction is then aborted as described above.
                                            DtbObj.Erase()
                                            Drw = True
                                        Next

                                        ' Checking this option always marks the drawing for
                                        ' saving, even when no layer was removed.
                                        Drw = True
                                    End If

                                ' Redefine handles each row of RedGrd, giving a block name and the
                                ' drawing to take the definition from.
                                Case "Redefine"
                                    For Grd As Integer = 0 To RedGrd.RowCount - 1
                                        Dim RedBlk As String = RedGrd.Item(0, Grd).Value
                                        Dim RedFil As String = RedGrd.Item(1, Grd).Value
                                        ' RedefineBlock receives this open database, the block
                                        ' name, the source file and the three option flags. Its
                                        ' Boolean result chooses between the log line and the
                                        ' editor message.
                                        If BlockRedefine.RedefineBlock(BrxDwg, RedBlk, RedFil, RedAtt.Checked, RedPos.Checked, RedWid.Checked) Then
                                            If CreLog.Checked Then My.Computer.FileSystem.WriteAllText(LogFil, String.Format("[{0}] Block {1} redefined from drawing {2}" & vbCrLf, Now.ToString, RedBlk, RedFil), True)
                                            Drw = True
                                        Else
                                            ' The failure message names both the block and the
                                            ' drawing being processed, and the remaining rows
                                            ' still run.
                                            SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Error Redefining [" & RedBlk & "] in [" & DwgFil & "]", True)
                                        End If
                                    Next
                                ' Rename applies each row of RenGrd, giving the kind of table, the
                                ' old name and the new name.
                                Case "Rename"
                                    For Grd As Integer = 0 To RenGrd.RowCount - 1
                                        ' Column 0 is matched exactly against the case labels
                                        ' below, such as "Layer". A value with no matching label
                                        ' does nothing.
                                        Dim RenTbl As String = RenGrd.Item(0, Grd).Value
                                        Dim RenFrm As String = RenGrd.Item(1, Grd).Value
                                        Dim RenTto As String = RenGrd.Item(2, Grd).Value

                                        ' Table records are renamed only when the old name exists
                                        ' and the new one does not. Groups and layouts are matched
                                        ' ignoring case, and a rename that throws is ignored.
                                        Select Case RenTbl
                                            Case "Block"
                                                Dim BlkSym As BlockTable = BrxDwg.BlockTableId.GetObject(0)
                                                ' For table records the lookups use the names as
                                                ' typed, and a rename is attempted only when the old
                                                ' name exists and the new one is free.
                                                If BlkSym.Has(RenFrm) AndAlso Not BlkSym.Has(RenTto) Then
                                                    Dim BtrBlk As BlockTableRecord = Trn.GetObject(BlkSym.Item(RenFrm), OpenMode.ForWrite)
                                                    BtrBlk.Name = RenTto
                                                    Drw = True
                                                End If
                                            Case "DimStyle"
                                                Dim DimTbl As DimStyleTable = BrxDwg.DimStyleTableId.GetObject(OpenMode.ForRead)
                                                If DimTbl.Has(RenFrm) AndAlso Not DimTbl.Has(RenTto) Then
                                                    Dim DimRef As DimStyleTableRecord = Trn.GetObject(DimTbl.Item(RenFrm), OpenMode.ForWrite)
                                                    DimRef.Name = RenTto
                                                    Drw = True
                                                End If
                                            Case "Group"
                                                Dim BdbDic As DBDictionary = Trn.GetObject(BrxDwg.GroupDictionaryId, OpenMode.ForRead)
                                                For Each BdbIte As System.Collections.DictionaryEntry In BdbDic
                                                    Dim GrpDic As Group = Trn.GetObject(BdbIte.Value, OpenMode.ForWrite)
                                                    ' Every group whose name matches the old name,
                                                    ' ignoring case, gets the new name.
                                                    If GrpDic.Name.ToUpper = RenFrm.ToUpper Then
                                                        Try
                                                            GrpDic.Name = RenTto
                                                            Drw = True
                                                        Catch ex As Exception
                                                        End Try
                                                    End If
                                                Next
                                            Case "Layer"
                                                Dim LaySym As LayerTable = BrxDwg.LayerTableId.GetObject(OpenMode.ForRead)
                                                If LaySym.Has(RenFrm) AndAlso Not LaySym.Has(RenTto) Then
                                                    Dim LayRef As LayerTableRecord = Trn.GetObject(LaySym.Item(RenFrm), OpenMode.ForWrite)
                                                    LayRef.Name = RenTto
                                                    Drw = True
                                                End If
                                            ' Layouts are reached through their block records,
                                            ' because each layout block record carries its
                                            ' LayoutId.
                                            Case "Layout"
                                                Dim BlkSym As BlockTable = BrxDwg.BlockTableId.GetObject(OpenMode.ForRead)
                                                For Each BlkTblRec As ObjectId In BlkSym
                                                    Dim BtrLay As BlockTableRecord = Trn.GetObject(BlkTblRec, OpenMode.ForRead)
                                                    ' Only records that are layouts are used. Ordinary
                                                    ' block definitions are skipped.
                                                    If BtrLay.IsLayout Then
                                                        Dim LutLay As Layout = Trn.GetObject(BtrLay.LayoutId, OpenMode.ForWrite)
                                                        ' The Model layout is never renamed.
                                                        If Not LutLay.LayoutName.ToUpper = "MODEL" Then
                                                            ' The old name is matched ignoring case, so "sheet1"
                                                            ' renames a layout called "Sheet1".
                                                            If LutLay.LayoutName.ToUpper = RenFrm.ToUpper Then
                                                                Try
                                                                    LutLay.LayoutName = RenTto
                                                                    Drw = True
                                                                Catch ex As Exception
                                                                End Try
                                                            End If
                                                        End If
                                                    End If
                                                Next
                                            ' Linetypes, text styles, UCS records and views below
                                            ' use the same existence checks as blocks.
                                            Case "Linetype"
                                                Dim LinSym As LinetypeTable = BrxDwg.LinetypeTableId.GetObject(OpenMode.ForRead)
                                                If LinSym.Has(RenFrm) AndAlso Not LinSym.Has(RenTto) Then
                                                    Dim LtpRef As LinetypeTableRecord = Trn.GetObject(LinSym.Item(RenFrm), OpenMode.ForWrite)
                                                    LtpRef.Name = RenTto
                                                    Drw = True
                                                End If
                                            Case "TextStyle"
                                                Dim StyTbl As TextStyleTable = BrxDwg.TextStyleTableId.GetObject(OpenMode.ForRead)
                                                If StyTbl.Has(RenFrm) AndAlso Not StyTbl.Has(RenTto) Then
                                                    Dim StyRef As TextStyleTableRecord = Trn.GetObject(StyTbl.Item(RenFrm), OpenMode.ForWrite)
                                                    StyRef.Name = RenTto
                                                    Drw = True
                                                End If
                                            Case "UCS"
                                                Dim UcsTbl As UcsTable = BrxDwg.UcsTableId.GetObject(OpenMode.ForRead)
                                                If UcsTbl.Has(RenFrm) AndAlso Not UcsTbl.Has(RenTto) Then
                                                    Dim UcsRef As UcsTableRecord = Trn.GetObject(UcsTbl.Item(RenFrm), OpenMode.ForWrite)
                                                    UcsRef.Name = RenTto
                                                    Drw = True
                                                End If

                                            Case "View"
                                                Dim VueTbl As ViewTable = BrxDwg.ViewTableId.GetObject(OpenMode.ForRead)
                                                If VueTbl.Has(RenFrm) AndAlso Not VueTbl.Has(RenTto) Then
                                                    Dim VueRef As ViewTableRecord = Trn.GetObject(VueTbl.Item(RenFrm), OpenMode.ForWrite)
                                                    VueRef.Name = RenTto
                                                    Drw = True
                                                End If
                                        End Select
                                    Next
                                ' Repath rewrites xref, image and font file paths using the rows
                                ' of RepathPrcGrd.
                                Case "Repath"
                                    Dim ShpReq As Boolean
                                    Dim StyReq As Boolean
                                    Dim ImgReq As Boolean
                                    Dim XrfReq As Boolean
                                    ' This first pass only notes which kinds of rows exist, so the
                                    ' drawing is walked only for the kinds needed.
                                    For Grd As Short = 0 To RepathPrcGrd.RowCount - 1
                                        ' The kind in column 0 is compared exactly, so "xref" in
                                        ' lower case sets no flag.
                                        If RepathPrcGrd.Item(0, Grd).Value = "Shape" Then ShpReq = True
                                        If RepathPrcGrd.Item(0, Grd).Value = "Style" Then StyReq = True
                                        If RepathPrcGrd.Item(0, Grd).Value = "Image" Then ImgReq = True
                                        If RepathPrcGrd.Item(0, Grd).Value = "Xref" Then XrfReq = True
                                    Next

                                    ' Inserts and images are found by walking every block record,
                                    ' so they are also found inside nested block definitions.
                                    If ImgReq Or XrfReq Then
                                        For Each BlkTblRec As ObjectId In BlkTbl
                                            ' Each record is opened so its entities can be
                                            ' enumerated.
                                            Dim BtrBlk As BlockTableRecord = Trn.GetObject(BlkTblRec, OpenMode.ForWrite)
                                            For Each Obj As ObjectId In BtrBlk
                                                Dim AdsObj As Entity = Trn.GetObject(Obj, OpenMode.ForRead)
                                                ' Only inserts and raster images are handled here.
                                                ' Every other entity type is passed over.
                                                Select Case AdsObj.GetType().Name
                                                    Case "BlockReference"
                                                        ' Every Xref row is applied in turn to the same
                                                        ' insert. The path is read again for each row, so
                                                        ' later rows work on the result of earlier ones.
                                                        For Ctr As Short = 0 To RepathPrcGrd.RowCount - 1
                                                            ' CStr turns an empty cell into an empty string, so
                                                            ' an empty kind matches no row type.
                                                            If CStr(RepathPrcGrd.Item(0, Ctr).Value) = "Xref" Then
                                                                Dim AdXrf As BlockReference = AdsObj
                                                                Dim AdsXrf As BlockTableRecord = Trn.GetObject(AdXrf.BlockTableRecord, OpenMode.ForWrite)
                                                                ' Inserts of ordinary blocks are passed over. Only
                                                                ' definitions that come from an external reference
                                                                ' are repathed.
                                                                If AdsXrf.IsFromExternalReference Then
                                                                    ' Column 1 holds the new text, column 2 the old text
                                                                    ' and column 3 the position value; they go to
                                                                    ' StrRepPos in that order.
                                                                    Dim NewStr As String = RepathPrcGrd.Item(1, Ctr).Value
                                                                    Dim OldStr As String = RepathPrcGrd.Item(2, Ctr).Value
                                                                    Dim PthStr As String = RepathPrcGrd.Item(3, Ctr).Value
                                                                    Dim AdsPth As String = AdsXrf.PathName
                                                                    ' StrRepPos gets the current path, the old text, the
                                                                    ' position value and the new text. Its result is
                                                                    ' compared with the current path on the next lines.
                                                                    Dim StrPth As String = GenStrings.StrRepPos(AdsPth, OldStr, PthStr, NewStr)
                                                                    ' Old and new paths are compared ignoring case, so a
                                                                    ' result that differs only in case is neither
                                                                    ' written nor logged.
                                                                    If Not StrPth.ToUpper = AdsPth.ToUpper Then
                                                                        AdsXrf.PathName = StrPth
                                                                        If CreLog.Checked Then My.Computer.FileSystem.WriteAllText(LogFil, String.Format("[{0}] Xref {1}, path changed from {2} to {3}" & vbCrLf, Now.ToString, AdsXrf.Name, AdsPth, StrPth), True)
                                                                        Drw = True
                                                                    End If
                                                                End If
                                                            End If
                                                        Next
                                                    Case "RasterImage"
                                                        For Grd As Short = 0 To RepathPrcGrd.RowCount - 1
                                                            If CStr(RepathPrcGrd.Item(0, Grd).Value) = "Image" Then
                                                                ' The entity is cast to RasterImage to reach the id
                                                                ' of its image definition.
                                                                Dim ImgRef As RasterImage = AdsObj
                                                                ' The definition is opened for write, and False
                                                                ' means an erased definition is not opened.
                                                                Dim ImgDef As RasterImageDef = Trn.GetObject(ImgRef.ImageDefId, OpenMode.ForWrite, False)
                                                                Dim NewStr As String = RepathPrcGrd.Item(1, Grd).Value
                                                                Dim OldStr As String = RepathPrcGrd.Item(2, Grd).Value
                                                                Dim PthStr As String = RepathPrcGrd.Item(3, Grd).Value
                                                                ' The image path is read from the definition's
                                                                ' SourceFileName, so every image that shares a
                                                                ' definition takes the change once.
                                                                Dim AdsPth As String = ImgDef.SourceFileName
                                                                Dim StrPth As String = GenStrings.StrRepPos(AdsPth, OldStr, PthStr, NewStr)
                                                                If Not StrPth.ToUpper = AdsPth.ToUpper Then
                                                                    ImgDef.SourceFileName = StrPth
                                                                    ' The log names the image by the new path's file
                                                                    ' name without its extension.
                                                                    If CreLog.Checked Then My.Computer.FileSystem.WriteAllText(LogFil, String.Format("[{0}] Image {1}, path changed from {2} to {3}" & vbCrLf, Now.ToString, IO.Path.GetFileNameWithoutExtension(StrPth), AdsPth, StrPth), True)
                                                                    Drw = True
                                                                End If
                                                            End If
                                                        Next
                                                End Select
                                            Next
                                        Next
                                    End If

                                    ' Style and Shape rows are applied to every text style in the
                                    ' table.
                                    If ShpReq Or StyReq Then
                                        Dim StySym As TextStyleTable = BrxDwg.TextStyleTableId.GetObject(0)
                                        For Each StyId As ObjectId In StySym
                                            ' Every style is opened for write, whether or not any
                                            ' row will change it.
                                            Dim StyRef As TextStyleTableRecord = Trn.GetObject(StyId, OpenMode.ForWrite)
                                            For Grd As Short = 0 To RepathPrcGrd.RowCount - 1
                                                Dim StrTyp As String = RepathPrcGrd.Item(0, Grd).Value
                                                ' Style and Shape rows are both applied to the font
                                                ' file name of every text style.
                                                If StrTyp = "Style" Or StrTyp = "Shape" Then
                                                    Dim NewStr As String = RepathPrcGrd.Item(1, Grd).Value
                                                    Dim OldStr As String = RepathPrcGrd.Item(2, Grd).Value
                                                    Dim PthStr As String = RepathPrcGrd.Item(3, Grd).Value
                                                    ' FileName is the style's font file, and it is the
                                                    ' only path changed here.
                                                    Dim AdsPth As String = StyRef.FileName
                                                    Dim StrPth As String = GenStrings.StrRepPos(AdsPth, OldStr, PthStr, NewStr)
                                                    If Not StrPth.ToUpper = AdsPth.ToUpper Then
                                                        StyRef.FileName = StrPth
                                                        If CreLog.Checked Then My.Computer.FileSystem.WriteAllText(LogFil, String.Format("[{0}] Style {1}, path changed from {2} to {3}" & vbCrLf, Now.ToString, StyRef.Name, AdsPth, StrPth), True)
                                                        Drw = True
                                                    End If
                                                End If
                                            Next
                                        Next
                                    End If
                                ' Replace runs the replace rules on every entity in every block
                                ' record, in addition to creating any layers and linetypes that
                                ' the rules name.
                                Case "Replace"
                                    Dim ReplLst As List(Of RepRec)

                                    ' The rules fetched with "*" apply to every entity, whatever
                                    ' its type.
                                    ReplLst = ReplaceRules("*")
                                    ' Each list below holds the rules for one entity kind. The
                                    ' type switch further down decides which list an entity uses.
                                    Dim ArcLst As List(Of RepRec) = ReplaceRules("ObjArc")
                                    Dim BrfLst As List(Of RepRec) = ReplaceRules("ObjBlockReference")
                                    Dim AttLst As List(Of RepRec) = ReplaceRules("ObjAttribute")
                                    Dim CirLst As List(Of RepRec) = ReplaceRules("ObjCircle")
                                    Dim DimLst As List(Of RepRec) = ReplaceRules("ObjDimension")
                                    Dim EllLst As List(Of RepRec) = ReplaceRules("ObjEllipse")
                                    Dim FacLst As List(Of RepRec) = ReplaceRules("ObjFace")
                                    Dim HatLst As List(Of RepRec) = ReplaceRules("ObjHatch")
                                    Dim Im1Lst As List(Of RepRec) = ReplaceRules("ObjRasterImage")
                                    Dim LeaLst As List(Of RepRec) = ReplaceRules("ObjLeader")
                                    Dim LinLst As List(Of RepRec) = ReplaceRules("ObjLine")
                                    Dim McLLst As List(Of RepRec) = ReplaceRules("ObjMline")
                                    Dim MleLst As List(Of RepRec) = ReplaceRules("ObjMLeader")
                                    Dim MtxLst As List(Of RepRec) = ReplaceRules("ObjMText")
                                    Dim Pl2Lst As List(Of RepRec) = ReplaceRules("Obj2dPolyline")
                                    Dim Pl3Lst As List(Of RepRec) = ReplaceRules("Obj3dPolyline")
                                    Dim PlyLst As List(Of RepRec) = ReplaceRules("ObjPolyline")
                                    Dim PntLst As List(Of RepRec) = ReplaceRules("ObjPoint")
                                    Dim RayLst As List(Of RepRec) = ReplaceRules("ObjRay")
                                    Dim RgnLst As List(Of RepRec) = ReplaceRules("ObjRegion")
                                    Dim ShLLst As List(Of RepRec) = ReplaceRules("ObjSolid")
                                    Dim SlDLst As List(Of RepRec) = ReplaceRules("Obj3dSolid")
                                    Dim SplLst As List(Of RepRec) = ReplaceRules("ObjSpline")
                                    Dim TblLst As List(Of RepRec) = ReplaceRules("ObjTable")
                                    Dim TxtLst As List(Of RepRec) = ReplaceRules("ObjText")
                                    Dim xlnLst As List(Of RepRec) = ReplaceRules("ObjXline")

                                    ' Replace unlocks every locked layer that is not
                                    ' xref-dependent, so objects on it can be edited. Each name
                                    ' goes into LayerRelock, and the block after the command loop
                                    ' locks those layers again before saving.
                                    For Each LayId As ObjectId In LayTbl
                                        ' Every layer is opened for read and upgraded only when it
                                        ' is both locked and not dependent.
                                        Dim LayTblRec As LayerTableRecord = Trn.GetObject(LayId, OpenMode.ForRead)
                                        If Not LayTblRec.IsDependent Then
                                            If LayTblRec.IsLocked Then
                                                ' The name is recorded before unlocking, so the
                                                ' block after the command loop can lock exactly
                                                ' these layers again.
                                                LayerRelock.Add(LayTblRec.Name)
                                                LayTblRec.UpgradeOpen()
                                                LayTblRec.IsLocked = False
                                            End If
                                        End If
                                    Next

                                    ' Layers and linetypes named by replace rules are made to
                                    ' exist before any object is edited, so a rule can move
                                    ' objects onto them. Each record's RepDat is a "¦"-separated
                                    ' list of operations, and each operation is a "»"-separated
                                    ' list of fields. Field 0 is the kind and field 2 the name.
                                    For Each RplRec As RepRec In ReplaceData
                                        ' Each operation in RepDat is handled on its own. The
                                        ' operation kind and name are taken from its fields.
                                        Dim RepLyr As String() = RplRec.RepDat.Split("¦")
                                        For Each RepInf As String In RepLyr
                                            ' After splitting, field 0 names the kind of operation
                                            ' and field 2 the target name used below.
                                            Dim RepFld As String() = RepInf.Split("»")
                                            Select Case RepFld(0)
                                                Case "Layer"
                                                    ' A layer that already exists is left unchanged.
                                                    ' Only a missing one is created, with default
                                                    ' properties and only its name set.
                                                    If Not LayTbl.Has(RepFld(2)) Then
                                                        ' The new record gets only a name, so the layer
                                                        ' takes the default colour, linetype and other
                                                        ' defaults.
                                                        Dim LtrOut As New LayerTableRecord
                                                        LtrOut.Name = RepFld(2)
                                                        ' The table is upgraded before Add, because it was
                                                        ' opened for read at the start of the transaction.
                                                        LayTbl.UpgradeOpen()
                                                        LayTbl.Add(LtrOut)
                                                        ' A new record has to be registered with the
                                                        ' transaction so it is committed with the other
                                                        ' changes.
                                                        Trn.AddNewlyCreatedDBObject(LtrOut, True)
                                                        If CreLog.Checked Then My.Computer.FileSystem.WriteAllText(LogFil, String.Format("[{0}] Layer {1} Added" & vbCrLf, Now.ToString, RepFld(2)), True)
                                                    End If

                                                Case "Linetype"
                                                    ' Only missing linetypes are loaded. An existing one
                                                    ' is used as it stands.
                                                    If Not LinTbl.Has(RepFld(2)) Then
                                                        Try
                                                            ' If loading fails the error is ignored and the
                                                            ' rules run without that linetype.
                                                            LinTbl.Database.LoadLineTypeFile(RepFld(2), "ACAD.LIN")
                                                            If CreLog.Checked Then My.Computer.FileSystem.WriteAllText(LogFil, String.Format("[{0}] Linetype {1} Loaded" & vbCrLf, Now.ToString, RepFld(3)), True)
                                                        Catch eX As Exception

                                                        End Try
                                                    End If
                                            End Select
                                        Next
                                    Next

                                    ' Each block record is opened so that its entities can be
                                    ' given to the rules.
                                    For Each BlkTblRec As ObjectId In BlkTbl
                                        Dim BtrBlk As BlockTableRecord = Trn.GetObject(BlkTblRec, OpenMode.ForWrite)
                                        For Each Obj As ObjectId In BtrBlk
                                            ' Each entity is opened for read, and ReplaceEval
                                            ' receives it in that state.
                                            Dim AdsObj As Entity = Trn.GetObject(Obj, OpenMode.ForRead)
                                            ' Rules fetched with "*" run against every entity,
                                            ' before any type-specific rules.
                                            If ReplLst.Count > 0 Then
                                                For Each RplRec As RepRec In ReplLst
                                                    ' The Boolean that ReplaceEval returns is taken as
                                                    ' "changed", and any True marks the drawing.
                                                    If ReplaceEval(AdsObj, RplRec) Then Drw = True
                                                Next
                                            End If

                                            ' The exact class name picks the branch: inserts,
                                            ' multileaders, or the type switch for everything
                                            ' else.
                                            Dim ObjNam As String = AdsObj.GetType().Name
                                            If ObjNam = "BlockReference" Then
                                                Dim BtrObj As BlockReference = AdsObj
                                                ' The definition is opened so its name can be
                                                ' compared with the BlockName fields of the
                                                ' attribute rules.
                                                Dim BtrFnd As BlockTableRecord = Trn.GetObject(BtrObj.BlockTableRecord, OpenMode.ForRead)
                                                If BrfLst.Count > 0 Then
                                                    For Each RplRec As RepRec In BrfLst
                                                        If ReplaceEval(AdsObj, RplRec) Then Drw = True
                                                    Next
                                                End If

                                                If AttLst.Count > 0 Then
                                                    ' Example: with two attribute rules naming "DOOR"
                                                    ' and "WIN", a DOOR insert fails the second rule and
                                                    ' a WIN insert fails the first, so neither insert
                                                    ' runs any attribute rule.
                                                    Dim AttOBK As Boolean = True
                                                    For Each RplRec As RepRec In AttLst
                                                        ' The find data is split into operations, and each
                                                        ' operation into fields, in the same way RepDat is
                                                        ' split above.
                                                        Dim AttOpr As String() = RplRec.FndDat.Split("¦")
                                                        For Each AttInf As String In AttOpr
                                                            Dim AttFld As String() = AttInf.Split("»")
                                                            ' Attribute rules apply to an insert only if every
                                                            ' BlockName field in every attribute rule equals the
                                                            ' block's name, ignoring case. One mismatching rule
                                                            ' turns all attribute rules off for this insert;
                                                            ' rules without a BlockName field never block it.
                                                            If AttFld(0) = "BlockName" Then
                                                                If Not AttFld(2).ToUpper = BtrFnd.Name.ToUpper Then
                                                                    AttOBK = False
                                                                End If
                                                            End If
                                                        Next
                                                    Next

                                                    If AttOBK Then
                                                        If BtrObj.AttributeCollection.Count > 0 Then
                                                            Dim AttCol As AttributeCollection = BtrObj.AttributeCollection
                                                            For Each BlkAttId As ObjectId In AttCol
                                                                ' Each attribute reference is opened for write
                                                                ' before ReplaceEval can change it.
                                                                Dim AttRef As AttributeReference = BlkAttId.GetObject(OpenMode.ForWrite)
                                                                ' Every attribute rule runs on every attribute of
                                                                ' the insert, in list order.
                                                                For Each RplRec As RepRec In AttLst
                                                                    If ReplaceEval(AttRef, RplRec) Then
                                                                        ' AdjustAlignment relies on the working database, so
                                                                        ' this drawing is made the working one for the call
                                                                        ' and the previous one is restored straight after.
                                                                        Dim AcmCur As Database = HostApplicationServices.WorkingDatabase
                                                                        HostApplicationServices.WorkingDatabase = BrxDwg
                                                                        AttRef.AdjustAlignment(BrxDwg)
                                                                        HostApplicationServices.WorkingDatabase = AcmCur
                                                                        Drw = True
                                                                    End If
                                                                Next
                                                            Next
                                                        End If
                                                    End If
                                                End If
                                            ElseIf ObjNam = "MLeader" Then
                                                If MleLst.Count > 0 Then
                                                    ' The multileader is cast so its MText can be read
                                                    ' and assigned back.
                                                    Dim McLObj As MLeader = AdsObj
                                                    For Each RplRec As RepRec In MleLst
                                                        ' Rules whose find or replace text holds "MText." are
                                                        ' aimed at the leader's text, not at the leader. The
                                                        ' prefix is removed from both fields, the rule runs
                                                        ' on the MText, and the edited text is assigned back
                                                        ' to the leader.
                                                        If (RplRec.FndDat & RplRec.RepDat).Contains("MText.") Then
                                                            Dim BtrFnd As MText = McLObj.MText
                                                            RplRec.FndDat = RplRec.FndDat.Replace("MText.", "")
                                                            RplRec.RepDat = RplRec.RepDat.Replace("MText.", "")
                                                            If ReplaceEval(BtrFnd, RplRec) Then
                                                                ' The leader was opened for read, so it is opened
                                                                ' for write before its text is replaced.
                                                                McLObj.UpgradeOpen()
                                                                McLObj.MText = BtrFnd
                                                                Drw = True
                                                            End If
                                                        Else
                                                            ' A rule without "MText." is given the multileader
                                                            ' itself.
                                                            If ReplaceEval(AdsObj, RplRec) Then Drw = True
                                                        End If
                                                    Next
                                                End If
                                            Else
                                                ' RepRul stays Nothing for any type name that has no
                                                ' list, and the check further down then skips the
                                                ' entity.
                                                Dim RepRul As List(Of RepRec) = Nothing
                                                Select Case AdsObj.GetType().Name
                                                    Case "Arc" : RepRul = ArcLst
                                                    Case "Circle" : RepRul = CirLst
                                                    Case "Ellipse" : RepRul = EllLst
                                                    Case "Face" : RepRul = FacLst
                                                    Case "Hatch" : RepRul = HatLst
                                                    Case "Leader" : RepRul = LeaLst
                                                    Case "Line" : RepRul = LinLst
                                                    Case "Mline" : RepRul = McLLst
                                                    Case "MText" : RepRul = MtxLst
                                                    Case "DBPoint" : RepRul = PntLst
                                                    Case "Polyline" : RepRul = PlyLst
                                                    Case "Polyline2d" : RepRul = Pl2Lst
                                                    Case "Polyline3d" : RepRul = Pl3Lst
                                                    Case "RasterImage" : RepRul = Im1Lst
                                                    Case "Ray" : RepRul = RayLst
                                                    Case "Region" : RepRul = RgnLst
                                                    Case "Solid" : RepRul = ShLLst
                                                    Case "Solid3d" : RepRul = SlDLst
                                                    Case "Spline" : RepRul = SplLst
                                                    Case "Table" : RepRul = TblLst
                                                    Case "DBText" : RepRul = TxtLst
                                                    Case "Xline" : RepRul = xlnLst
                                                    ' Types not named above fall through here. Only
                                                    ' names containing "Dimension" get a rule list.
                                                    Case Else
                                                        ' Every dimension class shares the ObjDimension
                                                        ' rules, since only the part "Dimension" of the type
                                                        ' name is tested.
                                                        If AdsObj.GetType().Name.Contains("Dimension") Then
                                                            RepRul = DimLst
                                                        End If
                                                End Select

                                                ' Both Nothing and an empty list skip the rules.
                                                If Not RepRul Is Nothing Then
                                                    If RepRul.Count > 0 Then
                                                        For Each RplRec As RepRec In RepRul
                                                            ' Each rule in the chosen list runs in turn. Any
                                                            ' True result logs the object and marks the drawing.
                                                            If ReplaceEval(AdsObj, RplRec) Then
                                                                ' Only the types chosen in this Select are logged
                                                                ' per object; inserts, attributes and multileaders
                                                                ' are not.
                                                                If CreLog.Checked Then My.Computer.FileSystem.WriteAllText(LogFil, String.Format("[{0}] Object of Type {1}, Handle {2} Processed" & vbCrLf, Now.ToString, AdsObj.GetType().Name, AdsObj.Handle.Value.ToString), True)
                                                                Drw = True
                                                            End If
                                                        Next
                                                    End If
                                                End If
                                            End If
                                        Next
                                    Next
                                ' SetVar sets drawing properties by name from VarGrd: column 0 is
                                ' the property name and column 1 the value.
                                Case "SetVar"
                                    ' The last grid row is never read.
                                    For Grd As Integer = 0 To VarGrd.RowCount - 2
                                        ' The property name is read from column 0 and is compared
                                        ' upper-cased only for TEXTSTYLE.
                                        Dim VarFld As String = VarGrd.Item(0, Grd).Value
                                        Dim VarVal As String = VarGrd.Item(1, Grd).Value
                                        ' TEXTSTYLE is set from a style name, which must exist in
                                        ' the drawing. Every other name is a Database property set
                                        ' by reflection.
                                        If VarFld.ToUpper.Equals("TEXTSTYLE") Then
                                            ' The text style table is opened for read only, to
                                            ' check the name and fetch its id.
                                            Dim BtrSty As TextStyleTable = BrxDwg.TextStyleTableId.GetObject(0)
                                            If BtrSty.Has(VarVal) Then
                                                ' Textstyle takes the style's ObjectId, not its
                                                ' name.
                                                BrxDwg.Textstyle = BtrSty.Item(VarVal)
                                                Drw = True
                                            Else
                                                SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Unable to set variable " & VarFld & " to " & VarVal & " in [" & DwgFil & "]", True)
                                            End If
                                        Else
                                            ' The current value's type decides how the text is
                                            ' converted. For a Double property "2.5" becomes 2.5,
                                            ' for a Point2d "10,20" becomes (10,20), and a Point3d
                                            ' needs three parts.
                                            Try
                                                ' CallByName reads the current value by property
                                                ' name. An unknown name throws, and the Catch below
                                                ' reports it.
                                                Dim TmpFld As Object = CallByName(BrxDwg, VarFld, CallType.Get)
                                                If TypeOf TmpFld Is Double Then
                                                    CallByName(BrxDwg, VarFld, CallType.Set, CDbl(VarVal))
                                                ElseIf TypeOf TmpFld Is Integer Then
                                                    CallByName(BrxDwg, VarFld, CallType.Set, CInt(VarVal))
                                                ElseIf TypeOf TmpFld Is Long Then
                                                    CallByName(BrxDwg, VarFld, CallType.Set, CLng(VarVal))
                                                ElseIf TypeOf TmpFld Is Point2d Then
                                                    Dim VarSpl() = VarVal.Split(",")
                                                    ' The split parts are strings and are converted to
                                                    ' Double when the Point2d is built.
                                                    Dim VarPnt As New Point2d(VarSpl(0), VarSpl(1))
                                                    CallByName(BrxDwg, VarFld, CallType.Set, VarPnt)
                                                ElseIf TypeOf TmpFld Is Point3d Then
                                                    Dim VarSpl() = VarVal.Split(",")
                                                    Dim VarPnt As New Point3d(VarSpl(0), VarSpl(1), VarSpl(2))
                                                    CallByName(BrxDwg, VarFld, CallType.Set, VarPnt)
                                                ElseIf TypeOf TmpFld Is Short Then
                                                    CallByName(BrxDwg, VarFld, CallType.Set, CShort(VarVal))
                                                ElseIf TypeOf TmpFld Is String Then
                                                    CallByName(BrxDwg, VarFld, CallType.Set, VarVal)
                                                Else
                                                    ' Types not listed above get the text unchanged, and
                                                    ' late binding handles any conversion.
                                                    CallByName(BrxDwg, VarFld, CallType.Set, VarVal)
                                                End If

                                                ' Drw is set only after the assignment returns
                                                ' without an error.
                                                Drw = True
                                            Catch ex As Exception
                                                ' A value that will not convert, or a property that
                                                ' cannot be set, is echoed to the editor; the
                                                ' remaining rows still run.
                                                SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Unable to set variable " & VarFld & " to " & VarVal & " in [" & DwgFil & "]", True)
                                            End Try
                                        End If
                                    Next
                                ' States runs each StaGrd row as a layer state operation, chosen
                                ' by the kind in column 0.
                                Case "States"
                                    If StaGrd.RowCount > 0 Then
                                        ' Names of loaded linetypes, upper-cased, that are neither
                                        ' erased nor xref-dependent. Import uses this list so a
                                        ' linetype is not loaded twice.
                                        Dim LtpLst As New List(Of String)
                                        For Each LtpId As ObjectId In LinTbl
                                            ' Each record is opened with openErased False, and the
                                            ' IsErased test below also skips erased records.
                                            Dim LtpRef As LinetypeTableRecord = Trn.GetObject(LtpId, OpenMode.ForRead, False)
                                            If Not LtpRef.IsErased Then
                                                If Not LtpRef.IsDependent Then
                                                    LtpLst.Add(LtpRef.Name.ToUpper)
                                                End If
                                            End If
                                        Next

                                        ' The same manager serves every row below.
                                        Dim MgrLay As LayerStateManager = BrxDwg.LayerStateManager
                                        For Grd As Integer = 0 To StaGrd.RowCount - 1
                                            ' Column 0 picks the operation and column 1 holds its
                                            ' value.
                                            Dim RowTyp As String = StaGrd.Item(0, Grd).Value
                                            Dim RowVal As String = StaGrd.Item(1, Grd).Value
                                            Select Case RowTyp
                                                Case "Delete"
                                                    If MgrLay.HasLayerState(RowVal) Then
                                                        ' A missing state is ignored and the next row runs.
                                                        MgrLay.DeleteLayerState(RowVal)
                                                    End If
                                                Case "Describe"
                                                    ' The value is "state=description", for example
                                                    ' "Plot=For plotting".
                                                    Dim DesSpl As String() = RowVal.Split("=")
                                                    ' Text after a second "=" is dropped: "Plot=A=B"
                                                    ' sets the description to "A".
                                                    If MgrLay.HasLayerState(DesSpl(0)) Then
                                                        MgrLay.SetLayerStateDescription(DesSpl(0), DesSpl(1))
                                                    End If
                                                Case "Export"
                                                    Try
                                                        ' False does not create the dictionary. When the
                                                        ' drawing has none, the error is caught and nothing
                                                        ' is exported.
                                                        Dim DwgDic As DBDictionary = Trn.GetObject(BrxDwg.LayerStateManager.LayerStatesDictionaryId(False), OpenMode.ForRead)
                                                        If DwgDic.Count > 0 Then
                                                            ' Each entry's key is a layer state name and is used
                                                            ' both as the state and as the file name.
                                                            For Each vsKey As DBDictionaryEntry In DwgDic
                                                                ' Each state is written into the folder given in the
                                                                ' value, as "<state name>.las".
                                                                MgrLay.ExportLayerState(vsKey.Key.ToString, RowVal & "\" & vsKey.Key.ToString & ".las")
                                                            Next
                                                        End If
                                                    Catch ex As Exception
                                                    End Try
                                                Case "Import"
                                                    ' Read with the system's default ANSI code page.
                                                    Using StrDwg As New IO.StreamReader(RowVal, System.Text.Encoding.Default)
                                                        Dim RowOld As String = ""
                                                        Dim RowNew As String = ""

                                                        ' The file is read line by line, and each line is
                                                        ' judged by the one before it. The line after a "1"
                                                        ' line is taken as a layer state name, and any
                                                        ' existing state of that name is deleted so the
                                                        ' import below can add it. The line after a "6" line
                                                        ' is taken as a linetype name and is loaded from
                                                        ' ACAD.LIN if missing, so the imported layers can
                                                        ' use it.
                                                        Do While StrDwg.Peek >= 0
                                                            ' Each line is trimmed, so padded lines such as "
                                                            ' 1" still match.
                                                            RowNew = StrDwg.ReadLine.Trim
                                                            If RowOld = "1" Then
                                                                If MgrLay.HasLayerState(RowNew) Then
                                                                    MgrLay.DeleteLayerState(RowNew)
                                                                End If
                                                            ElseIf RowOld = "6" Then
                                                                ' CONTINUOUS, in any case, is never loaded from
                                                                ' ACAD.LIN.
                                                                If Not RowNew.ToUpper = "CONTINUOUS" Then
                                                                    If Not LtpLst.Contains(RowNew.ToUpper) Then
                                                                        Try
                                                                            BrxDwg.LoadLineTypeFile(RowNew, "ACAD.LIN")
                                                                            ' Adding the name means a later "6" line with the
                                                                            ' same name is not loaded a second time.
                                                                            LtpLst.Add(RowNew.ToUpper)
                                                                        Catch ex As Exception
                                                                        End Try
                                                                    End If
                                                                End If
                                                            End If

                                                            ' The current line becomes the previous one for
                                                            ' judging the next line.
                                                            RowOld = RowNew
                                                        Loop

                                                        StrDwg.Close()
                                                    End Using

                                                    Try
                                                        ' The import reads the file again, after the
                                                        ' pre-pass has deleted clashing states and loaded
                                                        ' linetypes.
                                                        MgrLay.ImportLayerState(RowVal)
                                                    Catch ex As Exception
                                                        SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Error Processing [" & Path.GetFileNameWithoutExtension(DwgFil) & "] while importing [" & Path.GetFileNameWithoutExtension(RowVal) & "]", True)
                                                    End Try
                                                Case "Rename"
                                                    ' The value is "old=new". Nothing happens if the old
                                                    ' state is missing or the new name is already taken.
                                                    Dim RenSpl As String() = RowVal.Split("=")
                                                    ' Example: "Old=New" renames Old only when Old
                                                    ' exists and New does not.
                                                    If MgrLay.HasLayerState(RenSpl(0)) Then
                                                        If Not MgrLay.HasLayerState(RenSpl(1)) Then
                                                            MgrLay.RenameLayerState(RenSpl(0), RenSpl(1))
                                                        End If
                                                    End If
                                                Case "Restore"
                                                    ' Restoring a missing state is ignored.
                                                    If MgrLay.HasLayerState(RowVal) Then
                                                        ' Restores every part of the state, with no viewport
                                                        ' given.
                                                        MgrLay.RestoreLayerState(RowVal, ObjectId.Null, 0, LayerStateMasks.All)
                                                    End If
                                            End Select
                                        Next

                                        ' Any States row, even one that matched nothing, marks the
                                        ' drawing changed.
                                        Drw = True
                                    End If
                                ' Each collected line is "Kind¦fields¦path": the record kind first
                                ' and the drawing path last, so lines from many drawings can be
                                ' told apart. A dimension style Standard gives
                                ' "DimStyle¦Standard¦" followed by the path.
                                Case "Tables"
                                    ' Tables appends one line per record of each listed table to
                                    ' TablesDatLst and never edits the drawing.
                                    Using RegTbl As RegAppTable = BrxDwg.RegAppTableId.GetObject(OpenMode.ForRead)
                                        For Each RegId As ObjectId In RegTbl
                                            Using RegRef As RegAppTableRecord = Trn.GetObject(RegId, OpenMode.ForRead)
                                                ' Each RegApp record gives its name and the drawing
                                                ' path.
                                                TablesDatLst.Add(String.Format("AppID¦{0}¦{1}", RegRef.Name, DwgFil))
                                            End Using
                                        Next
                                    End Using

                                    Using BlkSym As BlockTable = BrxDwg.BlockTableId.GetObject(OpenMode.ForRead)
                                        For Each BlkId As ObjectId In BlkSym
                                            Using BlkRef As BlockTableRecord = Trn.GetObject(BlkId, OpenMode.ForRead)
                                                ' Block lines hold eleven fields: the name, five
                                                ' True or False flags, the origin X, Y and Z, the
                                                ' comments and the path.
                                                TablesDatLst.Add(String.Format("Block¦{0}¦{1}¦{2}¦{3}¦{4}¦{5}¦{6}¦{7}¦{8}¦{9}¦{10}",
                                                        BlkRef.Name,
                                                        BlkRef.HasAttributeDefinitions.ToString,
                                                        BlkRef.Explodable.ToString,
                                                        BlkRef.IsAnonymous.ToString,
                                                        BlkRef.IsDynamicBlock.ToString,
                                                        BlkRef.IsLayout.ToString,
                                                        BlkRef.Origin.X.ToString,
                                                        BlkRef.Origin.Y.ToString,
                                                        BlkRef.Origin.Z.ToString,
                                                        BlkRef.Comments,
                                                        DwgFil))
                                            End Using
                                        Next
                                    End Using

                                    ' Dimension styles give only their name and the path.
                                    Using DimTbl As DimStyleTable = BrxDwg.DimStyleTableId.GetObject(OpenMode.ForRead)
                                        For Each DimId As ObjectId In DimTbl
                                            Using DimRef As DimStyleTableRecord = Trn.GetObject(DimId, OpenMode.ForRead)
                                                TablesDatLst.Add(String.Format("DimStyle¦{0}¦{1}",
                                                        DimRef.Name,
                                                        DwgFil))
                                            End Using
                                        Next
                                    End Using

                                    ' Group lines hold the name, the anonymous flag, the entity
                                    ' count, the selectable flag and the path.
                                    Using DbsDic As DBDictionary = Trn.GetObject(BrxDwg.GroupDictionaryId, OpenMode.ForRead)
                                        For Each Ltr As DictionaryEntry In DbsDic
                                            Using Gtp As Group = Trn.GetObject(Ltr.Value, OpenMode.ForRead)
                                                TablesDatLst.Add(String.Format("Group¦{0}¦{1}¦{2}¦{3}¦{4}",
                                                        Gtp.Name,
                                                        Gtp.IsAnonymous.ToString,
                                                        Gtp.NumEntities.ToString,
                                                        Gtp.Selectable.ToString,
                                                        DwgFil))
                                            End Using
                                        Next
                                    End Using

                                    Using LyrTbl As LayerTable = BrxDwg.LayerTableId.GetObject(OpenMode.ForRead)
                                        For Each LayId As ObjectId In LyrTbl
                                            Using LayRef As LayerTableRecord = Trn.GetObject(LayId, OpenMode.ForRead)
                                                ' The layer's linetype record is opened only to read
                                                ' its name for the line.
                                                Using LtpRef As LinetypeTableRecord = Trn.GetObject(LayRef.LinetypeObjectId, OpenMode.ForRead)
                                                    TablesDatLst.Add(String.Format("Layer¦{0}¦{1}¦{2}¦{3}¦{4}¦{5}¦{6}¦{7}¦{8}¦{9}¦{10}¦{11}",
                                                            LayRef.Name,
                                                            LayRef.IsOff.ToString,
                                                            LayRef.IsFrozen.ToString,
                                                            LayRef.IsLocked.ToString,
                                                            LayRef.Color.ColorNameForDisplay,
                                                            LtpRef.Name,
                                                            SupExtWeights.WeightToString(LayRef.LineWeight, -1, False),
                                                            LayRef.PlotStyleName,
                                                            LayRef.IsPlottable.ToString,
                                                            LayRef.Description,
                                                            LayRef.IsUsed.ToString,
                                                            DwgFil))

                                                End Using
                                            End Using
                                        Next
                                    End Using

                                    ' Layout lines come only from block records that are layouts,
                                    ' through their LayoutId.
                                    Using BlkSym As BlockTable = BrxDwg.BlockTableId.GetObject(OpenMode.ForRead)
                                        For Each BlkId As ObjectId In BlkSym
                                            Using BlkRef As BlockTableRecord = Trn.GetObject(BlkId, OpenMode.ForRead)
                                                If BlkRef.IsLayout Then
                                                    Using LutRef As Layout = Trn.GetObject(BlkRef.LayoutId, OpenMode.ForRead)
                                                        TablesDatLst.Add(String.Format("Layout¦{0}¦{1}¦{2}¦{3}¦{4}¦{5}¦{6}¦{7}¦{8}¦{9}¦{10}¦{11}¦{12}¦{13}¦{14}¦{15}¦{16}¦{17}¦{18}¦{19}¦{20}¦{21}",
                                                            LutRef.LayoutName,
                                                            LutRef.CanonicalMediaName,
                                                            LutRef.CurrentStyleSheet,
                                                            LutRef.CustomPrintScale.ToString,
                                                            LutRef.DrawViewportsFirst.ToString,
                                                            LutRef.PlotAsRaster.ToString,
                                                            LutRef.PlotCentered.ToString,
                                                            LutRef.PlotConfigurationName,
                                                            LutRef.PlotHidden.ToString,
                                                            LutRef.PlotOrigin.ToString,
                                                            LutRef.PlotPaperMargins.ToString,
                                                            LutRef.PlotPaperSize.ToString,
                                                            LutRef.PlotPaperUnits.ToString,
                                                            LutRef.PlotPlotStyles.ToString,
                                                            LutRef.PlotRotation.ToString,
                                                            LutRef.PlotSettingsName,
                                                            LutRef.PlotWindowArea.ToString,
                                                            LutRef.PlotWireframe.ToString,
                                                            LutRef.PrintLineweights.ToString,
                                                            LutRef.ScaleLineweights.ToString,
                                                            LutRef.UseStandardScale.ToString,
                                                            DwgFil))
                                                    End Using
                                                End If
                                            End Using
                                        Next
                                    End Using

                                    ' Linetype lines hold the name, the description, comments,
                                    ' scale-to-fit, the dash count, the pattern length and the
                                    ' path.
                                    Using LtpTbl As LinetypeTable = BrxDwg.LinetypeTableId.GetObject(OpenMode.ForRead)
                                        For Each LtpId As ObjectId In LtpTbl
                                            Using LtpRef As LinetypeTableRecord = Trn.GetObject(LtpId, OpenMode.ForRead)
                                                TablesDatLst.Add(String.Format("Linetype¦{0}¦{1}¦{2}¦{3}¦{4}¦{5}¦{6}",
                                                        LtpRef.Name,
                                                        LtpRef.AsciiDescription,
                                                        LtpRef.Comments,
                                                        LtpRef.IsScaledToFit.ToString,
                                                        LtpRef.NumDashes.ToString,
                                                        LtpRef.PatternLength.ToString,
                                                        DwgFil))
                                            End Using
                                        Next
                                    End Using

                                    Dim ExtPrp As String = ""
                                    ' A new builder reads this drawing's summary info for the
                                    ' Properties line.
                                    Dim InfPrp As DatabaseSummaryInfoBuilder = New DatabaseSummaryInfoBuilder(BrxDwg.SummaryInfo)

                                    Dim DctPrp As IDictionaryEnumerator = InfPrp.CustomPropertyTable.GetEnumerator
                                    Do While DctPrp.MoveNext
                                        Dim BdbEty As DictionaryEntry = DctPrp.Current
                                        ' All custom properties go into a single field, joined by
                                        ' line breaks.
                                        ExtPrp &= IIf(GenStrings.IsValid(ExtPrp), vbCrLf, "")
                                        ExtPrp &= BdbEty.Key & "=" & BdbEty.Value
                                    Loop

                                    ' One Properties line per drawing holds the seven standard
                                    ' fields, the custom properties and the path.
                                    TablesDatLst.Add(String.Format("Properties¦{0}¦{1}¦{2}¦{3}¦{4}¦{5}¦{6}¦{7}¦{8}",
                                            InfPrp.Title,
                                            InfPrp.Subject,
                                            InfPrp.Author,
                                            InfPrp.Keywords,
                                            InfPrp.Comments,
                                            InfPrp.LastSavedBy,
                                            InfPrp.RevisionNumber,
                                            ExtPrp,
                                            DwgFil))

                                    Using StlDic As DBDictionary = Trn.GetObject(BrxDwg.TableStyleDictionaryId, OpenMode.ForRead)
                                        For Each StlEty As DictionaryEntry In StlDic
                                            Using StlRef As TableStyle = Trn.GetObject(StlEty.Value, OpenMode.ForRead)
                                                TablesDatLst.Add(String.Format("TableStyle¦{0}¦{1}¦{2}¦{3}¦{4}¦{5}¦{6}¦{7}",
                                                        StlRef.Name,
                                                        StlRef.FlowDirection.ToString,
                                                        StlRef.HorizontalCellMargin.ToString,
                                                        StlRef.IsHeaderSuppressed.ToString,
                                                        StlRef.IsTitleSuppressed.ToString,
                                                        StlRef.VerticalCellMargin.ToString,
                                                        StlRef,
                                                        StlRef.Description,
                                                        DwgFil))
                                            End Using
                                        Next
                                    End Using

                                    ' Text style lines hold the name, both font files, the font,
                                    ' flags and sizes, and the path.
                                    Using Stlbl As TextStyleTable = BrxDwg.TextStyleTableId.GetObject(OpenMode.ForRead)
                                        For Each StlId As ObjectId In Stlbl
                                            Using StlRef As TextStyleTableRecord = Trn.GetObject(StlId, OpenMode.ForRead)
                                                TablesDatLst.Add(String.Format("TextStyle¦{0}¦{1}¦{2}¦{3}¦{4}¦{5}¦{6}¦{7}¦{8}¦{9}",
                                                        StlRef.Name,
                                                        StlRef.BigFontFileName,
                                                        StlRef.FileName,
                                                        StlRef.Font.ToString,
                                                        StlRef.IsShapeFile.ToString,
                                                        StlRef.IsVertical.ToString,
                                                        StlRef.ObliquingAngle.ToString,
                                                        StlRef.PriorSize.ToString,
                                                        StlRef.TextSize.ToString,
                                                        DwgFil))
                                            End Using
                                        Next
                                    End Using

                                    ' UCS lines hold the origin and both axes as text.
                                    Using UcsTbl As UcsTable = BrxDwg.UcsTableId.GetObject(OpenMode.ForRead)
                                        For Each UcsId As ObjectId In UcsTbl
                                            Using UcsRef As UcsTableRecord = Trn.GetObject(UcsId, OpenMode.ForRead)
                                                TablesDatLst.Add(String.Format("UCS¦{0}¦{1}¦{2}¦{3}¦{4}",
                                                        UcsRef.Name,
                                                        UcsRef.Origin.ToString,
                                                        UcsRef.XAxis.ToString,
                                                        UcsRef.YAxis.ToString,
                                                        DwgFil))
                                            End Using
                                        Next
                                    End Using

                                    Using VueTbl As ViewTable = BrxDwg.ViewTableId.GetObject(OpenMode.ForRead)
                                        For Each VueId As ObjectId In VueTbl
                                            Using VueRef As ViewTableRecord = Trn.GetObject(VueId, OpenMode.ForRead)
                                                Dim TmpLay As String = ""

                                                ' Views tied to a layout carry that layout's name;
                                                ' others leave the field empty.
                                                If VueRef.Layout.IsValid Then
                                                    ' The layout is opened only to read its name.
                                                    TmpLay = CType(Trn.GetObject(VueRef.Layout, OpenMode.ForRead), Layout).LayoutName
                                                End If

                                                TablesDatLst.Add(String.Format("View¦{0}¦{1}¦{2}¦{3}¦{4}¦{5}¦{6}",
                                                        VueRef.Name,
                                                        VueRef.CategoryName,
                                                        VueRef.IsPaperspaceView.ToString,
                                                        VueRef.IsUcsAssociatedToView.ToString,
                                                        VueRef.LayerState,
                                                        TmpLay,
                                                        DwgFil))
                                            End Using
                                        Next
                                    End Using

                                    Using BlkSym As BlockTable = BrxDwg.BlockTableId.GetObject(OpenMode.ForRead)
                                        For Each BlkId As ObjectId In BlkSym
                                            Using BlkRec As BlockTableRecord = Trn.GetObject(BlkId, OpenMode.ForRead)
                                                ' Only blocks that are xrefs are listed, with their
                                                ' stored path.
                                                If BlkRec.IsFromExternalReference Then
                                                    ' Xref lines hold the block name, the stored path
                                                    ' and the drawing path.
                                                    TablesDatLst.Add(String.Format("Xref¦{0}¦{1}¦{2}",
                                                            BlkRec.Name,
                                                            BlkRec.PathName,
                                                            DwgFil))
                                                End If
                                            End Using
                                        Next
                                    End Using
                            End Select
                        Next

                        ' Layers unlocked by Replace are locked again only when the drawing is
                        ' going to be saved.
                        If Drw Then
                            ' Only the names recorded by Replace are relocked.
                            If LayerRelock.Count > 0 Then
                                For Each LayNam As String In LayerRelock
                                    ' A recorded layer that no longer exists by that name is
                                    ' skipped.
                                    If LayTbl.Has(LayNam) Then
                                        Dim LayRec As LayerTableRecord = Trn.GetObject(LayTbl.Item(LayNam), OpenMode.ForWrite)
                                        LayRec.IsLocked = True
                                    End If
                                Next
                            End If
                        End If

                        ' Commits even when no command changed anything, so read-only commands end
                        ' the same way as editing ones.
                        Trn.Commit()
                        If Drw Then
                            If DwgBak.Checked Then
                                ' The backup is copied from the file still on disk, which holds
                                ' the drawing as it was before this run. File.Copy without
                                ' overwrite throws on an existing target, hence the delete first;
                                ' File.Delete does nothing when the file is missing.
                                Dim BakDwg As String = Path.GetDirectoryName(DwgFil) & "\" & Path.GetFileNameWithoutExtension(DwgFil) & ".bak"
                                ' Delete comes first so that Copy has no existing target.
                                IO.File.Delete(BakDwg)
                                ' The backup keeps the original's contents under the .bak name.
                                IO.File.Copy(DwgFil, BakDwg)
                            End If

                            ' Keeps the preview image already stored in the file instead of
                            ' creating a new one on save.
                            BrxDwg.RetainOriginalThumbnailBitmap = True
                            ' The database was read from DwgFil, so it is saved to a .tmp file
                            ' beside it. The original is replaced only after that save returns, so
                            ' a failed SaveAs leaves the original drawing in place.
                            Dim TmpDwg As String = Path.GetDirectoryName(DwgFil) & "\" & Path.GetFileNameWithoutExtension(DwgFil) & ".tmp"
                            ' Loads the rest of the drawing into memory and releases the source
                            ' file so it can be replaced below.
                            BrxDwg.CloseInput(True)
                            ' The list text selects the saved file format; any text not listed
                            ' saves in the same format as "2018".
                            Select Case DwgVer.Text
                                Case "2000" : BrxDwg.SaveAs(TmpDwg, DwgVersion.AC1015)
                                Case "2004" : BrxDwg.SaveAs(TmpDwg, DwgVersion.AC1018)
                                Case "2007" : BrxDwg.SaveAs(TmpDwg, DwgVersion.AC1021)
                                Case "2010" : BrxDwg.SaveAs(TmpDwg, DwgVersion.AC1024)
                                Case "2013" : BrxDwg.SaveAs(TmpDwg, DwgVersion.AC1027)
                                Case "2018" : BrxDwg.SaveAs(TmpDwg, DwgVersion.AC1032)
                                Case Else : BrxDwg.SaveAs(TmpDwg, DwgVersion.AC1032)
                            End Select
                            ' File.Move throws when the target exists, so the original is deleted
                            ' first.
                            IO.File.Delete(DwgFil)
                            ' Move gives the .tmp file the original's name.
                            IO.File.Move(TmpDwg, DwgFil)
                            If PreDat.Checked Then
                                ' Puts back the modified time read before processing, so the
                                ' rewritten file keeps its original date.
                                Directory.SetLastWriteTime(DwgFil, DteRec)
                            End If

                            ' This status is shown only after the save and move have succeeded.
                            DwgSts = "Processed, Drawing File Updated!"
                            ' The new size is read from the replaced file.
                            DwgFilSiz2 = FileLen(DwgFil)
                        Else
                            ' Nothing changed, so there is no backup and no save; the file keeps
                            ' its bytes and both size columns show the same value.
                            DwgSts = "Processed, Drawing File Read!"
                        End If
                    End Using
                    ' Disposed only after the transaction has ended.
                    BrxDwg.Dispose()
                End If

                ' Sizes are shown in whole kilobytes: 153600 bytes shows as "150KB".
                DwgLst.PrcLst.Rows(Dwg).Cells(1).Value = Format(DwgFilSiz1 / 1024, "0") & "KB"
                ' Column 2 shows the size after processing, or the same value when nothing was
                ' saved.
                DwgLst.PrcLst.Rows(Dwg).Cells(2).Value = Format(DwgFilSiz2 / 1024, "0") & "KB"
                ' Column 3 shows the status text.
                DwgLst.PrcLst.Rows(Dwg).Cells(3).Value = DwgSts
                ' Progress counts the rows done. After the 3rd of 8 drawings it is 3 / 8 * 100 =
                ' 37.5, stored as 38.
                OvrBar.Value = (Dwg + 1) / DwgLst.PrcLst.RowCount * 100
                ' The grid and the bar repaint after each row.
                GenSystem.DoEvents()
            Next

            ' Columns are resized once, after every row is filled.
            DwgLst.PrcLst.AutoResizeColumns()
            ' The bar is set to 100 at the end.
            OvrBar.Value = 100
            IsProc = False
        Else
            ' This message is shown when either the drawing list or the command list is empty.
            MsgBox("Nothing to Do!", vbExclamation, Me.Text)
        End If
    End Sub
#End Region

End Class
