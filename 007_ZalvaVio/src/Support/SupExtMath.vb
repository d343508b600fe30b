Imports Teigha.Geometry

''' <summary>Plan math of the plug-in on host points (the PointXYZ forms are GenMath's *X functions).</summary>
Public Module SupExtMath
  ''' <summary>The angle from the first point to the second, counter-clockwise from the X axis, in radians (0 to 2 pi).</summary>
  Public Function AngleMath(ByVal BegPnt As Point3d, ByVal EndPnt As Point3d) As Double
    Dim AngRad As Double = Math.Atan2(EndPnt.Y - BegPnt.Y, EndPnt.X - BegPnt.X)
    If AngRad < 0 Then AngRad += 2 * Math.PI
    Return AngRad
  End Function

  ''' <summary>
  ''' The angle at the vertex VtxPnt from the ray to Pnt1 to the ray to Pnt2, in degrees 0 to 360:
  ''' clockwise (ClkWis) or counter-clockwise.
  ''' </summary>
  Public Function Angle3P(ByVal VtxPnt As Point3d, ByVal Pnt1 As Point3d, ByVal Pnt2 As Point3d, ByVal ClkWis As Boolean) As Double
    Dim AngDeg As Double = (Azimuth(VtxPnt, Pnt2) - Azimuth(VtxPnt, Pnt1)) * If(ClkWis, 1, -1)
    Return DotNetSupp.GenMath.AzimuthNormal(AngDeg)
  End Function

  ''' <summary>Arc cosine in radians, the value held to -1..1 so that rounding can't give NaN.</summary>
  Public Function ArcCosine(ByVal CosVal As Double) As Double
    Return Math.Acos(Math.Max(-1.0, Math.Min(1.0, CosVal)))
  End Function

  ''' <summary>The plan azimuth from the first point to the second, degrees clockwise from +Y (0 to 360).</summary>
  Public Function Azimuth(ByVal BegPnt As Point3d, ByVal EndPnt As Point3d) As Double
    Return AzimuthX(P3D2XYZ(BegPnt), P3D2XYZ(EndPnt))
  End Function

  ''' <summary>The distance between two points, in plan or (Use3D) in space.</summary>
  Public Function Distance(ByVal BegPnt As Point3d, ByVal EndPnt As Point3d, Optional ByVal Use3D As Boolean = False) As Double
    Return DistanceX(P3D2XYZ(BegPnt), P3D2XYZ(EndPnt), Use3D)
  End Function

  ''' <summary>The plan length of the span from BegPnt to EndPnt, along its arc where Bulge isn't 0.</summary>
  Public Function Distance(ByVal BegPnt As Point3d, ByVal EndPnt As Point3d, ByVal Bulge As Double) As Double
    Return Vertex3dList.Length(New List(Of Vertex3d) From {New Vertex3d(BegPnt, Bulge), New Vertex3d(EndPnt)})
  End Function

  ''' <summary>The distance between two points, in plan or (Use3D) in space.</summary>
  Public Function DistanceTo(ByVal BegPnt As Point3d, ByVal EndPnt As Point3d, ByVal Use3D As Boolean) As Double
    Return Distance(BegPnt, EndPnt, Use3D)
  End Function

  ''' <summary>
  ''' Intersects the lines BasPt1-PrjPt1 and BasPt2-PrjPt2 in plan, as PntIntDirDirX does: only RetPnt's
  ''' X and Y are written (not for parallel lines); codes 0 parallel, 1 inside both segments, 2 outside
  ''' either, 3 at BasPt2, 4 at PrjPt2.
  ''' </summary>
  Public Function PntIntDirDir(ByVal BasPt1 As Point3d, ByVal PrjPt1 As Point3d, ByVal BasPt2 As Point3d, ByVal PrjPt2 As Point3d, ByRef RetPnt As Point3d) As Integer
    Dim IntPnt As PointXYZ = P3D2XYZ(RetPnt)
    Dim IntCod As Integer = PntIntDirDirX(P3D2XYZ(BasPt1), P3D2XYZ(PrjPt1), P3D2XYZ(BasPt2), P3D2XYZ(PrjPt2), IntPnt)
    RetPnt = XYZ2P3D(IntPnt)
    Return IntCod
  End Function

  ''' <summary>Intersects two circles in plan; False (outputs untouched) when they don't meet.</summary>
  Public Function PntIntDisDis(ByVal BasPt1 As Point3d, ByVal Dist1 As Double, ByVal BasPt2 As Point3d, ByVal Dist2 As Double,
                               ByRef SolPt1 As Point3d, ByRef SolPt2 As Point3d) As Boolean
    Dim Sol1 As New PointXYZ, Sol2 As New PointXYZ
    If Not PntIntDisDisX(P3D2XYZ(BasPt1), Dist1, P3D2XYZ(BasPt2), Dist2, Sol1, Sol2) Then Return False
    SolPt1 = New Point3d(Sol1.X, Sol1.Y, 0.0) : SolPt2 = New Point3d(Sol2.X, Sol2.Y, 0.0)
    Return True
  End Function

  ''' <summary>The point HorDis along the plan direction from BegPnt to EndPnt, with Z on their straight grade.</summary>
  Public Function PntOnLine(ByVal BegPnt As Point3d, ByVal EndPnt As Point3d, ByVal HorDis As Double) As Point3d
    Return XYZ2P3D(PntOnLineX(P3D2XYZ(BegPnt), P3D2XYZ(EndPnt), HorDis))
  End Function

  ''' <summary>The point Dis from BasPnt at the azimuth Azi (degrees clockwise from +Y), at elevation Elv (Double.MinValue keeps BasPnt's Z).</summary>
  Public Function PntPolar(ByVal BasPnt As Point3d, ByVal Azi As Double, ByVal Dis As Double, Optional ByVal Elv As Double = Double.MinValue) As Point3d
    Dim NewPnt As PointXYZ = PntPolarX(P3D2XYZ(BasPnt), Azi, Dis)
    Return New Point3d(NewPnt.X, NewPnt.Y, If(Elv = Double.MinValue, BasPnt.Z, Elv))
  End Function

  ''' <summary>
  ''' Where the ray from RayBeg through RayEnd meets the plane through the three points; True and
  ''' IntPnt set when it does, False (IntPnt untouched) for a ray parallel to the plane.
  ''' </summary>
  Public Function RayPlaneIntersect(ByVal RayBeg As Point3d, ByVal RayEnd As Point3d, ByVal PlnPt0 As Point3d, ByVal PlnPt1 As Point3d, ByVal PlnPt2 As Point3d,
                                    ByRef IntPnt As Point3d) As Boolean
    Dim PlnNor As Vector3d = PlnPt0.GetVectorTo(PlnPt1).CrossProduct(PlnPt0.GetVectorTo(PlnPt2))
    Dim RayDir As Vector3d = RayBeg.GetVectorTo(RayEnd)
    Dim Den As Double = PlnNor.DotProduct(RayDir)
    If Math.Abs(Den) < 0.000000000001 Then Return False
    Dim Prm As Double = PlnNor.DotProduct(RayBeg.GetVectorTo(PlnPt0)) / Den
    IntPnt = RayBeg + RayDir.MultiplyBy(Prm)
    Return True
  End Function

  ''' <summary>The grade from BegPnt to EndPnt as rise over run in plan (0.02 for 2 %); 0 when they stand one above the other.</summary>
  Public Function SlopeTo(ByVal BegPnt As Point3d, ByVal EndPnt As Point3d) As Double
    Dim RunDis As Double = Distance(BegPnt, EndPnt, False)
    If RunDis = 0 Then Return 0
    Return (EndPnt.Z - BegPnt.Z) / RunDis
  End Function
End Module
