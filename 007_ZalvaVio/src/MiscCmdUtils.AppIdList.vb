Imports DotNetSupp
Imports Bricscad.ApplicationServices
Imports Bricscad.EditorInput
Imports SupExt

Partial Public Module MiscCmdUtils
    Public Sub AppIdList()
        Dim CA As List(Of System.Int64)
        Dim OT() As Int16
        Dim GB() As String
        Dim CB As List(Of System.String)

        ReDim OT(0)
        ReDim GB(0)

        ' Group code 0 with "*" filters on entity type and accepts every type.
        OT(0) = 0
        GB(0) = "*"

        CA = AcdApp.PmtGetSelection("DS> Select Objects ...", OT, GB)

        If CA.Count > 0 Then
            SupExtEditor.EchoString(SupExtEditor.ActEdt, StrDup(40, "-"), True)
            For Each B In CA
                CB = GenOther.ObjXdataNamesX(B)
                ' The notice for an object without extended data omits its ObjectId; only objects
                ' that have data are identified by ID.
                If CB.Count > 0 Then
                    SupExtEditor.EchoString(SupExtEditor.ActEdt, "ObjectID " & B, True)
                    For Each C In CB
                        SupExtEditor.EchoString(SupExtEditor.ActEdt, C, True)
                    Next
                    SupExtEditor.EchoString(SupExtEditor.ActEdt, StrDup(40, "-"), True)
                Else
                    SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Object has no extended entity data", True)
                End If
            Next
        End If
    End Sub

End Module
