Imports System.Runtime.CompilerServices
Imports Teigha.Geometry
Imports Teigha.DatabaseServices

Namespace SupExt
  ''' <summary>Curve helpers of the plug-in (SupGenCurve points here).</summary>
  Public Module SupExtCurve
    ''' <summary>Pieces each arc-like span is cut into where a curve is taken as points.</summary>
    Private Const SmpCnt As Integer = 64

    ''' <summary>True for the curves whose spans run vertex to vertex (parameter 0, 1, 2 ...).</summary>
    Private Function ByVertex(ByVal CurCrv As Curve) As Boolean
      Return TypeOf CurCrv Is Polyline OrElse TypeOf CurCrv Is Polyline2d OrElse TypeOf CurCrv Is Polyline3d OrElse TypeOf CurCrv Is Line
    End Function

    ''' <summary>Points along the curve: its vertices, each span cut into PerSpn pieces (1 gives the vertices only).</summary>
    Private Function Sample(ByVal CurCrv As Curve, ByVal PerSpn As Integer) As List(Of Point3d)
      Dim PntLst As New List(Of Point3d)
      Dim BegPrm As Double = CurCrv.StartParam, EndPrm As Double = CurCrv.EndParam
      Dim SpnLst As New List(Of Double) From {BegPrm}
      If ByVertex(CurCrv) Then
        For Prm As Double = Math.Floor(BegPrm) + 1 To EndPrm - 0.000000001
          SpnLst.Add(Prm)
        Next
      Else
        PerSpn = Math.Max(PerSpn, SmpCnt)
      End If
      SpnLst.Add(EndPrm)
      For Ind As Integer = 0 To SpnLst.Count - 2
        For Stp As Integer = 0 To PerSpn - 1
          PntLst.Add(CurCrv.GetPointAtParameter(SpnLst(Ind) + (SpnLst(Ind + 1) - SpnLst(Ind)) * Stp / PerSpn))
        Next
      Next
      PntLst.Add(CurCrv.GetPointAtParameter(EndPrm))
      Return PntLst
    End Function

    ''' <summary>The curve's vertices in order (points along it for an arc-like curve); a closed curve's first point is not repeated.</summary>
    <Extension()> Public Function Points(ByVal CurCrv As Curve) As List(Of Point3d)
      Dim PntLst As List(Of Point3d) = Sample(CurCrv, 1)
      If PntLst.Count > 1 AndAlso PntLst(0).IsEqualTo(PntLst(PntLst.Count - 1)) Then PntLst.RemoveAt(PntLst.Count - 1)
      Return PntLst
    End Function

    ''' <summary>The plan area enclosed by a closed curve; 0 for an open curve or an object that is no curve.</summary>
    <Extension()> Public Function Area2D(ByVal CurObj As DBObject) As Double
      Dim CurCrv As Curve = TryCast(CurObj, Curve)
      If CurCrv Is Nothing Then Return 0.0
      Dim PntLst As List(Of Point3d) = Sample(CurCrv, SmpCnt)
      If Not CurCrv.Closed AndAlso Not PntLst(0).IsEqualTo(PntLst(PntLst.Count - 1)) Then Return 0.0
      Return Math.Abs(SupExtPoint3d.Area(PntLst))
    End Function

    ''' <summary>The plan area of the box (beside the curve's Area2D, so a bare Area2D stays one name).</summary>
    <Extension()> Public Function Area2D(ByVal CurExt As Extents3d) As Double
      Return SupExtExtents3d.Width(CurExt) * SupExtExtents3d.Height(CurExt)
    End Function

    ''' <summary>The length of the curve in plan: its length where it is flat, else the plan length along its points.</summary>
    <Extension()> Public Function Length2D(ByVal CurCrv As Curve) As Double
      Dim PntLst As List(Of Point3d) = Sample(CurCrv, SmpCnt)
      If SupExtPoint3d.IsFlat(PntLst) Then Return Length3D(CurCrv)
      Return SupExtPoint3d.Length(PntLst, False)
    End Function

    ''' <summary>The length of the curve along its slope.</summary>
    <Extension()> Public Function Length3D(ByVal CurCrv As Curve) As Double
      Return CurCrv.GetDistanceAtParameter(CurCrv.EndParam) - CurCrv.GetDistanceAtParameter(CurCrv.StartParam)
    End Function

    ''' <summary>A copy of the curve pressed flat onto elevation 0 (not in a database).</summary>
    <Extension()> Public Function Flattened(ByVal CurCrv As Curve) As Curve
      ' A lightweight polyline lies in its own plane, so taking it down to elevation 0 flattens it
      ' (it takes no squashing transform).
      If TypeOf CurCrv Is Polyline AndAlso CType(CurCrv, Polyline).Normal.Equals(Vector3d.ZAxis) Then
        Dim FlaPln As Polyline = CType(CurCrv.Clone, Polyline)
        FlaPln.Elevation = 0
        Return FlaPln
      End If
      Return CType(CurCrv.GetTransformedCopy(Matrix3d.Scaling(New Scale3d(1, 1, 0), Point3d.Origin)), Curve)
    End Function

    ''' <summary>The middle of each span of the figure, in vertex order (at the arc's middle for a bulged span).</summary>
    Public Function MidPoints(ByVal CurEnt As Entity) As List(Of Point3d)
      Dim MidLst As New List(Of Point3d)
      Dim CurCrv As Curve = TryCast(CurEnt, Curve)
      If CurCrv Is Nothing Then Return MidLst
      If ByVertex(CurCrv) Then
        For Prm As Double = Math.Floor(CurCrv.StartParam) To CurCrv.EndParam - 0.000000001
          MidLst.Add(CurCrv.GetPointAtParameter(Prm + 0.5))
        Next
      Else
        MidLst.Add(CurCrv.GetPointAtParameter((CurCrv.StartParam + CurCrv.EndParam) / 2))
      End If
      Return MidLst
    End Function

    ''' <summary>The point at the fraction Frc of the curve's length, along its slope or (Use2D) by its plan length.</summary>
    Public Function PointAtPerc(ByVal CurCrv As Curve, ByVal Frc As Double, ByVal Use2D As Boolean) As Point3d
      If Not Use2D OrElse SupExtPoint3d.IsFlat(Sample(CurCrv, SmpCnt)) Then Return CurCrv.GetPointAtDist(Length3D(CurCrv) * Frc)
      Dim PntLst As List(Of Point3d) = Sample(CurCrv, SmpCnt)
      Dim Rem2D As Double = SupExtPoint3d.Length(PntLst, False) * Frc
      For Ind As Integer = 1 To PntLst.Count - 1
        Dim SegLen As Double = SupExtMath.Distance(PntLst(Ind - 1), PntLst(Ind), False)
        If Rem2D <= SegLen AndAlso SegLen > 0 Then Return SupExtPoint3d.PartWayTo(PntLst(Ind - 1), PntLst(Ind), Rem2D / SegLen)
        Rem2D -= SegLen
      Next
      Return PntLst(PntLst.Count - 1)
    End Function

    ''' <summary>
    ''' Draws the figure offset HorDis square to its right ("N", Normal flow) or left ("R", Reversed),
    ''' raised by VerDis, as a 3D polyline beside it in its block and the top transaction; its id comes back.
    ''' </summary>
    Public Function Offsets(ByVal CurCrv As Curve, ByVal FloDir As String, ByVal HorDis As Double, ByVal VerDis As Double) As List(Of ObjectId)
      Dim PntLst As List(Of Point3d) = Sample(CurCrv, 1)
      Dim IsClo As Boolean = PntLst.Count > 2 AndAlso PntLst(0).IsEqualTo(PntLst(PntLst.Count - 1))
      If IsClo Then PntLst.RemoveAt(PntLst.Count - 1)
      ' A right-hand offset is a negative left one: each side's line moves along its left normal (-DY, DX).
      Dim Sid As Double = If(FloDir.ToUpper.StartsWith("R"), 1.0, -1.0) * HorDis
      Dim Cnt As Integer = PntLst.Count
      Dim OfsLst As New List(Of Point3d)
      For Ind As Integer = 0 To Cnt - 1
        Dim HasPrv As Boolean = Ind > 0 OrElse IsClo, HasNxt As Boolean = Ind < Cnt - 1 OrElse IsClo
        Dim CurPnt As Point3d = PntLst(Ind)
        Dim PrvPnt As Point3d = PntLst((Ind + Cnt - 1) Mod Cnt), NxtPnt As Point3d = PntLst((Ind + 1) Mod Cnt)
        Dim NewPnt As Point3d
        If HasPrv AndAlso HasNxt Then
          Dim P1 As Point3d = OffsetBy(PrvPnt, PrvPnt, CurPnt, Sid), P2 As Point3d = OffsetBy(CurPnt, PrvPnt, CurPnt, Sid)
          Dim P3 As Point3d = OffsetBy(CurPnt, CurPnt, NxtPnt, Sid), P4 As Point3d = OffsetBy(NxtPnt, CurPnt, NxtPnt, Sid)
          If SupExtMath.PntIntDirDir(P1, P2, P3, P4, NewPnt) = 0 Then NewPnt = P2
        ElseIf HasNxt Then
          NewPnt = OffsetBy(CurPnt, CurPnt, NxtPnt, Sid)
        Else
          NewPnt = OffsetBy(CurPnt, PrvPnt, CurPnt, Sid)
        End If
        OfsLst.Add(New Point3d(NewPnt.X, NewPnt.Y, CurPnt.Z + VerDis))
      Next
      Dim RtnLst As New List(Of ObjectId)
      If OfsLst.Count < 2 Then Return RtnLst
      Dim CurTrn As Transaction = CurCrv.Database.TransactionManager.TopTransaction
      Dim CurBlk As BlockTableRecord = CType(CurTrn.GetObject(CurCrv.BlockId, OpenMode.ForWrite), BlockTableRecord)
      Dim NewPly As New Polyline3d
      NewPly.SetPropertiesFrom(CurCrv)
      RtnLst.Add(CurBlk.AppendEntity(NewPly))
      CurTrn.AddNewlyCreatedDBObject(NewPly, True)
      For Each Pnt As Point3d In OfsLst
        Dim NewVtx As New PolylineVertex3d(Pnt)
        NewPly.AppendVertex(NewVtx)
        CurTrn.AddNewlyCreatedDBObject(NewVtx, True)
      Next
      If IsClo Then NewPly.SetClosed(True)
      Return RtnLst
    End Function

    ''' <summary>The point moved Dis along the left normal of the side BegPnt-EndPnt (in plan).</summary>
    Private Function OffsetBy(ByVal CurPnt As Point3d, ByVal BegPnt As Point3d, ByVal EndPnt As Point3d, ByVal Dis As Double) As Point3d
      Dim Len As Double = SupExtMath.Distance(BegPnt, EndPnt)
      If Len = 0 Then Return CurPnt
      Return New Point3d(CurPnt.X - (EndPnt.Y - BegPnt.Y) / Len * Dis, CurPnt.Y + (EndPnt.X - BegPnt.X) / Len * Dis, CurPnt.Z)
    End Function

    ''' <summary>The curve's parameter nearest the picked point (its whole part is the span's index on a polyline).</summary>
    Public Function Segment(ByVal CurCrv As Curve, ByVal PckPnt As Point3d) As Double
      Return CurCrv.GetParameterAtPoint(CurCrv.GetClosestPointTo(PckPnt, False))
    End Function
    ''' <summary>The pair of points, one on each curve, where the two curves come closest (Item1 on CurCr1).</summary>
    Public Function ClosestPoints(ByVal CurCr1 As Curve, ByVal CurCr2 As Curve) As SupExtPoint3d.Point3dPair
      Dim BstPar As SupExtPoint3d.Point3dPair
      Dim BstDis As Double = Double.MaxValue
      For Each SmpPnt As Point3d In Sample(CurCr1, SmpCnt)
        Dim Pnt1 As Point3d = SmpPnt, Pnt2 As Point3d = CurCr2.GetClosestPointTo(SmpPnt, False)
        ' A few turns back and forth settle each point onto the other curve's nearest place.
        For Trn As Integer = 1 To 8
          Pnt1 = CurCr1.GetClosestPointTo(Pnt2, False)
          Pnt2 = CurCr2.GetClosestPointTo(Pnt1, False)
        Next
        If Pnt1.DistanceTo(Pnt2) < BstDis Then
          BstDis = Pnt1.DistanceTo(Pnt2)
          BstPar = New SupExtPoint3d.Point3dPair(Pnt1, Pnt2)
        End If
      Next
      Return BstPar
    End Function
  End Module

  ''' <summary>Line helpers of the plug-in (SupGenLine points here).</summary>
  Public Module SupExtLine
    ''' <summary>The middle of the line.</summary>
    Public Function MidPoint(ByVal CurLin As Line) As Point3d
      Return SupExtPoint3d.HalfWayTo(CurLin.StartPoint, CurLin.EndPoint)
    End Function

    ''' <summary>The point of the line (extended) square to ChkPnt in plan, with Z on the line's grade.</summary>
    Public Function SnapPoint(ByVal CurLin As Line, ByVal ChkPnt As Point3d) As Point3d
      Dim BegPnt As Point3d = CurLin.StartPoint, EndPnt As Point3d = CurLin.EndPoint
      Dim DX As Double = EndPnt.X - BegPnt.X, DY As Double = EndPnt.Y - BegPnt.Y
      Dim LenSqr As Double = DX * DX + DY * DY
      If LenSqr = 0.0 Then Return BegPnt
      Dim Prm As Double = ((ChkPnt.X - BegPnt.X) * DX + (ChkPnt.Y - BegPnt.Y) * DY) / LenSqr
      Return SupExtPoint3d.PartWayTo(BegPnt, EndPnt, Prm)
    End Function
  End Module

  ''' <summary>Light polyline helpers of the plug-in (SupGenPolyline points here).</summary>
  Public Module SupExtPolyline
    ''' <summary>
    ''' The point that closes a building outline square: on the line of its last side, where the side
    ''' from it to the first point stands square to the first side. Nothing (not IsValid) when there are
    ''' fewer than 3 points or the last side runs square to the first.
    ''' </summary>
    Public Function PolyBldgClose(ByVal PntLst As List(Of Point3d)) As Point3d
      If PntLst.Count < 3 Then Return Nothing
      Dim FstPnt As Point3d = PntLst(0), SecPnt As Point3d = PntLst(1)
      Dim PrvPnt As Point3d = PntLst(PntLst.Count - 2), LstPnt As Point3d = PntLst(PntLst.Count - 1)
      ' The last side's line, LstPnt + t * (LstPnt - PrvPnt), meets the line through the first point
      ' square to the first side where its offset along the first side's direction is nil.
      Dim DirX As Double = SecPnt.X - FstPnt.X, DirY As Double = SecPnt.Y - FstPnt.Y
      Dim LstX As Double = LstPnt.X - PrvPnt.X, LstY As Double = LstPnt.Y - PrvPnt.Y
      Dim Den As Double = LstX * DirX + LstY * DirY
      If Math.Abs(Den) < 0.000000000001 Then Return Nothing
      Dim Prm As Double = -((LstPnt.X - FstPnt.X) * DirX + (LstPnt.Y - FstPnt.Y) * DirY) / Den
      Return New Point3d(LstPnt.X + Prm * LstX, LstPnt.Y + Prm * LstY, LstPnt.Z)
    End Function

    ''' <summary>
    ''' A closed polyline round the ring of points with a shadow: the sides facing down and to the right
    ''' are drawn Wid wide, the others thin; corners square.
    ''' </summary>
    Public Function PolyShadowSqr(ByVal PntLst As List(Of Point3d), ByVal Wid As Double) As Polyline
      Return PolyShadowRnd(PntLst, Wid, 0.0)
    End Function

    ''' <summary>
    ''' A closed polyline round the ring of points with a shadow (the sides facing down and to the
    ''' right drawn Wid wide), each corner rounded by an arc of radius FilRad (none for 0).
    ''' </summary>
    Public Function PolyShadowRnd(ByVal PntLst As List(Of Point3d), ByVal Wid As Double, ByVal FilRad As Double) As Polyline
      Dim RngLst As New List(Of Point3d)(PntLst)
      If RngLst.Count > 1 AndAlso RngLst(0).IsEqualTo(RngLst(RngLst.Count - 1)) Then RngLst.RemoveAt(RngLst.Count - 1)
      If SupExtPoint3d.Clockwise(RngLst) Then RngLst.Reverse()
      Dim NewPly As New Polyline
      Dim Cnt As Integer = RngLst.Count
      For Ind As Integer = 0 To Cnt - 1
        Dim PrvPnt As Point3d = RngLst((Ind + Cnt - 1) Mod Cnt), CurPnt As Point3d = RngLst(Ind), NxtPnt As Point3d = RngLst((Ind + 1) Mod Cnt)
        ' The side leaving this corner is a shadow side when its outward normal (DY, -DX) points right or down.
        Dim SidWid As Double = If((NxtPnt.Y - CurPnt.Y) + (NxtPnt.X - CurPnt.X) > 0, Wid, 0.0)
        Dim Rad As Double = Math.Min(FilRad, Math.Min(SupExtMath.Distance(PrvPnt, CurPnt), SupExtMath.Distance(CurPnt, NxtPnt)) / 2)
        If Rad > 0 Then
          ' The corner's turn sets the fillet arc's bulge: tan(turn / 4), positive for a left turn.
          Dim Trn As Double = SupExtMath.AngleMath(CurPnt, NxtPnt) - SupExtMath.AngleMath(PrvPnt, CurPnt)
          If Trn > Math.PI Then Trn -= 2 * Math.PI
          If Trn < -Math.PI Then Trn += 2 * Math.PI
          Dim Cut As Double = Rad * Math.Tan(Math.Abs(Trn) / 2)
          Cut = Math.Min(Cut, Math.Min(SupExtMath.Distance(PrvPnt, CurPnt), SupExtMath.Distance(CurPnt, NxtPnt)) / 2)
          Dim InPnt As Point3d = SupExtPoint3d.PartWayTo(CurPnt, PrvPnt, Cut / SupExtMath.Distance(PrvPnt, CurPnt))
          Dim OutPnt As Point3d = SupExtPoint3d.PartWayTo(CurPnt, NxtPnt, Cut / SupExtMath.Distance(CurPnt, NxtPnt))
          Dim PrvWid As Double = If((CurPnt.Y - PrvPnt.Y) + (CurPnt.X - PrvPnt.X) > 0, Wid, 0.0)
          NewPly.AddVertexAt(NewPly.NumberOfVertices, InPnt.To2D, Math.Tan(Trn / 4), PrvWid, SidWid)
          NewPly.AddVertexAt(NewPly.NumberOfVertices, OutPnt.To2D, 0, SidWid, SidWid)
        Else
          NewPly.AddVertexAt(NewPly.NumberOfVertices, CurPnt.To2D, 0, SidWid, SidWid)
        End If
      Next
      If Cnt > 0 Then NewPly.Elevation = RngLst(0).Z
      NewPly.SetClosed(True)
      Return NewPly
    End Function
  End Module
End Namespace
