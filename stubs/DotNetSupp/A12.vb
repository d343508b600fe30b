' Stand-in for the maker's support library (DotNetSupp): the members that the plug-in's object commands call.

Partial Public Module GenStrings
    ''' <summary>The text right-aligned in Count characters, padded on the left with Pad (longer text keeps its last Count characters).</summary>
    Public Function RightChars(ByVal Str As String, ByVal Count As Integer, ByVal Pad As String) As String
        If Str Is Nothing Then Str = ""
        If Str.Length >= Count Then Return Str.Substring(Str.Length - Count)
        Return Str.PadLeft(Count, If(String.IsNullOrEmpty(Pad), " "c, Pad(0)))
    End Function
End Module
