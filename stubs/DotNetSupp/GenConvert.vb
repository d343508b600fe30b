' Stand-in for the maker's support library DotNetSupp (not to be had): GenConvert, the
' conversions that ZalvaVio calls.
Public Module GenConvert

    ''' <summary>
    ''' Radians to degrees: Rad2Deg(pi) gives 180.
    ''' </summary>
    Public Function Rad2Deg(ByVal Radians As Double) As Double
        Return Radians * 180.0 / Math.PI
    End Function

    ''' <summary>
    ''' The 32 bit integer with its byte order reversed, to read a big-endian value (as in a shape
    ''' file header) that was read little-endian: 0x0A270000 gives 9994.
    ''' </summary>
    Public Function EndianInteger(ByVal Val As Integer) As Integer
        Dim Bts() As Byte = BitConverter.GetBytes(Val)
        Array.Reverse(Bts)
        Return BitConverter.ToInt32(Bts, 0)
    End Function

End Module
