Imports Teigha.DatabaseServices
Imports Teigha.Geometry

''' <summary>
''' Entity helpers of the plug-in: the text an annotation shows, what kind of outline an entity is,
''' its points, area and pieces, and the colour it is drawn in (SupGenEntity points here). A class of
''' shared members, not a module, so that its Points, IsClosed, Area2D and Break are reached only by
''' name (SupExtEntity.Points) and bare calls keep finding the others' (SupExtEntityExt holds the
''' members that files call bare or as extensions).
''' </summary>
Public NotInheritable Class SupExtEntity
  ''' <summary>
  ''' The text of a text, attribute, multiline text, dimension or multileader: AsStored gives the string as the drawing
  ''' holds it (multiline text with its format codes), otherwise the plain text; "" for other entities.
  ''' </summary>
  Public Shared Function GetText(ByVal CurEnt As Entity, ByVal AsStored As Boolean) As String
    Select Case True
      Case TypeOf CurEnt Is DBText : Return CType(CurEnt, DBText).TextString
      Case TypeOf CurEnt Is MText : Return If(AsStored, CType(CurEnt, MText).Contents, CType(CurEnt, MText).Text)
      Case TypeOf CurEnt Is Dimension : Return CType(CurEnt, Dimension).DimensionText
      Case TypeOf CurEnt Is MLeader AndAlso CType(CurEnt, MLeader).MText IsNot Nothing : Return GetText(CType(CurEnt, MLeader).MText, AsStored)
      Case Else : Return ""
    End Select
  End Function

  ''' <summary>Replaces the text of a text, attribute, multiline text or dimension; other entities are left as they are.</summary>
  Public Shared Sub SetText(ByVal CurEnt As Entity, ByVal NewTxt As String)
    Select Case True
      Case TypeOf CurEnt Is DBText : CType(CurEnt, DBText).TextString = NewTxt
      Case TypeOf CurEnt Is MText : CType(CurEnt, MText).Contents = NewTxt
      Case TypeOf CurEnt Is Dimension : CType(CurEnt, Dimension).DimensionText = NewTxt
      Case TypeOf CurEnt Is MLeader AndAlso CType(CurEnt, MLeader).MText IsNot Nothing
        ' A leader's text is a copy: it is changed and set back.
        Dim LdrTxt As MText = CType(CurEnt, MLeader).MText
        LdrTxt.Contents = NewTxt
        CType(CurEnt, MLeader).MText = LdrTxt
    End Select
  End Sub

  ''' <summary>True for an entity with a length along it (a curve: line, arc, circle, polyline, spline ...).</summary>
  Public Shared Function IsLinear(ByVal CurEnt As Entity) As Boolean
    Return TypeOf CurEnt Is Curve
  End Function

  ''' <summary>True for the entities made of a list of vertices (the polylines).</summary>
  Public Shared Function MultiPoint(ByVal CurEnt As Entity) As Boolean
    Return TypeOf CurEnt Is Polyline OrElse TypeOf CurEnt Is Polyline2d OrElse TypeOf CurEnt Is Polyline3d
  End Function

  ''' <summary>The colour the entity is drawn in: ByLayer takes its layer's colour, ByBlock is drawn white.</summary>
  Public Shared Function TrueColor(ByVal CurEnt As Entity) As System.Drawing.Color
    If CurEnt.Color.IsByLayer AndAlso CurEnt.LayerId.IsValid Then
      Dim LayRec As LayerTableRecord = CurEnt.LayerId.GetObject(OpenMode.ForRead)
      Return LayRec.Color.ColorValue
    End If
    Return CurEnt.Color.ColorValue
  End Function

  ''' <summary>Shows the entity's changes on screen now (the host regenerates the drawing).</summary>
  Public Shared Sub Update(ByVal CurEnt As Entity)
    If CurEnt.Database IsNot Nothing Then ActEdt.Regen()
  End Sub

  ''' <summary>The names of the applications whose extended data the entity carries.</summary>
  Public Shared Function XdataNames(ByVal CurEnt As Entity) As List(Of String)
    Dim RetLst As New List(Of String)
    If CurEnt.XData Is Nothing Then Return RetLst
    For Each TypVal As TypedValue In CurEnt.XData
      If TypVal.TypeCode = DxfCode.ExtendedDataRegAppName Then RetLst.Add(CStr(TypVal.Value))
    Next
    Return RetLst
  End Function

  ''' <summary>The KEY=value strings of the application's extended data, by upper-case key.</summary>
  Public Shared Function GetExtended(ByVal CurEnt As Entity, ByVal AppNam As String) As Dictionary(Of String, String)
    Dim RetDic As New Dictionary(Of String, String)
    Dim ResBuf As ResultBuffer = CurEnt.GetXDataForApplication(AppNam)
    If ResBuf Is Nothing Then Return RetDic
    For Each TypVal As TypedValue In ResBuf
      If TypVal.TypeCode <> DxfCode.ExtendedDataAsciiString Then Continue For
      Dim ValStr As String = CStr(TypVal.Value)
      Dim EquPos As Integer = ValStr.IndexOf("="c)
      If EquPos > 0 Then RetDic(ValStr.Substring(0, EquPos).Trim.ToUpper) = ValStr.Substring(EquPos + 1)
    Next
    Return RetDic
  End Function

  ''' <summary>
  ''' The points along a span from P to Q bulging by Bul (tan of a quarter of its sweep; 0 straight),
  ''' without P: Q alone for a straight span or ArcRes 0, else the arc cut into pieces (16 for ArcRes
  ''' below 0, else pieces no longer than ArcRes).
  ''' </summary>
  Private Shared Function SpanPoints(ByVal P As Point3d, ByVal Q As Point3d, ByVal Bul As Double, ByVal ArcRes As Double) As List(Of Point3d)
    Dim RetLst As New List(Of Point3d)
    Dim ChdLen As Double = P.DistanceTo(Q)
    If Bul <> 0 AndAlso ArcRes <> 0 AndAlso ChdLen > 0 Then
      Dim ArcSwp As Double = 4 * Math.Atan(Bul)
      Dim ArcRad As Double = ChdLen / (2 * Math.Sin(Math.Abs(ArcSwp) / 2))
      Dim MidPnt As New Point3d((P.X + Q.X) / 2, (P.Y + Q.Y) / 2, P.Z)
      Dim NrmVec As New Vector3d(-(Q.Y - P.Y) / ChdLen, (Q.X - P.X) / ChdLen, 0)
      Dim CenPnt As Point3d = MidPnt + NrmVec * (ArcRad * Math.Cos(ArcSwp / 2) * Math.Sign(Bul))
      Dim BegAng As Double = Math.Atan2(P.Y - CenPnt.Y, P.X - CenPnt.X)
      Dim PceCnt As Integer = If(ArcRes < 0, 16, Math.Max(1, CInt(Math.Ceiling(ArcRad * Math.Abs(ArcSwp) / ArcRes))))
      For PceIdx As Integer = 1 To PceCnt - 1
        Dim CurAng As Double = BegAng + ArcSwp * PceIdx / PceCnt
        RetLst.Add(New Point3d(CenPnt.X + ArcRad * Math.Cos(CurAng), CenPnt.Y + ArcRad * Math.Sin(CurAng), P.Z))
      Next
    End If
    RetLst.Add(Q)
    Return RetLst
  End Function

  ''' <summary>
  ''' The entity's points in order: a line's ends; a polyline's vertices (a closed one's first not
  ''' repeated); an arc's ends, a circle's quadrants; a spline's fit (else control) points; a face's or
  ''' solid's corners; a point's place; a 3D polyline's or multiline's vertices. Arcs (and arc spans) are cut as ArcRes says: 0 their ends only,
  ''' below 0 16 pieces, else pieces no longer than ArcRes. Empty for other entities.
  ''' </summary>
  Public Shared Function Points(ByVal CurEnt As Entity, ByVal ArcRes As Double) As List(Of Point3d)
    Dim RetLst As New List(Of Point3d)
    Select Case True
      Case TypeOf CurEnt Is Line
        RetLst.Add(CType(CurEnt, Line).StartPoint) : RetLst.Add(CType(CurEnt, Line).EndPoint)
      Case TypeOf CurEnt Is Polyline
        Dim CurPln As Polyline = CType(CurEnt, Polyline)
        Dim VtxCnt As Integer = CurPln.NumberOfVertices
        If VtxCnt = 0 Then Return RetLst
        RetLst.Add(CurPln.GetPoint3dAt(0))
        For VtxIdx As Integer = 0 To If(CurPln.Closed, VtxCnt - 1, VtxCnt - 2)
          RetLst.AddRange(SpanPoints(CurPln.GetPoint3dAt(VtxIdx), CurPln.GetPoint3dAt((VtxIdx + 1) Mod VtxCnt), CurPln.GetBulgeAt(VtxIdx), ArcRes))
        Next
        If CurPln.Closed AndAlso RetLst.Count > 1 Then RetLst.RemoveAt(RetLst.Count - 1)
      Case TypeOf CurEnt Is Arc
        Dim CurArc As Arc = CType(CurEnt, Arc)
        Dim ArcSwp As Double = CurArc.EndAngle - CurArc.StartAngle
        If ArcSwp <= 0 Then ArcSwp += 2 * Math.PI
        RetLst.Add(CurArc.StartPoint)
        RetLst.AddRange(SpanPoints(CurArc.StartPoint, CurArc.EndPoint, Math.Tan(ArcSwp / 4), ArcRes))
      Case TypeOf CurEnt Is Circle
        ' Four half-quadrant spans (bulge tan(pi/8)) from the east point round.
        Dim CurCir As Circle = CType(CurEnt, Circle)
        Dim QuaPts As New List(Of Point3d)
        For QuaIdx As Integer = 0 To 3
          QuaPts.Add(CurCir.Center + New Vector3d(CurCir.Radius * Math.Cos(QuaIdx * Math.PI / 2), CurCir.Radius * Math.Sin(QuaIdx * Math.PI / 2), 0))
        Next
        RetLst.Add(QuaPts(0))
        For QuaIdx As Integer = 0 To 3
          RetLst.AddRange(SpanPoints(QuaPts(QuaIdx), QuaPts((QuaIdx + 1) Mod 4), Math.Tan(Math.PI / 8), ArcRes))
        Next
        RetLst.RemoveAt(RetLst.Count - 1)
      Case TypeOf CurEnt Is Spline
        Dim CurSpl As Spline = CType(CurEnt, Spline)
        If CurSpl.HasFitData Then
          For PntIdx As Integer = 0 To CurSpl.NumFitPoints - 1
            RetLst.Add(CurSpl.GetFitPointAt(PntIdx))
          Next
        Else
          For PntIdx As Integer = 0 To CurSpl.NumControlPoints - 1
            RetLst.Add(CurSpl.GetControlPointAt(PntIdx))
          Next
        End If
      Case TypeOf CurEnt Is Face
        For PntIdx As Short = 0 To 3
          RetLst.Add(CType(CurEnt, Face).GetVertexAt(PntIdx))
        Next
      Case TypeOf CurEnt Is Solid
        ' A solid's third and fourth corners run the other way round its outline.
        For Each PntIdx As Short In New Short() {0, 1, 3, 2}
          RetLst.Add(CType(CurEnt, Solid).GetPointAt(PntIdx))
        Next
      Case TypeOf CurEnt Is DBPoint
        RetLst.Add(CType(CurEnt, DBPoint).Position)
      Case TypeOf CurEnt Is Polyline3d
        For Each VtxOid As ObjectId In CType(CurEnt, Polyline3d)
          RetLst.Add(CType(VtxOid.GetObject(OpenMode.ForRead), PolylineVertex3d).Position)
        Next
      Case TypeOf CurEnt Is Mline
        For PntIdx As Integer = 0 To CType(CurEnt, Mline).NumberOfVertices - 1
          RetLst.Add(CType(CurEnt, Mline).VertexAt(PntIdx))
        Next
    End Select
    Return RetLst
  End Function

  ''' <summary>True for an entity that closes on itself: a closed curve (circle, closed polyline ...), a face, solid, region or hatch.</summary>
  Public Shared Function IsClosed(ByVal CurEnt As Entity) As Boolean
    If TypeOf CurEnt Is Circle OrElse TypeOf CurEnt Is Face OrElse TypeOf CurEnt Is Solid OrElse TypeOf CurEnt Is Region OrElse TypeOf CurEnt Is Hatch Then Return True
    If TypeOf CurEnt Is Curve Then Return CType(CurEnt, Curve).Closed
    Return False
  End Function

  ''' <summary>The area in plan that the entity encloses (its outline taken as closed); 0 for an entity without an outline.</summary>
  Public Shared Function Area2D(ByVal CurEnt As Entity) As Double
    If TypeOf CurEnt Is Region Then Return CType(CurEnt, Region).Area
    If TypeOf CurEnt Is Hatch Then Return CType(CurEnt, Hatch).Area
    Dim PntLst As List(Of Point3d) = Points(CurEnt, -1)
    Dim DblAre As Double = 0
    For PntIdx As Integer = 0 To PntLst.Count - 1
      Dim P As Point3d = PntLst(PntIdx), Q As Point3d = PntLst((PntIdx + 1) Mod PntLst.Count)
      DblAre += P.X * Q.Y - Q.X * P.Y
    Next
    Return Math.Abs(DblAre) / 2
  End Function

  ''' <summary>
  ''' Breaks the line, arc, lightweight polyline or 2D/3D polyline at the points (each taken to its nearest
  ''' point on it) into pieces of the same kind and properties (a circle, closed, into arcs), added to its space in the top transaction;
  ''' the entity is erased when EraOrg. Returns the pieces' ids (none for other entities).
  ''' </summary>
  Public Shared Function Break(ByVal CurEnt As Entity, ByVal BrkPts As List(Of Point3d), ByVal EraOrg As Boolean) As List(Of ObjectId)
    Dim RetLst As New List(Of ObjectId)
    ' The entity as straight or bulged spans P-Q; the breaks as (span, share along the span).
    Dim SpnLst As New List(Of Tuple(Of Point3d, Point3d, Double))
    If TypeOf CurEnt Is Line Then
      SpnLst.Add(Tuple.Create(CType(CurEnt, Line).StartPoint, CType(CurEnt, Line).EndPoint, 0.0))
    ElseIf TypeOf CurEnt Is Arc Then
      SpnLst.Add(Tuple.Create(CType(CurEnt, Arc).StartPoint, CType(CurEnt, Arc).EndPoint, Math.Tan(CType(CurEnt, Arc).TotalAngle / 4)))
    ElseIf TypeOf CurEnt Is Circle Then
      ' A circle: four quarter spans from its east point round (see Points).
      Dim QuaPts As List(Of Point3d) = Points(CurEnt, 0)
      For QuaIdx As Integer = 0 To 3
        SpnLst.Add(Tuple.Create(QuaPts(QuaIdx), QuaPts((QuaIdx + 1) Mod 4), Math.Tan(Math.PI / 8)))
      Next
    ElseIf TypeOf CurEnt Is Polyline Then
      Dim CurPln As Polyline = CType(CurEnt, Polyline)
      Dim VtxCnt As Integer = CurPln.NumberOfVertices
      For VtxIdx As Integer = 0 To If(CurPln.Closed, VtxCnt - 1, VtxCnt - 2)
        SpnLst.Add(Tuple.Create(CurPln.GetPoint3dAt(VtxIdx), CurPln.GetPoint3dAt((VtxIdx + 1) Mod VtxCnt), CurPln.GetBulgeAt(VtxIdx)))
      Next
    ElseIf TypeOf CurEnt Is Polyline2d OrElse TypeOf CurEnt Is Polyline3d Then
      ' A heavy polyline's spans run between its vertices (a 2D one's bulged as its vertices say).
      Dim CurCrv As Curve = CType(CurEnt, Curve)
      Dim VtxIds As List(Of ObjectId) = CType(CurEnt, IEnumerable).Cast(Of ObjectId).ToList
      For VtxIdx As Integer = 0 To CInt(CurCrv.EndParam) - 1
        Dim VtxBul As Double = If(TypeOf CurEnt Is Polyline2d, CType(VtxIds(VtxIdx).GetObject(OpenMode.ForRead), Vertex2d).Bulge, 0.0)
        SpnLst.Add(Tuple.Create(CurCrv.GetPointAtParameter(VtxIdx), CurCrv.GetPointAtParameter(VtxIdx + 1), VtxBul))
      Next
    Else
      Return RetLst
    End If
    If SpnLst.Count = 0 Then Return RetLst
    Dim CutLst As New List(Of Double)
    For Each BrkPnt As Point3d In BrkPts
      ' The nearest spot: span index plus the share along that span's chord, or its arc when bulged.
      Dim BstPos As Double = 0, BstDst As Double = Double.MaxValue
      For SpnIdx As Integer = 0 To SpnLst.Count - 1
        Dim P As Point3d = SpnLst(SpnIdx).Item1, D As Vector3d = P.GetVectorTo(SpnLst(SpnIdx).Item2)
        Dim ShrVal As Double = If(D.Length = 0, 0, Math.Max(0, Math.Min(1, P.GetVectorTo(BrkPnt).DotProduct(D) / D.DotProduct(D))))
        If SpnLst(SpnIdx).Item3 <> 0 AndAlso D.Length > 0 Then ShrVal = ArcShare(SpnLst(SpnIdx), BrkPnt)
        Dim CurDst As Double = SpanAt(SpnLst(SpnIdx), ShrVal).DistanceTo(BrkPnt)
        If CurDst < BstDst Then BstDst = CurDst : BstPos = SpnIdx + ShrVal
      Next
      ' Spots within a millionth of a span of an end or of another cut (a 3D polyline's vertices come
      ' a hundred-millionth inside its ends) cut nothing.
      If BstPos > 0.000001 AndAlso BstPos < SpnLst.Count - 0.000001 AndAlso Not CutLst.Any(Function(CutPos) Math.Abs(CutPos - BstPos) < 0.000001) Then CutLst.Add(BstPos)
    Next
    CutLst.Sort()
    If CutLst.Count = 0 Then Return RetLst
    ' A closed polyline broken once or more starts its first piece at its first break.
    Dim PlnCls As Boolean = TypeOf CurEnt Is Curve AndAlso CType(CurEnt, Curve).Closed
    Dim BndLst As New List(Of Double)
    If PlnCls Then
      BndLst.AddRange(CutLst) : BndLst.Add(CutLst(0) + SpnLst.Count)
    Else
      BndLst.Add(0) : BndLst.AddRange(CutLst) : BndLst.Add(SpnLst.Count)
    End If
    Dim SpcRec As BlockTableRecord = CurEnt.Database.TransactionManager.TopTransaction.GetObject(CurEnt.OwnerId, OpenMode.ForWrite)
    For PceIdx As Integer = 0 To BndLst.Count - 2
      Dim PceVtx As New List(Of Tuple(Of Point3d, Double))
      Dim PosBeg As Double = BndLst(PceIdx), PosEnd As Double = BndLst(PceIdx + 1)
      Dim CurPos As Double = PosBeg
      While CurPos < PosEnd - 0.000000001
        Dim SpnIdx As Integer = CInt(Math.Floor(CurPos)) Mod SpnLst.Count
        Dim SpnEnd As Double = Math.Min(Math.Floor(CurPos) + 1, PosEnd)
        Dim CurSpn = SpnLst(SpnIdx)
        Dim ShrBeg As Double = CurPos - Math.Floor(CurPos), ShrEnd As Double = SpnEnd - Math.Floor(CurPos)
        ' A share of a bulged span keeps the bulge of its share of the sweep.
        Dim SpnSwp As Double = 4 * Math.Atan(CurSpn.Item3)
        PceVtx.Add(Tuple.Create(SpanAt(CurSpn, ShrBeg), Math.Tan(SpnSwp * (ShrEnd - ShrBeg) / 4)))
        CurPos = SpnEnd
      End While
      Dim LstPnt As Point3d = SpanAt(SpnLst(CInt(Math.Ceiling(PosEnd) - 1) Mod SpnLst.Count), PosEnd - (Math.Ceiling(PosEnd) - 1))
      PceVtx.Add(Tuple.Create(LstPnt, 0.0))
      Dim NewEnt As Entity
      If TypeOf CurEnt Is Line Then
        NewEnt = New Line(PceVtx(0).Item1, PceVtx(PceVtx.Count - 1).Item1)
      ElseIf TypeOf CurEnt Is Arc OrElse TypeOf CurEnt Is Circle Then
        Dim ArcCen As Point3d = If(TypeOf CurEnt Is Arc, CType(CurEnt, Arc).Center, CType(CurEnt, Circle).Center)
        NewEnt = New Arc(ArcCen, If(TypeOf CurEnt Is Arc, CType(CurEnt, Arc).Radius, CType(CurEnt, Circle).Radius), Math.Atan2(PceVtx(0).Item1.Y - ArcCen.Y, PceVtx(0).Item1.X - ArcCen.X), Math.Atan2(LstPnt.Y - ArcCen.Y, LstPnt.X - ArcCen.X))
      ElseIf TypeOf CurEnt Is Polyline3d Then
        NewEnt = New Polyline3d(Poly3dType.SimplePoly, New Point3dCollection(PceVtx.Select(Function(PceTup) PceTup.Item1).ToArray), False)
      ElseIf TypeOf CurEnt Is Polyline2d Then
        NewEnt = New Polyline2d With {.Elevation = CType(CurEnt, Polyline2d).Elevation}
      Else
        Dim NewPln As New Polyline
        For VtxIdx As Integer = 0 To PceVtx.Count - 1
          NewPln.AddVertexAt(VtxIdx, New Point2d(PceVtx(VtxIdx).Item1.X, PceVtx(VtxIdx).Item1.Y), PceVtx(VtxIdx).Item2, 0, 0)
        Next
        NewPln.Elevation = CType(CurEnt, Polyline).Elevation
        NewEnt = NewPln
      End If
      NewEnt.SetPropertiesFrom(CurEnt)
      RetLst.Add(SpcRec.AppendEntity(NewEnt))
      CurEnt.Database.TransactionManager.AddNewlyCreatedDBObject(NewEnt, True)
      ' A 2D polyline takes its vertices once it is in the drawing.
      If TypeOf NewEnt Is Polyline2d Then
        For Each PceTup As Tuple(Of Point3d, Double) In PceVtx
          Dim NewVtx As New Vertex2d(PceTup.Item1, PceTup.Item2, 0, 0, 0)
          CType(NewEnt, Polyline2d).AppendVertex(NewVtx)
          CurEnt.Database.TransactionManager.AddNewlyCreatedDBObject(NewVtx, True)
        Next
      End If
    Next
    If EraOrg Then
      If Not CurEnt.IsWriteEnabled Then CurEnt.UpgradeOpen()
      CurEnt.Erase()
    End If
    Return RetLst
  End Function

  ''' <summary>The share (0 to 1) of the bulged span at its spot nearest the point: the best of 64 steps along its arc, narrowed.</summary>
  Private Shared Function ArcShare(ByVal CurSpn As Tuple(Of Point3d, Point3d, Double), ByVal CurPnt As Point3d) As Double
    Dim ShrVal As Double = Enumerable.Range(0, 65).Select(Function(StpIdx) StpIdx / 64).OrderBy(Function(StpShr) SpanAt(CurSpn, StpShr).DistanceTo(CurPnt)).First
    Dim LowShr As Double = Math.Max(0, ShrVal - 1 / 64), HghShr As Double = Math.Min(1, ShrVal + 1 / 64)
    For StpIdx As Integer = 1 To 100
      Dim OneThr As Double = LowShr + (HghShr - LowShr) / 3, TwoThr As Double = HghShr - (HghShr - LowShr) / 3
      If SpanAt(CurSpn, OneThr).DistanceTo(CurPnt) < SpanAt(CurSpn, TwoThr).DistanceTo(CurPnt) Then HghShr = TwoThr Else LowShr = OneThr
    Next
    Return (LowShr + HghShr) / 2
  End Function

  ''' <summary>The point at the share (0 to 1) of the span: along its chord when straight, else along its arc.</summary>
  Private Shared Function SpanAt(ByVal CurSpn As Tuple(Of Point3d, Point3d, Double), ByVal ShrVal As Double) As Point3d
    Dim P As Point3d = CurSpn.Item1, Q As Point3d = CurSpn.Item2
    Dim ChdLen As Double = P.DistanceTo(Q)
    If CurSpn.Item3 = 0 OrElse ChdLen = 0 Then Return P + P.GetVectorTo(Q) * ShrVal
    Dim ArcSwp As Double = 4 * Math.Atan(CurSpn.Item3)
    Dim ArcRad As Double = ChdLen / (2 * Math.Sin(Math.Abs(ArcSwp) / 2))
    Dim MidPnt As New Point3d((P.X + Q.X) / 2, (P.Y + Q.Y) / 2, P.Z)
    Dim NrmVec As New Vector3d(-(Q.Y - P.Y) / ChdLen, (Q.X - P.X) / ChdLen, 0)
    Dim CenPnt As Point3d = MidPnt + NrmVec * (ArcRad * Math.Cos(ArcSwp / 2) * Math.Sign(CurSpn.Item3))
    Dim CurAng As Double = Math.Atan2(P.Y - CenPnt.Y, P.X - CenPnt.X) + ArcSwp * ShrVal
    Return New Point3d(CenPnt.X + ArcRad * Math.Cos(CurAng), CenPnt.Y + ArcRad * Math.Sin(CurAng), P.Z)
  End Function
End Class
