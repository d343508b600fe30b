' Reads vector drawing files of four formats, chosen by extension, and turns their contents into
' entities in a block table record, inside a transaction the caller has already started. ShapeFile
' loads a shape file straight into model space. VectorBlock fills a new block named after the
' file, stores any SVG description as its comments and inserts it at a picked point. LoadFileData
' decodes CGM, shape and slide records in place and hands each SVG element to ProcessNode, which
' draws through MakePolyFill, EllipseCenter and Svg2Col. Module fields carry the SVG description,
' a drawn-element count and stroke and fill settings from one element to the next.
Imports System.Drawing
Imports System.IO
Imports System.Windows.Forms
Imports Teigha.Geometry
Imports Teigha.DatabaseServices
Imports Bricscad.EditorInput
Imports DotNetSupp
Imports ZalvaVio.SupExtDatabase
Imports ZalvaVio.SupExtEditor
Imports ZalvaVio.SupExtBlockRec
Imports ZalvaVio.SupExtColor
Imports ZalvaVio.SupExtXmlFile
Imports ZalvaVio.SupExtPoint2d
Imports ZalvaVio.SupExtPoint3d
Imports ZalvaVio.SupExtMath
Imports ZalvaVio.ExtCircularArc
Imports ZalvaVio.GenTypeDef
Imports ZalvaVio.GenMath
Imports System.Xml
Imports Microsoft.VisualBasic.FileIO.FileSystem

''' <summary>
''' Everything drawn goes into the block table record passed down from the two public commands, so
''' the same readers serve both model space and new block definitions.
''' </summary>
Module ImpCmdUtils

    ''' <summary>
    ''' Holds the text of the last SVG desc element read. LoadFileData clears it for each file, so
    ''' a file without a desc gives its block an empty description.
    ''' </summary>
    Private BlkSpcDes As Object = ""
    ''' <summary>
    ''' Counts the SVG elements ProcessNode has drawn since LoadFileData began an SVG file. It is
    ''' reset there, and if it is still zero after the walk through nested groups, it triggers a
    ''' search of the whole document by tag name.
    ''' </summary>
    Private BlkObjCnt As Integer = 0

    ''' <summary>
    ''' Stroke width, stroke colour and fill colour are set by the attribute loops in ProcessNode
    ''' and are never reset, neither per element nor per file. An element without stroke attributes
    ''' is therefore drawn with whatever the previous element left, so a red circle followed by a
    ''' path with no stroke attribute gives a red path.
    ''' </summary>
    Private LinWid As Double = 0.0
    Private LinCol As Color = Color.Black
    Private FilCol As Color = Color.Black

    ''' <summary>
    ''' Every SVG path command letter in both cases. The tokenizer pads each of them with spaces; a
    ''' token found here becomes the current command, and any other token is read as a number for
    ''' that command.
    ''' </summary>
    Private CmdLst As New List(Of String)({"A", "a", "C", "c", "L", "l", "H", "h", "M", "m", "Q", "q", "S", "s", "T", "t", "V", "v", "Z", "z"})

    ''' <summary>
    ''' Command that imports a shape file into model space. The entities are placed there directly,
    ''' on a layer that LoadFileData names after the file, rather than in a new block.
    ''' </summary>
    Public Sub ShapeFile()

        Dim FilOpn As New OpenFileDialog() With {.Filter = "ESRI Shape Files (*.shp)|*.shp", .Title = "Select File to Import"}

        If FilOpn.ShowDialog = Windows.Forms.DialogResult.OK Then
            Dim FilNam As String = FilOpn.FileName
            ' LoadFileData fetches TopTransaction, so this transaction must be open before it is
            ' called. If the reader throws, the Using block ends without Commit and nothing
            ' appended is kept.
            Using ActTrn As Transaction = ActDbs.TransactionManager.StartTransaction
                Dim BlkNam As String = IO.Path.GetFileNameWithoutExtension(FilNam)
                ' When a block with the file's name already exists, the message is echoed and the
                ' name is replaced by GenDateTime.DateTimeKey; the entities themselves still go to
                ' model space.
                If GenStrings.Contains(BlockList(ActDbs, False, False), BlkNam, True) Then
                    SupExtEditor.EchoString(ActEdt, "DS> Block [" & BlkNam & "] Exists, Using DateTimeKey !!!", True)
                    BlkNam = GenDateTime.DateTimeKey(Nothing)
                End If
                ' Model space is opened for write because LoadFileData appends entities to it
                ' directly.
                Dim BlkSpc = CType(ModelSpaceId(ActDbs).GetObject(OpenMode.ForWrite), BlockTableRecord)
                ' The Boolean result is not checked here; a reading failure surfaces as an
                ' exception instead.
                Call LoadFileData(BlkSpc, FilNam)
                ActTrn.Commit()
            End Using
        End If

    End Sub

    ''' <summary>
    ''' Command that imports a slide, CGM or SVG file as a new block definition and inserts one
    ''' reference to it in the current space. The file is chosen first, then the insertion point,
    ''' and only then is the transaction started, so cancelling either prompt changes nothing in the
    ''' drawing.
    ''' </summary>
    Public Sub VectorBlock()

        Using FilOpn As New OpenFileDialog
            Dim FilTyps As New List(Of String) From {"AutoCAD Slide Files (*.sld)",
                                                         "Computer Graphics Metafile (*.cgm)",
                                                         "Scalable Vector Graphics Files (*.svg)"}
            ' Sorting puts the descriptions in alphabetical order, which is also their order in
            ' the filter list that GenSystem.ExtFilters builds.
            FilTyps.Sort()
            FilOpn.Filter = GenSystem.ExtFilters(FilTyps)
            FilOpn.Title = "Select Graphics File"

            ' With a debugger attached, the dialog opens with a preset file name; otherwise it
            ' starts empty.
            If Debugger.IsAttached Then
                FilOpn.FileName = "E:\Examples\SVG Files\PathArcs 01.svg"
            End If

            If FilOpn.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Dim FilNam As String = FilOpn.FileName
                ' AllowNone lets the user press Enter without picking a point, matching the <0,0>
                ' default shown in the prompt.
                Dim PntOpt As New PromptPointOptions(vbCrLf & "DS> Insertion Point <0,0>:") With {.AllowNone = True}
                Dim PntRes As PromptPointResult = SupExtEditor.ActEdt.GetPoint(PntOpt)
                ' Both a picked point and an empty reply go ahead, and PntRes.Value is used as
                ' returned in either case. Any other status, such as a cancel, skips the import
                ' entirely.
                If PntRes.Status = PromptStatus.OK Or PntRes.Status = PromptStatus.None Then
                    Using ActTrn As Transaction = ActDbs.TransactionManager.StartTransaction()
                        Dim BlkNam As String = IO.Path.GetFileNameWithoutExtension(FilNam)
                        ' A name collision is reported, and the block takes the date-time key as
                        ' its name rather than the existing definition's name.
                        If GenStrings.Contains(BlockList(ActDbs, False, False), BlkNam, True) Then
                            SupExtEditor.EchoString(ActEdt, "DS> Block [" & BlkNam & "] Exists, Using DateTimeKey !!!", True)
                            BlkNam = GenDateTime.DateTimeKey(Nothing)
                        End If
                        ' BlockAdd returns the id of the block record for BlkNam, which is then
                        ' opened for write to receive the entities.
                        Dim BlkIdn As ObjectId = BlockAdd(ActDbs, BlkNam)
                        Dim BlkSpc As BlockTableRecord = CType(BlkIdn.GetObject(OpenMode.ForWrite), BlockTableRecord)
                        ' LoadFileData returns False only for an extension it does not handle. In
                        ' that case the block record stays empty and no reference is inserted.
                        If LoadFileData(BlkSpc, FilNam) Then
                            ' For CGM and slide files this copies the empty text LoadFileData left
                            ' in BlkSpcDes; for SVG it is the last desc text read.
                            BlkSpc.Comments = CStr(BlkSpcDes)
                            ' The reference goes into the current space at scale 1 and rotation 0,
                            ' not into the block itself.
                            Call AddInsert(CType(ActDbs.CurrentSpaceId.GetObject(OpenMode.ForWrite), BlockTableRecord), BlkSpc, PntRes.Value, 1, 0, Nothing)
                        End If
                        ActTrn.Commit()
                    End Using
                End If
            End If
        End Using

    End Sub


    ''' <summary>
    ''' Reads FilNam according to its upper-cased extension and appends the resulting entities to
    ''' BlkSpc. It returns True once any of .CGM, .SHP, .SLD or .SVG has been read through, and
    ''' False for any other extension. Errors while reading are not caught here and leave as
    ''' exceptions. The caller must have a transaction open, because new objects are registered with
    ''' TopTransaction.
    ''' </summary>
    Public Function LoadFileData(ByVal BlkSpc As BlockTableRecord, ByVal FilNam As String) As Boolean

        LoadFileData = False
        BlkSpcDes = ""

        ' With no transaction open this is Nothing, and the first AddNewlyCreatedDBObject call in
        ' the CGM or shape branch would fail.
        Dim ActTrn As Transaction = ActDbs.TransactionManager.TopTransaction
        ' Upper-casing the extension lets .svg, .Svg and .SVG all reach the same branch.
        Dim FilTyp As String = IO.Path.GetExtension(FilNam).ToUpper
        Select Case FilTyp
            Case ".CGM"
                ' Bits per coordinate value. It stays 32 until an Integer Precision record
                ' replaces it, and it sets both how values are read and how many bytes a point
                ' takes.
                Dim CgmTyp As Integer = 32
                ' CurTyp is cast directly to AttachmentPoint for each text entity; text element 4
                ' sets it to 1 and element 5 sets it to 2.
                Dim CurTyp As Integer = 1
                ' CurPos serves as the text height for every MText created here. It is 0.01 until
                ' a Character Height record or a text element 5 supplies another value.
                Dim CurPos As Double = 0.01
                Using IntFrm As New FileStream(FilNam, FileMode.Open, FileAccess.Read)
                ' Records are read one after another until the stream is exhausted or the end
                ' delimiter (class 0, element 2) is met.
                While IntFrm.Position < IntFrm.Length
                    Dim CgmCmd As New CgmDriver.Command
                    ' Each LoadRecord call consumes one record from IntFrm and exposes its element
                    ' class, element id and parameter bytes.
                    CgmCmd.LoadRecord(IntFrm)
                    Dim CgmStr As MemoryStream = CType(CgmCmd.Parameters, MemoryStream)
                    ' Reading the parameters as text leaves the stream at its end, so Position
                    ' must go back to 0; otherwise every following value read would hit the end of
                    ' the stream.
                    Dim CgmTxt As String = New StreamReader(CgmCmd.Parameters).ReadToEnd()
                    CgmStr.Position = 0
                    Select Case CgmCmd.ElementClass
                        Case 0          '     Delimiter Elements
                            Select Case CgmCmd.ElementID
                                Case 1 '     Message COMMENTS are ignored
                                ' Element 2 of the delimiter class leaves the loop at once, even
                                ' if bytes remain in the file.
                                Case 2
                                    Exit While
                            End Select
                        Case 1          '     Metafile Descriptor Elements
                            Select Case CgmCmd.ElementID
                                Case 4      '     Integer Precision
                                    ' Later coordinate reads use this precision, so a precision
                                    ' record placed after graphics records affects only what
                                    ' follows it.
                                    CgmTyp = CgmDriver.BinaryUtil.ReadWord(CgmStr)
                            End Select
                        Case 4          '     Graphical Primitive Elements
                            Select Case CgmCmd.ElementID
                                ' Elements 19 and 26 are recognised but draw nothing.
                                Case 19
                                Case 26
                                Case 1, 7
                                    ' Each point is two values of CgmTyp bits, so CgmTyp \ 4 is
                                    ' the number of bytes per point. With the default 32, 32 \ 4 =
                                    ' 8, and a 48-byte parameter block holds 6 points.
                                    Dim PntCnt As Integer = CInt(CgmStr.Length \ (CgmTyp \ 4))
                                    Dim PntLst As New List(Of Point2d)
                                    For PntIdx As Integer = 1 To PntCnt
                                        Dim PntX As Double = CgmDriver.BinaryUtil.ReadFX(CgmStr, CgmTyp)
                                        Dim PntY As Double = CgmDriver.BinaryUtil.ReadFX(CgmStr, CgmTyp)
                                        ' A point is dropped when either coordinate, converted by
                                        ' GenDouble.ToInteger, equals 32767.
                                        If GenDouble.ToInteger(PntX) <> 32767 AndAlso GenDouble.ToInteger(PntY) <> 32767 Then
                                            PntLst.Add(New Point2d(PntX, PntY))
                                        End If
                                    Next
                                    ' Code 1 becomes an open polyline and code 7 a closed one. Points skipped
                                    ' above make the list shorter than PntCnt, so the polyline is
                                    ' sized from the list.
                                    Dim plnElm As New Polyline(PntLst.Count)
                                    ' SetDatabaseDefaults gives the new entity the database's
                                    ' current layer, colour and linetype before it is appended;
                                    ' the other CGM entities below do the same.
                                    CType(plnElm, Entity).SetDatabaseDefaults(ActDbs)
                                    For VrtIdx As Integer = 0 To PntLst.Count - 1
                                        plnElm.AddVertexAt(VrtIdx, PntLst(VrtIdx), 0, 0, 0)
                                    Next
                                    plnElm.Closed = (CgmCmd.ElementID = 7)
                                    BlkSpc.AppendEntity(plnElm)
                                    ActTrn.AddNewlyCreatedDBObject(plnElm, True)
                                Case 4, 5   '     TEXT
                                    ' The text branch rewinds again so that its values are read
                                    ' from the first parameter byte.
                                    CgmStr.Position = 0
                                    Dim MtxIns As String = ""
                                    Dim MxtSrt, MxtTpl As Double
                                    ' Element 4 begins directly with the x and y of the text
                                    ' position.
                                    If CgmCmd.ElementID = 4 Then
                                        MxtSrt = CgmDriver.BinaryUtil.ReadFX(CgmStr, CgmTyp)
                                        MxtTpl = CgmDriver.BinaryUtil.ReadFX(CgmStr, CgmTyp)
                                        ' Three bytes between the position and the characters are
                                        ' stepped over, and everything after them is taken as the
                                        ' text.
                                        CgmStr.Position += 3
                                        CurTyp = 1
                                        MtxIns = New StreamReader(CgmStr).ReadToEnd
                                    ElseIf CgmCmd.ElementID = 5 Then
                                        ' Element 5 reads and discards its first value. Its second
                                        ' value becomes CurPos, the text height for this and all
                                        ' later text, before the position is read.
                                        Call CgmDriver.BinaryUtil.ReadFX(CgmStr, CgmTyp)
                                        CurPos = CgmDriver.BinaryUtil.ReadFX(CgmStr, CgmTyp)
                                        CurTyp = 2
                                        MxtSrt = CgmDriver.BinaryUtil.ReadFX(CgmStr, CgmTyp)
                                        MxtTpl = CgmDriver.BinaryUtil.ReadFX(CgmStr, CgmTyp)
                                        CgmStr.Position += 3
                                        MtxIns = New StreamReader(CgmStr).ReadToEnd
                                    End If
                                    ' A string that GenStrings.IsValid rejects creates no entity,
                                    ' though CurTyp and CurPos keep the values just set.
                                    If GenStrings.IsValid(MtxIns) Then
                                        Dim mtx = New MText
                                        CType(mtx, Entity).SetDatabaseDefaults(ActDbs)
                                        mtx.Attachment = CType(CurTyp, AttachmentPoint)
                                        mtx.Location = New Point3d(MxtSrt, MxtTpl, 0)
                                        ' The text height comes from shared state rather than from
                                        ' the text record itself, so it depends on the Character
                                        ' Height and text records read earlier.
                                        mtx.TextHeight = CurPos
                                        mtx.Contents = MtxIns
                                        BlkSpc.AppendEntity(mtx)
                                        ActTrn.AddNewlyCreatedDBObject(mtx, True)
                                    End If
                                Case 11     '     RECTANGLE
                                    ' The two value pairs are opposite corners. The four vertices
                                    ' go round from the first corner through (first x, second y),
                                    ' the second corner and (second x, first y).
                                    Dim recLfx As Double = CgmDriver.BinaryUtil.ReadFX(CgmStr, CgmTyp)
                                    Dim recLfy As Double = CgmDriver.BinaryUtil.ReadFX(CgmStr, CgmTyp)
                                    Dim recRtx As Double = CgmDriver.BinaryUtil.ReadFX(CgmStr, CgmTyp)
                                    Dim recRty As Double = CgmDriver.BinaryUtil.ReadFX(CgmStr, CgmTyp)
                                    Dim recElm As New Polyline(4)
                                    CType(recElm, Entity).SetDatabaseDefaults(ActDbs)
                                    recElm.AddVertexAt(0, New Point2d(recLfx, recLfy), 0, 0, 0)
                                    recElm.AddVertexAt(1, New Point2d(recLfx, recRty), 0, 0, 0)
                                    recElm.AddVertexAt(2, New Point2d(recRtx, recRty), 0, 0, 0)
                                    recElm.AddVertexAt(3, New Point2d(recRtx, recLfy), 0, 0, 0)
                                    recElm.Closed = True
                                    BlkSpc.AppendEntity(recElm)
                                    ActTrn.AddNewlyCreatedDBObject(recElm, True)
                                Case 12     '     CIRCLE
                                    ' Centre x, centre y, then radius, each one CgmTyp-bit value.
                                    Dim cirCex As Double = CgmDriver.BinaryUtil.ReadFX(CgmStr, CgmTyp)
                                    Dim cirCey As Double = CgmDriver.BinaryUtil.ReadFX(CgmStr, CgmTyp)
                                    Dim cirCer As Double = CgmDriver.BinaryUtil.ReadFX(CgmStr, CgmTyp)
                                    Dim cirAce = New Circle
                                    CType(cirAce, Entity).SetDatabaseDefaults(ActDbs)
                                    cirAce.Center = New Point3d(cirCex, cirCey, 0)
                                    cirAce.Radius = cirCer
                                    BlkSpc.AppendEntity(cirAce)
                                    ActTrn.AddNewlyCreatedDBObject(cirAce, True)
                                Case 13     '     Circular Arc 3 points
                                    ' Start, intermediate and end points of the arc, read as three
                                    ' x and y pairs in that order.
                                    Dim celBgx As Double = CgmDriver.BinaryUtil.ReadFX(CgmStr, CgmTyp)
                                    Dim celBgy As Double = CgmDriver.BinaryUtil.ReadFX(CgmStr, CgmTyp)
                                    Dim celInx As Double = CgmDriver.BinaryUtil.ReadFX(CgmStr, CgmTyp)
                                    Dim celIny As Double = CgmDriver.BinaryUtil.ReadFX(CgmStr, CgmTyp)
                                    Dim celEnd As Double = CgmDriver.BinaryUtil.ReadFX(CgmStr, CgmTyp)
                                    Dim celEny As Double = CgmDriver.BinaryUtil.ReadFX(CgmStr, CgmTyp)
                                    Dim CrcArc = New CircularArc2d(New Point2d(celBgx, celBgy), New Point2d(celInx, celIny), New Point2d(celEnd, celEny))
                                    Dim arcElm As Arc = CrcArc.ToArc
                                    CType(arcElm, Entity).SetDatabaseDefaults(ActDbs)
                                    ' The centre and radius are taken from the circle fitted
                                    ' through the three points, and the angles from its end points.
                                    arcElm.Center = New Point3d(CrcArc.Center.X, CrcArc.Center.Y, 0)
                                    arcElm.Radius = CrcArc.Radius
                                    BlkSpc.AppendEntity(arcElm)
                                    ActTrn.AddNewlyCreatedDBObject(arcElm, True)
                                Case 17
                                    ' Element 17 has its six values read and discarded; no entity
                                    ' is made.
                                    Call CgmDriver.BinaryUtil.ReadFX(CgmStr, CgmTyp)
                                    Call CgmDriver.BinaryUtil.ReadFX(CgmStr, CgmTyp)
                                    Call CgmDriver.BinaryUtil.ReadFX(CgmStr, CgmTyp)
                                    Call CgmDriver.BinaryUtil.ReadFX(CgmStr, CgmTyp)
                                    Call CgmDriver.BinaryUtil.ReadFX(CgmStr, CgmTyp)
                                    Call CgmDriver.BinaryUtil.ReadFX(CgmStr, CgmTyp)
                            End Select
                        Case 5          '     Attribute Elements
                            Select Case CgmCmd.ElementID
                                Case 15     '     Character Height
                                    ' Zero or negative heights are ignored, so CurPos keeps its
                                    ' last positive value.
                                    Dim CurVal As Double = CgmDriver.BinaryUtil.ReadFX(CgmStr, CgmTyp)
                                    If CurVal > 0 Then CurPos = CurVal
                            End Select
                    End Select
                End While

                ' Reaching this line means the loop ended, either at the end delimiter or at the
                ' end of the file.
                LoadFileData = True
                IntFrm.Close()
                End Using

            Case ".SHP"     '     Process File with Extention SHP

                ' The file name without its extension names the layer that every point and
                ' polyline from this file is placed on.
                Dim BlkNam As String = IO.Path.GetFileNameWithoutExtension(FilNam)
                ' The reader is not in a Using block; the Finally below closes it whether or not
                ' reading succeeds.
                Dim BinRed As New BinaryReader(File.Open(FilNam, FileMode.Open, FileAccess.Read))
                ' The progress bar is set up for 100 steps, matching the whole-percent values
                ' computed after each record.
                Call SupExtEditor.ProgressInit(SupExtEditor.ActEdt, "Processing: ", 100)
                Try

                ' The file is read only when its first integer, passed through
                ' GenConvert.EndianInteger, equals 9994. Otherwise nothing is drawn, and the
                ' branch still returns True.
                If (GenConvert.EndianInteger(BinRed.ReadInt32())) = 9994 Then
                    ' In all, the header reads nine integers and eight doubles, 36 + 64 = 100
                    ' bytes, so the first record begins at offset 100.
                    Call BinRed.ReadInt32()                 '  UNUSED 
                    Call BinRed.ReadInt32()                 '  UNUSED 
                    Call BinRed.ReadInt32()                 '  UNUSED 
                    Call BinRed.ReadInt32()                 '  UNUSED 
                    Call BinRed.ReadInt32()                 '  UNUSED 
                    Call GenConvert.EndianInteger(BinRed.ReadInt32())   '  File Length
                    Call BinRed.ReadInt32()                 '  Version
                    Call BinRed.ReadInt32()                 '  Shape Type

                    Dim ShpBeg, ShpEnd As GenTypeDef.PointXYZ

                    ' The file-wide bounding box is read into ShpBeg and ShpEnd; each multi-point
                    ' record later overwrites the X and Y parts.
                    ShpBeg.X = BinRed.ReadDouble() '   Xmin
                    ShpBeg.Y = BinRed.ReadDouble() '   Ymin
                    ShpEnd.X = BinRed.ReadDouble() '   Xmax
                    ShpEnd.Y = BinRed.ReadDouble() '   Ymax
                    ShpBeg.Z = BinRed.ReadDouble() '   Zmin
                    ShpEnd.Z = BinRed.ReadDouble() '   Zmax
                    Call BinRed.ReadDouble()       '   Mmin
                    Call BinRed.ReadDouble()       '   Mmax

                    ' Set once the seek after a record reaches or passes the end of the stream.
                    Dim EndLst As Boolean = False
                    Dim PrgPrc As Integer

                    Do

                        ' Each record header is two integers passed through
                        ' GenConvert.EndianInteger, the record number and the content length; only
                        ' the length is kept.
                        Call GenConvert.EndianInteger(BinRed.ReadInt32())   '  Record Number
                        ' The length counts 16-bit words, so doubling it gives bytes: a length of
                        ' 28 means 56 bytes of content.
                        Dim ContLng As Integer = GenConvert.EndianInteger(BinRed.ReadInt32()) * 2
                        ' NxtPos marks the first content byte, right after the 8-byte header.
                        ' Adding the byte length later finds the next record no matter how much of
                        ' this one was read.
                        Dim NxtPos As Integer = CInt(BinRed.BaseStream.Position)
                        ' The shape type is read as BinaryReader gives it, little-endian, unlike
                        ' the length and record number above.
                        Dim ShpTyp As Integer = BinRed.ReadInt32()
                        Select Case ShpTyp
                            ' Types 1, 9 and 11 each give one point. Type 1 reads x and y, type 9
                            ' adds z, and type 11 adds z plus one more value that is skipped.
                            Case 1, 9, 11
                                Dim pntx As Double = 0.0
                                Dim pnty As Double = 0.0
                                Dim pntz As Double = 0.0
                                If ShpTyp = 1 Then
                                    pntx = BinRed.ReadDouble()
                                    pnty = BinRed.ReadDouble()
                                ElseIf ShpTyp = 9 Then
                                    pntx = BinRed.ReadDouble()
                                    pnty = BinRed.ReadDouble()
                                    pntz = BinRed.ReadDouble()
                                ElseIf ShpTyp = 11 Then
                                    pntx = BinRed.ReadDouble()
                                    pnty = BinRed.ReadDouble()
                                    pntz = BinRed.ReadDouble()
                                    Call BinRed.ReadDouble()
                                End If

                                Dim pntPos As Point3d = New Point3d(pntx, pnty, pntz)
                                Using pntDBP As DBPoint = New DBPoint(pntPos)
                                    CType(pntDBP, Entity).SetDatabaseDefaults()
                                    ' Colour index 256 is ByLayer, so the point takes its colour
                                    ' from the file-named layer.
                                    CType(pntDBP, Entity).ColorIndex = 256
                                    CType(pntDBP, Entity).LayerId = LayerAdd(ActDbs, BlkNam, -1)
                                    BlkSpc.AppendEntity(pntDBP)
                                    ActTrn.AddNewlyCreatedDBObject(pntDBP, True)
                                End Using

                            ' Multi-point types: 3, 5 and 23 carry only x and y; 10, 13 and 15
                            ' also carry z; and 13 and 15 carry M values too.
                            Case 3, 5, 10, 13, 15, 23
                                ShpBeg.X = BinRed.ReadDouble()       '   Xmin
                                ShpBeg.Y = BinRed.ReadDouble()       '   Ymin
                                ShpEnd.X = BinRed.ReadDouble()       '   Xmax
                                ShpEnd.Y = BinRed.ReadDouble()       '   Ymax

                                '   Number of Parts
                                Dim nbrPrt As Integer = BinRed.ReadInt32()
                                '   Number of Points
                                Dim numPnt As Integer = BinRed.ReadInt32()

                                ' The bytes remaining in the whole file, used to reject counts
                                ' that could not fit.
                                Dim bytLft As Long = BinRed.BaseStream.Length - BinRed.BaseStream.Position

                                ' Each part index takes 4 bytes and each x, y pair takes 16, so 2
                                ' parts and 10 points need 8 + 160 = 168 bytes. A record with zero
                                ' parts, zero points, or counts needing more bytes than remain
                                ' draws nothing, and the seek below skips it.
                                If nbrPrt > 0 AndAlso numPnt > 0 AndAlso CLng(nbrPrt) * 4 + CLng(numPnt) * 16 <= bytLft Then
                                    ' The arrays are sized from the counts. The Z array stays all
                                    ' zeros for types that carry no z, which gives flat polylines.
                                    Dim parts(nbrPrt - 1) As Integer
                                    Dim stpX(numPnt - 1) As Double
                                    Dim stpY(numPnt - 1) As Double
                                    Dim stpZ(numPnt - 1) As Double
                                    Dim stpM(numPnt - 1) As Double

                                    For iLp1 = 0 To nbrPrt - 1
                                        parts(iLp1) = BinRed.ReadInt32()
                                    Next

                                    For iLp2 = 0 To numPnt - 1
                                        stpX(iLp2) = BinRed.ReadDouble()
                                        stpY(iLp2) = BinRed.ReadDouble()
                                    Next

                                    ' The Z and M blocks each start with their own minimum and
                                    ' maximum, which are read and discarded before the per-point
                                    ' values.
                                    If ((ShpTyp = 10) Or (ShpTyp = 13) Or (ShpTyp = 15)) Then
                                        Call BinRed.ReadDouble() '   Zmin
                                        Call BinRed.ReadDouble() '   Zmax
                                        For iLp5 = 0 To numPnt - 1
                                            stpZ(iLp5) = BinRed.ReadDouble()
                                        Next
                                        If ((ShpTyp = 13) Or (ShpTyp = 15)) Then
                                            Call BinRed.ReadDouble() '   Mmin
                                            Call BinRed.ReadDouble() '   Mmax
                                            For iLp5 = 0 To numPnt - 1
                                                stpM(iLp5) = BinRed.ReadDouble()
                                            Next
                                        End If
                                    End If

                                    ' Each part runs from its start index up to the next part's
                                    ' start, and the last part runs to numPnt. With parts {0, 4}
                                    ' and 10 points, part 0 uses points 0 to 3 and part 1 uses
                                    ' points 4 to 9.
                                    For iLp3 = 0 To nbrPrt - 1

                                        Dim prtNbrPt As Integer = 0
                                        Dim prtStart As Integer = parts(iLp3)
                                        Dim prtEnd As Integer

                                        If iLp3 < nbrPrt - 1 Then
                                            prtEnd = parts(iLp3 + 1)
                                        Else
                                            prtEnd = numPnt
                                        End If

                                        ' A part is skipped if its start is negative, its start
                                        ' lies beyond its end, or its end passes numPnt; this
                                        ' keeps the array reads below within bounds.
                                        If prtStart >= 0 AndAlso prtStart <= prtEnd AndAlso prtEnd <= numPnt Then
                                            prtNbrPt = prtEnd - prtStart

                                            Dim prtVrtLst As New List(Of Point3d)

                                            For iLp4 = 0 To prtNbrPt - 1
                                                prtVrtLst.Add(New Point3d(stpX(prtStart + iLp4), stpY(prtStart + iLp4), stpZ(prtStart + iLp4)))
                                            Next

                                            ' AddLwPolyline builds the polyline in BlkSpc from
                                            ' this part's points, which are then given ByLayer
                                            ' colour on the file-named layer.
                                            Dim plnElm As Polyline = AddLwPolyline(BlkSpc, prtVrtLst, Nothing)
                                            CType(plnElm, Entity).ColorIndex = 256
                                            CType(plnElm, Entity).LayerId = LayerAdd(ActDbs, BlkNam, -1)
                                            ' Plinegen makes linetype patterns run continuously
                                            ' across the vertices instead of restarting at each
                                            ' one.
                                            plnElm.Plinegen = True
                                        End If
                                    Next
                                End If

                            ' These shape types, and any type not listed, draw nothing; the seek
                            ' after the Select still moves on to the next record.
                            Case 0
                            Case 2
                            Case 4
                            Case 6
                            Case 7
                            Case 8
                            Case 12
                            Case 14
                        End Select

                        ' Whole-percent progress through the file. Each rise triggers a single
                        ' bump however large it is, so a jump from 3 to 7 percent moves the bar
                        ' one step.
                        Dim PrcPct As Integer = CInt(BinRed.BaseStream.Position / BinRed.BaseStream.Length * 100)
                        If PrcPct > PrgPrc Then
                            SupExtEditor.ProgressBump(SupExtEditor.ActEdt)
                            PrgPrc = PrcPct
                        End If
                        ' Seeking from NxtPos, rather than continuing from the current position,
                        ' passes over any content the branch above did not read, including whole
                        ' records of ignored types.
                        Call BinRed.BaseStream.Seek(NxtPos + ContLng, SeekOrigin.Begin)
                        ' The loop ends at the file end. A record cut short by the end makes
                        ' BinaryReader throw EndOfStreamException instead.
                        If BinRed.BaseStream.Position >= BinRed.BaseStream.Length Then EndLst = True

                    Loop Until EndLst

                End If

                Finally
                ' Runs on success and on exception alike, so the file handle is released and the
                ' progress bar stopped before any exception leaves this method.
                Call BinRed.Close()
                Call SupExtEditor.ProgressStop(SupExtEditor.ActEdt)
                End Try

                ' Reached only when no exception occurred, whether or not the header check passed.
                LoadFileData = True

            Case ".SLD"     '   Process File with extention SLD

                Dim Slide As Byte
                Dim txtX, txtY As Short

                Using sldFil As New FileStream(FilNam, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                    Using sldStr As New BinaryReader(sldFil)
                        ' The first 17 characters are read, and only a file whose text begins with
                        ' the identification string tested below is drawn.
                        Dim chkStr As String = New String(sldStr.ReadChars(17))
                        '   If not 'AutoCAD Slide not process
                        If chkStr.StartsWith("AutoCAD Slide") Then
                            Dim cmtMrk As Byte = sldStr.ReadByte
                            Slide = sldStr.ReadByte
                            ' The two bytes after the text must be 86 and 2. A file that fails
                            ' either check still returns True with nothing drawn.
                            If cmtMrk = 86 AndAlso Slide = 2 Then
                                ' Ten reserved bytes (two, two, four and two) are skipped before
                                ' the byte-order word is compared.
                                Call sldStr.ReadInt16()     '   Reserve
                                Call sldStr.ReadInt16()     '   Reserve
                                Call sldStr.ReadInt32()     '   Reserve
                                Call sldStr.ReadInt16()     '   Reserve
                                '   If endian not 1234 not processed
                                If Hex(sldStr.ReadInt16()) = 1234 Then
                                    ' The colour index for new lines. It starts at 7, and an FF
                                    ' record replaces it with that record's low byte.
                                    Dim curClr As Short = 7
                                    ' The number of fill vertices gathered since the last reset.
                                    ' Vertices are stored from index 1, so the count is also the
                                    ' last index used.
                                    Dim chdCnt As Short = 0
                                    Dim frsCmd As Boolean = False
                                    ' Each array has 257 slots, indices 0 to 256. Slot 0 stays
                                    ' unused because counting starts at 1.
                                    Dim vreX(256) As Short
                                    Dim vreY(256) As Short
                                    Dim drwX, drwY, curX, curY As Short
                                    Dim nbrDat As String
                                    Dim cmdByT As Byte
                                    Dim vctBeg, vctEnd As Point3d
                                    Dim LinIdn As ObjectId
                                    ' The loop has no condition of its own. Only an FC record
                                    ' leaves it, and a file that ends without one makes ReadByte
                                    ' throw EndOfStreamException.
                                    Do  '   Loop Until End of Slide

                                        ' The record start is remembered because a full vector
                                        ' record must be re-read from its first byte.
                                        Dim recPos As Integer = CInt(sldStr.BaseStream.Position)
                                        ' The first byte is the low byte of the first word. The
                                        ' second byte, written as two hex digits, is the high
                                        ' byte, and it selects the record kind.
                                        cmdByT = sldStr.ReadByte
                                        '   cmdByT = &Hfb Load Color Next 3 bytes
                                        '   cmdByT = &Hfc End of File
                                        '   cmdByT = &Hff Load Color Next 1 byte
                                        nbrDat = Hex(sldStr.ReadByte).PadLeft(2, "0"c)

                                        ' High bytes 00 to 7F, compared as two-digit hex text,
                                        ' mark a full vector: four Int16 values giving start x and
                                        ' y, then end x and y.
                                        If nbrDat >= "0" AndAlso nbrDat <= "7F" Then

                                            ' Seeking back makes the two bytes just read part of
                                            ' the first coordinate.
                                            sldStr.BaseStream.Seek(recPos, SeekOrigin.Begin)
                                            curX = sldStr.ReadInt16()
                                            curY = sldStr.ReadInt16()
                                            drwX = sldStr.ReadInt16()
                                            drwY = sldStr.ReadInt16()

                                            vctBeg = New Point3d(curX, curY, 0)
                                            vctEnd = New Point3d(drwX, drwY, 0)
                                            LinIdn = AddLine(BlkSpc, vctBeg, vctEnd)
                                            CType(LinIdn.GetObject(OpenMode.ForWrite), Line).ColorIndex = curClr
                                            ' The start point, not the end, becomes the reference
                                            ' for the next relative record.
                                            txtX = curX : txtY = curY

                                        ElseIf nbrDat = "FB" Then

                                            ' An FB record uses its own low byte and these three
                                            ' bytes as signed offsets from the reference point:
                                            ' start x, start y, end x and end y, in that order.
                                            Dim bytX As Byte = sldStr.ReadByte
                                            Dim bytY As Byte = sldStr.ReadByte
                                            Dim bytC As Byte = sldStr.ReadByte

                                            ' A byte above 128 is taken as negative by subtracting
                                            ' 256, so 250 gives -6 and 5 stays 5; 128 itself stays
                                            ' positive.
                                            Dim esbX As Short = IIf(cmdByT > 128, -(256 - cmdByT), cmdByT)
                                            Dim esbY As Short = IIf(bytX > 128, -(256 - bytX), bytX)
                                            Dim esdX As Short = IIf(bytY > 128, -(256 - bytY), bytY)
                                            Dim esdY As Short = IIf(bytC > 128, -(256 - bytC), bytC)

                                            ' With reference (100, 50) and offsets -6, 2, 4 and 0,
                                            ' the line runs from (94, 52) to (104, 50).
                                            curX = txtX + esbX
                                            curY = txtY + esbY
                                            drwX = txtX + esdX
                                            drwY = txtY + esdY
                                            vctBeg = New Point3d(curX, curY, 0)
                                            vctEnd = New Point3d(drwX, drwY, 0)
                                            LinIdn = AddLine(BlkSpc, vctBeg, vctEnd)
                                            CType(LinIdn.GetObject(OpenMode.ForWrite), Line).ColorIndex = curClr
                                            ' As with a full vector, the start point becomes the
                                            ' new reference.
                                            txtX = curX : txtY = curY

                                        ElseIf nbrDat = "FC" Then

                                            ' FC ends the slide and leaves the record loop.
                                            Exit Do

                                        ElseIf nbrDat = "FD" Then

                                            ' FD carries one fill vertex per record. A y of 0 or
                                            ' above adds the vertex; a negative y alternately opens
                                            ' and closes the polygon.
                                            Dim vrtX As Short = sldStr.ReadInt16
                                            Dim vrtY As Short = sldStr.ReadInt16

                                            '   If the "FD" contains a Vertex create a list.

                                            If vrtY >= 0 Then
                                                ' The count is raised before storing, so the first
                                                ' vertex goes to index 1.
                                                chdCnt += 1
                                                vreX(chdCnt) = vrtX
                                                vreY(chdCnt) = vrtY
                                            Else

                                                '   The "0000 command after the "FD"
                                                '   is ignored and used to Continue 
                                                '   and Closed Polygon Defination.

                                                If Not frsCmd Then
                                                    ' The first negative-y record drops any vertices
                                                    ' gathered before it and starts a fresh list.
                                                    frsCmd = True
                                                    ReDim vreX(256), vreY(256)
                                                    chdCnt = 0
                                                Else

                                                    '   Convert vertex list to Lines Command

                                                    frsCmd = False
                                                    ' Consecutive vertices are joined by separate lines
                                                    ' in the current colour; with four vertices this
                                                    ' draws 1-2, 2-3 and 3-4.
                                                    For iLp As Short = 2 To chdCnt
                                                        curX = vreX(iLp - 1)
                                                        curY = vreY(iLp - 1)
                                                        drwX = vreX(iLp)
                                                        drwY = vreY(iLp)
                                                        Dim lnpTyp As String = CStr(IIf(iLp = 2, "B", "|"))
                                                        vctBeg = New Point3d(curX, curY, 0)
                                                        vctEnd = New Point3d(drwX, drwY, 0)
                                                        LinIdn = AddLine(BlkSpc, vctBeg, vctEnd)
                                                        CType(LinIdn.GetObject(OpenMode.ForWrite), Line).ColorIndex = curClr
                                                    Next
                                                    ' The last line joins the final vertex back to the
                                                    ' first and closes the outline, so four vertices
                                                    ' give four lines in all.
                                                    curX = vreX(chdCnt)
                                                    curY = vreY(chdCnt)
                                                    drwX = vreX(1)
                                                    drwY = vreY(1)
                                                    vctBeg = New Point3d(curX, curY, 0)
                                                    vctEnd = New Point3d(drwX, drwY, 0)
                                                    LinIdn = AddLine(BlkSpc, vctBeg, vctEnd)
                                                    CType(LinIdn.GetObject(OpenMode.ForWrite), Line).ColorIndex = curClr
                                                End If
                                            End If
                                        ElseIf nbrDat = "FE" Then

                                            ' An FE record is a short vector. The low byte is the
                                            ' signed x offset and this next byte is the signed y
                                            ' offset, both measured from the reference point.
                                            Dim bytY As Byte = sldStr.ReadByte
                                            Dim esbX As Short = IIf(cmdByT > 128, -(256 - cmdByT), cmdByT)
                                            Dim esbY As Short = IIf(bytY > 128, -(256 - bytY), bytY)

                                            curX = txtX : curY = txtY
                                            drwX = txtX + esbX
                                            drwY = txtY + esbY
                                            vctBeg = New Point3d(curX, curY, 0)
                                            vctEnd = New Point3d(drwX, drwY, 0)
                                            LinIdn = AddLine(BlkSpc, vctBeg, vctEnd)
                                            CType(LinIdn.GetObject(OpenMode.ForWrite), Line).ColorIndex = curClr
                                            ' Unlike FB, the end point becomes the new reference,
                                            ' so a chain of FE records draws a connected path.
                                            txtX = drwX : txtY = drwY

                                        ElseIf nbrDat = "FF" Then

                                            ' FF sets the colour index for later lines from the
                                            ' low byte and reads no more bytes. Any high byte not
                                            ' handled above consumes just its two bytes and draws
                                            ' nothing.
                                            curClr = cmdByT

                                        End If

                                    Loop
                                End If
                            End If
                        End If
                        sldStr.Close()
                    End Using
                    sldFil.Close()
                End Using

                ' Set regardless of whether the header checks passed.
                LoadFileData = True

            Case ".SVG"     '   Process File with extention SVG

                ' With XmlResolver set to Nothing, Load does not fetch external resources such as
                ' a referenced DTD.
                Dim SvgXml As New System.Xml.XmlDocument() : SvgXml.XmlResolver = Nothing
                SvgXml.Load(FilNam)
                ' Normalize merges adjacent text nodes, so desc and text content, and the text
                ' under the d attribute, arrive as whole strings.
                SvgXml.Normalize()
                Dim svgRot As XmlElement = SvgXml.DocumentElement
                Dim namMan As XmlNamespaceManager = New XmlNamespaceManager(SvgXml.NameTable)
                namMan.AddNamespace("svg", SvgXml.DocumentElement.NamespaceURI)

                ' Reset before the walk so that the fallback test below sees only elements drawn
                ' from this file.
                BlkObjCnt = 0
                ' Every element whose qualified name is svg is walked, nested ones included.
                Dim nodLst As XmlNodeList = SvgXml.GetElementsByTagName("svg")
                For Each svg As System.Xml.XmlNode In nodLst
                    Dim wdtAtt As String = TryFetch(svg.Attributes, "width", "0.0")
                    Dim hgtAtt As String = TryFetch(svg.Attributes, "height", "0.0")
                    ' Children are followed through up to five levels of nested g groups, and any
                    ' other element met on the way goes to ProcessNode. A g nested deeper than
                    ' that reaches ProcessNode, which ignores it.
                    For Each ovrChl As XmlNode In svg
                        If ovrChl.Name = "g" Then
                            For Each nxtChl As XmlNode In ovrChl
                                If nxtChl.Name = "g" Then
                                    For Each lstChl As XmlNode In nxtChl
                                        If lstChl.Name = "g" Then
                                            For Each newChl As XmlNode In lstChl
                                                If newChl.Name = "g" Then
                                                    For Each chdNod As XmlNode In newChl
                                                        If chdNod.Name = "g" Then
                                                            For Each nodLstN As XmlNode In chdNod
                                                                ' At the fifth group level every child is passed on,
                                                                ' groups included.
                                                                Call ProcessNode(BlkSpc, nodLstN)
                                                            Next
                                                        Else : Call ProcessNode(BlkSpc, chdNod)
                                                        End If
                                                    Next
                                                Else : Call ProcessNode(BlkSpc, newChl)
                                                End If
                                            Next
                                        Else : Call ProcessNode(BlkSpc, lstChl)
                                        End If
                                    Next
                                Else : Call ProcessNode(BlkSpc, nxtChl)
                                End If
                            Next
                        Else : Call ProcessNode(BlkSpc, ovrChl)
                        End If
                    Next
                Next

                ' If the walk drew nothing, the whole document is searched by tag name instead,
                ' one kind of element at a time in this order. Line elements are not in this list.
                If BlkObjCnt = 0 Then
                    For Each ndename As String In New List(Of String)({"circle",
                                                                       "ellipse",
                                                                       "path",
                                                                       "polyline",
                                                                       "polygon",
                                                                       "rect",
                                                                       "text"})
                        Dim elmLst As XmlNodeList = SvgXml.GetElementsByTagName(ndename)
                        For Each obnode As XmlNode In elmLst
                            Call ProcessNode(BlkSpc, obnode)
                        Next
                    Next
                End If

                ' The SVG branch has no header check of its own; a file that is not well-formed
                ' XML makes Load throw.
                LoadFileData = True
        End Select

    End Function

    ''' <summary>
    ''' Turns a vertex list into one lightweight polyline in BlkSpc and empties the list. The stroke
    ''' colour and width come from the parameters, which shadow the module fields of the same names.
    ''' </summary>
    Private Sub MakePolyFill(ByVal BlkSpc As BlockTableRecord,
                             ByVal PntLst As List(Of Teigha.Geometry.Point3d),
                             ByVal PlnCls As Boolean,
                             ByVal FilCol As Color,
                             ByVal LinCol As Color,
                             ByVal LinWid As Double
                             )

        ' An empty list draws nothing and is left as it is.
        If PntLst.Count > 0 Then
            Dim polElm As Polyline = AddLwPolyline(BlkSpc, PntLst, Nothing)
            polElm.Closed = PlnCls
            ' A black stroke gets colour index 0, which is ByBlock, so it follows the block
            ' reference's colour; this includes none and other unmatched values, which Svg2Col
            ' turns into black. Any other stroke becomes a true colour through
            ' SupExtColor.System2Color.
            If GenColor.IsBlack(LinCol) Then
                CType(polElm, Entity).ColorIndex = 0
            Else
                CType(polElm, Entity).Color = SupExtColor.System2Color(LinCol)
            End If
            CType(polElm, Entity).Linetype = "Continuous"
            ' The stroke width becomes the constant polyline width in drawing units, so
            ' stroke-width 2 gives a polyline 2 units wide.
            polElm.ConstantWidth = LinWid
            ' The same List object the caller passed is emptied here, so the caller sees it
            ' cleared.
            PntLst.Clear()
        End If

    End Sub

    ''' <summary>
    ''' Draws one SVG element into BlkSpc according to its tag name. Each drawing case first walks
    ''' the element's attributes, updating the shared stroke and fill fields and its own geometry,
    ''' then draws and adds one to BlkObjCnt. Each y value is negated, so SVG's downward y becomes
    ''' the drawing's upward y.
    ''' </summary>
    Private Sub ProcessNode(ByVal BlkSpc As BlockTableRecord, ByVal ObjNod As System.Xml.XmlNode)

        ' A prefixed name such as svg:circle matches none of these cases and is ignored.
        Select Case ObjNod.Name

            Case "circle" : '\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\
                Dim cirCex, cirCey, cirCer As Double

                ' Attribute names are upper-cased before matching, so cx and CX are both read; a
                ' missing one leaves its value at 0.
                For Each atrObj As XmlNode In ObjNod.Attributes
                    Select Case atrObj.Name.ToUpper
                        Case "FILL" : FilCol = Svg2Col(atrObj.Value)
                        Case "STROKE" : LinCol = Svg2Col(atrObj.Value)
                        Case "STROKE-WIDTH" : LinWid = GenStrings.ToDouble(atrObj.Value)
                        Case "CX" : cirCex = GenStrings.ToDouble(atrObj.Value)
                        ' Negating y flips the image, so cy 30 gives a centre at y -30.
                        Case "CY" : cirCey = -GenStrings.ToDouble(atrObj.Value)
                        Case "R" : cirCer = GenStrings.ToDouble(atrObj.Value)
                    End Select
                Next

                ' AddCircle returns an ObjectId, so the circle is opened for write here to set its
                ' colour.
                Dim cirAce = New Teigha.Geometry.Point3d(cirCex, cirCey, 0)
                Dim cirObj As Teigha.DatabaseServices.ObjectId = AddCircle(BlkSpc, cirAce, cirCer)
                Dim cirElm As Circle = CType(cirObj.GetObject(OpenMode.ForWrite), Circle)
                ' Black strokes get colour index 0 and any other stroke a true colour, the same
                ' rule MakePolyFill applies.
                If GenColor.IsBlack(LinCol) Then
                    cirElm.ColorIndex = 0
                Else
                    cirElm.Color = System2Color(LinCol)
                End If
                BlkObjCnt += 1

            ' Only the last desc processed is kept, and that text is what VectorBlock stores as
            ' the block's comments.
            Case "desc" : BlkSpcDes = ObjNod.InnerText
            Case "ellipse" : '\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\
                ' The ellipse is built from a centre, a major-axis vector and a minor-to-major
                ' ratio.
                Dim ellCex, ellCey, ellRes As Double
                Dim ellCrx, ellCry As Double
                Dim r1, r2 As Double
                For Each atrObj As XmlNode In ObjNod.Attributes
                    Select Case atrObj.Name.ToUpper
                        Case "FILL" : FilCol = Svg2Col(atrObj.Value)
                        Case "STROKE" : LinCol = Svg2Col(atrObj.Value)
                        Case "STROKE-WIDTH" : LinWid = GenStrings.ToDouble(atrObj.Value)
                        Case "CX" : ellCex = GenStrings.ToDouble(atrObj.Value)
                        Case "CY" : ellCey = -GenStrings.ToDouble(atrObj.Value)
                        Case "RX" : ellCrx = GenStrings.ToDouble(atrObj.Value)
                        Case "RY" : ellCry = GenStrings.ToDouble(atrObj.Value)
                    End Select
                Next
                ' Equal radii use ratio 0.9999 with the major axis along x, so rx = ry = 3 gives
                ' the axis (3, 0).
                If ellCrx = ellCry Then
                    ellRes = 0.9999F
                    r1 = ellCrx : r2 = 0
                ElseIf ellCrx > ellCry Then
                    ellRes = ellCry / ellCrx
                    r1 = ellCrx : r2 = 0
                Else
                    ' A taller ellipse puts its major axis along y: rx 2 and ry 5 give ratio 0.4
                    ' and axis (0, 5).
                    ellRes = ellCrx / ellCry
                    r1 = 0 : r2 = ellCry
                End If
                Dim ellCet = New Teigha.Geometry.Point3d(ellCex, ellCey, 0)
                Dim ellSel = New Teigha.Geometry.Vector3d(r1, r2, 0)
                Dim ellElm As Teigha.DatabaseServices.Ellipse = AddEllipse(BlkSpc, ellCet, ellSel, ellRes)
                If GenColor.IsBlack(LinCol) Then
                    ellElm.ColorIndex = 0
                Else
                    ellElm.Color = System2Color(LinCol)
                End If
                BlkObjCnt += 1

            Case "line" : ' \\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\
                ' A line element becomes a two-vertex polyline, so it gets the same colour and
                ' width handling as the other shapes.
                Dim vecLeX, vecLeY As Double
                Dim vecReX, vecReY As Double
                For Each atrObj As XmlNode In ObjNod.Attributes
                    Select Case atrObj.Name.ToUpper
                        Case "FILL" : FilCol = Svg2Col(atrObj.Value)
                        Case "STROKE" : LinCol = Svg2Col(atrObj.Value)
                        Case "STROKE-WIDTH" : LinWid = GenStrings.ToDouble(atrObj.Value)
                        Case "X1" : vecLeX = GenStrings.ToDouble(atrObj.Value)
                        Case "Y1" : vecLeY = -GenStrings.ToDouble(atrObj.Value)
                        Case "X2" : vecReX = GenStrings.ToDouble(atrObj.Value)
                        Case "Y2" : vecReY = -GenStrings.ToDouble(atrObj.Value)
                    End Select
                Next
                Dim PntLst As New List(Of Point3d)(2)
                PntLst.Add(New Point3d(vecLeX, vecLeY, 0))
                PntLst.Add(New Point3d(vecReX, vecReY, 0))
                MakePolyFill(BlkSpc, PntLst, True, FilCol, LinCol, LinWid)
                PntLst.Clear()
                BlkObjCnt += 1

            Case "path" : ' \\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\\

                ' Path parsing state. curPos is the current point in drawing coordinates, with y
                ' already negated; curCtl is the last curve control point, used by S, s, T and t;
                ' subBeg is where the current subpath began, which Z returns to.
                Dim curPos As GenTypeDef.PointXYZ = New GenTypeDef.PointXYZ
                Dim curCtl As GenTypeDef.PointXYZ = New GenTypeDef.PointXYZ
                Dim subBeg As GenTypeDef.PointXYZ = New GenTypeDef.PointXYZ
                ' Records whether the current subpath was closed with Z, and becomes the closed
                ' flag of the polyline made from it.
                Dim clsPth As Boolean = False
                ' Gathers the vertices of the current subpath, which are flushed into a polyline
                ' at each move and at the end of the path.
                Dim PntLst As New List(Of Point3d)
                Dim cmdWrk, cmdStr As String

                For Each atrObj As XmlNode In ObjNod.Attributes
                    Select Case atrObj.Name.ToUpper
                        Case "FILL" : FilCol = Svg2Col(atrObj.Value)
                        Case "STROKE" : LinCol = Svg2Col(atrObj.Value)
                        Case "STROKE-WIDTH" : LinWid = GenStrings.ToDouble(atrObj.Value)
                        Case "D"
                            Dim lstCmd As String = ""
                            ' The d value is read through the attribute's text child nodes, and
                            ' each one is tokenized separately; lstCmd carries over between them.
                            For Each pthVrt As XmlNode In atrObj.ChildNodes

                                cmdWrk = pthVrt.InnerText
                                ' Line breaks and tabs become spaces, commas become spaces, and
                                ' each minus sign gets a space in front of it, so 10-5 splits into
                                ' 10 and -5.
                                cmdWrk = cmdWrk.Replace(vbCr, " ").Replace(vbLf, " ").Replace(vbTab, " ")
                                cmdWrk = cmdWrk.Replace(",", " ").Replace("-", " -")
                                ' Padding each command letter with spaces separates it from the
                                ' numbers around it, so M10,20L30-5z becomes " M 10 20 L 30 -5 z "
                                ' before GenStrings.StripDouble and the split.
                                For Each cmdAll As String In CmdLst
                                    cmdWrk = cmdWrk.Replace(cmdAll, " " & cmdAll & " ")
                                Next
                                cmdWrk = GenStrings.StripDouble(cmdWrk.Trim)
                                Dim cnNbr As Integer = 0
                                Dim cmdTkn As New List(Of String)(cmdWrk.Trim.Split(" "))
                                ' cnNbr is the index of the next unread token; each command branch
                                ' advances it by the number of tokens it consumed.
                                Do Until cnNbr >= cmdTkn.Count
                                    cmdStr = cmdTkn(cnNbr)
                                    ' A command letter becomes lstCmd and is consumed on its own;
                                    ' the numbers after it are handled on the following passes.
                                    If CmdLst.Contains(cmdStr) Then
                                        lstCmd = cmdStr
                                        ' Z takes no numbers. It sets clsPth for the current
                                        ' subpath and moves the current point back to its start;
                                        ' the next move clears clsPth again.
                                        If lstCmd.ToUpper = "Z" Then clsPth = True : curPos = subBeg
                                        cnNbr += 1
                                    Else
                                        ' A number token is taken as the first argument of another
                                        ' instance of lstCmd. This is how a repeated argument
                                        ' group such as L 1 2 3 4 draws two segments.
                                        Select Case lstCmd
                                            Case "A", "a" : ' ^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^
                                                Dim svgRot, svgRdx, svgRdy As Double
                                                Dim svgFpn, svgFsw As Boolean
                                                Dim svgOrg As GenTypeDef.PointXYZ
                                                ' The arc starts at the current point, which is
                                                ' saved before curPos moves to the arc's end.
                                                svgOrg = curPos
                                                ' Seven numbers in order: x radius, y radius,
                                                ' rotation in degrees, the large-arc and sweep
                                                ' flags, then the end point.
                                                svgRdx = CDbl(cmdTkn(cnNbr + 0))
                                                svgRdy = CDbl(cmdTkn(cnNbr + 1))
                                                svgRot = CDbl(cmdTkn(cnNbr + 2))
                                                ' CBool turns the flag text 0 into False and any
                                                ' other number into True.
                                                svgFpn = CBool(cmdTkn(cnNbr + 3))
                                                svgFsw = CBool(cmdTkn(cnNbr + 4))
                                                If lstCmd = "A" Then
                                                    curPos.X = CDbl(cmdTkn(cnNbr + 5))
                                                    curPos.Y = -CDbl(cmdTkn(cnNbr + 6))
                                                ElseIf lstCmd = "a" Then
                                                    curPos.X += CDbl(cmdTkn(cnNbr + 5))
                                                    curPos.Y += -CDbl(cmdTkn(cnNbr + 6))
                                                End If
                                                cnNbr += 7
                                                ' Only arcs with equal radii are traced as curves.
                                                ' Otherwise just the end point below is added, which
                                                ' gives a straight segment.
                                                If svgRdx.Equals(svgRdy) Then
                                                    ' Both radii passed to EllipseCenter are svgRdx, so
                                                    ' the centre found is that of a circle through the
                                                    ' start and end points.
                                                    Dim cenPnt As Point3d = SupExtPoint2d.To3D(EllipseCenter(svgOrg, curPos, svgRot, svgRdx, svgRdx, svgFpn, svgFsw))
                                                    Dim p1, p2 As Point3d
                                                    p1 = XYZ2P3D(svgOrg)
                                                    p2 = XYZ2P3D(curPos)
                                                    ' A point halfway along the arc is found by going
                                                    ' from the centre towards the chord's midpoint for
                                                    ' one radius.
                                                    Dim p3 As Point3d = SupExtPoint3d.HalfWayTo(p1, p2)
                                                    Dim brgOne As Double = SupExtMath.Azimuth(cenPnt, p3)
                                                    ' With the large-arc flag set, the far side is
                                                    ' wanted, so the bearing is turned by 180.
                                                    If svgFpn Then brgOne += 180
                                                    Dim pntHlf As Point3d = SupExtPoint3d.PointPolar(cenPnt, brgOne, svgRdx)
                                                    ' Under a debugger, the start, centre, middle and
                                                    ' end points are also added to the block as points
                                                    ' labelled Beg, Cen, Mid and End.
                                                    If Debugger.IsAttached Then
                                                        AddPoint(BlkSpc, p1)
                                                        AddMtext(BlkSpc, SupExtPoint3d.East(p1, 10), 0, AttachmentPoint.MiddleLeft, "Beg")
                                                        AddPoint(BlkSpc, cenPnt)
                                                        AddMtext(BlkSpc, SupExtPoint3d.East(cenPnt, 10), 0, AttachmentPoint.MiddleLeft, "Cen")
                                                        AddPoint(BlkSpc, pntHlf)
                                                        AddMtext(BlkSpc, SupExtPoint3d.East(pntHlf, 10), 0, AttachmentPoint.MiddleLeft, "Mid")
                                                        AddPoint(BlkSpc, p2)
                                                        AddMtext(BlkSpc, SupExtPoint3d.East(p2, 10), 0, AttachmentPoint.MiddleLeft, "End")
                                                    End If
                                                    ' A three-point arc through start, middle and end is
                                                    ' sampled by Points with the argument 0.05, and the
                                                    ' samples are appended to the vertex list.
                                                    Using cirArc As New CircularArc3d(p1, pntHlf, p2)
                                                        Call PntLst.AddRange(cirArc.Points(0.05).ToArray)
                                                    End Using
                                                End If
                                                ' The end point is appended for every arc, whether
                                                ' or not a curve was traced, so the polyline reaches
                                                ' it in both cases.
                                                PntLst.Add(XYZ2P3D(curPos))
                                            Case "C", "c", "S", "s" : ' ^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^
                                                ' Cubic curves. C and c take two control points and
                                                ' an end; S and s take one control point and an end
                                                ' and derive the first control point. The lower-case
                                                ' forms add their numbers to curPos.
                                                Dim cubP0, cubP1, cubP2, cubP3 As GenTypeDef.PointXYZ
                                                If lstCmd = "C" Then
                                                    cubP0 = curPos
                                                    cubP1 = New GenTypeDef.PointXYZ(CDbl(cmdTkn(cnNbr + 0)), -CDbl(cmdTkn(cnNbr + 1)))
                                                    cubP2 = New GenTypeDef.PointXYZ(CDbl(cmdTkn(cnNbr + 2)), -CDbl(cmdTkn(cnNbr + 3)))
                                                    cubP3 = New GenTypeDef.PointXYZ(CDbl(cmdTkn(cnNbr + 4)), -CDbl(cmdTkn(cnNbr + 5)))
                                                    cnNbr += 6
                                                ElseIf lstCmd = "c" Then
                                                    cubP0 = curPos
                                                    cubP1 = New GenTypeDef.PointXYZ(curPos.X + CDbl(cmdTkn(cnNbr + 0)), curPos.Y + -CDbl(cmdTkn(cnNbr + 1)))
                                                    cubP2 = New GenTypeDef.PointXYZ(curPos.X + CDbl(cmdTkn(cnNbr + 2)), curPos.Y + -CDbl(cmdTkn(cnNbr + 3)))
                                                    cubP3 = New GenTypeDef.PointXYZ(curPos.X + CDbl(cmdTkn(cnNbr + 4)), curPos.Y + -CDbl(cmdTkn(cnNbr + 5)))
                                                    cnNbr += 6
                                                ElseIf lstCmd = "S" Then
                                                    cubP0 = curPos
                                                    ' The first control point is curCtl mirrored through
                                                    ' the current point: the same distance, continuing
                                                    ' the direction from curCtl to curPos. With curCtl
                                                    ' (1, 1) and curPos (2, 1) it is (3, 1), and curCtl
                                                    ' may come from an earlier quadratic curve as well
                                                    ' as a cubic one.
                                                    cubP1 = PntPolarX(curPos, AzimuthX(curCtl, curPos), DistanceX(curCtl, curPos, False))
                                                    cubP2 = New GenTypeDef.PointXYZ(CDbl(cmdTkn(cnNbr + 0)), -CDbl(cmdTkn(cnNbr + 1)))
                                                    cubP3 = New GenTypeDef.PointXYZ(CDbl(cmdTkn(cnNbr + 2)), -CDbl(cmdTkn(cnNbr + 3)))
                                                    cnNbr += 4
                                                ElseIf lstCmd = "s" Then
                                                    cubP0 = curPos
                                                    cubP1 = PntPolarX(curPos, AzimuthX(curCtl, curPos), DistanceX(curCtl, curPos, False))
                                                    cubP2 = New GenTypeDef.PointXYZ(curPos.X + CDbl(cmdTkn(cnNbr + 0)), curPos.Y + -CDbl(cmdTkn(cnNbr + 1)))
                                                    cubP3 = New GenTypeDef.PointXYZ(curPos.X + CDbl(cmdTkn(cnNbr + 2)), curPos.Y + -CDbl(cmdTkn(cnNbr + 3)))
                                                    cnNbr += 4
                                                End If

                                                ' Power-basis coefficients of the cubic, so the
                                                ' point at t is c·t³ + b·t² + a·t + P0. For P0
                                                ' (0,0), P1 (0,1), P2 (1,1) and P3 (1,0) this gives
                                                ' a = (0, 3), b = (3, -3), c = (-2, 0), and t = 0.5
                                                ' gives (0.5, 0.75).
                                                Dim ax As Double = 3 * (cubP1.X - cubP0.X)
                                                Dim bx As Double = 3 * (cubP2.X - cubP1.X) - ax
                                                Dim cx As Double = cubP3.X - cubP0.X - ax - bx
                                                Dim ay As Double = 3 * (cubP1.Y - cubP0.Y)
                                                Dim by As Double = 3 * (cubP2.Y - cubP1.Y) - ay
                                                Dim cy As Double = cubP3.Y - cubP0.Y - ay - by

                                                ' t runs from 0 in steps of 0.05 while it is at most
                                                ' 1. The t = 0 sample repeats the current point
                                                ' already in the list, and rounding in the running
                                                ' sum decides whether t = 1 itself is sampled.
                                                Dim curX As Double = 0
                                                Do
                                                    Dim tx As Double = cx * curX ^ 3 + bx * curX ^ 2 + ax * curX + cubP0.X
                                                    Dim ty As Double = cy * curX ^ 3 + by * curX ^ 2 + ay * curX + cubP0.Y
                                                    PntLst.Add(New Point3d(tx, ty, 0))
                                                    curX += 0.05
                                                Loop While curX <= 1
                                                ' The exact end point is appended so the curve
                                                ' finishes on P3 whatever that rounding does.
                                                PntLst.Add(XYZ2P3D(cubP3))
                                                ' The second control point and the end point are
                                                ' kept for a following S, s, T or t.
                                                curCtl = cubP2
                                                curPos = cubP3

                                            ' H and h change only x; y stays where the previous
                                            ' command left it.
                                            Case "H", "h" : '^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^
                                                If lstCmd = "H" Then
                                                    curPos.X = CDbl(cmdTkn(cnNbr + 0))
                                                Else
                                                    curPos.X += CDbl(cmdTkn(cnNbr + 0))
                                                End If
                                                PntLst.Add(XYZ2P3D(curPos))
                                                cnNbr += 1
                                            ' L and l add one vertex per coordinate pair.
                                            Case "L", "l" : '^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^
                                                If lstCmd = "L" Then
                                                    curPos.X = CDbl(cmdTkn(cnNbr + 0))
                                                    curPos.Y = -CDbl(cmdTkn(cnNbr + 1))
                                                    PntLst.Add(XYZ2P3D(curPos))
                                                Else
                                                    curPos.X += CDbl(cmdTkn(cnNbr + 0))
                                                    curPos.Y += -CDbl(cmdTkn(cnNbr + 1))
                                                    PntLst.Add(XYZ2P3D(curPos))
                                                End If
                                                cnNbr += 2

                                            Case "M", "m" : ' ^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^
                                                ' A move ends the current subpath. If that subpath
                                                ' has at least two vertices it becomes a polyline,
                                                ' closed if Z was seen; a single leftover vertex is
                                                ' not cleared here.
                                                If PntLst.Count >= 2 Then
                                                    MakePolyFill(BlkSpc, PntLst, clsPth, FilCol, LinCol, LinWid)
                                                    PntLst.Clear()
                                                End If
                                                If lstCmd = "M" Then
                                                    curPos.X = CDbl(cmdTkn(cnNbr + 0))
                                                    curPos.Y = -CDbl(cmdTkn(cnNbr + 1))
                                                Else
                                                    ' A relative move is measured from the current
                                                    ' point, which after a Z is the start of the
                                                    ' subpath.
                                                    curPos.X += CDbl(cmdTkn(cnNbr + 0))
                                                    curPos.Y += -CDbl(cmdTkn(cnNbr + 1))
                                                End If
                                                PntLst.Add(XYZ2P3D(curPos))
                                                cnNbr += 2
                                                ' The move starts a new subpath, and further pairs
                                                ' after it are line segments.
                                                subBeg = curPos
                                                clsPth = False
                                                lstCmd = If(lstCmd = "M", "L", "l")

                                            Case "Q", "q", "T", "t" : '^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^
                                                Dim quadCrv, quadEnd As GenTypeDef.PointXYZ
                                                ' Quadratic curves start at the current point. Q and
                                                ' q give a control point and an end; T and t give
                                                ' only the end and mirror the previous control point
                                                ' through the current point.
                                                Dim quadStr As GenTypeDef.PointXYZ = curPos
                                                If lstCmd = "Q" Then
                                                    quadCrv.X = CDbl(cmdTkn(cnNbr + 0))
                                                    quadCrv.Y = -CDbl(cmdTkn(cnNbr + 1))
                                                    quadEnd.X = CDbl(cmdTkn(cnNbr + 2))
                                                    quadEnd.Y = -CDbl(cmdTkn(cnNbr + 3))
                                                    cnNbr += 4
                                                ElseIf lstCmd = "q" Then
                                                    quadCrv.X = curPos.X + CDbl(cmdTkn(cnNbr + 0))
                                                    quadCrv.Y = curPos.Y + -CDbl(cmdTkn(cnNbr + 1))
                                                    quadEnd.X = curPos.X + CDbl(cmdTkn(cnNbr + 2))
                                                    quadEnd.Y = curPos.Y + -CDbl(cmdTkn(cnNbr + 3))
                                                    cnNbr += 4
                                                ElseIf lstCmd = "T" Then
                                                    ' The control point is mirrored as for S, so with
                                                    ' curCtl (0, 2) and a current point of (1, 1) it is
                                                    ' (2, 0).
                                                    quadCrv = PntPolarX(quadStr, AzimuthX(curCtl, quadStr), DistanceX(curCtl, quadStr, False))
                                                    quadEnd.X = CDbl(cmdTkn(cnNbr + 0))
                                                    quadEnd.Y = -CDbl(cmdTkn(cnNbr + 1))
                                                    cnNbr += 2
                                                ElseIf lstCmd = "t" Then
                                                    quadCrv = PntPolarX(quadStr, AzimuthX(curCtl, quadStr), DistanceX(curCtl, quadStr, False))
                                                    quadEnd.X = curPos.X + CDbl(cmdTkn(cnNbr + 0))
                                                    quadEnd.Y = curPos.Y + -CDbl(cmdTkn(cnNbr + 1))
                                                    cnNbr += 2
                                                End If
                                                ' Each sample comes from repeated linear
                                                ' interpolation at the same fraction, taken as that
                                                ' fraction of each segment's length: k1 on
                                                ' start-to-control, k2 on control-to-end, and the
                                                ' curve point on k1-to-k2. For start (0, 0), control
                                                ' (1, 2) and end (2, 0) at 0.5, k1 is (0.5, 1), k2
                                                ' is (1.5, 1) and the point is (1, 1).
                                                Dim quadPct As Single = 0.05F
                                                Do
                                                    Dim k1 = PntOnLineX(quadStr, quadCrv, DistanceX(quadStr, quadCrv, False) * quadPct)
                                                    Dim k2 = PntOnLineX(quadCrv, quadEnd, DistanceX(quadCrv, quadEnd, False) * quadPct)
                                                    Dim qt = PntOnLineX(k1, k2, DistanceX(k1, k2, False) * quadPct)
                                                    PntLst.Add(XYZ2P3D(qt))
                                                    quadPct += 0.05F
                                                Loop While quadPct <= 0.95F
                                                ' The end point is appended explicitly because the
                                                ' samples stop short of fraction 1.
                                                PntLst.Add(XYZ2P3D(quadEnd))
                                                ' The control point is kept so that a following T,
                                                ' t, S or s can mirror it.
                                                curCtl = quadCrv
                                                curPos = quadEnd

                                            ' V and v change only y, which is negated like every
                                            ' other y.
                                            Case "V", "v" : ' ^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^
                                                If lstCmd = "V" Then
                                                    curPos.Y = -CDbl(cmdTkn(cnNbr + 0))
                                                Else
                                                    curPos.Y += -CDbl(cmdTkn(cnNbr + 0))
                                                End If
                                                PntLst.Add(XYZ2P3D(curPos))
                                                cnNbr += 1
                                            ' Tokens met before any command, or after a command
                                            ' that takes no arguments such as Z, are skipped one
                                            ' at a time.
                                            Case Else
                                                cnNbr += 1
                                        End Select
                                    End If
                                Loop
                            Next
                    End Select
                Next

                ' The last subpath is flushed after all d data has been read, using the closed
                ' state left by the final Z, if any.
                If PntLst.Count > 1 Then
                    MakePolyFill(BlkSpc, PntLst, clsPth, FilCol, LinCol, LinWid)
                    PntLst.Clear()
                End If

                ' The path counts as one drawn element even when it produced no polyline.
                BlkObjCnt += 1

            Case "polyline", "polygon" :

                Dim PntLst As New List(Of Point3d)

                For Each atrObj As XmlNode In ObjNod.Attributes
                    Select Case atrObj.Name.ToUpper
                        Case "FILL" : FilCol = Svg2Col(atrObj.Value)
                        Case "STROKE" : LinCol = Svg2Col(atrObj.Value)
                        Case "STROKE-WIDTH" : LinWid = GenStrings.ToDouble(atrObj.Value)
                        Case "POINTS"
                            Dim pntTxt As String = atrObj.Value
                            pntTxt = pntTxt.Replace(vbCr, " ").Replace(vbLf, " ").Replace(vbTab, " ")
                            pntTxt = GenStrings.StripDouble(pntTxt.Replace(",", " ")).Trim
                            ' Once line breaks, tabs and commas have become spaces, the list
                            ' alternates x and y values.
                            Dim pntSet As New List(Of String)(pntTxt.Split(" "))
                            ' Values are taken in pairs, so an odd trailing value is ignored: 0,0
                            ' 10,0 10 gives two vertices.
                            For pntIdx As Integer = 0 To pntSet.Count - 2 Step 2
                                PntLst.Add(New Point3d(CDbl(pntSet(pntIdx)), -CDbl(pntSet(pntIdx + 1)), 0))
                            Next
                    End Select
                Next
                Dim polCls As Boolean = False
                ' The tag name decides closure: polygon closes back to its first point, and
                ' polyline stays open.
                If ObjNod.Name.ToUpper.StartsWith("POLYGON") Then
                    polCls = True
                End If

                ' A single vertex draws nothing, but the element is still counted below.
                If PntLst.Count > 1 Then
                    MakePolyFill(BlkSpc, PntLst, polCls, FilCol, LinCol, LinWid)
                    PntLst.Clear()
                End If

                BlkObjCnt += 1

            Case "rect" : '   ````````````````````````````````````````````````````````````````````````````````````````````````````````````````````````````````````````````````````````````````````

                ' A rect is four corners built from x, y, width and height, optionally moved by a
                ' matrix transform.
                Dim bseOrg As GenTypeDef.PointXYZ = New GenTypeDef.PointXYZ
                Dim bseTrn As New List(Of Single)
                Dim bseWdt, bseHgt As Double

                For Each atrObj As XmlNode In ObjNod.Attributes
                    Select Case atrObj.Name.ToUpper
                        Case "FILL" : FilCol = Svg2Col(atrObj.Value)
                        Case "STROKE" : LinCol = Svg2Col(atrObj.Value)
                        Case "STROKE-WIDTH" : LinWid = GenStrings.ToDouble(atrObj.Value)
                        ' x and y are kept in SVG orientation here and are negated only when the
                        ' corners are built.
                        Case "X" : bseOrg.X = GenStrings.ToDouble(atrObj.Value)
                        Case "Y" : bseOrg.Y = GenStrings.ToDouble(atrObj.Value)
                        Case "WIDTH" : bseWdt = GenStrings.ToDouble(atrObj.Value)
                        Case "HEIGHT" : bseHgt = GenStrings.ToDouble(atrObj.Value)
                        Case "TRANSFORM"
                            ' Only the text inside MATRIX( ) is used, split on spaces and commas.
                            Dim trnStr = GenStrings.Extract(atrObj.Value.ToUpper, "MATRIX(", ")")
                            ' The matrix values are converted to Singles, the type
                            ' System.Drawing's Matrix takes.
                            trnStr = GenStrings.StripDouble(trnStr.Replace(",", " ")).Trim
                            Dim trnMtx As New List(Of String)(trnStr.Split(" "))
                            For Each trnSet As String In trnMtx
                                bseTrn.Add(CSng(GenStrings.ToDouble(trnSet)))
                            Next
                    End Select
                Next

                Dim PntLst As New List(Of Point3d)(4)

                ' The corners run from the top-left: (x, -y), (x + w, -y), (x + w, -y - h), (x, -y
                ' - h). For x 1, y 2, w 3 and h 4 that is (1, -2), (4, -2), (4, -6), (1, -6).
                PntLst.Add(New Point3d(bseOrg.X, -bseOrg.Y, 0))
                PntLst.Add(New Point3d(bseOrg.X + bseWdt, -bseOrg.Y, 0))
                PntLst.Add(New Point3d(bseOrg.X + bseWdt, -bseOrg.Y - bseHgt, 0))
                PntLst.Add(New Point3d(bseOrg.X, -bseOrg.Y - bseHgt, 0))

                ' Six values are needed, and they map in order to the Matrix arguments m11, m12,
                ' m21, m22, dx and dy. With fewer values the rectangle is drawn as built.
                If bseTrn.Count >= 6 Then
                    Dim Dm2 As New System.Drawing.Drawing2D.Matrix(bseTrn(0), bseTrn(1), bseTrn(2), bseTrn(3), bseTrn(4), bseTrn(5))
                    Dim gdpPnt(3) As System.Drawing.PointF
                    For gdpStk = 0 To 3
                        ' Absolute y values put the corners back into SVG orientation before the
                        ' transform; for a rect at positive y, the absolute value of -y is the
                        ' original y.
                        gdpPnt(gdpStk) = New Drawing.PointF(CSng(PntLst(gdpStk).X), CSng(Math.Abs(PntLst(gdpStk).Y)))
                    Next
                    ' For matrix(1 0 0 1 10 5), a corner at SVG (4, 2) moves to (14, 7).
                    Dm2.TransformPoints(gdpPnt)
                    For gdpStk = 0 To 3
                        ' The transformed y is negated again to return to drawing orientation, so
                        ' (14, 7) ends up as (14, -7).
                        PntLst(gdpStk) = New Point3d(gdpPnt(gdpStk).X, -gdpPnt(gdpStk).Y, 0)
                    Next
                End If

                MakePolyFill(BlkSpc, PntLst, True, FilCol, LinCol, LinWid)
                PntLst.Clear()

                BlkObjCnt += 1

            Case "text" : ' $$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$$

                ' Text defaults to a height of 1.0 and the font family named here when the element
                ' sets neither.
                Dim txtOrg As GenTypeDef.PointXYZ = New GenTypeDef.PointXYZ, txtTyp As String = "Arial", txtHgt As Double = 1.0, txtSpl() As String
                For Each atrObj As XmlNode In ObjNod.Attributes

                    Select Case atrObj.Name.ToUpper
                        Case "FILL" : FilCol = Svg2Col(atrObj.Value)
                        ' A trailing semicolon in the font-family value is dropped.
                        Case "FONT-FAMILY" : txtTyp = atrObj.Value : If txtTyp.EndsWith(";") Then txtTyp = txtTyp.Substring(0, txtTyp.Length - 1)
                        ' Only a px suffix is removed before conversion, so font-size 12px gives
                        ' 12.
                        Case "FONT-SIZE" : txtHgt = CSng(atrObj.Value.Replace("px", ""))
                        Case "X" : txtOrg.X = GenStrings.ToDouble(atrObj.Value)
                        Case "Y" : txtOrg.Y = -GenStrings.ToDouble(atrObj.Value)
                        ' Each semicolon-separated property of the style is read: the text before
                        ' its colon is the name and the text after it is the value.
                        Case "STYLE"
                            For Each stlPrp As String In atrObj.Value.Split(";"c)
                            txtSpl = stlPrp.Split(":"c)
                            Select Case UCase(Replace(txtSpl(0), """", "").Trim)
                                Case "FONT-FAMILY" : txtTyp = txtSpl(1) : If txtTyp.EndsWith(";") Then txtTyp = Mid(txtTyp, 1, Len(txtTyp) - 1)
                                Case "FONT-SIZE" : txtHgt = CSng(txtSpl(1).Replace("""", "").Replace("px", ""))
                            End Select
                            Next
                    End Select
                Next

                ' The \f code at the start of the MText contents selects the font family for the
                ' text that follows it.
                Dim mtxStr As String = String.Concat("\f", txtTyp, ";")
                ' InnerText joins the text of any child elements, such as tspan runs, into one
                ' string.
                Dim ObjStr As String = ObjNod.InnerText
                Dim ObjPos As Point3d = XYZ2P3D(txtOrg)
                ' Bottom-left attachment places the text above and to the right of its SVG x, y
                ' point.
                Dim ObjFnd As ObjectId = AddMtext(BlkSpc, ObjPos, 0, AttachmentPoint.BottomLeft, mtxStr & ObjStr)
                ' The height is set afterwards to 0.69 of the font size, so 20px text becomes 13.8
                ' units high.
                CType(ObjFnd.GetObject(OpenMode.ForWrite), MText).TextHeight = txtHgt * 0.69
                BlkObjCnt += 1

            Case "title"

            ' Groups, text and comment nodes (names starting with #), title and any other element
            ' are passed over without drawing or counting.
            Case Else

                If ObjNod.Name.Equals("g") Then

                ElseIf ObjNod.Name.StartsWith("#") Then

                End If

        End Select

    End Sub

    ''' <summary>
    ''' Finds the centre of the ellipse through a start and an end point, given the radii, a
    ''' rotation in degrees and the two arc flags, by the steps in the comments below. From (0, 0)
    ''' to (2, 0) with both radii 2, rotation 0 and both flags False, the centre is (1, 1.732); when
    ''' the flags differ it is (1, -1.732). With radii 1 the chord is a diameter, and the centre is
    ''' the midpoint (1, 0).
    ''' </summary>
    Private Function EllipseCenter(ByVal LstPnt As GenTypeDef.PointXYZ,
                                   ByVal CurPnt As GenTypeDef.PointXYZ,
                                   ByVal RotAng As Double,
                                   ByVal RadHor As Double,
                                   ByVal RadVer As Double,
                                   ByVal LarFlg As Boolean,
                                   ByVal SwpFlg As Boolean) As Point2d
        'Rotation angle of ellipse: fai = RAD(degrees)
        'Midpoint, formed from start point P0 = (x0, y0) and end point P1 = (x1, y1): xm = (x0 – x1) / 2, ym = (y0 – y1) / 2
        'Rotated coordinates of midpoint after ellipse rotation: x’ = COS(fai) * xm + SIN(fai) * ym, y’ = -SIN(fai)*xm + COS(fai)*ym
        'Correction of ellipse radius if data is inconsistent (radii are too small): REPEAT
        '    lambda = x’^2 / rx^2+ y’^2 / ry^2
        '    if lambda>1 THEN sqlam=SQRT(lambda), rx=sqlam*rx ELSE EXIT LOOP
        'ALWAYS x’^2 / rx^2+ y’^2 / ry^2<=1
        'Rotated and translated ellipse center: center.x = COS(fai) * nom.x + -1 * SIN(fai) * nom.y + xmid, center.y = SIN(fai) * nom.x + COS(fai) * nom.y + ymid

        Dim x0 As Double = LstPnt.X
        Dim y0 As Double = LstPnt.Y
        Dim x1 As Double = CurPnt.X
        Dim y1 As Double = CurPnt.Y

        ' Degrees are converted to radians for Cos and Sin.
        Dim cosfai As Double = Math.Cos(RotAng / 180 * Math.PI)
        Dim sinfai As Double = Math.Sin(RotAng / 180 * Math.PI)

        ' Half the vector from end to start, which the next lines rotate into the ellipse's own
        ' axes.
        Dim x_m As Double = (x0 - x1) / 2
        Dim y_m As Double = (y0 - y1) / 2
        Dim x_nd As Double = cosfai * x_m + sinfai * y_m
        Dim y_nd As Double = -sinfai * x_m + cosfai * y_m
        ' A lambd above 1 means the radii are too short to reach from start to end: from (0, 0) to
        ' (4, 0) with radius 1, x_nd is -2 and lambd is 4.
        Dim lambd As Double = x_nd ^ 2 / RadHor ^ 2 + y_nd ^ 2 / RadVer ^ 2
        If lambd > 1 Then
            ' Both radii grow by the square root of lambd, so in that example they become 2 and
            ' the chord becomes a diameter. The tiny addition keeps the square-root argument below
            ' just above zero rather than at or below it.
            RadHor = Math.Sqrt(lambd) * RadHor + 0.00000001
            RadVer = Math.Sqrt(lambd) * RadVer + 0.00000001
        End If
        Dim rx2 As Double = RadHor * RadHor
        Dim ry2 As Double = RadVer * RadVer
        Dim xnd2 As Double = x_nd * x_nd
        Dim ynd2 As Double = y_nd * y_nd

        Dim plmima As Double
        ' The sign picks which of the two possible centres is used: -1 when the large-arc and
        ' sweep flags are equal, and 1 when they differ.
        Dim sgnplma As Double = If((LarFlg = SwpFlg), -1, 1)

        ' The scale from the midpoint to the centre in the rotated frame. It is 0 when the chord
        ' is a diameter, which puts the centre on the midpoint.
        plmima = Math.Sqrt((rx2 * ry2 - rx2 * ynd2 - ry2 * xnd2) / (rx2 * ynd2 + ry2 * xnd2))

        ' cxnd and cynd form the direction perpendicular to the half chord, scaled by the ratio of
        ' the radii.
        Dim cxnd As Double = RadHor * y_nd / RadVer
        Dim cynd As Double = -1 * RadVer * x_nd / RadHor

        Dim nx As Double = sgnplma * plmima * cxnd * -1
        Dim ny As Double = -sgnplma * plmima * cynd

        Dim xmid As Double = (x0 + x1) / 2
        Dim ymid As Double = (y0 + y1) / 2

        ' The offset is rotated back by the ellipse rotation and added to the chord midpoint.
        Return New Point2d(cosfai * nx + -1 * sinfai * ny + xmid, sinfai * nx + cosfai * ny + ymid)

    End Function

    ''' <summary>
    ''' Converts an SVG colour value to a System.Drawing.Color, either from the table of colour
    ''' names or from a seven-character hex value. Unmatched values of any other length, and none,
    ''' give black.
    ''' </summary>
    Private Function Svg2Col(ByVal StrVal As String) As Color

        Dim ClrVal As Long
        Select Case StrVal.ToUpper
            ' none becomes black, which MakePolyFill and ProcessNode then draw with colour index
            ' 0.
            Case "NONE" : ClrVal = RGB(0, 0, 0)
            Case "ALICEBLUE" : ClrVal = RGB(240.0, 248, 255)
            Case "ANTIQUEWHITE" : ClrVal = RGB(250.0, 235, 215)
            Case "AQUA" : ClrVal = RGB(0.0, 255, 255)
            Case "AQUAMARINE" : ClrVal = RGB(127.0, 255, 212)
            Case "AZURE" : ClrVal = RGB(240.0, 255, 255)
            Case "BEIGE" : ClrVal = RGB(245.0, 245, 220)
            Case "BISQUE" : ClrVal = RGB(255.0, 228, 196)
            Case "BLACK" : ClrVal = RGB(0.0, 0.0, 0.0)
            Case "BLANCHEDALMOND" : ClrVal = RGB(255.0, 235, 205)
            Case "BLUE" : ClrVal = RGB(0.0, 0.0, 255)
            Case "BLUEVIOLET" : ClrVal = RGB(138.0, 43, 226)
            Case "BROWN" : ClrVal = RGB(165.0, 42, 42)
            Case "BURLYWOOD" : ClrVal = RGB(222.0, 184, 135)
            Case "CADETBLUE" : ClrVal = RGB(95.0, 158, 160)
            Case "CHARTREUSE" : ClrVal = RGB(127.0, 255, 0)
            Case "CHOCOLATE" : ClrVal = RGB(210.0, 105, 30)
            Case "CORAL" : ClrVal = RGB(255.0, 127, 80)
            Case "LIGHTPINK" : ClrVal = RGB(255.0, 182, 193)
            Case "LIGHTSALMON" : ClrVal = RGB(255.0, 160, 122)
            Case "LIGHTSEAGREEN" : ClrVal = RGB(32.0, 178, 170)
            Case "LIGHTSKYBLUE" : ClrVal = RGB(135.0, 206, 250)
            Case "LIGHTSLATEGRAY" : ClrVal = RGB(119.0, 136, 153)
            Case "LIGHTSLATEGREY" : ClrVal = RGB(119.0, 136, 153)
            Case "LIGHTSTEELBLUE" : ClrVal = RGB(176.0, 196, 222)
            Case "LIGHTYELLOW" : ClrVal = RGB(255.0, 255, 224)
            Case "LIME" : ClrVal = RGB(0.0, 255, 0)
            Case "LIMEGREEN" : ClrVal = RGB(50.0, 205, 50)
            Case "LINEN" : ClrVal = RGB(250.0, 240, 230)
            Case "MAGENTA" : ClrVal = RGB(255.0, 0.0, 255)
            Case "MAROON" : ClrVal = RGB(128.0, 0.0, 0.0)
            Case "MEDIUMAQUAMARINE" : ClrVal = RGB(102.0, 205, 170)
            Case "MEDIUMBLUE" : ClrVal = RGB(0.0, 0.0, 205)
            Case "MEDIUMORCHID" : ClrVal = RGB(186.0, 85, 211)
            Case "CORNFLOWERBLUE" : ClrVal = RGB(100.0, 149, 237)
            Case "CORNSILK" : ClrVal = RGB(255.0, 248, 220)
            Case "CRIMSON" : ClrVal = RGB(220.0, 20, 60)
            Case "CYAN" : ClrVal = RGB(0.0, 255, 255)
            Case "DARKBLUE" : ClrVal = RGB(0.0, 0.0, 139)
            Case "DARKCYAN" : ClrVal = RGB(0.0, 139, 139)
            Case "DARKGOLDENROD" : ClrVal = RGB(184.0, 134, 11)
            Case "DARKGRAY" : ClrVal = RGB(169.0, 169, 169)
            Case "DARKGREEN" : ClrVal = RGB(0.0, 100.0, 0.0)
            Case "DARKGREY" : ClrVal = RGB(169.0, 169, 169)
            Case "DARKKHAKI" : ClrVal = RGB(189.0, 183, 107)
            Case "DARKMAGENTA" : ClrVal = RGB(139.0, 0.0, 139)
            Case "DARKOLIVEGREEN" : ClrVal = RGB(85.0, 107, 47)
            Case "DARKORANGE" : ClrVal = RGB(255.0, 140, 0.0)
            Case "DARKORCHID" : ClrVal = RGB(153.0, 50, 204)
            Case "DARKRED" : ClrVal = RGB(139.0, 0.0, 0.0)
            Case "DARKSALMON" : ClrVal = RGB(233.0, 150, 122)
            Case "DARKSEAGREEN" : ClrVal = RGB(143.0, 188, 143)
            Case "DARKSLATEBLUE" : ClrVal = RGB(72.0, 61, 139)
            Case "DARKSLATEGRAY" : ClrVal = RGB(47.0, 79, 79)
            Case "DARKSLATEGREY" : ClrVal = RGB(47.0, 79, 79)
            Case "DARKTURQUOISE" : ClrVal = RGB(0.0, 206, 209)
            Case "DARKVIOLET" : ClrVal = RGB(148.0, 0.0, 211)
            Case "DEEPPINK" : ClrVal = RGB(255.0, 20, 147)
            Case "DEEPSKYBLUE" : ClrVal = RGB(0.0, 191, 255)
            Case "DIMGRAY" : ClrVal = RGB(105.0, 105, 105)
            Case "DIMGREY" : ClrVal = RGB(105.0, 105, 105)
            Case "DODGERBLUE" : ClrVal = RGB(30.0, 144, 255)
            Case "FIREBRICK" : ClrVal = RGB(178.0, 34, 34)
            Case "FLORALWHITE" : ClrVal = RGB(255.0, 250, 240)
            Case "FORESTGREEN" : ClrVal = RGB(34.0, 139, 34)
            Case "FUCHSIA" : ClrVal = RGB(255.0, 0.0, 255)
            Case "GAINSBORO" : ClrVal = RGB(220.0, 220, 220)
            Case "GHOSTWHITE" : ClrVal = RGB(248.0, 248, 255)
            Case "GOLD" : ClrVal = RGB(255.0, 215, 0.0)
            Case "GOLDENROD" : ClrVal = RGB(218.0, 165, 32)
            Case "GRAY" : ClrVal = RGB(128.0, 128, 128)
            Case "GREY" : ClrVal = RGB(128.0, 128, 128)
            Case "GREEN" : ClrVal = RGB(0.0, 128, 0)
            Case "GREENYELLOW" : ClrVal = RGB(173.0, 255, 47)
            Case "HONEYDEW" : ClrVal = RGB(240.0, 255, 240)
            Case "HOTPINK" : ClrVal = RGB(255.0, 105, 180)
            Case "INDIANRED" : ClrVal = RGB(205.0, 92, 92)
            Case "INDIGO" : ClrVal = RGB(75.0, 0.0, 130)
            Case "IVORY" : ClrVal = RGB(255.0, 255, 240)
            Case "KHAKI" : ClrVal = RGB(240.0, 230, 140)
            Case "LAVENDER" : ClrVal = RGB(230.0, 230, 250)
            Case "LAVENDERBLUSH" : ClrVal = RGB(255.0, 240, 245)
            Case "MEDIUMPURPLE" : ClrVal = RGB(147.0, 112, 219)
            Case "MEDIUMSEAGREEN" : ClrVal = RGB(60.0, 179, 113)
            Case "MEDIUMSLATEBLUE" : ClrVal = RGB(123.0, 104, 238)
            Case "MEDIUMSPRINGGREEN" : ClrVal = RGB(0.0, 250, 154)
            Case "MEDIUMTURQUOISE" : ClrVal = RGB(72.0, 209, 204)
            Case "MEDIUMVIOLETRED" : ClrVal = RGB(199.0, 21, 133)
            Case "MIDNIGHTBLUE" : ClrVal = RGB(25.0, 25, 112)
            Case "MINTCREAM" : ClrVal = RGB(245.0, 255, 250)
            Case "MISTYROSE" : ClrVal = RGB(255.0, 228, 225)
            Case "MOCCASIN" : ClrVal = RGB(255.0, 228, 181)
            Case "NAVAJOWHITE" : ClrVal = RGB(255.0, 222, 173)
            Case "NAVY" : ClrVal = RGB(0.0, 0.0, 128)
            Case "OLDLACE" : ClrVal = RGB(253.0, 245, 230)
            Case "OLIVE" : ClrVal = RGB(128.0, 128, 0.0)
            Case "OLIVEDRAB" : ClrVal = RGB(107.0, 142, 35)
            Case "ORANGE" : ClrVal = RGB(255.0, 165, 0.0)
            Case "ORANGERED" : ClrVal = RGB(255.0, 69, 0.0)
            Case "ORCHID" : ClrVal = RGB(218.0, 112, 214)
            Case "PALEGOLDENROD" : ClrVal = RGB(238.0, 232, 170)
            Case "PALEGREEN" : ClrVal = RGB(152.0, 251, 152)
            Case "PALETURQUOISE" : ClrVal = RGB(175.0, 238, 238)
            Case "PALEVIOLETRED" : ClrVal = RGB(219.0, 112, 147)
            Case "PAPAYAWHIP" : ClrVal = RGB(255.0, 239, 213)
            Case "PEACHPUFF" : ClrVal = RGB(255.0, 218, 185)
            Case "PERU" : ClrVal = RGB(205.0, 133, 63)
            Case "PINK" : ClrVal = RGB(255.0, 192, 203)
            Case "PLUM" : ClrVal = RGB(221.0, 160, 221)
            Case "POWDERBLUE" : ClrVal = RGB(176.0, 224, 230)
            Case "PURPLE" : ClrVal = RGB(128.0, 0.0, 128)
            Case "RED" : ClrVal = RGB(255.0, 0.0, 0.0)
            Case "ROSYBROWN" : ClrVal = RGB(188.0, 143, 143)
            Case "ROYALBLUE" : ClrVal = RGB(65.0, 105, 225)
            Case "SADDLEBROWN" : ClrVal = RGB(139.0, 69, 19)
            Case "SALMON" : ClrVal = RGB(250.0, 128, 114)
            Case "SANDYBROWN" : ClrVal = RGB(244.0, 164, 96)
            Case "SEAGREEN" : ClrVal = RGB(46.0, 139, 87)
            Case "SEASHELL" : ClrVal = RGB(255.0, 245, 238)
            Case "SIENNA" : ClrVal = RGB(160.0, 82, 45)
            Case "SILVER" : ClrVal = RGB(192.0, 192, 192)
            Case "SKYBLUE" : ClrVal = RGB(135.0, 206, 235)
            Case "SLATEBLUE" : ClrVal = RGB(106.0, 90, 205)
            Case "SLATEGRAY" : ClrVal = RGB(112.0, 128, 144)
            Case "SLATEGREY" : ClrVal = RGB(112.0, 128, 144)
            Case "SNOW" : ClrVal = RGB(255.0, 250, 250)
            Case "SPRINGGREEN" : ClrVal = RGB(0.0, 255, 127)
            Case "STEELBLUE" : ClrVal = RGB(70.0, 130, 180)
            Case "TAN" : ClrVal = RGB(210.0, 180, 140)
            Case "TEAL" : ClrVal = RGB(0.0, 128, 128)
            Case "LAWNGREEN" : ClrVal = RGB(124.0, 252, 0)
            Case "LEMONCHIFFON" : ClrVal = RGB(255.0, 250, 205)
            Case "LIGHTBLUE" : ClrVal = RGB(173.0, 216, 230)
            Case "LIGHTCORAL" : ClrVal = RGB(240.0, 128, 128)
            Case "LIGHTCYAN" : ClrVal = RGB(224.0, 255, 255)
            Case "LIGHTGOLDENRODYELLOW" : ClrVal = RGB(250.0, 250, 210)
            Case "LIGHTGRAY" : ClrVal = RGB(211.0, 211, 211)
            Case "LIGHTGREEN" : ClrVal = RGB(144.0, 238, 144)
            Case "LIGHTGREY" : ClrVal = RGB(211.0, 211, 211)
            Case "THISTLE" : ClrVal = RGB(216.0, 191, 216)
            Case "TOMATO" : ClrVal = RGB(255.0, 99, 71)
            Case "TURQUOISE" : ClrVal = RGB(64.0, 224, 208)
            Case "VIOLET" : ClrVal = RGB(238.0, 130, 238)
            Case "WHEAT" : ClrVal = RGB(245.0, 222, 179)
            Case "WHITE" : ClrVal = RGB(255.0, 255, 255)
            Case "WHITESMOKE" : ClrVal = RGB(245.0, 245, 245)
            Case "YELLOW" : ClrVal = RGB(255.0, 255, 0.0)
            Case "YELLOWGREEN" : ClrVal = RGB(154.0, 205, 50)
            Case Else
                ' Seven characters are read as a leading character followed by three two-digit hex
                ' pairs, so #FF8000 gives red 255, green 128 and blue 0. The first character is
                ' skipped without being checked, and shorter forms such as #F00 fall through to
                ' black.
                If StrVal.Length = 7 Then
                    Dim hexVal As String = StrVal.Substring(1, StrVal.Length - 1).ToUpper
                    Dim red As Integer = CInt("&H" & hexVal.Substring(0, 2))
                    Dim grn As Integer = CInt("&H" & hexVal.Substring(2, 2))
                    Dim blu As Integer = CInt("&H" & hexVal.Substring(4, 2))
                    ClrVal = RGB(red, grn, blu)
                End If
        End Select
        ' RGB packs the channels as red + green × 256 + blue × 65536, and the Mod and integer
        ' divisions below unpack them in that order. For #FF8000 the packed value is 255 + 128 ×
        ' 256 = 33023, which unpacks to 255, then 128, then 0.
        Dim clrClr As Color
        Dim u8r = CByte(ClrVal Mod 256)
        ClrVal = (ClrVal \ 256)
        Dim u8g = CByte(ClrVal Mod 256)
        ClrVal = (ClrVal \ 256)
        Dim u8b = CByte(ClrVal Mod 256)
        ' FromArgb with three arguments gives a fully opaque colour.
        clrClr = Color.FromArgb(u8r, u8g, u8b)
        Return clrClr
    End Function

End Module
