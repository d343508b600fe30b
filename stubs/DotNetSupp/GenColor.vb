' Stand-in for the maker's support library DotNetSupp (not to be had): GenColor, the color
' helpers that ZalvaVio calls. OLE colors hold red in the low byte, then green, then blue.
Imports System.Drawing

Public Module GenColor

    ''' <summary>
    ''' True for pure black, whatever the alpha.
    ''' </summary>
    Public Function IsBlack(ByVal Col As Color) As Boolean
        Return Col.R = 0 AndAlso Col.G = 0 AndAlso Col.B = 0
    End Function

    ''' <summary>
    ''' True when red, green and blue each differ by no more than the tolerance (0 to 255).
    ''' </summary>
    Public Function IsSimilar(ByVal Col1 As Color, ByVal Col2 As Color, ByVal Tolerance As Integer) As Boolean
        Return Math.Abs(CInt(Col1.R) - CInt(Col2.R)) <= Tolerance AndAlso
               Math.Abs(CInt(Col1.G) - CInt(Col2.G)) <= Tolerance AndAlso
               Math.Abs(CInt(Col1.B) - CInt(Col2.B)) <= Tolerance
    End Function

    ''' <summary>
    ''' The color as an HTML value: red gives "#FF0000".
    ''' </summary>
    Public Function ToHtmlRGB(ByVal Col As Color) As String
        Return "#" & Col.R.ToString("X2") & Col.G.ToString("X2") & Col.B.ToString("X2")
    End Function

    ''' <summary>
    ''' An OLE color as "R,G,B": 255 gives "255,0,0", 16711680 gives "0,0,255".
    ''' </summary>
    Public Function Rgb2Str(ByVal OleCol As Integer) As String
        Dim Col As Color = ColorTranslator.FromOle(OleCol)
        Return Col.R.ToString & "," & Col.G.ToString & "," & Col.B.ToString
    End Function

    ''' <summary>
    ''' A color written "R,G,B" (blanks allowed) as an OLE color; parts that are missing or no
    ''' number count as 0, and each part is held to 0 to 255. "255,0,0" gives 255.
    ''' </summary>
    Public Function ECL2RGB(ByVal RgbStr As String) As Integer
        Dim Prt() As String = If(RgbStr, "").Split(","c)
        Dim Val(2) As Integer
        For I As Integer = 0 To 2
            If I < Prt.Length Then Val(I) = Math.Max(0, Math.Min(255, GenStrings.ToInteger(Prt(I))))
        Next
        Return ColorTranslator.ToOle(Color.FromArgb(Val(0), Val(1), Val(2)))
    End Function

End Module
