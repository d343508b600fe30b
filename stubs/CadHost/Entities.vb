' Stand-in for the CAD host's entities (Teigha.DatabaseServices): the drawable objects that the
' built files create, read or change, with their geometry, extents and TransformBy. A member whose
' work needs the host's modeller (solids, regions, hatches, spline length) throws eNotImplementedYet.
Imports Teigha.Runtime
Imports Teigha.Colors
Imports Teigha.Geometry

Namespace Teigha.DatabaseServices

  Public Enum LineWeight
    ByLineWeightDefault = -3
    ByBlock = -2
    ByLayer = -1
    LineWeight000 = 0
    LineWeight005 = 5
    LineWeight009 = 9
    LineWeight013 = 13
    LineWeight015 = 15
    LineWeight018 = 18
    LineWeight020 = 20
    LineWeight025 = 25
    LineWeight030 = 30
    LineWeight035 = 35
    LineWeight040 = 40
    LineWeight050 = 50
    LineWeight053 = 53
    LineWeight060 = 60
    LineWeight070 = 70
    LineWeight080 = 80
    LineWeight090 = 90
    LineWeight100 = 100
    LineWeight106 = 106
    LineWeight120 = 120
    LineWeight140 = 140
    LineWeight158 = 158
    LineWeight200 = 200
    LineWeight211 = 211
  End Enum

  Public Enum TextHorizontalMode
    TextLeft = 0
    TextCenter = 1
    TextRight = 2
    TextAlign = 3
    TextMid = 4
    TextFit = 5
  End Enum

  Public Enum TextVerticalMode
    TextBase = 0
    TextBottom = 1
    TextVerticalMid = 2
    TextTop = 3
  End Enum

  Public Enum AttachmentPoint
    TopLeft = 1
    TopCenter = 2
    TopMid = 2
    TopRight = 3
    MiddleLeft = 4
    MiddleCenter = 5
    MiddleRight = 6
    BottomLeft = 7
    BottomCenter = 8
    BottomRight = 9
    BaseLeft = 30
    BaseCenter = 31
    BaseRight = 32
  End Enum

  Public Enum MlineJustification
    Top = 0
    Zero = 1
    Bottom = 2
  End Enum

  Partial Public MustInherit Class Entity
    Inherits DBObject
    Friend _Layer As String = ""
    Friend _Color As Color = Color.FromColorIndex(ColorMethod.ByLayer, 256)
    Friend _Linetype As String = "ByLayer"
    Friend _LinetypeScale As Double = 1
    Friend _Visible As Boolean = True
    Friend _LineWeight As LineWeight = LineWeight.ByLayer

    ''' <summary>The layer's name; in a drawing it must name one of its layers.</summary>
    Public Property Layer As String
      Get
        Return If(_Layer = "", "0", _Layer)
      End Get
      Set(value As String)
        If Database IsNot Nothing Then
          Dim r As SymbolTableRecord = CType(Database.RawObject(Database.LayerTableId), LayerTable).Find(value)
          If r Is Nothing Then Throw New Teigha.Runtime.Exception(ErrorStatus.KeyNotFound)
          value = r.Name
        End If
        _Layer = value
      End Set
    End Property
    Public Property LayerId As ObjectId
      Get
        If Database Is Nothing Then Return ObjectId.Null
        Dim r As SymbolTableRecord = CType(Database.RawObject(Database.LayerTableId), LayerTable).Find(Layer)
        Return If(r Is Nothing, ObjectId.Null, r.ObjectId)
      End Get
      Set(value As ObjectId)
        Dim r As LayerTableRecord = TryCast(value.Slot?.Obj, LayerTableRecord)
        If r Is Nothing Then Throw New Teigha.Runtime.Exception(ErrorStatus.InvalidInput)
        _Layer = r.Name
      End Set
    End Property
    Friend ReadOnly Property OnLockedLayer As Boolean
      Get
        Dim id As ObjectId = LayerId
        Return id.IsValid AndAlso CType(id.Slot.Obj, LayerTableRecord).IsLocked
      End Get
    End Property
    Public Property Color As Color
      Get
        Return _Color
      End Get
      Set(value As Color)
        _Color = value
      End Set
    End Property
    Public Property ColorIndex As Integer
      Get
        Return _Color.ColorIndex
      End Get
      Set(value As Integer)
        _Color = Color.FromColorIndex(ColorMethod.ByAci, CShort(value))
      End Set
    End Property
    Public Property Linetype As String
      Get
        Return _Linetype
      End Get
      Set(value As String)
        If Database IsNot Nothing AndAlso Not CType(Database.RawObject(Database.LinetypeTableId), LinetypeTable).Has(value) Then Throw New Teigha.Runtime.Exception(ErrorStatus.KeyNotFound)
        _Linetype = value
      End Set
    End Property
    Public Property LinetypeScale As Double
      Get
        Return _LinetypeScale
      End Get
      Set(value As Double)
        _LinetypeScale = value
      End Set
    End Property
    Public Property LineWeight As LineWeight
      Get
        Return _LineWeight
      End Get
      Set(value As LineWeight)
        _LineWeight = value
      End Set
    End Property
    Public Property Visible As Boolean
      Get
        Return _Visible
      End Get
      Set(value As Boolean)
        _Visible = value
      End Set
    End Property
    Public ReadOnly Property BlockId As ObjectId
      Get
        Return OwnerId
      End Get
    End Property
    ''' <summary>
    ''' Entities that do not override this throw eNotImplementedYet here, even those the host
    ''' measures without its modeller, such as ellipses, multiline text, dimensions and
    ''' multileaders. In the host, every one of them returns its extents.
    ''' </summary>
    Public Overridable ReadOnly Property GeometricExtents As Extents3d
      Get
        Throw New Teigha.Runtime.Exception(ErrorStatus.NotImplementedYet)
      End Get
    End Property
    Public Overridable Sub TransformBy(transform As Matrix3d)
      Throw New Teigha.Runtime.Exception(ErrorStatus.NotImplementedYet)
    End Sub
    Public Function GetTransformedCopy(transform As Matrix3d) As Entity
      Dim c As Entity = CType(Snapshot(), Entity)
      c.Slot = Nothing : c._OwnerHandle = 0 : c._ExtDict = ObjectId.Null
      c.TransformBy(transform)
      Return c
    End Function
    ''' <summary>The factor of a transform that keeps shapes (uniform scale, no shear); others throw eCannotScaleNonUniformly.</summary>
    Friend Shared Function UniformScale(m As Matrix3d) As Double
      If Not m.IsUniscaledOrtho Then Throw New Teigha.Runtime.Exception(ErrorStatus.CannotScaleNonUniformly)
      Return m.GetScale
    End Function
    ''' <summary>The angle in the XY plane that a transform adds to a direction of angle a.</summary>
    Friend Shared Function TurnAngle(m As Matrix3d, a As Double) As Double
      Dim v As Vector3d = New Vector3d(Math.Cos(a), Math.Sin(a), 0).TransformBy(m)
      Dim r As Double = Math.Atan2(v.Y, v.X)
      Return If(r < 0, r + 2 * Math.PI, r)
    End Function
    Friend Shared Function BoxOf(ParamArray pts() As Point3d) As Extents3d
      Dim e As New Extents3d
      For Each p As Point3d In pts
        e.AddPoint(p)
      Next
      Return e
    End Function
    ''' <summary>Extents of a circular arc in the XY plane from angle a0 counter-clockwise to a1.</summary>
    Friend Shared Function ArcBox(c As Point3d, r As Double, a0 As Double, a1 As Double) As Extents3d
      Dim e As Extents3d = BoxOf(New Point3d(c.X + r * Math.Cos(a0), c.Y + r * Math.Sin(a0), c.Z), New Point3d(c.X + r * Math.Cos(a1), c.Y + r * Math.Sin(a1), c.Z))
      Dim sweep As Double = a1 - a0
      While sweep <= 0 : sweep += 2 * Math.PI : End While
      For k As Integer = 0 To 7
        Dim q As Double = k * Math.PI / 2
        Dim d As Double = q - a0
        While d < 0 : d += 2 * Math.PI : End While
        If d <= sweep Then e.AddPoint(New Point3d(c.X + r * Math.Cos(q), c.Y + r * Math.Sin(q), c.Z))
      Next
      Return e
    End Function
  End Class

  Partial Public MustInherit Class Curve
    Inherits Entity
    Public Overridable Property StartPoint As Point3d
      Get
        Throw New Teigha.Runtime.Exception(ErrorStatus.NotImplementedYet)
      End Get
      Set(value As Point3d)
        Throw New Teigha.Runtime.Exception(ErrorStatus.NotImplementedYet)
      End Set
    End Property
    Public Overridable Property EndPoint As Point3d
      Get
        Throw New Teigha.Runtime.Exception(ErrorStatus.NotImplementedYet)
      End Get
      Set(value As Point3d)
        Throw New Teigha.Runtime.Exception(ErrorStatus.NotImplementedYet)
      End Set
    End Property
    Public Overridable ReadOnly Property StartParam As Double
      Get
        Return 0
      End Get
    End Property
    Public Overridable ReadOnly Property EndParam As Double
      Get
        Throw New Teigha.Runtime.Exception(ErrorStatus.NotImplementedYet)
      End Get
    End Property
    Public Overridable Function GetDistanceAtParameter(param As Double) As Double
      Throw New Teigha.Runtime.Exception(ErrorStatus.NotImplementedYet)
    End Function
    Public Overridable ReadOnly Property Area As Double
      Get
        Throw New Teigha.Runtime.Exception(ErrorStatus.NotImplementedYet)
      End Get
    End Property
    Public Overridable Property Closed As Boolean
      Get
        Return False
      End Get
      Set(value As Boolean)
        Throw New Teigha.Runtime.Exception(ErrorStatus.NotApplicable)
      End Set
    End Property
    ''' <summary>
    ''' This is fixed at true for any curve that does not override it, including splines and
    ''' ellipses. In the host, a spline whose points leave one plane reports false.
    ''' </summary>
    Public Overridable ReadOnly Property IsPlanar As Boolean
      Get
        Return True
      End Get
    End Property
  End Class

  Partial Public Class Line
    Inherits Curve
    Friend _Start As Point3d
    Friend _End As Point3d
    Public Property Thickness As Double
    Public Property Normal As Vector3d = Vector3d.ZAxis
    Public Sub New()
    End Sub
    Public Sub New(pointer1 As Point3d, pointer2 As Point3d)
      _Start = pointer1 : _End = pointer2
    End Sub
    Public Overrides Property StartPoint As Point3d
      Get
        Return _Start
      End Get
      Set(value As Point3d)
        _Start = value
      End Set
    End Property
    Public Overrides Property EndPoint As Point3d
      Get
        Return _End
      End Get
      Set(value As Point3d)
        _End = value
      End Set
    End Property
    Public ReadOnly Property Length As Double
      Get
        Return _Start.DistanceTo(_End)
      End Get
    End Property
    Public ReadOnly Property Delta As Vector3d
      Get
        Return _Start.GetVectorTo(_End)
      End Get
    End Property
    Public ReadOnly Property Angle As Double
      Get
        Dim a As Double = Math.Atan2(_End.Y - _Start.Y, _End.X - _Start.X)
        Return If(a < 0, a + 2 * Math.PI, a)
      End Get
    End Property
    Public Overrides ReadOnly Property EndParam As Double
      Get
        Return Length
      End Get
    End Property
    Public Overrides Function GetDistanceAtParameter(param As Double) As Double
      Return param
    End Function
    Public Overrides ReadOnly Property Area As Double
      Get
        Return 0
      End Get
    End Property
    Public Overrides ReadOnly Property GeometricExtents As Extents3d
      Get
        Return BoxOf(_Start, _End)
      End Get
    End Property
    ''' <summary>
    ''' Only the two end points move; Normal and Thickness are left as they were. The host's line
    ''' carries its normal through the transform as well.
    ''' </summary>
    Public Overrides Sub TransformBy(transform As Matrix3d)
      _Start = _Start.TransformBy(transform) : _End = _End.TransformBy(transform)
    End Sub
  End Class

  Partial Public Class Circle
    Inherits Curve
    Public Property Center As Point3d
    Public Property Radius As Double
    Public Property Normal As Vector3d = Vector3d.ZAxis
    Public Property Thickness As Double
    Public Sub New()
    End Sub
    Public Sub New(center As Point3d, normal As Vector3d, radius As Double)
      Me.Center = center : Me.Normal = normal : Me.Radius = radius
    End Sub
    Public Property Diameter As Double
      Get
        Return Radius * 2
      End Get
      Set(value As Double)
        Radius = value / 2
      End Set
    End Property
    Public ReadOnly Property Circumference As Double
      Get
        Return 2 * Math.PI * Radius
      End Get
    End Property
    Public Overrides ReadOnly Property Area As Double
      Get
        Return Math.PI * Radius * Radius
      End Get
    End Property
    Public Overrides Property Closed As Boolean
      Get
        Return True
      End Get
      Set(value As Boolean)
        Throw New Teigha.Runtime.Exception(ErrorStatus.NotApplicable)
      End Set
    End Property
    Public Overrides ReadOnly Property EndParam As Double
      Get
        Return 2 * Math.PI
      End Get
    End Property
    Public Overrides Function GetDistanceAtParameter(param As Double) As Double
      Return param * Radius
    End Function
    ''' <summary>
    ''' The box is always square in world X and Y around Center, and Normal is ignored. For a tilted
    ''' circle the host gives the box of the tilted circle instead.
    ''' </summary>
    Public Overrides ReadOnly Property GeometricExtents As Extents3d
      Get
        Return BoxOf(Center - New Vector3d(Radius, Radius, 0), Center + New Vector3d(Radius, Radius, 0))
      End Get
    End Property
    Public Overrides Sub TransformBy(transform As Matrix3d)
      Dim s As Double = UniformScale(transform)
      Center = Center.TransformBy(transform)
      Radius *= s
      Normal = Normal.TransformBy(transform).GetNormal
    End Sub
  End Class

  Partial Public Class Arc
    Inherits Curve
    Public Property Center As Point3d
    Public Property Radius As Double
    Public Property StartAngle As Double
    Public Property EndAngle As Double
    Public Property Normal As Vector3d = Vector3d.ZAxis
    Public Property Thickness As Double
    Public Sub New()
    End Sub
    Public Sub New(center As Point3d, radius As Double, startAngle As Double, endAngle As Double)
      Me.Center = center : Me.Radius = radius : Me.StartAngle = startAngle : Me.EndAngle = endAngle
    End Sub
    Public ReadOnly Property TotalAngle As Double
      Get
        Dim a As Double = EndAngle - StartAngle
        While a <= 0 : a += 2 * Math.PI : End While
        Return a
      End Get
    End Property
    Public ReadOnly Property Length As Double
      Get
        Return TotalAngle * Radius
      End Get
    End Property
    Public Overrides Property StartPoint As Point3d
      Get
        Return GetPointAtParameter(StartAngle)
      End Get
      Set(value As Point3d)
        Throw New Teigha.Runtime.Exception(ErrorStatus.NotApplicable)
      End Set
    End Property
    Public Overrides Property EndPoint As Point3d
      Get
        Return GetPointAtParameter(EndAngle)
      End Get
      Set(value As Point3d)
        Throw New Teigha.Runtime.Exception(ErrorStatus.NotApplicable)
      End Set
    End Property
    Public Overrides ReadOnly Property StartParam As Double
      Get
        Return StartAngle
      End Get
    End Property
    Public Overrides ReadOnly Property EndParam As Double
      Get
        Return StartAngle + TotalAngle
      End Get
    End Property
    Public Overrides Function GetDistanceAtParameter(param As Double) As Double
      Return (param - StartAngle) * Radius
    End Function
    Public Overrides ReadOnly Property GeometricExtents As Extents3d
      Get
        Return ArcBox(Center, Radius, StartAngle, EndAngle)
      End Get
    End Property
    ''' <summary>
    ''' The angles are measured in world XY, and Normal and Thickness are not changed. A transform
    ''' that tilts the arc's plane therefore gives a different result than in the host, which
    ''' carries the normal along.
    ''' </summary>
    Public Overrides Sub TransformBy(transform As Matrix3d)
      Dim s As Double = UniformScale(transform)
      Dim a0 As Double = TurnAngle(transform, StartAngle), a1 As Double = TurnAngle(transform, EndAngle)
      Dim ax As Vector3d = Vector3d.XAxis.TransformBy(transform), ay As Vector3d = Vector3d.YAxis.TransformBy(transform)
      ' A mirror turns the arc's direction round: start and end change places.
      If ax.X * ay.Y - ax.Y * ay.X < 0 Then
        StartAngle = a1 : EndAngle = a0
      Else
        StartAngle = a0 : EndAngle = a1
      End If
      Center = Center.TransformBy(transform)
      Radius *= s
    End Sub
  End Class

  Partial Public Class Ellipse
    Inherits Curve
    Public Property Center As Point3d
    Public Property MajorAxis As Vector3d = Vector3d.XAxis
    Public Property RadiusRatio As Double = 1
    Public Property StartAngle As Double
    Public Property EndAngle As Double = 2 * Math.PI
    Public Property Normal As Vector3d = Vector3d.ZAxis
    Public Overrides Sub TransformBy(transform As Matrix3d)
      UniformScale(transform)
      Center = Center.TransformBy(transform)
      MajorAxis = MajorAxis.TransformBy(transform)
      Normal = Normal.TransformBy(transform).GetNormal
    End Sub
  End Class

  ''' <summary>Single-line text. The stand-in's font is fixed-pitch: each glyph is height x width factor wide.</summary>
  Partial Public Class DBText
    Inherits Entity
    Friend _Position As Point3d
    Friend _Alignment As Point3d
    Public Property Height As Double = 0.2
    Public Property Rotation As Double
    Public Property WidthFactor As Double = 1
    Public Property Oblique As Double
    Public Property TextString As String = ""
    Public Property TextStyleId As ObjectId
    Public Property HorizontalMode As TextHorizontalMode = TextHorizontalMode.TextLeft
    Public Property VerticalMode As TextVerticalMode = TextVerticalMode.TextBase
    Public Property Normal As Vector3d = Vector3d.ZAxis
    Public Property Thickness As Double
    Public Property IsMirroredInX As Boolean
    Public Property IsMirroredInY As Boolean
    Public Property Position As Point3d
      Get
        Return _Position
      End Get
      Set(value As Point3d)
        _Position = value
      End Set
    End Property
    Public Property AlignmentPoint As Point3d
      Get
        Return _Alignment
      End Get
      Set(value As Point3d)
        _Alignment = value
      End Set
    End Property
    Public ReadOnly Property IsDefaultAlignment As Boolean
      Get
        Return HorizontalMode = TextHorizontalMode.TextLeft AndAlso VerticalMode = TextVerticalMode.TextBase
      End Get
    End Property
    Friend Overrides ReadOnly Property ClassName As String
      Get
        Return "AcDbText"
      End Get
    End Property
    Friend Overrides ReadOnly Property DxfName As String
      Get
        Return "TEXT"
      End Get
    End Property
    Public Overrides ReadOnly Property GeometricExtents As Extents3d
      Get
        Dim w As Double = Height * WidthFactor * TextString.Length
        Dim m As Matrix3d = Matrix3d.Rotation(Rotation, Vector3d.ZAxis, _Position)
        Return BoxOf(_Position.TransformBy(m), (_Position + New Vector3d(w, 0, 0)).TransformBy(m),
                     (_Position + New Vector3d(0, Height, 0)).TransformBy(m), (_Position + New Vector3d(w, Height, 0)).TransformBy(m))
      End Get
    End Property
    Public Overrides Sub TransformBy(transform As Matrix3d)
      Dim s As Double = UniformScale(transform)
      Rotation = TurnAngle(transform, Rotation)
      _Position = _Position.TransformBy(transform)
      _Alignment = _Alignment.TransformBy(transform)
      Height *= s
    End Sub
  End Class

  Partial Public Class AttributeReference
    Inherits DBText
    Public Property Tag As String = ""
    Public Property Invisible As Boolean
    Friend Overrides ReadOnly Property ClassName As String
      Get
        Return "AcDbAttribute"
      End Get
    End Property
    Friend Overrides ReadOnly Property DxfName As String
      Get
        Return "ATTRIB"
      End Get
    End Property
  End Class

  Partial Public Class MText
    Inherits Entity
    Public Property Location As Point3d
    Public Property TextHeight As Double = 0.2
    Public Property Width As Double
    Public Property Rotation As Double
    Public Property Contents As String = ""
    Public Property Attachment As AttachmentPoint = AttachmentPoint.TopLeft
    Public Property TextStyleId As ObjectId
    Public Property Normal As Vector3d = Vector3d.ZAxis
    ''' <summary>The contents without formatting codes: \P is a new line, {\code;...} groups lose their codes.</summary>
    Public ReadOnly Property Text As String
      Get
        Dim s As String = Contents.Replace("\P", vbCrLf)
        s = Text2Plain(s)
        Return s
      End Get
    End Property
    Private Shared Function Text2Plain(s As String) As String
      s = System.Text.RegularExpressions.Regex.Replace(s, "\\[A-Za-z][^;\\{}]*;", "")
      Return s.Replace("{", "").Replace("}", "")
    End Function
    Friend Overrides ReadOnly Property DxfName As String
      Get
        Return "MTEXT"
      End Get
    End Property
    Public Overrides Sub TransformBy(transform As Matrix3d)
      Dim s As Double = UniformScale(transform)
      Rotation = TurnAngle(transform, Rotation)
      Location = Location.TransformBy(transform)
      TextHeight *= s : Width *= s
    End Sub
  End Class

  Partial Public Class DBPoint
    Inherits Entity
    Public Property Position As Point3d
    Public Sub New()
    End Sub
    Public Sub New(position As Point3d)
      Me.Position = position
    End Sub
    Friend Overrides ReadOnly Property ClassName As String
      Get
        Return "AcDbPoint"
      End Get
    End Property
    Friend Overrides ReadOnly Property DxfName As String
      Get
        Return "POINT"
      End Get
    End Property
    Public Overrides ReadOnly Property GeometricExtents As Extents3d
      Get
        Return BoxOf(Position)
      End Get
    End Property
    Public Overrides Sub TransformBy(transform As Matrix3d)
      Position = Position.TransformBy(transform)
    End Sub
  End Class

  Partial Public Class AttributeCollection
    Implements IEnumerable(Of ObjectId)
    Private ReadOnly _owner As BlockReference
    Friend Sub New(owner As BlockReference)
      _owner = owner
    End Sub
    Public ReadOnly Property Count As Integer
      Get
        Return _owner._Attributes.Count
      End Get
    End Property
    Public Function AppendAttribute(att As AttributeReference) As ObjectId
      Dim db As Database = _owner.Database
      If db Is Nothing Then Throw New Teigha.Runtime.Exception(ErrorStatus.NullObjectId)
      Dim id As ObjectId = db.AddObject(att, _owner.Handle.Value)
      _owner._Attributes.Add(id)
      Return id
    End Function
    Public Function GetEnumerator() As IEnumerator(Of ObjectId) Implements IEnumerable(Of ObjectId).GetEnumerator
      Return _owner._Attributes.Where(Function(i) i.IsValid AndAlso Not i.IsErased).ToList.GetEnumerator
    End Function
    Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
      Return GetEnumerator()
    End Function
  End Class

  Partial Public Class BlockReference
    Inherits Entity
    Friend _Attributes As New List(Of ObjectId)
    Public Property Position As Point3d
    Public Property Rotation As Double
    Public Property ScaleFactors As Scale3d = New Scale3d(1)
    Public Property Normal As Vector3d = Vector3d.ZAxis
    Public Property BlockTableRecord As ObjectId
    Friend Sub New()
    End Sub
    Public Sub New(position As Point3d, blockTableRecord As ObjectId)
      Me.Position = position : Me.BlockTableRecord = blockTableRecord
    End Sub
    Public ReadOnly Property Name As String
      Get
        Return CType(BlockTableRecord.Slot.Obj, BlockTableRecord).Name
      End Get
    End Property
    Public ReadOnly Property AttributeCollection As AttributeCollection
      Get
        Return New AttributeCollection(Me)
      End Get
    End Property
    ''' <summary>
    ''' Normal plays no part in this matrix, so the block is placed as if its normal were the Z
    ''' axis. The host's block transform also includes the reference's own coordinate system.
    ''' </summary>
    Public ReadOnly Property BlockTransform As Matrix3d
      Get
        Dim btr As BlockTableRecord = CType(BlockTableRecord.Slot.Obj, BlockTableRecord)
        Return Matrix3d.Displacement(Point3d.Origin.GetVectorTo(Position)) * Matrix3d.Rotation(Rotation, Vector3d.ZAxis, Point3d.Origin) *
          Matrix3d.Scaling(ScaleFactors, Point3d.Origin) * Matrix3d.Displacement(btr.Origin.GetVectorTo(Point3d.Origin))
      End Get
    End Property
    Friend Overrides ReadOnly Property DxfName As String
      Get
        Return "INSERT"
      End Get
    End Property
    Public Overrides ReadOnly Property GeometricExtents As Extents3d
      Get
        Dim e As New Extents3d, m As Matrix3d = BlockTransform, any As Boolean
        For Each id As ObjectId In CType(BlockTableRecord.Slot.Obj, BlockTableRecord)
          Dim x As Extents3d = CType(id.Slot.Obj, Entity).GeometricExtents
          x.TransformBy(m) : e.AddExtents(x) : any = True
        Next
        For Each id As ObjectId In AttributeCollection
          e.AddExtents(CType(id.Slot.Obj, Entity).GeometricExtents) : any = True
        Next
        If Not any Then Throw New Teigha.Runtime.Exception(ErrorStatus.InvalidExtents)
        Return e
      End Get
    End Property
    Public Overrides Sub TransformBy(transform As Matrix3d)
      Dim s As Double = UniformScale(transform)
      Rotation = TurnAngle(transform, Rotation)
      Position = Position.TransformBy(transform)
      ScaleFactors = ScaleFactors * s
      For Each id As ObjectId In AttributeCollection
        CType(id.Slot.Obj, Entity).TransformBy(transform)
      Next
    End Sub
  End Class

  Partial Public Class MInsertBlock
    Inherits BlockReference
    ''' <summary>
    ''' Columns, Rows and the two spacings are only stored. Extents and transforms use the
    ''' single-insert code of BlockReference, so only the first copy of the grid is counted. The
    ''' host's extents span the whole array.
    ''' </summary>
    Public Property Columns As Integer = 1
    Public Property Rows As Integer = 1
    Public Property ColumnSpacing As Double
    Public Property RowSpacing As Double
    Friend Sub New()
    End Sub
    Public Sub New(position As Point3d, blockTableRecord As ObjectId, columns As Integer, rows As Integer, columnSpacing As Double, rowSpacing As Double)
      MyBase.New(position, blockTableRecord)
      Me.Columns = columns : Me.Rows = rows : Me.ColumnSpacing = columnSpacing : Me.RowSpacing = rowSpacing
    End Sub
  End Class

  ''' <summary>Base of the four-cornered entities (3D face, solid, trace).</summary>
  Partial Public MustInherit Class FourPointEntity
    Inherits Entity
    Friend _Points As New List(Of Point3d) From {Point3d.Origin, Point3d.Origin, Point3d.Origin, Point3d.Origin}
    Friend Function PointAt(i As Short) As Point3d
      If i < 0 OrElse i > 3 Then Throw New Teigha.Runtime.Exception(ErrorStatus.InvalidIndex)
      Return _Points(i)
    End Function
    Friend Sub SetAt(i As Short, p As Point3d)
      If i < 0 OrElse i > 3 Then Throw New Teigha.Runtime.Exception(ErrorStatus.InvalidIndex)
      _Points(i) = p
    End Sub
    Public Overrides ReadOnly Property GeometricExtents As Extents3d
      Get
        Return BoxOf(_Points.ToArray)
      End Get
    End Property
    Public Overrides Sub TransformBy(transform As Matrix3d)
      _Points = _Points.Select(Function(p) p.TransformBy(transform)).ToList
    End Sub
  End Class

  Partial Public Class Face
    Inherits FourPointEntity
    Public Function GetVertexAt(index As Short) As Point3d
      Return PointAt(index)
    End Function
    Public Sub SetVertexAt(index As Short, point As Point3d)
      SetAt(index, point)
    End Sub
    Friend Overrides ReadOnly Property DxfName As String
      Get
        Return "3DFACE"
      End Get
    End Property
  End Class

  Partial Public Class Solid
    Inherits FourPointEntity
    Public Function GetPointAt(index As Short) As Point3d
      Return PointAt(index)
    End Function
    Public Sub SetPointAt(index As Short, point As Point3d)
      SetAt(index, point)
    End Sub
    Friend Overrides ReadOnly Property ClassName As String
      Get
        Return "AcDbSolid"
      End Get
    End Property
  End Class

  Partial Public Class Trace
    Inherits FourPointEntity
    Public Function GetPointAt(index As Short) As Point3d
      Return PointAt(index)
    End Function
    Public Sub SetPointAt(index As Short, point As Point3d)
      SetAt(index, point)
    End Sub
  End Class

  Partial Public Class Hatch
    Inherits Entity
  End Class

  Partial Public Class Region
    Inherits Entity
  End Class

  Partial Public Structure Solid3dMassProperties
    Public ReadOnly Property Volume As Double
    Public ReadOnly Property Centroid As Point3d
    Public ReadOnly Property MomentsOfIntertia As Vector3d
    Public ReadOnly Property PrincipalMoments As Vector3d
    Public ReadOnly Property ProductsOfIntertia As Vector3d
    Public ReadOnly Property RadiiOfGyration As Vector3d
  End Structure

  Partial Public Class Solid3d
    Inherits Entity
    Friend Overrides ReadOnly Property ClassName As String
      Get
        Return "AcDb3dSolid"
      End Get
    End Property
    Friend Overrides ReadOnly Property DxfName As String
      Get
        Return "3DSOLID"
      End Get
    End Property
    Public ReadOnly Property Area As Double
      Get
        Throw New Teigha.Runtime.Exception(ErrorStatus.NotImplementedYet)
      End Get
    End Property
    Public ReadOnly Property MassProperties As Solid3dMassProperties
      Get
        Throw New Teigha.Runtime.Exception(ErrorStatus.NotImplementedYet)
      End Get
    End Property
  End Class

  Partial Public MustInherit Class Dimension
    Inherits Entity
    Public Property TextRotation As Double
    Friend Overrides ReadOnly Property DxfName As String
      Get
        Return "DIMENSION"
      End Get
    End Property
  End Class

  Partial Public Class MLeader
    Inherits Entity
    Friend Overrides ReadOnly Property DxfName As String
      Get
        Return "MULTILEADER"
      End Get
    End Property
  End Class

  Partial Public Class RasterImageDef
    Inherits DBObject
    Public Property SourceFileName As String = ""
    Public Property ActiveFileName As String = ""
    Public Property FileType As String = ""
    Public Property Size As Vector2d
    Public Property ColorDepth As Integer
    Friend Overrides ReadOnly Property DxfName As String
      Get
        Return "IMAGEDEF"
      End Get
    End Property
  End Class

  ''' <summary>An image placed by its lower-left corner and its U (width) and V (height) vectors.</summary>
  Partial Public Class RasterImage
    Inherits Entity
    Public Property ImageDefId As ObjectId
    Public Property Origin As Point3d
    Public Property U As Vector3d = Vector3d.XAxis
    Public Property V As Vector3d = Vector3d.YAxis
    Public Property Brightness As SByte = 50
    Public Property Contrast As SByte = 50
    Public Property Fade As SByte = 0
    Public Property IsClipped As Boolean
    Public Property ImageTransparency As Boolean
    Public ReadOnly Property Transparency As Boolean
      Get
        Return ImageTransparency
      End Get
    End Property
    Public ReadOnly Property Scale As Vector3d
      Get
        Return New Vector3d(U.Length, V.Length, 0)
      End Get
    End Property
    Friend Overrides ReadOnly Property DxfName As String
      Get
        Return "IMAGE"
      End Get
    End Property
    Public Overrides ReadOnly Property GeometricExtents As Extents3d
      Get
        Return BoxOf(Origin, Origin + U, Origin + V, Origin + U + V)
      End Get
    End Property
    Public Overrides Sub TransformBy(transform As Matrix3d)
      Origin = Origin.TransformBy(transform) : U = U.TransformBy(transform) : V = V.TransformBy(transform)
    End Sub
  End Class

  Partial Public Class Mline
    Inherits Entity
    Friend _Vertices As New List(Of Point3d)
    Public Property Scale As Double = 1
    Public Property Justification As MlineJustification = MlineJustification.Top
    Public Property IsClosed As Boolean
    Public Property Normal As Vector3d = Vector3d.ZAxis
    Public ReadOnly Property NumberOfVertices As Integer
      Get
        Return _Vertices.Count
      End Get
    End Property
    Public Sub AppendSegment(newVertex As Point3d)
      _Vertices.Add(newVertex)
    End Sub
    Public Function VertexAt(index As Integer) As Point3d
      Return _Vertices(index)
    End Function
    Public Sub MoveVertexAt(index As Integer, newPosition As Point3d)
      _Vertices(index) = newPosition
    End Sub
    Public Overrides ReadOnly Property GeometricExtents As Extents3d
      Get
        Return BoxOf(_Vertices.ToArray)
      End Get
    End Property
    Public Overrides Sub TransformBy(transform As Matrix3d)
      Dim s As Double = UniformScale(transform)
      _Vertices = _Vertices.Select(Function(p) p.TransformBy(transform)).ToList
      Scale *= s
    End Sub
  End Class

  ''' <summary>The lightweight polyline: 2D vertices with bulges and widths at one elevation.</summary>
  Partial Public Class Polyline
    Inherits Curve
    Friend _Points As New List(Of Point2d)
    Friend _Bulges As New List(Of Double)
    Friend _StartWidths As New List(Of Double)
    Friend _EndWidths As New List(Of Double)
    Friend _Closed As Boolean
    Public Property Elevation As Double
    Public Property Thickness As Double
    Public Property Plinegen As Boolean
    Public Property Normal As Vector3d = Vector3d.ZAxis
    Public Sub New()
    End Sub
    Public Sub New(vertices As Integer)
    End Sub
    Public ReadOnly Property NumberOfVertices As Integer
      Get
        Return _Points.Count
      End Get
    End Property
    Public Sub AddVertexAt(index As Integer, pt As Point2d, bulge As Double, startWidth As Double, endWidth As Double)
      _Points.Insert(index, pt) : _Bulges.Insert(index, bulge) : _StartWidths.Insert(index, startWidth) : _EndWidths.Insert(index, endWidth)
    End Sub
    Public Sub RemoveVertexAt(index As Integer)
      _Points.RemoveAt(index) : _Bulges.RemoveAt(index) : _StartWidths.RemoveAt(index) : _EndWidths.RemoveAt(index)
    End Sub
    Public Function GetPoint2dAt(index As Integer) As Point2d
      Return _Points(index)
    End Function
    ''' <summary>A vertex in world coordinates: its 2D point and the elevation are in the polyline's own system (axes by the arbitrary-axis rule from Normal).</summary>
    Public Function GetPoint3dAt(index As Integer) As Point3d
      Dim Pln As New Plane(Point3d.Origin, Normal)
      Return Point3d.Origin + Pln.UAxis * _Points(index).X + Pln.VAxis * _Points(index).Y + Pln.Normal * Elevation
    End Function
    Public Sub SetPointAt(index As Integer, pt As Point2d)
      _Points(index) = pt
    End Sub
    Public Function GetBulgeAt(index As Integer) As Double
      Return _Bulges(index)
    End Function
    Public Sub SetBulgeAt(index As Integer, bulge As Double)
      _Bulges(index) = bulge
    End Sub
    Public Overrides Property Closed As Boolean
      Get
        Return _Closed
      End Get
      Set(value As Boolean)
        _Closed = value
      End Set
    End Property
    Public Sub SetClosed(value As Boolean)
      _Closed = value
    End Sub
    Public ReadOnly Property HasBulges As Boolean
      Get
        Return _Bulges.Any(Function(b) b <> 0)
      End Get
    End Property
    Public ReadOnly Property HasWidth As Boolean
      Get
        Return _StartWidths.Any(Function(w) w <> 0) OrElse _EndWidths.Any(Function(w) w <> 0)
      End Get
    End Property
    ''' <summary>The one width of every segment; segments of differing widths throw eNotApplicable.</summary>
    Public Property ConstantWidth As Double
      Get
        Dim all As List(Of Double) = _StartWidths.Concat(_EndWidths).Distinct.ToList
        If all.Count > 1 Then Throw New Teigha.Runtime.Exception(ErrorStatus.NotApplicable)
        Return If(all.Count = 0, 0, all(0))
      End Get
      Set(value As Double)
        For i As Integer = 0 To _Points.Count - 1
          _StartWidths(i) = value : _EndWidths(i) = value
        Next
      End Set
    End Property
    Private ReadOnly Property SegmentCount As Integer
      Get
        If _Points.Count < 2 Then Return 0
        Return If(_Closed, _Points.Count, _Points.Count - 1)
      End Get
    End Property
    Private Function SegmentLength(i As Integer) As Double
      Dim a As Point2d = _Points(i), b As Point2d = _Points((i + 1) Mod _Points.Count)
      Dim c As Double = a.GetDistanceTo(b), bu As Double = _Bulges(i)
      If bu = 0 Then Return c
      Dim theta As Double = 4 * Math.Atan(Math.Abs(bu))
      Return theta * c / (2 * Math.Sin(theta / 2))
    End Function
    Public Overrides Property StartPoint As Point3d
      Get
        Return GetPoint3dAt(0)
      End Get
      Set(value As Point3d)
        SetPointAt(0, New Point2d(value.X, value.Y))
      End Set
    End Property
    Public Overrides Property EndPoint As Point3d
      Get
        Return GetPoint3dAt(If(_Closed, 0, _Points.Count - 1))
      End Get
      Set(value As Point3d)
        SetPointAt(_Points.Count - 1, New Point2d(value.X, value.Y))
      End Set
    End Property
    Public Overrides ReadOnly Property EndParam As Double
      Get
        Return SegmentCount
      End Get
    End Property
    Public Overrides Function GetDistanceAtParameter(param As Double) As Double
      If param < 0 OrElse param > SegmentCount Then Throw New Teigha.Runtime.Exception(ErrorStatus.InvalidInput)
      Dim d As Double = 0, i As Integer = 0
      While i + 1 <= param
        d += SegmentLength(i) : i += 1
      End While
      If param > i Then d += (param - i) * SegmentLength(i)
      Return d
    End Function
    Public ReadOnly Property Length As Double
      Get
        Return GetDistanceAtParameter(EndParam)
      End Get
    End Property
    ''' <summary>The enclosed area (closing segment implied): straight part by the shoelace rule, plus each bulge's circular segment.</summary>
    Public Overrides ReadOnly Property Area As Double
      Get
        Dim n As Integer = _Points.Count
        If n < 3 AndAlso Not HasBulges Then Return 0
        Dim s As Double = 0
        For i As Integer = 0 To n - 1
          Dim a As Point2d = _Points(i), b As Point2d = _Points((i + 1) Mod n)
          s += a.X * b.Y - b.X * a.Y
        Next
        s /= 2
        For i As Integer = 0 To n - 1
          If _Bulges(i) = 0 OrElse (Not _Closed AndAlso i = n - 1) Then Continue For
          Dim c As Double = _Points(i).GetDistanceTo(_Points((i + 1) Mod n))
          Dim theta As Double = 4 * Math.Atan(Math.Abs(_Bulges(i)))
          Dim r As Double = c / (2 * Math.Sin(theta / 2))
          s += Math.Sign(_Bulges(i)) * r * r * (theta - Math.Sin(theta)) / 2
        Next
        Return Math.Abs(s)
      End Get
    End Property
    Public Overrides ReadOnly Property GeometricExtents As Extents3d
      Get
        Dim e As New Extents3d
        For i As Integer = 0 To _Points.Count - 1
          e.AddPoint(GetPoint3dAt(i))
        Next
        For i As Integer = 0 To SegmentCount - 1
          If _Bulges(i) = 0 Then Continue For
          Dim a As Point2d = _Points(i), b As Point2d = _Points((i + 1) Mod _Points.Count)
          Dim theta As Double = 4 * Math.Atan(_Bulges(i))
          Dim c As Double = a.GetDistanceTo(b), r As Double = c / (2 * Math.Sin(Math.Abs(theta) / 2))
          Dim mx As Double = (a.X + b.X) / 2, my As Double = (a.Y + b.Y) / 2
          Dim h As Double = r * Math.Cos(theta / 2) * Math.Sign(theta)
          Dim nx As Double = -(b.Y - a.Y) / c, ny As Double = (b.X - a.X) / c
          Dim cx As Double = mx + nx * h, cy As Double = my + ny * h
          Dim a0 As Double = Math.Atan2(a.Y - cy, a.X - cx), a1 As Double = Math.Atan2(b.Y - cy, b.X - cx)
          If theta < 0 Then Dim t As Double = a0 : a0 = a1 : a1 = t
          e.AddExtents(ArcBox(New Point3d(cx, cy, Elevation), r, a0, a1))
        Next
        If _Points.Count = 0 Then Throw New Teigha.Runtime.Exception(ErrorStatus.InvalidExtents)
        Return e
      End Get
    End Property
    ''' <summary>
    ''' Each 2D vertex is taken as world X and Y at Elevation, and Normal is never changed. After a
    ''' transform that tilts the plane, the vertices are flattened onto world XY and the new Z of
    ''' vertex 0 becomes the elevation. The host instead moves the whole plane together with its
    ''' normal.
    ''' </summary>
    Public Overrides Sub TransformBy(transform As Matrix3d)
      Dim s As Double = UniformScale(transform)
      For i As Integer = 0 To _Points.Count - 1
        Dim p As Point3d = New Point3d(_Points(i).X, _Points(i).Y, Elevation).TransformBy(transform)
        _Points(i) = New Point2d(p.X, p.Y)
        _StartWidths(i) *= s : _EndWidths(i) *= s
        If i = 0 Then Elevation = p.Z
      Next
    End Sub
  End Class

  ''' <summary>Base of the polylines whose vertices are objects of their own (2D, 3D, mesh).</summary>
  Partial Public MustInherit Class VertexPolyline
    Inherits Curve
    Implements IEnumerable(Of ObjectId)
    Friend _Vertices As New List(Of ObjectId)
    Friend _Closed As Boolean
    Friend Function AppendVertexObject(v As Entity) As ObjectId
      If Database Is Nothing Then Throw New Teigha.Runtime.Exception(ErrorStatus.NullObjectId)
      Dim id As ObjectId = Database.AddObject(v, Slot.Handle)
      _Vertices.Add(id)
      Return id
    End Function
    Friend MustOverride Function VertexPosition(v As Entity) As Point3d
    Friend Overridable Function Positions() As List(Of Point3d)
      Return Me.Where(Function(i) Not TypeOf i.Slot.Obj Is FaceRecord).Select(Function(i) VertexPosition(CType(i.Slot.Obj, Entity))).ToList
    End Function
    Public Overrides Property Closed As Boolean
      Get
        Return _Closed
      End Get
      Set(value As Boolean)
        _Closed = value
      End Set
    End Property
    Public Sub SetClosed(value As Boolean)
      _Closed = value
    End Sub
    Public Overrides ReadOnly Property EndParam As Double
      Get
        Dim n As Integer = Positions.Count
        Return If(n < 2, 0, If(_Closed, n, n - 1))
      End Get
    End Property
    Public Overrides Function GetDistanceAtParameter(param As Double) As Double
      Dim p As List(Of Point3d) = Positions()
      If _Closed AndAlso p.Count > 0 Then p.Add(p(0))
      If param < 0 OrElse param > Math.Max(0, p.Count - 1) Then Throw New Teigha.Runtime.Exception(ErrorStatus.InvalidInput)
      Dim d As Double = 0, i As Integer = 0
      While i + 1 <= param
        d += p(i).DistanceTo(p(i + 1)) : i += 1
      End While
      If param > i Then d += (param - i) * p(i).DistanceTo(p(i + 1))
      Return d
    End Function
    ''' <summary>The area of the outline projected on the XY plane (shoelace rule).</summary>
    Public Overrides ReadOnly Property Area As Double
      Get
        Dim p As List(Of Point3d) = Positions(), s As Double = 0
        For i As Integer = 0 To p.Count - 1
          Dim a As Point3d = p(i), b As Point3d = p((i + 1) Mod p.Count)
          s += a.X * b.Y - b.X * a.Y
        Next
        Return Math.Abs(s / 2)
      End Get
    End Property
    Public Overrides ReadOnly Property IsPlanar As Boolean
      Get
        Dim p As List(Of Point3d) = Positions()
        If p.Count < 4 Then Return True
        Dim n As Vector3d = p(0).GetVectorTo(p(1)).CrossProduct(p(0).GetVectorTo(p(2)))
        If n.Length = 0 Then Return True
        Return p.All(Function(q) Math.Abs(p(0).GetVectorTo(q).DotProduct(n.GetNormal)) < 0.000000001)
      End Get
    End Property
    Public Overrides ReadOnly Property GeometricExtents As Extents3d
      Get
        Dim p As List(Of Point3d) = Positions()
        If p.Count = 0 Then Throw New Teigha.Runtime.Exception(ErrorStatus.InvalidExtents)
        Return BoxOf(p.ToArray)
      End Get
    End Property
    Public Overrides Sub TransformBy(transform As Matrix3d)
      For Each id As ObjectId In Me
        CType(id.Slot.Obj, Entity).TransformBy(transform)
      Next
    End Sub
    Public Function GetEnumerator() As IEnumerator(Of ObjectId) Implements IEnumerable(Of ObjectId).GetEnumerator
      Return _Vertices.Where(Function(i) i.IsValid AndAlso Not i.IsErased).ToList.GetEnumerator
    End Function
    Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
      Return GetEnumerator()
    End Function
  End Class

  Partial Public Class Vertex2d
    Inherits Entity
    Public Property Position As Point3d
    Public Property Bulge As Double
    Public Sub New()
    End Sub
    ''' <summary>
    ''' startWidth, endWidth and tangent are accepted but discarded, so Polyline2d.Light builds its
    ''' segments with zero width. The host's vertex keeps all three.
    ''' </summary>
    Public Sub New(position As Point3d, bulge As Double, startWidth As Double, endWidth As Double, tangent As Double)
      Me.Position = position : Me.Bulge = bulge
    End Sub
    Friend Overrides ReadOnly Property ClassName As String
      Get
        Return "AcDb2dVertex"
      End Get
    End Property
    Friend Overrides ReadOnly Property DxfName As String
      Get
        Return "VERTEX"
      End Get
    End Property
    Public Overrides Sub TransformBy(transform As Matrix3d)
      Position = Position.TransformBy(transform)
    End Sub
  End Class

  Partial Public Class Polyline2d
    Inherits VertexPolyline
    Public Property Elevation As Double
    Public Property Thickness As Double
    Public Function AppendVertex(vertex As Vertex2d) As ObjectId
      Return AppendVertexObject(vertex)
    End Function
    Friend Overrides Function VertexPosition(v As Entity) As Point3d
      Dim p As Point3d = CType(v, Vertex2d).Position
      Return New Point3d(p.X, p.Y, Elevation)
    End Function
    ''' <summary>The same outline as a lightweight polyline (each vertex's point and bulge), which measures the arcs.</summary>
    Friend Function Light() As Polyline
      Dim Pl As New Polyline With {.Elevation = Elevation, ._Closed = _Closed}
      For Each id As ObjectId In Me
        Dim v As Vertex2d = CType(id.Slot.Obj, Vertex2d)
        Pl.AddVertexAt(Pl.NumberOfVertices, New Point2d(v.Position.X, v.Position.Y), v.Bulge, 0, 0)
      Next
      Return Pl
    End Function
    Public Overrides Function GetDistanceAtParameter(param As Double) As Double
      Return Light.GetDistanceAtParameter(param)
    End Function
    Public Overrides Function GetPointAtParameter(param As Double) As Point3d
      Return Light.GetPointAtParameter(param)
    End Function
    Public Overrides ReadOnly Property Area As Double
      Get
        Return Light.Area
      End Get
    End Property
    Friend Overrides ReadOnly Property ClassName As String
      Get
        Return "AcDb2dPolyline"
      End Get
    End Property
    Friend Overrides ReadOnly Property DxfName As String
      Get
        Return "POLYLINE"
      End Get
    End Property
  End Class

  Partial Public Class PolylineVertex3d
    Inherits Entity
    Public Property Position As Point3d
    Public Sub New()
    End Sub
    Public Sub New(position As Point3d)
      Me.Position = position
    End Sub
    Friend Overrides ReadOnly Property ClassName As String
      Get
        Return "AcDb3dPolylineVertex"
      End Get
    End Property
    Friend Overrides ReadOnly Property DxfName As String
      Get
        Return "VERTEX"
      End Get
    End Property
    Public Overrides Sub TransformBy(transform As Matrix3d)
      Position = Position.TransformBy(transform)
    End Sub
  End Class

  Partial Public Class Polyline3d
    Inherits VertexPolyline
    Public Function AppendVertex(vertex As PolylineVertex3d) As ObjectId
      Return AppendVertexObject(vertex)
    End Function
    Friend Overrides Function VertexPosition(v As Entity) As Point3d
      Return CType(v, PolylineVertex3d).Position
    End Function
    Friend Overrides ReadOnly Property ClassName As String
      Get
        Return "AcDb3dPolyline"
      End Get
    End Property
    Friend Overrides ReadOnly Property DxfName As String
      Get
        Return "POLYLINE"
      End Get
    End Property
  End Class

  Partial Public Class PolygonMeshVertex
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

  Partial Public Class PolygonMesh
    Inherits VertexPolyline
    Public Function AppendVertex(vertex As PolygonMeshVertex) As ObjectId
      Return AppendVertexObject(vertex)
    End Function
    Friend Overrides Function VertexPosition(v As Entity) As Point3d
      Return CType(v, PolygonMeshVertex).Position
    End Function
    Friend Overrides ReadOnly Property DxfName As String
      Get
        Return "POLYLINE"
      End Get
    End Property
  End Class

  ''' <summary>A spline by its control points (or fit points when it has fit data); length and area need the host's modeller.</summary>
  Partial Public Class Spline
    Inherits Curve
    Friend _ControlPoints As New List(Of Point3d)
    Friend _FitPoints As New List(Of Point3d)
    Public Property Degree As Integer = 3
    Public Property IsPeriodic As Boolean
    Public Property IsRational As Boolean
    Friend _Closed As Boolean
    Public Overrides Property Closed As Boolean
      Get
        Return _Closed
      End Get
      Set(value As Boolean)
        _Closed = value
      End Set
    End Property
    Public ReadOnly Property HasFitData As Boolean
      Get
        Return _FitPoints.Count > 0
      End Get
    End Property
    Public ReadOnly Property NumFitPoints As Integer
      Get
        Return _FitPoints.Count
      End Get
    End Property
    Public ReadOnly Property NumControlPoints As Integer
      Get
        Return _ControlPoints.Count
      End Get
    End Property
    Public Function GetFitPointAt(index As Integer) As Point3d
      Return _FitPoints(index)
    End Function
    Public Sub SetFitPointAt(index As Integer, point As Point3d)
      _FitPoints(index) = point
    End Sub
    Public Function GetControlPointAt(index As Integer) As Point3d
      Return _ControlPoints(index)
    End Function
    Public Sub SetControlPointAt(index As Integer, point As Point3d)
      _ControlPoints(index) = point
    End Sub
    Public Overrides Sub TransformBy(transform As Matrix3d)
      _ControlPoints = _ControlPoints.Select(Function(p) p.TransformBy(transform)).ToList
      _FitPoints = _FitPoints.Select(Function(p) p.TransformBy(transform)).ToList
    End Sub
  End Class

  Partial Public Class TableRows
    Private ReadOnly _t As Table
    Friend Sub New(t As Table)
      _t = t
    End Sub
    Public ReadOnly Property Count As Integer
      Get
        Return _t._RowHeights.Count
      End Get
    End Property
  End Class
  Partial Public Class TableColumns
    Private ReadOnly _t As Table
    Friend Sub New(t As Table)
      _t = t
    End Sub
    Public ReadOnly Property Count As Integer
      Get
        Return _t._ColumnWidths.Count
      End Get
    End Property
  End Class

  Partial Public Class Table
    Inherits BlockReference
    Friend _RowHeights As New List(Of Double)
    Friend _ColumnWidths As New List(Of Double)
    Public Sub New()
    End Sub
    Public Sub SetSize(rows As Integer, columns As Integer)
      _RowHeights = Enumerable.Repeat(1.0, rows).ToList
      _ColumnWidths = Enumerable.Repeat(1.0, columns).ToList
    End Sub
    Public ReadOnly Property Rows As TableRows
      Get
        Return New TableRows(Me)
      End Get
    End Property
    Public ReadOnly Property Columns As TableColumns
      Get
        Return New TableColumns(Me)
      End Get
    End Property
    Friend Overrides ReadOnly Property DxfName As String
      Get
        Return "ACAD_TABLE"
      End Get
    End Property
    Public Overrides ReadOnly Property GeometricExtents As Extents3d
      Get
        Dim w As Double = _ColumnWidths.Sum, h As Double = _RowHeights.Sum
        Dim m As Matrix3d = Matrix3d.Rotation(Rotation, Vector3d.ZAxis, Position)
        Return BoxOf(Position.TransformBy(m), (Position + New Vector3d(w, 0, 0)).TransformBy(m),
                     (Position + New Vector3d(0, -h, 0)).TransformBy(m), (Position + New Vector3d(w, -h, 0)).TransformBy(m))
      End Get
    End Property
    Public Overrides Sub TransformBy(transform As Matrix3d)
      Dim s As Double = UniformScale(transform)
      Rotation = TurnAngle(transform, Rotation)
      Position = Position.TransformBy(transform)
      _RowHeights = _RowHeights.Select(Function(x) x * s).ToList
      _ColumnWidths = _ColumnWidths.Select(Function(x) x * s).ToList
    End Sub
  End Class

  Partial Public Structure SubentityId
    Public ReadOnly Property Index As IntPtr
  End Structure

  ''' <summary>The path to an entity picked inside nested blocks: outermost first.</summary>
  Partial Public Structure FullSubentityPath
    Private ReadOnly _ids() As ObjectId
    ''' <summary>
    ''' subentId is dropped and only the object ids are kept. The host's path also keeps the
    ''' subentity id alongside them.
    ''' </summary>
    Public Sub New(objectIds() As ObjectId, subentId As SubentityId)
      _ids = objectIds
    End Sub
    Public Function GetObjectIds() As ObjectId()
      Return If(_ids, New ObjectId() {})
    End Function
  End Structure

End Namespace
