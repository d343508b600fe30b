Imports System.Runtime.CompilerServices
Imports Teigha.Geometry
Imports Teigha.DatabaseServices

Namespace SupExt
  ''' <summary>Arc helpers of the plug-in (SupGenArc points here).</summary>
  Public Module SupExtArc
    ''' <summary>The arc's bulge as a polyline stores it: tan(included angle / 4), negative for an arc that runs clockwise in plan (normal -Z).</summary>
    Public Function Bulge(ByVal CurArc As Arc) As Double
      Dim BlgFac As Double = Math.Tan(CurArc.TotalAngle / 4)
      Return If(CurArc.Normal.Z < 0, -BlgFac, BlgFac)
    End Function

    ''' <summary>The arc as a new arc entity in plan (normal +Z, at its centre's elevation) over the same curve.</summary>
    <Extension()> Public Function ToArc2D(ByVal CirArc As CircularArc3d) As Arc
      Dim BegAng As Double = SupExtMath.AngleMath(CirArc.Center, CirArc.StartPoint)
      Dim EndAng As Double = SupExtMath.AngleMath(CirArc.Center, CirArc.EndPoint)
      If CirArc.Normal.Z < 0 Then
        Dim TmpAng As Double = BegAng : BegAng = EndAng : EndAng = TmpAng
      End If
      Return New Arc(CirArc.Center, CirArc.Radius, BegAng, EndAng)
    End Function

    ''' <summary>The point halfway along the arc.</summary>
    <Extension()> Public Function MidPoint(ByVal CurArc As Arc) As Point3d
      Return CurArc.GetPointAtParameter((CurArc.StartParam + CurArc.EndParam) / 2)
    End Function
  End Module

  ''' <summary>3D face helpers of the plug-in (SupGenFace points here).</summary>
  Public Module SupExtFace
    ''' <summary>The face's corners in order, a repeated corner (a three-sided face) given once.</summary>
    <Extension()> Public Function UniquePoints(ByVal CurFac As Face) As List(Of Point3d)
      Dim PntLst As New List(Of Point3d)
      For Ind As Short = 0 To 3
        SupExtPoint3d.CheckAdd(PntLst, CurFac.GetVertexAt(Ind))
      Next
      Return PntLst
    End Function
  End Module
End Namespace

''' <summary>A straight or (BulFac not 0) arc span from BegPnt to EndPnt, its bulge as a polyline stores it.</summary>
Public Class Segment
  Public BegPnt As Point3d
  Public EndPnt As Point3d
  Public BulFac As Double

  Public Sub New(ByVal Pnt1 As Point3d, ByVal Pnt2 As Point3d, Optional ByVal Blg As Double = 0)
    BegPnt = Pnt1 : EndPnt = Pnt2 : BulFac = Blg
  End Sub

  ''' <summary>The same span run the other way (the bulge turns sign).</summary>
  Public Function Reversed() As Segment
    Return New Segment(EndPnt, BegPnt, -BulFac)
  End Function

  ''' <summary>True when a straight span's ends share their Y to Prec decimals.</summary>
  Public Function IsHorz(ByVal Prec As Integer) As Boolean
    Return BulFac = 0 AndAlso Math.Round(EndPnt.Y - BegPnt.Y, Prec) = 0
  End Function

  ''' <summary>True when a straight span's ends share their X to Prec decimals.</summary>
  Public Function IsVert(ByVal Prec As Integer) As Boolean
    Return BulFac = 0 AndAlso Math.Round(EndPnt.X - BegPnt.X, Prec) = 0
  End Function
End Class
