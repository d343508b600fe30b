' DwgVariables: the drawing variables (system variables that a drawing saves), by name with their
' properties. Written for the plug-in (no part holds it) from its callers: DwgCompDetail reads
' each name as a Database property of the same name.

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

End Module
