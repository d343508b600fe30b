' Stand-in for the CAD host's geometry library (Teigha.Geometry) and curve members (Teigha.DatabaseServices):
' circular arcs, planes, coordinate systems, and points/distances/parameters along curves, with real
' math; only what ZalvaVio's geometry layer calls.
Imports Teigha.Geometry

Namespace Teigha.Geometry

  Partial Public Structure Point2d
    Public Function IsEqualTo(p As Point2d) As Boolean
      Return GetDistanceTo(p) <= Tolerance.Global.EqualPoint
    End Function
  End Structure

  Partial Public Structure Point3d
    Public Function GetAsVector() As Vector3d
      Return New Vector3d(X, Y, Z)
    End Function
    Public Function Convert2d(pln As Plane) As Point2d
      Dim u As Vector3d = pln.UAxis, v As Vector3d = pln.VAxis, d As Vector3d = pln.PointOnPlane.GetVectorTo(Me)
      Return New Point2d(d.DotProduct(u), d.DotProduct(v))
    End Function
  End Structure

  Partial Public Structure Vector3d
    Public Function MultiplyBy(f As Double) As Vector3d
      Return Me * f
    End Function
    ''' <summary>The angle between the two vectors, 0 to pi.</summary>
    Public Function GetAngleTo(vector As Vector3d) As Double
      Dim l As Double = Length * vector.Length
      If l = 0 Then Return 0
      Return Math.Acos(Math.Max(-1.0, Math.Min(1.0, DotProduct(vector) / l)))
    End Function
    ''' <summary>The angle from this vector to the given one, counter-clockwise about the reference vector, 0 to 2 pi.</summary>
    Public Function GetAngleTo(vector As Vector3d, referenceVector As Vector3d) As Double
      Dim a As Double = GetAngleTo(vector)
      Return If(CrossProduct(vector).DotProduct(referenceVector) < 0, 2 * Math.PI - a, a)
    End Function
    Public Function IsZeroLength() As Boolean
      Return Length <= Tolerance.Global.EqualVector
    End Function
    ''' <summary>The angle of the vector projected on the plane, counter-clockwise from the plane's U axis about its normal.</summary>
    Public Function AngleOnPlane(pln As Plane) As Double
      Dim a As Double = Math.Atan2(DotProduct(pln.VAxis), DotProduct(pln.UAxis))
      Return If(a < 0, a + 2 * Math.PI, a)
    End Function
  End Structure

  Partial Public Structure Matrix3d
    ''' <summary>The transform that carries the first coordinate system onto the second.</summary>
    Public Shared Function AlignCoordinateSystem(fromOrigin As Point3d, fromX As Vector3d, fromY As Vector3d, fromZ As Vector3d,
                                                 toOrigin As Point3d, toX As Vector3d, toY As Vector3d, toZ As Vector3d) As Matrix3d
      Return Frame(toOrigin, toX, toY, toZ) * Inverse(Frame(fromOrigin, fromX, fromY, fromZ))
    End Function
    Private Shared Function Frame(o As Point3d, x As Vector3d, y As Vector3d, z As Vector3d) As Matrix3d
      Return New Matrix3d(New Double() {x.X, y.X, z.X, o.X, x.Y, y.Y, z.Y, o.Y, x.Z, y.Z, z.Z, o.Z, 0, 0, 0, 1})
    End Function
    ''' <summary>The inverse of an affine matrix (3x3 part by cofactors).</summary>
    Private Shared Function Inverse(m As Matrix3d) As Matrix3d
      Dim a = m(0, 0), b = m(0, 1), c = m(0, 2), d = m(1, 0), e = m(1, 1), f = m(1, 2), g = m(2, 0), h = m(2, 1), i = m(2, 2)
      Dim det As Double = a * (e * i - f * h) - b * (d * i - f * g) + c * (d * h - e * g)
      If det = 0 Then Throw New Teigha.Runtime.Exception(Teigha.Runtime.ErrorStatus.InvalidInput)
      Dim r() As Double = {(e * i - f * h) / det, (c * h - b * i) / det, (b * f - c * e) / det, 0,
                           (f * g - d * i) / det, (a * i - c * g) / det, (c * d - a * f) / det, 0,
                           (d * h - e * g) / det, (b * g - a * h) / det, (a * e - b * d) / det, 0, 0, 0, 0, 1}
      Dim t As New Point3d(m(0, 3), m(1, 3), m(2, 3))
      Dim rm As New Matrix3d(r)
      Dim ti As Point3d = rm.Apply(t)
      r(3) = -ti.X : r(7) = -ti.Y : r(11) = -ti.Z
      Return New Matrix3d(r)
    End Function
  End Structure

  ''' <summary>A plane by a point and a normal; U and V are its in-plane axes (U along X projected, or the arbitrary-axis rule).</summary>
  Partial Public Class Plane
    Public ReadOnly Property PointOnPlane As Point3d
    Public ReadOnly Property Normal As Vector3d
    Public Sub New()
      Me.New(Point3d.Origin, Vector3d.ZAxis)
    End Sub
    Public Sub New(origin As Point3d, normal As Vector3d)
      PointOnPlane = origin : Me.Normal = normal.GetNormal
    End Sub
    Public ReadOnly Property UAxis As Vector3d
      Get
        Dim n As Vector3d = Normal
        Dim w As Vector3d = If(Math.Abs(n.X) < 1 / 64 AndAlso Math.Abs(n.Y) < 1 / 64, Vector3d.YAxis, Vector3d.ZAxis)
        Return w.CrossProduct(n).GetNormal
      End Get
    End Property
    Public ReadOnly Property VAxis As Vector3d
      Get
        Return Normal.CrossProduct(UAxis).GetNormal
      End Get
    End Property
  End Class

  Partial Public Structure CoordinateSystem3d
    Public ReadOnly Origin As Point3d
    Public ReadOnly Xaxis As Vector3d
    Public ReadOnly Yaxis As Vector3d
    Public Sub New(origin As Point3d, xAxis As Vector3d, yAxis As Vector3d)
      Me.Origin = origin : Me.Xaxis = xAxis : Me.Yaxis = yAxis
    End Sub
    Public ReadOnly Property Zaxis As Vector3d
      Get
        Return Xaxis.CrossProduct(Yaxis).GetNormal
      End Get
    End Property
  End Structure

  ''' <summary>A circular arc in the XY plane: centre, radius, start/end angles (radians, counter-clockwise from the reference vector), turning clockwise or not.</summary>
  Partial Public Class CircularArc2d
    Inherits Curve2d
    Implements IDisposable
    Public ReadOnly Property Center As Point2d
    Public ReadOnly Property Radius As Double
    Public ReadOnly Property StartAngle As Double
    Public ReadOnly Property EndAngle As Double
    Public ReadOnly Property ReferenceVector As Vector2d
    Public ReadOnly Property IsClockWise As Boolean
    Public Sub New(center As Point2d, radius As Double, startAngle As Double, endAngle As Double, refVec As Vector2d, isClockWise As Boolean)
      Me.Center = center : Me.Radius = radius : Me.StartAngle = startAngle : Me.EndAngle = endAngle
      ReferenceVector = New Vector2d(refVec.X / refVec.Length, refVec.Y / refVec.Length) : Me.IsClockWise = isClockWise
    End Sub
    ''' <summary>The arc through three points (start, a point on it, end).</summary>
    Public Sub New(startPoint As Point2d, pnt As Point2d, endPoint As Point2d)
      Dim c As Point2d = Circumcenter(startPoint, pnt, endPoint)
      Center = c : Radius = c.GetDistanceTo(startPoint)
      Dim cross As Double = (pnt.X - startPoint.X) * (endPoint.Y - startPoint.Y) - (pnt.Y - startPoint.Y) * (endPoint.X - startPoint.X)
      IsClockWise = cross < 0
      Dim a0 As Double = c.GetVectorTo(startPoint).Angle, a1 As Double = c.GetVectorTo(endPoint).Angle
      Dim sw As Double = If(IsClockWise, a0 - a1, a1 - a0)
      While sw <= 0 : sw += 2 * Math.PI : End While
      ReferenceVector = New Vector2d(Math.Cos(a0), Math.Sin(a0))
      StartAngle = 0 : EndAngle = sw
    End Sub
    Friend Shared Function Circumcenter(a As Point2d, b As Point2d, c As Point2d) As Point2d
      Dim d As Double = 2 * (a.X * (b.Y - c.Y) + b.X * (c.Y - a.Y) + c.X * (a.Y - b.Y))
      If Math.Abs(d) < 1.0E-20 Then Throw New Teigha.Runtime.Exception(Teigha.Runtime.ErrorStatus.InvalidInput)
      Dim a2 As Double = a.X * a.X + a.Y * a.Y, b2 As Double = b.X * b.X + b.Y * b.Y, c2 As Double = c.X * c.X + c.Y * c.Y
      Return New Point2d((a2 * (b.Y - c.Y) + b2 * (c.Y - a.Y) + c2 * (a.Y - b.Y)) / d, (a2 * (c.X - b.X) + b2 * (a.X - c.X) + c2 * (b.X - a.X)) / d)
    End Function
    ''' <summary>The point at a parameter (an angle from the reference vector, in the arc's turning sense).</summary>
    Public Function EvaluatePoint(param As Double) As Point2d
      Dim a As Double = ReferenceVector.Angle + If(IsClockWise, -param, param)
      Return New Point2d(Center.X + Radius * Math.Cos(a), Center.Y + Radius * Math.Sin(a))
    End Function
    Public Function GetParameterOf(pnt As Point2d) As Double
      Dim a As Double = Center.GetVectorTo(pnt).Angle - ReferenceVector.Angle
      If IsClockWise Then a = -a
      While a < 0 : a += 2 * Math.PI : End While
      While a >= 2 * Math.PI : a -= 2 * Math.PI : End While
      Return a
    End Function
    Public Function GetLength(fromParameter As Double, toParameter As Double) As Double
      Return Math.Abs(toParameter - fromParameter) * Radius
    End Function
    Public ReadOnly Property StartPoint As Point2d
      Get
        Return EvaluatePoint(StartAngle)
      End Get
    End Property
    Public ReadOnly Property EndPoint As Point2d
      Get
        Return EvaluatePoint(EndAngle)
      End Get
    End Property
    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub
  End Class

  ''' <summary>A circular arc in space: centre, normal, radius, start/end angles (radians, counter-clockwise about the normal from the reference vector).</summary>
  Partial Public Class CircularArc3d
    Implements IDisposable
    Public ReadOnly Property Center As Point3d
    Public ReadOnly Property Normal As Vector3d
    Public ReadOnly Property Radius As Double
    Public ReadOnly Property StartAngle As Double
    Public ReadOnly Property EndAngle As Double
    Public ReadOnly Property ReferenceVector As Vector3d
    Public Sub New(center As Point3d, normal As Vector3d, radius As Double)
      Me.New(center, normal, New Plane(center, normal).UAxis, radius, 0, 2 * Math.PI)
    End Sub
    Public Sub New(center As Point3d, normal As Vector3d, refVec As Vector3d, radius As Double, startAngle As Double, endAngle As Double)
      Me.Center = center : Me.Normal = normal.GetNormal : ReferenceVector = refVec.GetNormal
      Me.Radius = radius : Me.StartAngle = startAngle : Me.EndAngle = endAngle
    End Sub
    ''' <summary>The arc through three points (start, a point on it, end); its normal makes it run counter-clockwise.</summary>
    Public Sub New(startPoint As Point3d, pnt As Point3d, endPoint As Point3d)
      Dim u As Vector3d = startPoint.GetVectorTo(pnt), v As Vector3d = startPoint.GetVectorTo(endPoint)
      Dim n As Vector3d = u.CrossProduct(v)
      If n.Length < 1.0E-20 Then Throw New Teigha.Runtime.Exception(Teigha.Runtime.ErrorStatus.InvalidInput)
      Normal = n.GetNormal
      ' Circumcentre: start + (|u|² (v×n) + |v|² (n×u)) / (2 |n|²), with u, v the sides from the start and n = u×v.
      Dim uu As Double = u.DotProduct(u), vv As Double = v.DotProduct(v)
      Dim c As Vector3d = (v.CrossProduct(n) * uu + n.CrossProduct(u) * vv) * (1 / (2 * n.DotProduct(n)))
      Center = startPoint + c
      Radius = c.Length
      ReferenceVector = Center.GetVectorTo(startPoint).GetNormal
      StartAngle = 0
      EndAngle = AngleOf(endPoint)
    End Sub
    Private Function AngleOf(p As Point3d) As Double
      Dim d As Vector3d = Center.GetVectorTo(p)
      Dim y As Vector3d = Normal.CrossProduct(ReferenceVector)
      Dim a As Double = Math.Atan2(d.DotProduct(y), d.DotProduct(ReferenceVector))
      Return If(a < 0, a + 2 * Math.PI, a)
    End Function
    Public Function EvaluatePoint(param As Double) As Point3d
      Dim y As Vector3d = Normal.CrossProduct(ReferenceVector)
      Return Center + ReferenceVector * (Radius * Math.Cos(param)) + y * (Radius * Math.Sin(param))
    End Function
    Public Function GetParameterOf(pnt As Point3d) As Double
      Return AngleOf(pnt)
    End Function
    Public Function GetLength(fromParameter As Double, toParameter As Double) As Double
      Return Math.Abs(toParameter - fromParameter) * Radius
    End Function
    Public Function GetLength(fromParameter As Double, toParameter As Double, tolerance As Double) As Double
      Return GetLength(fromParameter, toParameter)
    End Function
    Public ReadOnly Property StartPoint As Point3d
      Get
        Return EvaluatePoint(StartAngle)
      End Get
    End Property
    Public ReadOnly Property EndPoint As Point3d
      Get
        Return EvaluatePoint(EndAngle)
      End Get
    End Property
    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub
  End Class

End Namespace

Namespace Teigha.DatabaseServices

  Public Enum Poly3dType
    SimplePoly = 0
    QuadSplinePoly = 1
    CubicSplinePoly = 2
  End Enum

  Public Enum Vertex3dType
    SimpleVertex = 0
    ControlVertex = 1
    FitVertex = 2
  End Enum

  Partial Public Class Polyline3d
    Public Property PolyType As Poly3dType = Poly3dType.SimplePoly
  End Class

  Partial Public Class PolylineVertex3d
    Public Property VertexType As Vertex3dType = Vertex3dType.SimpleVertex
  End Class

  ''' <summary>Points, distances and parameters along a curve. Each kind gives its own point at a parameter; the rest follows from it.</summary>
  Partial Public MustInherit Class Curve
    Public Overridable Function GetPointAtParameter(param As Double) As Point3d
      Throw New Teigha.Runtime.Exception(Teigha.Runtime.ErrorStatus.NotImplementedYet)
    End Function
    Public Function GetPointAtDist(dist As Double) As Point3d
      Return GetPointAtParameter(GetParameterAtDistance(dist))
    End Function
    ''' <summary>The parameter at a distance from the start (by bisection: distance grows with the parameter).</summary>
    Public Function GetParameterAtDistance(dist As Double) As Double
      Dim lo As Double = StartParam, hi As Double = EndParam
      If dist < -0.000000001 OrElse dist > GetDistanceAtParameter(hi) + 0.000000001 Then Throw New Teigha.Runtime.Exception(Teigha.Runtime.ErrorStatus.InvalidInput)
      For k As Integer = 1 To 100
        Dim md As Double = (lo + hi) / 2
        If GetDistanceAtParameter(md) < dist Then lo = md Else hi = md
      Next
      Return (lo + hi) / 2
    End Function
    Public Function GetDistAtPoint(pnt As Point3d) As Double
      Return GetDistanceAtParameter(GetParameterAtPoint(pnt))
    End Function
    ''' <summary>The parameter of a point on the curve; a point off the curve throws eInvalidInput.</summary>
    Public Function GetParameterAtPoint(pnt As Point3d) As Double
      Dim prm As Double = ClosestParameter(pnt)
      If GetPointAtParameter(prm).DistanceTo(pnt) > 0.000001 * Math.Max(1, pnt.GetAsVector.Length) Then Throw New Teigha.Runtime.Exception(Teigha.Runtime.ErrorStatus.InvalidInput)
      Return prm
    End Function
    ''' <summary>The point of the curve nearest to the point given; with extend, a line's may fall on its extension beyond its ends and an arc's anywhere on its circle.</summary>
    Public Function GetClosestPointTo(pnt As Point3d, extend As Boolean) As Point3d
      If extend AndAlso TypeOf Me Is Line Then Return GetPointAtParameter(StartPoint.GetVectorTo(EndPoint).GetNormal.DotProduct(StartPoint.GetVectorTo(pnt)))
      If extend AndAlso TypeOf Me Is Arc Then
        Dim Pln As New Plane(Point3d.Origin, CType(Me, Arc).Normal), v As Vector3d = CType(Me, Arc).Center.GetVectorTo(pnt)
        Return GetPointAtParameter(Math.Atan2(v.DotProduct(Pln.VAxis), v.DotProduct(Pln.UAxis)))
      End If
      Return GetPointAtParameter(ClosestParameter(pnt))
    End Function
    ''' <summary>The parameter nearest to the point: each unit span sampled, then narrowed by golden-section search.</summary>
    Friend Function ClosestParameter(pnt As Point3d) As Double
      Dim p0 As Double = StartParam, p1 As Double = EndParam
      Dim n As Integer = CInt(Math.Min(20000, Math.Max(64, Math.Ceiling(p1 - p0) * 64)))
      Dim best As Double = p0, bd As Double = Double.MaxValue
      For k As Integer = 0 To n
        Dim p As Double = p0 + (p1 - p0) * k / n
        Dim d As Double = GetPointAtParameter(p).DistanceTo(pnt)
        If d < bd Then bd = d : best = p
      Next
      Dim a As Double = Math.Max(p0, best - (p1 - p0) / n), b As Double = Math.Min(p1, best + (p1 - p0) / n)
      Dim gr As Double = (Math.Sqrt(5) - 1) / 2
      For k As Integer = 1 To 80
        Dim c As Double = b - gr * (b - a), d As Double = a + gr * (b - a)
        If GetPointAtParameter(c).DistanceTo(pnt) < GetPointAtParameter(d).DistanceTo(pnt) Then b = d Else a = c
      Next
      Return (a + b) / 2
    End Function
  End Class

  Partial Public Class Line
    Public Overrides Function GetPointAtParameter(param As Double) As Point3d
      Return _Start + _Start.GetVectorTo(_End).GetNormal * param
    End Function
  End Class

  Partial Public Class Circle
    Public Overrides Function GetPointAtParameter(param As Double) As Point3d
      Return New Point3d(Center.X + Radius * Math.Cos(param), Center.Y + Radius * Math.Sin(param), Center.Z)
    End Function
  End Class

  Partial Public Class Arc
    ''' <summary>The point at an angle in the arc's own plane (axes by the arbitrary-axis rule from Normal).</summary>
    Public Overrides Function GetPointAtParameter(param As Double) As Point3d
      Dim Pln As New Plane(Point3d.Origin, Normal)
      Return Center + Pln.UAxis * (Radius * Math.Cos(param)) + Pln.VAxis * (Radius * Math.Sin(param))
    End Function
  End Class

  Partial Public Class Polyline
    ''' <summary>The point at a parameter: the segment is its whole part, the fraction runs along the chord or the bulge's arc.</summary>
    Public Overrides Function GetPointAtParameter(param As Double) As Point3d
      Dim n As Integer = _Points.Count
      Dim i As Integer = CInt(Math.Floor(param)), t As Double = param - i
      If i >= n - 1 AndAlso Not _Closed Then i = n - 2 : t = param - i
      If n = 1 Then Return GetPoint3dAt(0)
      Dim a As Point2d = _Points(i Mod n), b As Point2d = _Points((i + 1) Mod n), bu As Double = _Bulges(i Mod n)
      If bu = 0 Then Return New Point3d(a.X + (b.X - a.X) * t, a.Y + (b.Y - a.Y) * t, Elevation)
      Dim theta As Double = 4 * Math.Atan(bu), c As Double = a.GetDistanceTo(b)
      Dim r As Double = c / (2 * Math.Sin(Math.Abs(theta) / 2))
      Dim h As Double = r * Math.Cos(theta / 2) * Math.Sign(theta)
      Dim cx As Double = (a.X + b.X) / 2 - (b.Y - a.Y) / c * h, cy As Double = (a.Y + b.Y) / 2 + (b.X - a.X) / c * h
      Dim a0 As Double = Math.Atan2(a.Y - cy, a.X - cx) + theta * t
      Return New Point3d(cx + r * Math.Cos(a0), cy + r * Math.Sin(a0), Elevation)
    End Function
  End Class

  Partial Public MustInherit Class VertexPolyline
    Public Overrides Function GetPointAtParameter(param As Double) As Point3d
      Dim p As List(Of Point3d) = Positions()
      If _Closed AndAlso p.Count > 0 Then p.Add(p(0))
      If param < 0 OrElse param > Math.Max(0, p.Count - 1) + 0.000000001 Then Throw New Teigha.Runtime.Exception(Teigha.Runtime.ErrorStatus.InvalidInput)
      Dim i As Integer = Math.Min(CInt(Math.Floor(param)), p.Count - 2)
      If i < 0 Then Return p(0)
      Return p(i) + p(i).GetVectorTo(p(i + 1)) * (param - i)
    End Function
  End Class

End Namespace

Namespace Teigha.Geometry
  ''' <summary>The host's list of 3D points.</summary>
  Partial Public Class Point3dCollection
    Inherits System.Collections.ObjectModel.Collection(Of Point3d)
    Public Sub New()
    End Sub
    Public Sub New(pnts() As Point3d)
      For Each p As Point3d In pnts
        Add(p)
      Next
    End Sub
  End Class

  ''' <summary>The host's list of 2D points.</summary>
  Partial Public Class Point2dCollection
    Inherits System.Collections.ObjectModel.Collection(Of Point2d)
    Public Sub New()
    End Sub
    Public Sub New(pnts() As Point2d)
      For Each p As Point2d In pnts
        Add(p)
      Next
    End Sub
  End Class
End Namespace

Namespace Teigha.Geometry
  ''' <summary>A 2D curve (the pieces of a hatch loop).</summary>
  Public MustInherit Class Curve2d
  End Class

  ''' <summary>A straight 2D piece.</summary>
  Public Class LineSegment2d
    Inherits Curve2d
    Public ReadOnly Property StartPoint As Point2d
    Public ReadOnly Property EndPoint As Point2d
    Public Sub New(startPoint As Point2d, endPoint As Point2d)
      Me.StartPoint = startPoint : Me.EndPoint = endPoint
    End Sub
  End Class

  ''' <summary>A 2D elliptical arc: centre, axes and angles from the major axis.</summary>
  Public Class EllipticalArc2d
    Inherits Curve2d
    Public ReadOnly Property Center As Point2d
    Public ReadOnly Property MajorAxis As Vector2d
    Public ReadOnly Property MajorRadius As Double
    Public ReadOnly Property MinorRadius As Double
    Public ReadOnly Property StartAngle As Double
    Public ReadOnly Property EndAngle As Double
    Public Sub New(center As Point2d, majorAxis As Vector2d, majorRadius As Double, minorRadius As Double, startAngle As Double, endAngle As Double)
      Me.Center = center : Me.MajorAxis = majorAxis : Me.MajorRadius = majorRadius : Me.MinorRadius = minorRadius
      Me.StartAngle = startAngle : Me.EndAngle = endAngle
    End Sub
  End Class

  ''' <summary>A 2D spline by its control points.</summary>
  Public Class NurbCurve2d
    Inherits Curve2d
    Public ReadOnly Property ControlPoints As New List(Of Point2d)
    Public Sub New(controlPoints As IEnumerable(Of Point2d))
      Me.ControlPoints.AddRange(controlPoints)
    End Sub
  End Class

  ''' <summary>The host's list of 2D curves.</summary>
  Public Class Curve2dCollection
    Inherits System.Collections.ObjectModel.Collection(Of Curve2d)
  End Class
End Namespace

Namespace Teigha.DatabaseServices
  ''' <summary>A polyline vertex of a hatch loop: its 2D point and the bulge of the span from it.</summary>
  Public Class BulgeVertex
    Public Property Vertex As Point2d
    Public Property Bulge As Double
    Public Sub New(vertex As Point2d, bulge As Double)
      Me.Vertex = vertex : Me.Bulge = bulge
    End Sub
  End Class

  ''' <summary>The host's list of bulge vertices.</summary>
  Public Class BulgeVertexCollection
    Inherits System.Collections.ObjectModel.Collection(Of BulgeVertex)
  End Class

  ''' <summary>One boundary of a hatch: a polyline (bulge vertices) or a chain of 2D curves.</summary>
  Public Class HatchLoop
    Public ReadOnly Property Polyline As New BulgeVertexCollection
    Public ReadOnly Property Curves As New Curve2dCollection
    Public ReadOnly Property IsPolyline As Boolean
      Get
        Return Polyline.Count > 0
      End Get
    End Property
  End Class

  Partial Public Structure ObjectId
    ''' <summary>The id from its number as ToString shows it (here the handle's value) in the working drawing; Null where none has it.</summary>
    Public Sub New(oldId As IntPtr)
      Dim db As Database = HostApplicationServices.WorkingDatabase
      Dim id As ObjectId = Nothing
      If db IsNot Nothing AndAlso db.TryGetObjectId(oldId.ToInt64, id) Then Slot = id.Slot
    End Sub
  End Structure

  Partial Public Class Database
    ''' <summary>The id of a handle: False (id Null) when the drawing holds no object with it.</summary>
    Public Function TryGetObjectId(objHandle As Handle, ByRef id As ObjectId) As Boolean
      id = ObjectId.Null
      Return TryGetObjectId(objHandle.Value, id)
    End Function
  End Class

  Partial Public Class DBText
    ''' <summary>
    ''' The text's justification as one value (TopLeft 1 ... BottomRight 9, on the baseline 30 + column),
    ''' set through its horizontal and vertical modes.
    ''' </summary>
    Public Property Justify As AttachmentPoint
      Get
        Dim col As Integer = Math.Min(CInt(HorizontalMode), 2)
        Select Case VerticalMode
          Case TextVerticalMode.TextTop : Return CType(1 + col, AttachmentPoint)
          Case TextVerticalMode.TextVerticalMid : Return CType(4 + col, AttachmentPoint)
          Case TextVerticalMode.TextBottom : Return CType(7 + col, AttachmentPoint)
          Case Else : Return CType(30 + col, AttachmentPoint)
        End Select
      End Get
      Set(value As AttachmentPoint)
        Dim n As Integer = CInt(value)
        If n >= 30 Then
          HorizontalMode = CType(Math.Min(n - 30, 2), TextHorizontalMode) : VerticalMode = TextVerticalMode.TextBase
        Else
          HorizontalMode = CType((n - 1) Mod 3, TextHorizontalMode)
          VerticalMode = {TextVerticalMode.TextTop, TextVerticalMode.TextVerticalMid, TextVerticalMode.TextBottom}(Math.Min((n - 1) \ 3, 2))
        End If
      End Set
    End Property
  End Class

  Partial Public Class Mline
    ''' <summary>Takes off the last vertex, handing back where it was.</summary>
    Public Sub RemoveLastSegment(ByRef lastVertex As Point3d)
      If _Vertices.Count = 0 Then Return
      lastVertex = _Vertices(_Vertices.Count - 1)
      _Vertices.RemoveAt(_Vertices.Count - 1)
    End Sub
    ''' <summary>Brings the multiline up to date after its vertices moved (the stand-in keeps no derived geometry).</summary>
    Public Sub Update()
    End Sub
  End Class

  Partial Public Class Polyline2d
    ''' <summary>One width for the whole polyline.</summary>
    Public Property ConstantWidth As Double
  End Class

  ''' <summary>A placed PDF underlay: its insertion point.</summary>
  Partial Public Class PdfReference
    Public Overrides Sub TransformBy(transform As Matrix3d)
      Position = Position.TransformBy(transform)
    End Sub
  End Class

  ''' <summary>A polyface mesh: its vertices (and face records) are objects of its own, enumerated by id.</summary>
  Partial Public Class PolyFaceMesh
    Inherits VertexPolyline
    Public Function AppendVertex(vertex As PolyFaceMeshVertex) As ObjectId
      Return AppendVertexObject(vertex)
    End Function
    Friend Overrides Function VertexPosition(v As Entity) As Point3d
      Return CType(v, PolyFaceMeshVertex).Position
    End Function
    Friend Overrides ReadOnly Property DxfName As String
      Get
        Return "POLYLINE"
      End Get
    End Property
  End Class

  ''' <summary>A vertex of a polyface mesh.</summary>
  Partial Public Class PolyFaceMeshVertex
    Inherits Entity
    Public Property Position As Point3d
    Public Sub New()
    End Sub
    Public Sub New(position As Point3d)
      Me.Position = position
    End Sub
    Friend Overrides ReadOnly Property DxfName As String
      Get
        Return "VERTEX"
      End Get
    End Property
    Public Overrides Sub TransformBy(transform As Matrix3d)
      Position = Position.TransformBy(transform)
    End Sub
  End Class
End Namespace

Namespace Teigha.DatabaseServices
  ''' <summary>What a span of a light polyline is.</summary>
  Public Enum SegmentType
    Line = 0
    Arc = 1
    Coincident = 2
    Point = 3
    Empty = 4
  End Enum

  Partial Public Class Polyline
    ''' <summary>The kind of the span that starts at the vertex (the closing span of a closed polyline at the last one).</summary>
    Public Function GetSegmentType(index As Integer) As SegmentType
      If NumberOfVertices = 1 Then Return SegmentType.Point
      If index < 0 OrElse index >= NumberOfVertices OrElse (index = NumberOfVertices - 1 AndAlso Not Closed) Then Return SegmentType.Empty
      Dim p1 As Point2d = GetPoint2dAt(index), p2 As Point2d = GetPoint2dAt((index + 1) Mod NumberOfVertices)
      If p1.IsEqualTo(p2) Then Return SegmentType.Coincident
      Return If(GetBulgeAt(index) = 0, SegmentType.Line, SegmentType.Arc)
    End Function
    ''' <summary>The straight span that starts at the vertex.</summary>
    Public Function GetLineSegment2dAt(index As Integer) As LineSegment2d
      Return New LineSegment2d(GetPoint2dAt(index), GetPoint2dAt((index + 1) Mod NumberOfVertices))
    End Function
    ''' <summary>The arc span that starts at the vertex, through its middle point.</summary>
    Public Function GetArcSegment2dAt(index As Integer) As CircularArc2d
      Dim p1 As Point2d = GetPoint2dAt(index), p2 As Point2d = GetPoint2dAt((index + 1) Mod NumberOfVertices)
      Dim b As Double = GetBulgeAt(index)
      ' The arc's middle lies off the chord's middle by the sagitta (bulge x half chord), to the right for a positive bulge.
      Dim dx As Double = p2.X - p1.X, dy As Double = p2.Y - p1.Y
      Dim s As Double = b / 2
      Dim m As New Point2d((p1.X + p2.X) / 2 + dy * s, (p1.Y + p2.Y) / 2 - dx * s)
      Return New CircularArc2d(p1, m, p2)
    End Function
  End Class

  Partial Public Class Polyline2d
    ''' <summary>The length along the vertices.</summary>
    Public ReadOnly Property Length As Double
      Get
        Return GetDistanceAtParameter(EndParam)
      End Get
    End Property
    ''' <summary>The plane's normal of the polyline.</summary>
    Public Property Normal As Vector3d = Vector3d.ZAxis
  End Class

  Partial Public Class Polyline3d
    ''' <summary>The length along the vertices.</summary>
    Public ReadOnly Property Length As Double
      Get
        Return GetDistanceAtParameter(EndParam)
      End Get
    End Property
  End Class

  Partial Public Class Ellipse
    ''' <summary>Half the major axis.</summary>
    Public ReadOnly Property MajorRadius As Double
      Get
        Return MajorAxis.Length
      End Get
    End Property
    ''' <summary>Half the minor axis.</summary>
    Public ReadOnly Property MinorRadius As Double
      Get
        Return MajorAxis.Length * RadiusRatio
      End Get
    End Property
  End Class
End Namespace
