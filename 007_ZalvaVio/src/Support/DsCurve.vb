''' <summary>
''' A circular curve segment solved from two of its values (code "BC": bulge and chord), then placed
''' by its begin and end points (GenMath's line/arc intersection uses it).
''' </summary>
Public Class DsCurve
  Implements IDisposable

  ''' <summary>True once the given values make a curve.</summary>
  Public CrvSol As Boolean
  Public Bulge As Double
  Public Chord As Double
  Public Radius As Double
  ''' <summary>True when the curve turns clockwise (a negative bulge).</summary>
  Public ClkWis As Boolean
  Public BegPnt As PointXYZ
  Public EndPnt As PointXYZ
  Public CenPnt As PointXYZ

  ''' <summary>Solves the curve from the values named by SolCod ("BC": bulge, chord).</summary>
  Public Sub New(ByVal SolCod As String, ByVal Val1 As Double, ByVal Val2 As Double)
    Select Case SolCod.ToUpper
      Case "BC"
        Bulge = Val1 : Chord = Val2
        If Bulge <> 0 AndAlso Chord > 0 Then
          Radius = Chord / (2 * Math.Sin(2 * Math.Atan(Math.Abs(Bulge))))
          ClkWis = Bulge < 0
          CrvSol = True
        End If
    End Select
  End Sub

  ''' <summary>The centre from the begin and end points: off the chord's middle, to the left for a counter-clockwise curve.</summary>
  Public Sub SolvePoints()
    Dim DX As Double = EndPnt.X - BegPnt.X, DY As Double = EndPnt.Y - BegPnt.Y
    Dim Len As Double = Math.Sqrt(DX * DX + DY * DY)
    If Len = 0 Then Return
    Dim Ofs As Double = Radius * Math.Cos(2 * Math.Atan(Math.Abs(Bulge))) * Math.Sign(Bulge)
    CenPnt = New PointXYZ((BegPnt.X + EndPnt.X) / 2 - DY / Len * Ofs, (BegPnt.Y + EndPnt.Y) / 2 + DX / Len * Ofs, (BegPnt.Z + EndPnt.Z) / 2)
  End Sub

  Public Sub Dispose() Implements IDisposable.Dispose
  End Sub

End Class

''' <summary>
''' 007's own GenMath shares its name with DotNetSupp.GenMath; files that write GenMath.Deg2Rad /
''' GenMath.Math2Azimuth mean the support library's, so these point there.
''' </summary>
Partial Public Module GenMath
  Public Function Deg2Rad(ByVal Degrees As Double) As Double
    Return DotNetSupp.GenMath.Deg2Rad(Degrees)
  End Function

  Public Function Math2Azimuth(ByVal Angle As Double) As Double
    Return DotNetSupp.GenMath.Math2Azimuth(Angle)
  End Function
End Module
