Imports System.Runtime.CompilerServices
Imports Teigha.DatabaseServices
Imports Teigha.Geometry

''' <summary>
''' Block definition (and space) helpers of the plug-in: adding entities to a block in the top
''' transaction, its attribute tags, and the draw order (SupGenBlockRec points here).
''' </summary>
Public Module SupExtBlockRec
  ''' <summary>Appends the entity to the block and to the top transaction; returns its new id.</summary>
  Private Function AddEntity(ByVal BlkRec As BlockTableRecord, ByVal NewEnt As Entity) As ObjectId
    Dim EntOid As ObjectId = BlkRec.AppendEntity(NewEnt)
    BlkRec.Database.TransactionManager.AddNewlyCreatedDBObject(NewEnt, True)
    Return EntOid
  End Function

  ''' <summary>Adds a line from the first point to the second.</summary>
  <Extension()>
  Public Function AddLine(ByVal BlkRec As BlockTableRecord, ByVal BegPnt As Point3d, ByVal EndPnt As Point3d) As ObjectId
    Return AddEntity(BlkRec, New Line(BegPnt, EndPnt))
  End Function

  ''' <summary>Adds a line in plan from (BegX, BegY) to (EndX, EndY).</summary>
  <Extension()>
  Public Function AddLine(ByVal BlkRec As BlockTableRecord, ByVal BegX As Double, ByVal BegY As Double, ByVal EndX As Double, ByVal EndY As Double) As ObjectId
    Return AddLine(BlkRec, New Point3d(BegX, BegY, 0), New Point3d(EndX, EndY, 0))
  End Function

  ''' <summary>Adds a point.</summary>
  <Extension()>
  Public Function AddPoint(ByVal BlkRec As BlockTableRecord, ByVal PntPos As Point3d) As ObjectId
    Return AddEntity(BlkRec, New DBPoint(PntPos))
  End Function

  ''' <summary>Adds a circle in plan.</summary>
  <Extension()>
  Public Function AddCircle(ByVal BlkRec As BlockTableRecord, ByVal CenPnt As Point3d, ByVal CirRad As Double) As ObjectId
    Return AddEntity(BlkRec, New Circle(CenPnt, Vector3d.ZAxis, CirRad))
  End Function

  ''' <summary>Adds multiline text at the point, at the rotation (radians) and attachment given, in the current text style.</summary>
  <Extension()>
  Public Function AddMtext(ByVal BlkRec As BlockTableRecord, ByVal InsPnt As Point3d, ByVal TxtRot As Double, ByVal TxtAtt As AttachmentPoint, ByVal TxtStr As String) As ObjectId
    Dim NewMtx As New MText
    NewMtx.Location = InsPnt
    NewMtx.Rotation = TxtRot
    NewMtx.Attachment = TxtAtt
    NewMtx.Contents = TxtStr
    NewMtx.TextStyleId = BlkRec.Database.Textstyle
    Return AddEntity(BlkRec, NewMtx)
  End Function

  ''' <summary>Adds multiline text at the point (top left, no rotation) and returns it, open for write.</summary>
  <Extension()>
  Public Function AddMtext(ByVal BlkRec As BlockTableRecord, ByVal InsPnt As Point3d, ByVal TxtStr As String) As MText
    Return AddMtext(BlkRec, InsPnt, 0, AttachmentPoint.TopLeft, TxtStr).GetObject(OpenMode.ForWrite)
  End Function

  ''' <summary>Adds a lightweight polyline through the points (at the first point's elevation), with a bulge per vertex when BulLst is given.</summary>
  <Extension()>
  Public Function AddLwPolyline(ByVal BlkRec As BlockTableRecord, ByVal PntLst As List(Of Point3d), Optional ByVal BulLst As List(Of Double) = Nothing) As Polyline
    Dim NewPln As New Polyline
    For PntIdx As Integer = 0 To PntLst.Count - 1
      Dim PntBul As Double = If(BulLst IsNot Nothing AndAlso PntIdx < BulLst.Count, BulLst(PntIdx), 0)
      NewPln.AddVertexAt(PntIdx, New Point2d(PntLst(PntIdx).X, PntLst(PntIdx).Y), PntBul, 0, 0)
    Next
    If PntLst.Count > 0 Then NewPln.Elevation = PntLst(0).Z
    AddEntity(BlkRec, NewPln)
    Return NewPln
  End Function

  ''' <summary>Adds a 3D polyline through the points.</summary>
  <Extension()>
  Public Function Add3dPolyline(ByVal BlkRec As BlockTableRecord, ByVal PntLst As List(Of Point3d)) As Polyline3d
    Dim NewPln As New Polyline3d
    AddEntity(BlkRec, NewPln)
    For Each VtxPnt As Point3d In PntLst
      Dim NewVtx As New PolylineVertex3d(VtxPnt)
      NewPln.AppendVertex(NewVtx)
      BlkRec.Database.TransactionManager.AddNewlyCreatedDBObject(NewVtx, True)
    Next
    Return NewPln
  End Function

  ''' <summary>Adds an ellipse in plan by its centre, major axis (vector from the centre) and minor to major ratio.</summary>
  <Extension()>
  Public Function AddEllipse(ByVal BlkRec As BlockTableRecord, ByVal CenPnt As Point3d, ByVal MajAxs As Vector3d, ByVal RadRat As Double) As Ellipse
    Dim NewEll As New Ellipse
    NewEll.Center = CenPnt
    NewEll.MajorAxis = MajAxs
    NewEll.RadiusRatio = RadRat
    AddEntity(BlkRec, NewEll)
    Return NewEll
  End Function

  ''' <summary>Adds a 3D face by its four corners.</summary>
  <Extension()>
  Public Function AddFace(ByVal BlkRec As BlockTableRecord, ByVal Pnt1 As Point3d, ByVal Pnt2 As Point3d, ByVal Pnt3 As Point3d, ByVal Pnt4 As Point3d) As Face
    Dim NewFac As New Face
    NewFac.SetVertexAt(0, Pnt1) : NewFac.SetVertexAt(1, Pnt2) : NewFac.SetVertexAt(2, Pnt3) : NewFac.SetVertexAt(3, Pnt4)
    AddEntity(BlkRec, NewFac)
    Return NewFac
  End Function

  ''' <summary>Adds a solid (filled shape) by three or four corners; with three the last corner repeats.</summary>
  <Extension()>
  Public Function AddSolid(ByVal BlkRec As BlockTableRecord, ByVal PntLst As List(Of Point3d)) As Solid
    Dim NewSld As New Solid
    For PntIdx As Short = 0 To 3
      NewSld.SetPointAt(PntIdx, PntLst(Math.Min(PntIdx, PntLst.Count - 1)))
    Next
    AddEntity(BlkRec, NewSld)
    Return NewSld
  End Function

  ''' <summary>
  ''' Adds an image of the definition with its lower left corner at InsPnt (the origin when Nothing),
  ''' ImgScl drawing units wide and as high as the image's proportions make it.
  ''' </summary>
  <Extension()>
  Public Function AddImage(ByVal BlkRec As BlockTableRecord, ByVal ImgDef As RasterImageDef, ByVal InsPnt As Point3d, ByVal ImgScl As Double) As RasterImage
    Dim NewImg As New RasterImage
    NewImg.ImageDefId = ImgDef.ObjectId
    NewImg.Origin = InsPnt
    Dim ImgRat As Double = If(ImgDef.Size.X > 0, ImgDef.Size.Y / ImgDef.Size.X, 1)
    NewImg.U = New Vector3d(ImgScl, 0, 0)
    NewImg.V = New Vector3d(0, ImgScl * ImgRat, 0)
    AddEntity(BlkRec, NewImg)
    Return NewImg
  End Function

  ''' <summary>Adds an image of the definition with its lower left corner at InsPnt, stretched to the width and height given.</summary>
  <Extension()>
  Public Function AddImage(ByVal BlkRec As BlockTableRecord, ByVal ImgDef As RasterImageDef, ByVal InsPnt As Point3d, ByVal ImgWid As Double, ByVal ImgHgt As Double) As RasterImage
    Dim NewImg As New RasterImage
    NewImg.ImageDefId = ImgDef.ObjectId
    NewImg.Origin = InsPnt
    NewImg.U = New Vector3d(ImgWid, 0, 0)
    NewImg.V = New Vector3d(0, ImgHgt, 0)
    AddEntity(BlkRec, NewImg)
    Return NewImg
  End Function

  ''' <summary>
  ''' Adds a reference to the block at the point, scale and rotation (radians) given, with its attributes
  ''' made from the block's definitions; AttDic (tag to text, optional) gives the text of matching tags.
  ''' </summary>
  <Extension()>
  Public Function AddInsert(ByVal BlkRec As BlockTableRecord, ByVal InsBlk As BlockTableRecord, ByVal InsPnt As Point3d, ByVal InsScl As Double, ByVal InsRot As Double, ByVal AttDic As Dictionary(Of String, String)) As BlockReference
    Dim NewRef As New BlockReference(InsPnt, InsBlk.ObjectId)
    NewRef.ScaleFactors = New Scale3d(InsScl)
    NewRef.Rotation = InsRot
    AddEntity(BlkRec, NewRef)
    For Each EntOid As ObjectId In InsBlk
      Dim AttDef As AttributeDefinition = TryCast(EntOid.GetObject(OpenMode.ForRead), AttributeDefinition)
      If AttDef Is Nothing OrElse AttDef.Constant Then Continue For
      Dim NewAtt As New AttributeReference
      NewAtt.SetAttributeFromBlock(AttDef, NewRef.BlockTransform)
      If AttDic IsNot Nothing Then
        For Each AttKvp As KeyValuePair(Of String, String) In AttDic
          If String.Equals(AttKvp.Key, AttDef.Tag, StringComparison.OrdinalIgnoreCase) Then NewAtt.TextString = AttKvp.Value
        Next
      End If
      NewRef.AttributeCollection.AppendAttribute(NewAtt)
      BlkRec.Database.TransactionManager.AddNewlyCreatedDBObject(NewAtt, True)
    Next
    Return NewRef
  End Function

  ''' <summary>The tags of the block's attribute definitions, in the block's order, each once (upper case).</summary>
  <Extension()>
  Public Function TagList(ByVal BlkRec As BlockTableRecord) As List(Of String)
    Dim RetLst As New List(Of String)
    For Each EntOid As ObjectId In BlkRec
      Dim AttDef As AttributeDefinition = TryCast(EntOid.GetObject(OpenMode.ForRead), AttributeDefinition)
      If AttDef IsNot Nothing AndAlso Not RetLst.Contains(AttDef.Tag.ToUpper) Then RetLst.Add(AttDef.Tag.ToUpper)
    Next
    Return RetLst
  End Function

  ''' <summary>Draws the objects (of this block) above all others, keeping their order among themselves.</summary>
  <Extension()>
  Public Sub MoveToTop(ByVal BlkRec As BlockTableRecord, ByVal OidLst As List(Of ObjectId))
    Dim DrwOrd As DrawOrderTable = BlkRec.DrawOrderTableId.GetObject(OpenMode.ForWrite)
    DrwOrd.MoveToTop(New ObjectIdCollection(OidLst.ToArray))
  End Sub

  ''' <summary>Adds an aligned dimension from the first point to the second, its line through the second, showing DimTxt ("&lt;&gt;" the measurement); returns it, open for write.</summary>
  <Extension()>
  Public Function AddDimAli(ByVal BlkRec As BlockTableRecord, ByVal Pnt1 As Point3d, ByVal Pnt2 As Point3d, ByVal DimTxt As String) As AlignedDimension
    Dim NewDim As New AlignedDimension(Pnt1, Pnt2, Pnt2, DimTxt, BlkRec.Database.Dimstyle)
    AddEntity(BlkRec, NewDim)
    Return NewDim
  End Function

  ''' <summary>
  ''' Adds an ordinate dimension of the feature point with its leader to LdrPnt, showing DimTxt: it
  ''' gives the X when the leader runs more up or down than across, else the Y.
  ''' </summary>
  <Extension()>
  Public Function AddDimOrd(ByVal BlkRec As BlockTableRecord, ByVal FeaPnt As Point3d, ByVal LdrPnt As Point3d, ByVal DimTxt As String) As ObjectId
    Dim UseXax As Boolean = Math.Abs(LdrPnt.Y - FeaPnt.Y) > Math.Abs(LdrPnt.X - FeaPnt.X)
    Return AddEntity(BlkRec, New OrdinateDimension(UseXax, FeaPnt, LdrPnt, DimTxt, BlkRec.Database.Dimstyle))
  End Function

  ''' <summary>Adds a hatch of the pattern and scale inside the closed boundary object (associative or not); returns its id.</summary>
  <Extension()>
  Public Function AddHatch(ByVal BlkRec As BlockTableRecord, ByVal BndOid As ObjectId, ByVal PatNam As String, ByVal PatScl As Double, ByVal UseAss As Boolean) As ObjectId
    Dim NewHat As New Hatch
    Dim HatOid As ObjectId = AddEntity(BlkRec, NewHat)
    NewHat.SetHatchPattern(HatchPatternType.PreDefined, PatNam)
    NewHat.PatternScale = PatScl
    NewHat.Associative = UseAss
    NewHat.AppendLoop(HatchLoopTypes.Outermost, New ObjectIdCollection(New ObjectId() {BndOid}))
    NewHat.EvaluateHatch(True)
    Return HatOid
  End Function

  ''' <summary>Adds a leader from the arrow point to the text point, with the text as multiline text at the second point.</summary>
  <Extension()>
  Public Function AddLeader(ByVal BlkRec As BlockTableRecord, ByVal ArwPnt As Point3d, ByVal TxtPnt As Point3d, ByVal TxtStr As String) As ObjectId
    Dim TxtAtt As AttachmentPoint = If(TxtPnt.X < ArwPnt.X, AttachmentPoint.MiddleRight, AttachmentPoint.MiddleLeft)
    Dim TxtOid As ObjectId = AddMtext(BlkRec, TxtPnt, 0, TxtAtt, TxtStr)
    Dim NewLdr As New Leader
    NewLdr.AppendVertex(ArwPnt)
    NewLdr.AppendVertex(TxtPnt)
    NewLdr.DimensionStyle = BlkRec.Database.Dimstyle
    Dim LdrOid As ObjectId = AddEntity(BlkRec, NewLdr)
    NewLdr.Annotation = TxtOid
    Return LdrOid
  End Function

  ''' <summary>Adds a multileader from the arrow point to the text point with the text there (none when TxtStr is empty); returns its id.</summary>
  <Extension()>
  Public Function AddMleader(ByVal BlkRec As BlockTableRecord, ByVal ArwPnt As Point3d, ByVal TxtPnt As Point3d, ByVal TxtStr As String) As ObjectId
    Dim NewMld As New MLeader
    Dim LdrIdx As Integer = NewMld.AddLeaderLine(ArwPnt)
    NewMld.AddLastVertex(LdrIdx, TxtPnt)
    If String.IsNullOrEmpty(TxtStr) Then
      NewMld.ContentType = ContentType.NoneContent
    Else
      Dim NewMtx As New MText
      NewMtx.Location = TxtPnt
      NewMtx.Attachment = If(TxtPnt.X < ArwPnt.X, AttachmentPoint.MiddleRight, AttachmentPoint.MiddleLeft)
      NewMtx.Contents = TxtStr
      NewMtx.TextStyleId = BlkRec.Database.Textstyle
      NewMld.ContentType = ContentType.MTextContent
      NewMld.MText = NewMtx
    End If
    Return AddEntity(BlkRec, NewMld)
  End Function

  ''' <summary>Adds the region bounded by the closed outer curves, less the inner ones (holes); returns it, open for write.</summary>
  <Extension()>
  Public Function AddRegion(ByVal BlkRec As BlockTableRecord, ByVal ExtOid As IEnumerable(Of ObjectId), Optional ByVal IntOid As IEnumerable(Of ObjectId) = Nothing) As Region
    Dim NewReg As Region = Nothing
    For Each CurReg As Region In RegionsOf(ExtOid)
      If NewReg Is Nothing Then NewReg = CurReg Else NewReg.BooleanOperation(BooleanOperationType.BoolUnite, CurReg)
    Next
    If NewReg Is Nothing Then Return Nothing
    If IntOid IsNot Nothing Then
      For Each CurReg As Region In RegionsOf(IntOid)
        NewReg.BooleanOperation(BooleanOperationType.BoolSubtract, CurReg)
      Next
    End If
    AddEntity(BlkRec, NewReg)
    Return NewReg
  End Function

  ''' <summary>A region per closed curve of the ids.</summary>
  Private Function RegionsOf(ByVal CrvOid As IEnumerable(Of ObjectId)) As DBObjectCollection
    Dim CrvCol As New DBObjectCollection
    For Each CurOid As ObjectId In CrvOid
      CrvCol.Add(CurOid.GetObject(OpenMode.ForRead))
    Next
    Return Region.CreateFromCurves(CrvCol)
  End Function

  ''' <summary>Writes the block's objects as a drawing file of their own (replacing one there only when OvrWrt).</summary>
  <Extension()>
  Public Sub WriteToFile(ByVal BlkRec As BlockTableRecord, ByVal FilNam As String, ByVal OvrWrt As Boolean)
    If IO.File.Exists(FilNam) AndAlso Not OvrWrt Then Exit Sub
    Using NewDbs As Database = BlkRec.Database.Wblock(BlkRec.ObjectId)
      NewDbs.SaveAs(FilNam, DwgVersion.Current)
    End Using
  End Sub

  ''' <summary>
  ''' Adds a hatch of the pattern, scale and angle (radians) inside the closed outline through the
  ''' points: the outline is drawn as a closed polyline, kept (and the hatch tied to it when UseAss)
  ''' only with KepBnd; returns the hatch, open for write.
  ''' </summary>
  <Extension()>
  Public Function AddHatch(ByVal BlkRec As BlockTableRecord, ByVal PntLst As List(Of Point3d), ByVal PatNam As String, ByVal PatScl As Double, ByVal PatAng As Double, ByVal UseAss As Boolean, ByVal KepBnd As Boolean) As Hatch
    Dim BndPln As Polyline = AddLwPolyline(BlkRec, PntLst)
    BndPln.SetClosed(True)
    Dim NewHat As Hatch = AddHatch(BlkRec, BndPln.ObjectId, PatNam, PatScl, UseAss AndAlso KepBnd).GetObject(OpenMode.ForWrite)
    NewHat.PatternAngle = PatAng
    If Not KepBnd Then BndPln.Erase()
    Return NewHat
  End Function
  ''' <summary>
  ''' A picture of the block, Width by Height pixels: its lines, polylines, circles and arcs drawn
  ''' black on white about their centre, the block's size times BufFac (1.1 leaves a tenth spare)
  ''' filling the picture; a blank picture when the block holds none of them.
  ''' </summary>
  Public Function ImageCapture(ByVal BlkRec As BlockTableRecord, ByVal ImgWid As Integer, ByVal ImgHgt As Integer, ByVal BufFac As Double) As Bitmap
    Dim PthLst As New List(Of List(Of Point3d))
    Using CurTrn As Transaction = BlkRec.Database.TransactionManager.StartTransaction
      For Each EntOid As ObjectId In BlkRec
        Dim CurEnt As DBObject = CurTrn.GetObject(EntOid, OpenMode.ForRead)
        Select Case True
          Case TypeOf CurEnt Is Line
            PthLst.Add(New List(Of Point3d) From {CType(CurEnt, Line).StartPoint, CType(CurEnt, Line).EndPoint})
          Case TypeOf CurEnt Is Polyline
            Dim CurPln As Polyline = CurEnt
            Dim PlnPts As List(Of Point3d) = Enumerable.Range(0, CurPln.NumberOfVertices).Select(Function(Idx) CurPln.GetPoint3dAt(Idx)).ToList
            If CurPln.Closed AndAlso PlnPts.Count > 0 Then PlnPts.Add(PlnPts(0))
            PthLst.Add(PlnPts)
          Case TypeOf CurEnt Is Circle
            Dim CurCir As Circle = CurEnt
            PthLst.Add(Enumerable.Range(0, 37).Select(Function(Idx) CurCir.Center + New Vector3d(Math.Cos(Idx * Math.PI / 18), Math.Sin(Idx * Math.PI / 18), 0) * CurCir.Radius).ToList)
          Case TypeOf CurEnt Is Arc
            Dim CurArc As Arc = CurEnt
            PthLst.Add(Enumerable.Range(0, 19).Select(Function(Idx) CurArc.Center + New Vector3d(Math.Cos(CurArc.StartAngle + CurArc.TotalAngle * Idx / 18), Math.Sin(CurArc.StartAngle + CurArc.TotalAngle * Idx / 18), 0) * CurArc.Radius).ToList)
        End Select
      Next
    End Using
    Dim RetBmp As New Bitmap(Math.Max(ImgWid, 1), Math.Max(ImgHgt, 1))
    Using BmpGrf As Graphics = Graphics.FromImage(RetBmp)
      BmpGrf.Clear(System.Drawing.Color.White)
      Dim AllPts As List(Of Point3d) = PthLst.SelectMany(Function(Pth) Pth).ToList
      If AllPts.Count > 0 Then
        Dim MinX As Double = AllPts.Min(Function(Pnt) Pnt.X), MaxX As Double = AllPts.Max(Function(Pnt) Pnt.X)
        Dim MinY As Double = AllPts.Min(Function(Pnt) Pnt.Y), MaxY As Double = AllPts.Max(Function(Pnt) Pnt.Y)
        Dim ScaVal As Double = Math.Min(ImgWid / Math.Max((MaxX - MinX) * BufFac, 0.000001), ImgHgt / Math.Max((MaxY - MinY) * BufFac, 0.000001))
        Dim CenX As Double = (MinX + MaxX) / 2, CenY As Double = (MinY + MaxY) / 2
        For Each Pth As List(Of Point3d) In PthLst.Where(Function(P) P.Count > 1)
          BmpGrf.DrawLines(Pens.Black, Pth.Select(Function(Pnt) New PointF(CSng(ImgWid / 2 + (Pnt.X - CenX) * ScaVal), CSng(ImgHgt / 2 - (Pnt.Y - CenY) * ScaVal))).ToArray)
        Next
      End If
    End Using
    Return RetBmp
  End Function
  ''' <summary>Erases every entity of a block (in the transaction given, or the drawing's top one).</summary>
  Public Sub EmptyContents(ByVal BlkRec As BlockTableRecord, ByVal CurTrn As Transaction)
    For Each EntId As ObjectId In BlkRec.Cast(Of ObjectId).ToList
      Dim CurEnt As Entity = EntId.GetObject(OpenMode.ForWrite)
      CurEnt.Erase()
    Next
  End Sub
  ''' <summary>Adds a multiline through the points given (the drawing's current style).</summary>
  <Extension()>
  Public Function AddMline(ByVal BlkRec As BlockTableRecord, ByVal PntLst As List(Of Point3d)) As Mline
    Dim NewMln As New Mline
    NewMln.Style = BlkRec.Database.CmlstyleID
    For Each CurPnt As Point3d In PntLst
      NewMln.AppendSegment(CurPnt)
    Next
    AddEntity(BlkRec, NewMln)
    Return NewMln
  End Function
  ''' <summary>Adds a cubic spline fitted through the points given.</summary>
  <Extension()>
  Public Function AddSpline(ByVal BlkRec As BlockTableRecord, ByVal PntLst As List(Of Point3d)) As Spline
    Dim NewSpl As New Spline(New Point3dCollection(PntLst.ToArray), 4, 0.0)
    AddEntity(BlkRec, NewSpl)
    Return NewSpl
  End Function

  ''' <summary>Draws the object (of this block) beneath all others.</summary>
  <Extension()>
  Public Sub MoveToBottom(ByVal BlkRec As BlockTableRecord, ByVal EntOid As ObjectId)
    Dim DrwOrd As DrawOrderTable = BlkRec.DrawOrderTableId.GetObject(OpenMode.ForWrite)
    DrwOrd.MoveToBottom(New ObjectIdCollection({EntOid}))
  End Sub
End Module
