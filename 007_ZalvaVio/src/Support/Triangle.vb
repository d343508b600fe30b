Imports Teigha.Geometry

''' <summary>
''' A triangle of a surface by its three corners (A, B, C) and a number of the caller's (Index). Plan
''' measures (Encloses, Area2D, Clockwise) take X and Y only; ElevationAt, Slope and Volume use the
''' plane through the corners.
''' </summary>
Public Class Triangle
  Public PointA As Point3d
  Public PointB As Point3d
  Public PointC As Point3d
  Public Index As Int32

  Public Sub New(ByVal PntA As Point3d, ByVal PntB As Point3d, ByVal PntC As Point3d, ByVal TriInd As Int32)
    PointA = PntA : PointB = PntB : PointC = PntC : Index = TriInd
  End Sub

  ''' <summary>Corner 0, 1 or 2 (A, B, C); any other index gives the centroid.</summary>
  Default Public ReadOnly Property Item(ByVal PntInd As Int32) As Point3d
    Get
      Select Case PntInd
        Case 0 : Return PointA
        Case 1 : Return PointB
        Case 2 : Return PointC
        Case Else : Return New Point3d((PointA.X + PointB.X + PointC.X) / 3, (PointA.Y + PointB.Y + PointC.Y) / 3, (PointA.Z + PointB.Z + PointC.Z) / 3)
      End Select
    End Get
  End Property

  ''' <summary>The corners A, B, C.</summary>
  Public ReadOnly Property Points As List(Of Point3d)
    Get
      Return New List(Of Point3d) From {PointA, PointB, PointC}
    End Get
  End Property

  ''' <summary>The edges AB, BC, CA.</summary>
  Public ReadOnly Property Segments As List(Of Segment)
    Get
      Return New List(Of Segment) From {New Segment(PointA, PointB), New Segment(PointB, PointC), New Segment(PointC, PointA)}
    End Get
  End Property

  Public ReadOnly Property SideAB As Double
    Get
      Return PointA.DistanceTo(PointB)
    End Get
  End Property

  Public ReadOnly Property SideBC As Double
    Get
      Return PointB.DistanceTo(PointC)
    End Get
  End Property

  Public ReadOnly Property SideCA As Double
    Get
      Return PointC.DistanceTo(PointA)
    End Get
  End Property

  ''' <summary>Twice the signed plan area: positive when A, B, C run counter-clockwise.</summary>
  Private Function Cross2D() As Double
    Return (PointB.X - PointA.X) * (PointC.Y - PointA.Y) - (PointC.X - PointA.X) * (PointB.Y - PointA.Y)
  End Function

  ''' <summary>The normal of the plane through the corners (length twice the sloped area).</summary>
  Private Function Normal() As Vector3d
    Return PointA.GetVectorTo(PointB).CrossProduct(PointA.GetVectorTo(PointC))
  End Function

  Public ReadOnly Property Area2D As Double
    Get
      Return Math.Abs(Cross2D()) / 2
    End Get
  End Property

  Public ReadOnly Property Area3D As Double
    Get
      Return Normal.Length / 2
    End Get
  End Property

  ''' <summary>True when A, B, C run clockwise in plan.</summary>
  Public ReadOnly Property Clockwise As Boolean
    Get
      Return Cross2D() < 0
    End Get
  End Property

  ''' <summary>The steepest rise over run of the triangle's plane (0 for a flat one); a vertical one gives infinity.</summary>
  Public ReadOnly Property Slope As Double
    Get
      Dim NrmVec As Vector3d = Normal()
      Return Math.Sqrt(NrmVec.X * NrmVec.X + NrmVec.Y * NrmVec.Y) / Math.Abs(NrmVec.Z)
    End Get
  End Property

  ''' <summary>Turns the corners' order (B and C change places).</summary>
  Public Sub Reverse()
    Dim TmpPnt As Point3d = PointB : PointB = PointC : PointC = TmpPnt
  End Sub

  ''' <summary>True when the point lies inside the triangle or on its edges, in plan.</summary>
  Public Function Encloses(ByVal ChkPnt As Point3d) As Boolean
    Dim Sd1 As Double = (PointB.X - PointA.X) * (ChkPnt.Y - PointA.Y) - (ChkPnt.X - PointA.X) * (PointB.Y - PointA.Y)
    Dim Sd2 As Double = (PointC.X - PointB.X) * (ChkPnt.Y - PointB.Y) - (ChkPnt.X - PointB.X) * (PointC.Y - PointB.Y)
    Dim Sd3 As Double = (PointA.X - PointC.X) * (ChkPnt.Y - PointC.Y) - (ChkPnt.X - PointC.X) * (PointA.Y - PointC.Y)
    Return (Sd1 >= 0 AndAlso Sd2 >= 0 AndAlso Sd3 >= 0) OrElse (Sd1 <= 0 AndAlso Sd2 <= 0 AndAlso Sd3 <= 0)
  End Function

  ''' <summary>The Z of the triangle's plane above the point's X and Y.</summary>
  Public Function ElevationAt(ByVal ChkPnt As Point3d) As Double
    Dim NrmVec As Vector3d = Normal()
    Return PointA.Z - (NrmVec.X * (ChkPnt.X - PointA.X) + NrmVec.Y * (ChkPnt.Y - PointA.Y)) / NrmVec.Z
  End Function

  ''' <summary>The volume between this triangle and the other above the same plan (this one's plan area): positive where the other lies higher.</summary>
  Public Function Volume(ByVal CmpTri As Triangle) As Double
    Return Area2D * ((CmpTri.PointA.Z + CmpTri.PointB.Z + CmpTri.PointC.Z) - (PointA.Z + PointB.Z + PointC.Z)) / 3
  End Function

  ''' <summary>
  ''' The contour lines across the triangle at every whole multiple of the interval between its lowest
  ''' and highest corner: where each level crosses two of its edges. An edge counts from its lower end
  ''' up to (not at) its upper one, so a level through a corner is drawn once; a flat triangle gives none.
  ''' </summary>
  Public Function Contours(ByVal ConInt As Double) As List(Of Segment)
    Dim SegLst As New List(Of Segment)
    Dim MinZ As Double = Math.Min(PointA.Z, Math.Min(PointB.Z, PointC.Z)), MaxZ As Double = Math.Max(PointA.Z, Math.Max(PointB.Z, PointC.Z))
    For LvlIdx As Long = CLng(Math.Ceiling(MinZ / ConInt)) To CLng(Math.Floor(MaxZ / ConInt))
      Dim LvlZ As Double = LvlIdx * ConInt
      Dim CrsLst As New List(Of Point3d)
      For Each Edg As Segment In Segments
        Dim LowPnt As Point3d = If(Edg.BegPnt.Z <= Edg.EndPnt.Z, Edg.BegPnt, Edg.EndPnt), UppPnt As Point3d = If(Edg.BegPnt.Z <= Edg.EndPnt.Z, Edg.EndPnt, Edg.BegPnt)
        If LvlZ < LowPnt.Z OrElse LvlZ >= UppPnt.Z Then Continue For
        CrsLst.Add(LowPnt + LowPnt.GetVectorTo(UppPnt) * ((LvlZ - LowPnt.Z) / (UppPnt.Z - LowPnt.Z)))
      Next
      If CrsLst.Count = 2 AndAlso Not CrsLst(0).IsEqualTo(CrsLst(1)) Then SegLst.Add(New Segment(CrsLst(0), CrsLst(1)))
    Next
    Return SegLst
  End Function
End Class

''' <summary>Surfaces of triangles (only the members that the plug-in calls).</summary>
Public Module Triangulation
  ''' <summary>Cut and fill between two surfaces: areas (plan: cut, fill, neither, total; sloped: first and second) and volumes.</summary>
  Public Structure VolResults
    Dim CutAre As Double
    Dim FilAre As Double
    Dim NonAre As Double
    Dim TotAre As Double
    Dim FltAre As Double
    Dim PriAre As Double
    Dim SecAre As Double
    Dim CutVol As Double
    Dim FilVol As Double
    Dim ValRes As Boolean
  End Structure

  ''' <summary>
  ''' The Delaunay triangles of the points in plan (each point keeps its elevation), every one
  ''' clockwise; PrgDup first drops points that repeat one already given in plan. Empty for fewer
  ''' than three points or points all in one line.
  ''' </summary>
  Public Function Triangulate(ByVal PntLst As List(Of Point3d), ByVal PrgDup As Boolean) As List(Of Triangle)
    Dim Pts As New List(Of Point3d)(PntLst)
    If PrgDup Then Pts = Pts.GroupBy(Function(P) New Point2d(P.X, P.Y)).Select(Function(G) G.First).ToList
    Dim TriLst As New List(Of Triangle)
    Dim PntCnt As Integer = Pts.Count
    If PntCnt < 3 Then Return TriLst
    ' A triangle far round all the points starts the mesh; its corners go last and their triangles are dropped at the end.
    Dim MinX As Double = Pts.Min(Function(P) P.X), MaxX As Double = Pts.Max(Function(P) P.X)
    Dim MinY As Double = Pts.Min(Function(P) P.Y), MaxY As Double = Pts.Max(Function(P) P.Y)
    Dim Siz As Double = Math.Max(Math.Max(MaxX - MinX, MaxY - MinY), 1)
    Dim MidX As Double = (MinX + MaxX) / 2, MidY As Double = (MinY + MaxY) / 2
    Dim AllPts As New List(Of Point3d)(Pts)
    AllPts.Add(New Point3d(MidX - 20 * Siz, MidY - Siz * 10, 0))
    AllPts.Add(New Point3d(MidX, MidY + 20 * Siz, 0))
    AllPts.Add(New Point3d(MidX + 20 * Siz, MidY - Siz * 10, 0))
    Dim Tris As New List(Of Integer()) From {New Integer() {PntCnt, PntCnt + 1, PntCnt + 2}}
    For PntIdx As Integer = 0 To PntCnt - 1
      Dim NewPnt As Point3d = AllPts(PntIdx)
      ' The triangles whose circumcircle holds the point make a hole; its outline joins the point.
      Dim BadTri As List(Of Integer()) = Tris.Where(Function(T) InCircle(AllPts(T(0)), AllPts(T(1)), AllPts(T(2)), NewPnt)).ToList
      Dim EdgLst As New List(Of Integer())
      For Each Tri As Integer() In BadTri
        For EdgIdx As Integer = 0 To 2
          EdgLst.Add(New Integer() {Tri(EdgIdx), Tri((EdgIdx + 1) Mod 3)})
        Next
      Next
      Dim OutEdg = EdgLst.Where(Function(E) EdgLst.Where(Function(F) (F(0) = E(0) AndAlso F(1) = E(1)) OrElse (F(0) = E(1) AndAlso F(1) = E(0))).Count() = 1).ToList
      Tris.RemoveAll(Function(T) BadTri.Contains(T))
      For Each Edg As Integer() In OutEdg
        Tris.Add(New Integer() {Edg(0), Edg(1), PntIdx})
      Next
    Next
    For Each Tri As Integer() In Tris
      If Tri.Any(Function(I) I >= PntCnt) Then Continue For
      Dim PntA As Point3d = Pts(Tri(0)), PntB As Point3d = Pts(Tri(1)), PntC As Point3d = Pts(Tri(2))
      Dim Crs As Double = (PntB.X - PntA.X) * (PntC.Y - PntA.Y) - (PntB.Y - PntA.Y) * (PntC.X - PntA.X)
      If Math.Abs(Crs) < 0.000000001 Then Continue For
      ' A positive cross product is counter-clockwise: B and C swap.
      If Crs > 0 Then
        TriLst.Add(New Triangle(PntA, PntC, PntB, TriLst.Count))
      Else
        TriLst.Add(New Triangle(PntA, PntB, PntC, TriLst.Count))
      End If
    Next
    Return TriLst
  End Function

  ''' <summary>True when ChkPnt lies inside the circle through A, B and C (in plan).</summary>
  Private Function InCircle(ByVal PntA As Point3d, ByVal PntB As Point3d, ByVal PntC As Point3d, ByVal ChkPnt As Point3d) As Boolean
    Dim Ax As Double = PntA.X - ChkPnt.X, Ay As Double = PntA.Y - ChkPnt.Y
    Dim Bx As Double = PntB.X - ChkPnt.X, By As Double = PntB.Y - ChkPnt.Y
    Dim Cx As Double = PntC.X - ChkPnt.X, Cy As Double = PntC.Y - ChkPnt.Y
    Dim Det As Double = (Ax * Ax + Ay * Ay) * (Bx * Cy - Cx * By) - (Bx * Bx + By * By) * (Ax * Cy - Cx * Ay) + (Cx * Cx + Cy * Cy) * (Ax * By - Bx * Ay)
    Dim Ori As Double = (PntB.X - PntA.X) * (PntC.Y - PntA.Y) - (PntB.Y - PntA.Y) * (PntC.X - PntA.X)
    ' The determinant's sign follows the triangle's turn.
    Return If(Ori > 0, Det > 0, Det < 0)
  End Function
End Module
