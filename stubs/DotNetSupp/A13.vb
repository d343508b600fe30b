' Stand-in for the maker's support library (DotNetSupp): the members that the plug-in's drawing aids call.

Partial Public Module GenRegistry
    ''' <summary>Every value under the application's group, by key name, as text (empty when the group is new).</summary>
    Public Function RegDictionary(ByVal RegApp As String, ByVal RegGrp As Object) As SortedDictionary(Of String, String)
        Dim RetDic As New SortedDictionary(Of String, String)
        Using Key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\AlreMex\" & RegApp & "\" & CStr(RegGrp))
            If Key IsNot Nothing Then
                For Each Nam As String In Key.GetValueNames
                    RetDic.Add(Nam, CStr(Key.GetValue(Nam)))
                Next
            End If
        End Using
        Return RetDic
    End Function
End Module
