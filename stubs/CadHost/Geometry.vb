' Stand-in for the CAD host's geometry library (Teigha.Geometry): points, vectors, matrices,
' scale factors and extents with real math; only the members that ZalvaVio calls.
Imports System.Globalization
Imports Teigha.Geometry

Namespace Teigha.Geometry

  Partial Public Class Tolerance
    Public Shared ReadOnly Property [Global] As New Tolerance(0.0000000001, 0.0000000001)
    Public ReadOnly Property EqualPoint As Double
    Public ReadOnly Property EqualVector As Double
    Public Sub New(equalVector As Double, equalPoint As Double)
      Me.EqualVector = equalVector : Me.EqualPoint = equalPoint
    End Sub
  End Class

  Partial Friend Module Fmt
    Function D(v As Double) As String
      Return v.ToString("R", CultureInfo.InvariantCulture)
    End Function
    Function P(s As String) As Double
      Return Double.Parse(s.Trim, NumberStyles.Float, CultureInfo.InvariantCulture)
    End Function
  End Module

  Partial Public Structure Point2d
    Public ReadOnly X As Double
    Public ReadOnly Y As Double
    Public Sub New(x As Double, y As Double)
      Me.X = x : Me.Y = y
    End Sub
    Public Shared ReadOnly Property Origin As Point2d
      Get
        Return New Point2d(0, 0)
      End Get
    End Property
    Public Function GetDistanceTo(p As Point2d) As Double
      Return Math.Sqrt((p.X - X) ^ 2 + (p.Y - Y) ^ 2)
    End Function
    Public Function GetVectorTo(p As Point2d) As Vector2d
      Return New Vector2d(p.X - X, p.Y - Y)
    End Function
    Public Overrides Function ToString() As String
      Return "(" & X.ToString(CultureInfo.InvariantCulture) & "," & Y.ToString(CultureInfo.InvariantCulture) & ")"
    End Function
  End Structure

  Partial Public Structure Vector2d
    Public ReadOnly X As Double
    Public ReadOnly Y As Double
    Public Sub New(x As Double, y As Double)
      Me.X = x : Me.Y = y
    End Sub
    Public ReadOnly Property Length As Double
      Get
        Return Math.Sqrt(X * X + Y * Y)
      End Get
    End Property
    Public ReadOnly Property Angle As Double
      Get
        Dim a As Double = Math.Atan2(Y, X)
        Return If(a < 0, a + 2 * Math.PI, a)
      End Get
    End Property
    Public Overrides Function ToString() As String
      Return "(" & X.ToString(CultureInfo.InvariantCulture) & "," & Y.ToString(CultureInfo.InvariantCulture) & ")"
    End Function
  End Structure

  Partial Public Structure Point3d
    Public ReadOnly X As Double
    Public ReadOnly Y As Double
    Public ReadOnly Z As Double
    Public Sub New(x As Double, y As Double, z As Double)
      Me.X = x : Me.Y = y : Me.Z = z
    End Sub
    Public Sub New(xyz() As Double)
      Me.New(xyz(0), xyz(1), xyz(2))
    End Sub
    Public Shared ReadOnly Property Origin As Point3d
      Get
        Return New Point3d(0, 0, 0)
      End Get
    End Property
    Public Function GetVectorTo(p As Point3d) As Vector3d
      Return New Vector3d(p.X - X, p.Y - Y, p.Z - Z)
    End Function
    Public Function DistanceTo(p As Point3d) As Double
      Return GetVectorTo(p).Length
    End Function
    Public Function TransformBy(m As Matrix3d) As Point3d
      Return m.Apply(Me)
    End Function
    Public Function Add(v As Vector3d) As Point3d
      Return Me + v
    End Function
    Public Function IsEqualTo(p As Point3d) As Boolean
      Return IsEqualTo(p, Tolerance.Global)
    End Function
    Public Function IsEqualTo(p As Point3d, tol As Tolerance) As Boolean
      Return DistanceTo(p) <= tol.EqualPoint
    End Function
    Public Function ToArray() As Double()
      Return New Double() {X, Y, Z}
    End Function
    Public Shared Operator +(p As Point3d, v As Vector3d) As Point3d
      Return New Point3d(p.X + v.X, p.Y + v.Y, p.Z + v.Z)
    End Operator
    Public Shared Operator -(p As Point3d, v As Vector3d) As Point3d
      Return New Point3d(p.X - v.X, p.Y - v.Y, p.Z - v.Z)
    End Operator
    Public Shared Operator -(a As Point3d, b As Point3d) As Vector3d
      Return b.GetVectorTo(a)
    End Operator
    Public Shared Operator =(a As Point3d, b As Point3d) As Boolean
      Return a.IsEqualTo(b)
    End Operator
    Public Shared Operator <>(a As Point3d, b As Point3d) As Boolean
      Return Not a.IsEqualTo(b)
    End Operator
    Public Overrides Function ToString() As String
      Return "(" & X.ToString(CultureInfo.InvariantCulture) & "," & Y.ToString(CultureInfo.InvariantCulture) & "," & Z.ToString(CultureInfo.InvariantCulture) & ")"
    End Function
    ''' <summary>Reads "x,y[,z]" (the form the stand-in's editor and drawing files use).</summary>
    Friend Shared Function Parse(s As String) As Point3d
      Dim v() As String = s.Trim.TrimStart("("c).TrimEnd(")"c).Split(","c)
      If v.Length < 2 OrElse v.Length > 3 Then Throw New FormatException("Point expected: " & s)
      Return New Point3d(P(v(0)), P(v(1)), If(v.Length = 3, P(v(2)), 0))
    End Function
    Friend Function Serialize() As String
      Return D(X) & "," & D(Y) & "," & D(Z)
    End Function
  End Structure

  Partial Public Structure Vector3d
    Public ReadOnly X As Double
    Public ReadOnly Y As Double
    Public ReadOnly Z As Double
    Public Sub New(x As Double, y As Double, z As Double)
      Me.X = x : Me.Y = y : Me.Z = z
    End Sub
    Public Shared ReadOnly Property XAxis As New Vector3d(1, 0, 0)
    Public Shared ReadOnly Property YAxis As New Vector3d(0, 1, 0)
    Public Shared ReadOnly Property ZAxis As New Vector3d(0, 0, 1)
    Public ReadOnly Property Length As Double
      Get
        Return Math.Sqrt(X * X + Y * Y + Z * Z)
      End Get
    End Property
    Public Function GetNormal() As Vector3d
      Dim l As Double = Length
      Return New Vector3d(X / l, Y / l, Z / l)
    End Function
    Public Function DotProduct(v As Vector3d) As Double
      Return X * v.X + Y * v.Y + Z * v.Z
    End Function
    Public Function CrossProduct(v As Vector3d) As Vector3d
      Return New Vector3d(Y * v.Z - Z * v.Y, Z * v.X - X * v.Z, X * v.Y - Y * v.X)
    End Function
    Public Function TransformBy(m As Matrix3d) As Vector3d
      Return m.ApplyVector(Me)
    End Function
    Public Shared Operator *(v As Vector3d, f As Double) As Vector3d
      Return New Vector3d(v.X * f, v.Y * f, v.Z * f)
    End Operator
    Public Shared Operator *(f As Double, v As Vector3d) As Vector3d
      Return v * f
    End Operator
    Public Shared Operator +(a As Vector3d, b As Vector3d) As Vector3d
      Return New Vector3d(a.X + b.X, a.Y + b.Y, a.Z + b.Z)
    End Operator
    Public Shared Operator -(a As Vector3d) As Vector3d
      Return New Vector3d(-a.X, -a.Y, -a.Z)
    End Operator
    Public Overrides Function ToString() As String
      Return "(" & X.ToString(CultureInfo.InvariantCulture) & "," & Y.ToString(CultureInfo.InvariantCulture) & "," & Z.ToString(CultureInfo.InvariantCulture) & ")"
    End Function
    Friend Shared Function Parse(s As String) As Vector3d
      Dim p3 As Point3d = Point3d.Parse(s)
      Return New Vector3d(p3.X, p3.Y, p3.Z)
    End Function
    Friend Function Serialize() As String
      Return D(X) & "," & D(Y) & "," & D(Z)
    End Function
  End Structure

  Partial Public Structure Scale3d
    Public ReadOnly X As Double
    Public ReadOnly Y As Double
    Public ReadOnly Z As Double
    Public Sub New(factor As Double)
      Me.New(factor, factor, factor)
    End Sub
    Public Sub New(x As Double, y As Double, z As Double)
      Me.X = x : Me.Y = y : Me.Z = z
    End Sub
    Public ReadOnly Property IsProportional As Boolean
      Get
        Return X = Y AndAlso Y = Z
      End Get
    End Property
    Public Shared Operator *(a As Scale3d, b As Scale3d) As Scale3d
      Return New Scale3d(a.X * b.X, a.Y * b.Y, a.Z * b.Z)
    End Operator
    Public Shared Operator *(a As Scale3d, f As Double) As Scale3d
      Return New Scale3d(a.X * f, a.Y * f, a.Z * f)
    End Operator
    Public Overrides Function ToString() As String
      Return "(" & X.ToString(CultureInfo.InvariantCulture) & "," & Y.ToString(CultureInfo.InvariantCulture) & "," & Z.ToString(CultureInfo.InvariantCulture) & ")"
    End Function
    Friend Shared Function Parse(s As String) As Scale3d
      Dim p3 As Point3d = Point3d.Parse(s)
      Return New Scale3d(p3.X, p3.Y, p3.Z)
    End Function
    Friend Function Serialize() As String
      Return D(X) & "," & D(Y) & "," & D(Z)
    End Function
  End Structure

  ''' <summary>A 4x4 affine matrix, row-major; points are column vectors (p' = M p).</summary>
  Partial Public Structure Matrix3d
    Private _m() As Double
    Public Sub New(data() As Double)
      If data Is Nothing OrElse data.Length <> 16 Then Throw New ArgumentException("16 values expected")
      _m = CType(data.Clone, Double())
    End Sub
    Private ReadOnly Property M As Double()
      Get
        If _m Is Nothing Then Return New Double() {1, 0, 0, 0, 0, 1, 0, 0, 0, 0, 1, 0, 0, 0, 0, 1}
        Return _m
      End Get
    End Property
    Default Public ReadOnly Property Item(row As Integer, col As Integer) As Double
      Get
        Return M(row * 4 + col)
      End Get
    End Property
    Public Shared ReadOnly Property Identity As Matrix3d
      Get
        Return New Matrix3d(New Double() {1, 0, 0, 0, 0, 1, 0, 0, 0, 0, 1, 0, 0, 0, 0, 1})
      End Get
    End Property
    Public Function ToArray() As Double()
      Return CType(M.Clone, Double())
    End Function
    Public Shared Function Displacement(v As Vector3d) As Matrix3d
      Return New Matrix3d(New Double() {1, 0, 0, v.X, 0, 1, 0, v.Y, 0, 0, 1, v.Z, 0, 0, 0, 1})
    End Function
    Public Shared Function Scaling(factor As Double, center As Point3d) As Matrix3d
      Return Scaling(New Scale3d(factor), center)
    End Function
    ''' <summary>Scaling about a point with its own factor on each axis (non-uniform when they differ).</summary>
    Public Shared Function Scaling(factors As Scale3d, center As Point3d) As Matrix3d
      Return New Matrix3d(New Double() {
        factors.X, 0, 0, center.X * (1 - factors.X),
        0, factors.Y, 0, center.Y * (1 - factors.Y),
        0, 0, factors.Z, center.Z * (1 - factors.Z),
        0, 0, 0, 1})
    End Function
    Public Shared Function Rotation(angle As Double, axis As Vector3d, center As Point3d) As Matrix3d
      Dim u As Vector3d = axis.GetNormal
      Dim c As Double = Math.Cos(angle), s As Double = Math.Sin(angle), t As Double = 1 - c
      Dim r As New Matrix3d(New Double() {
        t * u.X * u.X + c, t * u.X * u.Y - s * u.Z, t * u.X * u.Z + s * u.Y, 0,
        t * u.X * u.Y + s * u.Z, t * u.Y * u.Y + c, t * u.Y * u.Z - s * u.X, 0,
        t * u.X * u.Z - s * u.Y, t * u.Y * u.Z + s * u.X, t * u.Z * u.Z + c, 0,
        0, 0, 0, 1})
      Return Displacement(Point3d.Origin.GetVectorTo(center)) * r * Displacement(center.GetVectorTo(Point3d.Origin))
    End Function
    Public Function PostMultiplyBy(right As Matrix3d) As Matrix3d
      Return Me * right
    End Function
    Public Function PreMultiplyBy(left As Matrix3d) As Matrix3d
      Return left * Me
    End Function
    Public Shared Operator *(a As Matrix3d, b As Matrix3d) As Matrix3d
      Dim r(15) As Double
      For i As Integer = 0 To 3
        For j As Integer = 0 To 3
          Dim s As Double = 0
          For k As Integer = 0 To 3
            s += a(i, k) * b(k, j)
          Next
          r(i * 4 + j) = s
        Next
      Next
      Return New Matrix3d(r)
    End Operator
    ''' <summary>The scale factor along each axis (length of each transformed unit axis).</summary>
    Public Function GetScale() As Double
      Dim f As Scale3d = AxisScales()
      Return Math.Max(f.X, Math.Max(f.Y, f.Z))
    End Function
    Friend Function AxisScales() As Scale3d
      Return New Scale3d(ApplyVector(Vector3d.XAxis).Length, ApplyVector(Vector3d.YAxis).Length, ApplyVector(Vector3d.ZAxis).Length)
    End Function
    ''' <summary>True when the matrix keeps angles: the same scale on every axis and perpendicular axes.</summary>
    Public Function IsUniscaledOrtho() As Boolean
      Dim ax As Vector3d = ApplyVector(Vector3d.XAxis), ay As Vector3d = ApplyVector(Vector3d.YAxis), az As Vector3d = ApplyVector(Vector3d.ZAxis)
      Dim tol As Double = 0.000000001 * Math.Max(1, ax.Length)
      Return Math.Abs(ax.Length - ay.Length) <= tol AndAlso Math.Abs(ax.Length - az.Length) <= tol _
        AndAlso Math.Abs(ax.DotProduct(ay)) <= tol AndAlso Math.Abs(ax.DotProduct(az)) <= tol AndAlso Math.Abs(ay.DotProduct(az)) <= tol
    End Function
    Friend Function Apply(p As Point3d) As Point3d
      Return New Point3d(Item(0, 0) * p.X + Item(0, 1) * p.Y + Item(0, 2) * p.Z + Item(0, 3),
                         Item(1, 0) * p.X + Item(1, 1) * p.Y + Item(1, 2) * p.Z + Item(1, 3),
                         Item(2, 0) * p.X + Item(2, 1) * p.Y + Item(2, 2) * p.Z + Item(2, 3))
    End Function
    Friend Function ApplyVector(v As Vector3d) As Vector3d
      Return New Vector3d(Item(0, 0) * v.X + Item(0, 1) * v.Y + Item(0, 2) * v.Z,
                          Item(1, 0) * v.X + Item(1, 1) * v.Y + Item(1, 2) * v.Z,
                          Item(2, 0) * v.X + Item(2, 1) * v.Y + Item(2, 2) * v.Z)
    End Function
  End Structure

End Namespace

' The host keeps its extents in the database namespace (Teigha.DatabaseServices.Extents3d).
Namespace Teigha.DatabaseServices

  Partial Public Structure Extents3d
    Private _min As Point3d
    Private _max As Point3d
    Private _set As Boolean
    Public Sub New(min As Point3d, max As Point3d)
      _min = New Point3d(Math.Min(min.X, max.X), Math.Min(min.Y, max.Y), Math.Min(min.Z, max.Z))
      _max = New Point3d(Math.Max(min.X, max.X), Math.Max(min.Y, max.Y), Math.Max(min.Z, max.Z))
      _set = True
    End Sub
    Public ReadOnly Property MinPoint As Point3d
      Get
        Return _min
      End Get
    End Property
    Public ReadOnly Property MaxPoint As Point3d
      Get
        Return _max
      End Get
    End Property
    Public Sub AddPoint(p As Point3d)
      If Not _set Then
        _min = p : _max = p : _set = True
      Else
        _min = New Point3d(Math.Min(_min.X, p.X), Math.Min(_min.Y, p.Y), Math.Min(_min.Z, p.Z))
        _max = New Point3d(Math.Max(_max.X, p.X), Math.Max(_max.Y, p.Y), Math.Max(_max.Z, p.Z))
      End If
    End Sub
    Public Sub AddExtents(e As Extents3d)
      If Not e._set Then Return
      AddPoint(e._min) : AddPoint(e._max)
    End Sub
    Public Sub TransformBy(m As Matrix3d)
      Dim old As Extents3d = Me
      _set = False
      For Each x As Double In {old._min.X, old._max.X}
        For Each y As Double In {old._min.Y, old._max.Y}
          For Each z As Double In {old._min.Z, old._max.Z}
            AddPoint(m.Apply(New Point3d(x, y, z)))
          Next
        Next
      Next
    End Sub
    Public Overrides Function ToString() As String
      Return "(" & _min.ToString & "," & _max.ToString & ")"
    End Function
  End Structure

End Namespace
