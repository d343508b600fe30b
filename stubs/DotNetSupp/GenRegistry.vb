' Stand-in for the maker's DotNetSupp library (not to be had): GenRegistry, the plug-in's settings
' in the current user's registry (Mono's own registry under Mono), kept as the maker's updater
' keeps them: HKEY_CURRENT_USER\Software\AlreMex\<application>\<group>, one value per key.

Public Module GenRegistry
    Private Const RegBas As String = "HKEY_CURRENT_USER\Software\AlreMex\"

    ''' <summary>
    ''' The stored value, or DefVal when the key holds none. A value is returned as it was stored
    ''' (text for text, doubles and booleans; a number for integers).
    ''' </summary>
    Public Function RegGetValue(ByVal RegApp As String, ByVal RegGrp As Object, ByVal RegKey As Object, ByVal DefVal As Object) As Object
        Dim KeyNam As String = RegBas & RegApp & "\" & CStr(RegGrp)
        Dim RegVal As Object = Microsoft.Win32.Registry.GetValue(KeyNam, CStr(RegKey), Nothing)
        If RegVal Is Nothing Then Return DefVal
        Return RegVal
    End Function

    ''' <summary>Stores a value under the application's group, making the key when it is new.</summary>
    Public Sub RegPutValue(ByVal RegApp As String, ByVal RegGrp As Object, ByVal RegKey As Object, ByVal SetVal As Object)
        Dim KeyNam As String = RegBas & RegApp & "\" & CStr(RegGrp)
        Microsoft.Win32.Registry.SetValue(KeyNam, CStr(RegKey), SetVal)
        ' Stored at once, as the Windows registry does (Mono's writes its file some seconds later), so that a program started now reads it.
        Using Key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\AlreMex\" & RegApp & "\" & CStr(RegGrp))
            Key.Flush()
        End Using
    End Sub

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
