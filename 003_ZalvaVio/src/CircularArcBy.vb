Imports System.Runtime.CompilerServices
Imports Teigha.Geometry

Public Module CircularArcBy

#Region "C"

    Public Function CenterEnds(BegPnt As Point3d, CenPnt As Point3d, EndPnt As Point3d) As CircularArc3d

        ' use half way distance from BegPnt to get center

        Dim RadLst As New List(Of Double)
        RadLst.Add(Distance(CenPnt, BegPnt, False))
        RadLst.Add(Distance(CenPnt, EndPnt, False))
        Dim HWPnt As Point3d = HalfWayTo(BegPnt, EndPnt)
        ' The middle point is placed at the average center-to-end distance along the line from
        ' CenPnt toward the chord midpoint; distances 50 and 52 give 51.
        Dim CtrPnt As Point3d = PntPolar(CenPnt, Azimuth(CenPnt, HWPnt), RadLst.Average, Double.MinValue)
        ' return circular arc from base data

        Return New CircularArc3d(BegPnt, CtrPnt, EndPnt)

    End Function

#End Region

#Region "B"

    Public Function BulgeChord(BegPnt As Point3d, BakPnt As Point3d, BulFac As Double, ChdDis As Double, TrnDir As TurnDirection) As CircularArc3d

        ' Δ = 4 atan|b| in degrees; b = 1 gives 180°.
        Dim DelAng As Double = Rad2Deg(Math.Atan(Math.Abs(BulFac)) * 4)

        ' R = c / (2 sin(2 atan|b|)); b = 1 with chord 100 gives sin 90° = 1 and R = 50. The
        ' bulge sign is dropped, so TrnDir alone sets the side.
        Dim Radius As Double = Math.Abs(ChdDis / 2 / Math.Sin(Math.Atan(Math.Abs(BulFac)) * 2))

        ' call common axillary function to get arc base data
        ' return circular arc given base data

        Dim PntLst As List(Of Point3d) = CalcCommon(BegPnt, BakPnt, DelAng, Radius, TrnDir)
        ' CalcCommon returns start, middle, end in that order, as the three-point constructor
        ' needs.
        Return New CircularArc3d(PntLst(0), PntLst(1), PntLst(2))

    End Function

#End Region

#Region "C"

    Public Function ChordBulge(ChdBeg As Point3d, ChdEnd As Point3d, BulFac As Double, ArcDir As ArcDirection) As CircularArc3d

        ' A zero bulge is a straight segment, so no arc is built and Nothing is returned.
        If BulFac = 0 Then
            Return Nothing
        Else
            ' compute base circular arc data
            Dim ChdDir As Double = Azimuth(ChdBeg, ChdEnd)
            Dim ChdLen As Double = Distance(ChdBeg, ChdEnd, False)
            Dim ChdMid As Point3d = HalfWayTo(ChdBeg, ChdEnd)
            ' Chord 100 with b = 1 gives Δ = π, R = 50 and a mid-ordinate of 50.
            Dim DelAng As Double = Math.Atan(Math.Abs(BulFac)) * 4
            Dim RadLen As Double = ChdLen / (2 * Math.Sin(DelAng / 2))
            Dim MidOrd As Double = RadLen * (1 - Math.Cos(DelAng / 2))

            Dim CirMid As Point3d = Nothing

            ' get point on circle at mid ordinate distance

            If ArcDir = ArcDirection.CounterClockWise Then

                ' The middle point sits off the chord midpoint at a right angle to the chord:
                ' +90 for counterclockwise, +270 for clockwise.
                CirMid = PntPolar(ChdMid, Azimuth(ChdBeg, ChdEnd) + 90, MidOrd, Double.MinValue)

            ElseIf ArcDir = ArcDirection.ClockWise Then

                CirMid = PntPolar(ChdMid, Azimuth(ChdBeg, ChdEnd) + 270, MidOrd, Double.MinValue)

            End If

            ' return circular arc given base data

            Return New CircularArc3d(ChdBeg, CirMid, ChdEnd)

        End If

    End Function

    ''' <summary>
    ''' R = c / (2 sin(Δ/2)) with Δ in degrees; chord 100 at 60° gives R = 100.
    ''' </summary>
    Public Function ChordDelta(BegPnt As Point3d, BakPnt As Point3d, ChdDis As Double, IntAng As Double, TrnDir As TurnDirection) As CircularArc3d

        ' Get the Radius of the Arc From chord distance using the SSA Theorem
        Dim Radius As Double = (ChdDis / (2 * Math.Sin(Deg2Rad(IntAng) / 2)))

        ' call common axillary function to get arc base data
        ' return circular arc given base data

        Dim PntLst As List(Of Point3d) = CalcCommon(BegPnt, BakPnt, IntAng, Radius, TrnDir)
        Return New CircularArc3d(PntLst(0), PntLst(1), PntLst(2))

    End Function

    Public Function ChordRadius(BegPnt As Point3d, BakPnt As Point3d, ChdDis As Double, RadVal As Double, TrnDir As TurnDirection) As CircularArc3d

        ' compute base data
        Dim TurnAng As Double = IIf(TrnDir = TurnDirection.Right, 90, 270)

        ' Arc length is 2R asin(c/2R); chord 100 and R = 100 give 104.72, so the angle is
        ' 1.0472 rad, shown as 60°.
        Dim CirLen As Double = 2 * RadVal * ArcSin(ChdDis / (2 * RadVal))
        Dim IntAng As Double = ToDegrees(DivideBy(CirLen, RadVal))

        ' call common axillary function to get arc base data
        ' return circular arc given base data

        Dim PntLst As List(Of Point3d) = CalcCommon(BegPnt, BakPnt, IntAng, RadVal, TrnDir)
        Return New CircularArc3d(PntLst(0), PntLst(1), PntLst(2))

    End Function

    Public Function ChordTangent(ChdBeg As Point3d, ChdEnd As Point3d, TanPnt As Point3d, BegEnd As String) As CircularArc3d
        ' define perpendicular line at chord midpoint
        Dim ChdDir As Double = Azimuth(ChdBeg, ChdEnd)
        Dim ChdLen As Double = Distance(ChdBeg, ChdEnd, False)
        Dim ChdMid As Point3d = HalfWayTo(ChdBeg, ChdEnd)
        ' A point one unit along the perpendicular at the chord midpoint defines the bisector,
        ' which the tangent line is intersected with.
        Dim MidPnt As Point3d = PntPolar(ChdMid, ChdDir + 90, 1, Double.MinValue)

        ' define chord line at chord end point
        Dim ChdEndPoint As Point3d = IIf(BegEnd = "B", ChdBeg, ChdEnd)

        ' call ExtIntersection to get intersect of two lines
        Dim IntPnt As Point3d
        Dim RetVal As Integer = PntIntDirDir(ChdMid, MidPnt, TanPnt, ChdEndPoint, IntPnt)
        ' define bulge factor knowing chord length, subtend angle and radius
        Dim SubAng As Double
        Dim RadVal As Double
        Dim MidOrd As Double

        ' Only a positive RetVal builds an arc; otherwise Nothing is returned.
        If RetVal > 0 Then

            SubAng = Angle3P(IntPnt, ChdBeg, ChdEnd, True)
            ' Angles above 180 are folded back into 0 to 180.
            SubAng = IIf(SubAng > 180, SubAng - 180, SubAng)
            ' SubAng 90 with chord 100 gives R ≈ 70.71 and a mid-ordinate ≈ 20.71, placed
            ' toward IntPnt.
            RadVal = ChdLen / (2 * Math.Sin(ToRadians(SubAng) / 2))
            MidOrd = RadVal * (1 - Math.Cos(ToRadians(SubAng) / 2))
            ' get point on circle at mid ordinate distance

            Dim CirMid As Point3d = PntPolar(ChdMid, Azimuth(ChdMid, IntPnt), MidOrd, Double.MinValue)

            ' return circular arc given base data
            Return New CircularArc3d(ChdBeg, CirMid, ChdEnd)

        End If
        Return Nothing

    End Function

#End Region

#Region "D"

    Public Function DeltaLength(BegPnt As Point3d, BakPnt As Point3d, IntAng As Double, ArcLen As Double, TrnDir As TurnDirection) As CircularArc3d

        ' define radius knowing arc length and subtend angle

        Dim Radius As Double = ArcLen / (Deg2Rad(IntAng))

        ' call common axillary function to get arc base data
        ' return circular arc given base data

        Dim PntLst As List(Of Point3d) = CalcCommon(BegPnt, BakPnt, IntAng, Radius, TrnDir)
        Return New CircularArc3d(PntLst(0), PntLst(1), PntLst(2))

    End Function

    Public Function DeltaRadius(BegPnt As Point3d, BakPnt As Point3d, IntAng As Double, RadVal As Double, TrnDir As TurnDirection) As CircularArc3d

        ' call common axillary function to get arc base data
        ' Return circular arc given base data

        Dim PntLst As List(Of Point3d) = CalcCommon(BegPnt, BakPnt, IntAng, RadVal, TrnDir)
        Return New CircularArc3d(PntLst(0), PntLst(1), PntLst(2))

    End Function

    Public Function DeltaTangent(BegPnt As Point3d, BakPnt As Point3d, IntAng As Double, TanLen As Double, TrnDir As TurnDirection) As CircularArc3d

        ' define radius knowing pc distance and subtend angle

        Dim RadVal = TanLen / (Math.Sin(Deg2Rad(IntAng) / 2) / (Math.Cos(Deg2Rad(IntAng) / 2)))

        ' call common axillary function to get arc base data
        ' return circular arc given base data

        Dim PntLst As List(Of Point3d) = CalcCommon(BegPnt, BakPnt, IntAng, RadVal, TrnDir)
        Return New CircularArc3d(PntLst(0), PntLst(1), PntLst(2))

    End Function

#End Region

#Region "L"

    Public Function LengthRadius(BegPnt As Point3d, BakPnt As Point3d, ArcLen As Double, RadVal As Double, TrnDir As TurnDirection) As CircularArc3d

        ' define subtend angle knowing arclength and radius
        Dim IntAngle As Double = Rad2Deg(ArcLen / RadVal)

        ' call common axillary function to get arc base data
        ' return circular arc given base data
        Dim PntLst As List(Of Point3d) = CalcCommon(BegPnt, BakPnt, IntAngle, RadVal, TrnDir)
        Return New CircularArc3d(PntLst(0), PntLst(1), PntLst(2))

    End Function

    Public Function RadiusTangent(BegPnt As Point3d, BakPnt As Point3d, RadVal As Double, TanLen As Double, TrnDir As TurnDirection) As CircularArc3d

        ' define subtend angle knowing tangent length and radius
        Dim IntAngle As Double = Rad2Deg(2 * Math.Atan(TanLen / RadVal))

        ' call common axillary function to get arc base data
        ' return circular arc given base data

        Dim PntLst As List(Of Point3d) = CalcCommon(BegPnt, BakPnt, IntAngle, RadVal, TrnDir)
        Return New CircularArc3d(PntLst(0), PntLst(1), PntLst(2))

    End Function

#End Region

#Region "A_Common"

    Private Function CalcCommon(BegPnt As Point3d, BakPnt As Point3d, IntAng As Double, RadVal As Double, TrnDir As TurnDirection) As List(Of Point3d)

        ' The center lies a quarter turn off the back-tangent azimuth (BakPnt to BegPnt): 90
        ' for Right, 270 for Left, so BegPnt is the tangent point and the arc continues that
        ' line.
        Dim TurnAng As Double = IIf(TrnDir = TurnDirection.Right, 90, 270)
        Dim CirPnt As Point3d = PntPolar(BegPnt, ((Azimuth(BakPnt, BegPnt) + TurnAng)), RadVal, Double.MinValue)
        Dim CirLen As Double = ToRadians(IntAng) * RadVal
        Dim vMidPnt, vEndPnt As Point3d
        Dim DirAng As Double = Azimuth(CirPnt, BegPnt)

        ' IntAng is in degrees here; Right adds it around the center and Left subtracts it,
        ' with the middle point at half the angle.
        If TrnDir = TurnDirection.Right Then

            vMidPnt = PntPolar(CirPnt, (DirAng + IntAng / 2), RadVal, Double.MinValue)
            vEndPnt = PntPolar(CirPnt, (DirAng + IntAng), RadVal, Double.MinValue)

        ElseIf TrnDir = TurnDirection.Left Then

            vMidPnt = PntPolar(CirPnt, (DirAng - IntAng / 2), RadVal, Double.MinValue)
            vEndPnt = PntPolar(CirPnt, (DirAng - IntAng), RadVal, Double.MinValue)
        End If

        ' Start, middle, end order is what every caller's three-point constructor relies on.
        Return New List(Of Point3d) From {
            BegPnt,
            vMidPnt,
            vEndPnt}

    End Function

#End Region

End Module
