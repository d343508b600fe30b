' Stand-in for the maker's support library DotNetSupp (not to be had): GenDouble, the number
' helpers that ZalvaVio calls, written from their callers.
Imports System.Runtime.CompilerServices

Public Module GenDouble

    ''' <summary>
    ''' True when the two numbers differ by no more than the tolerance.
    ''' </summary>
    <Extension()>
    Public Function FuzzEqual(ByVal Val1 As Double, ByVal Val2 As Double, ByVal Fuzz As Double) As Boolean
        Return Math.Abs(Val1 - Val2) <= Math.Abs(Fuzz)
    End Function

    ''' <summary>
    ''' True when every number of the list is the same (an empty list counts as equal).
    ''' </summary>
    Public Function IsEqual(ByVal Lst As IEnumerable(Of Double)) As Boolean
        Dim Fst As Boolean = True
        Dim Ref As Double
        For Each Val As Double In Lst
            If Fst Then
                Ref = Val : Fst = False
            ElseIf Val <> Ref Then
                Return False
            End If
        Next
        Return True
    End Function

    <Extension()>
    Public Function Add(ByVal Val1 As Double, ByVal Val2 As Double) As Double
        Return Val1 + Val2
    End Function

    <Extension()>
    Public Function Subtract(ByVal Val1 As Double, ByVal Val2 As Double) As Double
        Return Val1 - Val2
    End Function

    <Extension()>
    Public Function MultiplyBy(ByVal Val1 As Double, ByVal Val2 As Double) As Double
        Return Val1 * Val2
    End Function

    ''' <summary>
    ''' The quotient; dividing by zero gives 0 rather than infinity.
    ''' </summary>
    <Extension()>
    Public Function DivideBy(ByVal Val1 As Double, ByVal Val2 As Double) As Double
        If Val2 = 0.0 Then Return 0.0
        Return Val1 / Val2
    End Function

    ''' <summary>
    ''' The number rounded to the given decimals, halves away from zero (2.345 to 2 gives 2.35).
    ''' </summary>
    <Extension()>
    Public Function RoundTo(ByVal Val As Double, ByVal Decimals As Integer) As Double
        Return Math.Round(Val, Math.Max(0, Math.Min(15, Decimals)), MidpointRounding.AwayFromZero)
    End Function

    ''' <summary>
    ''' The number moved to a multiple of the interval: a negative interval rounds down (toward
    ''' minus infinity), a positive one up. RoundBy(123, -50) gives 100, RoundBy(123, 50) gives 150.
    ''' </summary>
    <Extension()>
    Public Function RoundBy(ByVal Val As Double, ByVal Interval As Double) As Double
        If Interval = 0.0 Then Return Val
        Dim Stp As Double = Math.Abs(Interval)
        If Interval < 0 Then Return Math.Floor(Val / Stp) * Stp
        Return Math.Ceiling(Val / Stp) * Stp
    End Function

    ''' <summary>
    ''' How far the second number is from the first, in percent of the first:
    ''' Variance(10, 10.05) gives 0.5. A first number of 0 gives 0 for a second 0, else the largest number.
    ''' </summary>
    Public Function Variance(ByVal Val1 As Double, ByVal Val2 As Double) As Double
        If Val1 = 0.0 Then Return If(Val2 = 0.0, 0.0, Double.MaxValue)
        Return Math.Abs(Val1 - Val2) / Math.Abs(Val1) * 100.0
    End Function

    <Extension()>
    Public Function ToRadians(ByVal Degrees As Double) As Double
        Return Degrees * Math.PI / 180.0
    End Function

    <Extension()>
    Public Function ToDegrees(ByVal Radians As Double) As Double
        Return Radians * 180.0 / Math.PI
    End Function

    Public Function Minimum(ByVal Lst As IEnumerable(Of Double)) As Double
        Return If(Lst.Any, Lst.Min, 0.0)
    End Function

    Public Function Maximum(ByVal Lst As IEnumerable(Of Double)) As Double
        Return If(Lst.Any, Lst.Max, 0.0)
    End Function

    Public Function Total(ByVal Lst As IEnumerable(Of Double)) As Double
        Return Lst.Sum
    End Function

    Public Function Average(ByVal Lst As IEnumerable(Of Double)) As Double
        Return If(Lst.Any, Lst.Average, 0.0)
    End Function

    ''' <summary>
    ''' The middle value of the sorted numbers, or the mean of the two middle ones for an even count.
    ''' </summary>
    Public Function Median(ByVal Lst As IEnumerable(Of Double)) As Double
        Dim Srt As List(Of Double) = Lst.OrderBy(Function(V) V).ToList
        If Srt.Count = 0 Then Return 0.0
        Dim Mid As Integer = Srt.Count \ 2
        If Srt.Count Mod 2 = 1 Then Return Srt(Mid)
        Return (Srt(Mid - 1) + Srt(Mid)) / 2.0
    End Function

    Public Function ToSingle(ByVal Val As Double) As Single
        Return CSng(Val)
    End Function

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
