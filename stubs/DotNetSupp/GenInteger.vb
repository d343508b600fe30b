' Stand-in for the maker's support library DotNetSupp (not to be had): GenInteger, the whole
' number helpers that ZalvaVio calls. A class of shared members, not a module, so that its
' names (ToDouble, CheckAdd, Add) never clash with GenStrings' and GenDouble's where a file
' calls those without the module name.
Public NotInheritable Class GenInteger

    Private Sub New()
    End Sub

    Public Shared Function Add(ByVal Val1 As Integer, ByVal Val2 As Integer) As Integer
        Return Val1 + Val2
    End Function

    ''' <summary>
    ''' True when the value lies from Low to High, both included.
    ''' </summary>
    Public Shared Function Between(ByVal Val As Integer, ByVal Low As Integer, ByVal High As Integer) As Boolean
        Return Val >= Math.Min(Low, High) AndAlso Val <= Math.Max(Low, High)
    End Function

    ''' <summary>
    ''' Adds the value to the list only when the list does not hold it yet.
    ''' </summary>
    Public Shared Sub CheckAdd(ByVal Lst As List(Of Integer), ByVal Val As Integer)
        If Not Lst.Contains(Val) Then Lst.Add(Val)
    End Sub

    Public Shared Function ToDouble(ByVal Val As Integer) As Double
        Return CDbl(Val)
    End Function

    Public Shared Function ToSingle(ByVal Val As Integer) As Single
        Return CSng(Val)
    End Function

End Class
