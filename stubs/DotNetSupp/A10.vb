' Stand-in for the maker's support library (DotNetSupp): the members that the plug-in's image work calls.

Partial Public NotInheritable Class GenInteger
    Public Shared Function ToSingle(ByVal Val As Integer) As Single
        Return CSng(Val)
    End Function
End Class

Partial Public Module GenDouble
    Public Function ToSingle(ByVal Val As Double) As Single
        Return CSng(Val)
    End Function
End Module
