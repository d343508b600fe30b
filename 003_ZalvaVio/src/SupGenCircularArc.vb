Imports System.Runtime.CompilerServices
Imports Teigha.Geometry
Imports Teigha.DatabaseServices

Public Module SupGenCircularArc

#Region "CircularArc2d"

    'Definitions---------------------------------------------------------------------------------------------------------
    '
    ' Arc Length:                                   Radius/Arc length
    ' Arc Midpoint:                                 Arc midpoint
    ' Arc Center:                                   Arc center
    ' Bulge Factor:                                 Curvature
    ' Bearing or Azimuth of Chord (Rt or Lt):       Bearing of chord (magnitude and direction)
    ' Chord Distance:                               Cord length
    ' Delta Angle (Central Angle):                  Central angle
    ' External Distance:                            External or secant distance from midpoint of arc to point of intersection
    ' Degree of Curve (100' Arc Basis)              Degree of curvature
    ' Tangent Distance:                             PI to PC or PI to PT
    ' Mid-Ordinate Distance:                        Mid-ordinate distance from arc to cord midpoint

    ''' <summary>
    ''' Returns the arc length of a CircularArc2d Object
    ''' </summary>
    ''' <param name="CirArc">The CircularArc2d</param>
    ''' <returns>The arc length</returns>
    <Extension()> Public Function ArcLength(CirArc As CircularArc2d) As Double
        ' The swept angle is EndAngle less StartAngle in radians; radius 50 with a sweep of
        ' 0.5 gives 25.
        Return (CirArc.EndAngle - CirArc.StartAngle) * CirArc.Radius
    End Function

    ''' <summary>
    ''' Returns the midpoint of a CircularArc2d Object
    ''' </summary>
    ''' <param name="CirArc">The CircularArc2d</param>
    ''' <returns>The Point on the CircularArc2d at a given Radial Distance</returns>
    <Extension()> Public Function ArcMidPoint(CirArc As CircularArc2d) As Point2d
        ' Half of EndAngle is the middle of the sweep under the same zero-start assumption.
        Return CirArc.EvaluatePoint(CirArc.EndAngle / 2)
    End Function

    '''<summary>
    ''' Returns the Bulge Factor of a CircularArc2d Object
    ''' </summary>
    '''<param name="CirArc">The CircularArc2d</param>
    '''<returns>A value distance</returns>
    <Extension()> Public Function BulgeFactor(CirArc As CircularArc2d) As Double
        ' Bulge is the tangent of a quarter of the included angle: a half circle (π) gives
        ' tan(π/4) = 1 and a quarter circle about 0.414.
        Dim Blg As Double = Math.Tan(CirArc.EndAngle / 4)
        ' Direction is carried only through Inverted; counterclockwise arcs keep the plain
        ' tangent.
        If CirArc.Clockwise Then Blg = Blg.Inverted
        Return Blg
    End Function

    ''' <summary>
    ''' Sets the Azimuth from Start to End for a CircularArc2d Object
    ''' </summary>
    ''' <param name="CirArc">The CircularArc2d</param>
    ''' <returns>An Azimuth</returns>
    <Extension()> Public Function ChordAzimuth(CirArc As CircularArc2d) As Double
        Return Azimuth(CirArc.StartPoint.To3D, CirArc.EndPoint.To3D)
    End Function

    ''' <summary>
    ''' Sets the Distance from Start to End for a CircularArc2d Object
    ''' </summary>
    ''' <param name="CirArc">The CircularArc2d</param>
    ''' <returns>A Distance</returns>
    ''' <remarks> Input Radius must be > 0 . </remarks>
    <Extension()> Public Function ChordDistance(CirArc As CircularArc2d) As Double
        ' Chord = 2R sin(Δ/2); R = 100 with Δ = π/3 (60°) gives a chord of 100.
        Return 2 * CirArc.Radius * Math.Sin(CirArc.EndAngle / 2)
    End Function

    ''' <summary>
    ''' Returns Boolean for Direction of a CircularArc2d Object
    ''' </summary>
    ''' <param name="CirArc">The CircularArc2d</param>
    ''' <returns>A Boolean e.g True or False</returns>
    <Extension()> Public Function Clockwise(CirArc As CircularArc2d) As Boolean

        ' Start, middle, end in that order let the list's own test decide direction; the
        ' middle point is what tells apart the two arcs sharing both ends. ArcMidPoint reads
        ' only EndAngle, so this call does not loop back into Clockwise.
        Dim PntLst As List(Of Point3d) = New List(Of Point3d) From {
                   CirArc.StartPoint.To3D,
                   CirArc.ArcMidPoint.To3D,
                   CirArc.EndPoint.To3D}
        Return PntLst.Clockwise
    End Function

    ''' <summary>
    ''' Sets the Direction from Center to Midpoint for a CircularArc2d Object
    ''' </summary>
    ''' <param name="CirArc">The CircularArc2d</param>
    ''' <returns>An Azimuth</returns>
    <Extension()> Public Function CurveDirection(CirArc As CircularArc2d) As Double
        ' This is the bisector of the central angle, pointing from the center out to the arc.
        Return Azimuth(CirArc.Center.To3D, CirArc.EvaluatePoint(CirArc.EndAngle / 2).To3D)
    End Function

    ''' <summary>
    ''' Returns External or Secant Distance of CircularArc2d Object
    ''' </summary>
    ''' <param name="CirArc">The CircularArc2d</param>
    ''' <returns>A Value Distance</returns>
    <Extension()> Public Function ExternalDistance(CirArc As CircularArc2d) As Double
        ' At a half circle cos(Δ/2) is zero and the secant term has no finite value, so angles
        ' within 1e-8 of π return 0. R = 100 with Δ = 90° gives 100 × (1/cos 45° − 1) ≈ 41.42.
        If CirArc.EndAngle.FuzzEqual(Math.PI, 0.00000001) Then Return 0
        Return CirArc.Radius * (1 / Math.Cos(CirArc.EndAngle / 2) - 1)
    End Function

    ''' <summary>
    ''' Returns the Interior Angle of a CircularArc2d Object
    ''' </summary>
    ''' <param name="CirArc">The CircularArc2d</param>
    ''' <returns>The Angle</returns>
    <Extension()> Public Function InteriorAngle(CirArc As CircularArc2d) As Double
        Return CirArc.EndAngle
    End Function

    ''' <summary>
    ''' Returns Middle Ordinate of CircularArc2d Object
    ''' </summary>
    ''' <param name="CirArc">The CircularArc2d</param>
    ''' <returns>A Value Distance</returns>
    <Extension()> Public Function MiddleOrdinate(CirArc As CircularArc2d) As Double
        ' M = R(1 − cos(Δ/2)); R = 100 with Δ = 90° gives about 29.29.
        Return CirArc.Radius * (1 - Math.Cos(CirArc.EndAngle / 2))
    End Function

    ''' <summary>
    ''' Center, angles, reference vector and direction are kept; only the radius changes, so the
    ''' sign of OfsDis picks the side: positive moves away from the center.
    ''' </summary>
    <Extension()>
    Public Function Offset(CirArc As CircularArc2d, OfsDis As Double) As CircularArc2d
        Return New CircularArc2d(CirArc.Center, CirArc.Radius + OfsDis, CirArc.StartAngle, CirArc.EndAngle, CirArc.ReferenceVector, CirArc.Clockwise)
    End Function

    ''' <summary>
    ''' Returns the Tangent Length of a CircularArc2d Object
    ''' </summary>
    ''' <param name="CirArc">The CircularArc2d</param>
    ''' <returns>A Value Distance</returns>
    <Extension()> Public Function TangentLength(CirArc As CircularArc2d) As Double
        ' Sin over Cos is tan(Δ/2), so T = R tan(Δ/2); R = 100 with Δ = 90° gives 100. Abs
        ' keeps the length positive past π, where the tangent turns negative.
        Return Math.Abs((Math.Sin(CirArc.EndAngle / 2) / Math.Cos(CirArc.EndAngle / 2)) * CirArc.Radius)
    End Function

    ''' <summary>
    ''' Converts CircularArc2d to an Arc Object
    ''' </summary>
    ''' <param name="CirArc">The CircularArc2d</param>
    ''' <returns>An Arc object</returns>
    <Extension()> Public Function ToArc(CirArc As CircularArc2d) As Arc
        Dim SAng As Double = CirArc.Center.GetVectorTo(CirArc.StartPoint).Angle
        Dim EAng As Double = CirArc.Center.GetVectorTo(CirArc.EndPoint).Angle
        If CirArc.IsClockWise Then Return New Arc(CirArc.Center.To3D, CirArc.Radius, EAng, SAng)
        Return New Arc(CirArc.Center.To3D, CirArc.Radius, SAng, EAng)
    End Function

#End Region

#Region "CircularArc3d"

    'Definitions---------------------------------------------------------------------------------------------------------
    '
    ' Arc Length:                                   Radius/Arc length
    ' Arc Midpoint:                                 Arc midpoint
    ' Arc Center:                                   Arc center
    ' Bulge Factor:                                 Curvature
    ' Bearing or Azimuth of Chord (Rt or Lt):       Bearing of chord (magnitude and direction)
    ' Chord Distance:                               Cord length
    ' Delta Angle (Central Angle):                  Central angle
    ' External Distance:                            External or secant distance from midpoint of arc to point of intersection
    ' Degree of Curve (100' Arc Basis)              Degree of curvature
    ' Tangent Distance:                             PI to PC or PI to PT
    ' Mid-Ordinate Distance:                        Mid-ordinate distance from arc to cord midpoint

    ''' <summary>
    ''' Returns Cotangent of Arc in radians
    ''' </summary>
    ''' <param name="CirArc">The CircularArc3d</param>
    ''' <returns>A Ratio</returns>
    <Extension()> Public Function ArcCotangent(CirArc As CircularArc3d) As Double
        ' With b = tan(Δ/4), (1/b − b)/2 equals cot(Δ/2) by the double-angle identity; Δ = 90°
        ' gives b ≈ 0.4142 and (2.4142 − 0.4142)/2 = 1. A zero angle makes 1/Bul infinite.
        Dim Bul As Double = Math.Tan(CirArc.EndAngle / 4)
        Return (1 / Bul - Bul) / 2
    End Function

    ''' <summary>
    ''' Returns the 2D arc length of a CircularArc3d Object
    ''' </summary>
    ''' <param name="CirArc">The CircularArc3d</param>
    ''' <returns>The arc length</returns>
    <Extension()>
    Public Function ArcLength2D(CirArc As CircularArc3d) As Double

        Dim Ln2d As Double = 0
        ' The arc is rebuilt from its three points dropped to XY, so elevation change is
        ' ignored and the result is the plan length. The temporary curve is disposed at End
        ' Using; only the Double leaves the block.
        Using CirArc2d As New CircularArc2d(CirArc.StartPoint.To2D, CirArc.ArcMidPoint.To2D, CirArc.EndPoint.To2D)
            ' End parameters are read from the rebuilt curve rather than assumed, so the
            ' length spans exactly start to end.
            Dim bprm As Double = CirArc2d.GetParameterOf(CirArc2d.StartPoint)
            Dim eprm As Double = CirArc2d.GetParameterOf(CirArc2d.EndPoint)
            Ln2d = CirArc2d.GetLength(bprm, eprm)
        End Using
        Return Ln2d
    End Function

    ''' <summary>
    ''' Returns the 3D arc length of a CircularArc3d Object
    ''' </summary>
    ''' <param name="CirArc">The CircularArc3d</param>
    ''' <returns>The arc length</returns>
    <Extension()>
    Public Function ArcLength3D(CirArc As CircularArc3d) As Double
        Return CirArc.GetLength(CirArc.StartAngle, CirArc.EndAngle, 0.00000001)
    End Function

    ''' <summary>
    ''' Returns the midpoint of a CircularArc3d Object
    ''' </summary>
    ''' <param name="CirArc">The CircularArc3d</param>
    ''' <returns>The Point on the CircularArc3d at a given Radial Distance</returns>
    <Extension()> Public Function ArcMidPoint(CirArc As CircularArc3d) As Point3d
        Return CirArc.EvaluatePoint(CirArc.EndAngle / 2)
    End Function

    ''' <summary>
    ''' Returns the Azimuth of a CircularArc3d Object from Center to StartPoint
    ''' </summary>
    ''' <param name="CirArc">The CircularArc3d</param>
    ''' <returns>An Azimuth</returns>
    <Extension()> Public Function BeginAzimuth(CirArc As CircularArc3d) As Double
        Return Azimuth(CirArc.Center, CirArc.StartPoint)
    End Function

    '''<summary>
    ''' Returns the Bulge Factor of a CircularArc3d Object
    ''' </summary>
    '''<param name="CirArc">The CircularArc3d</param>
    '''<returns>A value distance</returns>
    '''<remarks> SectorWise processing only</remarks>
    <Extension()> Public Function BulgeFactor(CirArc As CircularArc3d) As Double

        ' Same sign rule as the CircularArc2d overload.
        Dim Blg As Double = Math.Tan(CirArc.EndAngle / 4)
        If CirArc.Clockwise Then Blg = Blg.Inverted
        Return Blg
    End Function

    ''' <summary>
    ''' Sets the Azimuth from Start to End for a CircularArc3d Object
    ''' </summary>
    ''' <param name="CirArc">The CircularArc3d</param>
    ''' <returns>An Azimuth</returns>
    <Extension()> Public Function ChordAzimuth(CirArc As CircularArc3d) As Double
        Return Azimuth(CirArc.StartPoint, CirArc.EndPoint)
    End Function

    ''' <summary>
    ''' Sets the Distance from Start to End for a CircularArc3d Object
    ''' </summary>
    ''' <param name="CirArc">The CircularArc3d</param>
    ''' <returns>A Distance</returns>
    ''' <remarks> Input Radius must be > 0 . </remarks>
    <Extension()> Public Function ChordDistance(CirArc As CircularArc3d) As Double
        Return 2 * CirArc.Radius * Math.Sin(CirArc.EndAngle / 2)
    End Function

    ''' <summary>
    ''' Sets the Midpoint of Chord
    ''' </summary>
    ''' <param name="CirArc">The CirculaArc3d</param>
    ''' <returns>A Point</returns>
    <Extension()> Public Function ChordMidPoint(CirArc As CircularArc3d) As Point3d
        Return HalfWayTo(CirArc.StartPoint, CirArc.EndPoint)
    End Function

    ''' <summary>
    ''' Returns Boolean for Direction of a CircularArc3d Object
    ''' </summary>
    ''' <param name="CirArc">The CircularArc3d</param>
    ''' <returns>A Boolean e.g True or False</returns>
    <Extension()> Public Function Clockwise(CirArc As CircularArc3d) As Boolean

        ' Same three-point direction test as the 2D overload, with Z values passed through.
        Dim PntLst As List(Of Point3d) = New List(Of Point3d) From {
                   CirArc.StartPoint,
                   CirArc.ArcMidPoint,
                   CirArc.EndPoint}
        Return PntLst.Clockwise
    End Function

    ''' <summary>
    ''' Sets the Direction from Center to Midpoint for a CircularArc3d Object
    ''' </summary>
    ''' <param name="CirArc">The CircularArc3d</param>
    ''' <returns>An Azimuth</returns>
    <Extension()> Public Function CurveDirection(CirArc As CircularArc3d) As Double
        Return Azimuth(CirArc.Center, CirArc.EvaluatePoint(CirArc.EndAngle / 2))
    End Function

    ''' <summary>
    ''' Returns Degree of Curvature of a CircularArc3d Object, based on 100' length of arc
    ''' </summary>
    ''' <param name="CirArc">The CircularArc3d</param>
    ''' <returns>The Degree of Curvature</returns>
    <Extension()>
    Public Function DegreeOfCurve(CirArc As CircularArc3d) As Double
        ' Arc definition: D = 100/R radians shown in degrees; R = 1000 gives 0.1 rad, about
        ' 5.73°.
        Return Rad2Deg(100 / CirArc.Radius)
    End Function

    ''' <summary>
    ''' Returns the Azimuth of a CircularArc3d Object from Center to EndPoint
    ''' </summary>
    ''' <param name="CirArc">The CircularArc3d</param>
    ''' <returns>An Azimuth</returns>
    <Extension()> Public Function EndAzimuth(CirArc As CircularArc3d) As Double
        Return Azimuth(CirArc.Center, CirArc.EndPoint)
    End Function

    ''' <summary>
    ''' Returns External or Secant Distance of CircularArc3d Object
    ''' </summary>
    ''' <param name="CirArc">The CircularArc3d</param>
    ''' <returns>A Value Distance</returns>
    <Extension()> Public Function ExternalDistance(CirArc As CircularArc3d) As Double
        ' Same half-circle guard as the 2D overload.
        If CirArc.EndAngle.FuzzEqual(Math.PI, 0.00000001) Then Return 0
        Return CirArc.Radius * (1 / Math.Cos(CirArc.EndAngle / 2) - 1)
    End Function

    ''' <summary>
    ''' Returns the Interior Angle of a CircularArc3d Object
    ''' </summary>
    ''' <param name="CirArc">The CircularArc3d</param>
    ''' <returns>The Angle</returns>
    <Extension()> Public Function InteriorAngle(CirArc As CircularArc3d) As Double
        Return CirArc.EndAngle
    End Function

    ''' <summary>
    ''' Returns Middle Ordinate of CircularArc3d Object
    ''' </summary>
    ''' <param name="CirArc">The CircularArc3d</param>
    ''' <returns>A Value Distance</returns>
    <Extension()> Public Function MiddleOrdinate(CirArc As CircularArc3d) As Double
        Return CirArc.Radius * (1 - Math.Cos(CirArc.EndAngle / 2))
    End Function

    <Extension()>
    Public Function Offset(CirArc As CircularArc3d, OfsDis As Double) As CircularArc3d

        ' Each point is pushed along its own center-to-point azimuth to the new radius, so
        ' start, middle and end stay on the same rays.
        Dim bPt As Point3d = PntPolar(CirArc.Center, Azimuth(CirArc.Center, CirArc.StartPoint), CirArc.Radius + OfsDis, Double.MinValue)
        Dim mPt As Point3d = PntPolar(CirArc.Center, Azimuth(CirArc.Center, CirArc.ArcMidPoint), CirArc.Radius + OfsDis, Double.MinValue)
        Dim ePt As Point3d = PntPolar(CirArc.Center, Azimuth(CirArc.Center, CirArc.EndPoint), CirArc.Radius + OfsDis, Double.MinValue)

        ' The three-point constructor recomputes center and sweep from the moved points.
        Return New CircularArc3d(bPt, mPt, ePt)

    End Function

    ''' <summary>
    ''' Returns the Point on the CircularArc3d at a given Radial Distance
    ''' </summary>
    ''' <param name="CirArc">The CircularArc3d</param>
    ''' <returns>The Point on the CircularArc3d at a given Radial Distance</returns>
    <Extension()> Public Function Point(CirArc As CircularArc3d, DisPrm As Double) As Point3d
        ' DisPrm is a fraction of EndAngle: 0 gives the start, 0.5 the middle, 1 the end (for
        ' a zero start angle).
        Return CirArc.EvaluatePoint(CirArc.EndAngle * DisPrm)
    End Function

    ''' <summary>
    ''' Returns Points at MaxGap along a CircularArc3d.
    ''' </summary>
    ''' <param name="CirArc">The CircularArc3d</param>
    ''' <param name="MidOrd">The maximum distance between two points on a cicular arc. Only the middle ordinate is 
    ''' considered here. Using the property of an equilateral triangle,
    '''<code>
    '''         θ + θ + θ = 180°
    '''         θ = 60°Δ
    ''' </code></param>
    ''' <returns>A list of points</returns>
    <Extension()> Public Function Points(CirArc As CircularArc3d, Optional MidOrd As Double = 0.1) As List(Of Point3d)
        Dim PntLst As New List(Of Point3d)
        ' The ratio (R − MidOrd)/R is 0.999 for R = 100 and MidOrd = 0.1; a smaller MidOrd
        ' pushes it toward 1 and shortens the spacing.
        Dim MidDis As Double = CirArc.Radius * 2 * ArcCosine((CirArc.Radius - MidOrd) / CirArc.Radius)
        ' Fix truncates the segment count; an arc shorter than MidDis gives a count of 0,
        ' CntAng becomes infinite and the loop below adds no points.
        Dim CntAng As Double = CirArc.EndAngle / Fix(ArcLength3D(CirArc) / MidDis)

        ' The loop starts one step in and stops 1e-7 short of EndAngle, so only interior
        ' points are returned; EndAngle 1.0 with four segments gives parameters 0.25, 0.5 and
        ' 0.75.
        For AngPrm As Double = CntAng To CirArc.EndAngle - 0.0000001 Step CntAng
            PntLst.Add(CirArc.EvaluatePoint(AngPrm))
        Next
        Return PntLst

    End Function

    ''' <summary>
    ''' Intersection of the PC or PT tangent lines
    ''' </summary>
    ''' <param name="CirArc">The CircularArc3d</param>
    ''' <returns>The Point of II</returns>
    <Extension()> Public Function PointOfIntersection(CirArc As CircularArc3d) As Point3d

        ' get the relative parameter
        If (CirArc.EndAngle < Math.PI) Then
            ' The PI lies on the bisector past the arc midpoint by the external distance; R =
            ' 100 with Δ = 90° puts it 41.42 beyond.
            Dim len As Double = CirArc.Radius * (1 / Math.Cos(CirArc.EndAngle / 2) - 1)
            Dim pp As Point3d = CirArc.EvaluatePoint(CirArc.EndAngle / 2)
            Return PntPolar(pp, Azimuth(CirArc.Center, pp), len, Double.MinValue)
        Else
            ' Point3d is a structure, so Nothing comes back as the point (0, 0, 0), not a
            ' null.
            Return Nothing
        End If

    End Function

    ''' <summary>
    ''' This is the area of the sector between the radii and arc of circle
    ''' </summary>
    ''' <param name="CirArc">The CircularArc3d</param>
    ''' <returns>The SecantArea</returns>
    <Extension()> Public Function SecantArea(CirArc As CircularArc3d) As Double

        ' Sector area R²Δ/2; R = 10 with Δ = π/2 gives about 78.54.
        Return Math.Abs(CirArc.Radius * CirArc.Radius * CirArc.EndAngle / 2)
    End Function

    ''' <summary>
    ''' This is the area under the curve between the chord and arc of circle
    ''' </summary>
    ''' <param name="CirArc">The CircularArc3d</param>
    ''' <returns>The SegmentArea</returns>
    <Extension()> Public Function SegmentArea(CirArc As CircularArc3d) As Double

        ' Segment area R²(Δ − sin Δ)/2; R = 10 with Δ = π/2 gives about 28.54.
        Return Math.Abs(CirArc.Radius * CirArc.Radius * (CirArc.EndAngle - Math.Sin(CirArc.EndAngle)) / 2)
    End Function

    ''' <summary>
    ''' Returns the grade of CircularArc3d Object, between 2 points
    ''' </summary>
    ''' <param name="CirArc">The CircularArc3d</param>
    ''' <returns>The slope</returns>
    <Extension()> Public Function Slope(CirArc As CircularArc3d) As Double

        Dim Elv As Double = SupGenDouble.Subtract(CirArc.EndPoint.Z, CirArc.StartPoint.Z)
        ' Grade is rise over plan length, not 3D length: a rise of 2 over 100 plan units gives
        ' 0.02. An exactly level arc returns 0.
        Return IIf(Elv.Equals(0), 0, Elv / CirArc.ArcLength2D)

    End Function

    ''' <summary>
    ''' Extrapolates the Alignment given a set of points by Calculating circles at diametrically 
    ''' opposite points and averaging Radii and Centers 
    ''' </summary>
    ''' <param name="CirArc">The CircularArc3d</param>
    ''' <param name="PntLst">A list of points</param>
    ''' <param name="WgtLst">A List of Weight values. A value is assigned by the User. They must total 1</param>
    ''' <returns>Returns True when the arc was set</returns>
    '''<remarks>Enhanced Method by https://www.researchgate.net/publication/262345256_A_method_for_the_representation_of_non-circular_horizontal_geometric_alignments_on_GIS</remarks>
    <Extension()> Public Function SetWeighted(ByRef CirArc As CircularArc3d, PntLst As List(Of Point3d), WgtLst As List(Of Double)) As Boolean

        ' Every exit that does not reach the end of the fit reports False, and CirArc is then
        ' left as the caller passed it.
        SetWeighted = False

        ' At least four points are needed: both ends plus two or more interior points, each
        ' giving one trial circle through the ends.
        If PntLst.Count > 3 Then
            Dim BegPnt As Point3d = PntLst.Item(0)
            Dim EndPnt As Point3d = PntLst.Item(PntLst.Count - 1)
            Dim CirArcLst As New List(Of CircularArc3d)
            ' n points give n − 2 trial arcs, so WgtLst needs at least that many entries in
            ' the same order as the interior points.
            For MidPrm As Integer = 1 To PntLst.Count - 2
                CirArcLst.Add(New CircularArc3d(BegPnt, PntLst.Item(MidPrm), EndPnt))
            Next

            Dim RadLst As New List(Of Double)
            Dim XSum, YSum, ZSum, XAvg, YAvg, ZAvg As Double
            Dim CirPnt As Point3d
            For IncPrm As Integer = 0 To CirArcLst.Count - 1
                Dim CirA As CircularArc3d = CirArcLst.Item(IncPrm)
                XSum = XSum + CirA.Center.X * WgtLst.Item(IncPrm)
                YSum = YSum + CirA.Center.Y * WgtLst.Item(IncPrm)
                ZSum = ZSum + CirA.Center.Z * WgtLst.Item(IncPrm)
                RadLst.Add(CirA.Radius)
            Next
            YAvg = YSum
            XAvg = XSum
            ZAvg = ZSum
            CirPnt = New Point3d(XAvg, YAvg, ZAvg)

            Dim CirRad As Double = RadLst.Average(WgtLst)
            Dim pp1, pp2, CPnt As Point3d
            ' Circles of the averaged radius about both ends meet at the two possible centers
            ' of an arc through the ends; when PntIntDisDis returns False the function returns
            ' False.
            If PntIntDisDis(BegPnt, CirRad, EndPnt, CirRad, pp1, pp2) Then
                Dim Dis1 As Double = Distance(CirPnt, pp1, False)
                Dim Dis2 As Double = Distance(CirPnt, pp2, False)
                ' The candidate nearer the averaged center is kept, which picks the side of
                ' the chord where the sample points lie.
                CPnt = IIf(Dis1 < Dis2, pp1, pp2)
                Dim HWPt As Point3d = HalfWayTo(BegPnt, EndPnt)
                Dim HWAng As Double = Azimuth(CPnt, HWPt)
                ' Going CirRad from the chosen center toward the chord midpoint lands on the
                ' middle of the fitted arc.
                Dim MidPnt As Point3d = PntPolar(CPnt, HWAng, CirRad, Double.MinValue)
                ' After the sort, the two sample points nearest the new midpoint supply the
                ' grade for its elevation.
                PntLst.SortByDist(MidPnt)
                MidPnt.SetElevOnGrade(PntLst.Item(0), PntLst.Item(1))
                CirArc = New CircularArc3d(BegPnt, MidPnt, EndPnt)
                SetWeighted = True
            End If
        End If

    End Function

    ''' <summary>
    ''' Finds the length of the PI to PC or PI to PT of a CircularArc3d Object
    ''' </summary>
    ''' <param name="CirArc">The CircularArc3d</param>
    ''' <returns>The Length  of the tangent length</returns>
    <Extension()> Public Function TangentLength(CirArc As CircularArc3d) As Double
        Return Math.Abs((Math.Sin(CirArc.EndAngle / 2) / Math.Cos(CirArc.EndAngle / 2)) * CirArc.Radius)
    End Function

    ''' <summary>
    ''' Converts a CircularArc3d to a 2D CircularArc2d Object
    ''' </summary>
    ''' <param name="CirArc">The CircularArc3d</param>
    ''' <returns>A CircularArc2d Object</returns>
    <Extension()> Public Function To2D(CirArc As CircularArc3d) As CircularArc2d

        ' The direction flag follows the sign of the normal's Z, and only X and Y of the
        ' center and reference vector are kept.
        Return New CircularArc2d(CirArc.Center.To2D, CirArc.Radius, CirArc.StartAngle, CirArc.EndAngle, New Vector2d(CirArc.ReferenceVector.X, CirArc.ReferenceVector.Y), CirArc.Normal.Z < 0)

    End Function

    ''' <summary>
    ''' Converts CircularArc3d to an Arc Object
    ''' </summary>
    ''' <param name="CirArc">The CircularArc3d</param>
    ''' <returns>An Arc object</returns>
    <Extension()> Public Function ToArc(CirArc As CircularArc3d) As Arc

        Dim C As Point3d = CirArc.Center
        Dim S As Point3d = CirArc.StartPoint
        Dim E As Point3d = CirArc.EndPoint
        Dim Arc As New Arc

        Arc.Center = CirArc.Center
        Arc.Radius = CirArc.Radius
        ' Arc entities run counterclockwise from StartAngle to EndAngle, so a clockwise arc
        ' swaps its ends to cover the same span.
        If CirArc.Clockwise Then
            Arc.StartAngle = C.To2D.GetVectorTo(E.To2D).Angle
            Arc.EndAngle = C.To2D.GetVectorTo(S.To2D).Angle
        Else
            Arc.StartAngle = C.To2D.GetVectorTo(S.To2D).Angle
            Arc.EndAngle = C.To2D.GetVectorTo(E.To2D).Angle
        End If

        With Arc
            ' The normal is fixed to +Z so the XY angles set above are read in that plane.
            .Normal = New Vector3d(0, 0, 1)
            Return Arc
        End With
    End Function

#End Region

    Enum TurnDirection               'Turn Direction

        Right = 1
        Left = -1

    End Enum

    Enum ArcDirection               'Arc Direction

        ClockWise = 1
        CounterClockWise = -1

    End Enum

    <Extension()>
    Public Function ArcDirFromBulge(BulVal As Double) As ArcDirection

        ' Negative bulge maps to ClockWise and positive to CounterClockWise.
        If BulVal < 0 Then Return ArcDirection.ClockWise
        If BulVal > 0 Then Return ArcDirection.CounterClockWise

    End Function

    <Extension()>
    Public Function TurnFromString(TrnDir As String) As TurnDirection

        ' Only the four spellings R, Right, L and Left are recognised.
        If TrnDir = "R" OrElse TrnDir = "Right" Then Return TurnDirection.Right
        If TrnDir = "L" OrElse TrnDir = "Left" Then Return TurnDirection.Left

    End Function

End Module
