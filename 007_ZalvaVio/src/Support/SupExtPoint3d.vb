Imports System.Runtime.CompilerServices
Imports Teigha.Geometry
Imports Teigha.DatabaseServices

' In namespace SupExt (imported project-wide) so that names shared with the modules in ZalvaVio
' (To2D of SupGenCircularArc ...) leave those bare calls to them instead of making them ambiguous.
Namespace SupExt
  ''' <summary>Point helpers of the plug-in (SupGenPoint3d points here).</summary>
  Public Module SupExtPoint3d
    ''' <summary>Two points, such as the ends of a gap or the closest points of two curves.</summary>
    Public Structure Point3dPair
      Public Item1 As Point3d
      Public Item2 As Point3d
      Public Sub New(ByVal Pnt1 As Point3d, ByVal Pnt2 As Point3d)
        Item1 = Pnt1 : Item2 = Pnt2
      End Sub
    End Structure

    ''' <summary>
    ''' How a centroid is taken: Standard is the mean of the points, AlwaysInside the centre of the
    ''' enclosed area moved into the ring where that centre falls outside it (an L or U shape).
    ''' </summary>
    Public Enum CentroidMethod
      Standard = 0
      AlwaysInside = 1
    End Enum

    ''' <summary>The point scaled about a base point by its own factor on each axis.</summary>
    Public Function ScaleBy(ByVal CurPnt As Point3d, ByVal BasPnt As Point3d, ByVal SclFac As Scale3d) As Point3d
      Return New Point3d(BasPnt.X + (CurPnt.X - BasPnt.X) * SclFac.X,
                         BasPnt.Y + (CurPnt.Y - BasPnt.Y) * SclFac.Y,
                         BasPnt.Z + (CurPnt.Z - BasPnt.Z) * SclFac.Z)
    End Function

    ''' <summary>The point without its Z.</summary>
    <Extension()> Public Function To2D(ByVal CurPnt As Point3d) As Point2d
      Return New Point2d(CurPnt.X, CurPnt.Y)
    End Function

    ''' <summary>The points without their Z.</summary>
    <Extension()> Public Function To2D(ByVal PntLst As List(Of Point3d)) As List(Of Point2d)
      Return PntLst.Select(Function(Pnt) New Point2d(Pnt.X, Pnt.Y)).ToList
    End Function

    ''' <summary>The signed plan area of the closed ring (shoelace): positive counter-clockwise.</summary>
    <Extension()> Public Function Area(ByVal PntLst As List(Of Point3d)) As Double
      Dim Sum As Double = 0.0
      For Ind As Integer = 0 To PntLst.Count - 1
        Dim Pn1 As Point3d = PntLst(Ind), Pn2 As Point3d = PntLst((Ind + 1) Mod PntLst.Count)
        Sum += Pn1.X * Pn2.Y - Pn2.X * Pn1.Y
      Next
      Return Sum / 2
    End Function

    ''' <summary>True when the ring winds clockwise in plan.</summary>
    <Extension()> Public Function Clockwise(ByVal PntLst As List(Of Point3d)) As Boolean
      Return Area(PntLst) < 0.0
    End Function

    ''' <summary>The length along the points, in plan or (Use3D) in space; open (the last point is not joined to the first).</summary>
    Public Function Length(ByVal PntLst As List(Of Point3d), ByVal Use3D As Boolean) As Double
      Dim Sum As Double = 0.0
      For Ind As Integer = 1 To PntLst.Count - 1
        Sum += SupExtMath.Distance(PntLst(Ind - 1), PntLst(Ind), Use3D)
      Next
      Return Sum
    End Function

    ''' <summary>A point from an array of 2 or 3 numbers.</summary>
    Public Function Array2Point(ByVal XyzArr() As Double) As Point3d
      Return New Point3d(XyzArr(0), XyzArr(1), If(XyzArr.Length > 2, XyzArr(2), 0.0))
    End Function

    ''' <summary>The point as an array X, Y, Z.</summary>
    Public Function Point2Array(ByVal CurPnt As Point3d) As Double()
      Return New Double() {CurPnt.X, CurPnt.Y, CurPnt.Z}
    End Function

    ''' <summary>The centre of the points: their mean (Standard), or a centre that lies inside the ring (AlwaysInside).</summary>
    <Extension()> Public Function Centroid(ByVal PntLst As List(Of Point3d), ByVal CenMet As CentroidMethod) As Point3d
      If PntLst.Count = 0 Then Return Point3d.Origin
      Dim AvgZ As Double = PntLst.Average(Function(Pnt) Pnt.Z)
      Dim CenPnt As New Point3d(PntLst.Average(Function(Pnt) Pnt.X), PntLst.Average(Function(Pnt) Pnt.Y), AvgZ)
      If CenMet = CentroidMethod.AlwaysInside AndAlso PntLst.Count > 2 Then
        Dim Are As Double = Area(PntLst)
        If Are <> 0.0 Then
          Dim CX As Double = 0.0, CY As Double = 0.0
          For Ind As Integer = 0 To PntLst.Count - 1
            Dim Pn1 As Point3d = PntLst(Ind), Pn2 As Point3d = PntLst((Ind + 1) Mod PntLst.Count)
            Dim Crs As Double = Pn1.X * Pn2.Y - Pn2.X * Pn1.Y
            CX += (Pn1.X + Pn2.X) * Crs : CY += (Pn1.Y + Pn2.Y) * Crs
          Next
          CenPnt = New Point3d(CX / (6 * Are), CY / (6 * Are), AvgZ)
        End If
        If Not Encloses(PntLst, CenPnt) Then
          ' The widest run inside the ring along the level line through the centre holds the new centre.
          Dim XLst As New List(Of Double)
          For Ind As Integer = 0 To PntLst.Count - 1
            Dim Pn1 As Point3d = PntLst(Ind), Pn2 As Point3d = PntLst((Ind + 1) Mod PntLst.Count)
            If (Pn1.Y <= CenPnt.Y) <> (Pn2.Y <= CenPnt.Y) Then XLst.Add(Pn1.X + (CenPnt.Y - Pn1.Y) / (Pn2.Y - Pn1.Y) * (Pn2.X - Pn1.X))
          Next
          XLst.Sort()
          Dim BstWid As Double = -1.0
          For Ind As Integer = 0 To XLst.Count - 2 Step 2
            If XLst(Ind + 1) - XLst(Ind) > BstWid Then
              BstWid = XLst(Ind + 1) - XLst(Ind)
              CenPnt = New Point3d((XLst(Ind) + XLst(Ind + 1)) / 2, CenPnt.Y, AvgZ)
            End If
          Next
        End If
      End If
      Return CenPnt
    End Function

    ''' <summary>Adds the point to the list only when the list does not hold it yet.</summary>
    Public Sub CheckAdd(ByVal PntLst As List(Of Point3d), ByVal CurPnt As Point3d)
      If Not PntLst.Any(Function(Pnt) Pnt.IsEqualTo(CurPnt)) Then PntLst.Add(CurPnt)
    End Sub

    ''' <summary>The distance between two points, in plan or (Use3D) in space.</summary>
    <Extension()> Public Function DistanceTo(ByVal BegPnt As Point3d, ByVal EndPnt As Point3d, ByVal Use3D As Boolean) As Double
      Return SupExtMath.Distance(BegPnt, EndPnt, Use3D)
    End Function

    ''' <summary>The plan distance from BegPnt along the line to where its grade reaches the elevation Elv.</summary>
    Public Function DistOnLine(ByVal BegPnt As Point3d, ByVal EndPnt As Point3d, ByVal Elv As Double) As Double
      Dim Dis As Double = SupExtMath.Distance(BegPnt, EndPnt, False)
      If EndPnt.Z = BegPnt.Z Then Return 0.0
      Return Dis * (Elv - BegPnt.Z) / (EndPnt.Z - BegPnt.Z)
    End Function

    ''' <summary>The point moved Dis toward +X.</summary>
    Public Function East(ByVal CurPnt As Point3d, ByVal Dis As Double) As Point3d
      Return New Point3d(CurPnt.X + Dis, CurPnt.Y, CurPnt.Z)
    End Function

    ''' <summary>The point moved Dis toward -X.</summary>
    Public Function West(ByVal CurPnt As Point3d, ByVal Dis As Double) As Point3d
      Return New Point3d(CurPnt.X - Dis, CurPnt.Y, CurPnt.Z)
    End Function

    ''' <summary>The point moved Dis toward +Y.</summary>
    Public Function North(ByVal CurPnt As Point3d, ByVal Dis As Double) As Point3d
      Return New Point3d(CurPnt.X, CurPnt.Y + Dis, CurPnt.Z)
    End Function

    ''' <summary>The point moved Dis toward -Y.</summary>
    Public Function South(ByVal CurPnt As Point3d, ByVal Dis As Double) As Point3d
      Return New Point3d(CurPnt.X, CurPnt.Y - Dis, CurPnt.Z)
    End Function

    ''' <summary>The points' elevations (Z), in order.</summary>
    Public Function Elevations(ByVal PntLst As List(Of Point3d)) As List(Of Double)
      Return PntLst.Select(Function(Pnt) Pnt.Z).ToList
    End Function

    ''' <summary>True when the point lies inside the ring in plan (on its edge too with CntEdg).</summary>
    Public Function Encloses(ByVal BndLst As List(Of Point3d), ByVal ChkPnt As Point3d, Optional ByVal CntEdg As Boolean = False) As Boolean
      If BndLst.Count = 0 Then Return False
      Return PntInPolyX(P3D2XYZ(ChkPnt), P3D2XYZ(BndLst), CntEdg)
    End Function

    ''' <summary>True when the point lies in the box (beside the ring's Encloses, so a bare Encloses stays one name), in plan or (Use3D) in space.</summary>
    <Extension()> Public Function Encloses(ByVal CurExt As Extents3d, ByVal CurPnt As Point3d, ByVal Use3D As Boolean) As Boolean
      Dim Mn As Point3d = CurExt.MinPoint, Mx As Point3d = CurExt.MaxPoint
      If CurPnt.X < Mn.X OrElse CurPnt.X > Mx.X OrElse CurPnt.Y < Mn.Y OrElse CurPnt.Y > Mx.Y Then Return False
      Return Not Use3D OrElse (CurPnt.Z >= Mn.Z AndAlso CurPnt.Z <= Mx.Z)
    End Function

    ''' <summary>True when the second box lies wholly in the first, in plan or (Use3D) in space.</summary>
    <Extension()> Public Function Encloses(ByVal CurExt As Extents3d, ByVal InnExt As Extents3d, ByVal Use3D As Boolean) As Boolean
      Return Encloses(CurExt, InnExt.MinPoint, Use3D) AndAlso Encloses(CurExt, InnExt.MaxPoint, Use3D)
    End Function

    ''' <summary>The box around the points.</summary>
    Public Function Extents(ByVal PntLst As IEnumerable(Of Point3d)) As Extents3d
      Dim PntExt As New Extents3d(PntLst.First, PntLst.First)
      For Each Pnt As Point3d In PntLst
        PntExt.AddPoint(Pnt)
      Next
      Return PntExt
    End Function

    ''' <summary>Sets the elevation of every point of the list, in place.</summary>
    <Extension()> Public Sub Flatten(ByVal PntLst As List(Of Point3d), ByVal Elv As Double)
      For Ind As Integer = 0 To PntLst.Count - 1
        PntLst(Ind) = New Point3d(PntLst(Ind).X, PntLst(Ind).Y, Elv)
      Next
    End Sub

    ''' <summary>The point at the elevation Elv.</summary>
    <Extension()> Public Function Flattened(ByVal CurPnt As Point3d, ByVal Elv As Double) As Point3d
      Return New Point3d(CurPnt.X, CurPnt.Y, Elv)
    End Function

    ''' <summary>A copy of the points at the elevation Elv.</summary>
    <Extension()> Public Function Flattened(ByVal PntLst As List(Of Point3d), ByVal Elv As Double) As List(Of Point3d)
      Return PntLst.Select(Function(Pnt) New Point3d(Pnt.X, Pnt.Y, Elv)).ToList
    End Function

    ''' <summary>True when the points are the same within the global tolerance, in space (Use3D) or in plan.</summary>
    <Extension()> Public Function FuzzEquals(ByVal Pnt1 As Point3d, ByVal Pnt2 As Point3d, ByVal Use3D As Boolean) As Boolean
      Return SupExtMath.Distance(Pnt1, Pnt2, Use3D) <= Tolerance.Global.EqualPoint
    End Function

    ''' <summary>The point halfway between two points.</summary>
    <Extension()> Public Function HalfWayTo(ByVal Pnt1 As Point3d, ByVal Pnt2 As Point3d) As Point3d
      Return PartWayTo(Pnt1, Pnt2, 0.5)
    End Function

    ''' <summary>The point at the fraction Frc of the way from Pnt1 to Pnt2 (beyond Pnt2 for Frc above 1).</summary>
    Public Function PartWayTo(ByVal Pnt1 As Point3d, ByVal Pnt2 As Point3d, ByVal Frc As Double) As Point3d
      Return New Point3d(Pnt1.X + (Pnt2.X - Pnt1.X) * Frc, Pnt1.Y + (Pnt2.Y - Pnt1.Y) * Frc, Pnt1.Z + (Pnt2.Z - Pnt1.Z) * Frc)
    End Function

    ''' <summary>True when all points have one elevation, compared at Dec decimals (a negative Dec compares exactly).</summary>
    Public Function IsFlat(ByVal PntLst As List(Of Point3d), Optional ByVal Dec As Integer = -1) As Boolean
      If PntLst.Count < 2 Then Return True
      Dim Elv As Double = PntLst(0).Z
      If Dec < 0 Then Return PntLst.All(Function(Pnt) Pnt.Z = Elv)
      Return PntLst.All(Function(Pnt) Math.Round(Pnt.Z, Dec) = Math.Round(Elv, Dec))
    End Function

    ''' <summary>False for a point that was never set (Nothing, the origin's default) or holds NaN.</summary>
    Public Function IsValid(ByVal ChkPnt As Point3d) As Boolean
      If Double.IsNaN(ChkPnt.X) OrElse Double.IsNaN(ChkPnt.Y) OrElse Double.IsNaN(ChkPnt.Z) Then Return False
      Return Not ChkPnt.Equals(CType(Nothing, Point3d))
    End Function

    ''' <summary>The points where the segment Pnt1-Pnt2 crosses the open path of PntLst in plan, touching at Pnt1 or Pnt2 left out.</summary>
    Public Function PntIntersects(ByVal PntLst As List(Of Point3d), ByVal Pnt1 As Point3d, ByVal Pnt2 As Point3d, ByVal IntTol As Tolerance) As List(Of Point3d)
      Dim Tol As Tolerance = If(IntTol, Tolerance.Global)
      Dim RtnLst As New List(Of Point3d)
      For Ind As Integer = 1 To PntLst.Count - 1
        Dim IntPnt As New PointXYZ
        Dim IntCod As Integer = PntIntDirDirX(P3D2XYZ(Pnt1), P3D2XYZ(Pnt2), P3D2XYZ(PntLst(Ind - 1)), P3D2XYZ(PntLst(Ind)), IntPnt)
        If IntCod = 1 OrElse IntCod = 3 OrElse IntCod = 4 Then
          Dim NewPnt As New Point3d(IntPnt.X, IntPnt.Y, 0.0)
          If Not NewPnt.Flattened(0).IsEqualTo(Pnt1.Flattened(0), Tol) AndAlso Not NewPnt.Flattened(0).IsEqualTo(Pnt2.Flattened(0), Tol) Then CheckAdd(RtnLst, NewPnt)
        End If
      Next
      Return RtnLst
    End Function

    ''' <summary>Orders points by X, then by Y (for List.Sort).</summary>
    Public Function Point3dByXY(ByVal Pnt1 As Point3d, ByVal Pnt2 As Point3d) As Integer
      Dim Cmp As Integer = Pnt1.X.CompareTo(Pnt2.X)
      If Cmp = 0 Then Cmp = Pnt1.Y.CompareTo(Pnt2.Y)
      Return Cmp
    End Function

    ''' <summary>The point at the fraction Frc along Pnt1-Pnt2, moved Dis square to its left (in plan).</summary>
    Public Function PointLeft(ByVal Pnt1 As Point3d, ByVal Pnt2 As Point3d, ByVal Dis As Double, ByVal Frc As Double) As Point3d
      Return SupExtMath.PntPolar(PartWayTo(Pnt1, Pnt2, Frc), SupExtMath.Azimuth(Pnt1, Pnt2) - 90.0, Dis, Double.MinValue)
    End Function

    ''' <summary>The point at the fraction Frc along Pnt1-Pnt2, moved Dis square to its right (in plan).</summary>
    Public Function PointRight(ByVal Pnt1 As Point3d, ByVal Pnt2 As Point3d, ByVal Dis As Double, ByVal Frc As Double) As Point3d
      Return SupExtMath.PntPolar(PartWayTo(Pnt1, Pnt2, Frc), SupExtMath.Azimuth(Pnt1, Pnt2) + 90.0, Dis, Double.MinValue)
    End Function

    ''' <summary>The point Dis from BasPnt at the azimuth Azi (degrees clockwise from +Y), same Z.</summary>
    Public Function PointPolar(ByVal BasPnt As Point3d, ByVal Azi As Double, ByVal Dis As Double) As Point3d
      Return SupExtMath.PntPolar(BasPnt, Azi, Dis, Double.MinValue)
    End Function


    ''' <summary>The point with its coordinates rounded to Dec decimals.</summary>
    <Extension()> Public Function Rounded(ByVal CurPnt As Point3d, ByVal Dec As Integer) As Point3d
      Return New Point3d(Math.Round(CurPnt.X, Dec), Math.Round(CurPnt.Y, Dec), Math.Round(CurPnt.Z, Dec))
    End Function

    ''' <summary>Sets the point's elevation, in place.</summary>
    <Extension()> Public Sub SetElevAbsolute(ByRef CurPnt As Point3d, ByVal Elv As Double)
      CurPnt = New Point3d(CurPnt.X, CurPnt.Y, Elv)
    End Sub

    ''' <summary>Sets the point's elevation, in place, on the straight grade from Pnt1 to Pnt2 (by plan distance).</summary>
    <Extension()> Public Sub SetElevOnGrade(ByRef CurPnt As Point3d, ByVal Pnt1 As Point3d, ByVal Pnt2 As Point3d)
      Dim TotDis As Double = SupExtMath.Distance(Pnt1, Pnt2, False)
      If TotDis = 0.0 Then CurPnt = New Point3d(CurPnt.X, CurPnt.Y, Pnt1.Z) : Return
      CurPnt = New Point3d(CurPnt.X, CurPnt.Y, Pnt1.Z + (Pnt2.Z - Pnt1.Z) * SupExtMath.Distance(Pnt1, CurPnt, False) / TotDis)
    End Sub

    ''' <summary>Sorts the points, in place, by their plan distance from BasPnt, nearest first.</summary>
    <Extension()> Public Sub SortByDist(ByVal PntLst As List(Of Point3d), ByVal BasPnt As Point3d)
      Dim Srt As List(Of Point3d) = PntLst.OrderBy(Function(Pnt) SupExtMath.Distance(BasPnt, Pnt, False)).ToList
      PntLst.Clear() : PntLst.AddRange(Srt)
    End Sub

    ''' <summary>A copy of the points in reverse order.</summary>
    <Extension()> Public Function Reversed(ByVal PntLst As List(Of Point3d)) As List(Of Point3d)
      Dim RevLst As New List(Of Point3d)(PntLst)
      RevLst.Reverse()
      Return RevLst
    End Function

    ''' <summary>A new closed light polyline through the points, at the first point's elevation (not in a database).</summary>
    Public Function ToPolyline(ByVal PntLst As List(Of Point3d)) As Entity
      Dim NewPly As New Polyline
      For Ind As Integer = 0 To PntLst.Count - 1
        NewPly.AddVertexAt(Ind, PntLst(Ind).To2D, 0, 0, 0)
      Next
      If PntLst.Count > 0 Then NewPly.Elevation = PntLst(0).Z
      NewPly.SetClosed(True)
      Return NewPly
    End Function

    ''' <summary>The point as "X,Y,Z", each number formatted with Fmt.</summary>
    Public Function ToStringXYZ(ByVal CurPnt As Point3d, ByVal Fmt As String) As String
      Return CurPnt.X.ToString(Fmt) & "," & CurPnt.Y.ToString(Fmt) & "," & CurPnt.Z.ToString(Fmt)
    End Function

    ''' <summary>
    ''' Thins the points in place: an inner point goes when it lies closer than MinDis to the last kept
    ''' point, or when the path turns by less than DefAng degrees there and the kept span stays within MaxDis.
    ''' </summary>
    Public Sub Weed(ByVal PntLst As List(Of Point3d), ByVal DefAng As Double, ByVal MinDis As Double, ByVal MaxDis As Double)
      If PntLst.Count < 3 Then Return
      Dim KepLst As New List(Of Point3d) From {PntLst(0)}
      For Ind As Integer = 1 To PntLst.Count - 2
        Dim LstPnt As Point3d = KepLst(KepLst.Count - 1)
        Dim CurPnt As Point3d = PntLst(Ind), NxtPnt As Point3d = PntLst(Ind + 1)
        Dim Dis As Double = SupExtMath.Distance(LstPnt, CurPnt, False)
        Dim Trn As Double = Math.Abs(SupExtMath.Azimuth(LstPnt, CurPnt) - SupExtMath.Azimuth(CurPnt, NxtPnt))
        If Trn > 180.0 Then Trn = 360.0 - Trn
        Dim Drop As Boolean = Dis < MinDis OrElse (Trn < DefAng AndAlso SupExtMath.Distance(LstPnt, NxtPnt, False) <= MaxDis)
        If Not Drop Then KepLst.Add(CurPnt)
      Next
      KepLst.Add(PntLst(PntLst.Count - 1))
      PntLst.Clear() : PntLst.AddRange(KepLst)
    End Sub

    ''' <summary>-1 left of Pnt1-Pnt2 (Y up), 1 right of it, 0 on it, 2 on its line beyond either end.</summary>
    Public Function WhichSide(ByVal ChkPnt As Point3d, ByVal Pnt1 As Point3d, ByVal Pnt2 As Point3d) As Integer
      Return PntWhichSideX(P3D2XYZ(ChkPnt), P3D2XYZ(Pnt1), P3D2XYZ(Pnt2))
    End Function

    ''' <summary>The plan azimuth from this point to another, degrees clockwise from +Y.</summary>
    <Extension()> Public Function Azimuth(ByVal Pnt1 As Point3d, ByVal Pnt2 As Point3d) As Double
      Return SupExtMath.Azimuth(Pnt1, Pnt2)
    End Function

    ''' <summary>The point Dis from this one at the azimuth Azi (degrees clockwise from +Y), at elevation Elv (Double.MinValue keeps Z).</summary>
    <Extension()> Public Function PntPolar(ByVal BasPnt As Point3d, ByVal Azi As Double, ByVal Dis As Double, ByVal Elv As Double) As Point3d
      Return SupExtMath.PntPolar(BasPnt, Azi, Dis, Elv)
    End Function
    ''' <summary>Removes repeated points from the list, in place, compared in plan (Use2D: a surface's points, SurCmdUtils) or in space (a solid's corners, SolCmdUtils).</summary>
    Public Sub PurgeDups(ByVal PntLst As List(Of Point3d), ByVal Use2D As Boolean)
      Dim Ind As Integer = 0
      While Ind < PntLst.Count
        Dim CurPnt As Point3d = PntLst(Ind)
        If PntLst.Take(Ind).Any(Function(Pnt) FuzzEquals(Pnt, CurPnt, Not Use2D)) Then PntLst.RemoveAt(Ind) Else Ind += 1
      End While
    End Sub

    ''' <summary>Removes each point that repeats the point before it, in place.</summary>
    Public Sub PurgeSequential(ByVal PntLst As List(Of Point3d))
      For Ind As Integer = PntLst.Count - 1 To 1 Step -1
        If PntLst(Ind).IsEqualTo(PntLst(Ind - 1)) Then PntLst.RemoveAt(Ind)
      Next
    End Sub

    ''' <summary>
    ''' The outline of the points without a closing repeat: a last point within Tol of the first is
    ''' dropped; RptFst then ends the outline on its first point again.
    ''' </summary>
    Public Function Closed(ByVal PntLst As List(Of Point3d), ByVal RptFst As Boolean, ByVal Tol As Double) As List(Of Point3d)
      Dim RetLst As New List(Of Point3d)(PntLst)
      If RetLst.Count > 1 AndAlso RetLst(0).DistanceTo(RetLst(RetLst.Count - 1)) <= Tol Then RetLst.RemoveAt(RetLst.Count - 1)
      If RptFst AndAlso RetLst.Count > 0 Then RetLst.Add(RetLst(0))
      Return RetLst
    End Function

    ''' <summary>True for four corners (a closing repeat aside) whose four sides each run along X or along Y: a box square to the axes.</summary>
    Public Function OrthoBox(ByVal PntLst As List(Of Point3d)) As Boolean
      Dim Crn As List(Of Point3d) = Closed(PntLst, False, 0.00000001)
      If Crn.Count <> 4 Then Return False
      For Ind As Integer = 0 To 3
        Dim Pnt1 As Point3d = Crn(Ind), Pnt2 As Point3d = Crn((Ind + 1) Mod 4)
        Dim OnX As Boolean = Math.Abs(Pnt1.Y - Pnt2.Y) <= 0.00000001, OnY As Boolean = Math.Abs(Pnt1.X - Pnt2.X) <= 0.00000001
        If OnX = OnY Then Return False
      Next
      Return True
    End Function
  End Module

  ''' <summary>2D point helpers of the plug-in (SupGenPoint2d points here).</summary>
  Public Module SupExtPoint2d
    ''' <summary>The point at elevation 0.</summary>
    <Extension()> Public Function To3D(ByVal CurPnt As Point2d) As Point3d
      Return New Point3d(CurPnt.X, CurPnt.Y, 0.0)
    End Function

    ''' <summary>The points at elevation 0.</summary>
    <Extension()> Public Function To3D(ByVal PntLst As List(Of Point2d)) As List(Of Point3d)
      Return PntLst.Select(Function(Pnt) New Point3d(Pnt.X, Pnt.Y, 0.0)).ToList
    End Function

    ''' <summary>The points as the host's collection.</summary>
    Public Function ToCollection(ByVal PntLst As List(Of Point2d)) As Point2dCollection
      Return New Point2dCollection(PntLst.ToArray)
    End Function

    ''' <summary>The point with its coordinates rounded to Dec decimals.</summary>
    <Extension()> Public Function Rounded(ByVal CurPnt As Point2d, ByVal Dec As Integer) As Point2d
      Return New Point2d(Math.Round(CurPnt.X, Dec), Math.Round(CurPnt.Y, Dec))
    End Function
  End Module

  ''' <summary>Helpers between point lists and the host's point collections (SupGenPntCollection points here).</summary>
  Public Module SupExtPntCollection
    ''' <summary>The points as the host's collection.</summary>
    <Extension()> Public Function ToCollection(ByVal PntLst As List(Of Point3d)) As Point3dCollection
      Return New Point3dCollection(PntLst.ToArray)
    End Function

    ''' <summary>The collection's points as a list.</summary>
    Public Function ToList(ByVal PntCol As Point2dCollection) As List(Of Point2d)
      Return PntCol.Cast(Of Point2d).ToList
    End Function

    ''' <summary>The first point of the list.</summary>
    Public Function First(ByVal PntLst As List(Of Point3d)) As Point3d
      Return PntLst(0)
    End Function

    ''' <summary>The last point of the list.</summary>
    Public Function Last(ByVal PntLst As List(Of Point3d)) As Point3d
      Return PntLst(PntLst.Count - 1)
    End Function
  End Module

  ''' <summary>Vector helpers of the plug-in (SupGenVector3d points here).</summary>
  Public Module SupExtVector3d
    ''' <summary>True when the vector points down (an extrusion normal of -Z: the object is mirrored in plan).</summary>
    Public Function IsInverted(ByVal CurVec As Vector3d) As Boolean
      Return CurVec.Z < 0.0
    End Function

    ''' <summary>True when the vector points along +Z (the extrusion normal of an object drawn in plan).</summary>
    Public Function IsNormal(ByVal CurVec As Vector3d) As Boolean
      If CurVec.Length = 0 Then Return False
      Dim UnitVec As Vector3d = CurVec.GetNormal
      Return Math.Abs(UnitVec.X) < 0.0000000001 AndAlso Math.Abs(UnitVec.Y) < 0.0000000001 AndAlso UnitVec.Z > 0
    End Function
  End Module
End Namespace
