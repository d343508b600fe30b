' Stand-in for the maker's support library DotNetSupp (not to be had): GenFormat, the number
' and angle formats that ZalvaVio calls.
Imports System.Globalization

Public Module GenFormat

    ''' <summary>
    ''' A format string for Format() with the given decimals, with thousands separators when asked:
    ''' FormatStr(2, False) gives "0.00", FormatStr(0, True) gives "#,##0".
    ''' </summary>
    Public Function FormatStr(ByVal Decimals As Integer, ByVal UseCommas As Boolean) As String
        Dim Res As String = If(UseCommas, "#,##0", "0")
        If Decimals > 0 Then Res &= "." & New String("0"c, Decimals)
        Return Res
    End Function

    ''' <summary>
    ''' The number with at most the given significant digits and no trailing zeros, in invariant
    ''' form: FormatSig(0.1 + 0.2, 16) gives "0.3".
    ''' </summary>
    Public Function FormatSig(ByVal Val As Double, ByVal Digits As Integer) As String
        Digits = Math.Max(1, Math.Min(17, Digits))
        Return Val.ToString("G" & Digits.ToString, CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Degrees as degrees, minutes and seconds, the seconds with the given decimals:
    ''' FmtDmsAng(45.5042, 0) gives 45°30'15".
    ''' </summary>
    Public Function FmtDmsAng(ByVal Degrees As Double, ByVal Decimals As Integer) As String
        Dim Neg As Boolean = Degrees < 0
        Dim Tot As Double = Math.Round(Math.Abs(Degrees) * 3600.0, Math.Max(0, Decimals), MidpointRounding.AwayFromZero)
        Dim Deg As Integer = CInt(Math.Floor(Tot / 3600.0))
        Dim Min As Integer = CInt(Math.Floor((Tot - Deg * 3600.0) / 60.0))
        Dim Sec As Double = Tot - Deg * 3600.0 - Min * 60.0
        Dim SecFmt As String = "00" & If(Decimals > 0, "." & New String("0"c, Decimals), "")
        Return If(Neg, "-", "") & Deg.ToString & ChrW(176) & Min.ToString("00") & "'" &
               Sec.ToString(SecFmt, CultureInfo.InvariantCulture) & """"
    End Function

    ''' <summary>
    ''' An azimuth (degrees clockwise from north) as a quadrant bearing: 135.5 gives
    ''' S 44°30'00" E. Style 0 puts spaces around the angle, any other style leaves them out.
    ''' </summary>
    Public Function FmtBearing(ByVal Azimuth As Double, ByVal Decimals As Integer, ByVal Style As Integer) As String
        Dim Azm As Double = Azimuth Mod 360.0
        If Azm < 0 Then Azm += 360.0
        Dim NS As String, EW As String, Ang As Double
        If Azm <= 90.0 Then
            NS = "N" : EW = "E" : Ang = Azm
        ElseIf Azm <= 180.0 Then
            NS = "S" : EW = "E" : Ang = 180.0 - Azm
        ElseIf Azm <= 270.0 Then
            NS = "S" : EW = "W" : Ang = Azm - 180.0
        Else
            NS = "N" : EW = "W" : Ang = 360.0 - Azm
        End If
        Dim Sep As String = If(Style = 0, " ", "")
        Return NS & Sep & FmtDmsAng(Ang, Decimals) & Sep & EW
    End Function

End Module
