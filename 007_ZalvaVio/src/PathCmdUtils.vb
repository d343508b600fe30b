' Provides four editor commands over linear figures: auditing them, breaking them, closing them
' and converting them to another entity type. Each command clears command help, asks for a
' selection filtered by entity type, then asks for a keyword. Audit, Break and Close save the
' chosen keyword in the registry and offer it as the default on the next run. Vertex data comes
' from GenFigures.GetData and goes through the Vertex3dList helpers to produce points, which the
' commands test, break at or rebuild from. All database work runs inside transactions on the
' active database, and each transaction is committed at its end.
Imports Bricscad.EditorInput
Imports Teigha.Geometry
Imports Teigha.DatabaseServices
Imports Bricscad.ApplicationServices
Imports Teigha.Runtime

Partial Public Module PathCmdUtils
    ''' <summary>
    ''' Runs each check that the option allows on every selected entity and collects failures as
    ''' pairs of label and extents. The labels are drawn only after the transaction has closed, so
    ''' all reading is finished before any marker appears.
    ''' </summary>
    Public Sub Audit()

        ' Clears graphics drawn earlier before the new dot and text markers are drawn.
        SupExtEditor.DrawClear(SupExtEditor.ActEdt())
        SupExtEditor.SetCommandHelp(SupExtEditor.ActEdt(), "")
        SupExtEditor.ActEdt.WriteMessage(vbLf & "DS> Select Figures ...")

        Dim Filtlist As New List(Of Teigha.DatabaseServices.TypedValue)
        ' DxfCode.Start matches any of the comma-separated DXF names, and POLYLINE covers both
        ' heavy 2D and 3D polylines.
        Filtlist.Add(New Teigha.DatabaseServices.TypedValue(DxfCode.Start, "ARC,LINE,MLINE,POLYLINE,LWPOLYLINE,SPLINE"))
        Dim FilObj As New SelectionFilter(Filtlist.ToArray)
        Dim PrSelRes As PromptSelectionResult = SupExtEditor.ActEdt.GetSelection(FilObj)
        ' A cancelled or empty selection ends the command before any prompt or registry access.
        If PrSelRes.Status <> PromptStatus.OK Then Exit Sub
        Dim Pkos As PromptKeywordOptions = New PromptKeywordOptions(vbCrLf & "DS> Option:")
        Pkos.Keywords.Add("All")
        Pkos.Keywords.Add("Closing")
        Pkos.Keywords.Add("Duplicates")
        Pkos.Keywords.Add("Intersects")
        Pkos.Keywords.Add("Region")

        ' Falls back to "All" when the registry holds no value; the line after the prompt writes
        ' the answer back, so the last choice becomes the next default.
        Pkos.Keywords.Default = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", "FigGeoAud", "PriOpt", "All")
        Dim PrRes As PromptResult = SupExtEditor.ActEdt.GetKeywords(Pkos)
        ' Both OK and Keyword statuses are accepted; anything else, such as a cancel, exits before
        ' the registry is updated.
        If PrRes.Status <> PromptStatus.OK And PrRes.Status <> PromptStatus.Keyword Then Exit Sub
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", "FigGeoAud", "PriOpt", PrRes.StringResult)

        Dim KwrOpt As String = PrRes.StringResult
        Dim LstErr As New List(Of KeyValuePair(Of String, Extents3d))

        Using Tx As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
            For Each SelID As ObjectId In PrSelRes.Value.GetObjectIds
                ' Reset for each entity, so one figure's hits never flag the next figure.
                Dim Isinters As Boolean = False

                Dim Enti As Entity = SelID.GetObject(OpenMode.ForRead)
                ' The vertex list drives the closure and duplicate checks, while the point list
                ' from Points(Enti, -1) is read as consecutive segments for the intersection test.
                Dim LstVrt As List(Of Vertex3d) = GenFigures.GetData(Enti)
                Dim LstPnt As List(Of Point3d) = SupExtEntity.Points(Enti, -1)

                If KwrOpt = "All" Or KwrOpt = "Closing" Then
                    ' Only figures not flagged as closed are tested, so a closed entity never gets
                    ' this label.
                    If Not SupExtEntity.IsClosed(Enti) And Vertex3dList.ClosesBad(LstVrt) Then
                        LstErr.Add(New KeyValuePair(Of String, Extents3d)("Improperly\PClosed\PFigure", Enti.GeometricExtents))
                    End If
                End If

                If KwrOpt = "All" Or KwrOpt = "Duplicates" Then
                    If Vertex3dList.HasDuplicates(LstVrt) Then
                        LstErr.Add(New KeyValuePair(Of String, Extents3d)("Duplicate\PVertices\PDetected", Enti.GeometricExtents))
                    End If
                End If

                ' Compares every segment with every segment, including itself and its neighbours;
                ' n points give n-1 segments and (n-1)² calls, and each crossing pair is visited
                ' twice, so the same dot is drawn twice.
                If KwrOpt = "All" Or KwrOpt = "Intersects" Then
                    Dim PntInt As Point3d = Point3d.Origin
                    ' Only the PntIntDirDir result codes 1, 3 and 4 count as hits; all other codes
                    ' are ignored.
                    Dim LstPos As New List(Of Integer)({1, 3, 4})
                    For I1 As Integer = 0 To LstPnt.Count - 2
                        Dim Pnt10 As Point3d = LstPnt(I1 + 0)
                        Dim Pnt11 As Point3d = LstPnt(I1 + 1)
                        For I2 = 0 To LstPnt.Count - 2
                            Dim Pnt20 As Point3d = LstPnt(I2 + 0)
                            Dim Pnt21 As Point3d = LstPnt(I2 + 1)
                            ' PntInt is the point drawn as a dot when this pair counts as a hit.
                            Dim IntTyp As Integer = SupExtMath.PntIntDirDir(Pnt10, Pnt11, Pnt20, Pnt21, PntInt)
                            If LstPos.Contains(IntTyp) Then
                                If IntTyp = 1 Then
                                    SupExtEditor.DrawDot(SupExtEditor.ActEdt, PntInt, 10)
                                    Isinters = True
                                ElseIf (IntTyp = 3 Or IntTyp = 4) Then
                                    ' For codes 3 and 4, segments that follow each other in
                                    ' sequence (end of one equals start of the other) are not
                                    ' counted, so the shared vertex of neighbouring segments is
                                    ' not reported as a crossing.
                                    If Not Pnt11.Equals(Pnt20) AndAlso Not Pnt10.Equals(Pnt21) Then
                                        SupExtEditor.DrawDot(SupExtEditor.ActEdt, PntInt, 10)
                                        Isinters = True
                                    End If
                                End If
                            End If
                        Next
                    Next
                    ' An entity gets one label however many hits it had.
                    If Isinters = True Then
                        LstErr.Add(New KeyValuePair(Of String, Extents3d)("Self\PIntersecting\PFigure", Enti.GeometricExtents))
                    End If
                End If

                ' Builds a region from the single entity and disposes it at once, so nothing is
                ' added to the drawing; any exception from CreateFromCurves becomes a failure
                ' entry.
                If KwrOpt = "All" Or KwrOpt = "Region" Then
                    Dim Col As New DBObjectCollection
                    Col.Add(Enti)
                    Try
                        Teigha.DatabaseServices.Region.CreateFromCurves(Col).Dispose()
                    Catch ex As System.Exception
                        LstErr.Add(New KeyValuePair(Of String, Extents3d)("Region\PCheck\PFailed", Enti.GeometricExtents))
                    End Try
                End If
            Next
            Tx.Commit()
        End Using
        ' Each label is centred on its entity's extents at the drawing text size, so an entity
        ' that fails several checks gets overlapping labels at the same spot.
        If LstErr.Count > 0 Then
            For Each Pr As KeyValuePair(Of String, Extents3d) In LstErr
                SupExtEditor.DrawText(SupExtEditor.ActEdt, SupExtExtents3d.Center(Pr.Value), Pr.Key, SupExtDatabase.ActDbs.Textsize, 0, 1)
            Next
            SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Use the REGENALL command to remove markers.", True)
        Else
            SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> No errors detected in selected geometry.", True)
        End If
    End Sub

    ''' <summary>
    ''' Computes break points per mode and passes them to SupExtEntity.Break. Distance and Elevation
    ''' use one transaction per entity, while Surface and Vertices share one transaction for the
    ''' whole selection.
    ''' </summary>
    Public Sub Break()
        SupExtEditor.SetCommandHelp(SupExtEditor.ActEdt(), "")
        SupExtEditor.ActEdt.WriteMessage(vbLf & "DS> Select Figures ...")

        Dim Filtlist As New List(Of Teigha.DatabaseServices.TypedValue)
        Filtlist.Add(New Teigha.DatabaseServices.TypedValue(DxfCode.Start, "ARC,LINE,MLINE,POLYLINE,LWPOLYLINE,SPLINE"))
        Dim FilObj As New SelectionFilter(Filtlist.ToArray)
        Dim PrSelRes As PromptSelectionResult = SupExtEditor.ActEdt.GetSelection(FilObj)
        If PrSelRes.Status <> PromptStatus.OK Then Exit Sub

        Dim Pkos As PromptKeywordOptions = New PromptKeywordOptions(vbCrLf & "DS> Option:")
        Pkos.Keywords.Add("Distance")
        Pkos.Keywords.Add("Elevation")
        Pkos.Keywords.Add("Surface")
        Pkos.Keywords.Add("Vertices")

        Pkos.Keywords.Default = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", "FigBrkElv", "PriOpt", "Elevation")
        Dim PrRes As PromptResult = SupExtEditor.ActEdt.GetKeywords(Pkos)
        If PrRes.Status <> PromptStatus.OK And PrRes.Status <> PromptStatus.Keyword Then Exit Sub
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", "FigBrkElv", "PriOpt", PrRes.StringResult)

        Select Case PrRes.StringResult
            Case "Distance"
                Dim Pdos As New PromptDoubleOptions(vbCrLf & "DS> Break Distance:")
                ' Zero is refused because it is used as the loop step below, and a zero step would
                ' never advance.
                Pdos.AllowZero = False
                Dim Pdor As PromptDoubleResult = SupExtEditor.ActEdt.GetDouble(Pdos)
                If Pdor.Status <> PromptStatus.OK Then Exit Select
                For Each SelID As ObjectId In PrSelRes.Value.GetObjectIds

                    Dim LstPnt As New List(Of Point3d)
                    Using Tx As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
                        Dim Enti As Entity = SelID.GetObject(OpenMode.ForRead)
                        Dim Crv As Curve = TryCast(Enti, Curve)
                        ' Entities that do not derive from Curve are skipped; leaving the Using
                        ' block disposes the transaction without committing it.
                        If Crv Is Nothing Then Continue For
                        ' Steps along the 2D length, e.g. step 10 on length 35 gives distances 10,
                        ' 20 and 30, so the end point is only included when the length is an exact
                        ' multiple of the step.
                        For TmpDst As Double = Pdor.Value To SupExtCurve.Length2D(Crv) Step Pdor.Value
                            LstPnt.Add(Crv.GetPointAtDist(TmpDst))
                        Next
                        SupExtEntity.Break(Enti, LstPnt, True)
                        Tx.Commit()
                    End Using
                Next

            Case "Elevation"
                Dim Pdos As New PromptDoubleOptions(vbCrLf & "DS> Break Elevation:")
                Dim Pdor As PromptDoubleResult = SupExtEditor.ActEdt.GetDouble(Pdos)
                If Pdor.Status <> PromptStatus.OK Then Exit Select
                For Each SelID As ObjectId In PrSelRes.Value.GetObjectIds
                    Dim LstPnt As New List(Of Point3d)
                    Using Tx As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
                        Dim Enti As Entity = SelID.GetObject(OpenMode.ForRead)
                        Dim LstPos As List(Of Point3d) = Vertex3dList.Points(GenFigures.GetData(Enti))

                        ' A flat figure yields no points, but Break is still called below with the
                        ' empty list.
                        If Not SupExtPoint3d.IsFlat(LstPos, -1) Then
                            ' For a closed figure the first point is repeated, so the closing
                            ' segment is tested too.
                            If SupExtEntity.IsClosed(Enti) Then
                                LstPos.Add(LstPos.Item(0))
                            End If
                            For I = 0 To LstPos.Count - 2
                                Dim Pnt0 As Point3d = LstPos.Item(I + 0)
                                Dim Pnt1 As Point3d = LstPos.Item(I + 1)
                                ' A segment qualifies when the elevation lies between its end
                                ' heights, e.g. Z 100 to 110 for elevation 104 but not Z 110 to
                                ' 120; DistOnLine turns the elevation into a distance that
                                ' PntOnLine turns into the point.
                                If DotNetSupp.GenDouble.Between(Pdor.Value, Pnt0.Z, Pnt1.Z) Then
                                    Dim Dst As Double = SupExtPoint3d.DistOnLine(Pnt0, Pnt1, Pdor.Value)
                                    Dim Pnt As Point3d = SupExtMath.PntOnLine(Pnt0, Pnt1, Dst)
                                    LstPnt.Add(Pnt)
                                End If
                            Next
                        End If
                        SupExtEntity.Break(Enti, LstPnt, True)
                        Tx.Commit()
                    End Using
                Next
            Case "Surface"
                Dim Lstins As New List(Of Point3d)
                Using Tx As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
                    ' The surface is picked inside the open transaction; if the returned name is
                    ' not valid, nothing is broken but the transaction is still committed.
                    Dim Sfc As String = Surfaces.EditorSelect()
                    If DotNetSupp.GenStrings.IsValid(Sfc) Then
                        For Each SelID As ObjectId In PrSelRes.Value.GetObjectIds
                            ' The list is shared across entities, so it is cleared before each
                            ' one. Unlike Elevation, no closing segment is added here for closed
                            ' figures.
                            Lstins.Clear()
                            Dim Enti As Entity = SelID.GetObject(OpenMode.ForRead)
                            Dim LstPos As List(Of Point3d) = Vertex3dList.Points(GenFigures.GetData(Enti))
                            For I1 = 0 To LstPos.Count - 2
                                Dim Pnt0 As Point3d = LstPos.Item(I1 + 0)
                                Dim Pnt1 As Point3d = LstPos.Item(I1 + 1)
                                Dim Pnti As Point3d = Surfaces.Intersection(Sfc, Pnt0, Pnt1)
                                If SupExtPoint3d.IsValid(Pnti) Then Lstins.Add(Pnti)
                            Next
                            SupExtEntity.Break(Enti, Lstins, True)
                        Next
                    End If
                    Tx.Commit()
                End Using
            Case "Vertices"
                Using Tx As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
                    For Each SelID As ObjectId In PrSelRes.Value.GetObjectIds
                        Dim Enti As Entity = SelID.GetObject(OpenMode.ForRead)
                        ' Breaks at every vertex position of the figure.
                        Dim LstPos As List(Of Point3d) = Vertex3dList.Points(GenFigures.GetData(Enti))
                        SupExtEntity.Break(Enti, LstPos, True)
                    Next
                    Tx.Commit()
                End Using
        End Select
    End Sub

    ''' <summary>
    ''' The filter leaves out ARC and LINE and passes each selected id to FigClose, with the
    ''' Building flag set from the keyword.
    ''' </summary>
    Public Sub Close()
        SupExtEditor.SetCommandHelp(SupExtEditor.ActEdt, "")
        SupExtEditor.ActEdt.WriteMessage(vbLf & "DS> Select Figures ...")

        Dim Filtlist As New List(Of Teigha.DatabaseServices.TypedValue)
        Filtlist.Add(New Teigha.DatabaseServices.TypedValue(DxfCode.Start, "MLINE,POLYLINE,LWPOLYLINE,SPLINE"))
        Dim FilObj As New SelectionFilter(Filtlist.ToArray)
        Dim PrSelRes As PromptSelectionResult = SupExtEditor.ActEdt.GetSelection(FilObj)
        If PrSelRes.Status <> PromptStatus.OK Then Exit Sub
        Dim Pkos As PromptKeywordOptions = New PromptKeywordOptions(vbCrLf & "DS> Close Option ")
        Pkos.Keywords.Add("Building")
        Pkos.Keywords.Add("Standard")
        Pkos.Keywords.Default = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", "FigEdtCls", "ClsOpt", "Standard")
        Dim PrRes As PromptResult = SupExtEditor.ActEdt.GetKeywords(Pkos)
        ' Only status OK is accepted here, unlike Audit and Break.
        If PrRes.Status <> PromptStatus.OK Then Exit Sub
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", "FigEdtCls", "ClsOpt", PrRes.StringResult)

        Using Tx As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
            For Each Sid As ObjectId In PrSelRes.Value.GetObjectIds
                GenFigures.FigClose(Sid, (PrRes.StringResult = "Building"))
            Next
            Tx.Commit()
        End Using

    End Sub
    ''' <summary>
    ''' A first pass reports the selected types. A second pass builds a new entity of the chosen
    ''' type from each source's vertex data, appends it to model space, and records the source id.
    ''' The recorded sources are erased when DELOBJ is positive.
    ''' </summary>
    Public Sub Convert()
        SupExtEditor.SetCommandHelp(SupExtEditor.ActEdt, "")
        SupExtEditor.ActEdt.WriteMessage(vbLf & "DS> Select Figures ...")

        Dim Filtlist As New List(Of Teigha.DatabaseServices.TypedValue)
        Filtlist.Add(New Teigha.DatabaseServices.TypedValue(DxfCode.Start, "ARC,LINE,MLINE,POLYLINE,LWPOLYLINE,SPLINE"))
        Dim FilObj As New SelectionFilter(Filtlist.ToArray)
        Dim PrSelRes As PromptSelectionResult = SupExtEditor.ActEdt.GetSelection(FilObj)
        If PrSelRes.Status <> PromptStatus.OK Then Exit Sub
        Dim LstTyp As New List(Of String)
        ' Reused by both transactions, so the second pass works on the same ids in the same order.
        Dim Idcol As New ObjectIdCollection(PrSelRes.Value.GetObjectIds)
        Using Tx As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
            For Each Sid As ObjectId In Idcol
                Dim Entity As Entity = Tx.GetObject(Sid, OpenMode.ForRead)
                ' Collects each entity's runtime type name, which is echoed joined by commas
                ' before the target type is asked for.
                DotNetSupp.GenStrings.CheckAdd(LstTyp, DotNetSupp.GenStrings.SplitLast(Entity.GetType.ToString, ""))
            Next
            Tx.Commit()
        End Using

        SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Selected Types: " & DotNetSupp.GenStrings.Joined(LstTyp, ","), True)

        Dim Pkos As PromptKeywordOptions = New PromptKeywordOptions(vbCrLf & "DS> Convert to ")
        Pkos.Keywords.Add("2dPoly")
        Pkos.Keywords.Add("3dPoly")
        Pkos.Keywords.Add("Mline")
        Pkos.Keywords.Add("Spline")
        ' Fixed default; this choice is not stored in the registry.
        Pkos.Keywords.Default = "2dPoly"
        Dim PrRes As PromptResult = SupExtEditor.ActEdt.GetKeywords(Pkos)
        If PrRes.Status <> PromptStatus.OK Then Exit Sub

        Dim LstNew As New List(Of Teigha.DatabaseServices.ObjectId)
        Using Tx As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
            Dim Btr As BlockTableRecord = SupExtDatabase.ModelSpace(SupExtDatabase.ActDbs, OpenMode.ForWrite)
            For Each Sid As ObjectId In Idcol
                Dim Entity As Entity = Tx.GetObject(Sid, OpenMode.ForWrite)
                Dim LstVrt As List(Of Vertex3d) = GenFigures.GetData(Entity)
                Dim Closed As Boolean = SupExtEntity.IsClosed(Entity)
                ' ToUpper makes the keyword match independent of case.
                Select Case PrRes.StringResult.ToUpper
                    Case "2DPOLY"
                        ' Entities already of the target class are skipped and not added to
                        ' LstNew, so they are never erased.
                        If Entity.GetType.Name.ToUpper = "POLYLINE" Then Continue For
                        ' Disposing the wrapper after it is added to the transaction leaves the
                        ' new polyline in the drawing.
                        Using Plnn As New Polyline(LstVrt.Count)
                            Plnn.SetPropertiesFrom(Entity)
                            For I = 0 To LstVrt.Count - 1
                                ' To2D drops Z and widths are set to 0, but bulges are carried
                                ' over, so arcs survive.
                                Plnn.AddVertexAt(I, SupExtPoint3d.To2D(LstVrt.Item(I).Point), LstVrt.Item(I).Bulge, 0, 0)
                            Next
                            Plnn.Closed = Closed
                            ' Generates the linetype pattern continuously across vertices instead
                            ' of restarting it at each one.
                            Plnn.Plinegen = True
                            Btr.AppendEntity(Plnn)
                            Tx.AddNewlyCreatedDBObject(Plnn, True)
                        End Using
                        LstNew.Add(Sid)
                    Case "3DPOLY"
                        If Entity.GetType.Name.ToUpper = "POLYLINE3D" Then Continue For
                        Using Plnn3d As New Polyline3d(Poly3dType.SimplePoly, Vertex3dList.ToCollection(LstVrt), Closed)
                            Plnn3d.SetPropertiesFrom(Entity)
                            Btr.AppendEntity(Plnn3d)
                            Tx.AddNewlyCreatedDBObject(Plnn3d, True)
                            ' Vertex data is written after the polyline is in model space and
                            ' registered with the transaction.
                            GenFigures.SetData(Plnn3d, LstVrt)
                        End Using
                        LstNew.Add(Sid)
                    Case "MLINE"
                        If Entity.GetType.Name.ToUpper = "MLINE" Then Continue For
                        Using Mlin As New Mline
                            Mlin.SetPropertiesFrom(Entity)
                            ' Uses the current multiline style and CMLSCALE with a Z-axis normal;
                            ' only points are appended, so bulges are lost.
                            Mlin.Style = SupExtDatabase.ActDbs.CmlstyleID
                            Mlin.Scale = Application.GetSystemVariable("CMLSCALE")
                            Mlin.Normal = Vector3d.ZAxis
                            For I = 0 To LstVrt.Count - 1
                                Mlin.AppendSegment(LstVrt.Item(I).Point)
                            Next
                            Mlin.IsClosed = Closed
                            Btr.AppendEntity(Mlin)
                            Tx.AddNewlyCreatedDBObject(Mlin, True)
                        End Using
                        LstNew.Add(Sid)
                    Case "SPLINE"
                        If Not Entity.GetType.Name.ToUpper = "SPLINE" Then
                            ' Fits a spline of order 4 with zero fit tolerance through the vertex
                            ' points; bulges are not used.
                            Using Sple As New Spline(Vertex3dList.ToCollection(LstVrt), 4, 0)
                                Sple.SetPropertiesFrom(Entity)
                                Btr.AppendEntity(Sple)
                                Tx.AddNewlyCreatedDBObject(Sple, True)
                            End Using
                            LstNew.Add(Sid)
                        End If
                End Select
            Next
            ' With DELOBJ at 0 the sources stay in the drawing next to the new entities; otherwise
            ' every converted source is erased.
            If Application.GetSystemVariable("DELOBJ") > 0 Then
                SupExtDatabase.ObjectErase(SupExtDatabase.ActDbs, LstNew)
            End If
            Tx.Commit()
        End Using
    End Sub


End Module
