' Reads, rewrites and measures the vertices of drawing figures through one shared shape: a list of
' Vertex3d holding a point, a bulge and, for 3D polylines, a vertex kind. GetData builds that list
' by branching on the entity's runtime type name. SetData and SetElevList write a list back using
' the same type names, so an edit normally runs GetData, changes the list, then calls SetData.
' GetProperties, FigOrigin, FigReverse, FigStraighten and the min/max searches all start from
' GetData. 3D polylines have no native bulge, so SetData stores bulges as "Bulge" extended data (a
' marker on the polyline plus one real per vertex), and GetData reads them back.
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports Teigha.Runtime

Public Module SupGenFigures

#Region "Constants"

    ''' <summary>
    ''' Registered application name for the 3D polyline bulge extended data. The writer in SetData
    ''' and the reader in GetData must use the same name, or stored arcs read back as straight
    ''' spans.
    ''' </summary>
    Private Const BulApp As String = "Bulge"
    ''' <summary>
    ''' DXF-style entity names, comma separated. Face is handled by GetData and SetElevList but does
    ''' not appear in this list.
    ''' </summary>
    Public Const FigSupObj As String = "ARC,LINE,MLINE,POLYLINE,LWPOLYLINE,SPLINE"

#End Region


#Region "Get - Set"

    ''' <summary>
    ''' Each bulge describes the span from its vertex to the next one, and the last vertex's bulge
    ''' describes the closing span. A type name that matches no Case returns an empty list rather
    ''' than raising an error.
    ''' </summary>
    Public Function GetData(ByVal PrcEnt As Entity) As List(Of Vertex3d)
        GetData = New List(Of Vertex3d)
        ' Branching is on the .NET class name, such as "Polyline" for the lightweight kind, so any
        ' class with a different name falls through to the empty result.
        Dim TypStr As String = PrcEnt.GetType().Name
        Select Case TypStr
            Case "Arc"
                Dim Arc As Arc = PrcEnt
                ' An arc becomes two vertices, and all of its curvature is held on the start
                ' vertex, which gets its value from SupGenArc.Bulge.
                GetData.Add(New Vertex3d(Arc.StartPoint, SupGenArc.Bulge(Arc)))
                GetData.Add(New Vertex3d(Arc.EndPoint))
            Case "Face"
                Dim Fac As Face = PrcEnt
                ' Only the face's distinct corners are kept, so a triangle stored with a repeated
                ' fourth corner yields three vertices; SetElevList relies on this same order.
                Dim PntLst As List(Of Point3d) = SupGenFace.UniquePoints(Fac)
                For Each Pnt As Point3d In PntLst
                    GetData.Add(New Vertex3d(Pnt))
                Next

            Case "Mline"
                With CType(PrcEnt, Mline)
                    ' Multiline vertices carry no curvature, so every bulge stays at the
                    ' constructor default.
                    For I = 0 To .NumberOfVertices - 1
                        GetData.Add(New Vertex3d(.VertexAt(I)))
                    Next
                End With
            Case "Line"
                With CType(PrcEnt, Line)
                    GetData.Add(New Vertex3d(.StartPoint))
                    GetData.Add(New Vertex3d(.EndPoint))
                End With
            Case "Polyline"
                With CType(PrcEnt, Polyline)
                    For I = 0 To .NumberOfVertices - 1
                        GetData.Add(New Vertex3d(.GetPoint3dAt(I), .GetBulgeAt(I)))
                    Next
                End With
            Case "Polyline2d"
                With CType(PrcEnt, Polyline2d)
                    ' Iterating a Polyline2d yields vertex ObjectIds, and GetObject on them needs
                    ' an open transaction. Erased vertices are skipped, and 2D bulges are not
                    ' read.
                    For Each VtxOid As ObjectId In CType(PrcEnt, Polyline2d)
                        If Not VtxOid.IsErased Then
                            Dim Vtx As Vertex2d = VtxOid.GetObject(OpenMode.ForRead)
                            GetData.Add(New Vertex3d(Vtx.Position))
                        End If
                    Next
                End With
            Case "Polyline3d"
                ' HasBul becomes True only when the polyline holds a non-empty "Bulge" record;
                ' checking XdataNames first keeps GetXDataForApplication from being called for an
                ' absent application.
                Dim HasBul As Boolean = False
                With CType(PrcEnt, Polyline3d)
                    If SupGenEntity.XdataNames(PrcEnt).Contains(BulApp) Then
                        Dim Bul As Array = PrcEnt.GetXDataForApplication(BulApp).AsArray
                        HasBul = Bul.Length > 0
                    End If
                    ' A simple 3D polyline without stored bulges is sampled at whole parameters,
                    ' where parameter k is vertex k. With four vertices, an open polyline has
                    ' EndParam 3 and the loop reads 0 to 3. A closed one has EndParam 4, where
                    ' parameter 4 repeats vertex 0, so the loop stops at 3.
                    If .PolyType = Poly3dType.SimplePoly AndAlso HasBul = False Then
                        For Prm As Double = 0 To .EndParam - If(.Closed, 1, 0)
                            Dim Prs As Double = Prm
                            ' Double.Equals compares exactly, so only the first and last whole
                            ' parameters are shifted 1e-8 inward; those two points are read a hair
                            ' inside the curve's ends.
                            If Prs.Equals(0) Then
                                Prs += 0.00000001
                            ElseIf Prs.Equals(.EndParam) Then
                                Prs -= 0.00000001
                            End If
                            GetData.Add(New Vertex3d(.GetPointAtParameter(Prs)))
                        Next
                    Else
                        ' Fitted polylines and polylines with bulges are read vertex by vertex.
                        ' The current top transaction is reused when one exists; otherwise a
                        ' transaction is started here and disposed in Finally without a commit,
                        ' which is enough because the vertices are only read.
                        Dim Tran As Transaction = ActDbs.TransactionManager.TopTransaction
                        Dim NewTran As Boolean = False
                        If Tran Is Nothing Then
                            Tran = ActDbs.TransactionManager.StartTransaction
                            NewTran = True
                        End If
                        Try
                        For Each VtxOid As ObjectId In CType(PrcEnt, Polyline3d)
                            If Not VtxOid.IsErased Then
                                Dim Bul As Double = 0
                                Dim Vtx As PolylineVertex3d = Tran.GetObject(VtxOid, OpenMode.ForRead)
                                ' The vertex kind is 0 for control vertices and 1 for every other
                                ' kind; it is passed as the third Vertex3d argument.
                                Dim VtxTyp As Integer = IIf(Vtx.VertexType = Vertex3dType.ControlVertex, 0, 1)
                                ' Item 0 of the vertex record is the application name and item 1
                                ' is the real value, which matches the layout SetData writes. A
                                ' vertex without the record keeps bulge 0.
                                If HasBul AndAlso Vtx.GetXDataForApplication(BulApp) IsNot Nothing Then
                                    Dim Dat As Array = Vtx.GetXDataForApplication(BulApp).AsArray
                                    Bul = CType(Dat(1), TypedValue).Value
                                End If
                                GetData.Add(New Vertex3d(Vtx.Position, Bul, VtxTyp))
                            End If
                        Next
                        Finally
                        If NewTran Then Tran.Dispose()
                        End Try
                    End If
                End With
            Case "Spline"
                With CType(PrcEnt, Spline)
                    ' Fit points lie on the curve, so the bulge pass below can find their
                    ' parameters; control points take the early exit instead.
                    If .HasFitData Then
                        For Ind = 0 To .NumFitPoints - 1
                            GetData.Add(New Vertex3d(.GetFitPointAt(Ind)))
                        Next
                    Else
                        For Ind = 0 To .NumControlPoints - 1
                            GetData.Add(New Vertex3d(.GetControlPointAt(Ind)))
                        Next
                        ' Control points lie off the curve, where no parameter is found, so the
                        ' control polygon's straight segments keep bulge 0.
                        Exit Select
                    End If
                    ' Each span's bulge is taken as the gap between the chord midpoint and the
                    ' curve point at the mean parameter, divided by half the chord. Example: a
                    ' semicircle from (0,0) to (2,0) has chord 2 and a gap of 1, so 1 / 1 gives
                    ' bulge 1. Because the mean parameter need not be the arc midpoint, the result
                    ' is an estimate.
                    For Ind = 0 To GetData.Count - 2
                        Dim Vtx1 As Point3d = GetData.Item(Ind + 0).Point
                        Dim Prm1 As Double = .GetParameterAtPoint(Vtx1)
                        Dim Vtx2 As Point3d = GetData.Item(Ind + 1).Point
                        Dim Prm2 As Double = .GetParameterAtPoint(Vtx2)
                        Dim PrmM As Double = (Prm1 + Prm2) * 0.5
                        Dim Pnt3D As Point3d = SupGenPoint3d.HalfWayTo(Vtx1, Vtx2)
                        Dim PntM As Point3d = .GetPointAtParameter(PrmM)
                        Dim ChdOrg As Double = SupExtMath.Distance(Vtx1, Vtx2, False)
                        Dim ChdMid As Double = SupExtMath.Distance(Pnt3D, PntM, False)
                        Dim Ratio As Double = ChdMid / (ChdOrg * 0.5)
                        ' When the curve point lies on the negative side of the chord, the ratio
                        ' is passed through SupGenDouble.Inverted, the same call FigReverse uses
                        ' when the direction of travel flips.
                        If SupGenPoint3d.WhichSide(PntM, Vtx1, Vtx2) < 0 Then
                            Ratio = SupGenDouble.Inverted(Ratio)
                        End If
                        ' The value is stored on the span's first fit point; the last fit point
                        ' keeps its constructor bulge.
                        GetData.Item(Ind).Bulge = Ratio
                    Next
                End With
        End Select
    End Function

    ''' <summary>
    ''' Returns a name and description pair. The name defaults to the handle in hexadecimal (handle
    ''' 255 gives "FF") and the description to empty. NAME and DESC keys in the "DSMW_XDATA"
    ''' extended data replace either one.
    ''' </summary>
    Public Function GetNameDesc(ByVal ChkEnt As Entity) As SupGenStrings.StringPair
        GetNameDesc = New SupGenStrings.StringPair(ChkEnt.ObjectId.Handle.Value.ToString("X"), "")
        Dim TypStr As String = ChkEnt.ObjectId.ObjectClass.Name
        Dim Dic As Dictionary(Of String, String) = SupGenEntity.GetExtended(ChkEnt, "DSMW_XDATA")
        If Dic.ContainsKey("NAME") Then GetNameDesc.Item1 = Dic("NAME")
        If Dic.ContainsKey("DESC") Then GetNameDesc.Item2 = Dic("DESC")
    End Function

    ''' <summary>
    ''' Returns figure measures keyed by short codes. Per-span grade (percent), slope (degrees) and
    ''' run-per-rise ratio are gathered from consecutive GetData vertices; no closing span is added
    ''' for closed figures.
    ''' </summary>
    Public Function GetProperties(ByVal PrcEnt As Entity) As Dictionary(Of String, Object)
        GetProperties = New Dictionary(Of String, Object)
        Dim GrdLst As New List(Of Double)
        Dim LenLst As New List(Of Double)
        Dim SlpLst As New List(Of Double)
        Dim RatLst As New List(Of Double)

#Region "Elevations"

        Dim VtxLst As List(Of Vertex3d) = GetData(PrcEnt)
        ' MedLst is indexed by span, so MedLst(Ind) must be the midpoint of span Ind for the
        ' three-point arc below to match the real segment.
        Dim MedLst As List(Of Point3d) = SupExtCurve.MidPoints(PrcEnt)
        Dim LenTtl As Double
        Dim SegLen As Double
        Dim LenSlp As Double
        Dim GrdWgt As Double
        Dim RatWgt As Double
        Dim SlpWgt As Double
        Dim DifElv As Double
        For Ind As Integer = 0 To VtxLst.Count - 2
            Dim Vtx1 As Point3d = VtxLst(Ind + 0).Point
            Dim Vtx2 As Point3d = VtxLst(Ind + 1).Point
            Dim Len As Double
            ' A curved span is rebuilt as the arc through its start, midpoint and end, and both of
            ' its lengths come from that arc.
            If VtxLst(Ind).Bulge <> 0 Then
                Using Arc As New CircularArc3d(Vtx1, MedLst(Ind), Vtx2)
                    Len = SupGenCircularArc.ArcLength2D(Arc)
                    LenSlp = SupGenCircularArc.ArcLength3D(Arc)
                End Using
            Else
                Len = SupExtMath.Distance(Vtx1, Vtx2, False)
                LenSlp = SupExtMath.Distance(Vtx1, Vtx2, True)
            End If

            LenTtl += Len
            SegLen += LenSlp
            ' Example: a run of 50 with a rise of 2 gives grade 4, slope atan(0.04) = 2.29 degrees
            ' and ratio 25. A zero run gives grade and slope 0, and a level span gives ratio 0
            ' instead of an infinite value.
            DifElv = Vtx2.Z - Vtx1.Z
            Dim GrdInd As Double = IIf(Len > 0, DifElv / Len * 100, 0)
            Dim SlpInd As Double = IIf(Len > 0, Rad2Deg(Math.Atan(DifElv / Len)), 0)
            Dim RatInd As Double = IIf(DifElv <> 0, Math.Abs(Len) / Math.Abs(DifElv), 0)

            ' These sums are weighted by horizontal length and later divided by LenTtl. Example:
            ' spans of 30 at 2% and 10 at 6% give (60 + 60) / 40 = 3%, while the plain average
            ' GrdAvg is 4%.
            GrdWgt += (GrdInd * Len)
            RatWgt += (RatInd * Len)
            SlpWgt += (SlpInd * Len)
            GrdLst.Add(GrdInd)
            RatLst.Add(RatInd)
            SlpLst.Add(SlpInd)
        Next

#End Region

        Dim NamDes As SupGenStrings.StringPair = GetNameDesc(PrcEnt)
        ' The overall values use only the first and last vertex elevations, so the vertex list
        ' must not be empty.
        Dim Pnt As Point3d = VtxLst(VtxLst.Count - 1).Point
        DifElv = Pnt.Z - VtxLst(0).Point.Z
        GetProperties.Add("AreFlt", SupGenEntity.Area2D(PrcEnt))
        GetProperties.Add("ElvAvg", SupGenDouble.Average(Vertex3dList.Elevations(VtxLst)))
        GetProperties.Add("ElvMax", SupGenDouble.Maximum(Vertex3dList.Elevations(VtxLst)))
        GetProperties.Add("ElvMin", SupGenDouble.Minimum(Vertex3dList.Elevations(VtxLst)))
        GetProperties.Add("ElvMed", SupGenDouble.Median(Vertex3dList.Elevations(VtxLst)))
        GetProperties.Add("FigCls", SupGenEntity.IsClosed(PrcEnt))
        GetProperties.Add("FigDes", NamDes.Item2)
        GetProperties.Add("FigNam", NamDes.Item1)
        GetProperties.Add("GrdAvg", SupGenDouble.Average(GrdLst))
        GetProperties.Add("GrdMax", SupGenDouble.Maximum(GrdLst))
        GetProperties.Add("GrdMin", SupGenDouble.Minimum(GrdLst))
        ' Net rise over total run, for example 3 over 150, gives 2%.
        GetProperties.Add("GrdOvr", IIf(LenTtl > 0, DifElv / LenTtl * 100, 0))
        GetProperties.Add("GrdWgt", SupGenDouble.DivideBy(GrdWgt, LenTtl))
        GetProperties.Add("LenFlt", SupExtCurve.Length2D(PrcEnt))
        GetProperties.Add("LenSlp", SupExtCurve.Length3D(PrcEnt))
        GetProperties.Add("RatAvg", SupGenDouble.Average(RatLst))
        GetProperties.Add("RatMax", SupGenDouble.Maximum(RatLst))
        GetProperties.Add("RatMin", SupGenDouble.Minimum(RatLst))
        ' Total run per unit of net rise; this is 0 when both ends sit at the same elevation.
        GetProperties.Add("RatOvr", IIf(DifElv <> 0, Math.Abs(LenTtl) / Math.Abs(DifElv), 0))
        GetProperties.Add("RatWgt", SupGenDouble.DivideBy(RatWgt, LenTtl))
        GetProperties.Add("SlpAvg", SupGenDouble.Average(SlpLst))
        GetProperties.Add("SlpMax", SupGenDouble.Maximum(SlpLst))
        GetProperties.Add("SlpMin", SupGenDouble.Minimum(SlpLst))
        GetProperties.Add("SlpOvr", IIf(LenTtl > 0, Rad2Deg(Math.Atan(DifElv / LenTtl)), 0))
        GetProperties.Add("SlpWgt", SupGenDouble.DivideBy(SlpWgt, LenTtl))
        GetProperties.Add("VtxCnt", VtxLst.Count)
        ' The orientation is judged from the bare vertex points, so bulges are ignored.
        GetProperties.Add("VtxClk", SupGenPoint3d.Clockwise(Vertex3dList.Points(VtxLst)))
    End Function

    ''' <summary>
    ''' <para>WARNING "All other input properties will be applied except for spline"</para>
    ''' </summary>
    Public Function SetData(ByVal PrcEnt As Entity, ByVal VtxLst As List(Of Vertex3d)) As Boolean
        ' Only the Polyline3d branch uses this transaction, to register new vertices, so that
        ' branch needs a top transaction open. The result stays False on every path.
        Dim ActTrs As Transaction = ActDbs.TransactionManager.TopTransaction
        SetData = False

        ' The entity must belong to an open transaction for UpgradeOpen to turn a read-opened
        ' entity writable.
        If Not PrcEnt.IsWriteEnabled Then PrcEnt.UpgradeOpen()
        Dim TypStr As String = PrcEnt.GetType().Name
        Select Case TypStr
            Case "Arc"
                Dim Arc As Arc = CType(PrcEnt, Arc)
                ' The arc is rebuilt through three points: the new start, the arc's current
                ' midpoint and the new end, each passed through To2D and then To3D. The arc
                ' therefore keeps passing through its old midpoint, and VtxLst bulges are not
                ' used.
                Using CurArc As New CircularArc3d(SupGenPoint2d.To3D(SupGenPoint3d.To2D(VtxLst(0).Point)), SupGenPoint2d.To3D(SupGenPoint3d.To2D(SupGenArc.MidPoint(Arc))), SupGenPoint2d.To3D(SupGenPoint3d.To2D(VtxLst(1).Point)))
                    Using Arc3D As Arc = SupGenCircularArc.ToArc(CurArc)
                        ' Only center, radius and angles are copied from the temporary arc made by
                        ' ToArc; that temporary arc is disposed when the Using block ends.
                        Arc.Center = Arc3D.Center
                        Arc.Radius = Arc3D.Radius
                        Arc.StartAngle = Arc3D.StartAngle
                        Arc.EndAngle = Arc3D.EndAngle
                    End Using
                End Using
            Case "Line"
                With CType(PrcEnt, Line)
                    .StartPoint = VtxLst(0).Point
                    .EndPoint = VtxLst(1).Point
                End With
            Case "Mline"
                With CType(PrcEnt, Mline)
                    ' The vertex count is matched first. Example: a difference of 2 removes the
                    ' last segment twice, and -1 appends one segment with no point. The move loop
                    ' then places every vertex, so appended segments get their real positions
                    ' there; bulges are not applied.
                    Dim VtxDif As Integer = .NumberOfVertices - VtxLst.Count
                    For I = 1 To Math.Abs(VtxDif)
                        If VtxDif > 0 Then
                            .RemoveLastSegment(.VertexAt(.NumberOfVertices - 1))
                        ElseIf VtxDif < 0 Then
                            .AppendSegment(Nothing)
                        End If
                    Next
                    For I = 0 To .NumberOfVertices - 1
                        .MoveVertexAt(I, VtxLst(I).Point)
                    Next
                    SupGenEntity.Update(PrcEnt)
                End With
            Case "Polyline"
                With CType(PrcEnt, Polyline)
                    ' New vertices are inserted at index 0 as placeholders, and SetPointAt and
                    ' SetBulgeAt then overwrite every index. Points go through To2D, so the
                    ' polyline's own elevation stays unchanged and the widths are left at 0.
                    Dim VtxDif As Integer = .NumberOfVertices - VtxLst.Count
                    For I = 1 To Math.Abs(VtxDif)
                        If VtxDif > 0 Then
                            .RemoveVertexAt(.NumberOfVertices - 1)
                        ElseIf VtxDif < 0 Then
                            .AddVertexAt(0, Nothing, 0, 0, 0)
                        End If
                    Next
                    For Ind = 0 To VtxLst.Count - 1
                        .SetPointAt(Ind, SupGenPoint3d.To2D(VtxLst(Ind).Point))
                        .SetBulgeAt(Ind, VtxLst(Ind).Bulge)
                    Next
                End With

            Case "Polyline3d"
                With CType(PrcEnt, Polyline3d)
                    ' When any bulge is present, the application is registered before it is used
                    ' as an XData name. The "1.0" marker is what GetData's HasBul test detects.
                    If Vertex3dList.HasBulges(VtxLst) Then
                        Dim Dbs As Database = ActDbs()
                        SupExtDatabase.RegAppAdd(Dbs, BulApp)
                        Dim ResBuf As New ResultBuffer
                        ResBuf.Add(New TypedValue(DxfCode.ExtendedDataRegAppName, BulApp))
                        ResBuf.Add(New TypedValue(DxfCode.ExtendedDataAsciiString, "1.0"))
                        PrcEnt.XData = ResBuf
                    End If

                    ' Every existing vertex is erased and a fresh set is appended, so the vertex
                    ' ObjectIds change on each call. The vertex kind held in Vertex3d is not
                    ' written.
                    For Each VtxOID As ObjectId In CType(PrcEnt, Polyline3d)
                        If Not VtxOID.IsErased Then
                            Using Vtx As PolylineVertex3d = VtxOID.GetObject(OpenMode.ForWrite)
                                Vtx.Erase()
                            End Using
                        End If
                    Next

                    For Each Vtx As Vertex3d In VtxLst
                        Using New3d As New PolylineVertex3d
                            New3d.Position = Vtx.Point
                            New3d.Color = PrcEnt.Color
                            If Vertex3dList.HasBulges(VtxLst) Then
                                Dim ResBuf As New ResultBuffer
                                ResBuf.Add(New TypedValue(DxfCode.ExtendedDataRegAppName, BulApp))
                                ' Each vertex stores its bulge as item 1 after the application
                                ' name, which is the index GetData reads.
                                ResBuf.Add(New TypedValue(DxfCode.ExtendedDataReal, Vtx.Bulge))
                                New3d.XData = ResBuf
                            End If
                            .AppendVertex(New3d)
                            ' AppendVertex must come before AddNewlyCreatedDBObject, and
                            ' registering the vertex with the transaction is what saves it with
                            ' the polyline.
                            ActTrs.AddNewlyCreatedDBObject(New3d, True)
                        End Using
                    Next
                End With
            Case "Spline"
                With CType(PrcEnt, Spline)
                    ' Only fit points are moved, and only when the count matches exactly;
                    ' otherwise the spline is left unchanged.
                    If .NumFitPoints = VtxLst.Count Then
                        For Ind = 0 To .NumFitPoints - 1
                            .SetFitPointAt(Ind, VtxLst(Ind).Point)
                        Next
                    End If
                End With
        End Select

    End Function

    ''' <summary>
    ''' Applies elevations in GetData's vertex order, so ElvLst must be at least as long as that
    ''' list. The result stays False on every path.
    ''' </summary>
    Public Function SetElevList(ByVal PrcEnt As Entity, ByVal ElvLst As List(Of Double)) As Boolean
        SetElevList = False
        If Not PrcEnt.IsWriteEnabled Then PrcEnt.UpgradeOpen()
        Dim TypStr As String = PrcEnt.GetType().Name
        Select Case TypStr
            Case "Face"
                Dim Face As Face = CType(PrcEnt, Face)
                ' ElvLst follows GetData's unique corners, so a repeated corner takes the
                ' elevation of its first match.
                Dim PntLst As List(Of Point3d) = SupGenFace.UniquePoints(Face)
                ' All four stored corners are updated, and each takes the elevation at the index
                ' of its first matching unique point.
                For Ind As Short = 0 To 3
                    Dim Vtx As Point3d = Face.GetVertexAt(Ind)
                    Face.SetVertexAt(Ind, New Point3d(Vtx.X, Vtx.Y, ElvLst(PntLst.FindIndex(Function(Pnt) Pnt.IsEqualTo(Vtx)))))
                Next
            Case "Line"
                With CType(PrcEnt, Line)
                    SupGenPoint3d.SetElevAbsolute(.StartPoint, ElvLst(0))
                    SupGenPoint3d.SetElevAbsolute(.EndPoint, ElvLst(1))
                End With
            Case "Mline"
                With CType(PrcEnt, Mline)
                    For Ind = 0 To .NumberOfVertices - 1
                        Dim Vtx As Point3d = .VertexAt(Ind)
                        ' The point is read, passed to SetElevAbsolute and then written back with
                        ' MoveVertexAt.
                        SupGenPoint3d.SetElevAbsolute(Vtx, ElvLst(Ind))
                        .MoveVertexAt(Ind, Vtx)
                    Next
                End With
            Case "Polyline"
                With CType(PrcEnt, Polyline)
                    ' A lightweight polyline has one elevation, so the list is averaged: 10, 12
                    ' and 14 give 12.
                    .Elevation = SupGenDouble.Average(ElvLst)
                End With
            Case "Polyline3d"
                ' Cnt counts only vertices that are not erased, which keeps it aligned with
                ' GetData, since GetData skips erased vertices too.
                Dim Cnt As Integer = 0
                With CType(PrcEnt, Polyline3d)
                    For Each VtxOid As ObjectId In CType(PrcEnt, Polyline3d)
                        If Not VtxOid.IsErased Then
                            Dim Vtx As PolylineVertex3d = VtxOid.GetObject(OpenMode.ForWrite)
                            With Vtx
                                SupGenPoint3d.SetElevAbsolute(.Position, ElvLst(Cnt))
                            End With
                            Cnt += 1
                        End If
                    Next
                End With
            Case "Spline"
                With CType(PrcEnt, Spline)
                    ' As in SetData, elevations are applied only when the fit point count matches
                    ' the list length.
                    If .NumFitPoints = ElvLst.Count Then
                        For Ind = 0 To .NumFitPoints - 1
                            Dim Pnt As Point3d = .GetFitPointAt(Ind)
                            SupGenPoint3d.SetElevAbsolute(Pnt, ElvLst(Ind))
                            .SetFitPointAt(Ind, Pnt)
                        Next
                    End If
                End With
        End Select
    End Function

    ''' <summary>
    ''' <para>
    ''' 1. Supported object add new point at end : mline, polyline, polyline 2d, polyline 3d
    ''' 2. No closing point for arc
    ''' 3. No closing face for face
    ''' </para>  
    ''' </summary>
    Public Sub FigClose(ByVal FigOid As ObjectId, Optional ByVal BldCls As Boolean = False)
        ' Needs an open top transaction, and the figure is opened for write. A figure that is
        ' already closed is left as it is.
        Dim ActTrs As Transaction = ActDbs.TransactionManager.TopTransaction
        Dim FigEnt As Entity = ActTrs.GetObject(FigOid, OpenMode.ForWrite)
        If Not SupGenEntity.IsClosed(FigEnt) Then
            If BldCls Then
                Dim onSegLst As List(Of Vertex3d) = GetData(FigEnt)
                ' In build mode an extra closing point is computed from the current vertex points,
                ' and it is appended only when SupGenPoint3d.IsValid accepts it.
                Dim ClsPnt As Point3d = SupGenPolyline.PolyBldgClose(Vertex3dList.Points(onSegLst))
                If SupGenPoint3d.IsValid(ClsPnt) Then
                    Dim TypStr As String = FigEnt.GetType().Name
                    Select Case TypStr
                        Case "Mline"
                            With CType(FigEnt, Mline)
                                .AppendSegment(ClsPnt)
                                .IsClosed = True
                            End With
                        Case "Polyline"
                            With CType(FigEnt, Polyline)
                                ' The point goes after the last vertex with zero bulge and zero
                                ' widths before the figure is marked closed.
                                .AddVertexAt(.NumberOfVertices, SupGenPoint3d.To2D(ClsPnt), 0, 0, 0)
                                .Closed = True
                            End With
                        Case "Polyline2d"
                            With CType(FigEnt, Polyline2d)
                                Using New2d As New Vertex2d
                                    ' The new vertex copies its display properties from the
                                    ' figure, and it must be appended before it is registered with
                                    ' the transaction.
                                    New2d.SetPropertiesFrom(FigEnt)
                                    New2d.Position = ClsPnt
                                    .AppendVertex(New2d)
                                    ActTrs.AddNewlyCreatedDBObject(New2d, True)
                                End Using
                                .Closed = True
                            End With
                        Case "Polyline3d"
                            With CType(FigEnt, Polyline3d)
                                Using New3d As New PolylineVertex3d
                                    New3d.SetPropertiesFrom(FigEnt)
                                    New3d.Position = ClsPnt
                                    .AppendVertex(New3d)
                                    ActTrs.AddNewlyCreatedDBObject(New3d, True)
                                End Using
                                .Closed = True
                            End With
                    End Select
                End If
            Else
                Dim TypStr As String = FigEnt.GetType().Name
                Select Case TypStr
                    Case "Mline"
                        With CType(FigEnt, Mline)
                            .IsClosed = True
                        End With
                    Case "Polyline"
                        With CType(FigEnt, Polyline)
                            .Closed = True
                        End With
                    Case "Polyline2d"
                        With CType(FigEnt, Polyline2d)
                            .Closed = True
                        End With
                    Case "Polyline3d"
                        With CType(FigEnt, Polyline3d)
                            .Closed = True
                        End With
                    Case "Spline"
                        ' The spline is downgraded to read before the command runs. The command
                        ' line passes the object id, then the close option, and the empty text
                        ' acts as Enter to finish.
                        FigEnt.DowngradeOpen()
                        Using ResBuf As New ResultBuffer()
                            ResBuf.Add(New TypedValue(LispDataType.Text, "_SPLINEDIT"))
                            ResBuf.Add(New TypedValue(LispDataType.ObjectId, FigOid))
                            ResBuf.Add(New TypedValue(LispDataType.Text, "_C"))
                            ResBuf.Add(New TypedValue(LispDataType.Text, ""))
                            SupGenEditor.RunCommand(ResBuf)
                        End Using

                End Select
            End If
        End If
    End Sub

    ''' <summary>
    ''' Rotates the vertex list so NewOrg becomes first: A, B, C, D with origin C becomes C, D, A,
    ''' B. The match is an exact Point3d comparison, and each bulge moves with its vertex so arcs
    ''' stay on the same spans. Nothing changes when NewOrg is not a vertex or is already first.
    ''' </summary>
    Public Sub FigOrigin(ByVal FigOid As ObjectId, ByVal NewOrg As Point3d)
        Dim PrcEnt As Entity = FigOid.GetObject(OpenMode.ForWrite)
        Dim VtxLst As List(Of Vertex3d) = GetData(PrcEnt)
        If Vertex3dList.Points(VtxLst).Contains(NewOrg) Then
            If Not Vertex3dList.Points(VtxLst)(0).Equals(NewOrg) Then
                Dim Index As Integer = Vertex3dList.Points(VtxLst).IndexOf(NewOrg)
                Dim VtxBuf As New List(Of Vertex3d)
                For I = Index To VtxLst.Count - 1
                    VtxBuf.Add(VtxLst(I))
                Next
                For I = 0 To Index - 1
                    VtxBuf.Add(VtxLst(I))
                Next

                ' Rotating a two-vertex figure simply reverses it, so the single bulge moves to
                ' the new first vertex through Inverted, and the new end gets 0.
                If Vertex3dList.Points(VtxLst).Count = 2 Then
                    VtxBuf(0).Bulge = SupGenDouble.Inverted(VtxLst(0).Bulge)
                    VtxBuf(1).Bulge = 0
                End If
                SetData(PrcEnt, VtxBuf)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reverses the vertex order. The two GetData calls build separate Vertex3d objects, so VtxTmp
    ''' can be overwritten while VtxLst is read. Fields other than point and bulge stay with their
    ''' original index.
    ''' </summary>
    Public Sub FigReverse(ByVal FigOid As ObjectId)
        Dim PrcEnt As Entity = FigOid.GetObject(OpenMode.ForWrite)
        Dim VtxLst As List(Of Vertex3d) = GetData(PrcEnt)
        Dim VtxTmp As List(Of Vertex3d) = GetData(PrcEnt)
        For Ind = 0 To VtxLst.Count - 1
            VtxTmp(Ind).Point = VtxLst(VtxLst.Count - Ind - 1).Point
            If Ind < VtxLst.Count - 1 Then
                ' New vertex i starts the span that old vertex n-2-i started. With four vertices,
                ' new 0 takes old 3's point and old 2's bulge, and new 2 takes old 1's point and
                ' old 0's bulge.
                VtxTmp(Ind).Bulge = SupGenDouble.Inverted(VtxLst(VtxLst.Count - Ind - 2).Bulge)
            Else
                ' The last new vertex carries the closing span, so it takes the old last bulge,
                ' passed through Inverted.
                VtxTmp(Ind).Bulge = SupGenDouble.Inverted(VtxLst(VtxLst.Count - 1).Bulge)
            End If

        Next
        SetData(PrcEnt, VtxTmp)
    End Sub

    ''' <summary>
    ''' Replaces everything between the two given vertices with one straight span; the points may be
    ''' given in either order.
    ''' </summary>
    Public Sub FigStraighten(ByVal FigOid As ObjectId, ByVal BegPnt As Point3d, ByVal EndPnt As Point3d)
        Dim PrcEnt As Entity = FigOid.GetObject(OpenMode.ForWrite)
        Dim VtxLst As List(Of Vertex3d) = GetData(PrcEnt)
        Dim IdxBeg As Integer = Vertex3dList.IndexOf(VtxLst, BegPnt)
        Dim IdxEnd As Integer = Vertex3dList.IndexOf(VtxLst, EndPnt)
        If IdxBeg > IdxEnd Then
            SupGenShared.SwapWith(BegPnt, EndPnt)
            SupGenShared.SwapWith(IdxBeg, IdxEnd)
        End If
        ' Removal runs downward so the lower indices stay valid. With indices 2 and 5, positions 4
        ' and then 3 are removed, and vertex 2 then starts a straight span to the old vertex 5.
        For I As Integer = IdxEnd - 1 To IdxBeg + 1 Step -1
            VtxLst.RemoveAt(I)
        Next
        VtxLst(IdxBeg).Bulge = 0
        SetData(PrcEnt, VtxLst)
    End Sub

    ''' <summary>
    ''' Finds the closest (MinMax -1) or farthest (MinMax 1) pair of sampled points on the figure
    ''' whose joining line meets no other part of the sample chain, according to PntIntersects.
    ''' Returns Nothing when no pair qualifies or MinMax is any other value.
    ''' </summary>
    Public Function FigGapMinMax(ByVal FigOid As ObjectId, ByVal MinMax As Integer) As SupGenPoint3d.Point3dPair
        FigGapMinMax = Nothing
        Dim BulFlg As Boolean = False
        If FigOid.ObjectClass.Name = "AcDbPolyline" Then
            BulFlg = CType(FigOid.GetObject(OpenMode.ForRead), Polyline).HasBulges
        Else
            Dim PrcEnt As Entity = FigOid.GetObject(OpenMode.ForWrite)
            Dim VtxLst As List(Of Vertex3d) = GetData(PrcEnt)
            BulFlg = Vertex3dList.HasBulges(VtxLst)
        End If
        Dim Stp As Double = 0.25
        Dim PrmLst As New List(Of Double)
        With CType(FigOid.GetObject(OpenMode.ForRead), Curve)
            ' Each whole parameter is sampled. For a curved figure searched for the maximum, arc
            ' spans are also sampled every 0.25 units of length: a span from distance 10 to 11
            ' adds about 10.25, 10.5 and 10.75.
            For Prm As Double = .StartParam To .EndParam - 1
                PrmLst.Add(Prm)
                If BulFlg AndAlso MinMax > 0 Then
                    Dim DisStr As Double = .GetDistanceAtParameter(Prm + 0.0001)
                    Dim DisEnd As Double = .GetDistanceAtParameter(Prm + 0.9999)
                    For Ind As Double = DisStr + Stp To DisEnd - Stp Step Stp
                        PrmLst.Add(.GetParameterAtDistance(Ind))
                    Next
                End If
            Next
            ' For an open figure the end parameter is added so the last vertex is included; a
            ' closed figure's end parameter would repeat its start.
            If Not .Closed Then PrmLst.Add(.EndParam)
            PrmLst.Sort()
            Dim PntLst As New List(Of Point3d)
            For Each Prm As Double In PrmLst
                Dim Pnt As Point3d = .GetPointAtParameter(Prm)
                ' Each sample is snapped to the nearest point on the curve, and sorting first
                ' keeps the list in order along the curve.
                Pnt = .GetClosestPointTo(Pnt, False)
                PntLst.Add(Pnt)
            Next

            ' Starting from the opposite extreme lets the first qualifying pair always replace the
            ' initial value.
            Dim Dst As Double = IIf(MinMax = 1, Double.MinValue, Double.MaxValue)
            For IndStr As Integer = 0 To PntLst.Count - 1
                Dim Pnt1 As Point3d = PntLst(IndStr)
                For IndEnd As Integer = IndStr To PntLst.Count - 1
                    ' Neighbouring samples are skipped, since the line between them runs along the
                    ' figure itself.
                    If Math.Abs(IndStr - IndEnd) > 1 Then
                        Dim Pnt2 As Point3d = PntLst(IndEnd)
                        Dim LstPnt As List(Of Point3d) = SupGenPoint3d.PntIntersects(PntLst, Pnt1, Pnt2, Nothing)
                        If LstPnt.Count = 0 Then
                            Dim Drv As Double = SupExtMath.Distance(Pnt1, Pnt2, False)
                            If MinMax = -1 Then
                                If Drv < Dst Then
                                    FigGapMinMax = New SupGenPoint3d.Point3dPair(Pnt1, Pnt2)
                                    Dst = Drv
                                End If
                            ElseIf MinMax = 1 Then
                                If Drv > Dst Then
                                    FigGapMinMax = New SupGenPoint3d.Point3dPair(Pnt1, Pnt2)
                                    Dst = Drv
                                End If
                            End If
                        End If
                    End If
                Next
            Next
        End With
    End Function

    ''' <summary>
    ''' Returns the end points of the shortest (MinMax -1) or longest (MinMax 1) straight span
    ''' between consecutive vertices; the closing span is not included. When any bulge is present,
    ''' the result stays Nothing.
    ''' </summary>
    Public Function FigSegMinMax(ByVal FigOid As ObjectId, ByVal MinMax As Integer) As SupGenPoint3d.Point3dPair
        FigSegMinMax = Nothing
        Dim PrcEnt As Entity = FigOid.GetObject(OpenMode.ForWrite)
        Dim VtxLst As List(Of Vertex3d) = GetData(PrcEnt)
        If Not Vertex3dList.HasBulges(VtxLst) Then
            Dim Dst As Double = IIf(MinMax = 1, Double.MinValue, Double.MaxValue)
            For Ind As Integer = 0 To VtxLst.Count - 2
                Dim Pnt1 As Point3d = VtxLst(Ind + 0).Point
                Dim Pnt2 As Point3d = VtxLst(Ind + 1).Point
                Dim D As Double = SupExtMath.Distance(Pnt1, Pnt2, False)
                If MinMax = -1 Then
                    If D < Dst Then
                        FigSegMinMax = New SupGenPoint3d.Point3dPair(Pnt1, Pnt2)
                        Dst = D
                    End If
                ElseIf MinMax = 1 Then
                    If D > Dst Then
                        FigSegMinMax = New SupGenPoint3d.Point3dPair(Pnt1, Pnt2)
                        Dst = D
                    End If
                End If
            Next
        End If
    End Function

#End Region

End Module
