' Stand-in for the CAD host's .NET API: the members that the plug-in's point read/write
' per entity (SupGenObjectId) and its conversions (Conversions) call: a hatch's plane and loops, the
' leaders, doglegs and vertices of a multileader, a leader's last vertex, scale and evaluation, the
' drawing's DIMSCALE, a 3D face from its corners, an MText's contents set in one call and a region's
' edges.
Imports Teigha.Runtime
Imports Teigha.Geometry

Namespace Teigha.DatabaseServices

  Partial Public Class Hatch
    Public Function GetPlane() As Plane
      Return New Plane(New Point3d(0, 0, Elevation), Normal)
    End Function
    Public Function LoopTypeAt(loopIndex As Integer) As HatchLoopTypes
      Return CType(_LoopTypes(loopIndex), HatchLoopTypes)
    End Function
    ''' <summary>The loop's boundary as bulge vertices: a polyline's own vertices, other curves by their ring of points.</summary>
    Public Function GetLoopAt(loopIndex As Integer) As HatchLoop
      Dim Lop As New HatchLoop
      Dim First As Integer = _LoopSizes.Take(loopIndex).Sum
      For i As Integer = First To First + _LoopSizes(loopIndex) - 1
        Dim Crv As Curve = CType(_Boundary(i).Slot.Obj, Curve)
        If TypeOf Crv Is Polyline Then
          Dim Pl As Polyline = CType(Crv, Polyline)
          For v As Integer = 0 To Pl.NumberOfVertices - 1
            Lop.Polyline.Add(New BulgeVertex(Pl.GetPoint2dAt(v), Pl.GetBulgeAt(v)))
          Next
        Else
          For Each p As Point3d In Region.Ring(Crv)
            Lop.Polyline.Add(New BulgeVertex(New Point2d(p.X, p.Y), 0))
          Next
        End If
      Next
      Return Lop
    End Function
  End Class

  Partial Public Class MLeader
    ''' <summary>The indexes of the leaders (here one leader per leader line).</summary>
    Public Function GetLeaderIndexes() As ArrayList
      Return New ArrayList(Enumerable.Range(0, _LineSizes.Count).ToArray)
    End Function
    Public Function GetVertex(leaderLineIndex As Integer, index As Integer) As Point3d
      If index < 0 OrElse index >= _LineSizes(leaderLineIndex) Then Throw New Teigha.Runtime.Exception(ErrorStatus.InvalidIndex)
      Return _Pts(_LineSizes.Take(leaderLineIndex).Sum + index)
    End Function
    Public Sub SetFirstVertex(leaderLineIndex As Integer, point As Point3d)
      _Pts(_LineSizes.Take(leaderLineIndex).Sum) = point
    End Sub
  End Class

  ''' <summary>A multileader's leaders: each its dogleg direction, its leader lines added empty and given vertices at either end.</summary>
  Partial Public Class MLeader
    Friend _Doglegs As New List(Of Vector3d)
    Public Property DoglegLength As Double = 0.36
    Public Property LandingGap As Double = 0.09
    ''' <summary>A new leader (its dogleg along +X); returns its index.</summary>
    Public Function AddLeader() As Integer
      _Doglegs.Add(Vector3d.XAxis)
      Return _Doglegs.Count - 1
    End Function
    ''' <summary>A new leader line, still without vertices, of the leader given; returns its index.</summary>
    Public Function AddLeaderLine(leaderIndex As Integer) As Integer
      If leaderIndex < 0 OrElse leaderIndex >= _Doglegs.Count Then Throw New Teigha.Runtime.Exception(ErrorStatus.InvalidIndex)
      _LineSizes.Add(0)
      Return _LineSizes.Count - 1
    End Function
    ''' <summary>Adds a vertex at the start (the arrow end) of the leader line.</summary>
    Public Sub AddFirstVertex(leaderLineIndex As Integer, point As Point3d)
      _Pts.Insert(_LineSizes.Take(leaderLineIndex).Sum, point) : _LineSizes(leaderLineIndex) += 1
    End Sub
    Public Sub SetDogleg(leaderIndex As Integer, vector As Vector3d)
      If vector.Length = 0 Then Throw New Teigha.Runtime.Exception(ErrorStatus.InvalidInput)
      _Doglegs(leaderIndex) = vector.GetNormal
    End Sub
    Public Function GetDogleg(leaderIndex As Integer) As Vector3d
      Return _Doglegs(leaderIndex)
    End Function
  End Class

  Partial Public Class MText
    Public Sub SetContents(text As String)
      Contents = If(text, "")
    End Sub
  End Class

  Partial Public Class Leader
    ''' <summary>The arrow size factor (the drawing's DIMSCALE when made).</summary>
    Public Property Dimscale As Double = 1
    Public ReadOnly Property LastVertex As Point3d
      Get
        If _Vertices.Count = 0 Then Throw New Teigha.Runtime.Exception(ErrorStatus.InvalidIndex)
        Return _Vertices(_Vertices.Count - 1)
      End Get
    End Property
    ''' <summary>Checks the leader against its annotation: it must be an MText of the same drawing.</summary>
    Public Sub EvaluateLeader()
      If Annotation.IsNull Then Return
      If TypeOf Annotation.Slot?.Obj IsNot MText OrElse Annotation.Database IsNot Database Then Throw New Teigha.Runtime.Exception(ErrorStatus.InvalidInput)
    End Sub
  End Class

  Partial Public Class Database
    Public Property Dimscale As Double = 1
  End Class

  Partial Public Class Face
    Friend _EdgeVisible As New List(Of Boolean) From {True, True, True, True}
    Public Sub New()
    End Sub
    Public Sub New(pt0 As Point3d, pt1 As Point3d, pt2 As Point3d, pt3 As Point3d, edge0visibility As Boolean, edge1visibility As Boolean, edge2visibility As Boolean, edge3visibility As Boolean)
      _Points = New List(Of Point3d) From {pt0, pt1, pt2, pt3}
      _EdgeVisible = New List(Of Boolean) From {edge0visibility, edge1visibility, edge2visibility, edge3visibility}
    End Sub
    Public Function IsEdgeVisibleAt(index As Short) As Boolean
      Return _EdgeVisible(index)
    End Function
  End Class

  Partial Public Class Region
    ''' <summary>The normal of the region's plane: its first loop's by Newell's rule, turned to have Z not below 0.</summary>
    Public ReadOnly Property Normal As Vector3d
      Get
        Dim n As New Vector3d(0, 0, 0)
        For Each r As List(Of Point3d) In Loops.Take(1)
          For i As Integer = 0 To r.Count - 1
            Dim p As Point3d = r(i), q As Point3d = r((i + 1) Mod r.Count)
            n += New Vector3d((p.Y - q.Y) * (p.Z + q.Z), (p.Z - q.Z) * (p.X + q.X), (p.X - q.X) * (p.Y + q.Y))
          Next
        Next
        Return If(n.Z < 0, -n, n).GetNormal
      End Get
    End Property
    ''' <summary>The region's edges as lines, loop by loop, each taking the region's layer and colour.</summary>
    Public Sub Explode(entitySet As DBObjectCollection)
      For Each r As List(Of Point3d) In Loops()
        For i As Integer = 0 To r.Count - 1
          Dim ln As New Line(r(i), r((i + 1) Mod r.Count))
          ln._Layer = _Layer : ln._Color = _Color
          entitySet.Add(ln)
        Next
      Next
    End Sub
  End Class

End Namespace
