Imports Teigha.Geometry

''' <summary>A figure's vertex: its point, the bulge of the segment that starts there, and its kind (0 control, 1 any other; -1 marks a break in a list of vertices).</summary>
Public Class Vertex3d
  Public Point As Point3d
  Public Bulge As Double
  Public Type As Integer

  Public Sub New(ByVal Pnt As Point3d, Optional ByVal Bul As Double = 0, Optional ByVal Typ As Integer = 1)
    Point = Pnt : Bulge = Bul : Type = Typ
  End Sub
End Class

Namespace SupExt
  ''' <summary>Helpers on lists of Vertex3d (a class of shared members, so that its names never meet other modules' in bare calls).</summary>
  Public NotInheritable Class Vertex3dList
    Private Sub New()
    End Sub

    ''' <summary>The vertices' points, in order.</summary>
    Public Shared Function Points(ByVal VtxLst As List(Of Vertex3d)) As List(Of Point3d)
      Return VtxLst.Select(Function(Vtx) Vtx.Point).ToList
    End Function

    ''' <summary>The vertices' elevations (Z), in order.</summary>
    Public Shared Function Elevations(ByVal VtxLst As List(Of Vertex3d)) As List(Of Double)
      Return VtxLst.Select(Function(Vtx) Vtx.Point.Z).ToList
    End Function

    ''' <summary>True when any vertex starts an arc segment.</summary>
    Public Shared Function HasBulges(ByVal VtxLst As List(Of Vertex3d)) As Boolean
      Return VtxLst.Any(Function(Vtx) Vtx.Bulge <> 0)
    End Function

    ''' <summary>The vertices' points as the host's collection.</summary>
    Public Shared Function ToCollection(ByVal VtxLst As List(Of Vertex3d)) As Point3dCollection
      Return New Point3dCollection(Points(VtxLst).ToArray)
    End Function

    ''' <summary>A copy of the list with copies of its vertices.</summary>
    Public Shared Function Clone(ByVal VtxLst As List(Of Vertex3d)) As List(Of Vertex3d)
      Return VtxLst.Select(Function(Vtx) New Vertex3d(Vtx.Point, Vtx.Bulge, Vtx.Type)).ToList
    End Function

    ''' <summary>True when an open figure ends where it starts (closed by a repeated vertex instead of its flag).</summary>
    Public Shared Function ClosesBad(ByVal VtxLst As List(Of Vertex3d)) As Boolean
      Return VtxLst.Count > 2 AndAlso VtxLst(0).Point.FuzzEquals(VtxLst(VtxLst.Count - 1).Point, False)
    End Function

    ''' <summary>True when two vertices in a row stand at one place (in plan).</summary>
    Public Shared Function HasDuplicates(ByVal VtxLst As List(Of Vertex3d)) As Boolean
      For Ind As Integer = 1 To VtxLst.Count - 1
        If VtxLst(Ind - 1).Point.FuzzEquals(VtxLst(Ind).Point, False) Then Return True
      Next
      Return False
    End Function

    ''' <summary>The included angle (radians) and radius of the arc span with bulge Blg over the chord Chd.</summary>
    Private Shared Sub ArcOf(ByVal Blg As Double, ByVal Chd As Double, ByRef IncAng As Double, ByRef Rad As Double)
      IncAng = 4 * Math.Atan(Math.Abs(Blg))
      Rad = Chd / (2 * Math.Sin(IncAng / 2))
    End Sub

    ''' <summary>The plan area the figure encloses as a closed ring, arc spans included.</summary>
    Public Shared Function Area(ByVal VtxLst As List(Of Vertex3d)) As Double
      Dim Sum As Double = SupExtPoint3d.Area(Points(VtxLst))
      For Ind As Integer = 0 To VtxLst.Count - 1
        If VtxLst(Ind).Bulge = 0 Then Continue For
        Dim Chd As Double = SupExtMath.Distance(VtxLst(Ind).Point, VtxLst((Ind + 1) Mod VtxLst.Count).Point)
        If Chd = 0 Then Continue For
        Dim IncAng, Rad As Double
        ArcOf(VtxLst(Ind).Bulge, Chd, IncAng, Rad)
        ' A positive bulge swings right of the span, outward on a counter-clockwise ring.
        Sum += Math.Sign(VtxLst(Ind).Bulge) * Rad * Rad / 2 * (IncAng - Math.Sin(IncAng))
      Next
      Return Math.Abs(Sum)
    End Function

    ''' <summary>The plan length along the figure's spans (a closed figure's closing span too), arcs along their curve.</summary>
    Public Shared Function Length(ByVal VtxLst As List(Of Vertex3d), Optional ByVal Closed As Boolean = False) As Double
      Dim Sum As Double = 0.0
      For Ind As Integer = 1 To If(Closed, VtxLst.Count, VtxLst.Count - 1)
        Dim Chd As Double = SupExtMath.Distance(VtxLst(Ind - 1).Point, VtxLst(Ind Mod VtxLst.Count).Point)
        If VtxLst(Ind - 1).Bulge = 0 OrElse Chd = 0 Then
          Sum += Chd
        Else
          Dim IncAng, Rad As Double
          ArcOf(VtxLst(Ind - 1).Bulge, Chd, IncAng, Rad)
          Sum += Rad * IncAng
        End If
      Next
      Return Sum
    End Function

    ''' <summary>Scales the vertices about BasPnt by SclFac, in place (bulges keep their shape).</summary>
    Public Shared Sub Scale(ByVal VtxLst As List(Of Vertex3d), ByVal BasPnt As Point3d, ByVal SclFac As Double)
      For Each Vtx As Vertex3d In VtxLst
        Vtx.Point = SupExtPoint3d.PartWayTo(BasPnt, Vtx.Point, SclFac)
      Next
    End Sub

    ''' <summary>
    ''' Turns each arc span into straight spans, in place: as few as keep every chord within MidOrd of
    ''' the arc (its middle ordinate); elevations run evenly along the arc. A closed figure's closing
    ''' span counts too (its points follow the last vertex).
    ''' </summary>
    Public Shared Sub RemoveArcs(ByVal VtxLst As List(Of Vertex3d), ByVal MidOrd As Double, Optional ByVal Closed As Boolean = False)
      Dim NewLst As New List(Of Vertex3d)
      For Ind As Integer = 0 To VtxLst.Count - 1
        Dim Vtx As Vertex3d = VtxLst(Ind)
        NewLst.Add(New Vertex3d(Vtx.Point, 0, Vtx.Type))
        If Vtx.Bulge = 0 OrElse (Ind = VtxLst.Count - 1 AndAlso Not Closed) Then Continue For
        Dim EndPnt As Point3d = VtxLst((Ind + 1) Mod VtxLst.Count).Point
        Dim Chd As Double = SupExtMath.Distance(Vtx.Point, EndPnt)
        If Chd = 0 Then Continue For
        Dim IncAng, Rad As Double
        ArcOf(Vtx.Bulge, Chd, IncAng, Rad)
        Dim PcsCnt As Integer = 1
        While PcsCnt < 10000 AndAlso Rad * (1 - Math.Cos(IncAng / (2 * PcsCnt))) > Math.Max(MidOrd, 0.000000001)
          PcsCnt += 1
        End While
        ' The arc's centre: off the chord's middle, left of the span for a positive (counter-clockwise) bulge.
        Dim MidPnt As Point3d = SupExtPoint3d.HalfWayTo(Vtx.Point, EndPnt)
        Dim CenOfs As Double = Rad * Math.Cos(IncAng / 2) * Math.Sign(Vtx.Bulge)
        Dim CenPnt As New Point3d(MidPnt.X - (EndPnt.Y - Vtx.Point.Y) / Chd * CenOfs, MidPnt.Y + (EndPnt.X - Vtx.Point.X) / Chd * CenOfs, 0)
        Dim BegAng As Double = Math.Atan2(Vtx.Point.Y - CenPnt.Y, Vtx.Point.X - CenPnt.X)
        Dim StpAng As Double = IncAng / PcsCnt * Math.Sign(Vtx.Bulge)
        For Pcs As Integer = 1 To PcsCnt - 1
          Dim Ang As Double = BegAng + StpAng * Pcs
          NewLst.Add(New Vertex3d(New Point3d(CenPnt.X + Rad * Math.Cos(Ang), CenPnt.Y + Rad * Math.Sin(Ang), Vtx.Point.Z + (EndPnt.Z - Vtx.Point.Z) * Pcs / PcsCnt)))
        Next
      Next
      VtxLst.Clear() : VtxLst.AddRange(NewLst)
    End Sub

    ''' <summary>The index of the first vertex at the point, or -1.</summary>
    Public Shared Function IndexOf(ByVal VtxLst As List(Of Vertex3d), ByVal Pnt As Point3d) As Integer
      Return VtxLst.FindIndex(Function(Vtx) Vtx.Point.IsEqualTo(Pnt))
    End Function
  End Class
End Namespace
