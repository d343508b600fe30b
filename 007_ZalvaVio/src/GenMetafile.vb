' Moves drawing entities out to a Windows metafile and reads a metafile back into a block
' definition. ExportWMF selects the given objects, can zoom onto them, and lets the host's COM
' Export write the WMF, then restores the system variables and the view. ImportWMF calls
' WmfExtract, which enumerates the metafile records through MetaFileCallBack. The callback keeps
' the current colour, pen width, position, font and alignment in module fields and appends one
' ¦-separated text record per line, polyline, polygon or text output. ImportWMF then parses those
' records, plus a leading extents record, into lines, solids, solid hatches and MText.
Imports System.Drawing
Imports Bricscad.ApplicationServices
Imports Bricscad.EditorInput
Imports Teigha.DatabaseServices
Imports DotNetSupp
#If BRXAPP Then
Imports BlockTable = Teigha.DatabaseServices.BlockTable
Imports BlockTableRecord = Teigha.DatabaseServices.BlockTableRecord
Imports DBObject = Teigha.DatabaseServices.DBObject
Imports DBText = Teigha.DatabaseServices.DBText
Imports Teigha.Geometry
Imports Teigha.Colors
Imports Teigha.Runtime
#Else
Imports Teigha.Colors
Imports Teigha.Runtime
Imports Teigha.Geometry
#End If

Public Module GenMetafile
   ''' <summary>
   ''' Current colour as a VB RGB value (red + green*256 + blue*65536). Brush, pen and text-colour
   ''' records all overwrite it, so each output record takes whichever colour was set last.
   ''' </summary>
   Dim WmfCol As Long = 0
   ''' <summary>
   ''' Current pen position, set by MoveTo and LineTo records. A LineTo before any MoveTo starts
   ''' from (0,0), because the reset assigns Nothing to this structure.
   ''' </summary>
   Dim WmfPos As Point
   ''' <summary>
   ''' Pen width written into line and polyline records; only the pen record changes it.
   ''' </summary>
   Dim WmfWid As Integer
   Dim WmfInv As Boolean = True
   ''' <summary>
   ''' Output records built by the callback, one per drawn item, in metafile order.
   ''' </summary>
   Dim WmfLst As New List(Of String)
   Dim WmfFnt As Drawing.Font
   ''' <summary>
   ''' Running bounding box of every coordinate seen. WmfExtract writes it as the first record, and
   ''' ImportWMF offsets all points by its minimum.
   ''' </summary>
   Dim WmfExt As Extents3d
   ''' <summary>
   ''' Alignment code (TL, MR, MC or BL) stamped on each text record. It stays empty until an
   ''' alignment record is seen, and ImportWMF treats empty as TopLeft.
   ''' </summary>
   Dim WmfAli As String = ""
   ''' <summary>
   ''' Returns True only when a file exists at WmfFil after the export. Any old file is deleted
   ''' first, so a leftover copy cannot count as success. With ZomObj the view is zoomed onto the
   ''' objects and the saved view is put back afterwards.
   ''' </summary>
   Public Function ExportWMF(OidLst As List(Of ObjectId),
                             WmfFil As String,
                             Optional ZomObj As Boolean = True) As Boolean
      Dim Edt As Bricscad.EditorInput.Editor = Application.DocumentManager.MdiActiveDocument.Editor
      Dim CurVew As ViewTableRecord = Edt.GetCurrentView
      Dim FldDis As Integer = Application.GetSystemVariable("FIELDDISPLAY")
      Dim PckSty As Integer = Application.GetSystemVariable("PICKSTYLE")
      Dim Trans As Transaction = ActDbs.TransactionManager.TopTransaction
      ' Both variables are saved above and restored after the export, even when it fails.
      ' PICKSTYLE 0 keeps groups from widening the implied selection.
      Try
      Application.SetSystemVariable("FIELDDISPLAY", 0)
      Application.SetSystemVariable("PICKSTYLE", 0)
      If ZomObj Then
         Dim Tm As Extents3d = SupExtEditor.Extents(ActEdt, OidLst)
         ZoomWindow(ActEdt, Tm.MinPoint, Tm.MaxPoint, 0.05F)
      End If
      ' The objects are made the implied selection, and the screen is redrawn and events pumped,
      ' before ActiveSelectionSet is read for the export.
      Edt.SetImpliedSelection(OidLst.ToArray)
      Edt.SelectImplied()
      Edt.UpdateScreen()
      GenSystem.DoEvents()
      IO.File.Delete(WmfFil)
      ' Export is given the path without its extension. Dropping four characters assumes a dot
      ' plus three letters, e.g. plan.wmf becomes plan.
      Dim FilStr As String = WmfFil.Substring(0, WmfFil.Length - 4)
      Dim SelSet = Application.AcadApplication.ActiveDocument.ActiveSelectionSet
      Application.AcadApplication.ActiveDocument.Export(FilStr, "WMF", SelSet)
      ' The selection set object is deleted after use, and two Escape characters are sent to clear
      ' the selection left on screen.
      SelSet.Delete()
      SelSet = Nothing
      SendCommand(ActEdt, Chr(27) & Chr(27), False, True, True)
      Finally
      Application.SetSystemVariable("FIELDDISPLAY", FldDis)
      Application.SetSystemVariable("PICKSTYLE", PckSty)
      If ZomObj Then Edt.SetCurrentView(CurVew)
      ' The saved view record is disposed whether or not it was put back.
      CurVew.Dispose()
      End Try
      Return IO.File.Exists(WmfFil)
   End Function
   ''' <summary>
   ''' Adds entities to BlkDef and returns their ids; a missing file, or one yielding only the
   ''' extents record, returns an empty list. Coordinates become relative: X minus the minimum X,
   ''' and Y as the minimum Y minus y, so downward metafile Y turns into negative Y. Example:
   ''' minimum (10,20) and point (15,30) give (5,-10).
   ''' </summary>
   Public Function ImportWMF(BlkDef As BlockTableRecord,
                             WmfFil As String) As List(Of ObjectId)
      Dim Oid As New List(Of ObjectId)
      Dim Trans As Transaction = ActDbs.TransactionManager.TopTransaction
      If Not IO.File.Exists(WmfFil) Then Return Oid
      Dim Lst As List(Of String) = WmfExtract(WmfFil)
      If Lst.Count <= 1 Then Return Oid
      ' Substring(7) skips "PntExt¦"; the rest is minX,minY,maxX,maxY.
      Dim Tkns As New List(Of String)(Lst(0).Substring(7).Split(","))
      Dim MinPnt As New Point3d(GenStrings.ToDouble(Tkns(0)), GenStrings.ToDouble(Tkns(1)), 0)
      Dim MaxPnt As New Point3d(GenStrings.ToDouble(Tkns(2)), GenStrings.ToDouble(Tkns(3)), 0)
      Dim Ext As New Extents3d(MinPnt, MaxPnt)
      Lst.RemoveAt(0) 'Remove PntExt
      For Each Rec In Lst
         If Rec.StartsWith("Line") Then
            ' Line record after the five-character "Line¦" prefix: colour¦width¦x0,y0,x1,y1. The
            ' colour is an RGB integer mapped to the nearest ACI index.
            Tkns = New List(Of String)(Rec.Substring(5).Split("¦"))
            Dim ACI As Integer = Tkns(0)
            Dim LinWid As Single = Tkns(1)
            Tkns = New List(Of String)(Tkns(2).Split(","))
            Dim Pt0 As Double = GenStrings.ToDouble(Tkns(0)) - Ext.MinPoint.X
            Dim Pt1 As Double = Ext.MinPoint.Y - Tkns(1)
            Dim Pt2 As Double = GenStrings.ToDouble(Tkns(2)) - Ext.MinPoint.X
            Dim Pt3 As Double = Ext.MinPoint.Y - Tkns(3)
            Dim StrPnt As New Point3d(Pt0, Pt1, 0)
            Dim EndPnt As New Point3d(Pt2, Pt3, 0)
            Dim Oid1 As ObjectId = AddLine(BlkDef, StrPnt, EndPnt)
            Dim Lin As Line = Oid1.GetObject(OpenMode.ForWrite)
            Lin.ColorIndex = ClosestACI(ColorTranslator.FromOle(ACI))
            Oid.Add(Lin.ObjectId)
         ElseIf Rec.StartsWith("Polyline") Then
            Dim Pnts As New List(Of Point3d)
            ' Skips "Polyline¦" (nine characters). Once colour and width are removed, each
            ' remaining token is one x,y vertex.
            Tkns = New List(Of String)(Rec.Substring(9).Split("¦"))
            Dim ACI As Integer = Tkns(0)
            Tkns.RemoveAt(0)
            Dim LinWid As Single = Tkns(0)
            Tkns.RemoveAt(0)
            For Each Tkn In Tkns
               Dim Tok As New List(Of String)(Tkn.Split(","))
               Dim Pt0 As Double = GenStrings.ToDouble(Tok(0)) - Ext.MinPoint.X
               Dim Pt1 As Double = Ext.MinPoint.Y - Tok(1)
               Pnts.Add(New Point3d(Pt0, Pt1, 0))
            Next
            PurgeSequential(Pnts)
            Dim Cls As Boolean = IsClosed(Pnts)
            If Cls Then Pnts = Closed(Pnts, False, 0.00000001)
            ' Shapes whose area is 97.5% or more of the overall extents area are dropped. Example:
            ' extents 100 by 50 (5000); a polygon of area 4900 gives 0.98 and is skipped, while
            ' one of 4600 gives 0.92 and is kept.
            If GenDouble.DivideBy(Math.Abs(Area(Pnts)), Math.Abs(Area2D(Ext))) < 0.975 Then
               ' An axis-aligned box becomes a Solid built from its bounding corners, and clearing
               ' Pnts stops it from also becoming a hatch. Outlines that are neither boxes nor
               ' closed produce nothing.
               If OrthoBox(Pnts) Then
                  Dim BoxPnts As List(Of Point3d) = Points2D(SupExtPoint3d.Extents(Pnts))
                  Dim MySld As Solid = AddSolid(BlkDef, BoxPnts)
                  MySld.ColorIndex = ClosestACI(ColorTranslator.FromOle(ACI))
                  Oid.Add(MySld.ObjectId)
                  Pnts.Clear()
               End If
               If Pnts.Count > 0 Then
                  If Cls Then
                     Dim MyHat As Hatch = AddHatch(BlkDef, Pnts, "SOLID", 1, 0, False, False)
                     MyHat.ColorIndex = ClosestACI(ColorTranslator.FromOle(ACI))
                     ' A hatch whose ratio exceeds 0.9, such as the 0.92 example, is passed to
                     ' MoveToBottom.
                     If GenDouble.DivideBy(Math.Abs(Area(Pnts)), Math.Abs(Area2D(Ext))) > 0.9 Then MoveToBottom(BlkDef, MyHat.ObjectId)
                     Oid.Add(MyHat.ObjectId)
                  End If
               End If
            End If
         ElseIf Rec.StartsWith("Text") Then
            ' Text record after "Text¦": colour¦height¦x,y¦text¦alignment. The text already begins
            ' with an MText font code written by the callback.
            Tkns = New List(Of String)(Rec.Substring(5).Split("¦"))
            Dim ACI As Integer = Tkns(0)
            Dim TxtHgt As Single = Tkns(1)
            Dim Tok As New List(Of String)(Tkns(2).Split(","))
            Dim Pt0 As Double = GenStrings.ToDouble(Tok(0)) - Ext.MinPoint.X
            Dim Pt1 As Double = Ext.MinPoint.Y - Tok(1)
            Dim TxtLoc As New Point3d(Pt0, Pt1, 0)
            Dim TxtTxt As String = Tkns(3)
            Dim TxtAli As String = Tkns(4)
            ' The MText is created TopLeft, then its location, rotation and attachment are set
            ' explicitly. An unrecognised or empty alignment code falls back to TopLeft.
            Dim Oid1 As ObjectId = AddMtext(BlkDef, TxtLoc, 0, Teigha.DatabaseServices.AttachmentPoint.TopLeft, TxtTxt)
            Dim Txt As MText = Oid1.GetObject(OpenMode.ForWrite)
            Txt.Location = TxtLoc
            Txt.Rotation = 0
            Select Case TxtAli
               Case "BL"
                  Txt.Attachment = Teigha.DatabaseServices.AttachmentPoint.BottomLeft
               Case "MC"
                  Txt.Attachment = Teigha.DatabaseServices.AttachmentPoint.MiddleCenter
               Case "MR"
                  Txt.Attachment = Teigha.DatabaseServices.AttachmentPoint.MiddleRight
               Case "TL"
                  Txt.Attachment = Teigha.DatabaseServices.AttachmentPoint.TopLeft
               Case Else
                  Txt.Attachment = Teigha.DatabaseServices.AttachmentPoint.TopLeft
            End Select
            Txt.ColorIndex = ClosestACI(ColorTranslator.FromOle(ACI))
            ' The metafile font size is scaled by 0.65 for the MText height, e.g. 20 becomes 13.
            Txt.TextHeight = TxtHgt * 0.65
            Oid.Add(Txt.ObjectId)
         End If
      Next
      Return Oid
   End Function
   ''' <summary>
   ''' Returns the callback's records with PntExt¦minX,minY,maxX,maxY inserted at index 0. A missing
   ''' file, or one of 128 bytes or less, is not read, so the list holds only that record built from
   ''' an empty Extents3d, which ImportWMF treats as nothing to import.
   ''' </summary>
   Private Function WmfExtract(FilNam As String) As List(Of String)
      ' The list, extents, font, colour and position are reset. Pen and alignment carry over from
      ' any earlier call.
      WmfLst.Clear()
      WmfExt = New Extents3d
      If WmfFnt IsNot Nothing Then WmfFnt.Dispose()
      WmfFnt = Nothing
      WmfCol = 0
      WmfPos = Nothing
      If IO.File.Exists(FilNam) AndAlso FileLen(FilNam) > 128 Then
         ' The metafile is enumerated through a Graphics on a throwaway 100×100 bitmap. The
         ' callback never plays the records, so the bitmap serves only as the enumeration surface.
         Using Mtf As New Imaging.Metafile(FilNam)
            Using Bmp As New Bitmap(100, 100)
               Using Grf As Graphics = Graphics.FromImage(Bmp)
                  Dim VbProc As New Graphics.EnumerateMetafileProc(AddressOf MetaFileCallBack)
                  Grf.EnumerateMetafile(Mtf, New Point(0, 0), VbProc, IntPtr.Zero)
               End Using
            End Using
         End Using
      End If
      WmfLst.Insert(0, "PntExt¦" & WmfExt.MinPoint.X & "," & WmfExt.MinPoint.Y & "," & WmfExt.MaxPoint.X & "," & WmfExt.MaxPoint.Y)
      Return WmfLst
   End Function
   ''' <summary>
   ''' Called once per metafile record. It copies the record's parameter bytes into a managed array,
   ''' then updates the module state or appends a record. Returning True continues the enumeration,
   ''' including for ignored records, and records with no parameter bytes return before the Select.
   ''' </summary>
   Private Function MetaFileCallBack(RecTyp As System.Drawing.Imaging.EmfPlusRecordType,
                                     RecFlg As Integer,
                                     DatSiz As Integer,
                                     DatPtr As IntPtr,
                                     callbackData As System.Drawing.Imaging.PlayRecordCallback) As Boolean
      Dim Bts() As Byte = Nothing
      If DatPtr <> IntPtr.Zero Then
         ReDim Bts(DatSiz - 1)
         Runtime.InteropServices.Marshal.Copy(DatPtr, Bts, 0, DatSiz)
      End If
      If DatSiz <= 0 Then Return True
      Select Case RecTyp
         Case System.Drawing.Imaging.EmfPlusRecordType.WmfSetWindowExt
         Case System.Drawing.Imaging.EmfPlusRecordType.WmfSetMapMode
            Dim WmfMaM As Integer = BitConverter.ToInt16(Bts, 0)
            If WmfMaM = 8 Then WmfInv = False
         Case System.Drawing.Imaging.EmfPlusRecordType.WmfCreateBrushIndirect
            ' Brush colour comes from bytes 2 to 4 packed with RGB. For example, 255,0,0 gives
            ' 255, which ColorTranslator.FromOle reads back as red on import.
            WmfCol = RGB(Bts(2), Bts(3), Bts(4))
         Case System.Drawing.Imaging.EmfPlusRecordType.WmfCreateFontIndirect
            ' The height's sign is dropped, and a zero height falls back to the system default
            ' font size. Weights above 400 become Bold, with Italic added in either case. The face
            ' name starts at byte 18 and has its terminator stripped.
            Dim WmfHgt As Integer = BitConverter.ToInt16(Bts, 0)
            WmfHgt = Math.Abs(WmfHgt)
            ' This local WmfWid hides the module field, so a font record leaves the pen width
            ' unchanged.
            Dim WmfWid As Integer = BitConverter.ToInt16(Bts, 2)
            Dim WmfEsc As Integer = BitConverter.ToInt16(Bts, 4)
            Dim WmfOri As Integer = BitConverter.ToInt16(Bts, 6)
            Dim WmfWgt As Integer = BitConverter.ToInt16(Bts, 8)
            Dim WmfItc As Boolean = BitConverter.ToBoolean(Bts, 10)
            Dim WmfUnl As Boolean = BitConverter.ToBoolean(Bts, 11)
            Dim WmfStk As Boolean = BitConverter.ToBoolean(Bts, 12)
            Dim WmfChr As Integer = Bts(13)
            Dim WmfQua As Integer = Bts(14)
            Dim WmfPit As Integer = Bts(15)
            Dim WmfFam As Integer = Bts(16)
            Dim WmfNam As String = GenStrings.StripTerminator(System.Text.Encoding.ASCII.GetString(Bts).Substring(18))
            Dim WmfSty As FontStyle = FontStyle.Regular
            If WmfWgt <= 400 Then
               WmfSty = FontStyle.Regular
               If WmfItc Then WmfSty = WmfSty Or FontStyle.Italic
            Else
               WmfSty = FontStyle.Bold
               If WmfItc Then WmfSty = WmfSty Or FontStyle.Italic
            End If
            If WmfFnt IsNot Nothing Then WmfFnt.Dispose()
            WmfFnt = New Drawing.Font(WmfNam, If(WmfHgt = 0, SystemFonts.DefaultFont.Size, WmfHgt), WmfSty)
         Case System.Drawing.Imaging.EmfPlusRecordType.WmfCreatePenIndirect
            ' The pen width is one less than byte 2, e.g. 1 gives 0. The colour comes from bytes 6
            ' to 8 and replaces any brush colour.
            WmfWid = Bts(2) - 1
            WmfCol = RGB(Bts(6), Bts(7), Bts(8))
         Case System.Drawing.Imaging.EmfPlusRecordType.WmfLineTo
            ' The 16-bit value at offset 2 is used as the first coordinate and the one at offset 0
            ' as the second. The segment runs from the previous position. Example: position
            ' (10,20), offset 0 holding 40 and offset 2 holding 30 give ...¦10,20,30,40.
            Dim y As Integer = BitConverter.ToInt16(Bts, 2)
            Dim x As Integer = BitConverter.ToInt16(Bts, 0)
            WmfExt.AddPoint(New Point3d(y, x, 0))
            Dim Rec As String = ""
            Rec &= "Line¦" + WmfCol.ToString + "¦" + WmfWid.ToString + "¦"
            Rec &= WmfPos.X.ToString + "," + WmfPos.Y.ToString + ","
            Rec &= y.ToString + "," + x.ToString
            WmfLst.Add(Rec)
            WmfPos = New Point(y, x)
         Case System.Drawing.Imaging.EmfPlusRecordType.WmfMoveTo
            ' Uses the same coordinate order as LineTo; it only moves the position and widens the
            ' extents.
            Dim y As Integer = BitConverter.ToInt16(Bts, 2)
            Dim x As Integer = BitConverter.ToInt16(Bts, 0)
            WmfExt.AddPoint(New Point3d(y, x, 0))
            WmfPos = New Point(y, x)
         Case System.Drawing.Imaging.EmfPlusRecordType.WmfPolyline
            ' The layout is a point count followed by that many pairs of 16-bit values. Example:
            ' count 2, points (1,2) and (3,4), colour 0 and width 0 give Polyline¦0¦0¦1,2¦3,4.
            Dim Indx As Integer = 0
            Dim Rec As String = "Polyline¦" + WmfCol.ToString + "¦" + WmfWid.ToString
            Dim Ptx As Integer
            Dim Pty As Integer
            Dim Cod As Short = BitConverter.ToInt16(Bts, Indx)
            Indx += 2
            For Lop As Integer = 1 To Cod
               Ptx = BitConverter.ToInt16(Bts, Indx + 0)
               Pty = BitConverter.ToInt16(Bts, Indx + 2)
               Rec += "¦" + Ptx.ToString + "," + Pty.ToString
               WmfExt.AddPoint(New Point3d(Ptx, Pty, 0))
               Indx += +4
            Next
            WmfLst.Add(Rec)
         Case System.Drawing.Imaging.EmfPlusRecordType.WmfPolygon
            Dim Indx As Integer = 0
            Dim Rec As String = "Polyline¦" + WmfCol.ToString + "¦" + WmfWid.ToString
            Dim Ptx As Integer
            Dim Pty As Integer
            Dim Cod As Short = BitConverter.ToInt16(Bts, Indx)
            Indx += 2
            ' StPt keeps the first vertex and is appended after the loop, so the record closes the
            ' outline; the example above would end ¦3,4¦1,2.
            Dim StPt As String = ""
            For Lop As Integer = 1 To Cod
               Ptx = BitConverter.ToInt16(Bts, Indx + 0)
               Pty = BitConverter.ToInt16(Bts, Indx + 2)
               WmfExt.AddPoint(New Point3d(Ptx, Pty, 0))
               Rec += "¦" + Ptx.ToString + "," + Pty.ToString
               StPt = IIf(StPt.Length = 0, "¦" + Ptx.ToString + "," + Pty.ToString, StPt)
               Indx += 4
            Next
            WmfLst.Add(Rec + StPt)
         ' Layout is a polygon count, then one point count per polygon, then every point in order.
         ' Each polygon becomes its own record, ending with its first point repeated.
         Case System.Drawing.Imaging.EmfPlusRecordType.WmfPolyPolygon
            Dim Indx As Integer = 0
            Dim Nbr As New List(Of Short)
            ' All per-polygon counts are read first, which leaves Indx at the first point of the
            ' first polygon.
            Dim Cod As Short = BitConverter.ToInt16(Bts, Indx)
            Indx += 2
            For Lop As Integer = 1 To Cod
               Dim Nbr1 As Integer = BitConverter.ToInt16(Bts, Indx)
               Nbr.Add(CShort(Nbr1))
               Indx += 2
            Next
            For Lop1 As Integer = 1 To Cod
               Dim Rec As String = "Polyline¦" + WmfCol.ToString + "¦" + WmfWid.ToString
               Dim StPt As String = ""
               For Lop2 As Integer = 1 To Nbr(Lop1 - 1)
                  Dim Ptx As Integer = BitConverter.ToInt16(Bts, Indx + 0)
                  Dim Pty As Integer = BitConverter.ToInt16(Bts, Indx + 2)
                  WmfExt.AddPoint(New Point3d(Ptx, Pty, 0))
                  Rec += "¦" + Ptx.ToString + "," + Pty.ToString
                  StPt = If(StPt.Length = 0, "¦" + Ptx.ToString + "," + Pty.ToString, StPt)
                  Indx += 4
               Next
               WmfLst.Add(Rec + StPt)
            Next
         Case System.Drawing.Imaging.EmfPlusRecordType.WmfSetPolyFillMode
            Dim WmfPFM As Integer = BitConverter.ToInt16(Bts, 0)
         Case System.Drawing.Imaging.EmfPlusRecordType.WmfSetTextAlign
            Dim WmfTA As Integer = BitConverter.ToInt16(Bts, 0)
            ' Alignment values other than the five listed keep the previous code; 8 and 24 both
            ' map to BL.
            Select Case WmfTA
               Case 0 : WmfAli = "TL"
               Case 2 : WmfAli = "MR"
               Case 6 : WmfAli = "MC"
               Case 8 : WmfAli = "BL"
               Case 24 : WmfAli = "BL"
               Case Else
            End Select
         Case System.Drawing.Imaging.EmfPlusRecordType.WmfSetTextColor
            ' Text colour, read from bytes 0 to 2, replaces the same WmfCol used for pens and
            ' brushes.
            WmfCol = RGB(Bts(0), Bts(1), Bts(2))
         Case System.Drawing.Imaging.EmfPlusRecordType.WmfExtTextOut
            ' Text that comes before any font record is skipped, because the record needs the
            ' font's name, style and size.
            If WmfFnt Is Nothing Then Exit Select
            ' The value at offset 0 is kept as WmfYco and the one at offset 2 as WmfXco; the
            ' record writes WmfXco first, matching LineTo. The string starts at byte 8, or byte 16
            ' when the options value is nonzero, and WmfLen ASCII characters are taken.
            Dim WmfYco As Integer = BitConverter.ToInt16(Bts, 0)
            Dim WmfXco As Integer = BitConverter.ToInt16(Bts, 2)
            Dim WmfLen As Integer = BitConverter.ToInt16(Bts, 4)
            Dim WmfOpt As Integer = BitConverter.ToInt16(Bts, 6)
            Dim WmfStr As Integer = IIf(WmfOpt = 0, 8, 16)
            Dim WmfTxt As String = (New System.Text.ASCIIEncoding()).GetString(Bts)
            WmfTxt = WmfTxt.Substring(WmfStr, WmfLen)
            ' The text is prefixed with an MText inline font code. Example: AB in a bold,
            ' non-italic font named Sans of size 12 at (100,50), colour 0 and alignment BL gives
            ' Text¦0¦12¦100,50¦\fSans|b1|i0;AB¦BL.
            Dim WmfFrm As String = "\f" + WmfFnt.Name + "|b" & If(WmfFnt.Bold, 1, 0) & "|i" & If(WmfFnt.Italic, 1, 0) & ";"
            WmfLst.Add("Text¦" + WmfCol.ToString + "¦" & WmfFnt.Size & "¦" + WmfXco.ToString + "," + WmfYco.ToString + "¦" + WmfFrm + WmfTxt + "¦" + WmfAli)
            WmfExt.AddPoint(New Point3d(WmfXco, WmfYco, 0))
         Case Else
            If Diagnostics.Debugger.IsAttached Then
            End If
      End Select
      Return True
   End Function
End Module
