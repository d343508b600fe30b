' Stand-in for the maker's support library DotNetSupp (not to be had): GenDateTime, the time
' helper that ZalvaVio calls.
Public Module GenDateTime

    ''' <summary>
    ''' A key made of the date and time down to the millisecond, "yyyyMMddHHmmssfff", for unique
    ''' names of folders, blocks and files. Nothing (or no argument) takes the time now.
    ''' </summary>
    Public Function DateTimeKey(Optional ByVal Stamp As Object = Nothing) As String
        Dim Tim As DateTime = If(TypeOf Stamp Is DateTime, CType(Stamp, DateTime), DateTime.Now)
        Return Tim.ToString("yyyyMMddHHmmssfff", Globalization.CultureInfo.InvariantCulture)
    End Function

End Module
