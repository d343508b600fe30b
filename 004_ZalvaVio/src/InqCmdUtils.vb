' Implements interactive AutoCAD inquiry commands that measure areas, distances, coordinates and
' closest points, count drawing objects, and report drawing and profile settings. Each command
' prompts through the active editor and stops as soon as a prompt returns anything other than OK
' or an expected keyword. Drawing data is read inside a transaction that is committed at the end.
' Results go to command-line echoes, a data grid shown by PromptOutput, an HTML file, or
' coordinates typed back to the command line. Several commands draw temporary graphics while their
' output is shown, and the point monitor callback at the end builds a tooltip from the curve under
' the cursor.
Imports System.Windows.Forms
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.Runtime
Imports System.Drawing.Drawing2D

''' <summary>
''' Each command reads the editor and database through ActEdt and ActDbs when it runs, and the
''' module holds no fields. The only settings kept between runs are values stored in the registry,
''' which AreaDimensions and DrawingReport read.
''' </summary>
Public Module InqCmdUtils
    '=====================================================
    Public Sub Area2Point()
        '=====================================================
        'Purpose: Measures the area defined by two corner points, and the width and height.
        '=====================================================

        SetCommandHelp(ActEdt, "")

        ' The command help is cleared first. LUNITS is read once before prompting and decides
        ' below whether results are shown in feet and inches or as plain numbers.
        Dim ed As Editor = ActEdt()

        Dim iRes As Integer

        ' The system variable comes back as an Object and is converted to Integer. Only the value
        ' 4 is treated specially, and it is paired below with DistanceUnitFormat.Architectural.
        iRes = CInt(Autodesk.AutoCAD.ApplicationServices.Application.GetSystemVariable("LUNITS"))

        '----- Declare Some Variables
        Dim PT1 As New PromptPointOptions(vbLf & "DS> First Corner):")
        ' The first pick fixes one corner. Esc or Enter leaves PR1 not OK, and the command ends
        ' without a message.
        Dim PR1 As PromptPointResult = ed.GetPoint(PT1)
        If PR1.Status = PromptStatus.OK Then
            ' GetCorner draws a rubber-band rectangle from the first corner, so the second pick is
            ' taken as the opposite corner of a box.
            Dim PT2 As New PromptCornerOptions(vbLf & "DS> Other Corner): ", PR1.Value)
            Dim PR2 As PromptPointResult = ed.GetCorner(PT2)
            If PR2.Status = PromptStatus.OK Then
                '--- Compute virtual box
                Dim EXT3D As New Autodesk.AutoCAD.DatabaseServices.Extents3d()
                ' Adding both picks to an empty Extents3d sorts them into minimum and maximum
                ' corners, so the box is the same whichever corner is picked first.
                EXT3D.AddPoint(PR1.Value)
                EXT3D.AddPoint(PR2.Value)
                If iRes = 4 Then
                    ' In the architectural branch, width and height are formatted as feet and
                    ' inches with precision 2. The area is printed once in drawing units squared,
                    ' labeled square inches, and once divided by 144 as square feet: a 24 by 36
                    ' box gives 864.00 square in. and 6.000 square ft.
                    EchoString(ActEdt, _
                    "DS> Size= " & _
                    Autodesk.AutoCAD.Runtime.Converter.DistanceToString(SupExtExtents3d.Width(EXT3D), DistanceUnitFormat.Architectural, 2) & _
                    " width, " & _
                    Autodesk.AutoCAD.Runtime.Converter.DistanceToString(SupExtExtents3d.Height(EXT3D), DistanceUnitFormat.Architectural, 2) & _
                    " height.", True)
                    EchoString(ActEdt, "DS> Area= " & _
                    SupExtExtents3d.Area2D(EXT3D).ToString("N2") & " square in. (" & _
                    DotNetSupp.GenDouble.DivideBy(SupExtExtents3d.Area2D(EXT3D), 144).ToString("N3") & " square ft.)", True)
                Else
                    ' Any other LUNITS value prints plain numbers. The N format adds group
                    ' separators, so a width of 1234.5 shows as 1,234.50 under a culture that
                    ' groups with commas.
                    EchoString(ActEdt, "DS> Size= " & _
                    SupExtExtents3d.Width(EXT3D).ToString("N2") & " width, " & _
                    SupExtExtents3d.Height(EXT3D).ToString("N2") & " height.", True)
                    EchoString(ActEdt, "DS> Area= " & _
                    SupExtExtents3d.Area2D(EXT3D).ToString("N3"), True)
                End If

            End If
        End If


    End Sub
    '=====================================================
    Public Sub AreaDimensions()
        '=====================================================
        'Purpose: Measures an area to the nearest maximum increment in height and width.
        '=====================================================

        SetCommandHelp(ActEdt, "")

        ' Both limits are stored per user under the InqAreDim section, so values typed through the
        ' Height and Width keywords become the defaults for the next run. When nothing is stored,
        ' 150.0 is used.
        Dim sRegSec As String = "InqAreDim"
        Dim dMxHgt As Double = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", sRegSec, "MaxHgt", 150.0)
        Dim dMxWid As Double = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", sRegSec, "MaxWid", 150.0)
        Dim bDone As Boolean = False
        ' The loop keeps asking for interior points until Enter or Esc. Each pass first echoes the
        ' current limits, so a change made through a keyword shows on the next prompt.
        While bDone = False
            EchoString(ActEdt, String.Format("DS> Width:{0}, Height:{1}", dMxWid.ToString("0.00"), dMxHgt.ToString("0.00")), True)
            Dim PT1 As New PromptPointOptions(vbLf & "DS> Interior Point:")
            PT1.Keywords.Add("Height")
            PT1.Keywords.Add("Width")
            ' AllowNone lets a bare Enter return PromptStatus.None, which is the normal way out of
            ' the loop.
            PT1.AllowNone = True
            Dim PR1 As PromptPointResult = ActEdt.GetPoint(PT1)
            If PR1.Status = PromptStatus.OK Then
                Dim pt2, pt3, pt4, pt5 As Point3d
                ' Each point is built from the interior pick and half of a limit: pt5 and pt2 use
                ' half the height, and pt3 and pt4 use half the width. With the default of 150,
                ' each offset is 75.
                pt5 = SupExtPoint3d.North(PR1.Value, DotNetSupp.GenDouble.MultiplyBy(dMxHgt, 0.5))
                pt2 = SupExtPoint3d.South(PR1.Value, DotNetSupp.GenDouble.MultiplyBy(dMxHgt, 0.5))
                pt3 = SupExtPoint3d.West(PR1.Value, DotNetSupp.GenDouble.MultiplyBy(dMxWid, 0.5))
                pt4 = SupExtPoint3d.East(PR1.Value, DotNetSupp.GenDouble.MultiplyBy(dMxWid, 0.5))
                Using LT As Transaction = ActDbs.TransactionManager.StartTransaction
                    Dim dicTst As Dictionary(Of Point3d, ObjectId)
                    dicTst = New Dictionary(Of Point3d, ObjectId)
                    ' FencePoints runs along the segment from pt2 to pt5 and is limited to arcs,
                    ' lines, multilines, polylines and splines. The dictionary it returns, keyed
                    ' by point with ObjectId values, replaces the empty one created just above.
                    dicTst = FencePoints(ActEdt, pt2, pt5, "ARC,LINE,MLINE,POLYLINE,LWPOLYLINE,SPLINE")
                    For Each kvp As KeyValuePair(Of Point3d, ObjectId) In dicTst
                    Next
                    LT.Commit()
                End Using
            ElseIf PR1.Status = PromptStatus.Keyword Then
                ' For a keyword, StringResult holds the keyword text. An accepted number replaces
                ' the limit in memory at once and is written to the registry. A cancelled number
                ' prompt keeps the previous limit.
                Dim sTmp As String = PR1.StringResult
                If sTmp = "Height" Then
                    Dim PD As New PromptDoubleOptions(vbLf & "DS> Maximum Height:")
                    PD.DefaultValue = dMxHgt
                    Dim PDR As PromptDoubleResult = ActEdt.GetDouble(PD)
                    If PDR.Status = PromptStatus.OK Then
                        dMxHgt = PDR.Value
                        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", sRegSec, "MaxHgt", PDR.Value)
                    End If
                ElseIf sTmp = "Width" Then
                    Dim PD As New PromptDoubleOptions(vbLf & "DS> Maximum Width:")
                    PD.DefaultValue = dMxWid
                    Dim PDR As PromptDoubleResult = ActEdt.GetDouble(PD)
                    If PDR.Status = PromptStatus.OK Then
                        dMxWid = PDR.Value
                        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", sRegSec, "MaxWid", PDR.Value)
                    End If
                End If
            ElseIf PR1.Status = PromptStatus.Cancel Then
                ' Esc and Enter both end the command. No other status sets bDone, so any other
                ' result loops back to the prompt.
                bDone = True
            ElseIf PR1.Status = PromptStatus.None Then
                bDone = True
            End If   'Test PR1.Status
        End While
    End Sub
    '=============================================================================
    Public Sub ClosestTo()
        '=============================================================================
        'Purpose: This command runs repeated DISTANCE checks between a user selected
        '               linear object and user selected INSERT object(s), and draws a graphic
        '               to illustrate the closest INSERT to the object.
        '=============================================================================

        SetCommandHelp(ActEdt, "")

        ' pt1 and pt2 hold the insert position and the matching curve point of the nearest insert
        ' found so far. They are drawn only after the second pass over the inserts.
        Dim pt1, pt2 As Point3d

        Dim PT As New PromptEntityOptions(vbLf & "DS> Select linear object to project to:")
        ' No allowed classes are added, so any entity can be picked here. Whether the object is
        ' linear is checked later with SupExtEntity.IsLinear.
        PT.SetRejectMessage(vbLf & "Select only linear objects !!!")
        Dim PR As PromptEntityResult = ActEdt.GetEntity(PT)
        If PR.Status = PromptStatus.OK Then
            Dim filList As New List(Of TypedValue)
            ' The selection filter keeps only INSERT entities, so every id in ObjLst can be opened
            ' as a BlockReference.
            filList.Add(New TypedValue(DxfCode.Start, "INSERT"))
            ActEdt.WriteMessage(vbLf & "DS> Select Inserts ...")
            Dim InsFil As New SelectionFilter(filList.ToArray)
            '...select drawing objects
            Dim InsSel As PromptSelectionResult = ActEdt.GetSelection(InsFil)
            If InsSel.Status = PromptStatus.OK Then
                '...get list of object's Ids
                Dim lstAttNam = New List(Of String)
                ' In the first pass, the attribute tag names found on all selected inserts are
                ' gathered into lstAttNam through CheckAdd. The user can then choose which tag
                ' identifies each insert in the report.
                Dim ObjLst As New List(Of ObjectId)(InsSel.Value.GetObjectIds())
                Using Tr As Transaction = ActDbs.TransactionManager.StartTransaction()
                    Dim ent As Entity = PR.ObjectId.GetObject(OpenMode.ForRead)
                    ' When the picked object is not linear, no tag names are gathered and a
                    ' message is echoed. The command still goes on to the tag choice with an empty
                    ' list.
                    If SupExtEntity.IsLinear(ent) Then
                        For Each objId As ObjectId In ObjLst
                            Dim ir As BlockReference = objId.GetObject(OpenMode.ForRead)
                            Dim dicAtt As Dictionary(Of String, String)
                            dicAtt = SupExtBlockRef.GetAttributes(ir)
                            For Each kvp As KeyValuePair(Of String, String) In dicAtt
                                DotNetSupp.GenStrings.CheckAdd(lstAttNam, kvp.Key)
                            Next
                        Next
                    Else
                        EchoString(ActEdt, "DS> Select Object Was Not Linear !!!", True)
                    End If
                    Tr.Commit()
                End Using  'Ending Using Block
                Dim sIdNam As String = ""
                ' Exactly one tag name is used without asking. With zero or several names the
                ' choice form is shown, and the command stops unless IsValid accepts what the form
                ' returns.
                If lstAttNam.Count = 1 Then
                    sIdNam = lstAttNam(0)
                Else
                    'Use form to make selection
                    sIdNam = SelectItem("Select ID Tag Name", DotNetSupp.GenStrings.ToDictionary(lstAttNam, ""), False)
                End If
                If DotNetSupp.GenStrings.IsValid(sIdNam) = True Then
                    Using dtaGrd As New Windows.Forms.DataGridView
                        With dtaGrd
                            .AllowUserToAddRows = False
                            .RowHeadersVisible = False
                            .Columns.Add("COL001", "ID")
                            .Columns.Add("COL002", "Distance")
                            .Columns.Add("COL003", "X-Value")
                            .Columns.Add("COL004", "Y-Value")
                            .Columns.Add("COL005", "Z-Value")
                        End With
                        ' dClt starts at Double.MaxValue, so the first insert always becomes the
                        ' current nearest. sFmt is a fixed-point pattern such as F4, built from
                        ' the value Decimals returns.
                        Dim dClt As Double = Double.MaxValue
                        Dim sFmt As String = "F" & Decimals(ActEdt)
                        Using Tr As Transaction = ActDbs.TransactionManager.StartTransaction()
                            Dim Crv As Curve = PR.ObjectId.GetObject(OpenMode.ForRead)
                            Dim pt3 As Point3d
                            Dim dicAtt As Dictionary(Of String, String)
                            For Each objId As ObjectId In ObjLst
                                Dim ir As BlockReference = objId.GetObject(OpenMode.ForRead)
                                dicAtt = SupExtBlockRef.GetAttributes(ir)
                                ' The second argument True lets GetClosestPointTo use the curve
                                ' extended past its ends. An insert lying beyond the end of a line
                                ' is therefore measured to the line's extension, not to its
                                ' endpoint.
                                pt3 = Crv.GetClosestPointTo(ir.Position, True)
                                Dim dis As Double = ir.Position.DistanceTo(pt3)
                                ' The nearest insert is tracked over every selected insert,
                                ' including those without the chosen tag, but a grid row is added
                                ' only when the tag exists. Because the test is a strict
                                ' less-than, the first of two equal distances is kept.
                                If dis < dClt Then
                                    pt1 = ir.Position
                                    pt2 = pt3
                                    dClt = dis
                                End If
                                If dicAtt.ContainsKey(sIdNam) = True Then
                                    'Add to the grid
                                    dtaGrd.Rows.Add(dicAtt(sIdNam), _
                                                    dis.ToString(sFmt), _
                                                    ir.Position.X.ToString(sFmt), _
                                                    ir.Position.Y.ToString(sFmt), _
                                                    ir.Position.Z.ToString(sFmt))
                                End If
                            Next
                            Tr.Commit()
                        End Using  'Ending Using Block
                        ' Rows are sorted ascending on column 0, the ID text taken from the chosen
                        ' attribute.
                        DotNetSupp.GenDataGrid.Sort(dtaGrd, 0, "A")
                        ' The nearest pair is shown as a temporary line with a dot at each end
                        ' while the grid is displayed. DrawClear removes these graphics once
                        ' PromptOutput returns.
                        DrawLine(ActEdt, pt1, pt2, 7)
                        DrawDot(ActEdt, pt1, 5)
                        DrawDot(ActEdt, pt2, 5)
                        PromptOutput(dtaGrd)
                        DrawClear(ActEdt)
                    End Using  'Ending Using Block
                End If
            End If
        End If


    End Sub
    '=====================================================
    Public Sub ClosestObject()
        '=====================================================
        'Purpose: Measures the distance between a point and the closest object.
        '=====================================================

        SetCommandHelp(ActEdt, "")

        '----- Declare Some Variables
        Dim PT1 As New PromptPointOptions(vbLf & "DS> Pick point to measure from:")
        ' The picked point is the origin that every candidate object is measured from.
        Dim PR1 As PromptPointResult = ActEdt.GetPoint(PT1)
        If PR1.Status = PromptStatus.OK Then
            Dim filList As New List(Of TypedValue)
            ' The wildcard filter accepts every entity type. Objects that are not linear are
            ' skipped one by one in the loop below.
            filList.Add(New TypedValue(DxfCode.Start, "*"))
            EchoString(ActEdt, "DS> Select linear objects to evaluate ...", True)
            Dim InsFil As New SelectionFilter(filList.ToArray)
            '...select drawing objects
            Dim InsSel As PromptSelectionResult = ActEdt.GetSelection(InsFil)
            If InsSel.Status = PromptStatus.OK Then
                Dim ptClo As New Point3d()
                ' lenClo starts at Double.MaxValue, so the first linear object always sets ptClo.
                ' ptClo starts as a default Point3d and keeps that value when nothing linear was
                ' selected.
                Dim lenClo As Double = Double.MaxValue
                '...get list of object's Ids
                Dim ObjLst As New List(Of ObjectId)(InsSel.Value.GetObjectIds())
                Using Tr As Transaction = ActDbs.TransactionManager.StartTransaction()
                    For Each objId As ObjectId In ObjLst
                        Dim Ent As Entity = objId.GetObject(OpenMode.ForRead)
                        If SupExtEntity.IsLinear(Ent) Then
                            Dim Crv As Curve = Ent
                            ' False keeps the closest point on the curve itself. ClosestTo, by
                            ' contrast, measures to the extended curve.
                            Dim pt2 As Point3d = Crv.GetClosestPointTo(PR1.Value, False)
                            ' Objects are compared with SupExtPoint3d.DistanceTo with False, the
                            ' same call Dist2Point reports as the horizontal distance. On a tie,
                            ' the object that comes earlier in the selection is kept.
                            Dim dis As Double = SupExtPoint3d.DistanceTo(PR1.Value, pt2, False)
                            If dis < lenClo Then
                                ptClo = pt2
                                lenClo = dis
                            End If
                        End If
                    Next  'Ending For Loop
                    Tr.Commit()
                End Using  'Ending Using Block
                If SupExtPoint3d.IsValid(ptClo) = True Then
                    '---- set the LASTPOINT system variable
                    Autodesk.AutoCAD.ApplicationServices.Application.SetSystemVariable("LASTPOINT", ptClo)
                    ' A line joins the pick and the closest point; the triangle marks the pick and
                    ' the dot marks the closest point.
                    DrawLine(ActEdt, PR1.Value, ptClo, 7)
                    DrawTriangle(ActEdt, PR1.Value, 5)
                    DrawDot(ActEdt, ptClo, 5)
                    Dim sFmt As String = "F" & Decimals(ActEdt)
                    EchoString(ActEdt, "DS> Closest Object: " & lenClo.ToString(sFmt), True)
                    EchoString(ActEdt, "DS> LASTPOINT Variable Set to Location", True)
                End If
            End If
        End If


    End Sub
    '=====================================================
    Public Sub ClosestTwoObjects()
        '=====================================================
        'Purpose: Draws the shortest line between two objects.
        '=====================================================

        Dim PT As New PromptEntityOptions(vbLf & "DS> First Linear Object:")
        ' Neither pick is filtered, and both objects are cast to Curve when opened, so both picks
        ' must be curve entities.
        Dim PR As PromptEntityResult = ActEdt.GetEntity(PT)
        If PR.Status = PromptStatus.OK Then
            Dim PT2 As New PromptEntityOptions(vbLf & "DS> Second Linear Object:")
            Dim PR2 As PromptEntityResult = ActEdt.GetEntity(PT2)
            If PR2.Status = PromptStatus.OK Then
                Using ltrn As Transaction = ActDbs.TransactionManager.StartTransaction()
                    ' This command writes to the drawing, unlike the other measuring commands.
                    ' Model space is opened for write, and a real line between the two closest
                    ' points is added and committed with the transaction.
                    Dim BTRec As BlockTableRecord = SupExtDatabase.ModelSpace(ActDbs, OpenMode.ForWrite)
                    Dim Crv1 As Curve = PR.ObjectId.GetObject(OpenMode.ForRead)
                    Dim Crv2 As Curve = PR2.ObjectId.GetObject(OpenMode.ForRead)
                    ' ClosestPoints returns a pair; Item1 becomes the new line's start point and
                    ' Item2 its end point.
                    Dim tplCrv12 As SupExtPoint3d.Point3dPair = SupExtCurve.ClosestPoints(Crv1, Crv2)
                    SupExtBlockRec.AddLine(BTRec, tplCrv12.Item1, tplCrv12.Item2)
                    ltrn.Commit()
                End Using
            End If
        End If

    End Sub
    '=====================================================
    Public Sub CollectPoints()
        '=====================================================
        'Purpose: Collect and label a series of points.
        '=====================================================

        SetCommandHelp(ActEdt, "")

        ' Keyed by point number, so each entry records which label a location received. The number
        ' only ever increases, so a key never repeats.
        Dim dicPtc As New Dictionary(Of Integer, Point3d)

        ' The starting number defaults to 1. With a start of 10, the third pick is labeled 10 + 2
        ' = 12.
        Dim PT1 As New PromptIntegerOptions(vbLf & "DS> Begin Number:")
        PT1.DefaultValue = 1
        Dim PR1 As PromptIntegerResult = ActEdt.GetInteger(PT1)
        If PR1.Status = PromptStatus.OK Then
            Dim bDone = False
            ' objAll keeps every marker created so far, so that Esc can erase the whole run.
            Dim objAll As New List(Of ObjectId)
            Dim i As Integer = PR1.Value
            While bDone = False
                Dim PT3 As New PromptPointOptions(vbLf & "DS> Point (" & i.ToString & ") Location:")
                PT3.AllowNone = True
                Dim PR3 As PromptPointResult = ActEdt.GetPoint(PT3)
                ' Each point gets its marker at once, in a transaction committed per pick. Markers
                ' therefore appear as the user goes and stay when the run is ended with Enter.
                If PR3.Status = PromptStatus.OK Then
                    Dim objId As ObjectId = ObjectId.Null
                    Using LT As Transaction = ActDbs.TransactionManager.StartTransaction
                        Dim MD As New GeoMarker.MarkerData() With {.InsPnt = PR3.Value, .TxtStr = i.ToString, .NotStr = ""}
                        ' GeoMarker.Add builds the marker from the pick, its number as text and an
                        ' empty note string, and returns the new object's id.
                        objId = GeoMarker.Add(MD)
                        LT.Commit()
                    End Using
                    objAll.Add(objId)
                    dicPtc.Add(i, PR3.Value)
                    i += 1
                ElseIf PR3.Status = PromptStatus.Cancel Then
                    ' Esc undoes the run: every marker placed so far is erased and the point list
                    ' is cleared, so no report follows.
                    Using LT As Transaction = ActDbs.TransactionManager.StartTransaction
                        ObjectErase(ActDbs, objAll)
                        LT.Commit()
                        dicPtc.Clear()
                    End Using
                    bDone = True
                ElseIf PR3.Status = PromptStatus.None Then
                    ' Enter ends the run, keeps the markers and passes the collected points to the
                    ' report.
                    bDone = True
                End If   'Test PR3.Status
            End While
        End If
        ' The report is skipped when the dictionary is empty. That happens after a cancelled
        ' number prompt, after Esc, or after Enter before the first pick.
        If dicPtc.Count > 0 Then
            Using dtaGrd As New Windows.Forms.DataGridView()
                With dtaGrd
                    .AllowUserToAddRows = False
                    .RowHeadersVisible = False
                    .Columns.Add("COL001", "ID")
                    .Columns.Add("COL002", "X-Value")
                    .Columns.Add("COL003", "Y-Value")
                    .Columns.Add("COL004", "Z-Value")
                End With
                ' All coordinates share one fixed-point format built from Decimals, for example F3
                ' for three places.
                Dim sFmt As String = "F" & Decimals(ActEdt)
                For Each i As KeyValuePair(Of Integer, Point3d) In dicPtc
                    dtaGrd.Rows.Add(i.Key, _
                                    i.Value.X.ToString(sFmt), _
                                    i.Value.Y.ToString(sFmt), _
                                    i.Value.Z.ToString(sFmt))
                Next
                PromptOutput(dtaGrd)
            End Using  'Ending Using Block
        End If
    End Sub
    '=====================================================
    Public Sub CoordPrecision()
        '=====================================================
        'Purpose: Displays the coordinates for a point with sixteen decimal places.
        '=====================================================

        SetCommandHelp(ActEdt, "")

        '----- Declare Some Variables
        Dim PT1 As New PromptPointOptions(vbLf & "DS> Point to Indentify:")
        ' The point is printed exactly as GetPoint returns it, with no coordinate transformation.
        Dim PR1 As PromptPointResult = ActEdt.GetPoint(PT1)
        If PR1.Status = PromptStatus.OK Then
            '--- Prepare String
            Dim StrCor As String = "DS>"
            ' F16 always writes sixteen digits after the decimal point, so 2.5 is shown as
            ' 2.5000000000000000.
            StrCor = StrCor & " X: " & PR1.Value.X.ToString("F16")
            StrCor = StrCor & " Y: " & PR1.Value.Y.ToString("F16")
            StrCor = StrCor & " Z: " & PR1.Value.Z.ToString("F16")
            EchoString(ActEdt, StrCor, True)
        End If

    End Sub
    '=====================================================
    Public Sub CountBylayer()
        '=====================================================
        'Purpose: Generates a report breaking down all object types within model
        '               space according to layer.
        '=====================================================

        SetCommandHelp(ActEdt, "")

        ' The grid has one row per entity type on each layer, giving its layer, type and count. A
        ' layer with no model space entities produces no rows.
        Using dtaGrd As New System.Windows.Forms.DataGridView()
            With dtaGrd
                .AllowUserToAddRows = False
                .RowHeadersVisible = False
                .Columns.Add("COL001", "Layer")
                .Columns.Add("COL002", "Type")
                .Columns.Add("COL003", "Count")
            End With
            ' The start time is kept so that the elapsed scan time can be echoed afterwards.
            ' DoEvents is called after the first echo and before the long scan begins.
            Dim dtStart As DateTime = Now
            EchoString(ActEdt, "DS> Scanning Model Space ... ", False)
            DotNetSupp.GenSystem.DoEvents()
            Using Tr As Transaction = ActDbs.TransactionManager.StartTransaction()
                '--- Build dictionary of all layers
                Dim LYT As LayerTable = ActDbs.LayerTableId.GetObject(OpenMode.ForRead)
                ' The SortedDictionary keeps layers in name order in the report. Layer names are
                ' unique within a layer table, so Add never meets a duplicate key.
                Dim dicLayId As New SortedDictionary(Of String, ObjectId)
                For Each objId As ObjectId In LYT
                    Dim LYR As LayerTableRecord = Tr.GetObject(objId, OpenMode.ForRead)
                    dicLayId.Add(LYR.Name, objId)
                Next
                Dim BTRec As BlockTableRecord = SupExtDatabase.ModelSpace(ActDbs, OpenMode.ForWrite)
                '--- Build dictionary of types per layer
                For Each kvp As KeyValuePair(Of String, ObjectId) In dicLayId
                    Dim dicTypNam As New SortedDictionary(Of String, Integer)
                    '--- Build dictionary of types on layer
                    For Each objId As ObjectId In BTRec
                        Dim Ent As Entity = objId.GetObject(OpenMode.ForRead)
                        If Ent.LayerId = kvp.Value Then
                            Dim sTyp As String
                            ' Type names come from each entity's .NET class name, passed through
                            ' SplitLast. They are counted in a sorted dictionary, so types are
                            ' listed alphabetically within each layer; three entities of one type
                            ' and one of another give two rows with counts 3 and 1.
                            sTyp = DotNetSupp.GenStrings.SplitLast(Ent.GetType().Name, "")
                            If dicTypNam.ContainsKey(sTyp) = True Then
                                dicTypNam(sTyp) += 1
                            Else
                                dicTypNam.Add(sTyp, 1)
                            End If
                        End If
                    Next
                    For Each kvpTyp As KeyValuePair(Of String, Integer) In dicTypNam
                        dtaGrd.Rows.Add(kvp.Key, kvpTyp.Key, kvpTyp.Value)
                    Next
                Next
                Tr.Commit()
            End Using
            ' The scanning message is echoed again, now followed by the elapsed time formatted
            ' with four decimal places.
            EchoString(ActEdt, "DS> Scanning Model Space ... " & Now.Subtract(dtStart).TotalSeconds.ToString("0.0000 Seconds"), True)
            DotNetSupp.GenSystem.DoEvents()
            ' If model space yielded nothing to count, an error is echoed instead of showing an
            ' empty grid.
            If dtaGrd.RowCount > 0 Then
                PromptOutput(dtaGrd)
            Else
                EchoString(ActEdt, "DS> Error: No Qualifying Items Found !!!", True)
            End If
        End Using

    End Sub
    '=====================================================
    Public Sub Dist2Point()
        '=====================================================
        'Purpose: Measures the x-y and z distance between two points.
        '=====================================================

        SetCommandHelp(ActEdt, "")

        Dim iRes As Integer

        iRes = CInt(Autodesk.AutoCAD.ApplicationServices.Application.GetSystemVariable("LUNITS"))

        '----- Declare Some Variables
        Dim PT1 As New PromptPointOptions(vbLf & "DS> From Point:")
        Dim PR1 As PromptPointResult = ActEdt.GetPoint(PT1)
        If PR1.Status = PromptStatus.OK Then
            Dim PT2 As New PromptPointOptions(vbLf & "DS> To Point:")
            ' With UseBasePoint set, the second prompt draws a rubber band from the first point.
            PT2.UseBasePoint = True
            PT2.BasePoint = PR1.Value
            Dim PR2 As PromptPointResult = ActEdt.GetPoint(PT2)
            If PR2.Status = PromptStatus.OK Then
                Dim dblDiv As Double
                ' Vert is the signed Z difference, negative when the second point is lower, and
                ' Slope is the full 3D distance. From (0,0,0) to (3,4,12), Vert is 12 and Slope is
                ' 13. Horz comes from SupExtPoint3d.DistanceTo with False.
                Dim dblHor As Double = SupExtPoint3d.DistanceTo(PR1.Value, PR2.Value, False)
                Dim dblVrt As Double = DotNetSupp.GenDouble.Subtract(PR2.Value.Z, PR1.Value.Z)
                Dim dblSlp As Double = PR1.Value.DistanceTo(PR2.Value)
                ' DistanceToString formats in the drawing's units (LUNITS), architectural too, so
                ' every value is passed as it is: 30 units show as 2'-6" with LUNITS 4.
                dblDiv = 1
                EchoString(ActEdt, "DS> Horz: " & Autodesk.AutoCAD.Runtime.Converter.DistanceToString(DotNetSupp.GenDouble.DivideBy(dblHor, dblDiv)), True)
                EchoString(ActEdt, "DS> Vert: " & Autodesk.AutoCAD.Runtime.Converter.DistanceToString(DotNetSupp.GenDouble.DivideBy(dblVrt, dblDiv)), True)
                EchoString(ActEdt, "DS> Slope: " & Autodesk.AutoCAD.Runtime.Converter.DistanceToString(DotNetSupp.GenDouble.DivideBy(dblSlp, dblDiv)), True)
            End If
        End If


    End Sub
    '=====================================================
    Public Sub DistCalculator()
        '=====================================================
        'Purpose: Measures distances and adds or subtracts the results from a running total.
        '=====================================================

        SetCommandHelp(ActEdt, "")

        ' State kept across loop passes: dRunDst is the running total, and dDstMod is the sign
        ' applied to each measured amount, +1 when adding and -1 when subtracting. sRegApp is the
        ' current mode's name shown in the prompt.
        Const regApp As String = "Add"
        Dim dRunDst As Double = 0
        Dim dDstMod As Double = 1
        Dim sRegApp As String = regApp
        Dim bDone As Boolean = False
        Dim sFmt As String = "F" & Decimals(ActEdt)
        While bDone = False
            EchoString(ActEdt, "DS> Running Distance Value: " & _
            dRunDst.ToString(sFmt), True)
            Dim PT1 As New PromptKeywordOptions(vbLf & "DS> (" & sRegApp & "):")
            ' Only the opposite mode is offered as a keyword: in Add mode the prompt offers
            ' Subtract, and in Subtract mode it offers Add.
            PT1.Keywords.Add(IIf(sRegApp = "Add", "Subtract", "Add"))
            PT1.Keywords.Add("Between")
            PT1.Keywords.Add("Fragment")
            PT1.Keywords.Add("Objects")
            PT1.Keywords.Add("Points")
            PT1.Keywords.Add("Radial")
            PT1.Keywords.Add("Value")
            PT1.Keywords.Add("eXit")
            ' eXit is the default, so Enter at this prompt ends the calculator. Its capital X is
            ' the keyword's shortcut letter.
            PT1.Keywords.Default = "eXit"
            Dim PR1 As PromptResult = ActEdt.GetKeywords(PT1)
            ' Enter returns OK with the default keyword in StringResult, and a typed keyword
            ' returns Keyword. Any other status, such as Esc, ends the loop.
            If PR1.Status = PromptStatus.OK Or PR1.Status = PromptStatus.Keyword Then
                Select Case PR1.StringResult
                    ' Switching mode only changes the sign used for later measurements; the
                    ' existing total is left as it is. With a total of 10 in Subtract mode, a
                    ' segment 4 long brings it to 10 + 4 × -1 = 6.
                    Case "Add"
                        sRegApp = PR1.StringResult
                        dDstMod = 1
                    Case "Between"
                        '----- Select First Linear Object
                        Dim PT3 As New PromptEntityOptions(vbLf & "DS> Select Object to Measure:")
                        PT3.SetRejectMessage(vbLf & "Select only linear objects !!!")
                        Dim PR3 As PromptEntityResult = ActEdt.GetEntity(PT3)
                        If PR3.Status = PromptStatus.OK Then
                            '----- Set OSNAP Settings
                            Dim intSmd As Integer = CInt(Autodesk.AutoCAD.ApplicationServices.Application.GetSystemVariable("OSMODE"))
                            Autodesk.AutoCAD.ApplicationServices.Application.SetSystemVariable("OSMODE", 544)
                            Dim PT4 As New PromptPointOptions(vbLf & "DS> Pick 1st Point on Object:")
                            Dim PR4 As PromptPointResult = ActEdt.GetPoint(PT4)
                            If PR4.Status = PromptStatus.OK Then
                                Dim PT5 As New PromptPointOptions(vbLf & "DS> Pick 2nd Point on Object:")
                                Dim PR5 As PromptPointResult = ActEdt.GetPoint(PT5)
                                If PR5.Status = PromptStatus.OK Then
                                    Using LT As Transaction = ActDbs.TransactionManager.StartTransaction()
                                        Dim Ent As Entity = PR3.ObjectId.GetObject(OpenMode.ForRead)
                                        If SupExtEntity.IsLinear(Ent) Then
                                            Dim Crv As Curve = Ent
                                            '--- Get distances
                                            Dim dblPr4, dblPr5, dblLen4, dblLen5, dblSpn As Double
                                            ' GetParameterAtPoint expects points that lie on the
                                            ' curve. Each point's distance from the curve start is
                                            ' found, and the absolute difference makes pick order
                                            ' irrelevant: picks at 3.0 and 8.5 along the object
                                            ' give 5.5.
                                            dblPr4 = Crv.GetParameterAtPoint(PR4.Value)
                                            dblPr5 = Crv.GetParameterAtPoint(PR5.Value)
                                            dblLen4 = Crv.GetDistanceAtParameter(dblPr4)
                                            dblLen5 = Crv.GetDistanceAtParameter(dblPr5)
                                            dblSpn = Math.Abs(DotNetSupp.GenDouble.Subtract(dblLen5, dblLen4))
                                            EchoString(ActEdt, "DS> Distance Along Object: " & _
                                            dblSpn.ToString(sFmt), True)
                                            ' The span is added with the current sign. If the
                                            ' picked object is not linear, nothing is added and no
                                            ' message is shown.
                                            dRunDst += (dblSpn * dDstMod)
                                        End If
                                        LT.Commit()
                                    End Using
                                End If
                            End If
                            '----- Reset OSNAP Settings
                            Autodesk.AutoCAD.ApplicationServices.Application.SetSystemVariable("OSMODE", intSmd)
                        End If
                    Case "Fragment"
                        Dim filList As New List(Of TypedValue)
                        filList.Add(New TypedValue(DxfCode.Start, "LWPOLYLINE"))
                        Dim PT2 As New PromptEntityOptions(vbLf & "DS> Select Polyline Segment to " & sRegApp & ":")
                        PT2.SetRejectMessage(vbLf & "Select only polylines !!!")
                        ' AddAllowedClass with exactMatch True accepts only Polyline, the
                        ' lightweight polyline class. The reject message has to be set before this
                        ' call, as it is on the line above.
                        PT2.AddAllowedClass(GetType(Polyline), True)
                        Dim PR2 As PromptEntityResult = ActEdt.GetEntity(PT2)
                        If PR2.Status = PromptStatus.OK Then
                            Using LT As Transaction = ActDbs.TransactionManager.StartTransaction()
                                Dim PL As Polyline = PR2.ObjectId.GetObject(OpenMode.ForWrite)
                                ' The pick is first moved onto the polyline, and its parameter is
                                ' then converted to an integer segment index. On a lightweight
                                ' polyline, vertex n sits at parameter n, so segment n spans
                                ' parameters n to n+1.
                                Dim pt3 As Point3d = PL.GetClosestPointTo(PR2.PickedPoint, False)
                                Dim seg As Integer = DotNetSupp.GenDouble.ToInteger(PL.GetParameterAtPoint(pt3))
                                ' Only arc and line segments change the total. Any other segment
                                ' type leaves it unchanged and shows no message.
                                Select Case PL.GetSegmentType(seg)
                                    Case SegmentType.Arc
                                        ' The arc length comes from ExtCircularArc.ArcLength on
                                        ' the 2D arc segment. The same value is both echoed and
                                        ' applied to the total with the current sign.
                                        Dim arc As CircularArc2d = PL.GetArcSegment2dAt(seg)
                                        EchoString(ActEdt, vbLf & "DS> Arc Segment Length: " & _
                                        ExtCircularArc.ArcLength(arc).ToString(sFmt), True)
                                        dRunDst += (ExtCircularArc.ArcLength(arc) * dDstMod)
                                    Case SegmentType.Line
                                        Dim lin As LineSegment2d = PL.GetLineSegment2dAt(seg)
                                        EchoString(ActEdt, vbLf & "DS> Line Segment Length: " & _
                                        lin.Length.ToString(sFmt), True)
                                        dRunDst += (lin.Length * dDstMod)
                                End Select
                                LT.Commit()
                            End Using
                        End If
                    Case "Objects"
                        ' Objects mode is all or nothing: the lengths are summed only when every
                        ' selected object is both linear and planar.
                        EchoString(ActEdt, "DS> Select Objects to " & sRegApp & "...", True)
                        Dim filList As New List(Of TypedValue)
                        filList.Add(New TypedValue(DxfCode.Start, "*"))
                        Dim ObjFil As New SelectionFilter(filList.ToArray())
                        Dim ObjSel As PromptSelectionResult = ActEdt.GetSelection(ObjFil)
                        If ObjSel.Status = PromptStatus.OK Then
                            Dim i As Integer = 0
                            Dim dLenTot As Double = 0
                            Dim ObjLst As New List(Of ObjectId)(ObjSel.Value.GetObjectIds())
                            Using LT As Transaction = ActDbs.TransactionManager.StartTransaction()
                                For Each objId As ObjectId In ObjLst
                                    Dim Ent As Entity = objId.GetObject(OpenMode.ForRead)
                                    If SupExtEntity.IsLinear(Ent) Then
                                        If Ent.IsPlanar Then   '--- Planar Test
                                            ' i counts the objects that pass both tests. Comparing
                                            ' it with the selection count afterwards shows whether
                                            ' any object was rejected.
                                            dLenTot += SupExtCurve.Length2D(Ent)
                                            i += 1
                                        End If
                                    End If
                                Next
                                LT.Commit()
                            End Using
                            ' For example, if three selected objects have Length2D values of 2, 3
                            ' and 5 in Add mode, the total rises by 10. If any one of them failed
                            ' the tests, the message box is shown and the total stays as it was.
                            If i = ObjLst.Count Then
                                EchoString(ActEdt, "DS> Sum of Object Distances: " & _
                                dLenTot.ToString(sFmt), True)
                                dRunDst += (dLenTot * dDstMod)
                            Else
                                MsgBox("One or more objects was not linear or planar," & vbCrLf & _
                                       "the current total was not changed !!!", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "ZalvaVio")
                            End If
                        End If
                    Case "Points"
                        ' Points mode adds up the legs of a picked path, each leg measured from
                        ' the previous pick. With all picks at Z 0, the picks (0,0), (3,4), (3,10)
                        ' give 5 + 6 = 11.
                        Dim dPtsTot As Double = 0
                        Dim ptLast As Point3d
                        Dim PT3 As New PromptPointOptions(vbLf & "DS> Pick 1st Point:")
                        Dim PR3 As PromptPointResult = ActEdt.GetPoint(PT3)
                        If PR3.Status = PromptStatus.OK Then
                            Dim bExit As Boolean = False
                            ' The first pick is marked with a triangle and each leg is drawn as a
                            ' temporary line. DrawClear below removes all of them.
                            DrawTriangle(ActEdt, PR3.Value, 5)
                            ptLast = PR3.Value
                            While bExit = False
                                Dim PT4 As New PromptPointOptions(vbLf & "DS> Pick Next Point:")
                                PT4.UseBasePoint = True
                                PT4.BasePoint = ptLast
                                PT4.AllowNone = True
                                Dim PR4 As PromptPointResult = ActEdt.GetPoint(PT4)
                                If PR4.Status = PromptStatus.OK Then
                                    DrawLine(ActEdt, ptLast, PR4.Value, 7)
                                    dPtsTot += SupExtPoint3d.DistanceTo(ptLast, PR4.Value, False)
                                    ptLast = PR4.Value
                                ElseIf PR4.Status = PromptStatus.Cancel Then
                                    ' Ending with Esc zeroes the picked sum, so the total is
                                    ' unchanged. Ending with Enter keeps the sum.
                                    dPtsTot = 0
                                    bExit = True
                                Else
                                    bExit = True
                                End If   'Test PR4.Status
                            End While
                        End If
                        ' A zero sum, from no legs or an Esc ending, leaves the total unchanged
                        ' and shows the warning.
                        If dPtsTot > 0 Then
                            EchoString(ActEdt, "DS> Sum of Picked Distances: " & _
                            dPtsTot.ToString(sFmt), True)
                            dRunDst += (dPtsTot * dDstMod)
                        Else
                            MsgBox("One or more objects was not linear or planar," & vbCrLf & _
                                       "the current total was not changed !!!", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "ZalvaVio")
                        End If
                        DrawClear(ActEdt)
                    Case "Radial"
                        ' Radial mode measures every later pick from the fixed hub, not from the
                        ' previous pick. With all picks at Z 0, a hub at (0,0) with picks (3,4)
                        ' and (6,8) adds 5 + 10 = 15. Esc and Enter end it the same way as in
                        ' Points mode, and no temporary graphics are drawn.
                        Dim dPtsTot As Double = 0
                        Dim PT3 As New PromptPointOptions(vbLf & "DS> Pick Hub Point:")
                        Dim PR3 As PromptPointResult = ActEdt.GetPoint(PT3)
                        If PR3.Status = PromptStatus.OK Then
                            Dim bExit As Boolean = False
                            While bExit = False
                                Dim PT4 As New PromptPointOptions(vbLf & "DS> Pick Next Point:")
                                PT4.UseBasePoint = True
                                PT4.BasePoint = PR3.Value
                                PT4.AllowNone = True
                                Dim PR4 As PromptPointResult = ActEdt.GetPoint(PT4)
                                If PR4.Status = PromptStatus.OK Then
                                    dPtsTot += SupExtPoint3d.DistanceTo(PR3.Value, PR4.Value, False)

                                ElseIf PR4.Status = PromptStatus.Cancel Then
                                    dPtsTot = 0
                                    bExit = True
                                Else
                                    bExit = True
                                End If   'Test PR4.Status
                            End While
                        End If
                        If dPtsTot > 0 Then
                            EchoString(ActEdt, "DS> Sum of Picked Distances: " & _
                            dPtsTot.ToString(sFmt), True)
                            dRunDst += (dPtsTot * dDstMod)
                        Else
                            MsgBox("One or more objects was not linear or planar," & vbCrLf & _
                                       "the current total was not changed !!!", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "ZalvaVio")
                        End If
                    ' Value only echoes the total again; the top of each loop pass echoes it as
                    ' well.
                    Case "Value"
                        EchoString(ActEdt, "DS> Current Value: " & _
                        dRunDst.ToString(sFmt), True)
                    Case "eXit"
                        bDone = True
                    ' Like Add, this sets only the mode name and sign; the amounts already in the
                    ' total are not changed.
                    Case "Subtract"
                        sRegApp = PR1.StringResult
                        dDstMod = -1
                End Select
            Else
                bDone = True
            End If
        End While


    End Sub
    '=====================================================
    Public Sub DistOnObject()
        '=====================================================
        'Purpose: Measures the length along an object between two selected points.
        '=====================================================

        '----- Select First Object
        Dim PT1 As New PromptEntityOptions(vbLf & "DS> Select Object to Measure:")
        ' Works like the calculator's Between option, but only reports the span. It keeps no
        ' running total and sets no command help.
        PT1.SetRejectMessage(vbLf & "Select only linear objects !!!")
        Dim PR1 As PromptEntityResult = ActEdt.GetEntity(PT1)
        If PR1.Status = PromptStatus.OK Then
            '----- Set OSNAP Settings
            Dim intSnp As Integer = CInt(Autodesk.AutoCAD.ApplicationServices.Application.GetSystemVariable("OSMODE"))
            Autodesk.AutoCAD.ApplicationServices.Application.SetSystemVariable("OSMODE", 544)
            Dim PT2 As New PromptPointOptions(vbLf & "DS> Pick 1st Point on Object:")
            Dim PR2 As PromptPointResult = ActEdt.GetPoint(PT2)
            If PR2.Status = PromptStatus.OK Then
                Dim PT3 As New PromptPointOptions(vbLf & "DS> Pick 2nd Point on Object:")
                Dim PR3 As PromptPointResult = ActEdt.GetPoint(PT3)
                If PR3.Status = PromptStatus.OK Then
                    Dim sFmt As String = "F" & Decimals(ActEdt)
                    Using LT As Transaction = ActDbs.TransactionManager.StartTransaction()
                        Dim Ent As Entity = PR1.ObjectId.GetObject(OpenMode.ForRead)
                        If SupExtEntity.IsLinear(Ent) Then
                            Dim Crv As Curve = Ent
                            '--- Get distances
                            Dim dblPr2, dblPr3, dblLen2, dblLen3, dblSpn As Double
                            ' Both points must lie on the curve for GetParameterAtPoint. The
                            ' reported span is the absolute difference of their distances from the
                            ' curve start, so pick order does not matter.
                            dblPr2 = Crv.GetParameterAtPoint(PR2.Value)
                            dblPr3 = Crv.GetParameterAtPoint(PR3.Value)
                            dblLen2 = Crv.GetDistanceAtParameter(dblPr2)
                            dblLen3 = Crv.GetDistanceAtParameter(dblPr3)
                            dblSpn = Math.Abs(DotNetSupp.GenDouble.Subtract(dblLen3, dblLen2))
                            EchoString(ActEdt, vbLf & "DS> Distance Between Points: " & _
                                    dblSpn.ToString(sFmt), True)
                        End If
                        LT.Commit()
                    End Using
                End If
            End If
            '----- Reset OSNAP Settings
            Autodesk.AutoCAD.ApplicationServices.Application.SetSystemVariable("OSMODE", intSnp)
        End If
    End Sub
    '=====================================================
    Public Sub DistPrecision()
        '=====================================================
        'Purpose: Displays the major distance between two points with sixteen decimal places.
        '=====================================================

        SetCommandHelp(ActEdt, "")

        '----- Declare Some Variables
        Dim PT1 As New PromptPointOptions(vbLf & "DS> From Point:")
        Dim PR1 As PromptPointResult = ActEdt.GetPoint(PT1)
        If PR1.Status = PromptStatus.OK Then
            Dim PT2 As New PromptPointOptions(vbLf & "DS> To Point:")
            PT2.UseBasePoint = True
            PT2.BasePoint = PR1.Value
            Dim PR2 As PromptPointResult = ActEdt.GetPoint(PT2)
            If PR2.Status = PromptStatus.OK Then
                ' Passing DistanceUnitFormat.Decimal with 16 places overrides the drawing's own
                ' unit settings, so even an architectural drawing gets a plain decimal value here.
                Dim dblMeas As Double = SupExtPoint3d.DistanceTo(PR1.Value, PR2.Value, False)
                EchoString(ActEdt, "DS> Distance: " & Autodesk.AutoCAD.Runtime.Converter.DistanceToString(dblMeas, DistanceUnitFormat.Decimal, 16), True)
            End If
        End If

    End Sub
    '=====================================================
    Public Sub DrawingReport()
        '=====================================================
        'Purpose: Lists vital statistics for the current drawing.
        '=====================================================

        SetCommandHelp(ActEdt, "DrawingReport")

        ' Report appearance comes from the AppGenSet registry section: border on or off, font
        ' face, thumbnail scale, cell padding and font size. Each falls back to the default shown
        ' when nothing is stored.
        Dim bHtmBrd As Boolean = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", "AppGenSet", "HtmBrd", False)
        Dim sHtmFnt As String = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", "AppGenSet", "HtmFnt", "Arial")
        Dim dscImg As Single = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", "AppGenSet", "HtmImg", 1.0)
        Dim sHtmPad As String = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", "AppGenSet", "HtmPad", "2")
        Dim sHtmSiz As String = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", "AppGenSet", "HtmSiz", "2 (10 pt)")
        Dim sFntTag, sFntEnd As String

        ' Only the first character of the stored size is used as the HTML font size, so the
        ' default 2 (10 pt) gives size='2'. A stored empty string makes Substring throw.
        sFntTag = "<font face='" & sHtmFnt & "' size='" & sHtmSiz.Substring(0, 1) & "'>"
        sFntEnd = "</font>"

        Dim sHdrTg1, sHdrTg2, sBodTg1, sBodTg2 As String
        ' These are opening and closing halves that wrap each value: header cells are
        ' right-aligned, body cells are plain, and each is padded with non-breaking spaces.
        sHdrTg1 = "<th align='right'>" & sFntTag & "&nbsp;"
        sHdrTg2 = "&nbsp;" & sFntEnd & "</th>"
        sBodTg1 = "<th>" & sFntTag & "&nbsp;"
        sBodTg2 = "&nbsp;" & sFntEnd & "</th>"

        Dim sImgTg1, sImgTg2, sTblTg1, sTblTg2, sTblTg3 As String
        ' The image cell embeds the thumbnail directly as a base64 PNG data URI, so the HTML file
        ' needs no separate image file.
        sImgTg1 = "<td align='center' valign='top'>&nbsp;<img border='0' src='data:image/png;base64,"
        sImgTg2 = "'&nbsp;</td>"
        sTblTg1 = "<td align='center'>" & sFntTag & "&nbsp;"
        sTblTg2 = "<td>" & sFntTag & "&nbsp;"
        sTblTg3 = "&nbsp;" & sFntEnd & "</td>"

        Dim sbHtm As New Text.StringBuilder(100000)
        sbHtm.Append("<html><body>")
        sbHtm.Append("<div align='center'>")

        sbHtm.Append(sFntTag & "<b>Drawing Status Report</b>" & sFntEnd & "<br>")
        ' Text taken from the drawing, such as the file name, summary fields, custom properties,
        ' layout names and class names, is HTML-encoded first, so characters like < and & show
        ' literally.
        sbHtm.Append(sFntTag & "<b>" & System.Net.WebUtility.HtmlEncode(SupExtEditor.FullName(ActEdt)) & "</b>" & sFntEnd & "<br>")
        sbHtm.Append(sFntTag & Format(Now, "Long Date") & Format(Now, "Long Time") & sFntEnd & "<br>")
        sbHtm.Append("<p>")

        Using actTrn As Transaction = ActDbs.TransactionManager.StartTransaction()
            Dim imgDwg As System.Drawing.Bitmap
            Dim imgTmp As System.Drawing.Bitmap
            '--- Get task image
            imgDwg = ActDbs.ThumbnailBitmap()
            '--- resize image to correct aspect
            If dscImg.Equals(1.0) = False Then
                ' When the HtmImg factor is not exactly 1.0, the database thumbnail is redrawn at
                ' that scale with bilinear interpolation. A factor of 0.5 turns a 200 by 100 image
                ' into 100 by 50.
                imgTmp = New System.Drawing.Bitmap(CInt(imgDwg.Width * dscImg), CInt(imgDwg.Height * dscImg))
                Using grfDim As Drawing.Graphics = Drawing.Graphics.FromImage(imgTmp)
                    grfDim.InterpolationMode = InterpolationMode.HighQualityBilinear
                    grfDim.DrawImage(imgDwg, New Drawing.Rectangle(0, 0, imgTmp.Width, imgTmp.Height), _
                        0, 0, imgDwg.Width, imgDwg.Height, Drawing.GraphicsUnit.Pixel)
                End Using
                imgDwg = imgTmp.Clone
            End If
            ' Layouts come from SupExtDatabase.LayoutDictionary keyed by name. Each layout gets
            ' its own table further down.
            Dim dicLay As Dictionary(Of String, ObjectId) = SupExtDatabase.LayoutDictionary(ActDbs)
            Dim dbsSum As DatabaseSummaryInfoBuilder = New DatabaseSummaryInfoBuilder(ActDbs.SummaryInfo)
            Dim sCusVal As String = ""
            Dim dicEntry As DictionaryEntry
            ' Custom properties are joined with <br> between entries. IsValid on the text built so
            ' far decides whether a separator is needed, so the first entry gets none.
            For Each dicEntry In dbsSum.CustomPropertyTable
                sCusVal = sCusVal & IIf(DotNetSupp.GenStrings.IsValid(sCusVal), "<br>", "")
                sCusVal = sCusVal & System.Net.WebUtility.HtmlEncode(CStr(dicEntry.Key)) & ": " & _
                          System.Net.WebUtility.HtmlEncode(CStr(dicEntry.Value))
            Next

            ' CInt(True) is -1 in Visual Basic, so Math.Abs turns the border setting into 1 when
            ' it is on and 0 when it is off.
            sbHtm.Append("<table style='border-collapse: collapse' border='" & _
            Math.Abs(CInt(bHtmBrd)) & "' bordercolor='#000000' cellpadding='" & _
            sHtmPad & "'>")
            sbHtm.Append("<tr>")
            ' The thumbnail cell spans all nine property rows of the first table.
            sbHtm.Append(sImgTg1.Replace("<td ", "<td rowspan='9' ") & DotNetSupp.GenImage.ToBase64(imgDwg) & sImgTg2)
            sbHtm.Append(sHdrTg1 & "Title:" & sHdrTg2)
            sbHtm.Append(sTblTg2 & System.Net.WebUtility.HtmlEncode(dbsSum.Title) & sTblTg3)
            sbHtm.Append("</tr>")
            sbHtm.Append("<tr>")
            sbHtm.Append(sHdrTg1 & "Subject:" & sHdrTg2)
            sbHtm.Append(sTblTg2 & System.Net.WebUtility.HtmlEncode(dbsSum.Subject) & sTblTg3)
            sbHtm.Append("</tr>")
            sbHtm.Append("<tr>")
            sbHtm.Append(sHdrTg1 & "Author:" & sHdrTg2)
            sbHtm.Append(sTblTg2 & System.Net.WebUtility.HtmlEncode(dbsSum.Author) & sTblTg3)
            sbHtm.Append("</tr>")
            sbHtm.Append("<tr>")
            sbHtm.Append(sHdrTg1 & "Keywords:" & sHdrTg2)
            sbHtm.Append(sTblTg2 & System.Net.WebUtility.HtmlEncode(dbsSum.Keywords) & sTblTg3)
            sbHtm.Append("</tr>")
            sbHtm.Append("<tr>")
            sbHtm.Append(sHdrTg1 & "Comments:" & sHdrTg2)
            sbHtm.Append(sTblTg2 & System.Net.WebUtility.HtmlEncode(dbsSum.Comments) & sTblTg3)
            sbHtm.Append("</tr>")
            sbHtm.Append("<tr>")
            sbHtm.Append(sHdrTg1 & "LastSavedBy:" & sHdrTg2)
            sbHtm.Append(sTblTg2 & System.Net.WebUtility.HtmlEncode(dbsSum.LastSavedBy) & sTblTg3)
            sbHtm.Append("</tr>")
            sbHtm.Append("<tr>")
            sbHtm.Append(sHdrTg1 & "Revision:" & sHdrTg2)
            sbHtm.Append(sTblTg2 & System.Net.WebUtility.HtmlEncode(dbsSum.RevisionNumber) & sTblTg3)
            sbHtm.Append("</tr>")
            sbHtm.Append("<tr>")
            sbHtm.Append(sHdrTg1 & "HyperlinkBase:" & sHdrTg2)
            sbHtm.Append(sTblTg2 & System.Net.WebUtility.HtmlEncode(dbsSum.HyperlinkBase) & sTblTg3)
            sbHtm.Append("</tr>")
            sbHtm.Append("<tr>")
            sbHtm.Append(sHdrTg1 & "Custom:" & sHdrTg2)
            sbHtm.Append(sTblTg2 & sCusVal & sTblTg3)
            sbHtm.Append("</tr>")
            sbHtm.Append("</table>")

            sbHtm.Append("<br>")

            sbHtm.Append("<table style='border-collapse: collapse' border='" & _
            Math.Abs(CInt(bHtmBrd)) & "' bordercolor='#000000' cellpadding='" & _
            sHtmPad & "'>")
            sbHtm.Append("<tr>")
            sbHtm.Append(sBodTg1 & "Blocks" & sBodTg2)
            ' The second table gives the counts returned by the SupExtDatabase list helpers, one
            ' row per table kind.
            sbHtm.Append(sTblTg2 & SupExtDatabase.BlockList(ActDbs, False, False).Count & sTblTg3)
            sbHtm.Append("</tr>")
            sbHtm.Append("<tr>")
            sbHtm.Append(sBodTg1 & "Dim Styles" & sBodTg2)
            sbHtm.Append(sTblTg2 & SupExtDatabase.DimStyleList(False).Count & sTblTg3)
            sbHtm.Append("</tr>")
            sbHtm.Append("<tr>")
            sbHtm.Append(sBodTg1 & "Layers" & sBodTg2)
            sbHtm.Append(sTblTg2 & SupExtDatabase.LayerList(ActDbs, False).Count & sTblTg3)
            sbHtm.Append("</tr>")
            sbHtm.Append("<tr>")
            sbHtm.Append(sBodTg1 & "Linetypes" & sBodTg2)
            sbHtm.Append(sTblTg2 & SupExtDatabase.LtypeList(ActDbs, False).Count & sTblTg3)
            sbHtm.Append("</tr>")
            sbHtm.Append("<tr>")
            sbHtm.Append(sBodTg1 & "Text Styles" & sBodTg2)
            sbHtm.Append(sTblTg2 & SupExtDatabase.StyleList(ActDbs, False).Count & sTblTg3)
            sbHtm.Append("</tr>")
            sbHtm.Append("</table>")

            For Each kvpLay As KeyValuePair(Of String, ObjectId) In dicLay
                Dim objId As ObjectId = kvpLay.Value
                Dim Lay As Layout = objId.GetObject(OpenMode.ForRead)
                ' The layout's block table record holds its entities. ObjectId.ObjectClass names
                ' each entity's class without opening it, and the counts are kept sorted by class
                ' name.
                objId = Lay.BlockTableRecordId
                Dim BTR As BlockTableRecord = objId.GetObject(OpenMode.ForRead)
                Dim dicTyp As New SortedDictionary(Of String, Integer)
                For Each objId In BTR
                    Dim sTyp As String = objId.ObjectClass.Name
                    If dicTyp.ContainsKey(sTyp) = True Then
                        dicTyp(sTyp) += 1
                    Else
                        dicTyp.Add(sTyp, 1)
                    End If
                Next
                sbHtm.Append("<br>")
                sbHtm.Append("<table style='border-collapse: collapse' border='" & _
                Math.Abs(CInt(bHtmBrd)) & "' bordercolor='#000000' cellpadding='" & _
                sHtmPad & "'>")
                ' The layout name cell spans one row more than the number of classes found, so it
                ' sits beside every count row.
                sbHtm.Append("<td valign='top' rowspan='" & (dicTyp.Count + 1).ToString & "'><b>" & sFntTag & System.Net.WebUtility.HtmlEncode(kvpLay.Key) & "</b></td>")

                ' If reading or scaling the layout thumbnail raises an AutoCAD runtime exception,
                ' the image cell is left out and the layout's table is still written.
                Try
                    Dim imgLay As System.Drawing.Bitmap = Lay.Thumbnail
                    '--- resize image to correct aspect
                    If dscImg.Equals(1.0) = False Then
                        imgTmp = New System.Drawing.Bitmap(CInt(imgLay.Width * dscImg), CInt(imgLay.Height * dscImg))
                        Using grfDim As Drawing.Graphics = Drawing.Graphics.FromImage(imgTmp)
                            grfDim.InterpolationMode = InterpolationMode.HighQualityBilinear
                            grfDim.DrawImage(imgLay, New Drawing.Rectangle(0, 0, imgTmp.Width, imgTmp.Height), _
                                0, 0, imgLay.Width, imgLay.Height, Drawing.GraphicsUnit.Pixel)
                        End Using
                        imgLay = imgTmp.Clone
                    End If
                    sbHtm.Append(sImgTg1.Replace("<td ", "<td rowspan='" & (dicTyp.Count + 1).ToString & "' ") & DotNetSupp.GenImage.ToBase64(imgLay) & sImgTg2)
                Catch exc As Autodesk.AutoCAD.Runtime.Exception
                End Try

                For Each kvpTyp As KeyValuePair(Of String, Integer) In dicTyp
                    sbHtm.Append("<tr>")
                    sbHtm.Append(sHdrTg1 & System.Net.WebUtility.HtmlEncode(kvpTyp.Key) & sHdrTg2)
                    sbHtm.Append(sTblTg2 & kvpTyp.Value & sTblTg3)
                    sbHtm.Append("</tr>")
                Next
                sbHtm.Append("</table>")
            Next
            actTrn.Commit()
        End Using
        sbHtm.Append("</div>")
        sbHtm.Append("</body></html>")

        '----- Store data in file
        Dim sTmpNam As String = System.IO.Path.GetTempPath & "tempfile.htm"
        ' The report always goes to the same file name in the temp folder and overwrites the
        ' previous one, using the system default encoding. Process.Start then opens that .htm path
        ' with the application the system associates with it.
        Using objWrt As New System.IO.StreamWriter(sTmpNam, False, System.Text.Encoding.Default)
            objWrt.Write(sbHtm.ToString())
            objWrt.Close()
        End Using
        '----- Open the file in user's browser
        System.Diagnostics.Process.Start(sTmpNam)
    End Sub
    '=====================================================
    Public Sub PntStaOffset()
        '=====================================================
        'Purpose: Displays the south and west offset point from a point on a given
        '           Autocad object.
        '=====================================================

        SetCommandHelp(ActEdt, "")

        ' Prompts here go through AcdApp wrappers that return True on success. The picked object
        ' comes back as a Long id, which the GenOther and GenMath helpers use.
        Dim camObjId As Long = 0
        Dim ptUcsInt As New GenTypeDef.PointXYZ()

        Dim strPmt As String = "Select Linear Object: "
        Dim strMsg As String = GenOther.ObjPointsStr

        Dim dblMain As Double,
            dblOffs As Double,
            dblCamAzm As Double
        Dim dblDist As List(Of Double)
        Dim ptDistAll As List(Of GenTypeDef.PointXYZ)
        Dim ptDispPnt As GenTypeDef.PointXYZ

        Dim SelTyp As String = ""

        If AcdApp.PmtGetObject(strPmt, camObjId, ptUcsInt, strMsg, SelTyp) = True Then
            If AcdApp.PmtGetReal("Distance: ", 0, dblMain) = True Then
                If AcdApp.PmtGetReal("Offset: ", 0, dblOffs) = True Then
                    ' Two stations are taken along the object, one 0.001 before the requested
                    ' distance and one at it. The direction at that distance is estimated from the
                    ' short chord between them.
                    dblDist = New List(Of Double)
                    dblDist.Add(dblMain - 0.001)
                    dblDist.Add(dblMain)
                    ptDistAll = GenOther.ObjPointsAtDistX(camObjId, dblDist)
                    ' The offset point is placed the offset distance away from the station point,
                    ' along the chord's azimuth plus 270.
                    dblCamAzm = GenMath.AzimuthX(ptDistAll(1), ptDistAll(0))
                    ptDispPnt = GenMath.PntPolarX(ptDistAll(1), dblCamAzm + 270.0, dblOffs)
                    ' The result is sent to the command line as typed x,y,z text ending in a
                    ' carriage return, so an active point prompt receives it as input. ToString
                    ' uses the current culture's number format.
                    Dim strPntRes As String = ptDispPnt.X.ToString & _
                                              "," & ptDispPnt.Y.ToString & _
                                              "," & ptDispPnt.Z.ToString & vbCr
                    SendCommand(ActEdt, strPntRes, False, True, True)
                End If
            End If
        End If
    End Sub
    '=====================================================
    Public Sub ProfileProps()
        '=====================================================
        'Purpose: Lists important profile settings along with their current values.
        '=====================================================

        SetCommandHelp(ActEdt, "")

        ' Category and field names are property names that are read by name from the application's
        ' Preferences object. Each category maps to the list of its fields to report.
        Dim dicCat As New Dictionary(Of String, List(Of String))

        dicCat.Add("Application", New List(Of String) From {"Caption", "FullName", "Name", "Path", "Version"})
        dicCat.Add("Display", New List(Of String) From {"AutoTrackingVecColor", "CursorSize", "DisplayLayoutTabs", "DisplayScrollBars", "DisplayScreenMenu", "DockedVisibleLines", "GraphicsWinLayoutBackgrndColor", "GraphicsWinModelBackgrndColor", "ImageFrameHighlight", "LayoutCreateViewport", "LayoutDisplayMargins", "LayoutDisplayPaper", "LayoutDisplayPaperShadow", "LayoutShowPlotSetup", "HistoryLines", "MaxAutoCADWindow", "ModelCrosshairColor", "ShowRasterImage", "TextFont", "TextFontSize", "TextFontStyle", "TextWinBackgrndColor", "TextWinTextColor", "TrueColorImages", "XRefFadeIntensity"})
        dicCat.Add("Drafting", New List(Of String) From {"AlignmentPointAcquisition", "AutoSnapMarker", "AutoSnapMagnet", "AutoSnapTooltip", "AutoSnapAperture", "AutoSnapMarkerColor", "AutoSnapMarkerSize", "AutoTrackToolTip", "FullScreenTrackingVector", "PolarTrackingVector"})
        ' PrintFile appears twice in this list, so it can give two identical rows.
        dicCat.Add("Files", New List(Of String) From {"AltFontFile", "AltTabletMenuFile", "AutoSavePath", "ColorBookPath", "ConfigFile", "CustomDictionary", "DefaultInternetURL", "DriversPath", "FontFileMap", "HelpFilePath", "LogFilePath", "MainDictionary", "MenuFile", "ObjectARXPath", "PageSetupOverridesTemplateFile", "PlotLogFilePath", "PostScriptPrologFile", "PrintFile", "PrintSpoolExecutable", "PrintSpoolerPath", "PrinterConfigPath", "PrinterDescPath", "PrinterStyleSheetPath", "PrintFile", "QNewTemplateFile", "SupportPath", "TempFilePath", "TempXrefPath", "TemplateDwgPath", "TextEditor", "TextureMapPath", "ToolPalettePath", "WorkspacePath"})
        dicCat.Add("OpenSave", New List(Of String) From {"AutoAudit", "AutoSaveInterval", "CreateBackup", "DemandLoadARXApp", "FullCRCValidation", "IncrementalSavePercent", "LogFileOn", "MRUNumber", "ProxyImage", "SaveAsType", "SavePreviewThumbnail", "ShowProxyDialogBox", "TempFileExtension", "XRefDemandLoad"})
        dicCat.Add("Output", New List(Of String) From {"AutomaticPlotLog", "ContinuousPlotLog", "DefaultOutputDevice", "DefaultPlotToFilePath", "DefaultPlotStyleForLayer", "DefaultPlotStyleForObjects", "OLEQuality", "PlotLegacy", "PlotPolicy", "PrinterPaperSizeAlert", "PrinterSpoolAlert", "UseLastPlotSettings"})
        dicCat.Add("Selection", New List(Of String) From {"DisplayGrips", "DisplayGripsWithinBlocks", "GripColorSelected", "GripColorUnselected", "GripSize", "PickAdd", "PickAuto", "PickBoxSize", "PickDrag", "PickFirst", "PickGroup"})
        dicCat.Add("System", New List(Of String) From {"BeepOnError", "DisplayOLEScale", "EnableStartupDialog", "LoadAcadLspInAllDocuments", "ShowWarningMessages", "StoreSQLIndex", "TablesReadOnly"})
        dicCat.Add("User", New List(Of String) From {"ADCInsertUnitsDefaultSource", "ADCInsertUnitsDefaultTarget", "HyperlinkDisplayCursor", "HyperlinkDisplayTooltip", "KeyboardAccelerator", "KeyboardPriority", "SCMCommandMode", "SCMDefaultMode", "SCMEditMode", "SCMTimeMode", "SCMTimeValue", "ShortCutMenuDisplay"})

        Using dtaGrd As New System.Windows.Forms.DataGridView()
            With dtaGrd
                .AllowUserToAddRows = False
                .RowHeadersVisible = False
                .Columns.Add("COL001", "Category")
                .Columns.Add("COL003", "Field")
                .Columns.Add("COL004", "Value")
            End With

            For Each kvpCat As KeyValuePair(Of String, List(Of String)) In dicCat
                Dim comPre As Object
                ' CallByName reads each category property late-bound. It returns that category's
                ' preferences object, which is then read the same way for each field.
                comPre = CallByName(Autodesk.AutoCAD.ApplicationServices.Application.Preferences, kvpCat.Key, CallType.Get)
                For Each sFld As String In kvpCat.Value
                    Dim sVal As String
                    ' When a field cannot be read or converted to a string, the exception is
                    ' swallowed. That field is simply missing from the grid, and the report still
                    ' runs.
                    Try
                        sVal = CallByName(comPre, sFld, CallType.Get)
                        dtaGrd.Rows.Add(kvpCat.Key, sFld, sVal)
                    Catch
                    End Try
                Next
            Next

            PromptOutput(dtaGrd)

        End Using  'Ending Using Block

    End Sub
    '=====================================================
    Public Sub QuarterSnap()
        '=====================================================
        'Purpose: Snaps to the point on a selected segment that is halfway
        '           between the segment's midpoint and its nearest endpoint.
        '=====================================================

        Dim filList As New List(Of TypedValue)
        filList.Add(New TypedValue(DxfCode.Start, "*"))
        ' Any entity can be picked. Only the picked point matters, because every later point comes
        ' from an object snap.
        Dim InsPt As New PromptEntityOptions(vbLf & "DS> Select Segment")
        Dim InsRes As PromptEntityResult = ActEdt.GetEntity(InsPt)
        If InsRes.Status = PromptStatus.OK Then
            '--- First check for a circular arc
            Dim ptFin As Point3d = Point3d.Origin
            ' ptMid receives the nearest snap to the pick. From that on-object point, ptEnd
            ' receives the midpoint snap and ptStP the endpoint snap. ptCen takes a center snap,
            ' which is used to recognize arcs.
            Dim ptMid As Point3d = SupExtEditor.GetOsnap(ActEdt, InsRes.PickedPoint, "_nea", True)
            Dim ptEnd As Point3d = SupExtEditor.GetOsnap(ActEdt, ptMid, "_mid", True)
            Dim ptStP As Point3d = SupExtEditor.GetOsnap(ActEdt, ptMid, "_end", True)
            Dim ptCen As Point3d = SupExtEditor.GetOsnap(ActEdt, ptMid, "_cen", True)
            ' With a valid center, the halfway point on the chord between the midpoint and the
            ' endpoint is pushed out from the center to the radius, measured as center to
            ' midpoint, so it lands on the arc between them. A straight segment uses the plain
            ' halfway point.
            If SupExtPoint3d.IsValid(ptCen) = True Then
                Dim ptNew As Point3d = SupExtPoint3d.HalfWayTo(ptEnd, ptStP)
                ptFin = SupExtMath.PntPolar(ptCen, SupExtMath.Azimuth(ptCen, ptNew), SupExtMath.Distance(ptCen, ptEnd, False), Double.MinValue)
            Else
                ptFin = SupExtPoint3d.HalfWayTo(ptStP, ptEnd)
            End If
            '-- Set response
            If SupExtPoint3d.IsValid(ptFin) = True Then
                ' The point is typed back as x,y,z followed by a carriage return, so an active
                ' point prompt receives it as input.
                Dim sCom As String = ptFin.X.ToString & _
                                            "," & ptFin.Y.ToString & _
                                            "," & ptFin.Z.ToString & vbCr
                SendCommand(ActEdt, sCom, False, True, True)
            End If
        End If
    End Sub
    '=====================================================
    Public Sub RectangleList()
        '=====================================================
        'Purpose: Produces a report of location, size, and other properties
        '           of selected rectangles within the current drawing and optionally
        '           labels the same.
        '=====================================================

        SetCommandHelp(ActEdt, "")

        Dim filList As New List(Of TypedValue)
        EchoString(ActEdt, "DS> Select rectangles to evaluate ...", True)
        ' Only lightweight polylines can be selected, and the labeling question is asked before
        ' anything is measured.
        filList.Add(New TypedValue(DxfCode.Start, "LWPOLYLINE"))
        Dim rectFilter As New SelectionFilter(filList.ToArray())
        Dim rectSelection As PromptSelectionResult = ActEdt.GetSelection(rectFilter)
        If rectSelection.Status = PromptStatus.OK Then
            Dim optLable As New PromptKeywordOptions(vbLf & "DS> Label Reported Items:")
            optLable.Keywords.Add("Yes")
            optLable.Keywords.Add("No")
            optLable.Keywords.Default = "No"
            Dim resLabel As PromptResult = ActEdt.GetKeywords(optLable)
            If resLabel.Status = PromptStatus.OK Or resLabel.Status = PromptStatus.Keyword Then
                Dim it As Integer = 1
                Using dtaGrd As New DataGridView
                    With dtaGrd
                        .AllowUserToAddRows = False
                        .RowHeadersVisible = False
                        ' The ID column exists only when labeling, which is why the two Rows.Add
                        ' calls below pass eight values and seven values.
                        If resLabel.StringResult = "Yes" Then
                            .Columns.Add("COL000", "ID")
                        End If
                        .Columns.Add("COL001", "Centroid")
                        .Columns.Add("COL002", "Area")
                        .Columns.Add("COL003", "Perimeter")
                        .Columns.Add("COL004", "Rotation")
                        .Columns.Add("COL005", "Width")
                        .Columns.Add("COL006", "Height")
                        .Columns.Add("COL007", "Closed")
                    End With

                    Dim rectList As New List(Of ObjectId)(rectSelection.Value.GetObjectIds())
                    Using LT As Transaction = ActDbs.TransactionManager.StartTransaction()
                        For Each objId As ObjectId In rectList
                            Dim plin As Polyline = objId.GetObject(OpenMode.ForRead)
                            ' The same vertex list drives both the centroid and the rectangle
                            ' tests.
                            Dim ptLst As List(Of Point3d) = SupExtTransform.GetPoints(plin.ObjectId)
                            Dim ptCen As Point3d = SupExtPoint3d.Centroid(ptLst, SupExtPoint3d.CentroidMethod.Standard)
                            '--- if has 4 vertices
                            If ptLst.Count = 4 Then
                                '--- if rectanglular shape
                                Dim d1 As Double = SupExtMath.Distance(ptLst(0), ptLst(1), False)
                                ' Opposite sides are first compared by length with a tolerance of
                                ' 0.00000001, then as 2D vectors: p0 to p1 must equal p3 to p2,
                                ' and p1 to p2 must equal p0 to p3. A shape that fails either test
                                ' is skipped without a message.
                                Dim d2 As Double = SupExtMath.Distance(ptLst(1), ptLst(2), False)
                                Dim d3 As Double = SupExtMath.Distance(ptLst(2), ptLst(3), False)
                                Dim d4 As Double = SupExtMath.Distance(ptLst(3), ptLst(0), False)
                                If DotNetSupp.GenDouble.FuzzEqual(d1, d3, 0.00000001) And _
                                        DotNetSupp.GenDouble.FuzzEqual(d2, d4, 0.00000001) Then
                                    '--- determine side vectors
                                    Dim vTS As Vector2d = SupExtPoint3d.To2D(ptLst(0)).GetVectorTo(SupExtPoint3d.To2D(ptLst(1)))
                                    Dim vOE As Vector2d = SupExtPoint3d.To2D(ptLst(1)).GetVectorTo(SupExtPoint3d.To2D(ptLst(2)))
                                    Dim vBS As Vector2d = SupExtPoint3d.To2D(ptLst(3)).GetVectorTo(SupExtPoint3d.To2D(ptLst(2)))
                                    Dim vWS As Vector2d = SupExtPoint3d.To2D(ptLst(0)).GetVectorTo(SupExtPoint3d.To2D(ptLst(3)))
                                    If vTS.Equals(vBS) And vOE.Equals(vWS) Then
                                        '--- Get variables
                                        Dim sID As String = it.ToString
                                        Dim sCen As String = SupExtPoint3d.ToStringXYZ(ptCen, "0.00")
                                        Dim sAre As String = plin.Area.ToString("0.000")
                                        Dim sPer As String = plin.Length.ToString("0.000")
                                        ' Rotation is the angle of the first side, p0 to p1, in
                                        ' degrees; that side's length is reported as Height and
                                        ' the second side's as Width. Vertices (0,0), (0,5),
                                        ' (8,5), (8,0) give rotation 90.0000, height 5.00 and
                                        ' width 8.00.
                                        Dim sRot As String = DotNetSupp.GenDouble.ToDegrees(vTS.Angle).ToString("0.0000")
                                        Dim sWid As String = vOE.Length.ToString("0.00")
                                        Dim sHgt As String = vTS.Length.ToString("0.00")
                                        Dim sClo As String = CStr(IIf(plin.Closed = True, "Y", "N"))

                                        If resLabel.StringResult = "Yes" Then
                                            dtaGrd.Rows.Add(sID, sCen, sAre, sPer, sRot, sWid, sHgt, sClo)
                                            ' Each label is MText placed at the centroid, turned
                                            ' to the first side's angle and centered there. It
                                            ' carries the same number as the grid ID.
                                            SupExtBlockRec.AddMtext(ActSpc(), ptCen, vTS.Angle, AttachmentPoint.MiddleCenter, it.ToString)
                                        Else
                                            dtaGrd.Rows.Add(sCen, sAre, sPer, sRot, sWid, sHgt, sClo)
                                        End If
                                        ' it advances only for reported rectangles, so the IDs in
                                        ' the grid and on the drawing run without gaps.
                                        it += 1
                                    End If  'Both Sets of 2 Sides Equal
                                End If  'Side 1 Equals Side 3 And Side 2 Equals Side 4
                            Else
                                ' A polyline with any other vertex count is reported by its
                                ' centroid and skipped. A closed rectangle that repeats its first
                                ' vertex at the end has five points and ends up here.
                                EchoString(ActEdt, "DS> Polyline at (" & SupExtPoint3d.ToStringXYZ(SupExtPoint3d.Centroid(ptLst, SupExtPoint3d.CentroidMethod.Standard), "") & ") has more or less than 4 points !!!", True)
                            End If
                        Next
                        LT.Commit()
                    End Using
                    PromptOutput(dtaGrd)
                End Using  'Ending Using Block
            End If  'Test resLabel
        End If  'Test rectSelection
    End Sub
    '=====================================================
    Private Sub DistHoverCallBack(sender As Object, e As Autodesk.AutoCAD.EditorInput.PointMonitorEventArgs)
        '=====================================================
        'Purpose: Displays distance along a selected line object
        'Arguments:
        '   sender: not used
        '   e: Point monitor arguments from Autocad (PointMonitor) event 
        '=====================================================

        Dim res As Autodesk.AutoCAD.DatabaseServices.FullSubentityPath() = e.Context.GetPickedEntities()
        ' GetPickedEntities lists what lies under the cursor. When nothing is there, no tooltip
        ' text is added.
        If res.Length > 0 Then
            Dim fsp As Autodesk.AutoCAD.DatabaseServices.FullSubentityPath = res(0)
            ' Only the first picked path is used, and from that path only its first ObjectId.
            Dim objId As Autodesk.AutoCAD.DatabaseServices.ObjectId = fsp.GetObjectIds()(0)
            Using trn As Autodesk.AutoCAD.DatabaseServices.Transaction = ActEdt.Document.TransactionManager.StartTransaction()
                ' The object is opened with openErased False and forceOpenOnLockedLayer True, so
                ' curves on locked layers still get a tooltip.
                Dim ent As Autodesk.AutoCAD.DatabaseServices.Entity = trn.GetObject(objId, Autodesk.AutoCAD.DatabaseServices.OpenMode.ForRead, False, True)
                ' TryCast leaves crv as Nothing for entities that are not curves, and those get no
                ' tooltip.
                Dim crv As Autodesk.AutoCAD.DatabaseServices.Curve = TryCast(ent, Autodesk.AutoCAD.DatabaseServices.Curve)
                If crv IsNot Nothing Then
                    Dim Pnt As Autodesk.AutoCAD.Geometry.Point3d = e.Context.RawPoint
                    ' The raw cursor point is pulled onto the curve. Its parameter gives both the
                    ' distance from the curve start and the Segment value; on a lightweight
                    ' polyline, the whole part of that parameter is the segment index, so 2.35
                    ' lies on segment 2.
                    Dim closestPoint As Autodesk.AutoCAD.Geometry.Point3d = crv.GetClosestPointTo(Pnt, False)
                    Dim Param As Double = crv.GetParameterAtPoint(closestPoint)
                    Dim distanceAtParameter As Double = crv.GetDistanceAtParameter(Param)
                    Dim pointAtParameter As Autodesk.AutoCAD.Geometry.Point3d = crv.GetPointAtParameter(Param)
                    ' Elevation is the Z value of the nearest snap to the point on the curve.
                    Dim localPickPoint As Autodesk.AutoCAD.Geometry.Point3d = ActEdt.Snap("_NEA", pointAtParameter)
                    Dim ToolStr As String = ""
                    ToolStr = ToolStr & "Object: " & ent.GetType().Name & vbCrLf
                    ToolStr = ToolStr & "Distance: " & distanceAtParameter.ToString("0.00") & vbCrLf
                    ToolStr = ToolStr & "Elevation: " & localPickPoint.Z.ToString("0.00") & vbCrLf
                    ToolStr = ToolStr & "Segment: " & Param.ToString("0.00") & vbCrLf
                    ' The text is added to the point monitor's tooltip, one line each for type
                    ' name, distance, elevation and parameter, all with two decimals.
                    e.AppendToolTipText(ToolStr)
                End If
                trn.Commit()
            End Using
        End If
    End Sub
End Module
