' Annotation editing commands for BricsCAD drawings: each public Sub prompts through the shared
' ActEdt editor, opens the chosen entities in a transaction, reads or changes their text,
' rotation, position, size or style, and commits. Most text commands start from SelectAnnotation,
' which gathers annotation entities and swaps selected block references for the attributes whose
' tags the user picks. Those commands then read and write values through GetText and SetText.
' HandleCopy and HandlePaste work as a pair over the clipboard: copy writes each object's handle
' value between asterisks, followed by its text, and paste parses that layout back and writes the
' text to the objects with those handles. Several commands save their last choices with
' GenRegistry.RegPutValue under "ZalvaVio" keys and read them again with RegGetValue on the next
' run. The private IsDistance helper lets NumericConv test whether a token parses in a given unit
' format.
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports DotNetSupp
Imports AppSupport
Imports System.Speech.Synthesis

''' <summary>
''' The commands take no parameters. Their input comes only from editor prompts, plus the clipboard
''' for HandlePaste.
''' </summary>
Public Module AnnCmdUtils

    ''' <summary>
    ''' Rotates, moves, or rotates and moves the selected MText, multileaders and single-line text
    ''' so they line up with a segment the user picks. The loop keeps prompting while the user
    ''' changes the Align or Move keyword, and only a segment pick or a cancel ends it. The modes
    ''' are written back after the loop, so a cancelled run still keeps any mode changes.
    ''' </summary>
    Public Sub AlignSegment()
        SetCommandHelp(ActEdt, "")
        Const RgSub As String = "AnnAliSeg"
        Dim filterList As New List(Of TypedValue)
        ' The three DXF names here match the three type branches further down: MLeader, MText and
        ' DBText.
        filterList.Add(New TypedValue(DxfCode.Start, "MTEXT,MULTILEADER,TEXT"))
        ActEdt.WriteMessage(vbLf & "DS> Select Annotation Objects ...")
        Dim selFilter As New Bricscad.EditorInput.SelectionFilter(filterList.ToArray)
        Dim selRes As Bricscad.EditorInput.PromptSelectionResult = ActEdt.GetSelection(selFilter)
        If selRes.Status = Bricscad.EditorInput.PromptStatus.OK Then
            Dim selDone As Boolean = False
            ' Both modes are held as plain strings and later compared with exact keyword text, so
            ' the keyword names added below must stay spelled "Aligned", "Midpoint",
            ' "Perpendicular" and "Unchanged".
            Dim aliMod As String = CStr(GenRegistry.RegGetValue("ZalvaVio", RgSub, "AliMod", "Aligned"))
            Dim movMod As String = CStr(GenRegistry.RegGetValue("ZalvaVio", RgSub, "MovMod", "Unchanged"))
            ' A Keyword status changes a mode and loops. OK and Cancel set selDone. Any other
            ' status leaves selDone false and asks for the segment again.
            Do While Not selDone
                EchoString(ActEdt, "DS> Alignment [" & aliMod & "], Move [" & movMod & "]", True)
                Dim peo As New Bricscad.EditorInput.PromptEntityOptions("DS> Pick Alignment Segment:")
                peo.Keywords.Add("Align")
                peo.Keywords.Add("Move")
                Dim per As Bricscad.EditorInput.PromptEntityResult = ActEdt.GetEntity(peo)
                If per.Status = Bricscad.EditorInput.PromptStatus.Keyword Then
                    Select Case per.StringResult
                        Case "Align"
                            Dim pko As New Bricscad.EditorInput.PromptKeywordOptions("DS> Alignment:")
                            pko.Keywords.Add("Aligned")
                            pko.Keywords.Add("Unchanged")
                            ' The current mode is the default, so pressing Enter at this prompt
                            ' keeps it unchanged.
                            pko.Keywords.Default = aliMod
                            Dim pkr As Bricscad.EditorInput.PromptResult = ActEdt.GetKeywords(pko)
                            If pkr.Status = Bricscad.EditorInput.PromptStatus.OK Then
                                aliMod = pkr.StringResult
                            End If
                        Case "Move"
                            Dim pko As New Bricscad.EditorInput.PromptKeywordOptions("DS> Movement:")
                            pko.Keywords.Add("Midpoint")
                            pko.Keywords.Add("Perpendicular")
                            pko.Keywords.Add("Unchanged")
                            pko.Keywords.Default = movMod
                            Dim pkr As Bricscad.EditorInput.PromptResult = ActEdt.GetKeywords(pko)
                            If pkr.Status = Bricscad.EditorInput.PromptStatus.OK Then
                                movMod = pkr.StringResult
                            End If
                    End Select
                ElseIf per.Status = Bricscad.EditorInput.PromptStatus.OK Then
                    ' The segment geometry comes only from object snaps. The picked point is first
                    ' snapped onto the object, and the midpoint and endpoint snaps are then taken
                    ' from that on-object point.
                    Dim pt_nea As Point3d = ActEdt.Snap("_NEA", per.PickedPoint)
                    Dim pt_mid As Point3d = ActEdt.Snap("_MID", pt_nea)
                    Dim pt_end As Point3d = ActEdt.Snap("_END", pt_nea)
                    ' One rotation is computed for the whole run from the midpoint and endpoint,
                    ' and every selected object gets that same angle.
                    Dim segRot As Double = AngleMath(pt_mid, pt_end)
                    ' All selected objects are changed inside one transaction, so the single
                    ' commit below applies them together.
                    Using dbsTrn As Transaction = ActDbs.TransactionManager.StartTransaction
                        For Each objId As ObjectId In selRes.Value.GetObjectIds
                            Dim objEnt As Entity = objId.GetObject(OpenMode.ForWrite)
                            If TypeOf objEnt Is MLeader Then
                                Dim curLdr As MLeader = objEnt
                                Dim curText As MText = curLdr.MText
                                ' Both move modes below set the same segment-derived point on
                                ' every selected object. Several selected annotations therefore
                                ' end up stacked at one location rather than each keeping its own
                                ' offset.
                                If aliMod = "Aligned" Then curText.Rotation = segRot
                                If movMod = "Midpoint" Then curText.Location = pt_mid
                                If movMod = "Perpendicular" Then curText.Location = ActEdt.Snap("_PER", pt_nea)
                                ' The edited MText is assigned back to the leader so the leader
                                ' takes the new rotation and location.
                                curLdr.MText = curText
                            ElseIf TypeOf objEnt Is MText Then
                                Dim curText As MText = objEnt
                                If aliMod = "Aligned" Then curText.Rotation = segRot
                                If movMod = "Midpoint" Then curText.Location = pt_mid
                                If movMod = "Perpendicular" Then curText.Location = ActEdt.Snap("_PER", pt_nea)
                            ElseIf TypeOf objEnt Is DBText Then
                                Dim curText As DBText = objEnt
                                If aliMod = "Aligned" Then curText.Rotation = segRot
                                ' Single-line text is placed through Position, whereas MText uses
                                ' Location.
                                If movMod = "Midpoint" Then curText.Position = pt_mid
                                If movMod = "Perpendicular" Then curText.Position = ActEdt.Snap("_PER", pt_nea)
                            End If
                        Next
                        dbsTrn.Commit()
                    End Using
                    ' A successful pick finishes the command after one alignment; aligning to
                    ' another segment needs a new run.
                    selDone = True
                ElseIf per.Status = Bricscad.EditorInput.PromptStatus.Cancel Then
                    selDone = True
                End If
            Loop
            ' These writes run for both the OK and Cancel exits, so the next run offers the modes
            ' last chosen.
            GenRegistry.RegPutValue("ZalvaVio", RgSub, "AliMod", aliMod)
            GenRegistry.RegPutValue("ZalvaVio", RgSub, "MovMod", movMod)
        End If
    End Sub

    ''' <summary>
    ''' Count instances of each word within selected annotations.
    ''' </summary>
    Public Sub CountOccurances()
        SetCommandHelp(ActEdt, "")
        Dim objCol As List(Of ObjectId) = SelectAnnotation()
        If objCol.Count > 0 Then
            ' A sorted dictionary keeps the words ordered by key, so the grid below lists them
            ' alphabetically with no separate sort step.
            Dim sortList As New SortedDictionary(Of String, Integer)
            Using myTrans As Transaction = ActDbs.TransactionManager.StartTransaction
                For Each objId As ObjectId In objCol
                    ' Each text is trimmed and uppercased before counting, so "Pipe" and "PIPE"
                    ' count as the same word.
                    Dim txtValue As String = GetText(myTrans.GetObject(objId, OpenMode.ForWrite), False).Trim.ToUpper
                    If IsValid(txtValue) Then
                        ' The split is on single spaces only. "A  B" gives an empty string between
                        ' the two letters, which is counted as its own entry, and tabs or line
                        ' breaks do not separate words.
                        Dim words As New List(Of String)(txtValue.Split(New Char() {" "c}))
                        For Each word As String In words
                            ' Example: the texts "VALVE PIPE" and "valve" yield PIPE = 1 and VALVE
                            ' = 2 after uppercasing.
                            If Not sortList.ContainsKey(word) Then
                                sortList.Add(word, 1)
                            Else
                                Dim count As Integer = sortList(word)
                                count += 1
                                sortList(word) = count
                            End If
                        Next
                    End If
                Next
                ' The transaction is committed even though no entity is changed here.
                myTrans.Commit()
            End Using
            ' The grid is built without being shown and is passed to PromptOutput. It is disposed
            ' when the Using block ends, so PromptOutput has to be done with it before returning.
            Using wrdView As New DataGridView
                ' Turning off the blank new-row line and the row headers leaves only the word and
                ' count cells in the output.
                wrdView.AllowUserToAddRows = False
                wrdView.RowHeadersVisible = False
                wrdView.Columns.Add("COL001", "Word")
                wrdView.Columns.Add("COL002", "Count")
                For Each wrdrow As KeyValuePair(Of String, Integer) In sortList
                    wrdView.Rows.Add(wrdrow.Key, wrdrow.Value)
                Next
                PromptOutput(wrdView)
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Reports how many entries a word list holds after every word is passed through
    ''' GenStrings.CheckAdd. The words come from the same trimmed, uppercased, space-split text that
    ''' CountOccurances uses.
    ''' </summary>
    Public Sub CountWords()
        SetCommandHelp(ActEdt, "")
        Dim objCol As List(Of ObjectId) = SelectAnnotation()
        If objCol.Count > 0 Then
            Dim wrdList As List(Of String) = New List(Of String)
            Using myTrans As Transaction = ActDbs.TransactionManager.StartTransaction
                For Each objId As ObjectId In objCol
                    Dim txtValue As String = GetText(myTrans.GetObject(objId, OpenMode.ForWrite), False).Trim.ToUpper
                    If IsValid(txtValue) Then
                        Dim words As New List(Of String)(txtValue.Split(New Char() {" "c}))
                        For Each word As String In words
                            GenStrings.CheckAdd(wrdList, word)
                        Next
                    End If
                Next
                myTrans.Commit()
            End Using
            ' The figure shown is the list's Count after all selected annotations are processed.
            EchoString(ActEdt, "DS> Total of " & wrdList.Count & " words", True)
        End If
    End Sub

    ''' <summary>
    ''' Find Annotation with Pattern. If found, draw a line from text to Start point
    ''' </summary>
    ''' <remarks>
    ''' 3/8/2023 Added MText and DBText
    ''' </remarks>
    Public Sub FindWithLine()
        SetCommandHelp(ActEdt, "")
        ' Group code 0 selects by entity type.
        Dim filterType(0) As Short
        Dim filterValue(0) As String
        filterType(0) = DxfCode.Start
        ' Each listed type has its own branch below, except MLEADER, which reaches the late-bound
        ' Else branch.
        filterValue(0) = "DIMENSION,INSERT,MLEADER,MTEXT,TEXT"
        ' The selection comes back as handle values (Long), not ObjectIds, and each one is turned
        ' back into an ObjectId inside the loop.
        Dim framEntity As List(Of Long) = AcdApp.PmtGetSelection(vbLf & "DS> Select Annotation Objects ...", filterType, filterValue)
        If framEntity.Count > 0 Then
            Dim textValue As String = ""

            ' The entered string is used as a regular-expression pattern, so characters such as
            ' "." or "(" keep their regex meaning. An empty pattern matches every text.
            If AcdApp.PmtGetString(vbLf & "DS> Find String: ", "", textValue) Then
                Dim ptsStart As GenTypeDef.PointXYZ = New GenTypeDef.PointXYZ
                If AcdApp.PmtGetPoint(vbLf & "DS> Base Point: ", New GenTypeDef.PointXYZ, ptsStart, False, False) Then
                    Dim curDbs As Database = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database
                    EchoString(ActEdt, "DS> Line and Block Drawing ...", True)
                    ' The progress meter is sized to the number of selected entities and is bumped
                    ' once per entity, whether or not a line is drawn.
                    ProgressInit(ActEdt, "Processing: ", framEntity.Count)
                    Using actTrans As Transaction = curDbs.TransactionManager.StartTransaction
                        ' New lines go into the current space, which may be model space or the
                        ' active layout, opened once for writing for the whole loop.
                        Dim btrSpace As BlockTableRecord = actTrans.GetObject(curDbs.CurrentSpaceId, OpenMode.ForWrite)
                        For Each entHand As Long In framEntity
                            Dim pt_End As New Point3d
                            Dim textList As New List(Of String)
                            ' The handle is resolved in the active drawing's database. Passing
                            ' False means an unknown handle is not created.
                            Dim objID As ObjectId = curDbs.GetObjectId(False, New Handle(entHand), 0)
                            Dim objEnt = actTrans.GetObject(objID, OpenMode.ForRead)
                            If TypeOf objEnt Is BlockReference Then
                                Dim locAnn As BlockReference = objEnt
                                ' For a block reference every attribute's text is collected, but
                                ' the line ends at the block's insertion point, not at the
                                ' matching attribute.
                                For Each objatt In locAnn.AttributeCollection
                                    Dim objRef As DBObject = objatt.GetObject(OpenMode.ForRead)
                                    Dim attref As AttributeReference = objRef
                                    textList.Add(attref.TextString)
                                Next
                                pt_End = locAnn.Position
                            ElseIf TypeOf objEnt Is Dimension Then
                                Dim locAnn As Dimension = objEnt
                                textList.Add(locAnn.DimensionText)
                                pt_End = locAnn.TextPosition
                            ElseIf TypeOf objEnt Is MText Then
                                Dim locAnn As MText = objEnt
                                textList.Add(locAnn.Text)
                                pt_End = locAnn.Location
                            ElseIf TypeOf objEnt Is DBText Then
                                Dim locAnn As DBText = objEnt
                                textList.Add(locAnn.TextString)
                                pt_End = locAnn.Position
                            Else
                                ' Any other selected type, in practice a multileader, is read
                                ' late-bound through its MText property for both text and
                                ' location.
                                Dim locAnn = CallByName(objEnt, "MText", CallType.Get)
                                textList.Add(locAnn.text)
                                pt_End = locAnn.Location
                            End If
                            ' A line is drawn when at least one collected text matches. A block
                            ' with no attributes leaves textList empty and never gets a line.
                            ' Example: pattern "^V-" against attributes "P-1" and "V-2" matches on
                            ' the second one.
                            Dim draLine As Boolean = False
                            For Each txtval In textList
                                If System.Text.RegularExpressions.Regex.IsMatch(txtval, textValue) Then
                                    draLine = True
                                    Exit For
                                End If
                            Next
                            If draLine Then
                                ' The start point keeps the Z value picked for the base point, and
                                ' each line runs from there to the annotation's anchor point.
                                Dim pt_Start As New Point3d(ptsStart.X, ptsStart.Y, ptsStart.Z)
                                Dim pt_Final As New Point3d(pt_End.X, pt_End.Y, pt_End.Z)
                                Dim lineDra As New Line(pt_Start, pt_Final)
                                ' SetDatabaseDefaults gives the new line the drawing's current
                                ' layer, color and other default properties.
                                lineDra.SetDatabaseDefaults(curDbs)
                                btrSpace.AppendEntity(lineDra)
                                actTrans.AddNewlyCreatedDBObject(lineDra, True)
                            End If
                            ProgressBump(ActEdt)
                        Next
                        ' One commit adds all drawn lines together. ProgressStop runs only after
                        ' the transaction is closed.
                        actTrans.Commit()
                    End Using
                    ProgressStop(ActEdt)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Writes annotation text to the clipboard in the layout HandlePaste reads back. Each copied
    ''' object gets a marker line, holding its handle value between asterisks, followed by its text.
    ''' The objects come either from every block table record in the drawing ("All") or from a
    ''' filtered selection ("Normal").
    ''' </summary>
    Public Sub HandleCopy()
        SetCommandHelp(ActEdt, "")
        Dim selObjids As New ObjectIdCollection
        ' Only the exact answer "All" takes the whole-drawing branch; any other result falls to
        ' the interactive selection.
        If AcdApp.PmtGetKeyWord("DS> Selection Method ", "All Normal", "Normal", False) = "All" Then
            ' Types are matched by their runtime type name. Dimensions are tested separately below
            ' because they come in many subclasses.
            Dim gotObject As New List(Of String)(New String() {"BlockReference", GetType(DBText).Name,
                                                               "MLeader", GetType(MText).Name, "Table"})
            Dim curDbs As Database = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database
            Using actTrans As Transaction = curDbs.TransactionManager.StartTransaction
                Dim objBTab As ObjectId = curDbs.BlockTableId
                Dim blkTabl As BlockTable = CType(objBTab.GetObject(OpenMode.ForRead), BlockTable)
                For Each objId As ObjectId In blkTabl
                    Dim objBtr As BlockTableRecord = actTrans.GetObject(objId, OpenMode.ForRead)
                    ' Block records whose names start with "*D", the anonymous blocks that hold
                    ' dimension graphics, are skipped so their inner entities are not collected.
                    ' Model space, layouts and all other block definitions are scanned.
                    If Not objBtr.Name.StartsWith("*D") Then
                        For Each objAnn As ObjectId In objBtr
                            Dim locAnn As Entity = actTrans.GetObject(objAnn, OpenMode.ForRead)
                            ' Any type whose name contains "DIMENSION", such as RotatedDimension
                            ' or AlignedDimension, is taken.
                            If locAnn.GetType.Name.ToUpper.Contains("DIMENSION") Then
                                selObjids.Add(objAnn)
                            ElseIf gotObject.Contains(locAnn.GetType.Name) Then
                                selObjids.Add(objAnn)
                            End If
                        Next
                    End If
                Next
            End Using
        Else
            Dim ftValue(0) As TypedValue
            ' The interactive filter covers the same families as the "All" list, named by DXF type
            ' instead of .NET type.
            Dim ftString As String = "ACAD_TABLE,DIMENSION,INSERT,MTEXT,TEXT,MULTILEADER"
            ftValue.SetValue(New TypedValue(DxfCode.Start, ftString), 0)
            Dim selFtr As New Bricscad.EditorInput.SelectionFilter(ftValue)
            Dim selRes As Bricscad.EditorInput.PromptSelectionResult = ActEdt.GetSelection(selFtr)
            If selRes.Status = Bricscad.EditorInput.PromptStatus.OK Then
                selObjids = New ObjectIdCollection(selRes.Value.GetObjectIds)
            End If
        End If
        If selObjids.Count > 0 Then
            Dim textList As New List(Of String)
            Using myTrans As Transaction = ActDbs.TransactionManager.StartTransaction
                For Each objId As ObjectId In selObjids
                    Dim ancObj As Entity = myTrans.GetObject(objId, OpenMode.ForRead, False)
                    ' The match is on the exact type name, so a Table, which derives from
                    ' BlockReference, goes to its own branch further down instead of this one.
                    If ancObj.GetType.Name = "BlockReference" Then
                        Dim blkRef As BlockReference = ancObj
                        If blkRef.AttributeCollection.Count > 0 Then
                            Dim attrCol As AttributeCollection = blkRef.AttributeCollection
                            ' Each attribute gets its own marker with the attribute's handle, so
                            ' HandlePaste writes straight to the attribute, not to the block.
                            ' Attributes that are blank after trimming are skipped.
                            For Each attId As ObjectId In attrCol
                                Dim attRef As AttributeReference = attId.GetObject(OpenMode.ForWrite)
                                If IsValid(attRef.TextString.Trim) Then
                                    textList.Add("*" & attRef.Handle.Value & "*")
                                    textList.Add(attRef.TextString)
                                End If
                            Next
                        End If
                    ElseIf TypeOf ancObj Is Dimension Then
                        Dim dimObj As Dimension = ancObj
                        Dim dimLine As String = dimObj.DimensionText
                        ' Dimension text that is empty or contains "<>", the placeholder for the
                        ' measured value, is skipped. Only fully overridden text is copied.
                        If IsValid(dimLine) AndAlso Not dimLine.Contains("<>") Then
                            textList.Add("*" & dimObj.Handle.Value & "*")
                            textList.Add(dimObj.DimensionText)
                        End If
                    ElseIf TypeOf ancObj Is MText Then
                        Dim rxtObj As MText = ancObj
                        ' MText is copied as its plain Text, so formatting codes are left out.
                        ' Line breaks come back as paragraph breaks on paste.
                        textList.Add("*" & rxtObj.Handle.Value & "*")
                        textList.Add(rxtObj.Text)
                    ElseIf TypeOf ancObj Is Table Then
                        Dim tblObj As Table = ancObj
                        Dim tblline As String = ""
                        Dim numRows As Integer = tblObj.Rows.Count
                        Dim numCols As Integer = tblObj.Columns.Count
                        ' The table is flattened row by row: cells are joined with " | " and rows
                        ' with CRLF. Example: a 2×2 table with A, B / C, D becomes "A | B", CRLF,
                        ' "C | D", which HandlePaste splits back the same way.
                        For row As Long = 0 To numRows - 1
                            Dim rowline As String = ""
                            For col As Long = 0 To numCols - 1
                                If (col > 0) AndAlso (col < numCols) Then rowline &= " | "
                                rowline &= tblObj.Cells(CInt(row), CInt(col)).GetTextString(FormatOption.FormatOptionNone)
                            Next
                            ' No break is added before the first row, so the flattened text
                            ' neither starts nor ends with a blank line.
                            tblline &= IIf(row > 0, vbCrLf, "")
                            tblline &= rowline
                        Next
                        textList.Add("*" & tblObj.Handle.Value & "*")
                        textList.Add(tblline)
                    ElseIf TypeOf ancObj Is DBText Then
                        Dim rxtObj As DBText = ancObj
                        textList.Add("*" & rxtObj.Handle.Value & "*")
                        textList.Add(rxtObj.TextString)
                    Else
                        ' Remaining types, such as multileaders, are read late-bound through an
                        ' MText property, and that MText's handle and text are recorded.
                        Dim rxtObj As MText = CallByName(ancObj, "MText", CallType.Get)
                        textList.Add("*" & rxtObj.Handle.Value & "*")
                        textList.Add(rxtObj.Text)
                    End If
                Next
                myTrans.Commit()
            End Using
            'Set clipboard text
            My.Computer.Clipboard.Clear()
            If textList.Count > 0 Then
                ' The capacity is only an initial size; the builder grows as needed.
                Dim stg As New System.Text.StringBuilder(10000)
                For Each ln As String In textList
                    ' Every entry ends with CRLF, which is cut from the last below, so that
                    ' HandlePaste, splitting on the CR of that pair, adds no break to the last value.
                    stg.Append(ln & vbCrLf)
                Next
                Dim strTxt As String = stg.ToString(0, stg.Length - 2)
                My.Computer.Clipboard.SetText(strTxt)
            End If
            ' textList holds two entries per copied object, so the figure is half its count.
            EchoString(ActEdt, "DS> (" & (textList.Count \ 2).ToString & ") Annotation Objects Copied to Clipboard", True)
        End If
    End Sub

    ''' <summary>
    ''' Reads the clipboard layout written by HandleCopy and writes each block of text to the object
    ''' whose handle precedes it, all in one transaction. An object that fails to open or update is
    ''' counted as an error and the rest continue.
    ''' </summary>
    Public Sub HandlePaste()
        SetCommandHelp(ActEdt, "")
        If My.Computer.Clipboard.ContainsText Then
            ' LF characters are removed and the text is split on CR, so CRLF pairs and lone CRs
            ' both break lines. Example: "*4096*", CRLF, "A", CRLF, "B" gives the lines "*4096*",
            ' "A" and "B".
            Dim tmpStr As String = My.Computer.Clipboard.GetText.Replace(vbLf, "")
            ' A single trailing CR is dropped so the split does not produce an empty last line.
            If tmpStr.EndsWith(vbCr) Then tmpStr = tmpStr.Substring(0, tmpStr.Length - 1)
            Dim textList As New List(Of String)(tmpStr.Split(New Char() {vbCr}))
            Dim intHand As Integer = 0
            Dim valStr As String = ""
            Dim dicAnn As New Dictionary(Of Integer, String)
            For Each ln As String In textList
                ' Any line that starts and ends with "*" is read as a handle marker, including a
                ' text line such as "*NOTE*".
                If ln.StartsWith("*") AndAlso ln.EndsWith("*") Then
                    ' The value gathered for the previous marker is stored only when it is
                    ' non-empty, so a marker followed directly by another marker is dropped.
                    If intHand > 0 AndAlso IsValid(valStr) Then
                        dicAnn.Add(intHand, valStr)
                        valStr = ""
                    End If
                    ' The digits between the asterisks are parsed with CInt, so the marker must
                    ' hold a plain number.
                    intHand = CInt(ln.Substring(1, ln.Length - 2))
                Else
                    ' Lines following a marker are rejoined with CRLF into one value, with no
                    ' break placed before the first line.
                    valStr &= IIf(IsValid(valStr), vbCrLf, "")
                    valStr &= ln
                End If
            Next
            ' The last marker is always stored, even with an empty value. A handle that appears
            ' twice makes Dictionary.Add throw here, outside the Try below.
            If intHand > 0 Then dicAnn.Add(intHand, valStr)
            Dim errors As Integer = 0
            Dim curDbs As Database = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database
            Using actTrans As Transaction = curDbs.TransactionManager.StartTransaction
                For Each objAnn As KeyValuePair(Of Integer, String) In dicAnn
                    Dim objHand As Long = objAnn.Key
                    Dim objText As String = objAnn.Value
                    Try
                        ' Each entry has its own Try. A failure only increments errors, and the
                        ' commit below still applies every entry that succeeded.
                        Dim objID As ObjectId = curDbs.GetObjectId(False, New Handle(objHand), 0)
                        Dim objEnt As Entity = actTrans.GetObject(objID, OpenMode.ForWrite, False)
                        ' AttributeReference is tested before the DBText branch because attributes
                        ' derive from DBText and need the attribute path.
                        If TypeOf objEnt Is AttributeReference Then
                            Dim attRef As AttributeReference = objEnt
                            attRef.TextString = objText
                        ElseIf TypeOf objEnt Is Dimension Then
                            Dim dimObj As Dimension = objEnt
                            dimObj.DimensionText = objText
                        ElseIf TypeOf objEnt Is MText Then
                            Dim mtxObj As MText = objEnt
                            ' Pasted line breaks become MText paragraph codes ("\P").
                            mtxObj.Contents = objText.Replace(vbCrLf, "\P")
                        ElseIf TypeOf objEnt Is Table Then
                            Dim tblObj As Table = objEnt
                            Dim numRows As Integer = tblObj.Rows.Count
                            Dim numCols As Integer = tblObj.Columns.Count
                            ' Row and column counts come from the table, not the text. The pasted
                            ' text must hold at least that many CRLF-separated rows, each with that
                            ' many "|"-separated cells, or indexing throws.
                            Dim tblrows As New List(Of String)(objText.Split(New String() {vbCrLf}, StringSplitOptions.None))
                            For row As Integer = 0 To numRows - 1
                                ' " | " is first normalised to "|" and then split, so the cell
                                ' order must match the table. A "|" inside a cell's text shifts
                                ' every later cell in that row.
                                Dim tblrow As String = tblrows(row).Replace(" | ", "|")
                                Dim tblcols As New List(Of String)(tblrow.Split(New Char() {"|"c}))
                                For col As Integer = 0 To numCols - 1
                                    tblObj.SetTextString(row, col, tblcols(col))
                                Next
                            Next
                        Else
                            If TypeOf objEnt Is DBText Then
                                Using dbtxObj As DBText = objEnt
                                    dbtxObj.TextString = objText
                                End Using
                            Else
                                ' Other types are written late-bound. The MText is fetched, its
                                ' Contents set and assigned back through the same property. Unlike
                                ' the MText branch, CRLF is not turned into "\P" here.
                                Using mtxObj As MText = CallByName(objEnt, "MText", CallType.Get)
                                    mtxObj.Contents = objText
                                    CallByName(objEnt, "MText", CallType.Set, mtxObj)
                                End Using
                            End If
                        End If
                    Catch ex As System.Exception
                        errors += 1
                    End Try
                Next
                actTrans.Commit()
            End Using
            ' The error count is printed on every run, including when it is zero.
            EchoString(ActEdt, "DS> (" & errors.ToString & ") Errors Occurred During Paste !!!", True)
        Else
            ' Raised only when the clipboard holds no text at all; text in the wrong layout
            ' reaches the parser above.
            MsgBox("Clipboard Does Not Contain Text", MsgBoxStyle.Exclamation, "HandleTrans")
        End If
    End Sub

    ''' <summary>
    ''' Increment numeric text with mouse movement
    ''' </summary>
    Public Sub IncrementCopy()
        SetCommandHelp(ActEdt, "")
        Const RgSub As String = "AnnIncCpy"
        Dim preStr As String = CStr(GenRegistry.RegGetValue("ZalvaVio", RgSub, "PreStr", ""))
        Dim sufStr As String = CStr(GenRegistry.RegGetValue("ZalvaVio", RgSub, "SufStr", ""))
        ' The increment is read back as an Integer; it is the step added for each copy placed.
        Dim numIncr As Integer = CInt(GenRegistry.RegGetValue("ZalvaVio", RgSub, "IncVal", 1))
        EchoString(ActEdt, $"DS> Prefix:[{preStr}], Suffix:[{sufStr}], Increment:[{numIncr}]", True)
        Dim peoMod As New Bricscad.EditorInput.PromptEntityOptions(vbCrLf & "DS> Select Numeric Annotation:")
        peoMod.SetRejectMessage(vbCrLf & "Select only Mtext objects !!!")
        ' Only MText can be picked, because the code below reads its Text and rewrites its
        ' Contents.
        peoMod.AddAllowedClass(GetType(MText), True)
        peoMod.AllowNone = False
        peoMod.Keywords.Add("Prefix")
        peoMod.Keywords.Add("Suffix")
        peoMod.Keywords.Add("Increment")
        Dim perMod As Bricscad.EditorInput.PromptEntityResult = ActEdt.GetEntity(peoMod)
        ' A keyword only updates and saves that one setting, and the command then ends; copies are
        ' placed on a later run.
        If perMod.Status = Bricscad.EditorInput.PromptStatus.Keyword Then
            Select Case perMod.StringResult
                Case "Prefix"
                    Dim psoStr As New Bricscad.EditorInput.PromptStringOptions(vbCrLf & "DS> Prefix (Enter for none):")
                    Dim psrText As Bricscad.EditorInput.PromptResult = ActEdt.GetString(psoStr)
                    If psrText.Status = Bricscad.EditorInput.PromptStatus.OK Then
                        preStr = psrText.StringResult
                        GenRegistry.RegPutValue("ZalvaVio", RgSub, "PreStr", preStr)
                    End If
                Case "Suffix"
                    Dim psoStr As New Bricscad.EditorInput.PromptStringOptions(vbCrLf & "DS> Suffix (Enter for none):")
                    Dim psrText As Bricscad.EditorInput.PromptResult = ActEdt.GetString(psoStr)
                    If psrText.Status = Bricscad.EditorInput.PromptStatus.OK Then
                        sufStr = psrText.StringResult
                        GenRegistry.RegPutValue("ZalvaVio", RgSub, "SufStr", sufStr)
                    End If
                Case "Increment"
                    Dim pioStr As New Bricscad.EditorInput.PromptIntegerOptions(vbCrLf & "DS> Increment:")
                    pioStr.DefaultValue = numIncr
                    Dim pirStr As Bricscad.EditorInput.PromptIntegerResult = ActEdt.GetInteger(pioStr)
                    If pirStr.Status = Bricscad.EditorInput.PromptStatus.OK Then
                        numIncr = pirStr.Value
                        GenRegistry.RegPutValue("ZalvaVio", RgSub, "IncVal", numIncr)
                    End If
            End Select
        ElseIf perMod.Status = Bricscad.EditorInput.PromptStatus.OK Then
            ' incrAmt is the running total added to the source number, growing by numIncr after
            ' each placed copy.
            Dim incrAmt As Integer = numIncr
            Dim doneIncr As Boolean = False
            Do While Not doneIncr
                ' Each copy gets its own transaction, committed at the end of every pass. Copies
                ' already placed stay when a later drag is cancelled.
                Using MyTrans As Transaction = ActDbs.TransactionManager.StartTransaction
                    ' The source is re-read on every pass, so each copy is computed from the
                    ' original value plus the running total, not from the previous copy.
                    Dim sltObj As MText = perMod.ObjectId.GetObject(OpenMode.ForRead)
                    ' IsNumeric is tested on the plain text. Example: "10" passes, while "A10"
                    ' ends the loop at once with no copy.
                    If IsNumeric(sltObj.Text) Then
                        Dim dupObj As MText = sltObj.Clone
                        ' Example: source "10", numIncr 5, prefix "N-": incrAmt is 5 for the first
                        ' copy, 10 for the second and 15 for the third.
                        Dim incVal As String = preStr & GenInteger.Add(GenStrings.ToInteger(sltObj.Text), incrAmt).ToString & sufStr
                        ' The new value replaces the plain text inside Contents, so the formatting
                        ' codes around it are kept. If the plain text does not appear verbatim in
                        ' Contents, the copy keeps the old value.
                        dupObj.Contents = sltObj.Contents.Replace(sltObj.Text, incVal)
                        ActSpc.AppendEntity(dupObj)
                        MyTrans.AddNewlyCreatedDBObject(dupObj, True)
                        Dim dupSelSet As Bricscad.EditorInput.SelectionSet = Bricscad.EditorInput.SelectionSet.FromObjectIds(ToArray(dupObj.ObjectId))
                        ' The clone is dragged from the originally picked point. True means it was
                        ' placed, so the next copy steps one more increment.
                        If DragMove(ActEdt, dupSelSet, perMod.PickedPoint) Then
                            incrAmt = incrAmt + numIncr
                        Else
                            ' A cancelled drag erases the clone waiting to be placed and ends the
                            ' loop. The commit below still runs for this pass.
                            dupObj.Erase()
                            doneIncr = True
                        End If
                    Else
                        doneIncr = True
                    End If
                    MyTrans.Commit()
                End Using
            Loop
        End If
    End Sub

    ''' <summary>
    ''' Rewrites numeric tokens in the selected annotations between decimal, fractional and
    ''' architectural formats, converting each space-separated token on its own.
    ''' </summary>
    Public Sub NumericConv()
        SetCommandHelp(ActEdt, "")
        'Compile list of annotations
        Dim selObjids As List(Of ObjectId) = SelectAnnotation()
        If selObjids.Count > 0 Then
            Dim menuChoice As New List(Of String)
            menuChoice.Add("Decimal to Fractional")
            menuChoice.Add("Decimal Inches to Architectural")
            menuChoice.Add("Decimal Feet to Architectural")
            menuChoice.Add("Fractional to Decimal")
            menuChoice.Add("Architectural to Decimal Inches")
            menuChoice.Add("Architectural to Decimal Feet")
            ' The returned value is 1 to 6 in menu order, which is what the Case labels below rely
            ' on.
            Dim selItems As Bricscad.EditorInput.PromptIntegerResult = ListSelect(ActEdt, menuChoice, "Enter Choice")
            If selItems.Status = Bricscad.EditorInput.PromptStatus.OK Then
                ' LUPREC, the drawing's linear-units precision, sets the number of places in every
                ' converted value.
                Dim numPrec As Integer = CInt(Bricscad.ApplicationServices.Application.GetSystemVariable("LUPREC"))
                Using myTrans As Transaction = ActDbs.TransactionManager.StartTransaction
                    For Each objId As ObjectId In selObjids
                        Dim ancObj As Entity = myTrans.GetObject(objId, OpenMode.ForWrite)
                        Dim strOrig As String = GetText(ancObj, True)
                        ' Text is split on single spaces. Tokens that do not qualify stay exactly
                        ' as they were, so surrounding words survive the rewrite.
                        Dim strList As New List(Of String)(strOrig.Split(New Char() {" "c}))
                        For i = 0 To strList.Count - 1
                            Dim strItem As String = strList(i)
                            ' A plain number qualifies for every choice. Choice 4 also accepts
                            ' fractional tokens, and choices 5 and 6 also accept architectural
                            ' ones, each checked by IsDistance.
                            If IsNumeric(strItem) OrElse
                                (selItems.Value = 4 AndAlso IsDistance(strItem, Bricscad.Runtime.DistanceUnitFormat.Fractional)) OrElse
                                (selItems.Value > 4 AndAlso IsDistance(strItem, Bricscad.Runtime.DistanceUnitFormat.Architectural)) Then
                                Dim strConv As String = strItem
                                Select Case selItems.Value
                                    Case 1 'Decimal to Fractional
                                        strConv = Bricscad.Runtime.Converter.DistanceToString(Bricscad.Runtime.Converter.StringToDistance(strItem, Bricscad.Runtime.DistanceUnitFormat.Decimal), Bricscad.Runtime.DistanceUnitFormat.Fractional, numPrec)
                                    Case 2 'Decimal Inches to Architectural
                                        strConv = Bricscad.Runtime.Converter.DistanceToString(Bricscad.Runtime.Converter.StringToDistance(strItem, Bricscad.Runtime.DistanceUnitFormat.Decimal), Bricscad.Runtime.DistanceUnitFormat.Architectural, numPrec)
                                    Case 3 'Decimal Feet to Architectural
                                        ' Feet are turned into inches before formatting as
                                        ' architectural. Example: "2.5" becomes 30 inches.
                                        strConv = Bricscad.Runtime.Converter.DistanceToString(Bricscad.Runtime.Converter.StringToDistance(strItem, Bricscad.Runtime.DistanceUnitFormat.Decimal) * 12, Bricscad.Runtime.DistanceUnitFormat.Architectural, numPrec)
                                    Case 4 'Fractional to Decimal
                                        strConv = Bricscad.Runtime.Converter.DistanceToString(Bricscad.Runtime.Converter.StringToDistance(strItem, Bricscad.Runtime.DistanceUnitFormat.Fractional), Bricscad.Runtime.DistanceUnitFormat.Decimal, numPrec)
                                    Case 5 'Architectural to Decimal Inches
                                        strConv = Bricscad.Runtime.Converter.DistanceToString(Bricscad.Runtime.Converter.StringToDistance(strItem, Bricscad.Runtime.DistanceUnitFormat.Architectural), Bricscad.Runtime.DistanceUnitFormat.Decimal, numPrec)
                                    Case 6 'Architectural to Decimal Feet
                                        ' Inches are turned into feet after parsing. Example: an
                                        ' architectural value of 18 inches gives 1.5 before
                                        ' decimal formatting.
                                        strConv = Bricscad.Runtime.Converter.DistanceToString(Bricscad.Runtime.Converter.StringToDistance(strItem, Bricscad.Runtime.DistanceUnitFormat.Architectural) / 12, Bricscad.Runtime.DistanceUnitFormat.Decimal, numPrec)
                                End Select
                                strList(i) = strConv
                            End If
                        Next
                        ' The tokens are joined back with single spaces and written through
                        ' SetText.
                        SetText(ancObj, Joined(strList, " "))
                    Next
                    myTrans.Commit()
                End Using
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reformats numbers in the selected annotations to a chosen count of decimal places, keeping a
    ''' trailing foot or inch mark.
    ''' </summary>
    Public Sub NumericDec()
        SetCommandHelp(ActEdt, "")
        'Compile list of annotations
        Dim selObjids As List(Of ObjectId) = SelectAnnotation()
        If selObjids.Count > 0 Then
            Dim pioMu As New Bricscad.EditorInput.PromptIntegerOptions(vbCrLf & "DS> Number of Decimal Places:")
            ' The default number of places comes from LUPREC.
            pioMu.DefaultValue = CInt(Bricscad.ApplicationServices.Application.GetSystemVariable("LUPREC"))
            Dim pirMu As Bricscad.EditorInput.PromptIntegerResult = ActEdt.GetInteger(pioMu)
            If pirMu.Status = Bricscad.EditorInput.PromptStatus.OK Then
                Dim pkoMu As New Bricscad.EditorInput.PromptKeywordOptions(vbCrLf & "DS> Require Decimal Point:")
                pkoMu.Keywords.Add("Yes")
                pkoMu.Keywords.Add("No")
                pkoMu.Keywords.Default = "Yes"
                Dim pkrMu As Bricscad.EditorInput.PromptResult = ActEdt.GetKeywords(pkoMu)
                ' Both OK and Keyword statuses are accepted, so an answer typed as a keyword also
                ' continues.
                If pkrMu.Status = Bricscad.EditorInput.PromptStatus.OK Or
                    pkrMu.Status = Bricscad.EditorInput.PromptStatus.Keyword Then
                    ' A trailing foot (') or inch (") mark is stripped before the numeric test and
                    ' put back afterwards. Example: "12.5'" with 2 places becomes "12.50'".
                    Dim symList As New List(Of String)(New String() {"'", """"})
                    ' With "Yes", only numbers already containing a decimal point are changed, so
                    ' "12" is left alone while "12.0" is reformatted.
                    Dim ftSymb As Boolean = CBool(IIf(pkrMu.StringResult = "Yes", True, False))
                    Using MyTrans As Transaction = ActDbs.TransactionManager.StartTransaction
                        For Each objId As ObjectId In selObjids
                            Dim ancObj As Entity = MyTrans.GetObject(objId, OpenMode.ForWrite)
                            Dim strOrig As String = GetText(ancObj, True)
                            Dim strList As New List(Of String)(strOrig.Split(New Char() {" "c}))
                            For i = 0 To strList.Count - 1
                                Dim strSufx = ""
                                Dim strItem As String = strList(i)
                                For Each suffix As String In symList
                                    If strItem.EndsWith(suffix) Then
                                        strItem = strItem.Substring(0, strItem.Length - 1)
                                        strSufx = suffix
                                        Exit For
                                    End If
                                Next
                                If IsNumeric(strItem) Then
                                    Dim strFt As Boolean = True
                                    If ftSymb And Not strItem.Contains(".") Then strFt = False
                                    If strFt Then
                                        Dim dblNum As Double = GenStrings.ToDouble(strItem)
                                        ' The "N" format adds group separators by the current
                                        ' culture. Example: 1234.5 with 2 places becomes
                                        ' "1,234.50" under a culture that uses commas.
                                        Dim strNum As String = dblNum.ToString("N" & CStr(pirMu.Value))
                                        strList(i) = strNum & strSufx
                                    End If
                                End If
                            Next
                            SetText(ancObj, Joined(strList, " "))
                        Next
                        MyTrans.Commit()
                    End Using
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Collects every space-separated token that is numeric on its own and shows count, sum,
    ''' average, minimum and maximum in a message box. No entity is changed.
    ''' </summary>
    Public Sub NumericEval()
        SetCommandHelp(ActEdt, "")
        'Compile list of annotations
        Dim selObjids As List(Of ObjectId) = SelectAnnotation()
        If selObjids.Count > 0 Then
            Dim dicCnt As Integer = 0
            Dim dicSum As Double = 0
            ' Min starts at the largest Double and Max at the smallest, so the first number found
            ' replaces both.
            Dim dicMin As Double = Double.MaxValue
            Dim dicMax As Double = Double.MinValue
            Using myTrans As Transaction = ActDbs.TransactionManager.StartTransaction
                For Each objId As ObjectId In selObjids
                    Dim ancStr As String = GetText(myTrans.GetObject(objId, OpenMode.ForWrite), True)
                    Dim strList As New List(Of String)(ancStr.Split(New Char() {" "c}))
                    For i = 0 To strList.Count - 1
                        Dim strItem As String = strList(i)
                        ' Only whole tokens are tested, so "12'" or "12mm" are not counted.
                        If IsNumeric(strItem) Then
                            Dim dblNum As Double = GenStrings.ToDouble(strItem)
                            dicMin = Math.Min(dicMin, dblNum)
                            dicMax = Math.Max(dicMax, dblNum)
                            dicSum += dblNum
                            dicCnt += 1
                        End If
                    Next
                Next
                myTrans.Commit()
            End Using
            ' With no numeric tokens the count is 0, the average shows NaN, and Min/Max show the
            ' starting extremes.
            MsgBox("" & "Cnt: " & CStr(dicCnt) & vbCrLf &
                                     "Sum: " & CStr(dicSum) & vbCrLf &
                                     "Avg: " & CStr(dicSum / dicCnt) & vbCrLf &
                                     "Min: " & CStr(dicMin) & vbCrLf & "Max: " & CStr(dicMax), MsgBoxStyle.Exclamation, "Numeric Evaluation")
        End If
    End Sub

    ''' <summary>
    ''' Applies one arithmetic operation with a positive value to the number found in each token of
    ''' the selected annotations, formatting the result to a chosen number of decimals.
    ''' </summary>
    Public Sub NumericFactor()
        SetCommandHelp(ActEdt, "")
        'Compile list of annotations
        Dim selObjids As List(Of ObjectId) = SelectAnnotation()
        If selObjids.Count > 0 Then
            Dim pkoMu As New Bricscad.EditorInput.PromptKeywordOptions(vbCrLf & "DS> Operator:")
            pkoMu.Keywords.Add("+")
            pkoMu.Keywords.Add("-")
            pkoMu.Keywords.Add("*")
            pkoMu.Keywords.Add("/")
            ' The last operator used is offered as the default.
            pkoMu.Keywords.Default = CStr(RegGetValue("ZalvaVio", "AnnNumFac", "FacOpt", "+"))
            Dim pkrMu As Bricscad.EditorInput.PromptResult = ActEdt.GetKeywords(pkoMu)
            If pkrMu.Status = Bricscad.EditorInput.PromptStatus.OK Then
                Dim pdoOpd As New Bricscad.EditorInput.PromptDoubleOptions(vbCrLf & "DS> Value:")
                ' The value must be positive and non-zero, so "/" never divides by zero. "-" can
                ' still make results negative.
                pdoOpd.AllowZero = False
                pdoOpd.AllowNegative = False
                pdoOpd.AllowNone = True
                pdoOpd.DefaultValue = CDbl(RegGetValue("ZalvaVio", "AnnNumFac", "FacVal", 1.0))
                Dim pdrOpd As Bricscad.EditorInput.PromptDoubleResult = ActEdt.GetDouble(pdoOpd)
                If pdrOpd.Status = Bricscad.EditorInput.PromptStatus.OK Then
                    Dim pioPre As New Bricscad.EditorInput.PromptIntegerOptions(vbCrLf & "DS> Decimals:")
                    pioPre.DefaultValue = CInt(Bricscad.ApplicationServices.Application.GetSystemVariable("LUPREC"))
                    Dim pirPre As Bricscad.EditorInput.PromptIntegerResult = ActEdt.GetInteger(pioPre)
                    If pirPre.Status = Bricscad.EditorInput.PromptStatus.OK Then
                        ' Operator and value are saved only after all three prompts succeed.
                        GenRegistry.RegPutValue("ZalvaVio", "AnnNumFac", "FacOpt", pkrMu.StringResult)
                        GenRegistry.RegPutValue("ZalvaVio", "AnnNumFac", "FacVal", pdrOpd.Value)
                        Using myTrans As Transaction = ActDbs.TransactionManager.StartTransaction
                            For Each objId As ObjectId In selObjids
                                Dim ancObj As Entity = myTrans.GetObject(objId, OpenMode.ForWrite)
                                Dim strOrig As String = GetText(ancObj, True)
                                Dim strList As New List(Of String)(strOrig.Split(New Char() {" "c}))
                                For i = 0 To strList.Count - 1
                                    Dim strItem As String = strList(i)
                                    ' Tokens for which GenStrings.Numbers returns nothing are left
                                    ' unchanged.
                                    Dim numItem As String = GenStrings.Numbers(strItem)
                                    If IsValid(numItem) Then
                                        Dim numOrig As Double = GenStrings.ToDouble(numItem)
                                        Dim numNews As Double = numOrig
                                        Select Case pkrMu.StringResult
                                            Case "+" : numNews = numOrig + pdrOpd.Value
                                            Case "-" : numNews = numOrig - pdrOpd.Value
                                            Case "*" : numNews = numOrig * pdrOpd.Value
                                            Case "/" : numNews = numOrig / pdrOpd.Value
                                        End Select
                                        ' The "F" format gives fixed decimals with no group
                                        ' separators, unlike NumericDec. Every occurrence of the
                                        ' number text in the token is replaced. Example: if
                                        ' Numbers gives "12" for "12'", then "*" by 2 with 2
                                        ' decimals yields "24.00'".
                                        Dim repItem As String = strItem.Replace(numItem, numNews.ToString("F" & CStr(pirPre.Value)))
                                        strList(i) = repItem
                                    End If
                                Next
                                SetText(ancObj, Joined(strList, " "))
                            Next
                            myTrans.Commit()
                        End Using
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Read selected annotation aloud
    ''' </summary>
    Public Sub ReadAloud()
        SetCommandHelp(ActEdt, "")
        ' A nested pick lets the user choose text inside a block reference as well as top-level
        ' objects.
        Dim pneoInfo As New Bricscad.EditorInput.PromptNestedEntityOptions(vbCrLf & "Select Annotation Object:")
        Dim pneResult As Bricscad.EditorInput.PromptNestedEntityResult = ActEdt.GetNestedEntity(pneoInfo)
        If pneResult.Status = Bricscad.EditorInput.PromptStatus.OK Then
            Dim ancText As String
            Using myTrans As Transaction = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database.TransactionManager.StartTransaction
                ' The object is opened read-only and, with the last argument True, even on a
                ' locked layer.
                ancText = GetText(myTrans.GetObject(pneResult.ObjectId, OpenMode.ForRead, False, True), True)
                If ancText IsNot Nothing And IsValid(ancText) Then
                    Dim synthToSpeech As New SpeechSynthesizer
                    If synthToSpeech.State = SynthesizerState.Ready Then
                        synthToSpeech.Rate = 0
                        synthToSpeech.Volume = 100
                        ' SpeakAsync returns at once, so the command ends while speech continues
                        ' in the background.
                        synthToSpeech.SpeakAsync(ancText)
                    End If
                Else
                    EchoString(ActEdt, "DS> Select object does not appear to be an annotation!", True)
                End If
            End Using
        End If
        ' DoEvents lets pending window messages run before the command returns.
        DotNetSupp.GenSystem.DoEvents()
    End Sub


    ''' <summary>
    ''' Rotate selected annotations at their insertion points
    ''' </summary>
    ''' <remarks>
    ''' 3/8/2023 Added MText and DBText
    ''' </remarks>
    Public Sub RotateAtIns()
        ' Rotates each selected annotation by the entered angle about its own insertion point, so
        ' objects turn in place instead of swinging around a shared centre.
        SetCommandHelp(ActEdt, "")
        Dim filterType(0) As TypedValue
        Dim filterValue As String = "DIMENSION,INSERT,MTEXT,TEXT,MULTILEADER"
        filterType.SetValue(New TypedValue(DxfCode.Start, filterValue), 0)
        Dim selFilter As New Bricscad.EditorInput.SelectionFilter(filterType)
        Dim selResult As Bricscad.EditorInput.PromptSelectionResult = ActEdt.GetSelection(selFilter)
        If selResult.Status = Bricscad.EditorInput.PromptStatus.OK Then
            Dim prdResult As Bricscad.EditorInput.PromptDoubleResult = Nothing
            Dim paoRotate As New Bricscad.EditorInput.PromptAngleOptions(vbCrLf & "DS> Angle to Rotate:")
            ' Zero is refused, and UseAngleBase is off, so the ANGBASE setting is not applied to
            ' the entered angle.
            paoRotate.AllowArbitraryInput = True : paoRotate.AllowZero = False : paoRotate.AllowNone = False : paoRotate.UseAngleBase = False
            prdResult = ActEdt.GetAngle(paoRotate)

            If prdResult.Status = Bricscad.EditorInput.PromptStatus.OK Then
                Using myTrans As Transaction = ActDbs.TransactionManager.StartTransaction
                    For Each objId As ObjectId In selResult.Value.GetObjectIds()
                        ' The branch is chosen by the object's runtime class name without opening
                        ' it. Classes not listed are skipped silently.
                        Select Case objId.ObjectClass.Name
                            Case "AcDbBlockReference"
                                Dim bRef As BlockReference = objId.GetObject(OpenMode.ForWrite)
                                ' For blocks only the attributes turn, each about its own
                                ' position; the block geometry stays as it is.
                                If bRef.AttributeCollection.Count > 0 Then
                                    Dim attCol As AttributeCollection = bRef.AttributeCollection
                                    For Each bId As ObjectId In attCol
                                        Dim attRef As AttributeReference = bId.GetObject(OpenMode.ForWrite)
                                        attRef.TransformBy(Matrix3d.Rotation(prdResult.Value, New Vector3d(0, 0, 1), attRef.Position))
                                    Next
                                End If
                            Case "AcDbDimension", "AcDbRotatedDimension", "AcDbAlignedDimension", "AcDb2LineAngularDimension",
                                 "AcDb3PointAngularDimension", "AcDbArcDimension", "AcDbDiametricDimension", "AcDbRadialDimension",
                                 "AcDbRadialDimensionLarge", "AcDbOrdinateDimension"
                                Dim curDim As Dimension = objId.GetObject(OpenMode.ForWrite)
                                ' The dimension's text is handled through an MText from
                                ' SupExtDimension.Mtext. After rotating it, its resulting Rotation
                                ' is copied into TextRotation, which is what the dimension stores.
                                Dim curMTx As MText = SupExtDimension.Mtext(curDim)
                                ' The rotation is relative, about the Z axis through the text's
                                ' location. Example: text at 30° rotated by 15° ends at 45°.
                                curMTx.TransformBy(Matrix3d.Rotation(prdResult.Value, New Vector3d(0, 0, 1), curMTx.Location))
                                curDim.TextRotation = curMTx.Rotation
                            Case "AcDbMLeader"
                                Dim curLdr As MLeader = objId.GetObject(OpenMode.ForWrite)
                                Dim curMTx As MText = curLdr.MText
                                curMTx.TransformBy(Matrix3d.Rotation(prdResult.Value, New Vector3d(0, 0, 1), curMTx.Location))
                                ' The rotated MText is assigned back so the leader takes it.
                                curLdr.MText = curMTx
                            Case "AcDbMText"
                                Dim curMTx As MText = objId.GetObject(OpenMode.ForWrite)
                                curMTx.TransformBy(Matrix3d.Rotation(prdResult.Value, New Vector3d(0, 0, 1), curMTx.Location))
                            Case "AcDbText"
                                Dim curTxt As DBText = objId.GetObject(OpenMode.ForWrite)
                                curTxt.TransformBy(Matrix3d.Rotation(prdResult.Value, New Vector3d(0, 0, 1), curTxt.Position))
                        End Select
                    Next
                    myTrans.Commit()
                End Using
            End If
        End If
    End Sub

    ''' <summary>
    ''' Replaces the first inline font code found in MText or dimension text with a text style
    ''' carrying the same font, bold and italic settings, and removes font codes from the contents.
    ''' </summary>
    Public Sub StyleDisEmbed()
        SetCommandHelp(ActEdt, "")
        Dim filterList As New List(Of TypedValue)
        filterList.Add(New TypedValue(DxfCode.Start, "DIMENSION,MTEXT"))
        ActEdt.WriteMessage(vbLf & "DS> Select Dimensions or Mtext ...")
        Dim selFilter As New Bricscad.EditorInput.SelectionFilter(filterList.ToArray)
        Dim selRes As Bricscad.EditorInput.PromptSelectionResult = ActEdt.GetSelection(selFilter)
        If selRes.Status = Bricscad.EditorInput.PromptStatus.OK Then
            Using myTrans As Transaction = ActDbs.TransactionManager.StartTransaction
                ' The existing styles are looked up by uppercased name, and styles created during
                ' the run are added to the same dictionary so they are created once.
                Dim styDic As Dictionary(Of String, ObjectId) = StyleDictionary(ActDbs, False)
                For Each objId As ObjectId In selRes.Value.GetObjectIds
                    Dim objObj As Entity = myTrans.GetObject(objId, OpenMode.ForRead, False)
                    Dim dimMtx As MText = Nothing
                    If TypeOf objObj Is Dimension Then
                        ' The selection filter lets only dimensions and MText through, so one of
                        ' these two branches always assigns dimMtx.
                        dimMtx = SupExtDimension.Mtext(objObj)
                    ElseIf TypeOf objObj Is MText Then
                        dimMtx = objObj
                    End If
                    ' Objects are opened for read and upgraded only here, just before their
                    ' contents change.
                    dimMtx.UpgradeOpen()
                    '\fArial|b0|i0|c0|p34; describes a font usage
                    Dim ftLine As String = GenStrings.Extract(dimMtx.Contents, "\f", ";")
                    If IsValid(ftLine) Then
                        Dim ftList As New List(Of String)(ftLine.Split(New Char() {"|"c}))
                        ' The first "|" field is the font name, and the remaining fields are flags
                        ' tested by exact match.
                        Dim ftName As String = ftList.Item(0)
                        Dim ftBold As Boolean = ftList.Contains("b1")
                        Dim ftItal As Boolean = ftList.Contains("i1")

                        ' Example: "Times New Roman|b1|i0|c0|p34" gives the style name
                        ' "TimesNewRomanBold" and font "Times New Roman".
                        Dim ftStyl As String = ftName.Replace(" ", "")
                        If ftBold Then ftStyl &= "Bold"
                        If ftItal Then ftStyl &= "Italic"

                        ' A style name seen for the first time is created with StyleAdd and
                        ' recorded, so later objects with the same font reuse it.
                        If Not styDic.ContainsKey(ftStyl.ToUpper) Then
                            Dim ftObjId As ObjectId = StyleAdd(ActDbs, ftStyl, ftName, ftBold, ftItal)
                            styDic.Add(ftStyl.ToUpper, ftObjId)
                        End If
                        'Remove font reference and assign style
                        dimMtx.Contents = GenStrings.Remove(dimMtx.Contents, "\f", ";", True)
                        ' The style is assigned after the codes are removed, so the text takes its
                        ' font from the style.
                        dimMtx.TextStyleId = styDic.Item(ftStyl.ToUpper)
                    End If
                Next
                myTrans.Commit()
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Scale annotations at current size
    ''' </summary>
    ''' <remarks>
    ''' 3/9/2023 Add handling for MText
    ''' </remarks>
    Public Sub SetMinSize()
        ' Resizes the defined box of each selected MText or dimension text to its measured size
        ' times a scale factor.
        SetCommandHelp(ActEdt, "")
        Dim filterList As New List(Of TypedValue)
        filterList.Add(New TypedValue(DxfCode.Start, "DIMENSION,MTEXT"))
        ActEdt.WriteMessage(vbLf & "DS> Select Dimensions or Mtext ...")
        Dim selFilter As New Bricscad.EditorInput.SelectionFilter(filterList.ToArray)
        Dim selRes As Bricscad.EditorInput.PromptSelectionResult = ActEdt.GetSelection(selFilter)
        If selRes.Status = Bricscad.EditorInput.PromptStatus.OK Then
            Dim prdSclf As New Bricscad.EditorInput.PromptDoubleOptions(vbCrLf & "DS> Scale Factor:")
            ' The default factor is a touch over 1, so the box ends slightly larger than the text.
            prdSclf.DefaultValue = CDbl(RegGetValue("ZalvaVio", "AnnMinSiz", "SclFac", 1.01))
            Dim prdResult As Bricscad.EditorInput.PromptDoubleResult = ActEdt.GetDouble(prdSclf)
            If prdResult.Status = Bricscad.EditorInput.PromptStatus.OK Then
                RegPutValue("ZalvaVio", "AnnMinSiz", "SclFac", prdResult.Value)
                Using myTrans As Transaction = ActDbs.TransactionManager.StartTransaction
                    For Each objId As ObjectId In selRes.Value.GetObjectIds
                        Dim objObj As Entity = myTrans.GetObject(objId, OpenMode.ForRead, False)
                        Dim dimMtx As MText = Nothing
                        If TypeOf objObj Is Dimension Then
                            dimMtx = SupExtDimension.Mtext(objObj)
                        ElseIf TypeOf objObj Is MText Then
                            dimMtx = objObj
                        End If
                        dimMtx.UpgradeOpen()
                        ' The defined box is set to the measured extents of the text times the
                        ' scale factor, so it fits the content.
                        dimMtx.Width = dimMtx.ActualWidth * prdResult.Value
                        ' Example: text measuring 20 by 5 with factor 1.01 gets a box of 20.2 by
                        ' 5.05.
                        dimMtx.Height = dimMtx.ActualHeight * prdResult.Value
                    Next
                    myTrans.Commit()
                End Using
            End If
        End If
    End Sub

    ''' <summary>
    ''' Changes the letter case of the selected annotations' text to Upper, Lower, Sentence or
    ''' Title, and restores two MText format codes afterwards.
    ''' </summary>
    Public Sub ValueCase()
        SetCommandHelp(ActEdt, "")
        'Compile list of annotations
        Dim selObjids As List(Of ObjectId) = SelectAnnotation()
        If selObjids.Count > 0 Then
            Dim pkoCas As New Bricscad.EditorInput.PromptKeywordOptions(vbCrLf & "DS> Change to:")
            pkoCas.Keywords.Add("Upper")
            pkoCas.Keywords.Add("Lower")
            pkoCas.Keywords.Add("Sentence")
            pkoCas.Keywords.Add("Title")
            pkoCas.Keywords.Default = CStr(RegGetValue("ZalvaVio", "AnnChgCas", "StrCas", "Upper"))
            Dim pkrCas As Bricscad.EditorInput.PromptResult = ActEdt.GetKeywords(pkoCas)
            If pkrCas.Status = Bricscad.EditorInput.PromptStatus.OK Then
                GenRegistry.RegPutValue("ZalvaVio", "AnnChgCas", "StrCas", pkrCas.StringResult)
                ' The keyword is mapped to the case value that GenStrings.ToCase takes.
                Dim strCasv As Integer = GenStrings.CaseString(pkrCas.StringResult)
                Using myTrans As Transaction = ActDbs.TransactionManager.StartTransaction
                    For Each objId As ObjectId In selObjids
                        Dim ancObj As Entity = myTrans.GetObject(objId, OpenMode.ForWrite)
                        Dim strValu As String = GetText(ancObj, True)
                        If IsValid(strValu) Then
                            Dim strConv As String = GenStrings.ToCase(strValu, strCasv)
                            ' Case conversion can lowercase MText format codes. The paragraph
                            ' break "\P" and the alignment code "\A1;" are put back in uppercase
                            ' after it.
                            strConv = strConv.Replace("\p", "\P")
                            strConv = strConv.Replace("\a1;", "\A1;")
                            SetText(ancObj, strConv)
                        End If
                    Next
                    myTrans.Commit()
                End Using
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clip data from annotations into the Windows clipboard
    ''' </summary>
    Public Sub ValueClip()
        ' Collects text from annotation objects picked one at a time and places the combined text
        ' on the clipboard, one value per line in pick order.
        SetCommandHelp(ActEdt, "")

        Dim info As String = ""
        Dim cncCpy As Boolean = True
        ' Picked ids are kept so every highlight can be removed once picking ends.
        Dim objList As New List(Of ObjectId)
        ActEdt.WriteMessage(vbLf & "DS> Pick annotation objects in order desired ...")
        Using objTrans As Transaction = ActDbs.TransactionManager.StartTransaction
            Dim peoSel As New Bricscad.EditorInput.PromptEntityOptions(vbCrLf & "DS> Select Annotation Object:")
            peoSel.SetRejectMessage(vbCrLf & "Select only supported annotation objects !!!")
            peoSel.AddAllowedClass(GetType(BlockReference), True)
            ' Dimension is allowed with subclasses, so all dimension kinds can be picked. The
            ' other classes must match exactly.
            peoSel.AddAllowedClass(GetType(Dimension), False)
            peoSel.AddAllowedClass(GetType(MText), True)
            peoSel.AddAllowedClass(GetType(DBText), True)
            peoSel.AddAllowedClass(GetType(MLeader), True)
            peoSel.AllowObjectOnLockedLayer = True
            peoSel.AllowNone = False
            ' Picking repeats until the prompt returns anything but OK, such as Enter or Esc.
            Do While cncCpy
                Dim perSel As Bricscad.EditorInput.PromptEntityResult = ActEdt.GetEntity(peoSel)
                If perSel.Status = Bricscad.EditorInput.PromptStatus.OK Then
                    Dim objEnt As Entity = objTrans.GetObject(perSel.ObjectId, OpenMode.ForRead)
                    If TypeOf objEnt Is BlockReference Then
                        Dim blkRef As BlockReference = objEnt
                        For Each att In blkRef.AttributeCollection
                            Dim objRef As DBObject = att.GetObject(OpenMode.ForRead)
                            Dim attref As AttributeReference = objRef
                            ' Each attribute's text goes on its own line, in the block's attribute
                            ' order.
                            info &= attref.TextString & vbCrLf
                        Next
                    ElseIf TypeOf objEnt Is Dimension Then
                        Dim dimObj As Dimension = objEnt
                        info &= dimObj.DimensionText & vbCrLf
                    ElseIf TypeOf objEnt Is MText Then
                        Dim rxtObj As MText = objEnt
                        info &= rxtObj.Text & vbCrLf
                    ElseIf TypeOf objEnt Is DBText Then
                        Dim rxtObj As DBText = objEnt
                        info &= rxtObj.TextString & vbCrLf
                    ElseIf TypeOf objEnt Is MLeader Then
                        Dim rxrObj As MLeader = objEnt
                        info &= rxrObj.MText.Text & vbCrLf
                    End If
                    objList.Add(perSel.ObjectId)
                    ' The highlight marks which objects are already taken during the run.
                    objEnt.Highlight()
                Else
                    cncCpy = False
                End If
            Loop
            ' The clipboard is written only when some text was collected, so an empty run leaves
            ' the clipboard unchanged.
            If IsValid(info) Then
                My.Computer.Clipboard.SetText(info)
                ActEdt.WriteMessage(vbLf & "DS> Annotation copied to windows clipboard, ready to paste.")
            End If
            For Each objId As ObjectId In objList
                Dim objEnt As Entity = objTrans.GetObject(objId, OpenMode.ForRead)
                objEnt.Unhighlight()
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Copies the text of one source annotation into every target annotation that has a text
    ''' property.
    ''' </summary>
    Public Sub ValueCopy()
        SetCommandHelp(ActEdt, "")
        Dim oneAnn As Bricscad.EditorInput.PromptEntityOptions = New Bricscad.EditorInput.PromptEntityOptions(vbCr & "DS> Source Annotation")
        Dim frmEnt As Bricscad.EditorInput.PromptEntityResult = ActEdt.GetEntity(oneAnn)
        If frmEnt.Status = Bricscad.EditorInput.PromptStatus.OK Then
            EchoString(ActEdt, vbCrLf & "DS> Target Annotations ...", True)
            Dim annList As List(Of ObjectId) = SelectAnnotation()
            If annList.Count > 0 Then
                Using myTrans As Transaction = ActDbs.TransactionManager.StartTransaction
                    Dim frmObj As ObjectId = frmEnt.ObjectId
                    Dim ancSrc As Entity = frmObj.GetObject(OpenMode.ForWrite)
                    ' The transaction is committed only when the source has text; otherwise it is
                    ' disposed unchanged.
                    If HasText(ancSrc) Then
                        Dim frmVal As String = GetText(ancSrc, True)
                        For Each AnnId As ObjectId In annList
                            Dim ancFrm As Entity = AnnId.GetObject(OpenMode.ForWrite)
                            If HasText(ancFrm) Then
                                SetText(ancFrm, frmVal)
                            Else
                                ' This message is echoed once for each target without text; the
                                ' other targets still receive the value.
                                EchoString(ActEdt, "DS> One or more entities do not have text properties !!!", True)
                            End If
                        Next
                        myTrans.Commit()
                    End If
                End Using
            End If
        End If
    End Sub

    Public Sub ValueEdit()
        SetCommandHelp(ActEdt, "")
        Dim peo As New Bricscad.EditorInput.PromptEntityOptions(vbLf & "DS> Pick Annotation to Edit:")
        Dim filtList As New List(Of TypedValue)
        filtList.Add(New TypedValue(DxfCode.Start, "ATTDEF,DIMENSION,INSERT,LEADER,MULTILEADER,MTEXT,TEXT,TOLERANCE"))
        peo.SetRejectMessage(vbLf & "Select only supported annotation objects !!!")
        ' DBText and Dimension are allowed with subclasses, so attribute definitions and every
        ' dimension kind can be picked.
        peo.AddAllowedClass(GetType(DBText), False)
        peo.AddAllowedClass(GetType(Dimension), False)
        peo.AddAllowedClass(GetType(BlockReference), True)
        peo.AddAllowedClass(GetType(Leader), True)
        peo.AddAllowedClass(GetType(MLeader), True)
        peo.AddAllowedClass(GetType(MText), True)
        peo.AddAllowedClass(GetType(FeatureControlFrame), True)
        Dim per As Bricscad.EditorInput.PromptEntityResult = ActEdt.GetEntity(peo)
        If per.Status = Bricscad.EditorInput.PromptStatus.OK Then
            Using AppTrans As Transaction = ActDbs.TransactionManager.StartTransaction
                Dim locAnn As Entity = per.ObjectId.GetObject(OpenMode.ForWrite)
                ' MText paragraph codes become CRLF for editing in the dialog box, and are turned
                ' back below.
                Dim locVal As String = GetText(locAnn, True).Replace("\P", ControlChars.CrLf)
                Dim txtArea As New GenTextEdit
                txtArea.TxtBox.Text = locVal
                Bricscad.ApplicationServices.Application.ShowModalDialog(txtArea)
                ' An empty result leaves the annotation unchanged, though the transaction still
                ' commits.
                If IsValid(txtArea.TxtBox.Text) Then
                    locVal = txtArea.TxtBox.Text.Replace(vbCrLf, "\P")
                    SetText(locAnn, locVal)
                End If
                AppTrans.Commit()
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Adds a prefix, a suffix or both around the whole text of each selected annotation.
    ''' </summary>
    Public Sub ValuePreSuf()
        SetCommandHelp(ActEdt, "")
        'Compile list of annotations to be prefix and suffixed
        Dim selObjids As List(Of ObjectId) = SelectAnnotation()
        If selObjids.Count > 0 Then
            Dim psoPre As New Bricscad.EditorInput.PromptStringOptions(vbCrLf & "DS> Prefix (Enter for none):")
            ' Spaces are allowed so a prefix or suffix can contain them.
            psoPre.AllowSpaces = True
            Dim psrPre As Bricscad.EditorInput.PromptResult = ActEdt.GetString(psoPre)
            If psrPre.Status = Bricscad.EditorInput.PromptStatus.OK Then
                Dim psoSuf As New Bricscad.EditorInput.PromptStringOptions(vbCrLf & "DS> Suffix (Enter for none):")
                psoSuf.AllowSpaces = True
                Dim psrSuf As Bricscad.EditorInput.PromptResult = ActEdt.GetString(psoSuf)
                If psrSuf.Status = Bricscad.EditorInput.PromptStatus.OK Then
                    ' When both strings are empty nothing is changed and only a message is shown.
                    If psrPre.StringResult.Length + psrSuf.StringResult.Length > 0 Then
                        Using myTrans As Transaction = ActDbs.TransactionManager.StartTransaction
                            For Each objId As ObjectId In selObjids
                                Dim ancObj As Entity = myTrans.GetObject(objId, OpenMode.ForWrite)
                                Dim ancVal As String = GetText(ancObj, True)
                                ' Example: prefix "(" and suffix ")" turn "10" into "(10)".
                                Dim newVal As String = psrPre.StringResult & ancVal & psrSuf.StringResult
                                SetText(ancObj, newVal)
                            Next
                            myTrans.Commit()
                        End Using
                    Else
                        EchoString(ActEdt, "DS> Nothing To Do !!!", True)
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Exchanges the text of two picked annotations.
    ''' </summary>
    Public Sub ValueSwap()
        SetCommandHelp(ActEdt, "")
        Dim oneAnn As Bricscad.EditorInput.PromptEntityOptions = New Bricscad.EditorInput.PromptEntityOptions(vbCr & "DS> First Annotation")
        Dim frmEnt As Bricscad.EditorInput.PromptEntityResult = ActEdt.GetEntity(oneAnn)
        If frmEnt.Status = Bricscad.EditorInput.PromptStatus.OK Then
            Dim tenAnn As Bricscad.EditorInput.PromptEntityOptions = New Bricscad.EditorInput.PromptEntityOptions(vbCr & "DS> Second Annotation")
            Dim toEnt As Bricscad.EditorInput.PromptEntityResult = ActEdt.GetEntity(tenAnn)
            If toEnt.Status = Bricscad.EditorInput.PromptStatus.OK Then
                Using myTrans As Transaction = ActDbs.TransactionManager.StartTransaction
                    Dim frmAnn As Entity = frmEnt.ObjectId.GetObject(OpenMode.ForWrite)
                    Dim toAnn As Entity = toEnt.ObjectId.GetObject(OpenMode.ForWrite)
                    If HasText(frmAnn) AndAlso HasText(toAnn) Then
                        ' Both values are read before either is written, so neither is lost in the
                        ' exchange.
                        Dim frmVal As String = GetText(frmAnn, True)
                        Dim toVal As String = GetText(toAnn, True)
                        SetText(frmAnn, toVal)
                        SetText(toAnn, frmVal)
                    Else
                        EchoString(ActEdt, "DS> One or more entities do not have text properties !!!", True)
                    End If
                    ' The commit also runs when an object lacks text, in which case nothing was
                    ' changed.
                    myTrans.Commit()
                End Using
            End If
        End If
    End Sub

    'Select annotation and tags to conduct work
    Public Function SelectAnnotation() As List(Of ObjectId)
        ' An empty list is returned when the selection is cancelled; every caller checks Count
        ' before going on.
        Dim selectList As New List(Of ObjectId)
        Dim filterList As New List(Of TypedValue)
        filterList.Add(New TypedValue(DxfCode.Start, "ATTDEF,DIMENSION,INSERT,LEADER,MULTILEADER,MTEXT,TEXT,TOLERANCE"))
        ActEdt.WriteMessage(vbLf & "DS> Select Annotation Objects ...")
        Dim selFilter As New Bricscad.EditorInput.SelectionFilter(filterList.ToArray)
        Dim selRes As Bricscad.EditorInput.PromptSelectionResult = ActEdt.GetSelection(selFilter)
        If selRes.Status = Bricscad.EditorInput.PromptStatus.OK Then
            Dim tagList As New List(Of String)
            Dim attList As New List(Of KeyValuePair(Of String, ObjectId))
            Using myTrans As Transaction = ActDbs.TransactionManager.StartTransaction
                For Each objId As ObjectId In selRes.Value.GetObjectIds
                    Dim ancObj As Entity = myTrans.GetObject(objId, OpenMode.ForWrite)
                    ' Block references are never returned themselves; only their attributes can
                    ' be, and only for tags the user picks below.
                    If TypeOf ancObj Is BlockReference Then
                        Dim insBlk As BlockReference = ancObj
                        If insBlk.AttributeCollection.Count > 0 Then
                            Dim attrCol As AttributeCollection = insBlk.AttributeCollection
                            For Each attId As ObjectId In attrCol
                                Dim attRef As AttributeReference = attId.GetObject(OpenMode.ForRead)
                                GenStrings.CheckAdd(tagList, attRef.Tag)
                                ' Every attribute is kept with its tag, while tagList holds the
                                ' tag names offered for picking.
                                attList.Add(New KeyValuePair(Of String, ObjectId)(attRef.Tag, attId))
                            Next
                        End If
                    Else
                        selectList.Add(objId)
                    End If
                Next
                myTrans.Commit()
            End Using
            If tagList.Count > 0 Then
                tagList.Sort()
                ' Tags are sorted before SelectItem shows them. The chosen tags come back joined
                ' by "¦".
                Dim tagSelect As String = SelectItem("Select Tags", GenStrings.ToDictionary(tagList, ""), True)
                If IsValid(tagSelect) Then
                    Dim tagItems As New List(Of String)(tagSelect.Split(New Char() {CChar("¦")}))
                    For Each attPair As KeyValuePair(Of String, ObjectId) In attList
                        ' Example: two blocks each holding TAG1 and TAG2, with TAG1 chosen, add
                        ' both TAG1 attributes to the list.
                        If tagItems.Contains(attPair.Key) Then selectList.Add(attPair.Value)
                    Next
                End If
            End If
        End If
        Return selectList
    End Function

    ''' <summary>
    ''' Tells whether a token can be parsed as a distance in the given unit format.
    ''' </summary>
    Private Function IsDistance(strItem As String, unitFmt As Bricscad.Runtime.DistanceUnitFormat) As Boolean
        ' A token without any digit is rejected before the converter is called. Example: "N/A"
        ' returns False with no exception.
        If strItem.IndexOfAny("0123456789".ToCharArray) < 0 Then Return False
        ' A conversion that throws means the token is not in that format, so False is returned.
        Try
            Bricscad.Runtime.Converter.StringToDistance(strItem, unitFmt)
            Return True
        Catch ex As System.Exception
            Return False
        End Try
    End Function

End Module
