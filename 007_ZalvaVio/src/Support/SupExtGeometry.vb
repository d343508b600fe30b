Imports Teigha.Geometry

''' <summary>Point helpers of the plug-in (SupGenPoint3d points here).</summary>
Public Module SupExtPoint3d
  ''' <summary>The point scaled about a base point by its own factor on each axis.</summary>
  Public Function ScaleBy(ByVal CurPnt As Point3d, ByVal BasPnt As Point3d, ByVal SclFac As Scale3d) As Point3d
    Return New Point3d(BasPnt.X + (CurPnt.X - BasPnt.X) * SclFac.X,
                       BasPnt.Y + (CurPnt.Y - BasPnt.Y) * SclFac.Y,
                       BasPnt.Z + (CurPnt.Z - BasPnt.Z) * SclFac.Z)
  End Function

  ''' <summary>The point without its Z.</summary>
  Public Function To2D(ByVal CurPnt As Point3d) As Point2d
    Return New Point2d(CurPnt.X, CurPnt.Y)
  End Function
End Module

''' <summary>Scale factor helpers of the plug-in (SupGenScale3d points here).</summary>
Public Module SupExtScale3d
  ''' <summary>The mean of the X and Y factors: one factor for what can only scale uniformly in plan.</summary>
  Public Function Average2d(ByVal SclFac As Scale3d) As Double
    Return (SclFac.X + SclFac.Y) / 2
  End Function
End Module

''' <summary>Extents helpers of the plug-in (SupGenExtents3d points here).</summary>
Public Module SupExtExtents3d
  ''' <summary>The middle of the extents box.</summary>
  Public Function Center(ByVal CurExt As Extents3d) As Point3d
    Return New Point3d((CurExt.MinPoint.X + CurExt.MaxPoint.X) / 2,
                       (CurExt.MinPoint.Y + CurExt.MaxPoint.Y) / 2,
                       (CurExt.MinPoint.Z + CurExt.MaxPoint.Z) / 2)
  End Function
End Module

''' <summary>Plan math of the plug-in.</summary>
Public Module SupExtMath
  ''' <summary>The angle from the first point to the second, counter-clockwise from the X axis, in radians (0 to 2 pi).</summary>
  Public Function AngleMath(ByVal BegPnt As Point3d, ByVal EndPnt As Point3d) As Double
    Dim AngRad As Double = Math.Atan2(EndPnt.Y - BegPnt.Y, EndPnt.X - BegPnt.X)
    If AngRad < 0 Then AngRad += 2 * Math.PI
    Return AngRad
  End Function

  ''' <summary>The distance between two points, in plan or (Use3D) in space.</summary>
  Public Function DistanceTo(ByVal BegPnt As Point3d, ByVal EndPnt As Point3d, ByVal Use3D As Boolean) As Double
    If Use3D Then Return BegPnt.DistanceTo(EndPnt)
    Return Math.Sqrt((EndPnt.X - BegPnt.X) ^ 2 + (EndPnt.Y - BegPnt.Y) ^ 2)
  End Function
End Module
