' Adds a command that scales the selected drawing entities relative to a base point, with separate
' X, Y and Z factors. The user picks entities of the filtered types, then a base point, then three
' factors that are seeded from the registry. Runs with no effect, or with equal factors, end
' early, and only the remaining runs store their factors as the next defaults. A single
' transaction then opens each entity and picks a branch by its runtime class name. Point-based
' geometry has each defining point passed through SupExtPoint3d.ScaleBy. Other entities are moved
' so that a reference point lands at its mapped position, and are then scaled uniformly by the
' single factor from SupExtScale3d.Average2d.
Imports Teigha.Runtime
Imports Teigha.DatabaseServices
Imports Teigha.Geometry

Imports Bricscad.EditorInput

Partial Public Module ObjCmdUtils

    ''' <summary>
    ''' Scale along the XYZ Axes, different scale factors allowed!
    ''' </summary>
    <CommandMethod("ZalvaVio", "ScaleXYZ", CommandFlags.UsePickSet Or CommandFlags.Redraw Or CommandFlags.Modal)>
    Public Sub ScaleXYZ()

        SupExtEditor.SetCommandHelp(SupExtEditor.ActEdt, "")

        'define the object selection filter, let the user select the objects
        Dim SelectionList As New List(Of TypedValue)
        ' The list uses DXF type names, while the Select Case below uses .NET class names. For
        ' example, INSERT arrives as BlockReference or MInsertBlock, POLYLINE as Polyline2d,
        ' Polyline3d or PolygonMesh, TEXT as DBText, and IMAGE as RasterImage. Types such as
        ' LEADER and TOLERANCE have no case of their own and are handled by Case Else.
        SelectionList.Add(New TypedValue(DxfCode.Start, "3DFACE,ARC,CIRCLE,DIMENSION,ELLIPSE,HATCH,IMAGE,INSERT,LEADER,LINE,LWPOLYLINE,MULTILEADER,MLINE,MTEXT,POINT,POLYLINE,REGION,SOLID,SPLINE,ACAD_TABLE,TEXT,TOLERANCE,TRACE"))
        Dim SelectionFilter As SelectionFilter = New SelectionFilter(SelectionList.ToArray)
        ' Because the command has UsePickSet, objects that were already selected can be used. A
        ' cancel or an empty pick stops the command before any prompts for the base point or the
        ' factors.
        Dim Selection As PromptSelectionResult = SupExtEditor.ActEdt.GetSelection(SelectionFilter)

        If Selection.Status <> PromptStatus.OK Then Return

        '0.0. get insert point
        Dim Options As New PromptPointOptions(vbCrLf & _
                                "DS> Base Point <" & _
                                "0.0,0.0,0.0" & _
                                ">:")
        Options.AllowNone = True
        Dim InsertionPickPoint As PromptPointResult = SupExtEditor.ActEdt.GetPoint(Options)
        If ((InsertionPickPoint.Status <> PromptStatus.OK) And (InsertionPickPoint.Status <> PromptStatus.None)) Then Return

        'get X, Y, Z scale factor values
        Dim PromptPValue1 As PromptDoubleOptions = _
            New PromptDoubleOptions(vbCrLf & _
                                    "DS> X-Scale Factor:")
        'get default value
        PromptPValue1.DefaultValue = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", "ObjSclXyz", "HorDef", 1.0)
        ' The value passed last, 1.0, is the fallback argument for the stored default. Any cancel
        ' at this prompt or the next two leaves the stored defaults unchanged.
        Dim NdHor As PromptDoubleResult = SupExtEditor.ActEdt.GetDouble(PromptPValue1)
        If NdHor.Status <> PromptStatus.OK Then Return

        Dim PromptPValue2 As PromptDoubleOptions = _
            New PromptDoubleOptions(vbCrLf & _
                                    "DS> Y-Scale Factor:")
        PromptPValue2.DefaultValue = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", "ObjSclXyz", "VerDef", 1.0)
        Dim NdVer As PromptDoubleResult = SupExtEditor.ActEdt.GetDouble(PromptPValue2)
        If NdVer.Status <> PromptStatus.OK Then Return

        Dim PromptPValue3 As PromptDoubleOptions = _
            New PromptDoubleOptions(vbCrLf & _
                                   "DS> Z-Scale Factor:")
        PromptPValue3.DefaultValue = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", "ObjSclXyz", "ElvDef", 1.0)
        Dim NdElev As PromptDoubleResult = SupExtEditor.ActEdt.GetDouble(PromptPValue3)
        If NdElev.Status <> PromptStatus.OK Then Return

        ' All three factors equal to 1.0 would change nothing. This check runs before the
        ' equal-factors test so that the user gets the more specific message.
        If ((NdHor.Value = 1.0) And (NdVer.Value = 1.0) And (NdElev.Value = 1.0)) Then
            SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> All scale factors at " & "1.0" & ", nothing to do!", True)
            Return
        End If

        ' Equal factors that are not 1.0, such as 2,2,2, are sent to the built-in SCALE command
        ' instead. So this command only continues when at least one factor differs from the
        ' others.
        If ((NdHor.Value = NdVer.Value) And (NdHor.Value = NdElev.Value)) Then
            SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> All scale factors are equal, use SCALE command!", True)
            Return
        End If

        'store default value
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", "ObjSclXyz", "HorDef", NdHor.Value)
        ' The defaults are written only here, after both early exits. A run that quits or does
        ' nothing therefore never overwrites the last useful factors.
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", "ObjSclXyz", "VerDef", NdVer.Value)
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", "ObjSclXyz", "ElvDef", NdElev.Value)

        ' This one Scale3d feeds every branch, both for the per-point mapping and for the single
        ' uniform factor that SupExtScale3d.Average2d derives from it.
        Dim ScalXYZ As Scale3d = New Scale3d(NdHor.Value, NdVer.Value, NdElev.Value)

        ' All entities are edited inside one transaction. Either the whole selection is committed
        ' together, or, if an exception leaves the Using block before Commit, nothing is.
        Using Trans As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction()

            '1.0. get all selected objects
            For Each ObjId As ObjectId In Selection.Value.GetObjectIds
                ' The last argument forces entities on locked layers to open for write, and erased
                ' objects are not opened. The branch is chosen by the exact class name, so a class
                ' name that is not listed goes to Case Else.
                Dim Ent As Entity = CType(Trans.GetObject(ObjId, OpenMode.ForWrite, False, True), Entity)
                Select Case Ent.GetType.Name
                    Case "Arc"
                        Dim KArc As Arc = CType(Ent, Arc)
                        ' The center is mapped per axis, but the radius gets one factor, because
                        ' an arc stays circular only under uniform scaling. The same holds for
                        ' Circle.
                        KArc.Center = SupExtPoint3d.ScaleBy(KArc.Center, InsertionPickPoint.Value, ScalXYZ)
                        KArc.Radius *= SupExtScale3d.Average2d(ScalXYZ)
                    Case "Circle"
                        Dim KCircle As Circle = CType(Ent, Circle)
                        KCircle.Center = SupExtPoint3d.ScaleBy(KCircle.Center, InsertionPickPoint.Value, ScalXYZ)
                        KCircle.Radius *= SupExtScale3d.Average2d(ScalXYZ)
                    Case "Dimension"
                        Dim MidPoint As Point3d = SupExtExtents3d.Center(Ent.GeometricExtents)
                        Dim MidScaled As Point3d = SupExtPoint3d.ScaleBy(MidPoint, InsertionPickPoint.Value, ScalXYZ)
                        ' The entity is first moved by the vector from the old extents center to
                        ' its mapped position, then scaled about that new point, which stays
                        ' fixed. For example, a center of (10,5,0) mapped to (20,5,0) gives a move
                        ' of (10,0,0), then scaling about (20,5,0). Swapping the two steps would
                        ' scale about the old center. Hatch, RasterImage, MLeader, Region and Case
                        ' Else use the same pattern.
                        Ent.TransformBy(Matrix3d.Displacement(MidPoint.GetVectorTo(MidScaled)))
                        Ent.TransformBy(Matrix3d.Scaling(SupExtScale3d.Average2d(ScalXYZ), MidScaled))
                    Case "Ellipse"
                        Dim KEllipse As Ellipse = CType(Ent, Ellipse)
                        KEllipse.Center = SupExtPoint3d.ScaleBy(KEllipse.Center, InsertionPickPoint.Value, ScalXYZ)
                        ' After its center is moved, the ellipse is scaled uniformly about the new
                        ' center, so its axis ratio is not changed by unequal factors.
                        KEllipse.TransformBy(Matrix3d.Scaling(SupExtScale3d.Average2d(ScalXYZ), KEllipse.Center))
                    Case "Face"
                        Dim KFace As Face = CType(Ent, Face)
                        For Ind As Integer = 0 To 3
                            ' All four corners are mapped, and each index is cast to Int16 to suit
                            ' the vertex accessor. A three-cornered face still has a stored fourth
                            ' corner, which is mapped the same way. Solid and Trace below follow
                            ' this pattern.
                            KFace.SetVertexAt(CType(Ind, Int16),
                                SupExtPoint3d.ScaleBy(KFace.GetVertexAt(CType(Ind, Int16)), InsertionPickPoint.Value, ScalXYZ))
                        Next
                    Case "Hatch"
                        Dim MidPoint As Point3d = SupExtExtents3d.Center(Ent.GeometricExtents)
                        Dim MidScaled As Point3d = SupExtPoint3d.ScaleBy(MidPoint, InsertionPickPoint.Value, ScalXYZ)
                        Ent.TransformBy(Matrix3d.Displacement(MidPoint.GetVectorTo(MidScaled)))
                        Ent.TransformBy(Matrix3d.Scaling(SupExtScale3d.Average2d(ScalXYZ), MidScaled))
                    Case "RasterImage"
                        Dim MidPoint As Point3d = SupExtExtents3d.Center(Ent.GeometricExtents)
                        Dim MidScaled As Point3d = SupExtPoint3d.ScaleBy(MidPoint, InsertionPickPoint.Value, ScalXYZ)
                        Ent.TransformBy(Matrix3d.Displacement(MidPoint.GetVectorTo(MidScaled)))
                        Ent.TransformBy(Matrix3d.Scaling(SupExtScale3d.Average2d(ScalXYZ), MidScaled))
                    Case "BlockReference"
                        Dim KBlockReference As BlockReference = CType(Ent, BlockReference)
                        ' The block's insertion point serves as the reference point instead of the
                        ' extents center, so the block is scaled about its own base after moving.
                        ' Table does the same with its Position.
                        Dim BasePoint As Point3d = KBlockReference.Position
                        Dim FinPoint As Point3d = SupExtPoint3d.ScaleBy(BasePoint, InsertionPickPoint.Value, ScalXYZ)
                        KBlockReference.TransformBy(Matrix3d.Displacement(BasePoint.GetVectorTo(FinPoint)))
                        KBlockReference.TransformBy(Matrix3d.Scaling(SupExtScale3d.Average2d(ScalXYZ), FinPoint))
                    Case "Line"
                        Dim KLine As Line = CType(Ent, Line)
                        ' Mapping both endpoints gives a line true per-axis scaling, since it is
                        ' fully defined by those two points.
                        KLine.StartPoint = SupExtPoint3d.ScaleBy(KLine.StartPoint, InsertionPickPoint.Value, ScalXYZ)
                        KLine.EndPoint = SupExtPoint3d.ScaleBy(KLine.EndPoint, InsertionPickPoint.Value, ScalXYZ)
                    Case "MInsertBlock"
                        Dim KMInsertBlock As MInsertBlock = CType(Ent, MInsertBlock)
                        KMInsertBlock.Position = SupExtPoint3d.ScaleBy(KMInsertBlock.Position, InsertionPickPoint.Value, ScalXYZ)
                        ' The insert's own per-axis scale factors are multiplied by the command's
                        ' factors. The row and column spacing, which are single lengths, get the
                        ' single factor.
                        KMInsertBlock.ScaleFactors *= ScalXYZ
                        KMInsertBlock.ColumnSpacing *= SupExtScale3d.Average2d(ScalXYZ)
                        KMInsertBlock.RowSpacing *= SupExtScale3d.Average2d(ScalXYZ)
                    Case "MLeader"
                        Dim MidPoint As Point3d = SupExtExtents3d.Center(Ent.GeometricExtents)
                        Dim MidScaled As Point3d = SupExtPoint3d.ScaleBy(MidPoint, InsertionPickPoint.Value, ScalXYZ)
                        Ent.TransformBy(Matrix3d.Displacement(MidPoint.GetVectorTo(MidScaled)))
                        Ent.TransformBy(Matrix3d.Scaling(SupExtScale3d.Average2d(ScalXYZ), MidScaled))
                    Case "Mline"
                        Dim KMline As Mline = CType(Ent, Mline)
                        For IV As Integer = 0 To KMline.NumberOfVertices - 1
                            Dim VertPoint As Point3d = SupExtPoint3d.ScaleBy(KMline.VertexAt(IV), InsertionPickPoint.Value, ScalXYZ)
                            ' Each vertex is moved in place by its index, which keeps the vertex
                            ' count and order. The multiline scale then widens or narrows the
                            ' element spacing by the single factor.
                            KMline.MoveVertexAt(IV, VertPoint)
                        Next
                        KMline.Scale *= SupExtScale3d.Average2d(ScalXYZ)
                    Case "MText"
                        Dim KMText As MText = CType(Ent, MText)
                        KMText.Location = SupExtPoint3d.ScaleBy(KMText.Location, InsertionPickPoint.Value, ScalXYZ)
                        ' Only the insertion location is mapped per axis. Text height and wrap
                        ' width are lengths, so they share the single factor.
                        KMText.TextHeight *= SupExtScale3d.Average2d(ScalXYZ)
                        KMText.Width *= SupExtScale3d.Average2d(ScalXYZ)
                    Case "DBPoint"
                        Dim KPoint As DBPoint = CType(Ent, DBPoint)
                        KPoint.Position = SupExtPoint3d.ScaleBy(KPoint.Position, InsertionPickPoint.Value, ScalXYZ)
                    Case "Polyline"
                        Dim KPolyline As Polyline = CType(Ent, Polyline)
                        For IV As Integer = 0 To KPolyline.NumberOfVertices - 1
                            ' GetPoint3dAt returns the vertex with the polyline's elevation as Z.
                            ' The result is reduced to 2D for SetPointAt, because the vertex can
                            ' store only X and Y; Z is handled through the elevation below.
                            Dim VertPoint As Point3d = SupExtPoint3d.ScaleBy(KPolyline.GetPoint3dAt(IV), InsertionPickPoint.Value, ScalXYZ)
                            KPolyline.SetPointAt(IV, SupExtPoint3d.To2D(VertPoint))
                        Next
                        ' Elevation is scaled about the base point's Z, as every other point is.
                        KPolyline.Elevation = SupExtPoint3d.ScaleBy(New Point3d(0, 0, KPolyline.Elevation), InsertionPickPoint.Value, ScalXYZ).Z
                    Case "Polyline2d"
                        Dim KPolyline2d As Polyline2d = CType(Ent, Polyline2d)
                        For Each ObjV As ObjectId In KPolyline2d
                            ' Iterating the old-style polyline yields the ObjectIds of its
                            ' vertices. Each vertex must be opened for write in the same
                            ' transaction before its Position can change.
                            Dim KVertex As Vertex2d = CType(Trans.GetObject(ObjV, OpenMode.ForWrite), Vertex2d)
                            KVertex.Position = SupExtPoint3d.ScaleBy(KVertex.Position, InsertionPickPoint.Value, ScalXYZ)
                        Next
                        ' This scales elevation about the base point's Z, like the lightweight polyline above.
                        KPolyline2d.Elevation = SupExtPoint3d.ScaleBy(New Point3d(0, 0, KPolyline2d.Elevation), InsertionPickPoint.Value, ScalXYZ).Z
                    Case "Polyline3d"
                        Dim KPolyline3d As Polyline3d = CType(Ent, Polyline3d)
                        For Each ObjV As ObjectId In KPolyline3d
                            Dim KVertex As PolylineVertex3d = CType(Trans.GetObject(ObjV, OpenMode.ForWrite), PolylineVertex3d)
                            ' Unlike the 2D variants, each vertex here carries its own Z, so no
                            ' separate elevation step follows.
                            KVertex.Position = SupExtPoint3d.ScaleBy(KVertex.Position, InsertionPickPoint.Value, ScalXYZ)
                        Next
                    Case "PolygonMesh"
                        Dim KPolygonMesh As PolygonMesh = CType(Ent, PolygonMesh)
                        For Each ObjV As ObjectId In KPolygonMesh
                            Dim KVertex As Entity = CType(Trans.GetObject(ObjV, OpenMode.ForWrite), Entity)
                            ' Only vertices of type PolygonMeshVertex are moved. Any other object
                            ' that the enumeration yields is opened but left as it is.
                            If TypeOf KVertex Is PolygonMeshVertex Then
                                Dim KPMVertex As PolygonMeshVertex = CType(KVertex, PolygonMeshVertex)
                                KPMVertex.Position = SupExtPoint3d.ScaleBy(KPMVertex.Position, InsertionPickPoint.Value, ScalXYZ)
                            End If
                        Next
                    Case "Region"
                        Dim KRegion As Region = CType(Ent, Region)
                        Dim MidPoint As Point3d = SupExtExtents3d.Center(KRegion.GeometricExtents)
                        Dim MidScaled As Point3d = SupExtPoint3d.ScaleBy(MidPoint, InsertionPickPoint.Value, ScalXYZ)
                        KRegion.TransformBy(Matrix3d.Displacement(MidPoint.GetVectorTo(MidScaled)))
                        KRegion.TransformBy(Matrix3d.Scaling(SupExtScale3d.Average2d(ScalXYZ), MidScaled))
                    Case "Solid"
                        Dim KSolid As Solid = CType(Ent, Solid)
                        For Ind As Integer = 0 To 3
                            KSolid.SetPointAt(CType(Ind, Int16),
                                SupExtPoint3d.ScaleBy(KSolid.GetPointAt(CType(Ind, Int16)), InsertionPickPoint.Value, ScalXYZ))
                        Next
                    Case "Spline"
                        Dim KSpline As Spline = CType(Ent, Spline)
                        ' Only one set of points is edited. When fit data exists, the fit points
                        ' are mapped, and the spline is rebuilt through them. Otherwise the
                        ' control points are mapped directly.
                        If KSpline.HasFitData Then
                            For Ind As Integer = 0 To KSpline.NumFitPoints - 1
                                Dim FPoint As Point3d = SupExtPoint3d.ScaleBy(KSpline.GetFitPointAt(Ind), InsertionPickPoint.Value, ScalXYZ)
                                KSpline.SetFitPointAt(Ind, FPoint)
                            Next
                        Else
                            For Ind As Integer = 0 To KSpline.NumControlPoints - 1
                                Dim CPoint As Point3d = SupExtPoint3d.ScaleBy(KSpline.GetControlPointAt(Ind), InsertionPickPoint.Value, ScalXYZ)
                                KSpline.SetControlPointAt(Ind, CPoint)
                            Next
                        End If
                    Case "Table"
                        Dim KTable As Table = CType(Ent, Table)
                        Dim BasePoint As Point3d = KTable.Position
                        Dim FinPoint As Point3d = SupExtPoint3d.ScaleBy(BasePoint, InsertionPickPoint.Value, ScalXYZ)
                        KTable.TransformBy(Matrix3d.Displacement(BasePoint.GetVectorTo(FinPoint)))
                        KTable.TransformBy(Matrix3d.Scaling(SupExtScale3d.Average2d(ScalXYZ), FinPoint))
                    Case "Trace"
                        Dim KTrace As Trace = CType(Ent, Trace)
                        For Ind As Integer = 0 To 3
                            KTrace.SetPointAt(CType(Ind, Int16),
                                SupExtPoint3d.ScaleBy(KTrace.GetPointAt(CType(Ind, Int16)), InsertionPickPoint.Value, ScalXYZ))
                        Next
                    Case "DBText"
                        Dim KDBText As DBText = CType(Ent, DBText)
                        KDBText.Position = SupExtPoint3d.ScaleBy(KDBText.Position, InsertionPickPoint.Value, ScalXYZ)
                        ' The alignment point is also mapped for text that is not left/baseline
                        ' justified, since such text is placed by its alignment point.
                        ' Left/baseline text uses Position alone.
                        If (KDBText.HorizontalMode <> TextHorizontalMode.TextLeft) OrElse (KDBText.VerticalMode <> TextVerticalMode.TextBase) Then
                            KDBText.AlignmentPoint = SupExtPoint3d.ScaleBy(KDBText.AlignmentPoint, InsertionPickPoint.Value, ScalXYZ)
                        End If
                        ' Text height is a length, so it gets the single factor, as MText does.
                        KDBText.Height *= SupExtScale3d.Average2d(ScalXYZ)
                    Case Else
                        ' Every entity without a case of its own, such as leaders and tolerances,
                        ' is moved by its extents center and then scaled uniformly.
                        Dim MidPoint As Point3d = SupExtExtents3d.Center(Ent.GeometricExtents)
                        Dim MidScaled As Point3d = SupExtPoint3d.ScaleBy(MidPoint, InsertionPickPoint.Value, ScalXYZ)
                        Ent.TransformBy(Matrix3d.Displacement(MidPoint.GetVectorTo(MidScaled)))
                        Ent.TransformBy(Matrix3d.Scaling(SupExtScale3d.Average2d(ScalXYZ), MidScaled))
                End Select
            Next

            ' Nothing is saved to the drawing until this commit, after every selected entity has
            ' been processed.
            Trans.Commit()
        End Using
    End Sub

End Module
