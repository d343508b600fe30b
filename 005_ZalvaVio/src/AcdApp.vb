' Wraps the CAD editor's interactive prompts and selection calls so callers can work with plain
' values instead of API objects. Each prompt helper builds an options object, calls the editor
' held in ActEdt, and copies the answer into ByRef arguments, returning True when the caller has a
' usable value. Points travel as GenTypeDef.PointXYZ, and entities come back as handle values
' (Long) rather than ObjectIds. PmtGetSelection takes its editor from the active document instead
' of ActEdt, and GetVariableX reaches the running application through COM late binding.
Imports System.Reflection

Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.Colors
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.DatabaseServices.Filters
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.Runtime
Imports AcGe = Teigha.Geometry

Imports DotNetSupp

Public Module AcdApp


    ''' <summary>
    ''' A name containing a backslash is treated as a full path and compared, ignoring case, against
    ''' each open document's FullName; the first match wins. Any other name is used as a key into
    ''' the Documents collection. If no path matches, Nothing is returned. Every call on CadApp is
    ''' late bound through Object.
    ''' </summary>
    Public Function GetVariableX(ByVal DwgNam As String, ByVal VarNam As String) As Object
        Dim VarVal As Object = Nothing
        Dim CadApp As Object = Runtime.InteropServices.Marshal.GetActiveObject(ComAppString(ActEdt))
        If DwgNam.Contains("\") Then
            For Each Doc As Object In CadApp.Documents
                If UCase(Doc.FullName) = DwgNam.ToUpper Then
                    VarVal = Doc.GetVariable(VarNam)
                    Exit For
                End If
            Next
        Else
            VarVal = CadApp.Documents(DwgNam).GetVariable(VarNam)
        End If
        ' Drops the local COM reference once the value has been read.
        CadApp = Nothing
        Return VarVal
    End Function

    ''' <summary>
    ''' Shows a rubber-band rectangle anchored at BasPnt. RetPnt is written only when a corner is
    ''' picked. Enter, cancel or a caught API exception returns False and leaves RetPnt as it was.
    ''' </summary>
    Public Function PmtGetCorner(ByVal Prompt As String, ByVal BasPnt As GenTypeDef.PointXYZ, ByRef RetPnt As GenTypeDef.PointXYZ) As Boolean

        PmtGetCorner = False
        Try
            Dim BasVar As New AcGe.Point3d(BasPnt.X, BasPnt.Y, BasPnt.Z)
            Dim PntOpt As New PromptCornerOptions(vbNewLine & Prompt, BasVar) With {.AllowNone = True}
            Dim PntRes As PromptPointResult = ActEdt.GetCorner(PntOpt)

            If PntRes.Status = PromptStatus.OK Then
                RetPnt.X = PntRes.Value.X
                RetPnt.Y = PntRes.Value.Y
                RetPnt.Z = PntRes.Value.Z
                Return True
            End If
        Catch ex As Teigha.Runtime.Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Converts the editor's angle into an azimuth in degrees, measured clockwise from north. The
    ''' editor's angle is in radians, counterclockwise from east. UseBas decides whether the angle
    ''' is rubber-banded from BasPnt.
    ''' </summary>
    Public Function PmtGetDirection(ByVal Prompt As String, ByVal BasPnt As GenTypeDef.PointXYZ, ByRef RetAzi As Double,
                                   ByVal UseBas As Boolean) As Boolean

        PmtGetDirection = False
        Dim DirRes As PromptDoubleResult
        Dim DirOpt As New PromptAngleOptions(vbCrLf & Prompt)

        If UseBas Then
            Dim BasVar As New AcGe.Point3d(BasPnt.X, BasPnt.Y, BasPnt.Z)
            DirOpt.BasePoint = BasVar
            DirOpt.UseBasePoint = True
        End If

        ' AllowNone is False, so Enter cannot end this prompt with an empty answer. A zero angle
        ' is accepted and maps to azimuth 90 (east).
        DirOpt.AllowArbitraryInput = True
        DirOpt.AllowZero = True
        DirOpt.AllowNone = False
        DirOpt.UseAngleBase = False

        DirRes = ActEdt.GetAngle(DirOpt)

        If DirRes.Status = PromptStatus.OK Then
            Dim RetVal As Double = DirRes.Value
            ' Each quadrant maps to the compass: π/4 gives 90−45 = 45, 3π/4 gives 270+45 = 315,
            ' 5π/4 gives 270−45 = 225 and 7π/4 gives 90+45 = 135. On a shared boundary such as
            ' π/2, the earlier branch wins and gives 0.
            If RetVal >= 0 AndAlso RetVal <= Math.PI / 2 Then        'NE
                RetAzi = 90 - DirRes.Value / Math.PI * 180
            ElseIf RetVal >= Math.PI / 2 AndAlso RetVal <= Math.PI Then    'NW
                RetAzi = 270 + (Math.PI - DirRes.Value) / Math.PI * 180
            ElseIf RetVal >= Math.PI AndAlso RetVal <= Math.PI * 3 / 2 Then    'SW
                RetAzi = 270 - (DirRes.Value - Math.PI) / Math.PI * 180
            ElseIf RetVal >= Math.PI * 3 / 2 AndAlso RetVal <= Math.PI * 2 Then    'SE
                RetAzi = 90 + (Math.PI * 2 - DirRes.Value) / Math.PI * 180
            End If
            Return True
        End If
    End Function

    ''' <summary>
    ''' RetDis is both input and output: its incoming value is offered as the default. Enter (status
    ''' None) returns True with RetDis unchanged, so the caller treats it as accepting the default.
    ''' Only cancel or another status returns False. Only2d measures in the XY plane.
    ''' </summary>
    Public Function PmtGetDistance(ByVal Prompt As String, ByVal BasPnt As GenTypeDef.PointXYZ, ByRef RetDis As Double,
                                   ByVal UseBas As Boolean) As Boolean

        PmtGetDistance = False
        Dim DisRes As PromptDoubleResult
        Dim DisOpt As New PromptDistanceOptions(vbCrLf & Prompt)

        If UseBas Then
            Dim BasVar As New AcGe.Point3d(BasPnt.X, BasPnt.Y, BasPnt.Z)
            DisOpt.BasePoint = BasVar
            DisOpt.UseBasePoint = True
        End If

        DisOpt.AllowNone = True
        DisOpt.AllowZero = True
        DisOpt.DefaultValue = RetDis
        DisOpt.Only2d = True

        DisRes = ActEdt.GetDistance(DisOpt)

        If DisRes.Status = PromptStatus.OK Then
            RetDis = DisRes.Value
            Return True
        ElseIf DisRes.Status = PromptStatus.None Then
            Return True
        End If
    End Function

    ''' <summary>
    ''' KeyStr holds space-separated keywords, shown in brackets with slashes, so "Yes No" displays
    ''' as "[Yes/No] : ". The chosen keyword is returned. Enter, cancel or any other status returns
    ''' an empty string.
    ''' </summary>
    Public Function PmtGetKeyWord(ByVal Prompt As String, ByVal KeyStr As String,
                                  Optional ByVal DefKey As String = "", Optional ByVal ArbInp As Boolean = False) As String

        PmtGetKeyWord = ""
        Dim KryOpt As New PromptKeywordOptions(Environment.NewLine & Prompt & "[" & Replace(KeyStr, " ", "/") & "] : ", KeyStr)
        Dim KryRes As PromptResult
        KryOpt.AllowNone = True
        KryOpt.AllowArbitraryInput = ArbInp

        ' DefKey becomes the default only if it exactly matches one keyword. List.Contains is
        ' case-sensitive, so "yes" does not select "Yes".
        If IsValid(DefKey) AndAlso New List(Of String)(KeyStr.Split(CType(" ", Char))).Contains(DefKey) Then
            KryOpt.Keywords.Default = DefKey
        End If
        KryRes = ActEdt.GetKeywords(KryOpt)

        If KryRes.Status = PromptStatus.OK Then
            Return KryRes.StringResult
        End If
    End Function

    ''' <summary>
    ''' Zero is rejected by the prompt and negatives are allowed. RetVal changes only when the
    ''' status is OK.
    ''' </summary>
    Public Function PmtGetInteger(ByVal Prompt As String, ByVal DefVal As Integer, ByRef RetVal As Integer) As Boolean

        PmtGetInteger = False
        Dim IntRes As PromptIntegerResult
        Dim IntOpt As New PromptIntegerOptions(vbCrLf & Prompt)
        IntOpt.AllowZero = False
        IntOpt.AllowNegative = True
        IntOpt.DefaultValue = DefVal
        IntRes = ActEdt.GetInteger(IntOpt)

        If IntRes.Status = PromptStatus.OK Then
            RetVal = IntRes.Value
            Return True
        End If
    End Function

    ''' <summary>
    ''' TypFlt is a comma-separated list of entity type names that limits what can be picked; names
    ''' not listed in the Select are ignored. KeyStr is ByRef: it supplies keywords on the way in
    ''' and receives the chosen keyword on the way out.
    ''' </summary>
    Public Function PmtGetObject(ByVal Prompt As String, ByRef PikHnd As Long, ByRef PikPnt As GenTypeDef.PointXYZ,
                                Optional ByVal TypFlt As String = "", Optional ByRef KeyStr As String = "") As Boolean
        PmtGetObject = False
        Try
            Dim EntOpt As New PromptEntityOptions(vbCrLf & Prompt)
            Dim EntRes As PromptEntityResult

            If IsValid(TypFlt) Then
                ' The reject message is set before AddAllowedClass, which the API requires. A True
                ' second argument admits only that exact class.
                EntOpt.SetRejectMessage(vbCrLf & "Select only " & TypFlt & " objects !!!")
                Dim ThsLst As New List(Of String)(TypFlt.Split(CType(",", Char)))
                For Each Str As String In ThsLst
                    Select Case Str.ToUpper
                        Case "3DFACE" : EntOpt.AddAllowedClass(GetType(Face), True)
                        Case "3DPOLYLINE" : EntOpt.AddAllowedClass(GetType(Polyline3d), True)
                        Case "ARC" : EntOpt.AddAllowedClass(GetType(Arc), True)
                        Case "CIRCLE" : EntOpt.AddAllowedClass(GetType(Circle), True)
                        ' The exact-match flag is False here so every class derived from Dimension
                        ' is accepted.
                        Case "DIMENSION" : EntOpt.AddAllowedClass(GetType(Dimension), False)
                        Case "ELLIPSE" : EntOpt.AddAllowedClass(GetType(Ellipse), True)
                        ' The raster image class is allowed only when HasImages reports true for
                        ' the editor.
                        Case "IMAGE" : If HasImages(ActEdt) Then EntOpt.AddAllowedClass(GetType(RasterImage), True)
                        Case "INSERT" : EntOpt.AddAllowedClass(GetType(BlockReference), True)
                        Case "LINE" : EntOpt.AddAllowedClass(GetType(Line), True)
                        Case "LWPOLYLINE" : EntOpt.AddAllowedClass(GetType(Polyline), True)
                        Case "MLINE" : EntOpt.AddAllowedClass(GetType(Mline), True)
                        Case "MTEXT" : EntOpt.AddAllowedClass(GetType(MText), True)
                        Case "POINT" : EntOpt.AddAllowedClass(GetType(DBPoint), True)
                        ' POLYLINE admits both old-style 2D and 3D polylines.
                        Case "POLYLINE" : EntOpt.AddAllowedClass(GetType(Polyline2d), True) : EntOpt.AddAllowedClass(GetType(Polyline3d), True)
                        Case "REGION" : EntOpt.AddAllowedClass(GetType(Teigha.DatabaseServices.Region), True)
                        Case "SOLID" : EntOpt.AddAllowedClass(GetType(Solid), True)
                        Case "SPLINE" : EntOpt.AddAllowedClass(GetType(Spline), True)
                        Case "TABLE", "ACAD_TABLE" : EntOpt.AddAllowedClass(GetType(Table), True)
                        Case "TEXT" : EntOpt.AddAllowedClass(GetType(DBText), True)
                        Case "VIEWPORT" : EntOpt.AddAllowedClass(GetType(Viewport), True)
                    End Select
                Next
            End If

            ' When keywords are given, the prompt is rebuilt with them in the same bracketed,
            ' slash-separated form as PmtGetKeyWord.
            If IsValid(KeyStr) Then
                EntOpt.SetMessageAndKeywords(Prompt & "[" &
                Replace(KeyStr, " ", "/") & "] : ", KeyStr)
            End If
            EntOpt.AllowNone = True
            EntOpt.AllowObjectOnLockedLayer = True
            EntRes = ActEdt.GetEntity(EntOpt)

            If EntRes.Status = PromptStatus.OK Then
                ' The handle value identifies the entity across sessions, unlike an ObjectId, so
                ' callers reopen the entity by handle.
                PikHnd = EntRes.ObjectId.Handle.Value
                PikPnt.X = EntRes.PickedPoint.X
                PikPnt.Y = EntRes.PickedPoint.Y
                PikPnt.Z = EntRes.PickedPoint.Z
                PmtGetObject = True
            ElseIf EntRes.Status = PromptStatus.Keyword Then
                ' A keyword answer also returns True but sets PikHnd to 0, which is how a caller
                ' tells it apart from a pick.
                PikHnd = 0
                KeyStr = EntRes.StringResult
                PmtGetObject = True
            End If

        Catch ex As Teigha.Runtime.Exception
            EchoString(ActEdt, ex.ToString, True)
        Finally
            ' Runs on every path, so the next prompt starts on a fresh command line.
            ActEdt.WriteMessage(String.Empty & vbCrLf)
        End Try
    End Function

    ''' <summary>
    ''' Picks an entity that may sit inside a block reference and returns the handle of the nested
    ''' entity itself. There is no Catch here, so API exceptions reach the caller after the Finally
    ''' block writes the newline.
    ''' </summary>
    Public Function PmtGetObjNested(ByVal Prompt As String, ByRef PikHnd As Long, ByRef PikPnt As GenTypeDef.PointXYZ) As Boolean
        PmtGetObjNested = False
        Try
            Dim EntRes As PromptNestedEntityResult = ActEdt.GetNestedEntity(vbCrLf & Prompt)
            If EntRes.Status = PromptStatus.OK Then
                PikHnd = EntRes.ObjectId.Handle.Value
                PikPnt.X = EntRes.PickedPoint.X
                PikPnt.Y = EntRes.PickedPoint.Y
                PikPnt.Z = EntRes.PickedPoint.Z
                PmtGetObjNested = True
            End If
        Finally
            ActEdt.WriteMessage(String.Empty & vbCrLf)
        End Try
    End Function

    Public Function PmtGetPoint(ByVal Prompt As String, ByVal BasPnt As GenTypeDef.PointXYZ, ByRef RetPnt As GenTypeDef.PointXYZ,
                               ByVal UseBas As Boolean, Optional ByVal AllNon As Boolean = False) As Boolean

        PmtGetPoint = False
        Try
            Dim PntOpt As New PromptPointOptions(vbCrLf & Prompt)
            Dim PntRes As PromptPointResult

            If UseBas Then
                Dim BasVar As New AcGe.Point3d(BasPnt.X, BasPnt.Y, BasPnt.Z)
                PntOpt.BasePoint = BasVar
                PntOpt.UseBasePoint = True
            End If
            PntOpt.AllowNone = True
            PntRes = ActEdt.GetPoint(PntOpt)

            If PntRes.Status = PromptStatus.OK Then
                RetPnt.X = PntRes.Value.X
                RetPnt.Y = PntRes.Value.Y
                RetPnt.Z = PntRes.Value.Z
                Return True
            ElseIf AllNon And PntRes.Status = PromptStatus.None Then
                RetPnt.X = Double.NaN
                RetPnt.Y = Double.NaN
                RetPnt.Z = Double.NaN
                Return True
            End If
        Catch ex As Teigha.Runtime.Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Passing Double.MinValue as DefVal means no default is offered. Enter gives status None,
    ''' which returns False here even though AllowNone is set.
    ''' </summary>
    Public Function PmtGetReal(ByVal Prompt As String, ByVal DefVal As Double, ByRef RetDbl As Double) As Boolean

        PmtGetReal = False
        Dim DblRes As PromptDoubleResult
        Dim DblOpt As New PromptDoubleOptions(vbCrLf & Prompt)

        DblOpt.AllowZero = True
        DblOpt.AllowNegative = True
        DblOpt.AllowNone = True
        If DefVal > Double.MinValue Then DblOpt.DefaultValue = DefVal
        DblRes = ActEdt.GetDouble(DblOpt)

        If DblRes.Status = PromptStatus.OK Then
            RetDbl = DblRes.Value
            Return True
        End If
    End Function

    ''' <summary>
    ''' SelTyp and SelDat are parallel arrays of DXF group codes and values, paired by index. SelDat
    ''' must have at least as many elements as SelTyp. The user selects on screen, and cancelling
    ''' leaves Value as Nothing, which gives an empty list.
    ''' </summary>
    Public Function PmtGetSelection(ByVal Prompt As String, ByVal SelTyp As Array, ByVal SelDat As Array) As List(Of Long)
        PmtGetSelection = New List(Of Long)
        ' Fetches its own editor from the active document instead of using ActEdt.
        Dim Edt As Editor = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Editor
        Edt.WriteMessage(vbCrLf & Prompt & vbCr)

        Dim TypVal(UBound(SelTyp)) As TypedValue
        For Inx As Long = 0 To CType(UBound(SelTyp), Long)
            TypVal(CType(Inx, Integer)) = New TypedValue(SelTyp(Inx), SelDat(Inx))
        Next

        Dim Filtro As New SelectionFilter(TypVal)
        Dim SelRes As PromptSelectionResult = Edt.GetSelection(Filtro)

        If Not IsNothing(SelRes.Value) Then
            Dim SelSet As SelectionSet = SelRes.Value
            Dim ObjCol As New ObjectIdCollection(SelSet.GetObjectIds)
            For Each Obi As ObjectId In ObjCol
                PmtGetSelection.Add(Obi.Handle.Value)
            Next
        End If
    End Function

    ''' <summary>
    ''' Selects without user interaction. An empty PntMth selects across the whole drawing.
    ''' Otherwise PntCol supplies the points for the chosen method.
    ''' </summary>
    Public Function GetSelectSetX(ByVal TypKey As Array, ByVal TypVal As Array, Optional ByVal PntMth As String = "", Optional ByVal PntCol As GenTypeDef.PointXYZ() = Nothing) As List(Of Long)
        GetSelectSetX = New List(Of Long)
        Dim SelRes As PromptSelectionResult = Nothing
        Dim TypDat(TypKey.Length - 1) As TypedValue
        For Inx As Long = 0 To TypKey.Length - 1
            ' Each key is cast to Integer because TypedValue takes the group code as its type
            ' code.
            TypDat(CType(Inx, Integer)) = New TypedValue(CType(TypKey(Inx), Integer), TypVal(Inx))
        Next

        Dim Filtro As New SelectionFilter(TypDat)
        If PntMth = "" Then
            SelRes = ActEdt.SelectAll(Filtro)
        Else
            Dim PntVal As New Point3dCollection
            For Each Pnt As GenTypeDef.PointXYZ In PntCol
                PntVal.Add(New Point3d(Pnt.X, Pnt.Y, Pnt.Z))
            Next

            Select Case PntMth
                ' "C" and "W" use only the first two points, as opposite corners. "CP", "WP" and
                ' "F" use every point, as a polygon or fence. The codes are matched
                ' case-sensitively.
                Case "C" : SelRes = ActEdt.SelectCrossingWindow(PntVal(0), PntVal(1), Filtro)
                Case "CP" : SelRes = ActEdt.SelectCrossingPolygon(PntVal, Filtro)
                Case "F" : SelRes = ActEdt.SelectFence(PntVal, Filtro)
                Case "W" : SelRes = ActEdt.SelectWindow(PntVal(0), PntVal(1), Filtro)
                Case "WP" : SelRes = ActEdt.SelectWindowPolygon(PntVal, Filtro)
            End Select
        End If

        If SelRes.Value IsNot Nothing Then
            Dim SelSet As SelectionSet = SelRes.Value
            Using ObjCol As New ObjectIdCollection(SelSet.GetObjectIds)
                For Each Obi As ObjectId In ObjCol
                    ' Only valid ObjectIds contribute handles to the result.
                    If Obi.IsValid Then
                        GetSelectSetX.Add(Obi.Handle.Value)
                    End If
                Next
            End Using
        End If
    End Function

    ''' <summary>
    ''' DefVal is offered as the default. RetVal is written only when the status is OK.
    ''' </summary>
    Public Function PmtGetString(ByVal Prompt As String, ByVal DefVal As String, ByRef RetVal As String) As Boolean

        PmtGetString = False
        Dim StrRes As PromptResult
        Dim StrOpt As New PromptStringOptions(vbCrLf & Prompt)

        StrOpt.DefaultValue = DefVal
        StrRes = ActEdt.GetString(StrOpt)

        If StrRes.Status = PromptStatus.OK Then
            RetVal = StrRes.StringResult
            Return True
        End If
    End Function

End Module
