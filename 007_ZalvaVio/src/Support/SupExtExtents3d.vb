Imports System.Runtime.CompilerServices
Imports Teigha.Geometry

Namespace SupExt
  ''' <summary>Extents helpers of the plug-in (SupGenExtents3d points here).</summary>
  Public Module SupExtExtents3d
    ''' <summary>The middle of the extents box.</summary>
    <Extension()> Public Function Center(ByVal CurExt As Extents3d) As Point3d
      Return New Point3d((CurExt.MinPoint.X + CurExt.MaxPoint.X) / 2,
                         (CurExt.MinPoint.Y + CurExt.MaxPoint.Y) / 2,
                         (CurExt.MinPoint.Z + CurExt.MaxPoint.Z) / 2)
    End Function

    ''' <summary>The size along X.</summary>
    <Extension()> Public Function Width(ByVal CurExt As Extents3d) As Double
      Return CurExt.MaxPoint.X - CurExt.MinPoint.X
    End Function

    ''' <summary>The size along Y.</summary>
    <Extension()> Public Function Height(ByVal CurExt As Extents3d) As Double
      Return CurExt.MaxPoint.Y - CurExt.MinPoint.Y
    End Function

    ''' <summary>The size along Z.</summary>
    <Extension()> Public Function Thickness(ByVal CurExt As Extents3d) As Double
      Return CurExt.MaxPoint.Z - CurExt.MinPoint.Z
    End Function

    ''' <summary>The lower left corner, at the lowest Z.</summary>
    <Extension()> Public Function LowerLeft(ByVal CurExt As Extents3d) As Point3d
      Return CurExt.MinPoint
    End Function

    ''' <summary>The upper left corner, at the lowest Z.</summary>
    <Extension()> Public Function UpperLeft(ByVal CurExt As Extents3d) As Point3d
      Return New Point3d(CurExt.MinPoint.X, CurExt.MaxPoint.Y, CurExt.MinPoint.Z)
    End Function

    ''' <summary>The upper right corner, at the lowest Z.</summary>
    <Extension()> Public Function UpperRight(ByVal CurExt As Extents3d) As Point3d
      Return New Point3d(CurExt.MaxPoint.X, CurExt.MaxPoint.Y, CurExt.MinPoint.Z)
    End Function

    ''' <summary>The four plan corners, counter-clockwise from the lower left, at the lowest Z.</summary>
    <Extension()> Public Function Points2D(ByVal CurExt As Extents3d) As List(Of Point3d)
      Dim Mn As Point3d = CurExt.MinPoint, Mx As Point3d = CurExt.MaxPoint
      Return New List(Of Point3d) From {Mn, New Point3d(Mx.X, Mn.Y, Mn.Z), New Point3d(Mx.X, Mx.Y, Mn.Z), New Point3d(Mn.X, Mx.Y, Mn.Z)}
    End Function

    ''' <summary>The point's X from the box's left side, or (FrmMax) from its right side.</summary>
    Public Function RelativeX(ByVal CurExt As Extents3d, ByVal CurPnt As Point3d, ByVal FrmMax As Boolean) As Double
      Return If(FrmMax, CurExt.MaxPoint.X - CurPnt.X, CurPnt.X - CurExt.MinPoint.X)
    End Function

    ''' <summary>The point's Y from the box's bottom, or (FrmMax) down from its top (as on a page).</summary>
    Public Function RelativeY(ByVal CurExt As Extents3d, ByVal CurPnt As Point3d, ByVal FrmMax As Boolean) As Double
      Return If(FrmMax, CurExt.MaxPoint.Y - CurPnt.Y, CurPnt.Y - CurExt.MinPoint.Y)
    End Function

    ''' <summary>True when the box has a size (its corners are in order and not NaN).</summary>
    Public Function IsValid(ByVal CurExt As Extents3d) As Boolean
      Dim Mn As Point3d = CurExt.MinPoint, Mx As Point3d = CurExt.MaxPoint
      If Double.IsNaN(Mn.X + Mn.Y + Mn.Z + Mx.X + Mx.Y + Mx.Z) Then Return False
      Return Mn.X <= Mx.X AndAlso Mn.Y <= Mx.Y AndAlso Mn.Z <= Mx.Z AndAlso Not Mn.IsEqualTo(Mx)
    End Function

    ''' <summary>True when the two boxes share some plan area (touching counts with InclEdg).</summary>
    Public Function Overlaps(ByVal Ext1 As Extents3d, ByVal Ext2 As Extents3d, ByVal InclEdg As Boolean) As Boolean
      If InclEdg Then
        Return Ext1.MinPoint.X <= Ext2.MaxPoint.X AndAlso Ext2.MinPoint.X <= Ext1.MaxPoint.X AndAlso
               Ext1.MinPoint.Y <= Ext2.MaxPoint.Y AndAlso Ext2.MinPoint.Y <= Ext1.MaxPoint.Y
      End If
      Return Ext1.MinPoint.X < Ext2.MaxPoint.X AndAlso Ext2.MinPoint.X < Ext1.MaxPoint.X AndAlso
             Ext1.MinPoint.Y < Ext2.MaxPoint.Y AndAlso Ext2.MinPoint.Y < Ext1.MaxPoint.Y
    End Function

    ''' <summary>The box scaled about its centre by SclFac.</summary>
    <Extension()> Public Function ScaledBy(ByVal CurExt As Extents3d, ByVal SclFac As Double) As Extents3d
      Dim Cen As Point3d = Center(CurExt)
      Dim Hlf As New Vector3d(Width(CurExt) / 2 * SclFac, Height(CurExt) / 2 * SclFac, Thickness(CurExt) / 2 * SclFac)
      Return New Extents3d(Cen - Hlf, Cen + Hlf)
    End Function

    ''' <summary>The box scaled about its centre by SclFac.</summary>
    <Extension()> Public Function ExpandBy(ByVal CurExt As Extents3d, ByVal SclFac As Double) As Extents3d
      Return ScaledBy(CurExt, SclFac)
    End Function
  End Module
End Namespace
