''' <summary>
''' Dictionary helpers of the plug-in. A class, not a module, so that its short names (ToDictionary)
''' don't hide other modules' members of those names from bare calls; the project imports it.
''' </summary>
Public NotInheritable Class SupExtDictionary
  Private Sub New()
  End Sub

  ''' <summary>The keys in the dictionary's order.</summary>
  Public Shared Function KeyList(Of K, V)(ByVal CurDic As IDictionary(Of K, V)) As List(Of K)
    Return CurDic.Keys.ToList
  End Function

  ''' <summary>The keys in the dictionary's order, as an array (for list boxes).</summary>
  Public Shared Function KeyArray(Of V)(ByVal CurDic As IDictionary(Of String, V)) As String()
    Return CurDic.Keys.ToArray
  End Function

  ''' <summary>A plain dictionary with the pairs of the one given, in its order.</summary>
  Public Shared Function ToDictionary(Of K, V)(ByVal CurDic As IDictionary(Of K, V)) As Dictionary(Of K, V)
    Return New Dictionary(Of K, V)(CurDic)
  End Function
End Class
