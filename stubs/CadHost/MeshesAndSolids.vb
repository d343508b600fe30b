' Stand-in for the CAD host (Teigha.*, Bricscad.*): the members that the plug-in's path, polyline,
' surface, solid and mesh work (PathCmdUtils, SurCmdUtils, MesCmdUtils, SolCmdUtils) calls. A jig
' takes its point from the command line like any other prompt; a mesh and the surface made from
' it keep their vertices and triangles.
Imports Teigha.DatabaseServices
Imports Teigha.Geometry

Namespace Teigha.DatabaseServices

  Partial Public Class DBObjectCollection
    Implements IDisposable
    ''' <summary>Lets the collection go (the objects in it stay as they are).</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
      Clear()
    End Sub
  End Class

  Partial Public Class Mline
    ''' <summary>The multiline style record.</summary>
    Public Property Style As ObjectId
  End Class

  Partial Public Class Database
    ''' <summary>The current multiline style (CMLSTYLE); Null while the drawing has none.</summary>
    Public Property CmlstyleID As ObjectId
  End Class

  Partial Public Class Polyline3d
    Public Sub New()
    End Sub
    ''' <summary>A 3D polyline through the points given; its vertex objects are made when it joins a drawing, its points are there at once.</summary>
    Public Sub New(polyType As Poly3dType, vertices As Point3dCollection, closed As Boolean)
      Me.PolyType = polyType
      _NewPoints = vertices.ToList
      _Closed = closed
    End Sub
    Friend Overrides Function Positions() As List(Of Point3d)
      Return If(_NewPoints IsNot Nothing, _NewPoints.ToList, MyBase.Positions)
    End Function
    Friend Overrides Sub OnAdded()
      MyBase.OnAdded()
      If _NewPoints Is Nothing Then Return
      For Each p As Point3d In _NewPoints
        AppendVertex(New PolylineVertex3d(p))
      Next
      _NewPoints = Nothing
    End Sub
  End Class

  Partial Public Class Spline
    ''' <summary>A spline through the fit points given, of the order given (degree + 1).</summary>
    Public Sub New(fitPoints As Point3dCollection, order As Integer, fitTolerance As Double)
      _FitPoints = fitPoints.ToList
      Degree = order - 1
    End Sub
  End Class

  ''' <summary>The host's list of whole numbers (a mesh's face list: a count, then that many vertex indices).</summary>
  Public Class Int32Collection
    Inherits System.Collections.ObjectModel.Collection(Of Integer)
    Public Sub New()
    End Sub
    Public Sub New(capacity As Integer)
    End Sub
  End Class

  ''' <summary>A subdivision mesh: vertices and faces (each a count, then its vertex indices).</summary>
  Partial Public Class SubDMesh
    Inherits Entity
    Friend _Vertices As New List(Of Point3d)
    Friend _Faces As New List(Of Integer)
    Public Property SmoothLevel As Integer
    Public Sub SetSubDMesh(vertexArray As Point3dCollection, indexArray As Int32Collection, smoothLevel As Integer)
      _Vertices = vertexArray.ToList : _Faces = indexArray.ToList : Me.SmoothLevel = smoothLevel
    End Sub
    Public ReadOnly Property Vertices As Point3dCollection
      Get
        Return New Point3dCollection(_Vertices.ToArray)
      End Get
    End Property
    Public ReadOnly Property FaceArray As Int32Collection
      Get
        Dim r As New Int32Collection
        For Each i As Integer In _Faces : r.Add(i) : Next
        Return r
      End Get
    End Property
    ''' <summary>A surface of the mesh's faces (the stand-in keeps them as they are).</summary>
    Public Function ConvertToSurface(convertAsSmooth As Boolean, optimize As Boolean) As Surface
      If _Vertices.Count < 3 OrElse _Faces.Count = 0 Then Throw New Teigha.Runtime.Exception(Teigha.Runtime.ErrorStatus.InvalidInput)
      Return New Surface With {._Vertices = New List(Of Point3d)(_Vertices), ._Faces = New List(Of Integer)(_Faces)}
    End Function
    Public Overrides ReadOnly Property GeometricExtents As Extents3d
      Get
        Return BoxOf(_Vertices.ToArray)
      End Get
    End Property
    Public Overrides Sub TransformBy(transform As Matrix3d)
      _Vertices = _Vertices.Select(Function(p) p.TransformBy(transform)).ToList
    End Sub
    Friend Overrides ReadOnly Property DxfName As String
      Get
        Return "MESH"
      End Get
    End Property
  End Class

  ''' <summary>A surface; the stand-in's are faceted: vertices and faces as a mesh keeps them.</summary>
  Partial Public Class Surface
    Inherits Entity
    Friend _Vertices As New List(Of Point3d)
    Friend _Faces As New List(Of Integer)
    Public Property UIsoLineDensity As Integer
    Public Property VIsoLineDensity As Integer
    ''' <summary>The faces, each as its corner points (the stand-in's own access for the plug-in's surface work).</summary>
    Public Function GetFaces() As List(Of Point3d())
      Return FacesOf(_Vertices, _Faces)
    End Function
    Public Overrides ReadOnly Property GeometricExtents As Extents3d
      Get
        Return BoxOf(_Vertices.ToArray)
      End Get
    End Property
    Public Overrides Sub TransformBy(transform As Matrix3d)
      _Vertices = _Vertices.Select(Function(p) p.TransformBy(transform)).ToList
    End Sub
    Friend Overrides ReadOnly Property DxfName As String
      Get
        Return "SURFACE"
      End Get
    End Property
  End Class

  Partial Public Class Ellipse
    Public Sub New()
    End Sub
    ''' <summary>An ellipse about the centre in the plane of the normal; the minor axis is the major one times the ratio.</summary>
    Public Sub New(center As Point3d, unitNormal As Vector3d, majorAxis As Vector3d, radiusRatio As Double, startAngle As Double, endAngle As Double)
      Me.Center = center : Normal = unitNormal.GetNormal : Me.MajorAxis = majorAxis : Me.RadiusRatio = radiusRatio
      Me.StartAngle = startAngle : Me.EndAngle = endAngle
    End Sub
  End Class

  ''' <summary>A solid; the stand-in's are faceted: vertices and faces (each a count, then its vertex indices) as a mesh keeps them.</summary>
  Partial Public Class Solid3d
    Friend _Vertices As New List(Of Point3d)
    Friend _Faces As New List(Of Integer)
    ''' <summary>The faces, each as its corner points (the stand-in's own access for the plug-in's solid work).</summary>
    Public Function GetFaces() As List(Of Point3d())
      Return Surface.FacesOf(_Vertices, _Faces)
    End Function
    ''' <summary>
    ''' Sweeps the region's outline along the path: the outline is carried to each of the path's
    ''' vertices (at its whole parameters) without turning, rings next to each other are joined
    ''' by sides, and both ends are capped. The taper is not done (only 0).
    ''' </summary>
    Public Sub ExtrudeAlongPath(region As Region, path As Curve, taperAngle As Double)
      If region Is Nothing OrElse region._Pts.Count < 3 Then Throw New Teigha.Runtime.Exception(Teigha.Runtime.ErrorStatus.InvalidInput)
      If taperAngle <> 0 Then Throw New Teigha.Runtime.Exception(Teigha.Runtime.ErrorStatus.NotImplementedYet)
      Dim ring As List(Of Point3d) = region._Pts.Take(region._LoopSizes(0)).ToList
      Dim stations As New List(Of Point3d)
      For p As Integer = 0 To CInt(Math.Floor(path.EndParam))
        stations.Add(path.GetPointAtParameter(p))
      Next
      If stations.Count < 2 Then Throw New Teigha.Runtime.Exception(Teigha.Runtime.ErrorStatus.InvalidInput)
      Dim n As Integer = ring.Count
      _Vertices = New List(Of Point3d) : _Faces = New List(Of Integer)
      For Each s As Point3d In stations
        Dim shift As Vector3d = stations(0).GetVectorTo(s)
        _Vertices.AddRange(ring.Select(Function(q) q + shift))
      Next
      For k As Integer = 0 To stations.Count - 2
        For i As Integer = 0 To n - 1
          _Faces.AddRange({4, k * n + i, k * n + (i + 1) Mod n, (k + 1) * n + (i + 1) Mod n, (k + 1) * n + i})
        Next
      Next
      _Faces.Add(n) : _Faces.AddRange(Enumerable.Range(0, n).Reverse)
      _Faces.Add(n) : _Faces.AddRange(Enumerable.Range((stations.Count - 1) * n, n))
    End Sub
    Public Overrides ReadOnly Property GeometricExtents As Extents3d
      Get
        Return BoxOf(_Vertices.ToArray)
      End Get
    End Property
    Public Overrides Sub TransformBy(transform As Matrix3d)
      _Vertices = _Vertices.Select(Function(p) p.TransformBy(transform)).ToList
    End Sub
  End Class

  Partial Public Class SubDMesh
    ''' <summary>A solid of the mesh's faces; a mesh that does not close (an edge not shared by exactly two faces) gives none.</summary>
    Public Function ConvertToSolid(convertAsSmooth As Boolean, optimize As Boolean) As Solid3d
      Dim edges As New Dictionary(Of String, Integer)
      Dim i As Integer = 0
      While i < _Faces.Count
        Dim n As Integer = _Faces(i)
        For k As Integer = 0 To n - 1
          Dim a As Integer = _Faces(i + 1 + k), b As Integer = _Faces(i + 1 + (k + 1) Mod n)
          Dim key As String = Math.Min(a, b) & "-" & Math.Max(a, b)
          edges(key) = If(edges.ContainsKey(key), edges(key), 0) + 1
        Next
        i += n + 1
      End While
      If edges.Count = 0 OrElse edges.Values.Any(Function(c) c <> 2) Then Throw New Teigha.Runtime.Exception(Teigha.Runtime.ErrorStatus.InvalidInput)
      Return New Solid3d With {._Vertices = New List(Of Point3d)(_Vertices), ._Faces = New List(Of Integer)(_Faces)}
    End Function
  End Class

  Partial Public Class Surface
    Friend Shared Function FacesOf(vertices As List(Of Point3d), faces As List(Of Integer)) As List(Of Point3d())
      Dim r As New List(Of Point3d())
      Dim i As Integer = 0
      While i < faces.Count
        Dim n As Integer = faces(i)
        r.Add(Enumerable.Range(i + 1, n).Select(Function(k) vertices(faces(k))).ToArray)
        i += n + 1
      End While
      Return r
    End Function
  End Class

End Namespace

Namespace Bricscad.EditorInput



  ''' <summary>What a jig asks for a point with.</summary>
  Public Class JigPromptPointOptions
    Public Property Message As String
    Public Property BasePoint As Point3d
    Public Property UseBasePoint As Boolean
    Public Property UserInputControls As UserInputControls
    Public Sub New(message As String)
      Me.Message = message
    End Sub
  End Class

End Namespace

Namespace Bricscad.ApplicationServices

  Partial Public Class Document
    ' Added when a drawing opens.
    Private ReadOnly _MeshAndSolidVars As Boolean = Application.AddMeshAndSolidVars()
  End Class

  Partial Public NotInheritable Class Application
    ''' <summary>DELOBJ (3 in a new drawing: the objects a new one is made from are deleted, with a prompt), MODEMACRO (the status line's text) and CMLSCALE (1).</summary>
    Friend Shared Function AddMeshAndSolidVars() As Boolean
      If Not _vars.ContainsKey("DELOBJ") Then _vars("DELOBJ") = CShort(3)
      If Not _vars.ContainsKey("MODEMACRO") Then _vars("MODEMACRO") = ""
      If Not _vars.ContainsKey("CMLSCALE") Then _vars("CMLSCALE") = 1.0
      Return True
    End Function
  End Class

End Namespace
