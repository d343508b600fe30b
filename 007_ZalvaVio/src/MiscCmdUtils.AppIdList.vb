' Prints, at the command line, the names that GenOther.ObjXdataNamesX returns for each selected
' object, which the messages treat as extended entity data names. An object with names gets an
' "ObjectID" header line, one line per name and a dashed separator. An object without names gets a
' one-line notice. Nothing is printed when the selection returns no handles.
Imports DotNetSupp
Imports Bricscad.ApplicationServices
Imports Bricscad.EditorInput
Imports SupExt

Partial Public Module MiscCmdUtils
    Public Sub AppIdList()
        Dim HndLst As List(Of System.Int64)
        Dim SelTyp() As Int16
        Dim SelDat() As String
        Dim AppLst As List(Of System.String)

        ReDim SelTyp(0)
        ReDim SelDat(0)

        ' The one filter pair, type code Start with "*", puts no limit on entity type, so any
        ' object can be picked.
        SelTyp(0) = DxfCode.Start
        SelDat(0) = "*"

        HndLst = AcdApp.PmtGetSelection("DS> Select Objects ...", SelTyp, SelDat)

        If HndLst.Count > 0 Then
            SupExtEditor.EchoString(SupExtEditor.ActEdt, StrDup(40, "-"), True)
            For Each ObjHnd In HndLst
                AppLst = GenOther.ObjXdataNamesX(ObjHnd)
                If AppLst.Count > 0 Then
                    SupExtEditor.EchoString(SupExtEditor.ActEdt, "ObjectID " & ObjHnd, True)
                    For Each AppNam In AppLst
                        SupExtEditor.EchoString(SupExtEditor.ActEdt, AppNam, True)
                    Next
                    SupExtEditor.EchoString(SupExtEditor.ActEdt, StrDup(40, "-"), True)
                Else
                    SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Object has no extended entity data", True)
                End If
            Next
        End If
    End Sub

End Module
