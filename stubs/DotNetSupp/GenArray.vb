' Stand-in for the maker's support library DotNetSupp (not to be had): GenArray, the list
' helper that ZalvaVio calls.
Public Module GenArray

    ''' <summary>
    ''' True when every value is True (an empty list too).
    ''' </summary>
    Public Function AllTrue(ByVal Lst As IEnumerable(Of Boolean)) As Boolean
        For Each Val As Boolean In Lst
            If Not Val Then Return False
        Next
        Return True
    End Function

End Module
