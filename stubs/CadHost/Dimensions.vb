' Stand-in for the CAD host (Teigha.*): the members that ObjCmdUtils.Flatten (the dimension kinds and
' their points) and ExtProperties (the property grid's entity properties) call.
Imports Teigha.Geometry

Namespace Teigha.DatabaseServices

  ''' <summary>Whether an object is annotative (scaled by the annotation scale).</summary>
  Public Enum AnnotativeStates
    [False] = 0
    [True] = 1
    NotApplicable = 2
  End Enum

  Partial Public Class Dimension
    ''' <summary>The height of the dimension's plane.</summary>
    Public Property Elevation As Double
  End Class

  ''' <summary>A dimension of the distance between two points along a line at an angle, its line through a third.</summary>
  Partial Public Class RotatedDimension
    Inherits Dimension
    Public Property XLine1Point As Point3d
    Public Property XLine2Point As Point3d
    Public Property DimLinePoint As Point3d
    Public Property Rotation As Double
    Public Sub New()
    End Sub
  End Class

  ''' <summary>A dimension of an arc's length.</summary>
  Partial Public Class ArcDimension
    Inherits Dimension
    Public Property CenterPoint As Point3d
    Public Property XLine1Point As Point3d
    Public Property XLine2Point As Point3d
    Public Property ArcPoint As Point3d
    Public Property Leader1Point As Point3d
    Public Property Leader2Point As Point3d
    Public Sub New()
    End Sub
  End Class

  ''' <summary>A dimension of a circle's diameter: the chord between two points.</summary>
  Partial Public Class DiametricDimension
    Inherits Dimension
    Public Property ChordPoint As Point3d
    Public Property FarChordPoint As Point3d
    Public Sub New()
    End Sub
  End Class

  ''' <summary>A dimension of the angle between two lines.</summary>
  Partial Public Class LineAngularDimension2
    Inherits Dimension
    Public Property XLine1Start As Point3d
    Public Property XLine1End As Point3d
    Public Property XLine2Start As Point3d
    Public Property XLine2End As Point3d
    Public Property ArcPoint As Point3d
    Public Sub New()
    End Sub
  End Class

  ''' <summary>A dimension of the angle at a centre between two points.</summary>
  Partial Public Class Point3AngularDimension
    Inherits Dimension
    Public Property CenterPoint As Point3d
    Public Property XLine1Point As Point3d
    Public Property XLine2Point As Point3d
    Public Property ArcPoint As Point3d
    Public Sub New()
    End Sub
  End Class

  ''' <summary>A dimension of a circle's radius: from its centre to a point on it.</summary>
  Partial Public Class RadialDimension
    Inherits Dimension
    Public Property Center As Point3d
    Public Property ChordPoint As Point3d
    Public Sub New()
    End Sub
  End Class

  ''' <summary>A jogged radius dimension (its centre off the sheet).</summary>
  Partial Public Class RadialDimensionLarge
    Inherits Dimension
    Public Property Center As Point3d
    Public Property ChordPoint As Point3d
    Public Property JogPoint As Point3d
    Public Sub New()
    End Sub
  End Class

  Partial Public Class Hatch
    Public Property Annotative As AnnotativeStates = AnnotativeStates.False
    ''' <summary>The point the pattern starts from.</summary>
    Public Property Origin As Point2d
  End Class

  Partial Public Class MLeader
    Public Property ArrowSize As Double = 0.18
    Public Property BlockScale As Scale3d = New Scale3d(1)
    ''' <summary>The height of the leader's text.</summary>
    Public Property TextHeight As Double
      Get
        Return _TxtHeight
      End Get
      Set(value As Double)
        _TxtHeight = value
      End Set
    End Property
    ''' <summary>The place of the leader's text.</summary>
    Public Property TextLocation As Point3d
      Get
        Return _TxtLocation
      End Get
      Set(value As Point3d)
        _TxtLocation = value
      End Set
    End Property
  End Class

  Partial Public Class DBPoint
    Public Property Thickness As Double
  End Class

  Partial Public Class RasterImage
    ''' <summary>The file of its image definition ("" when it has none).</summary>
    Public ReadOnly Property Path As String
      Get
        Dim d As RasterImageDef = TryCast(ImageDefId.Slot?.Obj, RasterImageDef)
        Return If(d Is Nothing, "", d.SourceFileName)
      End Get
    End Property
  End Class

  Partial Public Class Table
    ''' <summary>The table's height, the sum of its rows; set, every row is scaled to it.</summary>
    Public Property Height As Double
      Get
        Return _RowHeights.Sum
      End Get
      Set(value As Double)
        Dim s As Double = value / _RowHeights.Sum
        _RowHeights = _RowHeights.Select(Function(x) x * s).ToList
      End Set
    End Property
    ''' <summary>Whether the table may break into parts.</summary>
    Public Property BreakEnabled As Boolean
  End Class

End Namespace
