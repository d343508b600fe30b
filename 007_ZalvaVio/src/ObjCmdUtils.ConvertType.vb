' Implements an interactive command that turns selected drawing entities of one type into entities
' of another type in the current space. The user first picks a source type (arc, circle, ellipse,
' 3D face, line, lightweight polyline or spline) and then, for most sources, a target type. Each
' answer is saved to the registry under section "ObjCnvTyp" and reloaded as the next default. The
' batch branches filter the selection by DXF type name and open one transaction. For each entity
' they build the replacement from its geometry, copy display properties, often swap object
' identities so references follow the new entity, erase the source, and finally commit. A progress
' counter is initialised with the selection count, bumped once per entity and stopped before the
' commit. Only the arc-to-3D-polyline path works on a single picked entity and asks for an
' elevation at each end.
Imports Bricscad.ApplicationServices
Imports Bricscad.EditorInput
Imports Bricscad.Runtime

Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports Teigha.Runtime

Imports DotNetSupp
Imports DotNetSupp.GenRegistry

Partial Public Module ObjCmdUtils

    ''' <summary>
    ''' The whole command runs from this one method. A top-level Select Case on the source keyword
    ''' dispatches to a self-contained branch. A cancelled prompt returns before any transaction is
    ''' opened, except in the arc-to-3D-polyline path, where the later prompts run inside the
    ''' transaction.
    ''' </summary>
    Public Sub ConvertType()
        SetCommandHelp(ActEdt, "")
        ' Registry section shared by every remembered answer; each source type keeps its own key
        ' (ArcOpt, CirOpt, FacOpt, LinOpt, PlnOpt, SplOpt, SplInt), so the defaults for different
        ' sources never overwrite each other.
        Dim section As String = "ObjCnvTyp"
        Dim pKwOpts As New PromptKeywordOptions(vbCrLf & "DS> Source Object Type:")
        With pKwOpts
            .Keywords.Add("Arc")
            .Keywords.Add("Circle")
            .Keywords.Add("Ellipse")
            .Keywords.Add("Face")
            .Keywords.Add("Line")
            .Keywords.Add("Polyline")
            .Keywords.Add("Spline")
            ' The default is the last saved source choice, falling back to Arc when nothing has
            ' been stored yet.
            .Keywords.Default = RegGetValue("ZalvaVio", section, "PriOpt", "Arc")
        End With
        Dim pKwRes As PromptResult = ActEdt.GetKeywords(pKwOpts)
        If pKwRes.Status <> PromptStatus.OK Then Return
        ' Saved only after a successful answer, so cancelling leaves the previous default
        ' untouched.
        RegPutValue("ZalvaVio", section, "PriOpt", pKwRes.StringResult)
        Select Case pKwRes.StringResult
            Case "Arc"
                Dim pKwOpts1 As New PromptKeywordOptions(vbCrLf & "DS> Convert " & pKwRes.StringResult & " To:")
                With pKwOpts1
                    .Keywords.Add("2dpoly")
                    .Keywords.Add("3dpoly")
                    .Keywords.Add("Circle")
                    ' Falls back to Circle as the arc target until a choice has been saved.
                    .Keywords.Default = RegGetValue("ZalvaVio", section, "ArcOpt", "Circle")
                End With
                Dim pKwRes1 As PromptResult = ActEdt.GetKeywords(pKwOpts1)
                If pKwRes1.Status <> PromptStatus.OK Then Return
                RegPutValue("ZalvaVio", section, "ArcOpt", pKwRes1.StringResult)
                Select Case pKwRes1.StringResult
                    Case "3dpoly"
                        Dim pEntOpts As New PromptEntityOptions(vbCrLf & "DS> Select Arc Object:")
                        pEntOpts.SetRejectMessage(vbCrLf & "Select only supported objects !!!")
                        ' Only arcs can be picked; the True argument requires an exact Arc class
                        ' match rather than accepting derived classes.
                        pEntOpts.AddAllowedClass(GetType(Arc), True)
                        Dim pEntRes As PromptEntityResult = ActEdt.GetEntity(pEntOpts)
                        If pEntRes.Status <> PromptStatus.OK Then Return
                        ' Clears leftover temporary markers before new ones are drawn at the arc
                        ' ends.
                        DrawClear(ActEdt)
                        ' The middle ordinate is handed unchanged to the Points extension on
                        ' CircularArc3d below, where it controls how many intermediate vertices
                        ' are produced; 0.05 is offered as the default.
                        Dim pDosOpts As New PromptDoubleOptions(vbCrLf & "DS> Middle Ordinate:")
                        pDosOpts.DefaultValue = 0.05
                        Dim pDosRes As PromptDoubleResult = ActEdt.GetDouble(pDosOpts)
                        If pDosRes.Status <> PromptStatus.OK Then Return
                        Using tr As Transaction = ActDbs.TransactionManager.StartTransaction
                            Dim btr As BlockTableRecord = tr.GetObject(ActDbs.CurrentSpaceId, OpenMode.ForWrite)
                            ' Opened through ObjectId.GetObject, which works inside the
                            ' transaction started just above.
                            Dim arc As Arc = CType(pEntRes.ObjectId.GetObject(OpenMode.ForWrite), Arc)
                            ' Marks the start point with a square, so the user can tell which end
                            ' the begin elevation applies to; the end point gets a triangle before
                            ' the second elevation prompt.
                            DrawSquare(ActEdt, arc.StartPoint, 10)
                            Dim pDosOps0 As New PromptDoubleOptions(vbCrLf & "DS> Begin Elevation:")
                            Dim pDosRes0 As PromptDoubleResult = ActEdt.GetDouble(pDosOps0)
                            ' If this or either later prompt is cancelled, the conversion is
                            ' skipped, but the transaction still commits with no changes and the
                            ' markers are cleared.
                            If pDosRes0.Status = PromptStatus.OK Then
                                DrawTriangle(ActEdt, arc.EndPoint, 10)
                                Dim pDosOps1 As New PromptDoubleOptions(vbCrLf & "DS> Ending Elevation:")
                                Dim pDosRes1 As PromptDoubleResult = ActEdt.GetDouble(pDosOps1)
                                If pDosRes1.Status = PromptStatus.OK Then
                                    Dim pKwOpts2 As New PromptKeywordOptions(vbCrLf & "DS> Reverse Direction:")
                                    With pKwOpts2
                                        .Keywords.Add("Yes")
                                        .Keywords.Add("No")
                                        .Keywords.Default = "No"
                                    End With
                                    Dim pKwRes2 As PromptResult = ActEdt.GetKeywords(pKwOpts2)
                                    If pKwRes2.Status = PromptStatus.OK Then
                                        ' The start and end take the typed elevations and the
                                        ' midpoint takes their average, so the arc through the
                                        ' three points rises evenly; for example, begin 100 and
                                        ' end 110 give a midpoint Z of 105.
                                        Dim vtx1 As Point3d = arc.StartPoint
                                        vtx1.SetElevAbsolute(pDosRes0.Value)
                                        Dim vtx2 As Point3d = arc.EndPoint
                                        vtx2.SetElevAbsolute(pDosRes1.Value)
                                        Dim mid As Point3d = arc.MidPoint
                                        mid.SetElevAbsolute(GenDouble.MultiplyBy(GenDouble.Add(vtx1.Z, vtx2.Z), 0.5))
                                        ' Intermediate points along the tilted arc; the exact end
                                        ' vertices are placed around them, so the polyline starts
                                        ' and ends on the arc ends at their new elevations.
                                        Dim ptx As List(Of Point3d) = New CircularArc3d(vtx1, mid, vtx2).Points(pDosRes.Value)
                                        Dim krd As New List(Of Point3d)
                                        krd.Add(vtx1)
                                        krd.AddRange(ptx.ToArray)
                                        krd.Add(vtx2)
                                        ' Reversing the list makes the polyline run from the end
                                        ' elevation back to the begin elevation without changing
                                        ' its shape.
                                        If pKwRes2.StringResult = "Yes" Then krd.Reverse()
                                        Dim dkr As Polyline3d = btr.Add3dPolyline(krd)
                                        dkr.SetPropertiesFrom(arc)
                                        ' SwapIdWith gives the new polyline the arc's object id,
                                        ' swapping xdata and extension dictionary too, so anything
                                        ' referring to the arc now refers to the polyline. The arc
                                        ' then carries the polyline's former id and is erased.
                                        arc.SwapIdWith(dkr.ObjectId, True, True)
                                        arc.Erase()
                                    End If
                                End If
                            End If
                            tr.Commit()
                            DrawClear(ActEdt)
                        End Using
                    ' The remaining arc targets (2dpoly and Circle) work on a filtered
                    ' multi-selection instead of a single pick.
                    Case Else
                        Dim sfb As New List(Of TypedValue)
                        sfb.Add(New TypedValue(DxfCode.Start, "ARC"))
                        Dim sft As New SelectionFilter(sfb.ToArray)
                        Dim pselRes As PromptSelectionResult = ActEdt.GetSelection(sft)
                        If pselRes.Status <> PromptStatus.OK Then Return
                        Using tr As Transaction = ActDbs.TransactionManager.StartTransaction()
                            Dim btr As BlockTableRecord = tr.GetObject(ActDbs.CurrentSpaceId, OpenMode.ForWrite)
                            Dim ids As New List(Of ObjectId)(pselRes.Value.GetObjectIds())
                            ProgressInit(ActEdt, "Processing: ", ids.Count)
                            For Each id As ObjectId In ids
                                Dim arc As Arc = CType(tr.GetObject(id, OpenMode.ForWrite), Arc)
                                ' The target keyword is re-tested per arc; the same choice applies
                                ' to every selected arc.
                                Select Case pKwRes1.StringResult
                                    Case "2dpoly"
                                        ' Included angle swept counterclockwise from start to end.
                                        ' When the arc crosses angle zero, the end angle is the
                                        ' smaller one; for example, start 5.5 and end 0.5 rad give
                                        ' 2π − 5.5 + 0.5 ≈ 1.28 rad.
                                        Dim ang As Double = 0
                                        If arc.EndAngle > arc.StartAngle Then
                                            ang = arc.EndAngle - arc.StartAngle
                                        Else
                                            ang = (Math.PI * 2) - arc.StartAngle + arc.EndAngle
                                        End If
                                        ' A polyline segment's bulge is the tangent of a quarter
                                        ' of its included angle: a quarter circle (π/2) gives
                                        ' tan(π/8) ≈ 0.414, and a half circle gives 1.
                                        Dim blc As Double = Math.Tan(ang * 0.25)
                                        ' Two vertices: the first carries the bulge so the single
                                        ' segment reproduces the arc, and the second ends the open
                                        ' polyline with bulge 0.
                                        Using lwp As Polyline = New Polyline(2)
                                            lwp.SetDatabaseDefaults()
                                            lwp.AddVertexAt(0, arc.StartPoint.To2D, blc, 0, 0)
                                            lwp.AddVertexAt(1, arc.EndPoint.To2D, 0, 0, 0)
                                            ' A lightweight polyline lies in one plane, so only
                                            ' the start point's Z survives, as its elevation.
                                            lwp.Elevation = arc.StartPoint.Z
                                            ' Layer and colour are copied one by one here instead
                                            ' of through SetPropertiesFrom.
                                            lwp.Layer = arc.Layer
                                            lwp.Color = arc.Color
                                            btr.AppendEntity(lwp)
                                            tr.AddNewlyCreatedDBObject(lwp, True)
                                        End Using
                                    Case "Circle"
                                        ' The circle reuses the arc's centre, normal and radius,
                                        ' so an arc becomes the full circle it lies on; linetype
                                        ' and thickness are carried across as well.
                                        Using obj As Circle = New Circle(arc.Center, arc.Normal, arc.Radius)
                                            obj.SetDatabaseDefaults()
                                            obj.LayerId = arc.LayerId
                                            obj.Color = arc.Color
                                            obj.LinetypeId = arc.LinetypeId
                                            obj.Thickness = arc.Thickness
                                            btr.AppendEntity(obj)
                                            tr.AddNewlyCreatedDBObject(obj, True)
                                        End Using
                                End Select
                                ' The source arc is erased for both targets without an id swap, so
                                ' the new entity keeps its own fresh id.
                                arc.Erase()
                                ProgressBump(ActEdt)
                            Next
                            ' The progress display is stopped before the commit, after every
                            ' selected arc has been processed.
                            ProgressStop(ActEdt)
                            tr.Commit()
                        End Using
                        Exit Sub
                End Select
            Case "Circle"
                Dim pKwOpts1 As New PromptKeywordOptions(vbCrLf & "DS> Convert " & pKwRes.StringResult & " To:")
                With pKwOpts1
                    .Keywords.Add("Ellipse")
                    .Keywords.Add("Polyline")
                    ' Polyline is the default circle target until a choice has been saved.
                    .Keywords.Default = RegGetValue("ZalvaVio", section, "CirOpt", "Polyline")
                End With
                Dim pKwRes1 As PromptResult = ActEdt.GetKeywords(pKwOpts1)
                If pKwRes1.Status <> PromptStatus.OK Then Exit Sub
                RegPutValue("ZalvaVio", section, "CirOpt", pKwRes1.StringResult)
                Dim sfb As New List(Of TypedValue)
                ' The DXF start-code filter restricts the selection to circles; every batch branch
                ' uses this pattern with its own type name.
                sfb.Add(New TypedValue(DxfCode.Start, "CIRCLE"))
                Dim sft As New SelectionFilter(sfb.ToArray)
                Dim pselRes As PromptSelectionResult = ActEdt.GetSelection(sft)
                If pselRes.Status <> PromptStatus.OK Then Return
                Using tr As Transaction = ActDbs.TransactionManager.StartTransaction()
                    Dim btr As BlockTableRecord = tr.GetObject(ActDbs.CurrentSpaceId, OpenMode.ForWrite)
                    Dim ids() As ObjectId = pselRes.Value.GetObjectIds
                    ProgressInit(ActEdt, "Processing: ", ids.Length)
                    For Each id As ObjectId In ids
                        Dim crc As Circle = CType(tr.GetObject(id, OpenMode.ForWrite), Circle)
                        Select Case pKwRes1.StringResult
                            Case "Ellipse"
                                ' The major axis has the circle's radius as its length and points
                                ' along X; with radius ratio 1 and parameters from 0 to 2π, the
                                ' ellipse coincides with the full circle.
                                Dim aun As New Vector3d(crc.Radius, 0, 0)
                                Using obj As Ellipse = New Ellipse(crc.Center, crc.Normal, aun, 1, 0, 2 * Math.PI)
                                    obj.SetDatabaseDefaults()
                                    obj.LayerId = crc.LayerId
                                    obj.Color = crc.Color
                                    obj.LinetypeId = crc.LinetypeId
                                    btr.AppendEntity(obj)
                                    tr.AddNewlyCreatedDBObject(obj, True)
                                End Using
                            Case "Polyline"
                                ' tan(π/4) = 1, the bulge of a half circle.
                                Dim blc As Double = Math.Tan(Math.PI / 4)
                                Using lwp As Polyline = New Polyline(2)
                                    lwp.SetDatabaseDefaults()
                                    ' Both vertices are inserted at index 0, so the top point
                                    ' (centre Y + radius) ends up first and the bottom point
                                    ' second. With the polyline closed, the two bulge-1 segments
                                    ' form the two half circles of the circle.
                                    lwp.AddVertexAt(0, New Point2d(crc.Center.X, crc.Center.Y - crc.Radius), blc, 0, 0)
                                    lwp.AddVertexAt(0, New Point2d(crc.Center.X, crc.Center.Y + crc.Radius), blc, 0, 0)
                                    lwp.Closed = True
                                    ' The polyline's elevation comes from the centre's Z, since
                                    ' its vertices are 2D.
                                    lwp.Elevation = crc.Center.Z
                                    lwp.Layer = crc.Layer
                                    lwp.Color = crc.Color
                                    btr.AppendEntity(lwp)
                                    tr.AddNewlyCreatedDBObject(lwp, True)
                                End Using
                        End Select
                        crc.Erase()
                        ProgressBump(ActEdt)
                    Next
                    ProgressStop(ActEdt)
                    tr.Commit()
                End Using
            Case "Ellipse"
                Dim sfb As New List(Of TypedValue)
                sfb.Add(New TypedValue(DxfCode.Start, "ELLIPSE"))
                Dim sft As New SelectionFilter(sfb.ToArray)
                Dim pselRes As PromptSelectionResult = ActEdt.GetSelection(sft)
                If pselRes.Status <> PromptStatus.OK Then Return
                Using tr As Transaction = ActDbs.TransactionManager.StartTransaction()
                    Dim btr As BlockTableRecord = tr.GetObject(ActDbs.CurrentSpaceId, OpenMode.ForWrite)
                    Dim ids As New List(Of ObjectId)(pselRes.Value.GetObjectIds())
                    ProgressInit(ActEdt, "Processing: ", ids.Count)
                    For Each id As ObjectId In ids
                        ' Opened through ObjectId.GetObject, which uses the transaction started
                        ' above.
                        Dim elp As Ellipse = id.GetObject(OpenMode.ForWrite)
                        ' The ellipse is sampled into points by the Points extension, and the
                        ' lightweight polyline is built through those points.
                        Dim pty As List(Of Point3d) = elp.Points(-1)
                        Dim lwp As Polyline = btr.AddLwPolyline(pty, Nothing)
                        lwp.SetPropertiesFrom(elp)
                        ' The polyline is closed only for a full ellipse, meaning the start angle
                        ' is exactly 0 and the end angle is within 1e-8 of 2π; partial ellipses
                        ' stay open.
                        If elp.StartAngle = 0 And GenDouble.FuzzEqual(elp.EndAngle, (2 * Math.PI), 0.00000001) Then lwp.Closed = True
                        ' Swaps identities so references to the ellipse move to the polyline
                        ' before the ellipse is erased.
                        elp.SwapIdWith(lwp.ObjectId, True, True)
                        ProgressBump(ActEdt)
                        elp.Erase()
                    Next
                    ProgressStop(ActEdt)
                    tr.Commit()
                End Using
            Case "Face"
                Dim pKwOpts1 As New PromptKeywordOptions(vbCrLf & "DS> Convert " & pKwRes.StringResult & " To:")
                With pKwOpts1
                    .Keywords.Add("2dpoly")
                    .Keywords.Add("3dpoly")
                    .Keywords.Add("Extruded")
                    .Keywords.Add("Solid")
                    ' Extruded is the default face target until a choice has been saved.
                    .Keywords.Default = RegGetValue("ZalvaVio", section, "FacOpt", "Extruded")
                End With
                Dim pKwRes1 As PromptResult = ActEdt.GetKeywords(pKwOpts1)
                If pKwRes1.Status <> PromptStatus.OK Then Exit Sub
                RegPutValue("ZalvaVio", section, "FacOpt", pKwRes1.StringResult)
                Dim sfb As New List(Of TypedValue)
                sfb.Add(New TypedValue(DxfCode.Start, "3DFACE"))
                Dim sft As New SelectionFilter(sfb.ToArray)
                Dim pselRes As PromptSelectionResult = ActEdt.GetSelection(sft)
                If pselRes.Status <> PromptStatus.OK Then Return
                Using tr As Transaction = ActDbs.TransactionManager.StartTransaction()
                    Dim btr As BlockTableRecord = tr.GetObject(ActDbs.CurrentSpaceId, OpenMode.ForWrite)
                    Dim ids() As ObjectId = pselRes.Value.GetObjectIds
                    ProgressInit(ActEdt, "Processing: ", ids.Length)
                    For Each id As ObjectId In ids
                        Dim fce As Face = CType(tr.GetObject(id, OpenMode.ForWrite), Face)
                        ' The corner points from UniquePoints feed every face target below.
                        Dim pks As List(Of Point3d) = fce.UniquePoints
                        Select Case pKwRes1.StringResult
                            Case "2dpoly"
                                ' The points are flattened to Z 0, closed, and given elevation 0,
                                ' so the outline lies in the XY plane whatever the face's height.
                                Dim lwp As Polyline = btr.AddLwPolyline(pks.Flattened(0), Nothing)
                                lwp.SetPropertiesFrom(fce)
                                lwp.Closed = True
                                lwp.Elevation = 0
                                fce.SwapIdWith(lwp.ObjectId, True, True)
                            Case "3dpoly"
                                ' A closed 3D polyline keeps each corner's real height.
                                Dim plc As Polyline3d = btr.Add3dPolyline(pks)
                                plc.SetPropertiesFrom(fce)
                                plc.Closed = True
                                fce.SwapIdWith(plc.ObjectId, True, True)
                            Case "Extruded"
                                ' The closed 3D polyline is only a temporary in-memory curve. A
                                ' region is built from it, the region is turned into polylines by
                                ' ToPolylines, and only those results are added to the drawing.
                                ' The Using blocks dispose the temporary polyline and region.
                                Using plc As Polyline3d = New Polyline3d(Poly3dType.SimplePoly, pks.ToCollection, True)
                                    Dim dbc As New DBObjectCollection
                                    dbc.Add(plc)
                                    ' CreateFromCurves returns one region per closed loop; only
                                    ' the first is used.
                                    Using reg As Region = Region.CreateFromCurves(dbc)(0)
                                        Dim lws As DBObjectCollection = reg.ToPolylines
                                        ' Each resulting entity gets the face's properties and a
                                        ' fresh id; no id swap happens in this case.
                                        For Each e As Entity In lws
                                            e.SetPropertiesFrom(fce)
                                            btr.AppendEntity(e)
                                            tr.AddNewlyCreatedDBObject(e, True)
                                        Next
                                    End Using
                                End Using
                            Case "Solid"
                                ' A 2D solid is built from the same corner points and takes over
                                ' the face's id.
                                Dim obj As Solid = btr.AddSolid(pks)
                                obj.SetPropertiesFrom(fce)
                                fce.SwapIdWith(obj.ObjectId, True, True)
                        End Select
                        ProgressBump(ActEdt)
                        ' The face is erased after its replacement exists, whichever target was
                        ' chosen.
                        fce.Erase()
                    Next
                    ProgressStop(ActEdt)
                    tr.Commit()
                End Using
            Case "Line"
                Dim pKwOpts1 As New PromptKeywordOptions(vbCrLf & "DS> Convert " & pKwRes.StringResult & " To:")
                With pKwOpts1
                    .Keywords.Add("2dpoly")
                    .Keywords.Add("3dpoly")
                    .Keywords.Add("Ray")
                    .Keywords.Add("Xline")
                    ' Ray is the default line target until a choice has been saved.
                    .Keywords.Default = RegGetValue("ZalvaVio", section, "LinOpt", "Ray")
                End With
                Dim pKwRes1 As PromptResult = ActEdt.GetKeywords(pKwOpts1)
                If pKwRes1.Status <> PromptStatus.OK Then Exit Sub
                RegPutValue("ZalvaVio", section, "LinOpt", pKwRes1.StringResult)
                Dim sfb As New List(Of TypedValue)
                sfb.Add(New TypedValue(DxfCode.Start, "LINE"))
                Dim sft As New SelectionFilter(sfb.ToArray)
                Dim pselRes As PromptSelectionResult = ActEdt.GetSelection(sft)
                If pselRes.Status <> PromptStatus.OK Then Return
                Using tr As Transaction = ActDbs.TransactionManager.StartTransaction()
                    Dim btr As BlockTableRecord = tr.GetObject(ActDbs.CurrentSpaceId, OpenMode.ForWrite)
                    ProgressInit(ActEdt, "Processing: ", pselRes.Value.GetObjectIds.Length)
                    For Each id As ObjectId In pselRes.Value.GetObjectIds
                        Dim lne As Line = id.GetObject(OpenMode.ForWrite)
                        Select Case pKwRes1.StringResult
                            Case "2dpoly"
                                ' Both endpoints are flattened to the start point's Z before the
                                ' lightweight polyline is built, so a sloped line keeps its XY
                                ' shape at the start elevation.
                                Dim ptc As New List(Of Point3d)
                                ptc.Add(lne.StartPoint)
                                ptc.Add(lne.EndPoint)
                                ptc.Flatten(lne.StartPoint.Z)
                                Dim pln As Polyline = btr.AddLwPolyline(ptc, Nothing)
                                pln.SetPropertiesFrom(lne)
                                lne.SwapIdWith(pln.ObjectId, True, True)
                            Case "3dpoly"
                                Dim ptc As New Point3dCollection
                                ptc.Add(lne.StartPoint)
                                ptc.Add(lne.EndPoint)
                                ' An open simple 3D polyline through both ends keeps the line's
                                ' full 3D geometry; it is appended directly and gets a new id
                                ' rather than the line's.
                                Dim pln As New Polyline3d(Poly3dType.SimplePoly, ptc, False)
                                pln.SetDatabaseDefaults()
                                pln.SetPropertiesFrom(lne)
                                btr.AppendEntity(pln)
                                tr.AddNewlyCreatedDBObject(pln, True)
                            Case "Ray"
                                Dim ray As New Ray
                                ray.SetDatabaseDefaults()
                                ray.SetPropertiesFrom(lne)
                                ' The ray starts at the line's start point and extends through its
                                ' end point, so the line's direction decides which way the ray
                                ' runs.
                                ray.BasePoint = lne.StartPoint
                                ray.SecondPoint = lne.EndPoint
                                btr.AppendEntity(ray)
                                tr.AddNewlyCreatedDBObject(ray, True)
                            Case "Xline"
                                Dim xln As New Xline
                                xln.SetDatabaseDefaults()
                                xln.SetPropertiesFrom(lne)
                                ' The construction line passes through both endpoints and extends
                                ' without end in both directions.
                                xln.BasePoint = lne.StartPoint
                                xln.SecondPoint = lne.EndPoint
                                btr.AppendEntity(xln)
                                tr.AddNewlyCreatedDBObject(xln, True)
                        End Select
                        ' The line is erased for every target; only the 2dpoly target passes its
                        ' id on.
                        lne.Erase()
                        ProgressBump(ActEdt)
                    Next
                    ProgressStop(ActEdt)
                    tr.Commit()
                End Using
            Case "Polyline"
                Dim pKwOpts1 As New PromptKeywordOptions(vbCrLf & "DS> Convert " & pKwRes.StringResult & " To:")
                With pKwOpts1
                    .Keywords.Add("Arc")
                    .Keywords.Add("Circle")
                    .Keywords.Add("Ellipse")
                    .Keywords.Add("Face")
                    .Keywords.Add("Mline")
                    ' The capital O makes O the shortcut letter for this keyword, since S already
                    ' belongs to Spline.
                    .Keywords.Add("sOlid")
                    .Keywords.Add("Spline")
                    ' Arc is the default polyline target until a choice has been saved.
                    .Keywords.Default = RegGetValue("ZalvaVio", section, "PlnOpt", "Arc")
                End With
                Dim pKwRes1 As PromptResult = ActEdt.GetKeywords(pKwOpts1)
                If pKwRes1.Status <> PromptStatus.OK Then Exit Sub
                RegPutValue("ZalvaVio", section, "PlnOpt", pKwRes1.StringResult)
                Dim sfb As New List(Of TypedValue)
                ' Only lightweight polylines match LWPOLYLINE; heavyweight 2D and 3D polylines
                ' cannot be selected here.
                sfb.Add(New TypedValue(DxfCode.Start, "LWPOLYLINE"))
                Dim sft As New SelectionFilter(sfb.ToArray)
                Dim pselRes As PromptSelectionResult = ActEdt.GetSelection(sft)
                If pselRes.Status <> PromptStatus.OK Then Return
                Using tr As Transaction = ActDbs.TransactionManager.StartTransaction()
                    Dim btr As BlockTableRecord = tr.GetObject(ActDbs.CurrentSpaceId, OpenMode.ForWrite)
                    ProgressInit(ActEdt, "Processing: ", pselRes.Value.GetObjectIds.Length)
                    For Each id As ObjectId In pselRes.Value.GetObjectIds
                        Dim pln As Polyline = id.GetObject(OpenMode.ForWrite)
                        Dim pts As List(Of Point3d) = pln.Points(-1)
                        Select Case pKwRes1.StringResult
                            Case "Arc"
                                ' Three vertices fix the arc: the first, the middle one by integer
                                ' division, and the last, all flattened to Z 0; with 7 vertices
                                ' these are indices 0, 3 and 6.
                                pts = pts.Flattened(0)
                                Dim pt1 As Point3d = pts(0)
                                Dim pt2 As Point3d = pts(pts.Count \ 2)
                                Dim pt3 As Point3d = pts(pts.Count - 1)
                                Dim crc As CircularArc3d = New CircularArc3d(pt1, pt2, pt3)
                                Dim obj As Arc = crc.ToArc2D
                                obj.SetPropertiesFrom(pln)
                                btr.AppendEntity(obj)
                                tr.AddNewlyCreatedDBObject(obj, True)
                                ' The new arc is appended first, so it has a valid id to swap with
                                ' the polyline's.
                                pln.SwapIdWith(obj.ObjectId, True, True)
                            Case "Circle"
                                pts = pts.Flattened(0)
                                Dim pt1 As Point3d = pts(0)
                                ' Uses the same three-vertex pick as the Arc target; the circle is
                                ' the one through those points.
                                Dim pt2 As Point3d = pts(pts.Count \ 2)
                                Dim pt3 As Point3d = pts(pts.Count - 1)
                                Dim crc As CircularArc3d = New CircularArc3d(pt1, pt2, pt3)
                                ' AddCircle returns an id rather than the entity, so the circle is
                                ' reopened for write to copy properties and swap ids.
                                Dim id0 As ObjectId = btr.AddCircle(crc.Center, crc.Radius)
                                Dim obj As Circle = id0.GetObject(OpenMode.ForWrite)
                                obj.SetPropertiesFrom(pln)
                                pln.SwapIdWith(obj.ObjectId, True, True)
                            Case "Ellipse"
                                ' The centroid of the vertices becomes the ellipse centre. The
                                ' farthest vertex marks the major-axis end, and the smallest
                                ' distance is kept as the minor radius.
                                Dim cen As Point3d = pts.Centroid(SupExtPoint3d.CentroidMethod.Standard)
                                Dim maj As Point3d
                                Dim dmx As Double = Double.MinValue
                                Dim dmn As Double = Double.MaxValue
                                For Each pnt As Point3d In pts
                                    Dim dst As Double = cen.DistanceTo(pnt, False)
                                    If dst < dmn Then dmn = dst
                                    If dst > dmx Then
                                        maj = pnt
                                        dmx = dst
                                    End If
                                Next
                                Dim mjr As Vector3d = cen.GetVectorTo(maj)
                                Dim lmj As Double = cen.DistanceTo(maj)
                                ' The radius ratio is minor over major; for example, a nearest
                                ' distance of 2 and a farthest of 5 give 0.4.
                                Dim rto As Double = GenDouble.DivideBy(dmn, lmj)
                                Dim obj As Ellipse = btr.AddEllipse(cen, mjr, rto)
                                obj.SetPropertiesFrom(pln)
                                pln.SwapIdWith(obj.ObjectId, True, True)
                            Case "Face"
                                ' A 3D face needs four corners. Polylines with fewer vertices
                                ' still bump the progress, but they are neither converted nor
                                ' erased. Vertices past the fourth are ignored.
                                If pts.Count < 4 Then ProgressBump(ActEdt) : Continue For
                                Dim obj As Face = btr.AddFace(pts(0), pts(1), pts(2), pts(3))
                                obj.SetPropertiesFrom(pln)
                                pln.SwapIdWith(obj.ObjectId, True, True)
                            Case "Mline"
                                Dim obj As Mline = btr.AddMline(pts)
                                obj.SetPropertiesFrom(pln)
                                ' A positive constant width becomes the multiline scale; otherwise
                                ' the scale AddMline set is kept.
                                If pln.ConstantWidth > 0 Then obj.Scale = pln.ConstantWidth
                                pln.SwapIdWith(obj.ObjectId, True, True)
                            Case "sOlid"
                                ' The same four-vertex minimum as Face applies; a skipped polyline
                                ' stays in the drawing.
                                If pts.Count < 4 Then ProgressBump(ActEdt) : Continue For
                                Dim obj As Solid = btr.AddSolid(pts)
                                obj.SetPropertiesFrom(pln)
                                pln.SwapIdWith(obj.ObjectId, True, True)
                            Case "Spline"
                                ' A spline is fitted through the polyline's vertices and takes
                                ' over its id.
                                Dim obj As Spline = btr.AddSpline(pts)
                                obj.SetPropertiesFrom(pln)
                                pln.SwapIdWith(obj.ObjectId, True, True)
                        End Select
                        ' The source polyline is erased only for polylines that reached this
                        ' point; the skipped ones left the loop iteration earlier.
                        pln.Erase()
                        ProgressBump(ActEdt)
                    Next
                    ProgressStop(ActEdt)
                    tr.Commit()
                End Using
            Case "Spline"
                Dim pKwOpts1 As New PromptKeywordOptions(vbCrLf & "DS> Convert " & pKwRes.StringResult & " To:")
                With pKwOpts1
                    .Keywords.Add("Mline")
                    .Keywords.Add("Polyline")
                    ' Mline is the default spline target until a choice has been saved.
                    .Keywords.Default = RegGetValue("ZalvaVio", section, "SplOpt", "Mline")
                End With
                Dim pKwRes1 As PromptResult = ActEdt.GetKeywords(pKwOpts1)
                If pKwRes1.Status <> PromptStatus.OK Then Exit Sub
                RegPutValue("ZalvaVio", section, "SplOpt", pKwRes1.StringResult)
                Dim sfb As New List(Of TypedValue)
                sfb.Add(New TypedValue(DxfCode.Start, "SPLINE"))
                Dim sft As New SelectionFilter(sfb.ToArray)
                Dim pselRes As PromptSelectionResult = ActEdt.GetSelection(sft)
                If pselRes.Status <> PromptStatus.OK Then Return
                ' Only non-negative 2D distances are accepted. Zero is allowed and selects the
                ' control-point mode.
                Dim pDisOpts As New PromptDistanceOptions(vbCrLf &
                                                          "DS> Vertex Interval (0.0 for Control Points)")
                With pDisOpts
                    .AllowZero = True
                    .AllowNegative = False
                    ' The last used interval is offered again, with 0.0 when none is stored.
                    .DefaultValue = RegGetValue("ZalvaVio", section, "SplInt", 0.0)
                    .Only2d = True
                End With
                Dim pDisRes As PromptDoubleResult = ActEdt.GetDistance(pDisOpts)
                If pDisRes.Status <> PromptStatus.OK Then Exit Sub
                ' The interval is saved before any spline is touched, so it persists even if the
                ' conversion later fails.
                RegPutValue("ZalvaVio", section, "SplInt", pDisRes.Value)
                Using tr As Transaction = ActDbs.TransactionManager.StartTransaction()
                    Dim btr As BlockTableRecord = tr.GetObject(ActDbs.CurrentSpaceId, OpenMode.ForWrite)
                    Dim ids As New List(Of ObjectId)(pselRes.Value.GetObjectIds())
                    ProgressInit(ActEdt, "Processing: ", ids.Count)
                    For Each id As ObjectId In ids
                        Dim pts As New List(Of Point3d)
                        ' The two True arguments let the spline open for write even when it is
                        ' erased or on a locked layer.
                        Dim spl As Spline = CType(id.GetObject(OpenMode.ForWrite, True, True), Spline)
                        ' Zero takes the points from GetPoints, which the prompt describes as
                        ' control points. Any positive value samples points along the spline at
                        ' that spacing through the Points extension.
                        If pDisRes.Value = 0 Then
                            pts = GetPoints(spl.ObjectId)
                        Else
                            pts = spl.Points(pDisRes.Value)
                        End If
                        Select Case pKwRes1.StringResult
                            Case "Mline"
                                Dim mln As Mline = btr.AddMline(pts)
                                mln.SetPropertiesFrom(spl)
                                ' The new multiline takes over the spline's id, so references
                                ' follow it.
                                spl.SwapIdWith(mln.ObjectId, True, True)
                            Case "Polyline"
                                ' The lightweight polyline is built from the same point list and
                                ' takes over the spline's id.
                                Dim pln As Polyline = btr.AddLwPolyline(pts, Nothing)
                                pln.SetPropertiesFrom(spl)
                                spl.SwapIdWith(pln.ObjectId, True, True)
                        End Select
                        ProgressBump(ActEdt)
                        ' The spline is erased after its id has moved to the replacement.
                        spl.Erase()
                    Next
                    ProgressStop(ActEdt)
                    tr.Commit()
                End Using
        End Select
    End Sub

End Module
