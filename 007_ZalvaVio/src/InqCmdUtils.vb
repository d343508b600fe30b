' Gathers interactive inquiry commands. Each public Sub prompts through the active editor ActEdt
' and reads entities from the active database ActDbs inside a short transaction. It then reports a
' measurement in one of several ways: echoed text, a DataGridView shown through PromptOutput,
' transient markers, or an HTML page. Most commands stop quietly when a prompt returns a status
' other than OK, so nothing is reported or changed after Esc. Settings that must outlast a
' session, such as the area box size and the HTML report style, are read from and written to the
' registry under ZalvaVio. Commands that change OSMODE save the old value first and put it back
' before returning.
Imports Bricscad.ApplicationServices
Imports Bricscad.EditorInput
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports Teigha.Runtime

Imports System.Text

Imports System.Reflection
Imports System.IO
Imports System.Net

''' <summary>
''' The module declares no fields. Every value a command needs is prompted for, read from a system
''' variable or the registry, or taken from the shared ActEdt, ActDbs and ActSpc.
''' </summary>
Public Module InqCmdUtils
#Region "Inquire"
    ''' <summary>
    ''' Reports the size and area of the axis-aligned rectangle spanned by two picked corners. With
    ''' LUNITS 4, width and height print in architectural form and the area prints in square inches
    ''' plus square feet. Any other unit setting prints plain numbers.
    ''' </summary>
    Public Sub Area2Point()
        SetCommandHelp(ActEdt, "")

        ' LUNITS is read once, before the prompts, so the output format follows the setting at
        ' command start.
        Dim intLun As Integer = Application.GetSystemVariable("LUNITS")
        Dim Pnt1Res As PromptPointResult = ActEdt.GetPoint(New PromptPointOptions(vbCrLf & "DS> First Corner):"))
        If Pnt1Res.Status = PromptStatus.OK Then
            ' GetCorner rubber-bands a rectangle from the first corner while the second is picked.
            Dim Pnt2Res As PromptPointResult = ActEdt.GetCorner(New PromptCornerOptions(vbCrLf & "DS> Other Corner): ", Pnt1Res.Value))
            If Pnt2Res.Status = PromptStatus.OK Then
                ' The extents start as a zero-size box at the first corner and grow to enclose the
                ' second, so pick order does not matter. Corners (24,12) then (0,0) give the same
                ' box as (0,0) then (24,12). Adding the first point again leaves the box
                ' unchanged.
                Dim recExt As New Extents3d(Pnt1Res.Value, Pnt1Res.Value)
                recExt.AddPoint(Pnt1Res.Value)
                recExt.AddPoint(Pnt2Res.Value)
                ' Example: corners (0,0) and (24,12) with LUNITS 4 give a width of 24 and a height
                ' of 12 in architectural form, and an area of 288.00 square in.
                If intLun = 4 Then
                    EchoString(ActEdt, "DS> Size= " & Converter.DistanceToString(Width(recExt), DistanceUnitFormat.Architectural, 2) & " width, " &
                               Converter.DistanceToString(Height(recExt), DistanceUnitFormat.Architectural, 2) & " height.", True)
                    ' Dividing by 144 converts square inches to square feet, so 288 square inches
                    ' prints as 2.000 square ft. This assumes drawing units are inches whenever
                    ' LUNITS is 4.
                    EchoString(ActEdt, "DS> Area= " & Area2D(recExt).ToString("N2") & " square in. (" & DotNetSupp.GenDouble.DivideBy(Area2D(recExt), 144.0).ToString("N3") & " square ft.)", True)
                Else
                    EchoString(ActEdt, "DS> Size= " & Width(recExt).ToString("N2") & " width, " & Height(recExt).ToString("N2") & " height.", True)
                    ' Without LUNITS 4 the area carries no unit text and three decimals.
                    EchoString(ActEdt, "DS> Area= " & Area2D(recExt).ToString("N3"), True)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Repeats a loop that echoes the current maximum width and height. Each pass either takes an
    ''' interior point or lets the user change a size through the Height and Width keywords. A
    ''' changed size is saved to the registry, so the next run starts with it.
    ''' </summary>
    Public Sub AreaDimensions()
        SetCommandHelp(ActEdt, "")

        Dim cKey As String = "InqAreDim"
        ' Both sizes default to 150 when the registry holds no value under InqAreDim.
        Dim dblHgt As Double = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", cKey, "MaxHgt", 150.0) 'height
        Dim dblWid As Double = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", cKey, "MaxWid", 150.0) 'width

        Dim Done As Boolean = False
        ' The loop ends only on Cancel or None. A keyword answer changes a size and loops back to
        ' echo the new values before the next prompt.
        While Done = False
            EchoString(ActEdt, String.Format("DS> Width:{0}, Height:{1}", dblWid.ToString("0.00"), dblHgt.ToString("0.00")), True)

            Dim PntOpt As New PromptPointOptions(vbCrLf & "DS> Interior Point:")
            PntOpt.Keywords.Add("Height")
            PntOpt.Keywords.Add("Width")
            ' AllowNone lets a bare Enter return PromptStatus.None, which ends the command the
            ' same way Esc does.
            PntOpt.AllowNone = True
            Dim PntRes As PromptPointResult = ActEdt.GetPoint(PntOpt)
            If PntRes.Status = PromptStatus.OK Then
                ' The picked point is treated as the centre. With the default height of 150,
                ' topPnt lies 75 north and botPnt 75 south of it; the width is halved the same way
                ' east and west.
                Dim topPnt As Point3d = SupExtPoint3d.North(PntRes.Value, DotNetSupp.GenDouble.MultiplyBy(dblHgt, 0.5))
                Dim botPnt As Point3d = SupExtPoint3d.South(PntRes.Value, DotNetSupp.GenDouble.MultiplyBy(dblHgt, 0.5))
                Dim leftPnt As Point3d = SupExtPoint3d.West(PntRes.Value, DotNetSupp.GenDouble.MultiplyBy(dblWid, 0.5))
                Dim rightPnt As Point3d = SupExtPoint3d.East(PntRes.Value, DotNetSupp.GenDouble.MultiplyBy(dblWid, 0.5))

                Using Trans As Transaction = ActDbs.TransactionManager.StartTransaction
                    Dim BoxObjs As New Dictionary(Of Point3d, ObjectId)
                    ' FencePoints receives the vertical segment from botPnt to topPnt and the
                    ' listed entity types, and returns a dictionary of points to ObjectIds.
                    BoxObjs = FencePoints(ActEdt, botPnt, topPnt, "ARC,LINE,MLINE,POLYLINE,LWPOLYLINE,SPLINE")
                    For Each KVP As KeyValuePair(Of Point3d, ObjectId) In BoxObjs
                    Next
                    Trans.Commit()
                End Using
            ElseIf PntRes.Status = PromptStatus.Keyword Then
                Select Case PntRes.StringResult
                    Case "Height"
                        Dim DblOpt As New PromptDoubleOptions(vbCrLf & "DS> Maximum Height:")
                        ' The current size is offered as the default, so Enter keeps it. Only an
                        ' OK result updates both the variable and the registry value.
                        DblOpt.DefaultValue = dblHgt
                        Dim DblRes As PromptDoubleResult = ActEdt.GetDouble(DblOpt)
                        If DblRes.Status = PromptStatus.OK Then
                            dblHgt = DblRes.Value
                            DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", cKey, "MaxHgt", DblRes.Value)
                        End If
                    Case "Width"
                        Dim DblOpt As New PromptDoubleOptions(vbCrLf & "DS> Maximum Width:")
                        DblOpt.DefaultValue = dblWid
                        Dim DblRes As PromptDoubleResult = ActEdt.GetDouble(DblOpt)
                        If DblRes.Status = PromptStatus.OK Then
                            dblWid = DblRes.Value
                            DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", cKey, "MaxWid", DblRes.Value)
                        End If
                End Select
            ElseIf PntRes.Status = PromptStatus.Cancel Then
                Done = True
            ElseIf PntRes.Status = PromptStatus.None Then
                Done = True
            End If
        End While
    End Sub
    ''' <summary>
    ''' Projects each selected block insert onto one picked curve. It lists the chosen attribute
    ''' value of each insert with its distance to the curve and its coordinates, in a grid sorted on
    ''' the ID column. The nearest insert and its projection are marked with temporary graphics
    ''' while the grid is shown.
    ''' </summary>
    Public Sub ClosestTo()
        SetCommandHelp(ActEdt, "")

        Dim acEntOpt As New PromptEntityOptions(vbCrLf & "DS> Select linear object to project to:")
        ' No allowed classes are added, so GetEntity accepts any entity. IsLinear decides later
        ' whether the pick is used.
        acEntOpt.SetRejectMessage(vbCrLf & "Select only linear objects !!!")
        Dim acEntRes As PromptEntityResult = ActEdt.GetEntity(acEntOpt)
        If acEntRes.Status = PromptStatus.OK Then
            Dim acTypValAr As New List(Of TypedValue)
            ' The start filter restricts the selection to INSERT entities, so each id in BlkObjIds
            ' opens as a BlockReference.
            acTypValAr.Add(New TypedValue(DxfCode.Start, "INSERT"))
            ActEdt.WriteMessage(vbLf & "DS> Select Inserts ...")
            Dim acSelFtr As New SelectionFilter(acTypValAr.ToArray)

            Dim PmtSelRes As PromptSelectionResult = ActEdt.GetSelection(acSelFtr)
            If PmtSelRes.Status = PromptStatus.OK Then
                ' In the first pass, every attribute tag name found on any selected insert is
                ' handed to CheckAdd. The user can then choose which tag identifies the inserts.
                Dim strAttributes As New List(Of String) 'string
                Dim BlkObjIds As New List(Of ObjectId)(PmtSelRes.Value.GetObjectIds)
                Dim strKeyStr As String 'string
                Dim linObjId As ObjectId

                Using Trans As Transaction = ActDbs.TransactionManager.StartTransaction
                    linObjId = acEntRes.ObjectId
                    ' When the picked entity is not linear, no tags are collected; the message is
                    ' echoed and the code moves on to the tag choice.
                    If IsLinear(linObjId.GetObject(OpenMode.ForRead)) Then

                        For Each BlkID As ObjectId In BlkObjIds
                            Dim BlkRef As BlockReference = BlkID.GetObject(OpenMode.ForRead)
                            Dim diAttributes As Dictionary(Of String, String) = GetAttributes(BlkRef)
                            For Each KVP As KeyValuePair(Of String, String) In diAttributes
                                DotNetSupp.GenStrings.CheckAdd(strAttributes, KVP.Key)
                            Next 'each kvp
                        Next 'each objectid

                    Else 'NOT LINEAR
                        EchoString(ActEdt, "DS> Select Object Was Not Linear !!!", True)
                    End If 'OBJ IS LINEAR
                    Trans.Commit()
                End Using 'trans

                strKeyStr = ""
                ' A single tag name is used without asking. With any other count, the user picks
                ' one from a list built from the collected names.
                If strAttributes.Count = 1 Then
                    strKeyStr = strAttributes.Item(0)
                Else
                    strKeyStr = AppSupport.SelectItem("Select ID Tag Name", DotNetSupp.GenStrings.ToDictionary(strAttributes, ""), False)
                End If

                ' If IsValid rejects the chosen string, the command ends without a grid or
                ' graphics.
                If DotNetSupp.GenStrings.IsValid(strKeyStr) Then
                    Using acDGView As New DataGridView
                        acDGView.AllowUserToAddRows = False
                        acDGView.RowHeadersVisible = False
                        acDGView.Columns.Add("COL001", "ID")
                        acDGView.Columns.Add("COL002", "Distance")
                        acDGView.Columns.Add("COL003", "X-Value")
                        acDGView.Columns.Add("COL004", "Y-Value")
                        acDGView.Columns.Add("COL005", "Z-Value")

                        ' Starting at Double.MaxValue makes the first insert always become the
                        ' current minimum.
                        Dim dblMinDis As Double = Double.MaxValue
                        Dim PntMin As Point3d
                        Dim PntDif As Point3d
                        ' The format carries the drawing's decimal count. With Decimals returning
                        ' 3, "F3" prints 12.3456 as 12.346.
                        Dim strFormat As String = "F" & CStr(Decimals(ActEdt))
                        Using Trans As Transaction = ActDbs.TransactionManager.StartTransaction
                            linObjId = acEntRes.ObjectId
                            ' The curve is opened again because the first transaction has ended
                            ' and objects opened in it must not be used any more.
                            Dim LinEnt As Curve = linObjId.GetObject(OpenMode.ForRead)
                            For Each BlkID As ObjectId In BlkObjIds
                                Dim BlkRef As BlockReference = BlkID.GetObject(OpenMode.ForRead)
                                Dim diAttributes As Dictionary(Of String, String) = GetAttributes(BlkRef)
                                ' Passing True extends the curve, so an insert beyond a line's end
                                ' is measured to the extension rather than to the endpoint. For a
                                ' line from (0,0) to (10,0), an insert at (15,3) projects to
                                ' (15,0) and reports 3.
                                Dim PntloC As Point3d = LinEnt.GetClosestPointTo(BlkRef.Position, True)
                                Dim dblDist As Double = DistanceTo(BlkRef.Position, PntloC, False) 'distance
                                ' The minimum is tracked over all selected inserts, including
                                ' those without the chosen tag. Only inserts carrying the tag get
                                ' a grid row.
                                If CDbl(dblDist) < dblMinDis Then
                                    PntMin = BlkRef.Position
                                    PntDif = PntloC
                                    dblMinDis = dblDist
                                End If
                                If diAttributes.ContainsKey(strKeyStr) Then
                                    acDGView.Rows.Add(New Object() {diAttributes.Item(strKeyStr), dblDist.ToString(strFormat), BlkRef.Position.X.ToString(strFormat), BlkRef.Position.Y.ToString(strFormat), BlkRef.Position.Z.ToString(strFormat)})
                                End If
                            Next
                            Trans.Commit()
                        End Using 'TRANS

                        ' Rows are sorted on column 0, the ID text, before the grid is shown.
                        DotNetSupp.GenDataGrid.Sort(acDGView, 0, "A")
                        ' The transient line and two dots mark the nearest insert and its
                        ' projection. DrawClear runs only after PromptOutput returns, so the marks
                        ' are present while the grid is on screen.
                        DrawLine(ActEdt, PntMin, PntDif, 7)
                        DrawDot(ActEdt, PntMin, 5)
                        DrawDot(ActEdt, PntDif, 5)

                        PromptOutput(acDGView)
                        DrawClear(ActEdt)
                    End Using 'using acDgView
                End If

            End If 'pmtSelRes
        End If 'acentres
    End Sub
    ''' <summary>
    ''' Among the selected entities that pass IsLinear, finds the point nearest a picked point. It
    ''' reports the distance, marks the point with transient graphics and stores it in LASTPOINT so
    ''' a following command can refer to it.
    ''' </summary>
    Public Sub ClosestObject()
        SetCommandHelp(ActEdt, "")

        Dim PntOpt As New PromptPointOptions(vbCrLf & "DS> Pick point to measure from:")
        Dim PntRes As PromptPointResult = ActEdt.GetPoint(PntOpt)
        If PntRes.Status = PromptStatus.OK Then
            Dim acTypValAr As New List(Of TypedValue)
            ' The "*" start filter admits every entity type; non-linear ones are skipped in the
            ' loop rather than by the filter.
            acTypValAr.Add(New TypedValue(DxfCode.Start, "*"))
            EchoString(ActEdt, "DS> Select linear objects to evaluate ...", True)
            Dim acSelFtr As New SelectionFilter(acTypValAr.ToArray)
            Dim PmtSelRes As PromptSelectionResult = ActEdt.GetSelection(acSelFtr)
            If PmtSelRes.Status = PromptStatus.OK Then
                ' PntcT starts as the default Point3d and changes only when a linear entity is
                ' closer than any seen before.
                Dim PntcT As Point3d = Nothing
                Dim dblMinDis As Double = Double.MaxValue
                Dim ObjIds As New List(Of ObjectId)(PmtSelRes.Value.GetObjectIds)
                Using Trans As Transaction = ActDbs.TransactionManager.StartTransaction
                    For Each ObjId As ObjectId In ObjIds
                        Dim acEnt As Entity = ObjId.GetObject(OpenMode.ForRead)
                        If IsLinear(acEnt) Then
                            ' False measures to the curve itself, unlike ClosestTo, so a point
                            ' past a line's end measures to that endpoint.
                            Dim ClosenT As Point3d = DirectCast(acEnt, Curve).GetClosestPointTo(PntRes.Value, False)
                            Dim dblDist As Double = DistanceTo(PntRes.Value, ClosenT, False) 'distance
                            ' Strict less-than keeps the first of several equally close curves.
                            If CDbl(dblDist) < dblMinDis Then
                                PntcT = ClosenT
                                dblMinDis = dblDist
                            End If
                        End If
                    Next 'each
                    Trans.Commit()
                End Using 'TRANS
                If IsValid(PntcT) Then
                    ' LASTPOINT is the point that a leading "@" refers to in the next point
                    ' prompt, so the user can continue from the closest point.
                    Application.SetSystemVariable("LASTPOINT", PntcT)
                    DrawLine(ActEdt, PntRes.Value, PntcT, 7)
                    DrawTriangle(ActEdt, PntRes.Value, 5)
                    DrawDot(ActEdt, PntcT, 5)

                    ' The same decimal-count format as in ClosestTo: three decimals turn 4.12345
                    ' into 4.123.
                    Dim strFormat As String = "F" & CStr(Decimals(ActEdt))
                    EchoString(ActEdt, "DS> Closest Object: " & dblMinDis.ToString(strFormat), True)
                    EchoString(ActEdt, "DS> LASTPOINT Variable Set to Location", True)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Draws a permanent line in model space between the closest points of two picked curves, as
    ''' returned by ClosestPoints. The line is added inside a committed transaction, so it stays in
    ''' the drawing.
    ''' </summary>
    Public Sub ClosestTwoObjects()
        Dim LinObj1Res As PromptEntityResult = ActEdt.GetEntity(New PromptEntityOptions(vbCrLf & "DS> First Linear Object:"))
        If LinObj1Res.Status = PromptStatus.OK Then
            Dim LinObj2Res As PromptEntityResult = ActEdt.GetEntity(New PromptEntityOptions(vbCrLf & "DS> Second Linear Object:"))
            If LinObj2Res.Status = PromptStatus.OK Then
                Using Trans As Transaction = ActDbs.TransactionManager.StartTransaction
                    Dim BlkTabRec As BlockTableRecord = ModelSpace(ActDbs, OpenMode.ForWrite)
                    Dim ConObj1 As Curve = LinObj1Res.ObjectId.GetObject(OpenMode.ForRead)
                    Dim ConObj2 As Curve = LinObj2Res.ObjectId.GetObject(OpenMode.ForRead)
                    Dim PntPar As Point3dPair = ClosestPoints(ConObj1, ConObj2)
                    AddLine(BlkTabRec, PntPar.Item1, PntPar.Item2)
                    Trans.Commit()
                End Using
            End If
        End If
    End Sub
    ''' <summary>
    ''' Numbers picked points from a start value and drops a GeoMarker labelled with each number as
    ''' it is picked. When picking ends with Enter, the points are listed in a grid. Esc instead
    ''' erases every marker placed in this run and shows nothing.
    ''' </summary>
    Public Sub CollectPoints()
        SetCommandHelp(ActEdt, "")

        Dim PntCol As New Dictionary(Of Integer, Point3d)
        Dim IntOpt As New PromptIntegerOptions(vbCrLf & "DS> Begin Number:")
        ' The default is 1, so Enter at the prompt starts numbering at 1.
        IntOpt.DefaultValue = 1
        Dim IntPrm As PromptIntegerResult = ActEdt.GetInteger(IntOpt)
        If IntPrm.Status = PromptStatus.OK Then
            Dim Done As Boolean = False
            Dim MrkIds As New List(Of ObjectId)
            Dim idNum As Integer = IntPrm.Value
            While Done = False
                Dim PntOpt As New PromptPointOptions(vbCrLf & "DS> Point (" & idNum.ToString & ") Location:")
                ' AllowNone turns a bare Enter into PromptStatus.None, which keeps the points and
                ' ends picking.
                PntOpt.AllowNone = True
                Dim PntRes As PromptPointResult = ActEdt.GetPoint(PntOpt)
                If PntRes.Status = PromptStatus.OK Then
                    Dim objId As ObjectId = ObjectId.Null
                    Using Trans As Transaction = ActDbs.TransactionManager.StartTransaction
                        ' Each marker is added in its own committed transaction, so it appears at
                        ' once. Its id is kept in MrkIds so that Esc can erase the whole set
                        ' later.
                        Dim mrkData As New GeoMarker.MarkerData With {.InsPnt = PntRes.Value, .TxtStr = idNum.ToString, .NotStr = ""}
                        objId = GeoMarker.Add(mrkData)
                        Trans.Commit()
                    End Using 'TRANS
                    MrkIds.Add(objId)
                    ' idNum rises after each accepted point, so keys never repeat and Add cannot
                    ' throw. Starting at 5 and picking three points gives keys 5, 6 and 7.
                    PntCol.Add(idNum, PntRes.Value)
                    idNum += 1
                ElseIf PntRes.Status = PromptStatus.Cancel Then
                    Using Trans As Transaction = ActDbs.TransactionManager.StartTransaction
                        ' Erasing the markers and clearing PntCol means the grid block below is
                        ' skipped after Esc.
                        ObjectErase(ActDbs, MrkIds)
                        Trans.Commit()
                        PntCol.Clear()
                    End Using 'trans
                    Done = True
                ElseIf PntRes.Status = PromptStatus.None Then
                    Done = True
                End If
            End While
        End If

        ' The grid is also skipped when the start-number prompt was cancelled or no point was
        ' picked.
        If PntCol.Count > 0 Then
            Using acDGView As New DataGridView
                acDGView.AllowUserToAddRows = False
                acDGView.RowHeadersVisible = False
                acDGView.Columns.Add("COL001", "ID")
                acDGView.Columns.Add("COL002", "X-Value")
                acDGView.Columns.Add("COL003", "Y-Value")
                acDGView.Columns.Add("COL004", "Z-Value")

                ' Coordinates use the drawing's decimal count; with 2 decimals, X 10.456 prints as
                ' 10.46.
                Dim strFormat As String = "F" & CStr(Decimals(ActEdt))
                For Each KVP As KeyValuePair(Of Integer, Point3d) In PntCol
                    acDGView.Rows.Add(New Object() {KVP.Key, KVP.Value.X.ToString(strFormat), KVP.Value.Y.ToString(strFormat), KVP.Value.Z.ToString(strFormat)})
                Next 'kvp
                PromptOutput(acDGView)
            End Using
        End If
    End Sub
    ''' <summary>
    ''' Echoes the picked point's coordinates with sixteen decimals each, regardless of the
    ''' drawing's precision setting, so small round-off differences become visible.
    ''' </summary>
    Public Sub CoordPrecision()
        SetCommandHelp(ActEdt, "")

        Dim PntOpt As New PromptPointOptions(vbCrLf & "DS> Point to Indentify:")
        Dim PntRes As PromptPointResult = ActEdt.GetPoint(PntOpt)
        If PntRes.Status = PromptStatus.OK Then
            Dim strMessage As String = "DS>" 'String
            strMessage = strMessage & " X: " & PntRes.Value.X.ToString("F16")
            strMessage = strMessage & " Y: " & PntRes.Value.Y.ToString("F16")
            strMessage = strMessage & " Z: " & PntRes.Value.Z.ToString("F16")
            EchoString(ActEdt, strMessage, True)
        End If
    End Sub
    ''' <summary>
    ''' Counts model space entities per layer and per type, and lists the counts in a grid. Rows
    ''' come out sorted by layer name, and within a layer by type name, because both levels use
    ''' SortedDictionary. Layers holding no model space entities produce no rows.
    ''' </summary>
    Public Sub CountBylayer()
        SetCommandHelp(ActEdt, "")

        Using acDGView As New DataGridView
            acDGView.AllowUserToAddRows = False
            acDGView.RowHeadersVisible = False
            acDGView.Columns.Add("COL001", "Layer")
            acDGView.Columns.Add("COL002", "Type")
            acDGView.Columns.Add("COL003", "Count")

            ' The start time is taken before scanning, so the echoed elapsed seconds cover the
            ' whole count.
            Dim dtStart As Date = Now
            EchoString(ActEdt, "DS> Scanning Model Space ... ", False)
            ' DoEvents gives the interface a chance to show the scanning message before the loop
            ' runs.
            DotNetSupp.GenSystem.DoEvents()

            Using Trans As Transaction = ActDbs.TransactionManager.StartTransaction
                Dim layID As ObjectId = ActDbs.LayerTableId
                Dim layRec As LayerTable = layID.GetObject(OpenMode.ForRead)

                'process layertable for existing layers
                Dim diLayers As New SortedDictionary(Of String, ObjectId) 'string, id
                ' The loop reuses layID as its variable. Layer names are unique in the layer
                ' table, so Add on diLayers never meets a duplicate key.
                For Each layID In layRec
                    Dim layTabRec As LayerTableRecord = Trans.GetObject(layID, OpenMode.ForRead)
                    diLayers.Add(layTabRec.Name, layID)
                Next

                Dim BlkRec As BlockTableRecord = ModelSpace(ActDbs, OpenMode.ForWrite)

                ' Model space is walked once per layer, so the work grows with layers times
                ' entities: 50 layers and 10,000 entities mean 500,000 entity opens.
                For Each KVP As KeyValuePair(Of String, ObjectId) In diLayers
                    Dim diTest As New SortedDictionary(Of String, Integer) 'string, integer
                    For Each entID As ObjectId In BlkRec
                        Dim acEnt As Entity = entID.GetObject(OpenMode.ForRead)
                        ' Entities are matched to the layer by ObjectId, not by name.
                        If acEnt.LayerId = KVP.Value Then
                            Dim strName As String = DotNetSupp.GenStrings.SplitLast(acEnt.GetType.Name, "")

                            If diTest.ContainsKey(strName) Then
                                ' The first sighting of a type sets its count to 1; each later
                                ' sighting adds one.
                                diTest.Item(strName) = diTest.Item(strName) + 1
                            Else
                                diTest.Add(strName, 1)
                            End If
                        End If
                    Next

                    For Each KVP2 As KeyValuePair(Of String, Integer) In diTest
                        acDGView.Rows.Add(New Object() {KVP.Key, KVP2.Key, KVP2.Value})
                    Next 'kvp2

                Next 'kvp
                Trans.Commit()
            End Using 'trans

            EchoString(ActEdt, "DS> Scanning Model Space ... " & Now.Subtract(dtStart).TotalSeconds.ToString("0.0000 Seconds"), True)
            DotNetSupp.GenSystem.DoEvents()

            ' RowCount is 0 only when model space holds no entities at all, since every entity's
            ' layer is in the table. In that case the error is echoed instead of showing an empty
            ' grid.
            If acDGView.RowCount > 0 Then
                PromptOutput(acDGView)
            Else
                EchoString(ActEdt, "DS> Error: No Qualifying Items Found !!!", True)
            End If
        End Using 'dataGrid
    End Sub
    ''' <summary>
    ''' Reports the horizontal, vertical and slope distances between two picked points.
    ''' </summary>
    Public Sub Dist2Point()
        SetCommandHelp(ActEdt, "")

        Dim intLun As Integer = Application.GetSystemVariable("LUNITS")
        Dim Pnt1Res As PromptPointResult = ActEdt.GetPoint(New PromptPointOptions(vbCrLf & "DS> From Point:"))
        If Pnt1Res.Status = PromptStatus.OK Then
            Dim Pnt2Opt As New PromptPointOptions(vbCrLf & "DS> To Point:")
            ' UseBasePoint draws a rubber band from the first point while the second is picked.
            Pnt2Opt.UseBasePoint = True
            Pnt2Opt.BasePoint = Pnt1Res.Value
            Dim Pnt2Res As PromptPointResult = ActEdt.GetPoint(Pnt2Opt)
            If Pnt2Res.Status = PromptStatus.OK Then
                ' The horizontal value comes from DistanceTo with False. The vertical value is the
                ' second Z minus the first, so it can be negative. The slope is
                ' Point3d.DistanceTo, the full 3D length. From (0,0,0) to (3,4,12), the vertical
                ' is 12 and the slope is 13.
                Dim dblHor As Double = DistanceTo(Pnt1Res.Value, Pnt2Res.Value, False)
                Dim dblVer As Double = DotNetSupp.GenDouble.Subtract(Pnt2Res.Value.Z, Pnt1Res.Value.Z)
                Dim dblSlp As Double = Pnt1Res.Value.DistanceTo(Pnt2Res.Value)
                ' DistanceToString formats in the drawing's units (LUNITS), architectural too, so
                ' all three values pass unchanged: 30 shows as 2'-6" with LUNITS 4.
                Dim dblFac As Double = 1.0
                EchoString(ActEdt, "DS> Horz: " & Converter.DistanceToString(DotNetSupp.GenDouble.DivideBy(dblHor, dblFac)), True)
                EchoString(ActEdt, "DS> Vert: " & Converter.DistanceToString(DotNetSupp.GenDouble.DivideBy(dblVer, dblFac)), True)
                EchoString(ActEdt, "DS> Slope: " & Converter.DistanceToString(DotNetSupp.GenDouble.DivideBy(dblSlp, dblFac)), True)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Keeps a running distance total across repeated keyword choices. Between measures along a
    ''' curve, Fragment takes one polyline segment, Objects sums whole curves, Points sums a picked
    ''' chain, and Radial sums spokes from a hub. Value echoes the total. Add or Subtract sets
    ''' whether the next measurement is added or taken away, and eXit or Enter ends the command.
    ''' </summary>
    Public Sub DistCalculator()
        SetCommandHelp(ActEdt, "")

        ' cDef names the current mode and dblFac is its sign: 1 for Add, -1 for Subtract. With a
        ' total of 10 in Subtract mode, a Points measurement of 4 leaves 6.
        Dim cDef As String = "Add"
        Dim dblCur As Double = 0
        Dim dblFac As Double = 1

        Dim Done As Boolean = False
        ' The decimal count is read once, so the echoed precision stays fixed for the whole loop.
        Dim cFmt As String = "F" & CStr(Decimals(ActEdt))
        While Done = False
            EchoString(ActEdt, "DS> Running Distance Value: " & dblCur.ToString(cFmt), True)

            Dim acPrmOpt As New PromptKeywordOptions(vbCrLf & "DS> (" & cDef & "):")
            ' Only the opposite of the current mode is offered as a keyword. The active mode shows
            ' in parentheses in the prompt text.
            acPrmOpt.Keywords.Add(IIf(cDef = "Add", "Subtract", "Add"))
            acPrmOpt.Keywords.Add("Between")
            acPrmOpt.Keywords.Add("Fragment")
            acPrmOpt.Keywords.Add("Objects")
            acPrmOpt.Keywords.Add("Points")
            acPrmOpt.Keywords.Add("Radial")
            acPrmOpt.Keywords.Add("Value")
            acPrmOpt.Keywords.Add("eXit")
            ' eXit is the default, so Enter at this prompt ends the loop.
            acPrmOpt.Keywords.Default = "eXit"

            Dim acPrmRes As PromptResult = ActEdt.GetKeywords(acPrmOpt)
            ' Both OK (Enter on the default) and Keyword carry the chosen keyword in StringResult.
            ' Any other status, such as Esc, ends the loop.
            If acPrmRes.Status = PromptStatus.OK Or acPrmRes.Status = PromptStatus.Keyword Then
                Select Case acPrmRes.StringResult
                    Case "Add"
                        cDef = acPrmRes.StringResult
                        dblFac = 1
                    Case "Between"
                        Dim EntOpt As New PromptEntityOptions(vbCrLf & "DS> Select Object to Measure:")
                        EntOpt.SetRejectMessage(vbCrLf & "Select only linear objects !!!")
                        Dim EntRes As PromptEntityResult = ActEdt.GetEntity(EntOpt)
                        If EntRes.Status = PromptStatus.OK Then
                            ' OSMODE is saved before the fixed value is set and restored after
                            ' both picks, whatever their outcome, so a cancelled pick still gets
                            ' the user's setting back.
                            Dim intOsnap As Integer = Application.GetSystemVariable("OSMODE")
                            Application.SetSystemVariable("OSMODE", 544)
                            Dim Pnt1Opt As New PromptPointOptions(vbCrLf & "DS> Pick 1st Point on Object:")
                            Dim Pnt1Res As PromptPointResult = ActEdt.GetPoint(Pnt1Opt)
                            If Pnt1Res.Status = PromptStatus.OK Then
                                Dim Pnt2Opt As New PromptPointOptions(vbCrLf & "DS> Pick 2nd Point on Object:")
                                Dim Pnt2Res As PromptPointResult = ActEdt.GetPoint(Pnt2Opt)
                                If Pnt2Res.Status = PromptStatus.OK Then
                                    Using Trans As Transaction = ActDbs.TransactionManager.StartTransaction
                                        Dim objId As ObjectId = EntRes.ObjectId
                                        Dim LinEnt As Entity = objId.GetObject(OpenMode.ForRead)
                                        If IsLinear(LinEnt) Then
                                            Dim LinCur As Curve = LinEnt
                                            ' The distance along the curve is the difference of
                                            ' the two distances from the curve start; Math.Abs
                                            ' makes pick order irrelevant. On a line from 0 to
                                            ' 100, picks at 75 and 20 give 55. GetParameterAtPoint
                                            ' expects each point to lie on the curve.
                                            Dim Par1 As Double = LinCur.GetParameterAtPoint(Pnt1Res.Value)
                                            Dim Par2 As Double = LinCur.GetParameterAtPoint(Pnt2Res.Value)
                                            Dim dist1 As Double = LinCur.GetDistanceAtParameter(Par1)
                                            Dim diff21 As Double = Math.Abs(DotNetSupp.GenDouble.Subtract(LinCur.GetDistanceAtParameter(Par2), dist1))
                                            EchoString(ActEdt, "DS> Distance Along Object: " & diff21.ToString(cFmt), True)
                                            ' Only a linear entity changes the total; otherwise
                                            ' nothing is echoed and the total stays as it was.
                                            dblCur = dblCur + (diff21 * dblFac)
                                        End If
                                        Trans.Commit()
                                    End Using 'TRANS
                                End If
                            End If
                            Application.SetSystemVariable("OSMODE", intOsnap)
                        End If
                    Case "Fragment"
                        Dim acTypValAr As New List(Of TypedValue)
                        acTypValAr.Add(New TypedValue(DxfCode.Start, "LWPOLYLINE"))
                        Dim acEntOpt As New PromptEntityOptions(vbLf & "DS> Select Polyline Segment to " & cDef & ":")
                        acEntOpt.SetRejectMessage(vbCrLf & "Select only polylines !!!")
                        ' The reject message is set before AddAllowedClass, and True limits the
                        ' pick to the Polyline class exactly.
                        acEntOpt.AddAllowedClass(GetType(Polyline), True)
                        Dim acEntRes As PromptEntityResult = ActEdt.GetEntity(acEntOpt)
                        If acEntRes.Status = PromptStatus.OK Then
                            Dim acPoly As Polyline
                            Using Trans As Transaction = ActDbs.TransactionManager.StartTransaction
                                Dim objId As ObjectId = acEntRes.ObjectId
                                acPoly = objId.GetObject(OpenMode.ForWrite)
                                ' The picked point lies near the polyline, not on it, so it is
                                ' first moved to the closest point on it. ToInteger then turns
                                ' that point's parameter into the segment index, since a
                                ' polyline's parameters n to n+1 span segment n.
                                Dim PtOnPoly As Point3d = acPoly.GetClosestPointTo(acEntRes.PickedPoint, False)
                                Dim integSeg As Integer = DotNetSupp.GenDouble.ToInteger(acPoly.GetParameterAtPoint(PtOnPoly))
                                Dim acSegType As SegmentType = acPoly.GetSegmentType(integSeg)
                                ' Only arc and line segments add to the total; other segment types
                                ' add nothing.
                                Select Case acSegType
                                    Case SegmentType.Arc
                                        Dim acArc As CircularArc2d = acPoly.GetArcSegment2dAt(integSeg)
                                        ' ArcLength gives the length along the bulged segment, not
                                        ' its chord.
                                        EchoString(ActEdt, vbLf & "DS> Arc Segment Length: " & ExtCircularArc.ArcLength(acArc).ToString(cFmt), True)
                                        dblCur = dblCur + (ExtCircularArc.ArcLength(acArc) * dblFac)
                                    Case SegmentType.Line
                                        Dim acLin As LineSegment2d = acPoly.GetLineSegment2dAt(integSeg)
                                        EchoString(ActEdt, vbLf & "DS> Line Segment Length: " & acLin.Length.ToString(cFmt), True)
                                        dblCur = dblCur + (acLin.Length * dblFac)
                                End Select
                                Trans.Commit()
                            End Using 'trans
                        End If
                    Case "Objects"
                        EchoString(ActEdt, "DS> Select Objects to " & cDef & "...", True)
                        Dim acTypValAr As New List(Of TypedValue)
                        acTypValAr.Add(New TypedValue(DxfCode.Start, "*"))
                        Dim acSelFtr As New SelectionFilter(acTypValAr.ToArray)
                        Dim PmtSelRes As PromptSelectionResult = ActEdt.GetSelection(acSelFtr)
                        If PmtSelRes.Status = PromptStatus.OK Then
                            ' conProb counts the entities that are both linear and planar.
                            ' Comparing it with the selection size tests whether each selected
                            ' entity qualified.
                            Dim conProb As Integer = 0
                            Dim dSum As Double = 0
                            Dim HubIds As New List(Of ObjectId)(PmtSelRes.Value.GetObjectIds)
                            Using Trans As Transaction = ActDbs.TransactionManager.StartTransaction
                                For Each hubId As ObjectId In HubIds
                                    Dim acEnt As Entity = hubId.GetObject(OpenMode.ForRead)
                                    If IsLinear(acEnt) Then
                                        If acEnt.IsPlanar Then
                                            ' Each qualifying entity contributes its Length2D
                                            ' value to the sum.
                                            dSum = dSum + Length2D(acEnt)
                                            conProb = conProb + 1
                                        End If
                                    End If
                                Next
                                Trans.Commit()
                            End Using
                            ' The sum is all or nothing: one non-qualifying entity in the
                            ' selection leaves the total unchanged and shows a message box
                            ' instead.
                            If conProb = HubIds.Count Then
                                EchoString(ActEdt, "DS> Sum of Object Distances: " & dSum.ToString(cFmt), True)
                                dblCur = dblCur + (dSum * dblFac)
                            Else
                                MsgBox("One or more objects was not linear or planar," & vbCrLf &
                                       "the current total was not changed !!!", MsgBoxStyle.Exclamation, "ZalvaVio")
                            End If
                        End If
                    Case "Points"
                        Dim dblDist As Double = 0
                        Dim Pnt1Opt As New PromptPointOptions(vbCrLf & "DS> Pick 1st Point:")
                        Dim Pnt1Res As PromptPointResult = ActEdt.GetPoint(Pnt1Opt)
                        If Pnt1Res.Status = PromptStatus.OK Then
                            Dim Done2 As Boolean = False
                            ' A transient triangle marks the chain start. Each accepted pick draws
                            ' a transient segment and becomes the base for the next rubber band.
                            DrawTriangle(ActEdt, Pnt1Res.Value, 5)
                            Dim basePnt As Point3d = Pnt1Res.Value
                            While Done2 = False
                                Dim Pnt2Opt As New PromptPointOptions(vbCrLf & "DS> Pick Next Point:")
                                Pnt2Opt.UseBasePoint = True
                                Pnt2Opt.BasePoint = basePnt
                                Pnt2Opt.AllowNone = True
                                Dim Pnt2Res As PromptPointResult = ActEdt.GetPoint(Pnt2Opt)
                                If Pnt2Res.Status = PromptStatus.OK Then
                                    DrawLine(ActEdt, basePnt, Pnt2Res.Value, 7)
                                    ' Legs add up: picks (0,0), (3,4) and (3,10) give 5 + 6 = 11.
                                    dblDist = dblDist + DistanceTo(basePnt, Pnt2Res.Value, False)
                                    basePnt = Pnt2Res.Value
                                ElseIf Pnt2Res.Status = PromptStatus.Cancel Then
                                    dblDist = 0
                                    Done2 = True
                                Else
                                    Done2 = True
                                End If
                            End While
                        End If
                        ' A sum of zero leaves the total unchanged and shows the message box. This
                        ' happens after Esc, with no second point, or when all picks coincide.
                        If CDbl(dblDist) > 0.0 Then
                            EchoString(ActEdt, "DS> Sum of Picked Distances: " & dblDist.ToString(cFmt), True)
                            dblCur = dblCur + (dblDist * dblFac)
                        Else
                            MsgBox("One or more objects was not linear or planar," & vbCrLf &
                                   "the current total was not changed !!!", MsgBoxStyle.Exclamation, "ZalvaVio")
                        End If
                        ' The chain graphics are cleared whether or not the sum was added.
                        DrawClear(ActEdt)
                    Case "Radial"
                        Dim dblDist As Double = 0
                        Dim Pnt1Opt As New PromptPointOptions(vbCrLf & "DS> Pick Hub Point:")
                        Dim Pnt1Res As PromptPointResult = ActEdt.GetPoint(Pnt1Opt)
                        If Pnt1Res.Status = PromptStatus.OK Then
                            Dim Done2 As Boolean = False
                            While Done2 = False
                                Dim Pnt2Opt As New PromptPointOptions(vbCrLf & "DS> Pick Next Point:")
                                Pnt2Opt.UseBasePoint = True
                                Pnt2Opt.BasePoint = Pnt1Res.Value
                                Pnt2Opt.AllowNone = True
                                Dim Pnt2Res As PromptPointResult = ActEdt.GetPoint(Pnt2Opt)
                                If Pnt2Res.Status = PromptStatus.OK Then
                                    ' Each leg is measured from the hub, not from the previous
                                    ' pick. Hub (0,0) with picks (3,4) and (6,8) sums 5 + 10 = 15.
                                    dblDist = dblDist + DistanceTo(Pnt1Res.Value, Pnt2Res.Value, False)
                                ElseIf Pnt2Res.Status = PromptStatus.Cancel Then
                                    dblDist = 0
                                    Done2 = True
                                Else
                                    Done2 = True
                                End If
                            End While
                        End If
                        If CDbl(dblDist) > 0.0 Then
                            EchoString(ActEdt, "DS> Sum of Picked Distances: " & dblDist.ToString(cFmt), True)
                            dblCur = dblCur + (dblDist * dblFac)
                        Else
                            MsgBox("One or more objects was not linear or planar," & vbCrLf &
                                   "the current total was not changed !!!", MsgBoxStyle.Exclamation, "ZalvaVio")
                        End If
                    Case "Value"
                        ' Echoes the total without changing it; the loop also echoes it before
                        ' every prompt.
                        EchoString(ActEdt, "DS> Current Value: " & dblCur.ToString(cFmt), True)
                    Case "eXit"
                        Done = True
                    Case "Subtract"
                        cDef = acPrmRes.StringResult
                        dblFac = -1
                End Select
            Else
                Done = True
            End If
        End While
    End Sub
    ''' <summary>
    ''' Uses the same along-curve measure as the Between option of DistCalculator, but only echoes
    ''' the result and keeps no total.
    ''' </summary>
    Public Sub DistOnObject()
        Dim acEntOpt As New PromptEntityOptions(vbCrLf & "DS> Select Object to Measure:")
        acEntOpt.SetRejectMessage(vbCrLf & "Select only linear objects !!!")
        Dim acEntRes As PromptEntityResult = ActEdt.GetEntity(acEntOpt)
        If acEntRes.Status = PromptStatus.OK Then
            ' The user's OSMODE is put back after the picks, even when one of them is cancelled.
            Dim intOsnap As Integer = Application.GetSystemVariable("OSMODE")
            Application.SetSystemVariable("OSMODE", 544)
            Dim Pnt1Opt As New PromptPointOptions(vbCrLf & "DS> Pick 1st Point on Object:")
            Dim Pnt1Res As PromptPointResult = ActEdt.GetPoint(Pnt1Opt)
            If Pnt1Res.Status = PromptStatus.OK Then
                Dim Pnt2Opt As New PromptPointOptions(vbCrLf & "DS> Pick 2nd Point on Object:")
                Dim Pnt2Res As PromptPointResult = ActEdt.GetPoint(Pnt2Opt)
                If Pnt2Res.Status = PromptStatus.OK Then
                    Dim strFormat As String = "F" & CStr(Decimals(ActEdt))
                    Using Trans As Transaction = ActDbs.TransactionManager.StartTransaction
                        Dim acEnt As Entity = acEntRes.ObjectId.GetObject(OpenMode.ForRead)
                        If IsLinear(acEnt) Then
                            Dim LinCur As Curve = acEnt
                            Dim Par1 As Double = LinCur.GetParameterAtPoint(Pnt1Res.Value)
                            Dim Par2 As Double = LinCur.GetParameterAtPoint(Pnt2Res.Value)
                            Dim dist1 As Double = LinCur.GetDistanceAtParameter(Par1)
                            ' Example: on a 100-unit line, picks at 20 and 75 report 55, and
                            ' swapping the picks gives the same value.
                            Dim diff21 As Double = Math.Abs(DotNetSupp.GenDouble.Subtract(LinCur.GetDistanceAtParameter(Par2), dist1))
                            EchoString(ActEdt, vbLf & "DS> Distance Between Points: " & diff21.ToString(strFormat), True)
                        End If
                        Trans.Commit()
                    End Using 'TRANS
                End If
            End If
            Application.SetSystemVariable("OSMODE", intOsnap)
        End If
    End Sub
    ''' <summary>
    ''' Echoes the distance between two picks in decimal form with 16 places, whatever LUNITS is set
    ''' to.
    ''' </summary>
    Public Sub DistPrecision()
        SetCommandHelp(ActEdt, "")

        Dim Pnt1Res As PromptPointResult = ActEdt.GetPoint(New PromptPointOptions(vbCrLf & "DS> From Point:"))
        If Pnt1Res.Status = PromptStatus.OK Then
            Dim Pnt2Opt As New PromptPointOptions(vbCrLf & "DS> To Point:")
            Pnt2Opt.UseBasePoint = True
            Pnt2Opt.BasePoint = Pnt1Res.Value
            Dim Pnt2Res As PromptPointResult = ActEdt.GetPoint(Pnt2Opt)
            If Pnt2Res.Status = PromptStatus.OK Then
                Dim dblDis As Double = DistanceTo(Pnt1Res.Value, Pnt2Res.Value, False)
                EchoString(ActEdt, "DS> Distance: " & Converter.DistanceToString(dblDis, DistanceUnitFormat.Decimal, 16), True)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Builds an HTML status page for the active drawing and opens it. The page has a header with
    ''' the file name and time, and a table of summary properties beside the drawing thumbnail. It
    ''' then has a table of symbol-table counts, and for each layout a table counting its entities
    ''' by class. Fonts, borders, padding and thumbnail scale come from registry settings under
    ''' AppGenSet.
    ''' </summary>
    Public Sub DrawingReport()
        SetCommandHelp(ActEdt, "")

        Dim blnHtmBrd As Boolean = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", "AppGenSet", "HtmBrd", False) 'boolean
        Dim cHtmFnt As String = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", "AppGenSet", "HtmFnt", "Arial") 'string
        Dim sngHtmImg As Single = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", "AppGenSet", "HtmImg", 1.0) 'single
        Dim cHtmPad As String = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", "AppGenSet", "HtmPad", "2") 'string
        Dim cHtmSiz As String = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", "AppGenSet", "HtmSiz", "2 (10 pt)") 'string

        ' Only the first character of the size setting is used: the default "2 (10 pt)" yields
        ' size='2'.
        Dim cFntStr As String = "<font face='" & cHtmFnt & "' size='" & cHtmSiz.Substring(0, 1) & "'>"
        Dim cFntTxt As String = "</font>"

        ' Each cell template comes as an A part that opens the cell with the font and a
        ' non-breaking space, and a B part that closes it. cTdsA/cTdsB make right-aligned header
        ' cells for labels, cTdhA/cTdhB plain header cells, cTddA/cTddB data cells, and
        ' cTdiA/cTdiB an image cell holding a base64 PNG.
        Dim cTdsA As String = "<th align='right'>" & cFntStr & "&nbsp;"
        Dim cTdsB As String = "&nbsp;" & cFntTxt & "</th>"

        Dim cTdhA As String = "<th>" & cFntStr & "&nbsp;"
        Dim cTdhB As String = "&nbsp;" & cFntTxt & "</th>"

        Dim cTdiA As String = "<td align='center' valign='top'>&nbsp;<img border='0' src='data:image/png;base64,"
        Dim cTdiB As String = "'&nbsp;</td>"

        Dim cTdcA As String = "<td align='center'>" & cFntStr & "&nbsp;"
        Dim cTddA As String = "<td>" & cFntStr & "&nbsp;"
        Dim cTddB As String = "&nbsp;" & cFntTxt & "</td>"

        Dim strBuild As New System.Text.StringBuilder(100000)
        strBuild.Append("<html><body>")
        strBuild.Append("<div align='center'>")
        strBuild.Append(cFntStr & "<b>Drawing Status Report</b>" & cFntTxt & "<br>")
        ' HtmlEncode is applied to drawing-derived text so that names containing <, > or & do not
        ' break the markup.
        strBuild.Append(cFntStr & "<b>" & WebUtility.HtmlEncode(FullName(ActEdt)) & "</b>" & cFntTxt & "<br>")
        ' The long date and long time strings are joined without a separator.
        strBuild.Append(cFntStr & Format(Now, "Long Date") & Format(Now, "Long Time") & cFntTxt & "<br>")
        strBuild.Append("<p>")

        Dim acTrans As Transaction = ActDbs.TransactionManager.StartTransaction '(1) start db transaction
        Using acTrans
            Dim Thumb As Bitmap = ActDbs.ThumbnailBitmap
            ' A scale other than 1.0 redraws the thumbnail into a new bitmap with bilinear
            ' interpolation. For example, 0.5 on a 200x150 thumbnail gives 100x75.
            If Not sngHtmImg.Equals(1.0) Then
                Dim newThumb As New Bitmap(CInt(Thumb.Width * sngHtmImg), CInt(Thumb.Height * sngHtmImg))
                Using graphic As Graphics = Graphics.FromImage(newThumb)
                    graphic.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBilinear
                    graphic.DrawImage(Thumb, New Rectangle(0, 0, newThumb.Width, newThumb.Height), 0, 0, Thumb.Width, Thumb.Height, GraphicsUnit.Pixel)
                End Using 'graphic
                Thumb = CType(newThumb.Clone, Bitmap)
            End If

            Dim lytDict As Dictionary(Of String, ObjectId) = LayoutDictionary(ActDbs)

            Dim builder As New DatabaseSummaryInfoBuilder(ActDbs.SummaryInfo)
            Dim entCustom As DictionaryEntry
            Dim cCustom As String = ""
            ' Custom properties are written as "key: value" lines, with a <br> added only once
            ' cCustom already holds text.
            For Each entCustom In builder.CustomPropertyTable()
                cCustom = cCustom & IIf(DotNetSupp.GenStrings.IsValid(cCustom), "<br>", "")
                cCustom = cCustom & WebUtility.HtmlEncode(CStr(entCustom.Key & ": " & entCustom.Value))
            Next 'entcustom

            ' CInt(True) is -1 in Visual Basic, so Math.Abs turns the border flag into border='1'
            ' or border='0'.
            strBuild.Append("<table style='border-collapse: collapse' border='" & Math.Abs(CInt(blnHtmBrd)) & "' bordercolor='#000000' cellpadding='" & cHtmPad & "'>")
            strBuild.Append("<tr>")
            ' rowspan='9' makes the thumbnail cell span the nine property rows that follow.
            strBuild.Append(cTdiA.Replace("<td ", "<td rowspan='9' ") & DotNetSupp.GenImage.ToBase64(Thumb) & cTdiB)
            strBuild.Append(cTdsA & "Title:" & cTdsB)
            strBuild.Append(cTddA & WebUtility.HtmlEncode(builder.Title) & cTddB)
            strBuild.Append("</tr>")
            strBuild.Append("<tr>")
            strBuild.Append(cTdsA & "Subject:" & cTdsB)
            strBuild.Append(cTddA & WebUtility.HtmlEncode(builder.Subject) & cTddB)
            strBuild.Append("</tr>")
            strBuild.Append("<tr>")
            strBuild.Append(cTdsA & "Author:" & cTdsB)
            strBuild.Append(cTddA & WebUtility.HtmlEncode(builder.Author) & cTddB)
            strBuild.Append("</tr>")
            strBuild.Append("<tr>")
            strBuild.Append(cTdsA & "Keywords:" & cTdsB)
            strBuild.Append(cTddA & WebUtility.HtmlEncode(builder.Keywords) & cTddB)
            strBuild.Append("</tr>")
            strBuild.Append("<tr>")
            strBuild.Append(cTdsA & "Comments:" & cTdsB)
            strBuild.Append(cTddA & WebUtility.HtmlEncode(builder.Comments) & cTddB)
            strBuild.Append("</tr>")
            strBuild.Append("<tr>")
            strBuild.Append(cTdsA & "LastSavedBy:" & cTdsB)
            strBuild.Append(cTddA & WebUtility.HtmlEncode(builder.LastSavedBy) & cTddB)
            strBuild.Append("</tr>")
            strBuild.Append("<tr>")
            strBuild.Append(cTdsA & "Revision:" & cTdsB)
            strBuild.Append(cTddA & WebUtility.HtmlEncode(builder.RevisionNumber) & cTddB)
            strBuild.Append("</tr>")
            strBuild.Append("<tr>")
            strBuild.Append(cTdsA & "HyperlinkBase:" & cTdsB)
            strBuild.Append(cTddA & WebUtility.HtmlEncode(builder.HyperlinkBase) & cTddB)
            strBuild.Append("</tr>")
            strBuild.Append("<tr>")
            strBuild.Append(cTdsA & "Custom:" & cTdsB)
            strBuild.Append(cTddA & cCustom & cTddB)
            strBuild.Append("</tr>")
            strBuild.Append("</table>")

            strBuild.Append("<br>")
            strBuild.Append("<table style='border-collapse: collapse' border='" & Math.Abs(CInt(blnHtmBrd)) & "' bordercolor='#000000' cellpadding='" & cHtmPad & "'>")
            strBuild.Append("<tr>")
            strBuild.Append(cTdhA & "Blocks" & cTdhB)
            ' Each count is the Count of a list helper's result, called with its boolean arguments
            ' set to False.
            strBuild.Append(cTddA & CStr(BlockList(ActDbs, False, False).Count) & cTddB)
            strBuild.Append("</tr>")
            strBuild.Append("<tr>")
            strBuild.Append(cTdhA & "Dim Styles" & cTdhB)
            strBuild.Append(cTddA & CStr(DimStyleList(False).Count) & cTddB)
            strBuild.Append("</tr>")
            strBuild.Append("<tr>")
            strBuild.Append(cTdhA & "Layers" & cTdhB)
            strBuild.Append(cTddA & CStr(LayerList(ActDbs, False).Count) & cTddB)
            strBuild.Append("</tr>")
            strBuild.Append("<tr>")
            strBuild.Append(cTdhA & "Linetypes" & cTdhB)
            strBuild.Append(cTddA & CStr(LtypeList(ActDbs, False).Count) & cTddB)
            strBuild.Append("</tr>")
            strBuild.Append("<tr>")
            strBuild.Append(cTdhA & "Text Styles" & cTdhB)
            strBuild.Append(cTddA & CStr(StyleList(ActDbs, False).Count) & cTddB)
            strBuild.Append("</tr>")
            strBuild.Append("</table>")

            ' One table is built per layout from LayoutDictionary. Each Layout is opened to reach
            ' its block table record, whose entities are then counted.
            For Each KVP As KeyValuePair(Of String, ObjectId) In lytDict
                Dim bTRId As ObjectId = KVP.Value
                Dim lytRec As Layout = bTRId.GetObject(OpenMode.ForRead)
                bTRId = lytRec.BlockTableRecordId
                Dim bTRec As BlockTableRecord = bTRId.GetObject(OpenMode.ForRead)

                Dim diBlkRefCnt As New SortedDictionary(Of String, Integer) 'string, integer
                For Each entId As ObjectId In bTRec
                    ' Counting uses the ObjectClass name of each id, so entities are not opened.
                    ' The SortedDictionary lists class names alphabetically.
                    Dim strHld As String = entId.ObjectClass.Name
                    If diBlkRefCnt.ContainsKey(strHld) Then
                        diBlkRefCnt.Item(strHld) = diBlkRefCnt.Item(strHld) + 1
                    Else
                        diBlkRefCnt.Add(strHld, 1)
                    End If
                Next 'entid

                strBuild.Append("<br>")
                strBuild.Append("<table style='border-collapse: collapse' border='" & Math.Abs(CInt(blnHtmBrd)) & "' bordercolor='#000000' cellpadding='" & cHtmPad & "'>")
                ' The rowspan is the number of class rows plus one, so the layout-name cell spans
                ' the whole table.
                strBuild.Append("<td valign='top' rowspan='" & (diBlkRefCnt.Count + 1) & "'><b>" & cFntStr & WebUtility.HtmlEncode(KVP.Key) & "</b></td>")
                ' A layout whose thumbnail raises a Teigha exception gets no image cell; its
                ' counts still follow.
                Try
                    Dim thumbnail As Bitmap = lytRec.Thumbnail
                    If Not sngHtmImg.Equals(1.0) Then
                        Dim newThumb As New Bitmap(CInt(thumbnail.Width * sngHtmImg), CInt(thumbnail.Height * sngHtmImg))
                        Using graphic As Graphics = Graphics.FromImage(newThumb)
                            graphic.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBilinear
                            graphic.DrawImage(thumbnail, New Rectangle(0, 0, newThumb.Width, newThumb.Height), 0, 0, thumbnail.Width, thumbnail.Height, GraphicsUnit.Pixel)
                        End Using 'graphics
                        thumbnail = CType(newThumb.Clone, Bitmap)
                    End If
                    strBuild.Append(cTdiA.Replace("<td ", "<td rowspan='" & (diBlkRefCnt.Count + 1) & "' ") & DotNetSupp.GenImage.ToBase64(thumbnail) & cTdiB)
                Catch ex As Teigha.Runtime.Exception
                    'If Thumb Image was null, skip it
                End Try
                For Each KVP2 As KeyValuePair(Of String, Integer) In diBlkRefCnt
                    strBuild.Append("<tr>")
                    strBuild.Append(cTdsA & WebUtility.HtmlEncode(KVP2.Key) & cTdsB)
                    strBuild.Append(cTddA & CStr(KVP2.Value) & cTddB)
                    strBuild.Append("</tr>")
                Next 'kvp2
                strBuild.Append("</table>")
            Next 'kvp
            acTrans.Commit()
        End Using
        strBuild.Append("</div>")
        strBuild.Append("</body></html>")

        ' The page always goes to tempfile.htm in the temp folder, replacing any earlier report,
        ' and is written in the system default encoding.
        Dim tmpFileName As String = Path.GetTempPath() & "tempfile.htm"
        Using sw As StreamWriter = New StreamWriter(tmpFileName, False, System.Text.Encoding.Default)
            sw.Write(strBuild.ToString)
            sw.Close()
        End Using
        ' Process.Start on the .htm path opens the file with the program associated with that file
        ' type.
        Process.Start(tmpFileName)
    End Sub
    ''' <summary>
    ''' Places a point at a given distance along a picked object and a given offset from it, then
    ''' sends the coordinates to the command line so they answer a pending point prompt.
    ''' </summary>
    Public Sub PntStaOffset()
        SetCommandHelp(ActEdt, "")

        Dim objID As Long = 0
        Dim pntPkd As GenTypeDef.PointXYZ
        pntPkd = Nothing
        If AcdApp.PmtGetObject("Select Linear Object: ", objID, pntPkd, GenOther.ObjPointsStr(), "") Then
            Dim dblDst As Double
            Dim dblOff As Double
            If AcdApp.PmtGetReal("Distance: ", 0, dblDst) Then
                If AcdApp.PmtGetReal("Offset: ", 0, dblOff) Then
                    Dim lstDst As New List(Of Double)
                    ' Two stations 0.001 apart, ending at the requested distance, give the
                    ' object's local direction there. Asking for 50 evaluates 49.999 and 50.
                    lstDst.Add(dblDst - 0.001)
                    lstDst.Add(dblDst)
                    Dim lstLoc As List(Of GenTypeDef.PointXYZ) = GenOther.ObjPointsAtDistX(objID, lstDst)

                    ' The azimuth between the two found points, plus 270, sets the direction in
                    ' which pntLoc lies dblOff away from the point at dblDst.
                    Dim dblAzi As Double = GenMath.AzimuthX(lstLoc(1), lstLoc(0))
                    Dim pntLoc As GenTypeDef.PointXYZ = GenMath.PntPolarX(lstLoc(1), dblAzi + 270, dblOff)

                    ' Coordinates are joined as "x,y,z" followed by a carriage return, the same
                    ' form as typed point input.
                    Dim cCmd As String = pntLoc.X.ToString & "," & pntLoc.Y.ToString & "," & pntLoc.Z.ToString & vbCr
                    SendCommand(ActEdt, cCmd, False, True, True)
                End If
            End If
        End If
    End Sub
    Public Sub ProfileProps()
    End Sub
    ''' <summary>
    ''' Sends the point halfway between a segment's midpoint and the end nearest the pick. For an
    ''' arc the point is taken along the arc; for a line it is taken straight.
    ''' </summary>
    Public Sub QuarterSnap()
        Dim acTypValAr As New List(Of TypedValue)
        acTypValAr.Add(New TypedValue(DxfCode.Start, "*"))

        Dim acEntOpt As New PromptEntityOptions(vbLf & "DS> Select Segment")
        Dim acEntRes As PromptEntityResult = ActEdt.GetEntity(acEntOpt)
        If acEntRes.Status = PromptStatus.OK Then
            Dim midPnt As Point3d = Point3d.Origin

            ' Each later snap starts from the nearest point on the picked object, so the mid, end
            ' and centre snaps refer to the same segment, and the end snap gives the end closest
            ' to that point.
            Dim nearPnt As Point3d = GetOsnap(ActEdt, acEntRes.PickedPoint, "_nea", True)
            Dim midObjPnt As Point3d = GetOsnap(ActEdt, nearPnt, "_mid", True)
            Dim endPnt As Point3d = GetOsnap(ActEdt, nearPnt, "_end", True)
            Dim cntPnt As Point3d = GetOsnap(ActEdt, nearPnt, "_cen", True)

            ' A valid centre means an arc segment. The chord midpoint between the segment midpoint
            ' and the end gives a direction from the centre, and the centre-to-midpoint distance
            ' is the radius. PntPolar therefore lands on the arc halfway between midpoint and end.
            If IsValid(cntPnt) Then
                Dim midPnt2 As Point3d = HalfWayTo(midObjPnt, endPnt)
                Dim dblAng As Double = Azimuth(cntPnt, midPnt2)
                Dim dblDist As Double = Distance(cntPnt, midObjPnt, False)
                midPnt = PntPolar(cntPnt, dblAng, dblDist, Double.MinValue)
            Else
                ' Line example: a line from 0 to 100 picked near 80 snaps to end 100 and midpoint
                ' 50, giving 75.
                midPnt = HalfWayTo(endPnt, midObjPnt)
            End If

            If IsValid(midPnt) Then
                Dim cCmd As String = midPnt.X.ToString & "," & midPnt.Y.ToString & "," & midPnt.Z.ToString & vbCr
                SendCommand(ActEdt, cCmd, False, True, True)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Lists selected polylines that pass the rectangle tests, with centroid, area, perimeter,
    ''' rotation, width, height and closed flag. When the user answers Yes, it also numbers the
    ''' accepted shapes in the grid and writes each number as MText at the centroid.
    ''' </summary>
    Public Sub RectangleList()
        SetCommandHelp(ActEdt, "")

        Dim acTypValAr As New List(Of TypedValue)
        EchoString(ActEdt, "DS> Select rectangles to evaluate ...", True)
        acTypValAr.Add(New TypedValue(DxfCode.Start, "LWPOLYLINE"))
        Dim acSelFtr As New SelectionFilter(acTypValAr.ToArray)
        Dim PmtSelRes As PromptSelectionResult = ActEdt.GetSelection(acSelFtr)
        If PmtSelRes.Status = PromptStatus.OK Then
            Dim acKeyOpt As New PromptKeywordOptions(vbCrLf & "DS> Label Reported Items:")
            acKeyOpt.Keywords.Add("Yes")
            acKeyOpt.Keywords.Add("No")
            acKeyOpt.Keywords.Default = "No"
            Dim acKeyRes As PromptResult = ActEdt.GetKeywords(acKeyOpt)
            If acKeyRes.Status = PromptStatus.OK Or acKeyRes.Status = PromptStatus.Keyword Then
                ' LabelCnt rises only for accepted shapes, so IDs stay consecutive even when some
                ' polylines fail the tests.
                Dim LabelCnt As Integer = 1
                Using acDGView As New DataGridView
                    acDGView.AllowUserToAddRows = False
                    acDGView.RowHeadersVisible = False
                    ' The ID column exists only when labelling, which is why the two Rows.Add
                    ' calls below pass different item counts.
                    If acKeyRes.StringResult = "Yes" Then acDGView.Columns.Add("COL000", "ID")
                    acDGView.Columns.Add("COL001", "Centroid")
                    acDGView.Columns.Add("COL002", "Area")
                    acDGView.Columns.Add("COL003", "Perimeter")
                    acDGView.Columns.Add("COL004", "Rotation")
                    acDGView.Columns.Add("COL005", "Width")
                    acDGView.Columns.Add("COL006", "Height")
                    acDGView.Columns.Add("COL007", "Closed")
                    Dim ObjIds As New List(Of ObjectId)(PmtSelRes.Value.GetObjectIds)
                    Using Trans As Transaction = ActDbs.TransactionManager.StartTransaction
                        For Each ObjId As ObjectId In ObjIds
                            Dim polyLin As Polyline = ObjId.GetObject(OpenMode.ForRead)
                            Dim PntList As List(Of Point3d) = GetPoints(polyLin.ObjectId)
                            Dim centPnt As Point3d = Centroid(PntList, CentroidMethod.Standard)
                            ' Exactly four points from GetPoints are required; any other count is
                            ' echoed with the centroid and the shape is skipped.
                            If PntList.Count = 4 Then
                                Dim dbl01 As Double = Distance(PntList(0), PntList(1), False)
                                Dim dbl12 As Double = Distance(PntList(1), PntList(2), False)
                                Dim dbl23 As Double = Distance(PntList(2), PntList(3), False)
                                Dim dbl30 As Double = Distance(PntList(3), PntList(0), False)

                                ' First test: opposite sides must match in length to within 1e-8.
                                If DotNetSupp.GenDouble.FuzzEqual(dbl01, dbl23, 0.00000001) And DotNetSupp.GenDouble.FuzzEqual(dbl12, dbl30, 0.00000001) Then
                                    Dim vec01 As Vector2d = To2D(PntList(0)).GetVectorTo(To2D(PntList(1)))
                                    Dim vec12 As Vector2d = To2D(PntList(1)).GetVectorTo(To2D(PntList(2)))
                                    Dim vec32 As Vector2d = To2D(PntList(3)).GetVectorTo(To2D(PntList(2)))
                                    Dim vec03 As Vector2d = To2D(PntList(0)).GetVectorTo(To2D(PntList(3)))

                                    ' Second test: opposite sides taken as vectors, 0→1 against
                                    ' 3→2 and 1→2 against 0→3, must be equal. For (0,0), (0,10),
                                    ' (20,10), (20,0), the pairs are (0,10) and (20,0).
                                    If vec01.Equals(vec32) And vec12.Equals(vec03) Then
                                        Dim cCent As String = LabelCnt.ToString
                                        Dim cMCent As String = ToStringXYZ(centPnt, "0.00")
                                        Dim cArea As String = DirectCast(polyLin, Curve).Area.ToString("0.000")
                                        Dim cPeri As String = polyLin.Length.ToString("0.000")
                                        ' Rotation is the direction of side 0→1 in degrees, width
                                        ' the length of side 1→2, and height the length of side
                                        ' 0→1. The example gives 90.0000, width 20.00, height
                                        ' 10.00 and area 200.000.
                                        Dim cAngl As String = DotNetSupp.GenDouble.ToDegrees(vec01.Angle).ToString("0.0000")
                                        Dim cWids As String = vec12.Length.ToString("0.00")
                                        Dim cHigs As String = vec01.Length.ToString("0.00")
                                        Dim cClos As String = IIf(polyLin.Closed, "Y", "N")
                                        If acKeyRes.StringResult = "Yes" Then
                                            acDGView.Rows.Add(New Object() {cCent, cMCent, cArea, cPeri, cAngl, cWids, cHigs, cClos})
                                            ' The label is rotated to the first side's direction
                                            ' and centred on the centroid.
                                            AddMtext(ActSpc, centPnt, vec01.Angle, AttachmentPoint.MiddleCenter, LabelCnt.ToString)
                                        Else
                                            acDGView.Rows.Add(New Object() {cMCent, cArea, cPeri, cAngl, cWids, cHigs, cClos})
                                        End If
                                        LabelCnt = LabelCnt + 1
                                    End If
                                End If
                            Else 'NOT EXACTLY 4 POINTS
                                EchoString(ActEdt, "DS> Polyline at (" & ToStringXYZ(Centroid(PntList, CentroidMethod.Standard), "") & ") has more or less than 4 points !!!", True)
                            End If
                        Next 'each objectid

                        Trans.Commit()
                    End Using 'ACTRANS
                    PromptOutput(acDGView)
                End Using 'dgview 
            End If 'acKeyRes
        End If 'pmtselres
    End Sub
#End Region 'inquire

#Region "Private Support"
    ''' <summary>
    ''' Point-monitor handler for when the cursor is over a curve. It appends a tooltip with the
    ''' entity type, the distance along the curve from its start to the point nearest the cursor,
    ''' that point's snapped elevation, and the curve parameter there.
    ''' </summary>
    Private Sub DistHoverCallBack(ByVal sender As Object, ByVal e As PointMonitorEventArgs)
        Dim FullPaths() As FullSubentityPath = e.Context.GetPickedEntities()
        If FullPaths.Length > 0 Then
            Dim Path As FullSubentityPath = FullPaths(0)
            ' Only the top-level object of the first picked path is examined.
            Dim camId As ObjectId = Path.GetObjectIds()(0)
            Using Trans As Transaction = ActEdt.Document.TransactionManager.StartTransaction
                ' The GetObject overload with False, True skips erased objects and still opens
                ' entities on locked layers.
                Dim camEnt As Entity = Trans.GetObject(camId, OpenMode.ForRead, False, True)

                Dim Curve As Curve = TryCast(camEnt, Curve)
                If Curve IsNot Nothing Then
                    Dim Loc As Point3d = e.Context.RawPoint

                    ' RawPoint is the cursor position before object snaps. Projecting it onto the
                    ' curve without extension gives a point where the parameter is defined. On a
                    ' line from (0,0) to (100,0), a cursor at (30,5) reports Distance 30.00.
                    Dim curLoc As Point3d = Curve.GetClosestPointTo(Loc, False)

                    Dim dblParam As Double = Curve.GetParameterAtPoint(curLoc)
                    Dim dblDista As Double = Curve.GetDistanceAtParameter(dblParam)

                    Dim ptLoc As Point3d = Curve.GetPointAtParameter(dblParam)
                    ' The Z of the nearest-snap result is what appears as Elevation.
                    Dim ptSnap As Point3d = ActEdt.Snap("_NEA", ptLoc)

                    Dim strInfo As String = ""
                    strInfo = strInfo & "Object: " & camEnt.GetType.Name & vbCrLf
                    strInfo = strInfo & "Distance: " & dblDista.ToString("0.00") & vbCrLf
                    strInfo = strInfo & "Elevation: " & ptSnap.Z.ToString("0.00") & vbCrLf
                    strInfo = strInfo & "Segment: " & dblParam.ToString("0.00") & vbCrLf
                    e.AppendToolTipText(strInfo)
                End If
                ' Committing after reading ends the transaction without any changes having been
                ' made.
                Trans.Commit()
            End Using 'Trans
        End If
    End Sub
#End Region 'private support

End Module
