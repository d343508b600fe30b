' DwgVariables: the drawing variables (system variables that a drawing saves), by name with their
' properties. DwgCompDetail reads each name as a Database property of the same name.

Public Module DwgVariables

    ''' <summary>
    ''' What is known of a variable: its value type ("Short", "Real", "String", "Point2d",
    ''' "Point3d", "Date") and whether it is read-only.
    ''' </summary>
    Public Structure VariableProperties
        Dim VarTyp As String
        Dim RedOnl As Boolean
        Public Sub New(ByVal Typ As String, ByVal Red As Boolean)
            VarTyp = Typ
            RedOnl = Red
        End Sub
    End Structure

    ''' <summary>
    ''' The variables that a drawing saves, in name order. Returns a new dictionary on each call,
    ''' so callers may remove names from it.
    ''' </summary>
    Public Function GetDbsVarNames() As Dictionary(Of String, VariableProperties)
        Dim VarLst As New SortedDictionary(Of String, VariableProperties)
        For Each Nam As String In {"ANGBASE", "CELTSCALE", "CHAMFERA", "CHAMFERB", "DIMSCALE", "ELEVATION", "FILLETRAD",
                                   "LTSCALE", "PDSIZE", "PLINEWID", "TEXTSIZE", "THICKNESS"}
            VarLst.Add(Nam, New VariableProperties("Real", False))
        Next
        For Each Nam As String In {"ANGDIR", "ATTMODE", "AUNITS", "AUPREC", "CELWEIGHT", "DIMSHO", "FILLMODE", "INSUNITS",
                                   "LUNITS", "LUPREC", "MIRRTEXT", "ORTHOMODE", "PDMODE", "PSLTSCALE", "PUCSORTHOGRAPHIC",
                                   "QTEXTMODE", "SURFTAB1", "SURFTAB2", "TILEMODE", "UCSORTHOGRAPHIC", "DXEVAL"}
            VarLst.Add(Nam, New VariableProperties("Short", False))
        Next
        For Each Nam As String In {"CECOLOR", "CELTYPE", "CLAYER", "DIMSTYLE", "HYPERLINKBASE", "PROJECTNAME", "TEXTSTYLE"}
            VarLst.Add(Nam, New VariableProperties("String", False))
        Next
        For Each Nam As String In {"EXTMAX", "EXTMIN", "INSBASE"}
            VarLst.Add(Nam, New VariableProperties("Point3d", Nam.StartsWith("EXT")))
        Next
        For Each Nam As String In {"LIMMAX", "LIMMIN"}
            VarLst.Add(Nam, New VariableProperties("Point2d", False))
        Next
        For Each Nam As String In {"TDCREATE", "TDINDWG", "TDUPDATE", "TDUSRTIMER"}
            VarLst.Add(Nam, New VariableProperties("Date", True))
        Next
        VarLst.Add("DWGNAME", New VariableProperties("String", True))
        VarLst.Add("XREFFILENAME", New VariableProperties("String", True))
        Return New Dictionary(Of String, VariableProperties)(VarLst)
    End Function


    ''' <summary>
    ''' Every drawing variable that the host has, as "lowest version,highest version,read-only (Y/N),kind,name"; kind "D"
    ''' marks one that is dropped from lists (none here).
    ''' </summary>
    Public Function AllVarDetails() As List(Of String)
        Dim RetLst As New List(Of String)
        For Each KVP As KeyValuePair(Of String, VariableProperties) In GetDbsVarNames()
            ' Only the variables that the host answers for are listed.
            Try
                Bricscad.ApplicationServices.Application.GetSystemVariable(KVP.Key)
            Catch ex As Teigha.Runtime.Exception
                Continue For
            End Try
            RetLst.Add("0,99," & If(KVP.Value.RedOnl, "Y", "N") & "," & KVP.Value.VarTyp.Substring(0, 1) & "," & KVP.Key)
        Next
        Return RetLst
    End Function

    ''' <summary>
    ''' The system variables that the host answers for, in name order, with their properties (the
    ''' drawing variables above that the host knows). Returns a new dictionary on each call.
    ''' </summary>
    Public Function GetSysVarNames() As Dictionary(Of String, VariableProperties)
        Dim RetLst As New Dictionary(Of String, VariableProperties)
        For Each KVP As KeyValuePair(Of String, VariableProperties) In GetDbsVarNames()
            Try
                Bricscad.ApplicationServices.Application.GetSystemVariable(KVP.Key)
            Catch ex As Teigha.Runtime.Exception
                Continue For
            End Try
            RetLst.Add(KVP.Key, KVP.Value)
        Next
        Return RetLst
    End Function

End Module
