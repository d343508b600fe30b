' Stand-in for the maker's support library DotNetSupp (not to be had): GenMath, the angle
' helpers that ZalvaVio calls. Azimuths are degrees clockwise from north (+Y); math angles are
' radians counterclockwise from +X.
Public Module GenMath

    ''' <summary>
    ''' Degrees to radians: Deg2Rad(180) gives pi.
    ''' </summary>
    Public Function Deg2Rad(ByVal Degrees As Double) As Double
        Return Degrees * Math.PI / 180.0
    End Function

    ''' <summary>
    ''' A math angle (radians, counterclockwise from east) as an azimuth (degrees, clockwise from
    ''' north) from 0 to 360: 0 gives 90, pi/2 gives 0.
    ''' </summary>
    Public Function Math2Azimuth(ByVal Angle As Double) As Double
        Return AzimuthNormal(90.0 - Angle * 180.0 / Math.PI)
    End Function

    ''' <summary>
    ''' An azimuth in degrees brought into 0 (included) to 360 (excluded): 370 gives 10, -90 gives 270.
    ''' </summary>
    Public Function AzimuthNormal(ByVal Azimuth As Double) As Double
        Dim Res As Double = Azimuth Mod 360.0
        If Res < 0.0 Then Res += 360.0
        If Res >= 360.0 Then Res -= 360.0
        Return Res
    End Function

    ''' <summary>
    ''' An azimuth (degrees, clockwise from north) as a math angle (radians, counterclockwise from
    ''' east) from 0 to 2 pi: 90 gives 0, 0 gives pi/2.
    ''' </summary>
    Public Function Azimuth2Math(ByVal Azimuth As Double) As Double
        Return AzimuthNormal(90.0 - Azimuth) * Math.PI / 180.0
    End Function

End Module
