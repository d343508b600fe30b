' Moves drawing content to and from Windows Metafiles. Export selects the given objects in the
' active editor, optionally zooms to them, and runs the WMFOUT command, then restores the view and
' two system variables. Import plays a metafile through GDI+, where a callback turns pen moves,
' lines, polylines, polygons and text into delimited text records. ImportWMF then rebuilds those
' records as lines, solids, solid hatches and MText inside a given block definition. The module
' fields carry the current colour, pen position, width, font, alignment and overall extents from
' one callback invocation to the next.
Imports Autodesk.AutoCAD.ApplicationServices
#If nanoCAD <> True Then
Imports Autodesk.AutoCAD.ApplicationServices.Core
#End If
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.EditorInput

Imports System.Collections.Generic


Imports System
Imports System.ComponentModel
Imports System.IO ' for the File object
Imports System.Math
Imports System.Text
Imports System.Runtime.InteropServices
Imports DotNetSupp

Public Module GenMetafile
    ''' <summary>
    ''' Current colour as packed by RGB, shared by the brush, pen and text-colour records: whichever
    ''' of those came last colours every following line, polyline and text record.
    ''' </summary>
    Private WmfCol As Long = Nothing            'metafile color
    ''' <summary>
    ''' Current pen position; LineTo emits a segment starting here, and both MoveTo and LineTo move
    ''' it.
    ''' </summary>
    Private WmfPos As Point = Nothing           'metafile position
    ''' <summary>
    ''' Pen width from the last pen record, written into each line and polyline record.
    ''' </summary>
    Private WmfWid As Integer = Nothing         'metafile width
    Private WmfInv As Boolean = True            'metafile inverted
    ''' <summary>
    ''' Record lines built by the callback: Line¦col¦wid¦x1,y1,x2,y2, Polyline¦col¦wid¦x,y¦x,y...,
    ''' Text¦col¦size¦x,y¦content¦align; WmfExtract puts a PntExt header in front of them.
    ''' </summary>
    Private WmfLst As New List(Of String)       'Metafile commands lines
    ''' <summary>
    ''' Font from the last font record; text records are skipped while it is Nothing, and it is
    ''' disposed before being replaced.
    ''' </summary>
    Private WmfFnt As Font                      're-usable font
    ''' <summary>
    ''' Bounding box of every coordinate the callback sees, used on import to shift and flip all
    ''' points.
    ''' </summary>
    Private WmfExt As New Extents3d             'Metafile extension
    ''' <summary>
    ''' Two-letter alignment code from the last text-align record, copied into each text record and
    ''' mapped to an MText attachment on import.
    ''' </summary>
    Private WmfAli As String = ""               'Wmf aligmnmet

    ''' <summary>
    ''' Writes the objects in OidLst to WmfFil through WMFOUT and returns whether the file exists
    ''' afterwards. If anything throws, Finally still restores settings and view, and the exception
    ''' propagates instead of a value being returned.
    ''' </summary>
    Public Function ExportWMF(OidLst As List(Of ObjectId), WmfFil As String, Optional ZomObj As Boolean = True) As Boolean
        With ActDbs()
            Dim Edt As Editor = Core.Application.DocumentManager.MdiActiveDocument.Editor
            Dim ViwOld As ViewTableRecord = Edt.GetCurrentView

            ' Both system variables are saved so the Finally block can put them back whatever
            ' happens in between.
            Dim FldDsp As Integer = Core.Application.GetSystemVariable("FIELDDISPLAY")
            Dim FilDsp As Integer = Core.Application.GetSystemVariable("PICKSTYLE")

            Dim MgdTrs As Transaction = .TransactionManager.TopTransaction

            Try
            Core.Application.SetSystemVariable("FIELDDISPLAY", 0)
            Core.Application.SetSystemVariable("PICKSTYLE", 0)

            If ZomObj Then
                ' Zooms to the combined extents of the objects with a 0.05 margin factor; the
                ' previous view is restored in Finally only when this zoom happened.
                Dim Ext = SupExtEditor.Extents(ActEdt, OidLst)
                ZoomWindow(ActEdt, Ext.MinPoint, Ext.MaxPoint, 0.05)
            End If

            ' The objects are made the pending selection, and the screen update plus DoEvents let
            ' the editor process the zoom and selection before the command runs.
            Edt.SetImpliedSelection(OidLst.ToArray)
            Edt.SelectImplied()
            Edt.UpdateScreen()

            GenSystem.DoEvents()

            ' Removing any old file first makes the final File.Exists reflect only this run;
            ' File.Delete does not throw when the file is absent.
            File.Delete(WmfFil)
            Using Cmd As New ResultBuffer
                ' Each command token is passed as a text item (code 5005): the command name, the
                ' file name, then an empty string acting as Enter.
                Cmd.Add(New TypedValue(5005, "_WMFOUT"))
                Cmd.Add(New TypedValue(5005, WmfFil))
                Cmd.Add(New TypedValue(5005, ""))

                RunCommand(Cmd)
            End Using

            ' Two Escape characters are sent afterwards to cancel whatever prompt or selection
            ' remains active.
            SendCommand(ActEdt, ChrW(27) & ChrW(27), False, True, True)

            Finally
            Core.Application.SetSystemVariable("FIELDDISPLAY", FldDsp)
            Core.Application.SetSystemVariable("PICKSTYLE", FilDsp)

            ' ViwOld is disposed in every case but only applied back to the editor when the zoom
            ' changed the view.
            If ZomObj Then Edt.SetCurrentView(ViwOld)
            ViwOld.Dispose()
            End Try

            Return File.Exists(WmfFil)

        End With
    End Function
    ''' <summary>
    ''' Rebuilds the metafile geometry inside BlkDef and returns the ids of the created entities; a
    ''' missing file, or one giving only the header, yields an empty list. Each point is shifted by
    ''' the extents' minimum X and mirrored about its minimum Y, so with a minimum of (10,20) the
    ''' metafile point (30,50) lands at (20,-30).
    ''' </summary>
    Public Function ImportWMF(BlkDef As BlockTableRecord, WmfFil As String) As List(Of ObjectId)
        Dim OutLst As New List(Of ObjectId)
        With ActDbs()

            Dim MgdTrs As Transaction = .TransactionManager.TopTransaction
            If IO.File.Exists(WmfFil) Then

                ' The first entry is always the PntExt header, so more than one entry means at
                ' least one drawable record.
                Dim WmfRec As List(Of String) = WmfExtract(WmfFil)

                If WmfRec.Count() > 1 Then

                    ' Substring(7) skips 'PntExt¦'; the four values are min X, min Y, max X, max
                    ' Y. This local WmfExt hides the module field of the same name.
                    Dim TmpSplit As New List(Of String)(WmfRec(0).Substring(7).Split(","c))
                    Dim Pa As New Point3d(ToDouble(TmpSplit(0)), ToDouble(TmpSplit(1)), 0)
                    Dim Pb As New Point3d(ToDouble(TmpSplit(2)), ToDouble(TmpSplit(3)), 0)
                    Dim WmfExt As New Extents3d(Pa, Pb)

                    WmfRec.RemoveAt(0)

                    For Each Rec In WmfRec
                        If Rec.StartsWith("Line") Then
                            ' Substring(5) skips 'Line¦'; the fields are colour, width and the
                            ' four coordinates of both ends.
                            Dim RecTmp As New List(Of String)(Rec.Substring(5).Split("¦"))

                            Dim Col As Integer = RecTmp(0)
                            Dim Wid As Single = RecTmp(1)
                            Dim Nod As New List(Of String)(RecTmp(2).Split(","))

                            Dim noda As Double = ToDouble(Nod(0)) - WmfExt.MinPoint.X
                            ' Y is subtracted from the minimum Y rather than the reverse, so
                            ' larger metafile Y values end up further down in the drawing.
                            Dim nodb As Double = WmfExt.MinPoint.Y - Nod(1)
                            Dim nodc As Double = ToDouble(Nod(2)) - WmfExt.MinPoint.X
                            Dim nodd As Double = WmfExt.MinPoint.Y - Nod(3)

                            Dim L2 As New Point3d(noda, nodb, 0) ' * 20
                            Dim L3 As New Point3d(nodc, nodd, 0) ' * 20

                            Dim LinOid As ObjectId = AddLine(BlkDef, L2, L3)
                            Dim Lin As Line = LinOid.GetObject(OpenMode.ForWrite)

                            ' The colour was stored as an RGB integer, which FromOle reads back
                            ' before ClosestACI picks an index colour for it.
                            Lin.ColorIndex = ClosestACI(ColorTranslator.FromOle(Col))
                            OutLst.Add(Lin.ObjectId)

                        ElseIf Rec.StartsWith("Polyline") Then
                            Dim Seq As New List(Of Point3d)
                            ' Substring(9) skips 'Polyline¦'; after colour and width are removed,
                            ' every remaining field is one x,y vertex.
                            Dim RecTmp As New List(Of String)(Rec.Substring(9).Split("¦"))
                            Dim Col As Integer = RecTmp(0) : RecTmp.RemoveAt(0)
                            Dim Wid As Single = RecTmp(0) : RecTmp.RemoveAt(0)
                            For Each Nod In RecTmp
                                Dim Pos As New List(Of String)(Nod.Split(","))
                                Dim psa As Double = ToDouble(Pos(0)) - WmfExt.MinPoint.X
                                Dim psb As Double = WmfExt.MinPoint.Y - Pos(1)
                                Seq.Add(New Point3d(psa, psb, 0)) '* 20
                            Next
                            PurgeSequential(Seq)
                            ' A sequence judged closed is passed through Closed with a 1e-8
                            ' tolerance before its area is measured.
                            Dim WmfIsClosed As Boolean = IsClosed(Seq)
                            If WmfIsClosed Then Seq = Closed(Seq, False, 0.00000001)
                            ' Pitch is the share of the whole metafile area covered by this shape;
                            ' shapes covering 97.5% or more produce nothing. For example, a 50x40
                            ' shape in 100x100 extents gives 0.2 and is kept.
                            Dim Pitch = DivideBy(Abs(Area(Seq)), Abs(Area2D(WmfExt)))
                            If Pitch < 0.975 Then
                                ' An axis-aligned box becomes a 2D solid over its extents, and the
                                ' sequence is cleared so no hatch is also made for it.
                                If OrthoBox(Seq) Then
                                    Dim Edges = Points2D(SupExtPoint3d.Extents(Seq))
                                    Dim ImgSol As Solid = AddSolid(BlkDef, Edges)
                                    ImgSol.ColorIndex = ClosestACI(ColorTranslator.FromOle(Col))
                                    OutLst.Add(ImgSol.ObjectId)
                                    Seq.Clear()
                                End If

                                ' Only closed sequences become hatches; open polylines that are
                                ' not boxes add nothing.
                                If Seq.Count <> 0 Then
                                    If WmfIsClosed Then
                                        Dim ImgPly As Hatch = AddHatch(BlkDef, Seq, "SOLID", 1.0, 0.0, False, False)
                                        ImgPly.ColorIndex = ClosestACI(ColorTranslator.FromOle(Col))
                                        ' Fills covering more than 90% (and under 97.5%) go to the
                                        ' bottom of the draw order so they sit beneath the other
                                        ' entities.
                                        If DivideBy(Abs(Area(Seq)), Abs(Area2D(WmfExt))) > 0.9 Then
                                            MoveToBottom(BlkDef, ImgPly.ObjectId)
                                        End If
                                        OutLst.Add(ImgPly.ObjectId)
                                    End If
                                End If
                            End If

                        ElseIf Rec.StartsWith("Text") Then
                            ' Fields are colour, font size, position, MText content (font code
                            ' plus string) and alignment code.
                            Dim RecTmp As New List(Of String)(Rec.Substring(5).Split("¦"))

                            Dim Col As Integer = RecTmp(0)
                            Dim Fsc As Single = RecTmp(1)
                            Dim Nod As New List(Of String)(RecTmp(2).Split(","))
                            ' Same shift and Y flip as for lines.
                            Dim patmp = ToDouble(Nod(0)) - WmfExt.MinPoint.X
                            Dim pbtmp = WmfExt.MinPoint.Y - Nod(1)
                            Dim MtxPos As New Point3d(patmp, pbtmp, 0) '* 20

                            Dim MtxCod As String = RecTmp(3)
                            Dim MtxAli As String = RecTmp(4)

                            Dim MtxOid As ObjectId = AddMtext(BlkDef, MtxPos, 0, AttachmentPoint.TopLeft, MtxCod)
                            Dim MtxEnt As MText = MtxOid.GetObject(OpenMode.ForWrite)
                            MtxEnt.Location = MtxPos
                            MtxEnt.Rotation = 0

                            ' Unknown or empty alignment codes fall back to top-left, the
                            ' attachment the MText was created with.
                            Select Case MtxAli
                                Case "BL" : MtxEnt.Attachment = AttachmentPoint.BottomLeft
                                Case "MC" : MtxEnt.Attachment = AttachmentPoint.MiddleCenter
                                Case "MR" : MtxEnt.Attachment = AttachmentPoint.MiddleRight
                                Case "TL" : MtxEnt.Attachment = AttachmentPoint.TopLeft
                                Case Else : MtxEnt.Attachment = AttachmentPoint.TopLeft
                            End Select
                            MtxEnt.ColorIndex = ClosestACI(ColorTranslator.FromOle(Col))
                            ' Height is 65% of the stored font size, e.g. a size of 20 gives 13
                            ' drawing units.
                            MtxEnt.TextHeight = Fsc * .65
                            OutLst.Add(MtxEnt.ObjectId)
                        End If
                    Next
                End If
            End If


            Return OutLst
        End With
    End Function

    ''' <summary>
    ''' Plays the metafile into a throw-away 100x100 bitmap only to receive each record in
    ''' MetaFileCallBack, then returns the records with the extents header first. Files of 128 bytes
    ''' or less are not played, leaving just a header from empty extents. The returned list is the
    ''' module's own WmfLst, so the next call clears it.
    ''' </summary>
    Private Function WmfExtract(FilNam As String) As List(Of String)
        WmfLst.Clear()
        ' Module state survives between calls, so the list, extents, font, colour and position
        ' are reset on every extraction.
        WmfExt = New Extents3d
        If WmfFnt IsNot Nothing Then WmfFnt.Dispose()
        WmfFnt = Nothing
        WmfCol = Nothing
        WmfPos = Nothing

        If IO.File.Exists(FilNam) AndAlso FileLen(FilNam) > 128 Then
            Using WmfTmp As New Drawing.Imaging.Metafile(FilNam)
                Using Btm As New Bitmap(100, 100)
                    Using Grx As Graphics = Graphics.FromImage(Btm)
                        Dim CllBck As New Graphics.EnumerateMetafileProc(AddressOf MetaFileCallBack)
                        Grx.EnumerateMetafile(WmfTmp, New Point(0, 0), CllBck, IntPtr.Zero)
                    End Using
                End Using
            End Using
        End If

        ' Inserted after enumeration because the extents are complete only once every record has
        ' been seen.
        WmfLst.Insert(0, "PntExt¦" & WmfExt.MinPoint.X & "," & WmfExt.MinPoint.Y & "," & WmfExt.MaxPoint.X & "," & WmfExt.MaxPoint.Y)

        Return WmfLst
    End Function
    ''' <summary>
    ''' Called once per record in file order; it copies the record parameters into BitVec, then
    ''' updates module state or appends a record line by record type. Returning True keeps
    ''' enumeration going, also for unhandled types and empty records.
    ''' </summary>
    Private Function MetaFileCallBack(ByVal RecTyp As Imaging.EmfPlusRecordType, ByVal RecFlg As Integer, ByVal DatSiz As Integer, ByVal DatPtr As IntPtr, ByVal callbackData As Imaging.PlayRecordCallback) As Boolean
        Dim BitVec As Byte() = Nothing
        If DatPtr <> IntPtr.Zero Then
            ReDim BitVec(0 To DatSiz - 1)
            Marshal.Copy(DatPtr, BitVec, 0, DatSiz)
        End If

        ' Records without parameters carry nothing to read.
        If DatSiz <= 0 Then Return True

        Select Case CType(RecTyp, Imaging.EmfPlusRecordType)
            Case Imaging.EmfPlusRecordType.WmfSetWindowExt
                '8 bytes Point3d.Empty
            Case Imaging.EmfPlusRecordType.WmfSetMapMode
                ' A map mode value of 8 clears WmfInv; other values leave it unchanged.
                If BitConverter.ToInt16(BitVec, 0) = 8 Then WmfInv = False
            ' Bytes 2 to 4 are taken as red, green and blue; RGB packs them as red + green*256 +
            ' blue*65536, so (255,0,0) gives 255, the form FromOle decodes on import.
            Case Imaging.EmfPlusRecordType.WmfCreateBrushIndirect
                'Brush Width and Color
                WmfCol = RGB(CInt(BitVec(2)), CInt(BitVec(3)), CInt(BitVec(4)))
            Case Imaging.EmfPlusRecordType.WmfCreateFontIndirect
                'Height: in logical units. the font's character, excluding internal leading.
                Dim Eat As Integer = BitConverter.ToInt16(BitVec, 0)     'The height, in logical units, of the font's character cell or character.
                ' Negative heights are made positive so the size given to Font is not negative.
                Eat = Abs(Eat)
                Dim Ewi As Integer = BitConverter.ToInt16(BitVec, 2)     'The average width, in logical units, of characters in the requested font.
                Dim Esc As Integer = BitConverter.ToInt16(BitVec, 4)     'The angle, in tenths of degrees, between the escapement vector and the x −axis of the device.
                Dim Eor As Integer = BitConverter.ToInt16(BitVec, 6)     'The angle, in tenths of degrees, between each character's baseline and the x − axis.
                'The weight of the font in the range 0 through 1000. For example, 400 is normal and 700 is bold. If this value is zero, the font uses a default weight.
                Dim Wei As Integer = BitConverter.ToInt16(BitVec, 8)
                Dim WeB As Boolean = BitConverter.ToBoolean(BitVec, 10)  'If true, the font attempts to simulate italic.
                Dim iBo As Boolean = BitConverter.ToBoolean(BitVec, 11)  'If true, the font attempts to simulate an underline.
                Dim eSO As Boolean = BitConverter.ToBoolean(BitVec, 12)  'If true, the font attempts to simulate a strikeout.
                'Values
                '-CharSetANSI_CHARSET 0 The ANSI character set. Standard set of characters for displaying US English text.
                '-CharSetDEFAULT_CHARSET 1 The default character set.
                '-CharSetSYMBOL_CHARSET 2 The character set of the font specified in the lfFaceName member is symbolic.
                '-CharSetSHIFTJIS_CHARSET 128 A character set based on the Japanese Industrial Standard JIS X-0208-1990 for kanji characters.
                '-CharSetHANGEUL_CHARSET 129 A Hangul character set based on KS C 5601-1992.
                '-CharSetGB2312_CHARSET 134 A simplified Chinese character set defined by the People's Republic of China bulletin GB 2312–80.
                '-CharSetCHINESEBIG5_CHARSET 136 A traditional Chinese character set defined by the Taiwan industry standard CNS 11643–1992.
                '-CharSetJOHAB_CHARSET 130 A Hangul character set based on KS C 5601-1992.
                '-CharSetHEBREW_CHARSET 177 The Hebrew character set.
                '-CharSetARABIC_CHARSET 178 The Arabic character set.
                '-CharSetGREEK_CHARSET 161 The Greek character set.
                '-CharSetTURKISH_CHARSET 162 The Turkish character set.
                '-CharSetBALTIC_CHARSET 186 The Baltic character set.
                '-CharSetRUSSIAN_CHARSET 204 The Russian character set.
                '-CharSetEASTEUROPE_CHARSET 238 A Eastern European character set.
                '-CharSetTHAI_CHARSET The Thai character set 222
                Dim ChS As Byte = BitVec(13)  'The character set.
                Dim OPr As Byte = BitVec(14)  'The output precision.
                Dim CPr As Byte = BitVec(15)  'The clipping precision.
                Dim OQu As Byte = BitVec(16)  'The output quality. This member can be one of the following values.

                ' The face name is read as ASCII from byte 18 onward and passed through
                ' StripTerminator.
                Dim FNam As String = StripTerminator(System.Text.Encoding.ASCII.GetString(BitVec).Substring(18))
                Dim ffs As FontStyle = FontStyle.Regular
                ' Weights up to 400 give a regular face and heavier ones bold, with italic added
                ' in either case when the flag is set; weight 700 with the flag gives Bold Or
                ' Italic.
                If Wei <= 400 Then
                    ffs = FontStyle.Regular
                    If WeB Then ffs = FontStyle.Italic
                Else
                    ffs = FontStyle.Bold
                    If WeB Then ffs = FontStyle.Bold Or FontStyle.Italic
                End If
                If WmfFnt IsNot Nothing Then WmfFnt.Dispose()
                ' A zero height falls back to the system default font size; the previous font was
                ' disposed first so only one is held.
                WmfFnt = New Font(FNam, If(Eat = 0, SystemFonts.DefaultFont.Size, Eat), ffs)
            Case Imaging.EmfPlusRecordType.WmfCreatePenIndirect
                ' Pen width is byte 2 minus one and colour comes from bytes 6 to 8, replacing
                ' whatever a brush or text-colour record set.
                WmfWid = CInt(BitVec(2) - 1)
                WmfCol = RGB(CInt(BitVec(6)), CInt(BitVec(7)), CInt(BitVec(8)))
            Case Imaging.EmfPlusRecordType.WmfLineTo
                ' X is read from offset 2 and Y from offset 0, the reverse of their order in the
                ' record.
                Dim X As Integer = BitConverter.ToInt16(BitVec, 2)
                Dim Y As Integer = BitConverter.ToInt16(BitVec, 0)
                WmfExt.AddPoint(New Point3d(X, Y, 0))
                Dim Lin As String = ""
                ' The segment runs from the previous pen position to the new point, which then
                ' becomes the pen position.
                Lin += "Line¦" & WmfCol.ToString & "¦" & WmfWid.ToString & "¦"
                Lin += WmfPos.X.ToString & "," & WmfPos.Y.ToString & ","
                Lin += X.ToString & "," & Y.ToString
                WmfLst.Add(Lin)
                WmfPos = New Point(X, Y)
            Case Imaging.EmfPlusRecordType.WmfMoveTo
                Dim X As Integer = BitConverter.ToInt16(BitVec, 2)
                Dim Y As Integer = BitConverter.ToInt16(BitVec, 0)
                WmfExt.AddPoint(New Point3d(X, Y, 0))
                WmfPos = New Point(X, Y)
            Case Imaging.EmfPlusRecordType.WmfPolyline
                Dim Num As Integer = 0
                Dim Lin As String = "Polyline¦" & WmfCol.ToString & "¦" & WmfWid.ToString
                ' A 16-bit point count is followed by that many 4-byte x,y pairs, with Num
                ' advancing 4 per point; a count of 3 reads bytes 2 to 13.
                Dim Cnt As Short = BitConverter.ToInt16(BitVec, Num) : Num += 2
                For Pnt As Integer = 1 To Cnt
                    Dim X As Integer = BitConverter.ToInt16(BitVec, Num + 0)
                    Dim Y As Integer = BitConverter.ToInt16(BitVec, Num + 2)
                    Lin += "¦" & X.ToString & "," & Y.ToString
                    WmfExt.AddPoint(New Point3d(X, Y, 0))
                    Num += 4
                Next
                WmfLst.Add(Lin)
            Case Imaging.EmfPlusRecordType.WmfPolygon
                Dim Num As Integer = 0
                Dim Lin As String = "Polyline¦" & WmfCol.ToString & "¦" & WmfWid.ToString
                Dim Cnt As Short = BitConverter.ToInt16(BitVec, Num) : Num += 2
                Dim Pnt0 As String = ""
                For Pnt As Integer = 1 To Cnt
                    Dim X As Integer = BitConverter.ToInt16(BitVec, Num + 0)
                    Dim Y As Integer = BitConverter.ToInt16(BitVec, Num + 2)
                    WmfExt.AddPoint(New Point3d(X, Y, 0))
                    Lin += "¦" & X.ToString & "," & Y.ToString
                    ' Pnt0 keeps only the first vertex and is appended after the loop, so for
                    ' (0,0),(10,0),(10,10) the record ends with ¦0,0 again and the sequence ends
                    ' where it starts.
                    Pnt0 = IIf(Pnt0.Length = 0, "¦" & X.ToString & "," & Y.ToString, Pnt0)
                    Num += 4
                Next
                WmfLst.Add(Lin & Pnt0)
            Case Imaging.EmfPlusRecordType.WmfPolyPolygon
                Dim Num As Integer = 0
                Dim Col As New List(Of Short)
                ' The layout is a polygon count, then one 16-bit vertex count per polygon, then
                ' all vertices in order; each polygon becomes its own Polyline record without
                ' repeating its first vertex.
                Dim Cnt As Integer = BitConverter.ToInt16(BitVec, Num) : Num += 2
                For Pnt As Integer = 1 To Cnt
                    Dim val As Integer = BitConverter.ToInt16(BitVec, Num)
                    Col.Add(val) : Num += 2
                Next
                For Poly As Integer = 1 To Cnt
                    Dim Lin As String = "Polyline" & "¦" & WmfCol.ToString & "¦" & WmfWid.ToString
                    For Pnt As Integer = 1 To Col(Poly - 1)
                        Dim X As Integer = BitConverter.ToInt16(BitVec, Num + 0)
                        Dim Y As Integer = BitConverter.ToInt16(BitVec, Num + 2)
                        WmfExt.AddPoint(New Point3d(X, Y, 0))
                        Lin += "¦" & X.ToString & "," & Y.ToString
                        Num += 4
                    Next
                    WmfLst.Add(Lin)
                Next
            Case Imaging.EmfPlusRecordType.WmfSetPolyFillMode
                Dim Mod1 As Integer = BitConverter.ToInt16(BitVec, 0)
            Case Imaging.EmfPlusRecordType.WmfSetTextAlign
                Dim Mod1 As Integer = BitConverter.ToInt16(BitVec, 0)
                ' Only the values 0, 2, 6, 8 and 24 are recognised; any other value leaves the
                ' previous code in WmfAli.
                Select Case Mod1
                    Case 0 : WmfAli = "TL"
                    Case 2 : WmfAli = "MR"
                    Case 6 : WmfAli = "MC"
                    Case 8, 24 : WmfAli = "BL"
                    Case Else
                End Select
            Case Imaging.EmfPlusRecordType.WmfSetTextColor
                ' Text colour bytes 0 to 2 replace WmfCol just as the pen and brush records do.
                WmfCol = RGB(CInt(BitVec(0)), CInt(BitVec(1)), CInt(BitVec(2)))
            Case Imaging.EmfPlusRecordType.WmfExtTextOut
                ' Text that arrives before any font record is ignored.
                If WmfFnt Is Nothing Then Return True
                Dim TriX As Integer = BitConverter.ToInt16(BitVec, 0)
                Dim TriY As Integer = BitConverter.ToInt16(BitVec, 2)
                Dim StrL As Integer = BitConverter.ToInt16(BitVec, 4)
                ' A nonzero options word moves the start of the string from byte 8 to byte 16, and
                ' StrL bytes are then taken as ASCII.
                Dim Opzs As Integer = IIf(BitConverter.ToInt16(BitVec, 6) = 0, 8, 16)
                Dim Lbls As String = (New System.Text.ASCIIEncoding).GetString(BitVec).Substring(Opzs, StrL)
                ' MText inline font code from the current font's name and its bold and italic
                ' flags, placed in front of the string.
                Dim Font As String = "\f" & WmfFnt.Name & "|b" & CInt(WmfFnt.Bold) & "|i" & CInt(WmfFnt.Italic) & ";"
                ' Position is written as the offset-2 value then the offset-0 value, the same x,y
                ' order LineTo and MoveTo use, and the extents get the point in that order too.
                WmfLst.Add("Text¦" & WmfCol.ToString & "¦" & WmfFnt.Size & "¦" & TriY.ToString & "," & TriX.ToString & "¦" & Font & Lbls & "¦" & WmfAli)
                WmfExt.AddPoint(New Point3d(TriY, TriX, 0))
        End Select

        Return True
    End Function

End Module
