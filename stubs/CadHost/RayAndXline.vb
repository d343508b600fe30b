' Stand-in for the CAD host (Teigha.*): the ray and the construction line that the plug-in's
' object conversion (ObjCmdUtils.ConvertType) makes from a line.
Imports Teigha.Geometry

Namespace Teigha.DatabaseServices
  ''' <summary>A half-infinite line from its base point through its second point.</summary>
  Partial Public Class Ray
    Inherits Curve
    Public Property BasePoint As Point3d
    Public Property UnitDir As Vector3d = Vector3d.XAxis
    Public Property SecondPoint As Point3d
      Get
        Return BasePoint + UnitDir
      End Get
      Set(value As Point3d)
        UnitDir = BasePoint.GetVectorTo(value).GetNormal
      End Set
    End Property
    Public Overrides Property StartPoint As Point3d
      Get
        Return BasePoint
      End Get
      Set(value As Point3d)
        BasePoint = value
      End Set
    End Property
    Public Overrides Sub TransformBy(transform As Matrix3d)
      Dim Sec As Point3d = SecondPoint.TransformBy(transform)
      BasePoint = BasePoint.TransformBy(transform)
      SecondPoint = Sec
    End Sub
  End Class

  ''' <summary>A construction line: infinite both ways through its base point along its direction.</summary>
  Partial Public Class Xline
    Inherits Curve
    Public Property BasePoint As Point3d
    Public Property UnitDir As Vector3d = Vector3d.XAxis
    Public Property SecondPoint As Point3d
      Get
        Return BasePoint + UnitDir
      End Get
      Set(value As Point3d)
        UnitDir = BasePoint.GetVectorTo(value).GetNormal
      End Set
    End Property
    ''' <summary>The base point (the line has no ends; a point set here moves it).</summary>
    Public Overrides Property StartPoint As Point3d
      Get
        Return BasePoint
      End Get
      Set(value As Point3d)
        BasePoint = value
      End Set
    End Property
    ''' <summary>A point along the direction; setting it turns the line through the base point.</summary>
    Public Overrides Property EndPoint As Point3d
      Get
        Return SecondPoint
      End Get
      Set(value As Point3d)
        SecondPoint = value
      End Set
    End Property
    Public Overrides Sub TransformBy(transform As Matrix3d)
      Dim Sec As Point3d = SecondPoint.TransformBy(transform)
      BasePoint = BasePoint.TransformBy(transform)
      SecondPoint = Sec
    End Sub
  End Class
End Namespace
