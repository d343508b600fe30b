' Replaces drawing entities of one kind with entities of another kind in the current space, driven
' by two keyword prompts: first the source kind, then the target kind. Each accepted answer is
' written to the registry, and that stored answer becomes the default the next time the command
' runs. Except for the single-arc 3D polyline path, each branch selects matching entities with a
' DXF type filter and builds the replacements inside one transaction. It copies properties from
' each source and then erases the source. Many branches call SwapIdWith before erasing, so the
' replacement inherits the source's object id and handle. Each selection loop is wrapped by
' ProgressInit, then one ProgressBump per entity, then ProgressStop before the commit.
Partial Public Module ObjCmdUtils

#Region "Properties"

    ''' <summary>
    ''' Convert an object to another object
    ''' </summary>
    Public Sub ConvertType()

        SupGenEditor.SetCommandHelp(SupGenEditor.ActEdt, "")

        ' Every remembered answer of this command is kept under this one registry section. Each
        ' value name used below (PriOpt, ArcOpt, CirOpt, FacOpt, LinOpt, PlnOpt, SplOpt, SplInt)
        ' holds the last answer to one prompt.
        Dim jobKey As String = "ObjCnvTyp"

        Dim typeOptions As New Bricscad.EditorInput.PromptKeywordOptions("" & vbCrLf & "DS> Source Object Type:")
        With typeOptions
            .Keywords.Add("Arc")
            .Keywords.Add("Circle")
            .Keywords.Add("Ellipse")
            .Keywords.Add("Face")
            .Keywords.Add("Line")
            .Keywords.Add("Polyline")
            .Keywords.Add("Spline")
            ' The offered default is the last stored source kind, falling back to Arc when nothing
            ' has been stored yet.
            .Keywords.Default = CType(SupGenRegistry.RegGetValue("ZalvaVio", jobKey, "PriOpt", "Arc"), String)
        End With
        Dim typeResult = SupGenEditor.ActEdt.GetKeywords(typeOptions)

        ' The answer is written back only after the prompt returns OK. A cancelled prompt leaves
        ' the previous default in place and ends the command before anything is selected.
        If (typeResult.Status <> Bricscad.EditorInput.PromptStatus.OK) Then Exit Sub
        SupGenRegistry.RegPutValue("ZalvaVio", jobKey, "PriOpt", typeResult.StringResult)

        ' The Case labels here and in the nested switches must match the keyword strings exactly
        ' as they were added to the prompts, or a choice would fall through without doing
        ' anything.
        Select Case typeResult.StringResult

            Case "Arc"
                ' An arc can become a sloped 3D polyline, which is handled one picked arc at a
                ' time, or a 2D polyline or full circle, which is handled for a whole selection.
                Dim secOptions As New Bricscad.EditorInput.PromptKeywordOptions("" & vbCrLf & "DS> Convert " & typeResult.StringResult & " To:")
                With secOptions
                    .Keywords.Add("2dpoly")
                    .Keywords.Add("3dpoly")
                    .Keywords.Add("Circle")
                    .Keywords.Default = CType(SupGenRegistry.RegGetValue("ZalvaVio", jobKey, "ArcOpt", "Circle"), String)
                End With
                Dim secResult = SupGenEditor.ActEdt.GetKeywords(secOptions)

                If (secResult.Status <> Bricscad.EditorInput.PromptStatus.OK) Then Exit Sub
                SupGenRegistry.RegPutValue("ZalvaVio", jobKey, "ArcOpt", secResult.StringResult)

                Select Case secResult.StringResult

                    ' This target works on a single picked arc rather than a selection, because
                    ' the begin and end elevations are asked separately for each arc.
                    Case "3dpoly"
                        Dim arcOpts As New Bricscad.EditorInput.PromptEntityOptions("" & vbCrLf & "DS> Select Arc Object:")
                        arcOpts.SetRejectMessage("" & vbCrLf & "Select only supported objects !!!")
                        ' With exactMatch True, classes derived from Arc are refused. The reject
                        ' message must be set before AddAllowedClass is called, otherwise the
                        ' options object throws.
                        arcOpts.AddAllowedClass(GetType(Teigha.DatabaseServices.Arc), True)
                        Dim arcRes = SupGenEditor.ActEdt.GetEntity(arcOpts)

                        If (arcRes.Status <> Bricscad.EditorInput.PromptStatus.OK) Then Exit Sub
                        ' Removes any temporary graphics left from earlier runs before the end
                        ' markers are drawn.
                        SupGenEditor.DrawClear(SupGenEditor.ActEdt)

                        Dim MinumumMidOrd As Double
                        Dim MinumumMidOrdOpts As New Bricscad.EditorInput.PromptDoubleOptions("" & vbCrLf & "DS> Middle Ordinate:")
                        ' This value is used only as the second argument to
                        ' SupGenCircularArc.Points below. Its default is 0.05 and it is not
                        ' remembered in the registry.
                        MinumumMidOrdOpts.DefaultValue = 0.05
                        Dim MinumumMidOrdRes = SupGenEditor.ActEdt.GetDouble(MinumumMidOrdOpts)
                        If (MinumumMidOrdRes.Status <> Bricscad.EditorInput.PromptStatus.OK) Then Exit Sub
                        MinumumMidOrd = MinumumMidOrdRes.Value

                        ' The transaction stays open while the elevation and direction prompts
                        ' run. If any of those prompts is cancelled, the nested Ifs are skipped
                        ' and the commit below saves no new geometry.
                        Using tr As Teigha.DatabaseServices.Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
                            Dim btr As Teigha.DatabaseServices.BlockTableRecord = tr.GetObject(SupExtDatabase.ActDbs.CurrentSpaceId, Teigha.DatabaseServices.OpenMode.ForWrite)

                            ' GetObject on the ObjectId opens the arc through the top transaction,
                            ' which is tr here.
                            Dim arc As Teigha.DatabaseServices.Arc = arcRes.ObjectId.GetObject(Teigha.DatabaseServices.OpenMode.ForWrite)

                            ' The square marks the start point, so the user can see which end the
                            ' begin elevation will apply to. The triangle drawn later marks the
                            ' end point.
                            SupGenEditor.DrawSquare(SupGenEditor.ActEdt, arc.StartPoint, 10)

                            Dim BeginElevaOptions As New Bricscad.EditorInput.PromptDoubleOptions("" & vbCrLf & "DS> Begin Elevation:")
                            Dim BeginElevaResult = SupGenEditor.ActEdt.GetDouble(BeginElevaOptions)

                            ' Each following prompt is nested inside the previous OK check, so the
                            ' polyline is built only when begin elevation, end elevation and
                            ' direction have all been answered.
                            If (BeginElevaResult.Status = Bricscad.EditorInput.PromptStatus.OK) Then
                                Dim composite As Double = BeginElevaResult.Value

                                SupGenEditor.DrawTriangle(SupGenEditor.ActEdt, arc.EndPoint, 10)

                                Dim EndElevaOptions As New Bricscad.EditorInput.PromptDoubleOptions("" & vbCrLf & "DS> Ending Elevation:")
                                Dim EndElevaResult = SupGenEditor.ActEdt.GetDouble(EndElevaOptions)

                                If (EndElevaResult.Status = Bricscad.EditorInput.PromptStatus.OK) Then

                                    Dim dirOptions As New Bricscad.EditorInput.PromptKeywordOptions("" & vbCrLf & "DS> Reverse Direction:")
                                    With dirOptions
                                        .Keywords.Add("Yes")
                                        .Keywords.Add("No")
                                        .Keywords.Default = "No"
                                    End With

                                    Dim dirResult = SupGenEditor.ActEdt.GetKeywords(dirOptions)
                                    If (dirResult.Status = Bricscad.EditorInput.PromptStatus.OK) Then

                                        ' Start and end take the typed elevations, and the arc's
                                        ' midpoint takes their average. For example, begin 10 and
                                        ' end 14 give a midpoint Z of (10 + 14) * 0.5 = 12.
                                        Dim SPoint As Teigha.Geometry.Point3d = arc.StartPoint
                                        SupGenPoint3d.SetElevAbsolute(SPoint, composite)

                                        Dim EPoint As Teigha.Geometry.Point3d = arc.EndPoint
                                        SupGenPoint3d.SetElevAbsolute(EPoint, EndElevaResult.Value)

                                        Dim MPoint = SupGenArc.MidPoint(arc)
                                        SupGenPoint3d.SetElevAbsolute(MPoint, SupGenDouble.MultiplyBy(SupGenDouble.Add(SPoint.Z, EPoint.Z), 0.5))

                                        ' Three points with different Z values define a tilted
                                        ' plane. The CircularArc3d therefore lies in that plane,
                                        ' and the sampled vertices follow a planar arc rather than
                                        ' a helix.
                                        Dim cArc As New Teigha.Geometry.CircularArc3d(SPoint, MPoint, EPoint)

                                        Dim midpoints = SupGenCircularArc.Points(cArc, MinumumMidOrd)
                                        ' The start and end points are added around the interior
                                        ' points returned by Points, so the polyline reaches both
                                        ' original ends exactly.
                                        Dim pts As New List(Of Teigha.Geometry.Point3d)
                                        pts.Add(SPoint)
                                        pts.AddRange(midpoints.ToArray)
                                        pts.Add(EPoint)
                                        ' Answering Yes reverses the list, so the polyline runs
                                        ' from the arc's end to its start.
                                        If (dirResult.StringResult = "Yes") Then pts.Reverse()

                                        Dim pline = SupGenBlockRec.Add3dPolyline(btr, pts)
                                        ' Properties are copied before the swap. After SwapIdWith,
                                        ' the new polyline carries the arc's id and handle, and
                                        ' the arc object, which now holds the polyline's former
                                        ' id, is the one that gets erased.
                                        pline.SetPropertiesFrom(arc)
                                        arc.SwapIdWith(pline.ObjectId, True, True)
                                        arc.Erase()
                                    End If
                                End If
                            End If

                            ' The commit runs whether or not the prompts completed, and the
                            ' markers are cleared only after it.
                            tr.Commit()
                            SupGenEditor.DrawClear(SupGenEditor.ActEdt)
                        End Using


                    ' This branch covers the 2dpoly and Circle targets over a whole selection. The
                    ' ARC filter keeps the cast to Arc below in line with what was selected.
                    Case Else
                        Dim flt As New List(Of Teigha.DatabaseServices.TypedValue)
                        flt.Add(New Teigha.DatabaseServices.TypedValue(Teigha.DatabaseServices.DxfCode.Start, "ARC"))
                        Dim sFilter = New Bricscad.EditorInput.SelectionFilter(flt.ToArray)

                        Dim sResult = SupGenEditor.ActEdt.GetSelection(sFilter)
                        If (sResult.Status <> Bricscad.EditorInput.PromptStatus.OK) Then Exit Sub

                        Using tr As Teigha.DatabaseServices.Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
                            Dim btr = CType(tr.GetObject(SupExtDatabase.ActDbs.CurrentSpaceId, Teigha.DatabaseServices.OpenMode.ForWrite), Teigha.DatabaseServices.BlockTableRecord)

                            ' The ids are copied into a list before the loop, and the list's Count
                            ' sizes the progress display.
                            Dim ids = New List(Of Teigha.DatabaseServices.ObjectId)(sResult.Value.GetObjectIds)

                            SupGenEditor.ProgressInit(SupGenEditor.ActEdt, "Processing: ", ids.Count)
                            For Each id As Teigha.DatabaseServices.ObjectId In ids
                                Dim arc = CType(tr.GetObject(id, Teigha.DatabaseServices.OpenMode.ForWrite), Teigha.DatabaseServices.Arc)

                                Select Case secResult.StringResult
                                    Case "2dpoly"

                                        ' Beta is the included angle, measured counterclockwise
                                        ' from the start angle to the end angle. When the arc
                                        ' crosses angle 0, the full turn is added: start 5.5 and
                                        ' end 0.5 give 2π − 5.5 + 0.5 ≈ 1.283 rad.
                                        Dim beta As Double = 0

                                        If arc.EndAngle > arc.StartAngle Then
                                            beta = arc.EndAngle - arc.StartAngle
                                        Else
                                            beta = 2 * Math.PI - arc.StartAngle + arc.EndAngle
                                        End If

                                        ' The bulge is the tangent of a quarter of the included
                                        ' angle. A quarter circle (π/2) gives tan(π/8) ≈ 0.414,
                                        ' and a half circle gives 1.
                                        Dim bulge = Math.Tan(beta * 0.25)

                                        Using tmp As New Teigha.DatabaseServices.Polyline(2)
                                            tmp.SetDatabaseDefaults()
                                            ' The bulge sits on vertex 0 because a bulge describes
                                            ' the segment that leaves its vertex. The end vertex
                                            ' gets 0 because there is no segment after it.
                                            tmp.AddVertexAt(0, SupGenPoint3d.To2D(arc.StartPoint), bulge, 0, 0)
                                            tmp.AddVertexAt(1, SupGenPoint3d.To2D(arc.EndPoint), 0, 0, 0)
                                            ' Lightweight polyline vertices are 2D, so the Z value
                                            ' dropped by To2D is restored through Elevation, taken
                                            ' from the arc's start point.
                                            tmp.Elevation = arc.StartPoint.Z
                                            tmp.Layer = arc.Layer
                                            tmp.Color = arc.Color
                                            btr.AppendEntity(tmp)
                                            tr.AddNewlyCreatedDBObject(tmp, True)
                                        End Using

                                    ' The circle reuses the arc's center, normal and radius, which
                                    ' fills in the missing part of the arc. Layer, color, linetype
                                    ' and thickness are copied one by one instead of through
                                    ' SetPropertiesFrom.
                                    Case "Circle"
                                        Using tmp As New Teigha.DatabaseServices.Circle(arc.Center, arc.Normal, arc.Radius)
                                            tmp.SetDatabaseDefaults()
                                            tmp.LayerId = arc.LayerId
                                            tmp.Color = arc.Color
                                            tmp.LinetypeId = arc.LinetypeId
                                            tmp.Thickness = arc.Thickness
                                            btr.AppendEntity(tmp)
                                            tr.AddNewlyCreatedDBObject(tmp, True)
                                        End Using

                                End Select

                                ' In both Arc cases the source is erased without an id swap, so
                                ' the new entities keep fresh handles of their own.
                                arc.Erase()
                                SupGenEditor.ProgressBump(SupGenEditor.ActEdt)
                            Next

                            SupGenEditor.ProgressStop(SupGenEditor.ActEdt)
                            tr.Commit()
                        End Using

                End Select

            ' A circle can become an ellipse or a closed two-vertex polyline. The choice is
            ' remembered under CirOpt.
            Case "Circle"
                Dim secOptions As New Bricscad.EditorInput.PromptKeywordOptions("" & vbCrLf & "DS> Convert " & typeResult.StringResult & " To:")
                With secOptions
                    .Keywords.Add("Ellipse")
                    .Keywords.Add("Polyline")
                    .Keywords.Default = CType(SupGenRegistry.RegGetValue("ZalvaVio", jobKey, "CirOpt", "Polyline"), String)
                End With
                Dim secResult = SupGenEditor.ActEdt.GetKeywords(secOptions)

                If (secResult.Status <> Bricscad.EditorInput.PromptStatus.OK) Then Exit Sub
                SupGenRegistry.RegPutValue("ZalvaVio", jobKey, "CirOpt", secResult.StringResult)

                Dim flt As New List(Of Teigha.DatabaseServices.TypedValue)
                flt.Add(New Teigha.DatabaseServices.TypedValue(Teigha.DatabaseServices.DxfCode.Start, "CIRCLE"))
                Dim sFilter = New Bricscad.EditorInput.SelectionFilter(flt.ToArray)

                Dim sResult = SupGenEditor.ActEdt.GetSelection(sFilter)
                If (sResult.Status <> Bricscad.EditorInput.PromptStatus.OK) Then Exit Sub

                Using tr As Teigha.DatabaseServices.Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
                    Dim btr = CType(tr.GetObject(SupExtDatabase.ActDbs.CurrentSpaceId, Teigha.DatabaseServices.OpenMode.ForWrite), Teigha.DatabaseServices.BlockTableRecord)

                    Dim ids = sResult.Value.GetObjectIds

                    SupGenEditor.ProgressInit(SupGenEditor.ActEdt, "Processing: ", ids.Length)
                    For Each id As Teigha.DatabaseServices.ObjectId In ids
                        Dim cir = CType(tr.GetObject(id, Teigha.DatabaseServices.OpenMode.ForWrite), Teigha.DatabaseServices.Circle)

                        Select Case secResult.StringResult

                            Case "Ellipse"
                                Dim hAxis = New Teigha.Geometry.Vector3d(cir.Radius, 0, 0)

                                ' The major axis vector is the radius along X. With a radius ratio
                                ' of 1.0 and parameters running from 0 to 2π, the result is a
                                ' closed ellipse of the circle's size on the circle's center and
                                ' normal.
                                Using tmp As New Teigha.DatabaseServices.Ellipse(cir.Center, cir.Normal, hAxis, 1.0, 0.0, Math.PI * 2.0#)
                                    tmp.SetDatabaseDefaults()
                                    tmp.LayerId = cir.LayerId
                                    tmp.Color = cir.Color
                                    tmp.LinetypeId = cir.LinetypeId
                                    btr.AppendEntity(tmp)
                                    tr.AddNewlyCreatedDBObject(tmp, True)
                                End Using

                            Case "Polyline"
                                ' tan(π/4) = 1 is the bulge of a half circle, so two vertices that
                                ' each carry bulge 1 on a closed polyline trace the full circle.
                                Dim bulge As Double = Math.Tan(Math.PI / 4)
                                Using tmp As New Teigha.DatabaseServices.Polyline(2)
                                    tmp.SetDatabaseDefaults()
                                    tmp.AddVertexAt(0, New Teigha.Geometry.Point2d(cir.Center.X, cir.Center.Y - cir.Radius), bulge, 0, 0)
                                    ' Inserting again at index 0 pushes the bottom point to index
                                    ' 1, so the vertex order becomes top, then bottom. Closed adds
                                    ' the second half circle from the bottom back to the top.
                                    tmp.AddVertexAt(0, New Teigha.Geometry.Point2d(cir.Center.X, cir.Center.Y + cir.Radius), bulge, 0, 0)
                                    tmp.Closed = True
                                    tmp.Elevation = cir.Center.Z
                                    tmp.Layer = cir.Layer
                                    tmp.Color = cir.Color
                                    btr.AppendEntity(tmp)
                                    tr.AddNewlyCreatedDBObject(tmp, True)
                                End Using

                        End Select

                        ' The circle is erased without an id swap in both cases.
                        cir.Erase()
                        SupGenEditor.ProgressBump(SupGenEditor.ActEdt)
                    Next

                    SupGenEditor.ProgressStop(SupGenEditor.ActEdt)
                    tr.Commit()
                End Using

            ' Ellipses have no second prompt; the target here is a lightweight polyline built from
            ' sampled points.
            Case "Ellipse"
                Dim flt As New List(Of Teigha.DatabaseServices.TypedValue)
                flt.Add(New Teigha.DatabaseServices.TypedValue(Teigha.DatabaseServices.DxfCode.Start, "ELLIPSE"))
                Dim sFilter = New Bricscad.EditorInput.SelectionFilter(flt.ToArray)

                Dim sResult = SupGenEditor.ActEdt.GetSelection(sFilter)
                If (sResult.Status <> Bricscad.EditorInput.PromptStatus.OK) Then Exit Sub

                Using tr As Teigha.DatabaseServices.Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
                    Dim btr = CType(tr.GetObject(SupExtDatabase.ActDbs.CurrentSpaceId, Teigha.DatabaseServices.OpenMode.ForWrite), Teigha.DatabaseServices.BlockTableRecord)

                    Dim ids = New List(Of Teigha.DatabaseServices.ObjectId)(sResult.Value.GetObjectIds)

                    SupGenEditor.ProgressInit(SupGenEditor.ActEdt, "Processing: ", ids.Count)
                    For Each id As Teigha.DatabaseServices.ObjectId In ids
                        ' Opening through the ObjectId uses the top transaction, tr, so the
                        ' ellipse is committed or rolled back with everything else.
                        Dim ellipse = CType(id.GetObject(Teigha.DatabaseServices.OpenMode.ForWrite), Teigha.DatabaseServices.Ellipse)

                        Dim pts = SupGenEntity.Points(ellipse, -1)
                        Dim pline = SupGenBlockRec.AddLwPolyline(btr, pts, Nothing)
                        pline.SetPropertiesFrom(ellipse)
                        ' The polyline is closed only when the ellipse runs from exactly 0 to 2π
                        ' within 1e-8. Elliptical arcs stay open polylines.
                        If (ellipse.StartAngle = 0 And SupGenDouble.FuzzEqual(ellipse.EndAngle, Math.PI * 2, 0.00000001)) Then
                            pline.Closed = True
                        End If
                        ellipse.SwapIdWith(pline.ObjectId, True, True)
                        SupGenEditor.ProgressBump(SupGenEditor.ActEdt)
                        ellipse.Erase()
                    Next

                    SupGenEditor.ProgressStop(SupGenEditor.ActEdt)
                    tr.Commit()
                End Using

            ' 3D faces can become a flat or 3D closed polyline, polylines traced from a region, or
            ' a solid. The choice is remembered under FacOpt.
            Case "Face"
                Dim secOptions As New Bricscad.EditorInput.PromptKeywordOptions("" & vbCrLf & "DS> Convert " & typeResult.StringResult & " To:")
                With secOptions
                    .Keywords.Add("2dpoly")
                    .Keywords.Add("3dpoly")
                    .Keywords.Add("Extruded")
                    .Keywords.Add("Solid")
                    .Keywords.Default = CType(SupGenRegistry.RegGetValue("ZalvaVio", jobKey, "FacOpt", "Extruded"), String)
                End With

                Dim secResult = SupGenEditor.ActEdt.GetKeywords(secOptions)
                If (secResult.Status <> Bricscad.EditorInput.PromptStatus.OK) Then Exit Sub
                SupGenRegistry.RegPutValue("ZalvaVio", jobKey, "FacOpt", secResult.StringResult)

                Dim flt As New List(Of Teigha.DatabaseServices.TypedValue)
                flt.Add(New Teigha.DatabaseServices.TypedValue(Teigha.DatabaseServices.DxfCode.Start, "3DFACE"))
                Dim sFilter = New Bricscad.EditorInput.SelectionFilter(flt.ToArray)

                Dim sResult = SupGenEditor.ActEdt.GetSelection(sFilter)
                If (sResult.Status <> Bricscad.EditorInput.PromptStatus.OK) Then Exit Sub

                Using tr As Teigha.DatabaseServices.Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
                    Dim btr = CType(tr.GetObject(SupExtDatabase.ActDbs.CurrentSpaceId, Teigha.DatabaseServices.OpenMode.ForWrite), Teigha.DatabaseServices.BlockTableRecord)

                    Dim ids = sResult.Value.GetObjectIds

                    SupGenEditor.ProgressInit(SupGenEditor.ActEdt, "Processing: ", ids.Length)
                    For Each id As Teigha.DatabaseServices.ObjectId In ids
                        Dim face = CType(tr.GetObject(id, Teigha.DatabaseServices.OpenMode.ForWrite), Teigha.DatabaseServices.Face)

                        ' The points from SupGenFace.UniquePoints feed all four targets below.
                        Dim pts = SupGenFace.UniquePoints(face)

                        Select Case secResult.StringResult

                            Case "2dpoly"
                                ' The 2dpoly target flattens the points to Z 0 and sets Elevation
                                ' to 0, so the face's heights are discarded. The 3dpoly target
                                ' keeps them.
                                Dim pline = SupGenBlockRec.AddLwPolyline(btr, SupGenPoint3d.Flattened(pts, 0), Nothing)
                                pline.SetPropertiesFrom(face)
                                pline.Closed = True
                                pline.Elevation = 0
                                face.SwapIdWith(pline.ObjectId, True, True)
                            Case "3dpoly"
                                Dim pline = SupGenBlockRec.Add3dPolyline(btr, pts)
                                pline.SetPropertiesFrom(face)
                                pline.Closed = True
                                face.SwapIdWith(pline.ObjectId, True, True)
                            Case "Extruded"
                                ' The closed Polyline3d here is never added to the database. It
                                ' exists only as input for Region.CreateFromCurves, and Using
                                ' disposes it afterwards.
                                Using tmp As New Teigha.DatabaseServices.Polyline3d(Teigha.DatabaseServices.Poly3dType.SimplePoly, SupGenPntCollection.ToCollection(pts), True)

                                    Dim coll As New Teigha.DatabaseServices.DBObjectCollection
                                    coll.Add(tmp)

                                    ' Only the first region returned is used. Each entity from
                                    ' SupGenRegion.ToPolylines is appended separately, and this
                                    ' target does no id swap.
                                    Dim regions = Teigha.DatabaseServices.Region.CreateFromCurves(coll)
                                    Using region As Teigha.DatabaseServices.Region = CType(regions(0), Teigha.DatabaseServices.Region)
                                        Dim coll2 = SupGenRegion.ToPolylines(region)
                                        For Each plineobj As Teigha.DatabaseServices.Entity In coll2
                                            plineobj.SetPropertiesFrom(face)
                                            btr.AppendEntity(plineobj)
                                            tr.AddNewlyCreatedDBObject(plineobj, True)
                                        Next
                                    End Using

                                End Using
                            Case "Solid"
                                ' AddSolid may return an entity that is already in the block and
                                ' transaction. These checks append it and register it only when it
                                ' is not, so neither AppendEntity nor AddNewlyCreatedDBObject is
                                ' run twice.
                                Dim solid = SupGenBlockRec.AddSolid(btr, pts)
                                If (solid.ObjectId.IsNull) Then btr.AppendEntity(solid)
                                solid.SetPropertiesFrom(face)
                                If (solid.IsNewObject AndAlso Not solid.IsTransactionResident) Then tr.AddNewlyCreatedDBObject(solid, True)
                                face.SwapIdWith(solid.ObjectId, True, True)
                        End Select

                        ' Whatever target was chosen, the face is erased after the progress bump.
                        SupGenEditor.ProgressBump(SupGenEditor.ActEdt)
                        face.Erase()
                    Next

                    SupGenEditor.ProgressStop(SupGenEditor.ActEdt)
                    tr.Commit()
                End Using


            ' A line can become a 2D polyline, a 3D polyline, a ray or an xline. The choice is
            ' remembered under LinOpt.
            Case "Line"
                Dim secOptions As New Bricscad.EditorInput.PromptKeywordOptions("" & vbCrLf & "DS> Convert " & typeResult.StringResult & " To:")
                With secOptions
                    .Keywords.Add("2dpoly")
                    .Keywords.Add("3dpoly")
                    .Keywords.Add("Ray")
                    .Keywords.Add("Xline")
                    .Keywords.Default = CType(SupGenRegistry.RegGetValue("ZalvaVio", jobKey, "LinOpt", "Ray"), String)
                End With
                Dim secResult = SupGenEditor.ActEdt.GetKeywords(secOptions)

                If (secResult.Status <> Bricscad.EditorInput.PromptStatus.OK) Then Exit Sub
                SupGenRegistry.RegPutValue("ZalvaVio", jobKey, "LinOpt", secResult.StringResult)

                Dim flt As New List(Of Teigha.DatabaseServices.TypedValue)
                flt.Add(New Teigha.DatabaseServices.TypedValue(Teigha.DatabaseServices.DxfCode.Start, "LINE"))
                Dim sFilter = New Bricscad.EditorInput.SelectionFilter(flt.ToArray)

                Dim sResult = SupGenEditor.ActEdt.GetSelection(sFilter)
                If (sResult.Status <> Bricscad.EditorInput.PromptStatus.OK) Then Exit Sub

                Using tr As Teigha.DatabaseServices.Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
                    Dim btr = CType(tr.GetObject(SupExtDatabase.ActDbs.CurrentSpaceId, Teigha.DatabaseServices.OpenMode.ForWrite), Teigha.DatabaseServices.BlockTableRecord)

                    SupGenEditor.ProgressInit(SupGenEditor.ActEdt, "Processing: ", sResult.Value.GetObjectIds.Length)
                    For Each id As Teigha.DatabaseServices.ObjectId In sResult.Value.GetObjectIds
                        ' The id opens through the top transaction. The selection's ids are
                        ' fetched again here and in ProgressInit instead of being cached.
                        Dim line = CType(id.GetObject(Teigha.DatabaseServices.OpenMode.ForWrite), Teigha.DatabaseServices.Line)

                        Select Case secResult.StringResult
                            Case "2dpoly"
                                Dim pts As New List(Of Teigha.Geometry.Point3d)
                                pts.Add(line.StartPoint)
                                pts.Add(line.EndPoint)
                                ' Both points are flattened to the start point's Z before the
                                ' lightweight polyline is built, so a sloped line takes the height
                                ' of its start.
                                SupGenPoint3d.Flatten(pts, line.StartPoint.Z)
                                Dim pline = SupGenBlockRec.AddLwPolyline(btr, pts, Nothing)
                                pline.SetPropertiesFrom(line)
                                line.SwapIdWith(pline.ObjectId, True, True)
                            Case "3dpoly"
                                Dim pts As New Teigha.Geometry.Point3dCollection
                                pts.Add(line.StartPoint)
                                pts.Add(line.EndPoint)
                                ' An open simple 3D polyline keeps both original Z values. It is
                                ' added as a new entity without an id swap.
                                Dim pline As New Teigha.DatabaseServices.Polyline3d(Teigha.DatabaseServices.Poly3dType.SimplePoly, pts, False)
                                pline.SetDatabaseDefaults()
                                pline.SetPropertiesFrom(line)
                                btr.AppendEntity(pline)
                                tr.AddNewlyCreatedDBObject(pline, True)
                            ' The ray starts at StartPoint and runs through EndPoint without end.
                            ' The line's length is lost, and only its direction remains.
                            Case "Ray"
                                Dim tmp As New Teigha.DatabaseServices.Ray
                                tmp.SetDatabaseDefaults()
                                tmp.SetPropertiesFrom(line)
                                tmp.BasePoint = line.StartPoint
                                tmp.SecondPoint = line.EndPoint
                                btr.AppendEntity(tmp)
                                tr.AddNewlyCreatedDBObject(tmp, True)
                            ' The xline passes through both points and extends infinitely in both
                            ' directions.
                            Case "Xline"
                                Dim tmp As New Teigha.DatabaseServices.Xline
                                tmp.SetDatabaseDefaults()
                                tmp.SetPropertiesFrom(line)
                                tmp.BasePoint = line.StartPoint
                                tmp.SecondPoint = line.EndPoint
                                btr.AppendEntity(tmp)
                                tr.AddNewlyCreatedDBObject(tmp, True)
                        End Select

                        ' Every target in this branch ends with the source line erased.
                        line.Erase()
                        SupGenEditor.ProgressBump(SupGenEditor.ActEdt)
                    Next

                    SupGenEditor.ProgressStop(SupGenEditor.ActEdt)
                    tr.Commit()
                End Using


            ' Lightweight polylines can become an arc, a circle, an ellipse, a face, an mline, a
            ' solid or a spline. The choice is remembered under PlnOpt.
            Case "Polyline"
                Dim secOptions As New Bricscad.EditorInput.PromptKeywordOptions("" & vbCrLf & "DS> Convert " & typeResult.StringResult & " To:")
                With secOptions
                    .Keywords.Add("Arc")
                    .Keywords.Add("Circle")
                    .Keywords.Add("Ellipse")
                    .Keywords.Add("Face")
                    .Keywords.Add("Mline")
                    ' The capital O marks O as this keyword's typed shortcut, which keeps it apart
                    ' from Spline's S.
                    .Keywords.Add("sOlid")
                    .Keywords.Add("Spline")
                    .Keywords.Default = CType(SupGenRegistry.RegGetValue("ZalvaVio", jobKey, "PlnOpt", "Arc"), String)
                End With
                Dim secResult = SupGenEditor.ActEdt.GetKeywords(secOptions)

                If (secResult.Status <> Bricscad.EditorInput.PromptStatus.OK) Then Exit Sub
                SupGenRegistry.RegPutValue("ZalvaVio", jobKey, "PlnOpt", secResult.StringResult)

                Dim flt As New List(Of Teigha.DatabaseServices.TypedValue)
                ' Only LWPOLYLINE entities pass the filter; older 2D and 3D polyline entities are
                ' not selected.
                flt.Add(New Teigha.DatabaseServices.TypedValue(Teigha.DatabaseServices.DxfCode.Start, "LWPOLYLINE"))
                Dim sFilter = New Bricscad.EditorInput.SelectionFilter(flt.ToArray)

                Dim sResult = SupGenEditor.ActEdt.GetSelection(sFilter)
                If (sResult.Status <> Bricscad.EditorInput.PromptStatus.OK) Then Exit Sub

                Using tr As Teigha.DatabaseServices.Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
                    Dim btr = CType(tr.GetObject(SupExtDatabase.ActDbs.CurrentSpaceId, Teigha.DatabaseServices.OpenMode.ForWrite), Teigha.DatabaseServices.BlockTableRecord)

                    SupGenEditor.ProgressInit(SupGenEditor.ActEdt, "Processing: ", sResult.Value.GetObjectIds.Length)
                    For Each id As Teigha.DatabaseServices.ObjectId In sResult.Value.GetObjectIds
                        Dim pline = CType(id.GetObject(Teigha.DatabaseServices.OpenMode.ForWrite), Teigha.DatabaseServices.Polyline)
                        ' The points are computed once per polyline. The Arc and Circle targets
                        ' replace them with a copy flattened to Z 0.
                        Dim pts = SupGenEntity.Points(pline, -1)

                        Select Case secResult.StringResult

                            Case "Arc"
                                ' Three points are taken from the polyline: the first, the middle
                                ' by integer division, and the last. With 7 points they are
                                ' indexes 0, 3 and 6; with 8 points they are 0, 4 and 7.
                                pts = SupGenPoint3d.Flattened(pts, 0)
                                Dim a = pts.Item(0)
                                Dim b = pts.Item(pts.Count \ 2)
                                Dim c = pts.Item(pts.Count - 1)

                                ' The arc runs through those three points, and all other vertices
                                ' are ignored.
                                Dim arc As New Teigha.Geometry.CircularArc3d(a, b, c)
                                Dim tmp = SupGenCircularArc.ToArc(arc)
                                tmp.SetPropertiesFrom(pline)
                                btr.AppendEntity(tmp)
                                tr.AddNewlyCreatedDBObject(tmp, True)
                                pline.SwapIdWith(tmp.ObjectId, True, True)

                            Case "3dpoly"


                            Case "Circle"
                                pts = SupGenPoint3d.Flattened(pts, 0)
                                Dim a = pts.Item(0)
                                Dim b = pts.Item(pts.Count \ 2)
                                Dim c = pts.Item(pts.Count - 1)

                                Dim arc As New Teigha.Geometry.CircularArc3d(a, b, c)

                                ' The same three-point fit is used for the circle, but only its
                                ' center and radius are kept. AddCircle returns an id that is
                                ' opened for write here so properties can be copied.
                                Dim tmp = CType(SupGenBlockRec.AddCircle(btr, arc.Center, arc.Radius).GetObject(Teigha.DatabaseServices.OpenMode.ForWrite), Teigha.DatabaseServices.Circle)
                                tmp.SetPropertiesFrom(pline)
                                pline.SwapIdWith(tmp.ObjectId, True, True)

                            Case "Ellipse"
                                ' The centroid becomes the ellipse center. The loop then finds the
                                ' nearest and farthest polyline points from it.
                                Dim centerPoint = SupGenPoint3d.Centroid(pts, SupGenPoint3d.CentroidMethod.Standard)
                                Dim maxDist As Double = Double.MinValue
                                Dim minDist As Double = Double.MaxValue

                                Dim minPoint As Teigha.Geometry.Point3d
                                Dim maxPoint As Teigha.Geometry.Point3d

                                For Each pt In pts
                                    Dim dist = SupGenPoint3d.DistanceTo(centerPoint, pt, False)
                                    If (dist < minDist) Then
                                        minPoint = pt
                                        minDist = dist
                                    End If
                                    If (dist > maxDist) Then
                                        maxPoint = pt
                                        maxDist = dist
                                    End If
                                Next

                                ' The direction and length from the center to the farthest point
                                ' become the major axis.
                                Dim v02 = centerPoint.GetVectorTo(maxPoint)

                                Dim r = centerPoint.DistanceTo(maxPoint)
                                ' The radius ratio is nearest distance over farthest distance. For
                                ' example, farthest 10 and nearest 4 give a major axis of length
                                ' 10 and a ratio of 0.4.
                                Dim rt = SupGenDouble.DivideBy(minDist, r)

                                Dim tmp = SupGenBlockRec.AddEllipse(btr, centerPoint, v02, rt)
                                tmp.SetPropertiesFrom(pline)
                                pline.SwapIdWith(tmp.ObjectId, True, True)
                            Case "Face"
                                ' Only the first four points become face corners, and any further
                                ' points are ignored.
                                If (pts.Count >= 4) Then
                                    Dim tmp = SupGenBlockRec.AddFace(btr, pts.Item(0), pts.Item(1), pts.Item(2), pts.Item(3))
                                    tmp.SetPropertiesFrom(pline)
                                    pline.SwapIdWith(tmp.ObjectId, True, True)
                                Else
                                    SupGenEditor.ProgressBump(SupGenEditor.ActEdt)
                                    ' Polylines with fewer than four points bump the progress and
                                    ' use Continue For, which skips the Erase below. The source
                                    ' polyline therefore stays in the drawing.
                                    Continue For
                                End If
                            Case "Mline"
                                Dim tmp = SupGenBlockRec.AddMline(btr, pts)
                                tmp.SetPropertiesFrom(pline)
                                ' A positive constant width becomes the mline scale. Zero width
                                ' keeps the scale that AddMline set.
                                If (pline.ConstantWidth > 0) Then tmp.Scale = pline.ConstantWidth
                                pline.SwapIdWith(tmp.ObjectId, True, True)
                            Case "sOlid"
                                If (pts.Count >= 4) Then
                                    Dim tmp = SupGenBlockRec.AddSolid(btr, pts)
                                    tmp.SetPropertiesFrom(pline)
                                    pline.SwapIdWith(tmp.ObjectId, True, True)
                                Else
                                    SupGenEditor.ProgressBump(SupGenEditor.ActEdt)
                                    Continue For
                                End If
                            Case "Spline"
                                Dim tmp = SupGenBlockRec.AddSpline(btr, pts)
                                tmp.SetPropertiesFrom(pline)
                                pline.SwapIdWith(tmp.ObjectId, True, True)
                        End Select

                        ' The source is erased last, after any SwapIdWith has moved its id to the
                        ' replacement.
                        pline.Erase()
                        SupGenEditor.ProgressBump(SupGenEditor.ActEdt)
                    Next

                    SupGenEditor.ProgressStop(SupGenEditor.ActEdt)
                    tr.Commit()
                End Using

            ' A spline can become an mline or a lightweight polyline. The choice is remembered
            ' under SplOpt.
            Case "Spline"
                Dim secOptions As New Bricscad.EditorInput.PromptKeywordOptions("" & vbCrLf & "DS> Convert " & typeResult.StringResult & " To:")
                With secOptions
                    .Keywords.Add("Mline")
                    .Keywords.Add("Polyline")
                    .Keywords.Default = CType(SupGenRegistry.RegGetValue("ZalvaVio", jobKey, "SplOpt", "Mline"), String)
                End With
                Dim secResult = SupGenEditor.ActEdt.GetKeywords(secOptions)

                If (secResult.Status <> Bricscad.EditorInput.PromptStatus.OK) Then Exit Sub
                SupGenRegistry.RegPutValue("ZalvaVio", jobKey, "SplOpt", secResult.StringResult)

                Dim flt As New List(Of Teigha.DatabaseServices.TypedValue)
                flt.Add(New Teigha.DatabaseServices.TypedValue(Teigha.DatabaseServices.DxfCode.Start, "SPLINE"))
                Dim sFilter = New Bricscad.EditorInput.SelectionFilter(flt.ToArray)

                Dim sResult = SupGenEditor.ActEdt.GetSelection(sFilter)
                If (sResult.Status <> Bricscad.EditorInput.PromptStatus.OK) Then Exit Sub

                ' An interval of 0 is allowed and negative values are refused. Only2d measures
                ' picked distances in the XY plane, and the default is the last stored interval,
                ' SplInt.
                Dim distOptions As New Bricscad.EditorInput.PromptDistanceOptions("" & vbCrLf & "DS> Vertex Interval (0.0 for Control Points)")
                With distOptions
                    .AllowZero = True
                    .AllowNegative = False
                    .DefaultValue = CType(SupGenRegistry.RegGetValue("ZalvaVio", jobKey, "SplInt", 0.0), Double)
                    .Only2d = True
                End With
                Dim distResult = SupGenEditor.ActEdt.GetDistance(distOptions)

                ' The interval is stored only after it has been accepted, and it applies to every
                ' spline in the selection.
                If (distResult.Status <> Bricscad.EditorInput.PromptStatus.OK) Then Exit Sub
                SupGenRegistry.RegPutValue("ZalvaVio", jobKey, "SplInt", distResult.Value)

                Using tr As Teigha.DatabaseServices.Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
                    Dim btr = CType(tr.GetObject(SupExtDatabase.ActDbs.CurrentSpaceId, Teigha.DatabaseServices.OpenMode.ForWrite), Teigha.DatabaseServices.BlockTableRecord)

                    Dim ids = New List(Of Teigha.DatabaseServices.ObjectId)(sResult.Value.GetObjectIds)

                    SupGenEditor.ProgressInit(SupGenEditor.ActEdt, "Processing: ", ids.Count)
                    For Each id As Teigha.DatabaseServices.ObjectId In ids
                        Dim pts = New List(Of Teigha.Geometry.Point3d)
                        ' The two True arguments also open erased objects and allow opening for
                        ' write on a locked layer, so a spline on a locked layer is not skipped.
                        Dim spline = CType(id.GetObject(Teigha.DatabaseServices.OpenMode.ForWrite, True, True), Teigha.DatabaseServices.Spline)

                        ' An interval of exactly 0 takes points from SupGenObjectId.GetPoints. Any
                        ' other value is passed to SupGenEntity.Points as the sampling interval.
                        If distResult.Value = 0.0 Then
                            pts = SupGenObjectId.GetPoints(spline.ObjectId)
                        Else
                            pts = SupGenEntity.Points(spline, distResult.Value)
                        End If

                        Select Case secResult.StringResult
                            Case "Mline"
                                Dim mline = SupGenBlockRec.AddMline(btr, pts)
                                mline.SetPropertiesFrom(spline)
                                spline.SwapIdWith(mline.ObjectId, True, True)
                            Case "Polyline"
                                Dim pline = SupGenBlockRec.AddLwPolyline(btr, pts, Nothing)
                                pline.SetPropertiesFrom(spline)
                                spline.SwapIdWith(pline.ObjectId, True, True)
                        End Select

                        ' The progress bump comes before the Erase here, the reverse of the Line
                        ' and Polyline loops. The order has no effect on the result.
                        SupGenEditor.ProgressBump(SupGenEditor.ActEdt)
                        spline.Erase()
                    Next

                    SupGenEditor.ProgressStop(SupGenEditor.ActEdt)
                    tr.Commit()
                End Using

        End Select

    End Sub

#End Region

End Module
