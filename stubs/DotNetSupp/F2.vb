' Stand-in for the maker's support library DotNetSupp (not to be had): number helpers that
' ZalvaVio calls and the other files of this stand-in lack, written from their callers.
Imports System.Runtime.CompilerServices

Partial Public Module GenDouble

    ''' <summary>
    ''' The number with its sign turned: 0.4 gives -0.4 (a bulge turned to the other side).
    ''' </summary>
    <Extension()>
    Public Function Inverted(ByVal Val As Double) As Double
        Return -Val
    End Function

    ''' <summary>
    ''' True when the value lies from one bound to the other, both included, in either order.
    ''' </summary>
    Public Function Between(ByVal Val As Double, ByVal Bnd1 As Double, ByVal Bnd2 As Double) As Boolean
        Return Val >= Math.Min(Bnd1, Bnd2) AndAlso Val <= Math.Max(Bnd1, Bnd2)
    End Function

    ''' <summary>
    ''' The whole part of the number (toward zero): 2.9 gives 2, -2.9 gives -2.
    ''' </summary>
    Public Function ToInteger(ByVal Val As Double) As Integer
        Return CInt(Math.Truncate(Val))
    End Function

    ''' <summary>
    ''' The mean of the numbers, each counted by its weight: (1, 3) weighted (3, 1) gives 1.5.
    ''' Zero total weight gives 0.
    ''' </summary>
    <Extension()>
    Public Function Average(ByVal Lst As List(Of Double), ByVal Wgt As List(Of Double)) As Double
        Dim WgtSum As Double = 0.0, ValSum As Double = 0.0
        For Ind As Integer = 0 To Math.Min(Lst.Count, Wgt.Count) - 1
            ValSum += Lst(Ind) * Wgt(Ind) : WgtSum += Wgt(Ind)
        Next
        Return DivideBy(ValSum, WgtSum)
    End Function

End Module

Partial Public Module GenStrings

    ''' <summary>
    ''' Two texts that belong together, such as a name and its description.
    ''' </summary>
    Public Structure StringPair
        Public Item1 As String
        Public Item2 As String
        Public Sub New(ByVal Str1 As String, ByVal Str2 As String)
            Item1 = Str1 : Item2 = Str2
        End Sub
    End Structure

    ''' <summary>
    ''' The whole number as a Double (beside ToDouble of a text, so that a bare ToDouble stays one name).
    ''' </summary>
    <Extension()>
    Public Function ToDouble(ByVal Val As Integer) As Double
        Return CDbl(Val)
    End Function

End Module

Partial Public Module GenMath

    ''' <summary>
    ''' An azimuth (degrees, clockwise from north) as a math angle (radians, counterclockwise from
    ''' east) from 0 to 2 pi: 90 gives 0, 0 gives pi/2.
    ''' </summary>
    Public Function Azimuth2Math(ByVal Azimuth As Double) As Double
        Return AzimuthNormal(90.0 - Azimuth) * Math.PI / 180.0
    End Function

End Module
