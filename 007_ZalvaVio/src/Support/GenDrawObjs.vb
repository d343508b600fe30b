Imports Teigha.DatabaseServices
Imports Teigha.Colors
Imports Teigha.Geometry

''' <summary>
''' Draws the plain records of GenTypeDef (DsLineX, DsPolylineX, DsTextX ...) as objects of a drawing,
''' each tagged with the application's extended data (its XdaLst strings), and zooms a drawing to its
''' extents.
''' </summary>
Public Module GenDrawObjs
  ''' <summary>Whether DbDrawObjects reports its progress on the command line.</summary>
  Public ProgressBar As Boolean = True

  ''' <summary>
  ''' Adds an object for each record of the list to the space of the drawing named ("Model" or a block,
  ''' made when the drawing has none of that name), on the record's layer (made when missing) and in its
  ''' colour; records of other kinds are passed over.
  ''' </summary>
  Public Sub DbDrawObjects(ByVal CurDbs As Database, ByVal SpcNam As String, ByVal ObjLst As List(Of Object), ByVal AppNam As String)
    ' The application name is registered before any object gets extended data under it in
    ' SetCommon.
    RegAppAdd(CurDbs, AppNam)
    Using CurTrn As Transaction = CurDbs.TransactionManager.StartTransaction
      Dim SpcOid As ObjectId
      ' "Model" is matched in any case; any other name is taken as a block, which is made when the
      ' drawing has none.
      If SpcNam.ToUpper = "MODEL" Then
        SpcOid = ModelSpaceId(CurDbs)
      Else
        Dim BlkRec As BlockTableRecord = BlockRecByName(CurDbs, SpcNam, OpenMode.ForRead)
        SpcOid = If(BlkRec Is Nothing, BlockAdd(CurDbs, SpcNam), BlkRec.ObjectId)
      End If
      ' Opened for write because every new object is appended to it.
      Dim SpcRec As BlockTableRecord = CurTrn.GetObject(SpcOid, OpenMode.ForWrite)
      Dim ObjCnt As Integer = 0
      For Each CurRec As Object In ObjLst
        Dim NewEnt As Entity = Nothing
        ' These defaults apply when a record sets nothing. An empty layer leaves the object on its
        ' default layer, colour 256 is ByLayer, and a Nothing list adds no extended data.
        Dim RecLay As String = "", RecCol As Integer = 256, XdaLst As List(Of String) = Nothing
        Select Case True
          Case TypeOf CurRec Is DsLineX
            Dim LinRec As DsLineX = CurRec
            NewEnt = New Line(XYZ2P3D(LinRec.BegPnt), XYZ2P3D(LinRec.EndPnt))
            RecLay = LinRec.Layer : RecCol = LinRec.Color : XdaLst = LinRec.XdaLst
          Case TypeOf CurRec Is DsCircleX
            Dim CirRec As DsCircleX = CurRec
            ' The normal is the world Z axis, so the circle lies parallel to XY at the centre's Z.
            NewEnt = New Circle(XYZ2P3D(CirRec.CenPnt), Vector3d.ZAxis, CirRec.Radius)
            RecLay = CirRec.Layer : RecCol = CirRec.Color : XdaLst = CirRec.XdaLst
          Case TypeOf CurRec Is DsArcX
            Dim ArcRec As DsArcX = CurRec
            NewEnt = New Arc(XYZ2P3D(ArcRec.CenPnt), ArcRec.Radius, ArcRec.BegAng, ArcRec.EndAng)
            RecLay = ArcRec.Layer : RecCol = ArcRec.Color : XdaLst = ArcRec.XdaLst
          Case TypeOf CurRec Is DsPointX
            Dim PntRec As DsPointX = CurRec
            NewEnt = New DBPoint(XYZ2P3D(PntRec.NodPnt))
            RecLay = PntRec.Layer : RecCol = PntRec.Color : XdaLst = PntRec.XdaLst
          Case TypeOf CurRec Is DsFaceX
            Dim FacRec As DsFaceX = CurRec
            Dim NewFac As New Face
            NewFac.SetVertexAt(0, XYZ2P3D(FacRec.CorPt1)) : NewFac.SetVertexAt(1, XYZ2P3D(FacRec.CorPt2))
            NewFac.SetVertexAt(2, XYZ2P3D(FacRec.CorPt3)) : NewFac.SetVertexAt(3, XYZ2P3D(FacRec.CorPt4))
            NewEnt = NewFac
            RecLay = FacRec.Layer : RecCol = FacRec.Color : XdaLst = FacRec.XdaLst
          Case TypeOf CurRec Is DsPolylineX
            Dim PlnRec As DsPolylineX = CurRec
            NewEnt = PolylineOf(PlnRec)
            RecLay = PlnRec.Layer : RecCol = PlnRec.Color : XdaLst = PlnRec.XdaLst
          Case TypeOf CurRec Is DsSplineX
            ' Drawn as a polyline through its points.
            Dim SplRec As DsSplineX = CurRec
            Dim NewPln As New Polyline
            For Each VtxPnt As PointXYZ In SplRec.VtxPts
              ' The spline's points are joined by straight segments (bulge 0) of constant width;
              ' their Z values are dropped, so the polyline keeps elevation 0.
              NewPln.AddVertexAt(NewPln.NumberOfVertices, New Point2d(VtxPnt.X, VtxPnt.Y), 0, SplRec.Width, SplRec.Width)
            Next
            NewPln.SetClosed(SplRec.Closed)
            NewEnt = NewPln
            RecLay = SplRec.Layer : RecCol = SplRec.Color : XdaLst = SplRec.XdaLst
          Case TypeOf CurRec Is DsTextX
            Dim TxtRec As DsTextX = CurRec
            Dim NewTxt As New DBText
            NewTxt.Position = XYZ2P3D(TxtRec.InsPnt)
            NewTxt.TextString = TxtRec.Text
            ' Height and width factor keep the text's defaults when the record gives zero or a
            ' negative value.
            If TxtRec.Height > 0 Then NewTxt.Height = TxtRec.Height
            If TxtRec.Width > 0 Then NewTxt.WidthFactor = TxtRec.Width
            NewTxt.Rotation = TxtRec.Rotation
            NewTxt.TextStyleId = StyleOid(CurTrn, CurDbs, TxtRec.Style)
            NewEnt = NewTxt
            RecLay = TxtRec.Layer : RecCol = TxtRec.Color : XdaLst = TxtRec.XdaLst
          Case TypeOf CurRec Is DsMtextX
            Dim MtxRec As DsMtextX = CurRec
            Dim NewMtx As New MText
            NewMtx.Location = XYZ2P3D(MtxRec.InsPnt)
            NewMtx.Contents = MtxRec.Prefix & MtxRec.Text
            ' Values 1 to 9 map onto AttachmentPoint (TopLeft to BottomRight); any other value
            ' leaves the default.
            If MtxRec.Attach >= 1 AndAlso MtxRec.Attach <= 9 Then NewMtx.Attachment = CType(MtxRec.Attach, AttachmentPoint)
            If MtxRec.Height > 0 Then NewMtx.TextHeight = MtxRec.Height
            NewMtx.Width = MtxRec.Width
            NewMtx.Rotation = MtxRec.Rotation
            NewMtx.TextStyleId = StyleOid(CurTrn, CurDbs, MtxRec.Style)
            NewEnt = NewMtx
            RecLay = MtxRec.Layer : RecCol = MtxRec.Color : XdaLst = MtxRec.XdaLst
          Case TypeOf CurRec Is DsInsertX
            Dim InsRec As DsInsertX = CurRec
            Dim InsBlk As BlockTableRecord = BlockRecByName(CurDbs, InsRec.BlkNam, OpenMode.ForRead)
            ' A reference to a block the drawing lacks is skipped and not counted.
            If InsBlk Is Nothing Then Continue For
            Dim NewRef As New BlockReference(XYZ2P3D(InsRec.InsPnt), InsBlk.ObjectId)
            ' When X is zero the default scale stays. A zero Y or Z takes X, so (2, 0, 0) gives 2,
            ' 2, 2 and (2, 3, 0) gives 2, 3, 2.
            If InsRec.Scale.X <> 0 Then NewRef.ScaleFactors = New Scale3d(InsRec.Scale.X, If(InsRec.Scale.Y = 0, InsRec.Scale.X, InsRec.Scale.Y), If(InsRec.Scale.Z = 0, InsRec.Scale.X, InsRec.Scale.Z))
            NewRef.Rotation = InsRec.Rotate
            NewEnt = NewRef
            RecLay = InsRec.Layer : RecCol = InsRec.Color : XdaLst = InsRec.XdaLst
          Case TypeOf CurRec Is DsHatchX
            ' Each outer ring (then each inner one) becomes a closed boundary polyline, kept only with BndRetain.
            Dim HatRec As DsHatchX = CurRec
            Dim NewHat As New Hatch
            ' The hatch goes into the space and transaction first, and its pattern and loops are
            ' set afterwards.
            SpcRec.AppendEntity(NewHat)
            CurTrn.AddNewlyCreatedDBObject(NewHat, True)
            NewHat.SetHatchPattern(HatchPatternType.PreDefined, If(String.IsNullOrEmpty(HatRec.HpName), "SOLID", HatRec.HpName))
            If HatRec.HpScale > 0 Then NewHat.PatternScale = HatRec.HpScale
            NewHat.PatternAngle = HatRec.HpAngle
            NewHat.Elevation = HatRec.Elevation
            Dim BndOid As New List(Of ObjectId)
            Dim RngLst As New List(Of Tuple(Of HatchLoopTypes, List(Of PointXYZ)))
            ' PtsOut rings become outermost loops and PtsInn rings default loops; BndPts is used
            ' only when neither gives a ring.
            If HatRec.PtsOut IsNot Nothing Then RngLst.AddRange(HatRec.PtsOut.Select(Function(R) Tuple.Create(HatchLoopTypes.Outermost, R)))
            If HatRec.PtsInn IsNot Nothing Then RngLst.AddRange(HatRec.PtsInn.Select(Function(R) Tuple.Create(HatchLoopTypes.Default, R)))
            If RngLst.Count = 0 AndAlso HatRec.BndPts IsNot Nothing Then RngLst.Add(Tuple.Create(HatchLoopTypes.Outermost, HatRec.BndPts.ToList))
            For Each CurRng In RngLst
              Dim BndPln As New Polyline
              For Each VtxPnt As PointXYZ In CurRng.Item2
                BndPln.AddVertexAt(BndPln.NumberOfVertices, New Point2d(VtxPnt.X, VtxPnt.Y), 0, 0, 0)
              Next
              ' Each ring is closed, so its points need not repeat the first one.
              BndPln.SetClosed(True)
              BndPln.Elevation = HatRec.Elevation
              BndOid.Add(SpcRec.AppendEntity(BndPln))
              CurTrn.AddNewlyCreatedDBObject(BndPln, True)
              ' Each loop is tied to its own single boundary, the polyline just appended (the last
              ' id in BndOid).
              NewHat.AppendLoop(CurRng.Item1, New ObjectIdCollection(New ObjectId() {BndOid(BndOid.Count - 1)}))
            Next
            ' The fill is worked out from the loops before the boundaries may be erased below.
            NewHat.EvaluateHatch(True)
            If Not HatRec.BndRetain Then
              For Each CurOid As ObjectId In BndOid
                CurTrn.GetObject(CurOid, OpenMode.ForWrite).Erase()
              Next
            End If
            ' The hatch is already appended, so it only gets layer, colour and extended data here,
            ' and Continue For skips the shared append at the end of the loop.
            SetCommon(CurTrn, CurDbs, NewHat, HatRec.Layer, HatRec.Color, AppNam, HatRec.XdaLst)
            ObjCnt += 1
            Continue For
          Case TypeOf CurRec Is DsImageX
            Dim ImgRec As DsImageX = CurRec
            ' A record with no file name, or whose file doesn't exist, is skipped.
            If String.IsNullOrEmpty(ImgRec.ImgFil) OrElse Not IO.File.Exists(ImgRec.ImgFil) Then Continue For
            Dim ImgDef As RasterImageDef = ImageLoad(CurDbs, ImgRec.ImgFil)
            Dim NewImg As New RasterImage
            NewImg.ImageDefId = ImgDef.ObjectId
            NewImg.Origin = XYZ2P3D(ImgRec.InsPnt)
            ' The size is the record's width (or the image's own pixel width) times Scale when
            ' positive. For example, Width 0, Size.X 640 and Scale 0.5 give 320.
            Dim ImgWid As Double = If(ImgRec.Width > 0, ImgRec.Width, ImgDef.Size.X) * If(ImgRec.Scale > 0, ImgRec.Scale, 1)
            Dim ImgHgt As Double = If(ImgRec.Height > 0, ImgRec.Height, ImgDef.Size.Y) * If(ImgRec.Scale > 0, ImgRec.Scale, 1)
            ' U and V are the width and height vectors turned by Rotate in radians: Rotate 0 gives
            ' U = (w, 0, 0) and V = (0, h, 0).
            NewImg.U = New Vector3d(ImgWid * Math.Cos(ImgRec.Rotate), ImgWid * Math.Sin(ImgRec.Rotate), 0)
            NewImg.V = New Vector3d(-ImgHgt * Math.Sin(ImgRec.Rotate), ImgHgt * Math.Cos(ImgRec.Rotate), 0)
            NewImg.ImageTransparency = ImgRec.UseTrn
            NewEnt = NewImg
            RecLay = ImgRec.Layer : RecCol = ImgRec.Color : XdaLst = ImgRec.XdaLst
          Case Else
            ' Records of other kinds are passed over and not counted.
            Continue For
        End Select
        SpcRec.AppendEntity(NewEnt)
        CurTrn.AddNewlyCreatedDBObject(NewEnt, True)
        SetCommon(CurTrn, CurDbs, NewEnt, RecLay, RecCol, AppNam, XdaLst)
        ObjCnt += 1
        ' The message appears at every thousandth object drawn; the total shown is the list's
        ' count, skipped records included.
        If ProgressBar AndAlso ObjCnt Mod 1000 = 0 Then EchoString(ActEdt, "DS> " & ObjCnt & " of " & ObjLst.Count & " objects drawn ...", True)
      Next
      ' Nothing reaches the drawing until this commit; leaving the Using block without it disposes
      ' the transaction, which aborts it.
      CurTrn.Commit()
    End Using
  End Sub

  ''' <summary>A polyline made from the record: vertices, bulges, widths and closing.</summary>
  Friend Function PolylineOf(ByVal PlnRec As DsPolylineX) As Polyline
    Dim NewPln As New Polyline
    ' A record without vertices gives an empty polyline.
    If PlnRec.VtxPts Is Nothing Then Return NewPln
    ' The per-vertex widths where any is set, else the record's Width.
    Dim VtxWid As Boolean = {PlnRec.WidBeg, PlnRec.WidEnd}.Any(Function(A) A IsNot Nothing AndAlso A.Any(Function(W) W <> 0))
    For VtxIdx As Integer = 0 To PlnRec.VtxPts.Length - 1
      ' The bulge is zero where HorBul is missing or shorter than the vertex list.
      Dim VtxBul As Double = If(PlnRec.HorBul IsNot Nothing AndAlso VtxIdx < PlnRec.HorBul.Length, PlnRec.HorBul(VtxIdx), 0)
      Dim WidBeg As Double = If(VtxWid AndAlso PlnRec.WidBeg IsNot Nothing AndAlso VtxIdx < PlnRec.WidBeg.Length, PlnRec.WidBeg(VtxIdx), PlnRec.Width)
      Dim WidEnd As Double = If(VtxWid AndAlso PlnRec.WidEnd IsNot Nothing AndAlso VtxIdx < PlnRec.WidEnd.Length, PlnRec.WidEnd(VtxIdx), PlnRec.Width)
      NewPln.AddVertexAt(VtxIdx, New Point2d(PlnRec.VtxPts(VtxIdx).X, PlnRec.VtxPts(VtxIdx).Y), VtxBul, WidBeg, WidEnd)
    Next
    ' Only the first vertex's Z sets the elevation; the other vertices' Z values are dropped.
    If PlnRec.VtxPts.Length > 0 Then NewPln.Elevation = PlnRec.VtxPts(0).Z
    NewPln.SetClosed(PlnRec.Closed)
    NewPln.Thickness = PlnRec.Thickness
    NewPln.Plinegen = PlnRec.LtypeGen
    Return NewPln
  End Function

  ''' <summary>The id of the named text style; the drawing's current one when it has none of that name.</summary>
  Private Function StyleOid(ByVal CurTrn As Transaction, ByVal CurDbs As Database, ByVal StyNam As String) As ObjectId
    Dim StyTbl As TextStyleTable = CurTrn.GetObject(CurDbs.TextStyleTableId, OpenMode.ForRead)
    ' An empty or unknown name falls back to the drawing's current text style.
    If Not String.IsNullOrEmpty(StyNam) AndAlso StyTbl.Has(StyNam) Then Return StyTbl(StyNam)
    Return CurDbs.Textstyle
  End Function

  ''' <summary>Gives the new object its layer (made when missing), colour (an index 0-256, a larger value RGB packed as R + 256 G + 65536 B) and the application's extended data strings.</summary>
  Private Sub SetCommon(ByVal CurTrn As Transaction, ByVal CurDbs As Database, ByVal NewEnt As Entity, ByVal LayNam As String, ByVal ColVal As Integer, ByVal AppNam As String, ByVal XdaLst As List(Of String))
    If Not String.IsNullOrEmpty(LayNam) Then NewEnt.LayerId = LayerAdd(CurDbs, LayNam)
    ' 0 is ByBlock and 256 ByLayer; a negative value leaves the default colour.
    If ColVal >= 0 AndAlso ColVal <= 256 Then NewEnt.Color = Color.FromColorIndex(ColorMethod.ByAci, CShort(ColVal))
    ' Example: 33023 = 255 + 128 × 256 gives R 255, G 128, B 0.
    If ColVal > 256 Then NewEnt.Color = Color.FromRgb(ColVal And 255, (ColVal >> 8) And 255, (ColVal >> 16) And 255)
    If XdaLst IsNot Nothing AndAlso XdaLst.Count > 0 Then
      ' The first value names the application, and the strings follow in list order.
      Dim ResBuf As New ResultBuffer(New TypedValue(DxfCode.ExtendedDataRegAppName, AppNam))
      For Each XdaStr As String In XdaLst
        ResBuf.Add(New TypedValue(DxfCode.ExtendedDataAsciiString, XdaStr))
      Next
      NewEnt.XData = ResBuf
    End If
  End Sub

  ''' <summary>Zooms the drawing to its extents: the active one on screen, another by working out its extents.</summary>
  Public Sub DbZoomExtents(ByVal CurDbs As Database)
    If CurDbs Is ActDbs Then
      ' Only the active drawing's view is zoomed; any other drawing just has its extents
      ' recomputed.
      ZoomExtents(ActEdt)
    Else
      CurDbs.UpdateExt(True)
    End If
  End Sub
End Module
