' Provides editor commands that rescale selected drawing entities. ScaleUnits lists unit codes and
' asks for a source and a target code, which UnitScale turns into one factor. It then scales every
' selected entity by that factor, uniformly about a chosen base point, inside one transaction.
' ScaleXYZ sits inside a False conditional block, so it is not compiled. It takes separate X, Y
' and Z factors and remembers them in the registry. Per entity class, it moves defining points
' with those factors while sizes such as radii and text heights take the single value from
' SupExtScale3d.Average2d. Both routines read ActEdt and ActDbs and end quietly when a prompt is
' not answered with an accepted status.
Imports Autodesk.AutoCAD.ApplicationServices
Imports Teigha.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.Runtime

Public Module ObjCmdUtils

    '=====================================================================
    ' Scale insertion units
    '=====================================================================
    Public Sub ScaleUnits()

        ' Declared as Integer so the For Each below walks UnitList() as integer codes; each code
        ' is cast to SupExtUnits.UnitEnum only to look up its display name.
        Dim Unit As Integer

        'Display AutoCAD commandline
        ShowTextScreen(ActEdt)

        'List all available units
        For Each Unit In UnitList()
            ' Each echoed line pairs the numeric code with its name, and that number is what the
            ' user types at the two integer prompts that follow.
            EchoString(ActEdt, DotNetSupp.GenStrings.RightChars(Unit.ToString, 3, " ") & ". " & UnitName(CType(Unit, SupExtUnits.UnitEnum)), True)
        Next

        'Getting the current units
        Dim PtiSrc As New PromptIntegerOptions("DS> Current Units:")
        Dim PirSrc As PromptIntegerResult
        ' The default is the value from InsUnits, so pressing Enter keeps the drawing's current
        ' code as the source.
        PtiSrc.DefaultValue = InsUnits(ActEdt)
        PirSrc = ActEdt.GetInteger(PtiSrc)
        ' Cancel or any other non-OK status ends the command before anything is selected or
        ' changed.
        If PirSrc.Status <> PromptStatus.OK Then Exit Sub

        'Getting the target units
        Dim PtiTrg As New PromptIntegerOptions("DS> Target Units:")
        Dim PirTrg As PromptIntegerResult
        ' Same default as the source prompt, so accepting both defaults sends the same code twice
        ' into UnitScale.
        PtiTrg.DefaultValue = InsUnits(ActEdt)
        PirTrg = ActEdt.GetInteger(PtiTrg)
        If PirTrg.Status <> PromptStatus.OK Then Exit Sub

        'Calculating the scale factor
        Dim ScaleFactor As Double = UnitScale(PirSrc.Value, PirTrg.Value)
        ' Exact equality is tested, so a factor that differs from 1.0 only by rounding still
        ' proceeds and rescales the selection.
        If ScaleFactor.Equals(1.0#) Then
            EchoString(ActEdt, "DS> Resulting Scale Factor is 1.0, Aborting", True)
            Exit Sub
        Else
            EchoString(ActEdt, "DS> Resulting Scale Factor: " & ScaleFactor.ToString, True)
        End If

        'Getting the objects to be scaled
        Dim AcSsPmt As PromptSelectionResult = ActEdt.GetSelection()
        If AcSsPmt.Status <> PromptStatus.OK Then Exit Sub

        'Getting the insertion point
        Dim PtoPtr As New PromptPointOptions(vbNewLine & "DS> Base Point <0.0,0.0,0.0>:") With {.AllowNone = True}
        Dim PtrPtr As PromptPointResult = ActEdt.GetPoint(PtoPtr)
        ' Only OK and None go on; with None, PtrPtr.Value is used as the base point as it stands.
        If PtrPtr.Status <> PromptStatus.OK And PtrPtr.Status <> PromptStatus.None Then Exit Sub

        'Start transaction
        Using Transact As Transaction = ActDbs.TransactionManager.StartTransaction

            'Modify the selected entities
            For Each SelId As ObjectId In AcSsPmt.Value.GetObjectIds
                ' The last two arguments skip erased objects and force entities on locked layers
                ' open for write, so locked-layer items are scaled too.
                Dim Entity As Entity = CType(Transact.GetObject(SelId, OpenMode.ForWrite, False, True), Entity)
                ' Uniform scaling about the base point multiplies every offset from it by
                ' ScaleFactor, so with 1000 and base (0,0,0) a point at (1,2,0) lands at
                ' (1000,2000,0). If any entity throws, Commit is never reached and disposing the
                ' transaction discards every change.
                Entity.TransformBy(Matrix3d.Scaling(ScaleFactor, PtrPtr.Value))
            Next

            'Finish transaction
            Transact.Commit()

        End Using

    End Sub

#If False Then ' ScaleXYZ below repeats 007/ObjCmdUtils.ScaleXYZ.vb, which is built
    '=====================================================================
    ' Scale model by arbitrary factors in X- and Y-direction and Z-elevation
    '=====================================================================
    Public Sub ScaleXYZ()

        ' Holds the runtime class name of each entity, which drives the Select Case below.
        Dim SsClusterType As String

        'Reset command help
        SupExtEditor.SetCommandHelp(ActEdt, "")

        'Create AutoCAD selection filter
        Dim SsTypOpt As New List(Of TypedValue)
        ' DxfCode.Start filters on DXF entity names, so only these comma-separated types can be
        ' picked; each one reaches either a named Case below or Case Else.
        SsTypOpt.Add(New TypedValue(DxfCode.Start, "3DFACE,ARC,CIRCLE,DIMENSION,ELLIPSE,HATCH,IMAGE,INSERT,LEADER,LINE,LWPOLYLINE,MULTILEADER,MLINE,MTEXT,POINT,POLYLINE,REGION,SOLID,SPLINE,ACAD_TABLE,TEXT,TOLERANCE,TRACE"))

        'Getting the objects to be scaled
        Dim AcSsFlt As New SelectionFilter(SsTypOpt.ToArray())
        ' An empty or cancelled filtered selection gives a non-OK status and ends the command.
        Dim AcSsPmt As PromptSelectionResult = ActEdt.GetSelection(AcSsFlt)
        If AcSsPmt.Status <> PromptStatus.OK Then Exit Sub

        'Getting the insertion point
        Dim PtoPtr As New PromptPointOptions(vbNewLine & "DS> Base Point <0.0,0.0,0.0>:") With {.AllowNone = True}
        ' Enter yields None, which is accepted below together with OK.
        Dim PtrPtr As PromptPointResult = ActEdt.GetPoint(PtoPtr)
        If PtrPtr.Status <> PromptStatus.OK And PtrPtr.Status <> PromptStatus.None Then Exit Sub

        'Setting the scale factor
        Dim PdoSclX As New PromptDoubleOptions(vbNewLine & "DS> X-Scale Factor:") With {.DefaultValue = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", "ObjSclXyz", "HorDef", 1.0#)}
        Dim PdrSclX As PromptDoubleResult = ActEdt.GetDouble(PdoSclX)
        If PdrSclX.Status <> PromptStatus.OK Then Exit Sub

        ' VerDef supplies the Y default in the same way.
        Dim PdoSclY As New PromptDoubleOptions(vbNewLine & "DS> Y-Scale Factor:") With {.DefaultValue = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", "ObjSclXyz", "VerDef", 1.0#)}
        Dim PdrSclY As PromptDoubleResult = ActEdt.GetDouble(PdoSclY)
        If PdrSclY.Status <> PromptStatus.OK Then Exit Sub

        ' ElvDef supplies the Z default; the Z factor alone also drives the elevation of
        ' lightweight and 2D polylines.
        Dim PdoSclZ As New PromptDoubleOptions(vbNewLine & "DS> Z-Scale Factor:") With {.DefaultValue = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", "ObjSclXyz", "ElvDef", 1.0#)}
        Dim PdrSclZ As PromptDoubleResult = ActEdt.GetDouble(PdoSclZ)
        If PdrSclZ.Status <> PromptStatus.OK Then Exit Sub

        'Validation of Input Values
        If PdrSclX.Value.Equals(1.0#) And PdrSclY.Value.Equals(1.0#) And PdrSclZ.Value.Equals(1.0#) Then
            EchoString(ActEdt, "DS> All scale factors at 1.0, nothing to do!", True)
            Exit Sub
        ElseIf (PdrSclX.Value.Equals(PdrSclY.Value)) And PdrSclZ.Value.Equals(PdrSclX.Value) Then
            EchoString(ActEdt, "DS> All scale factors are equal, use SCALE command!", True)
            Exit Sub
        End If

        'Remember Old Defaults
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", "ObjSclXyz", "HorDef", PdrSclX.Value)
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", "ObjSclXyz", "VerDef", PdrSclY.Value)
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", "ObjSclXyz", "ElvDef", PdrSclZ.Value)

        'Calculating the scale factor
        Dim SclFct As New Scale3d(PdrSclX.Value, PdrSclY.Value, PdrSclZ.Value)

        'Start transaction
        Using Transact As Transaction = ActDbs.TransactionManager.StartTransaction

            'Modify the selected entities
            For Each SelId As ObjectId In AcSsPmt.Value.GetObjectIds
                Dim Entity As Entity = CType(Transact.GetObject(SelId, OpenMode.ForWrite, False, True), Entity)

                'Scale entity relative to its center
                SsClusterType = Entity.GetType.Name

                ' Matching is on the exact class name rather than TypeOf, so any class not listed
                ' by name, such as Leader, falls to Case Else.
                Select Case SsClusterType

                    Case "Arc"
                        Dim Arc As Arc = CType(Entity, Arc)
                        Arc.Center = SupExtPoint3d.ScaleBy(Arc.Center, PtrPtr.Value, SclFct)
                        ' The center moves with the per-axis factors, but the radius takes the one
                        ' averaged value, so the arc keeps a single radius.
                        Arc.Radius *= SupExtScale3d.Average2d(SclFct)
                    Case "Circle"
                        Dim Circ As Circle = CType(Entity, Circle)
                        Circ.Center = SupExtPoint3d.ScaleBy(Circ.Center, PtrPtr.Value, SclFct)
                        Circ.Radius *= SupExtScale3d.Average2d(SclFct)
                    Case "Dimension"
                        ' For entities without simple defining points, the extents center is
                        ' carried to its scaled position first, then the entity is scaled
                        ' uniformly about the new center, so its shape is kept and only its
                        ' placement follows the per-axis factors.
                        Dim OldCenter As Point3d = SupExtExtents3d.Center(Entity.GeometricExtents)
                        Dim NewCenter As Point3d = SupExtPoint3d.ScaleBy(OldCenter, PtrPtr.Value, SclFct)
                        Entity.TransformBy(Matrix3d.Displacement(OldCenter.GetVectorTo(NewCenter)))
                        Entity.TransformBy(Matrix3d.Scaling(SupExtScale3d.Average2d(SclFct), NewCenter))
                    Case "Ellipse"
                        Dim Elps As Ellipse = CType(Entity, Ellipse)
                        Elps.Center = SupExtPoint3d.ScaleBy(Elps.Center, PtrPtr.Value, SclFct)
                        ' After the center moves, uniform scaling about the new center resizes
                        ' both axes by the same value, keeping the axis ratio.
                        Elps.TransformBy(Matrix3d.Scaling(SupExtScale3d.Average2d(SclFct), Elps.Center))
                    Case "Face"
                        Dim Face As Face = CType(Entity, Face)
                        ' The four corners, indices 0 to 3, are each moved on their own, so the
                        ' face can stretch unevenly.
                        For I As Integer = 0 To 3
                            Face.SetVertexAt(I, SupExtPoint3d.ScaleBy(Face.GetVertexAt(I), PtrPtr.Value, SclFct))
                        Next
                    Case "Hatch"
                        Dim OldCenter As Point3d = SupExtExtents3d.Center(Entity.GeometricExtents)
                        Dim NewCenter As Point3d = SupExtPoint3d.ScaleBy(OldCenter, PtrPtr.Value, SclFct)
                        Entity.TransformBy(Matrix3d.Displacement(OldCenter.GetVectorTo(NewCenter)))
                        Entity.TransformBy(Matrix3d.Scaling(SupExtScale3d.Average2d(SclFct), NewCenter))
                    Case "RasterImage"
                        Dim OldCenter As Point3d = SupExtExtents3d.Center(Entity.GeometricExtents)
                        Dim NewCenter As Point3d = SupExtPoint3d.ScaleBy(OldCenter, PtrPtr.Value, SclFct)
                        Entity.TransformBy(Matrix3d.Displacement(OldCenter.GetVectorTo(NewCenter)))
                        Entity.TransformBy(Matrix3d.Scaling(SupExtScale3d.Average2d(SclFct), NewCenter))
                    Case "BlockReference"
                        Dim Block As BlockReference = CType(Entity, BlockReference)
                        ' Only the insertion point follows the per-axis factors; block content is
                        ' scaled uniformly about the new point, so its geometry keeps its
                        ' proportions.
                        Dim OldOrig As Point3d = Block.Position
                        Dim NewOrig As Point3d = SupExtPoint3d.ScaleBy(OldOrig, PtrPtr.Value, SclFct)
                        Block.TransformBy(Matrix3d.Displacement(OldOrig.GetVectorTo(NewOrig)))
                        Block.TransformBy(Matrix3d.Scaling(SupExtScale3d.Average2d(SclFct), NewOrig))
                    Case "Line"
                        Dim Line As Line = CType(Entity, Line)
                        Line.StartPoint = SupExtPoint3d.ScaleBy(Line.StartPoint, PtrPtr.Value, SclFct)
                        Line.EndPoint = SupExtPoint3d.ScaleBy(Line.EndPoint, PtrPtr.Value, SclFct)
                    Case "MInsertBlock"
                        Dim Block As MInsertBlock = CType(Entity, MInsertBlock)
                        Block.Position = SupExtPoint3d.ScaleBy(Block.Position, PtrPtr.Value, SclFct)
                        ' Scale3d multiplication is per component, so the block's X, Y and Z
                        ' scales each take their own factor, while column and row spacing use the
                        ' averaged value.
                        Block.ScaleFactors *= SclFct
                        Block.ColumnSpacing *= SupExtScale3d.Average2d(SclFct)
                        Block.RowSpacing *= SupExtScale3d.Average2d(SclFct)
                    Case "MLeader"
                        Dim OldCenter As Point3d = SupExtExtents3d.Center(Entity.GeometricExtents)
                        Dim NewCenter As Point3d = SupExtPoint3d.ScaleBy(OldCenter, PtrPtr.Value, SclFct)
                        Entity.TransformBy(Matrix3d.Displacement(OldCenter.GetVectorTo(NewCenter)))
                        Entity.TransformBy(Matrix3d.Scaling(SupExtScale3d.Average2d(SclFct), NewCenter))
                    Case "Mline"
                        Dim MultiLine As Mline = CType(Entity, Mline)
                        Dim OldCenter As Point3d
                        Dim NewCenter As Point3d
                        ' Every vertex is moved individually; the Mline scale is then multiplied
                        ' by the averaged factor.
                        For I As Integer = 0 To MultiLine.NumberOfVertices - 1
                            OldCenter = MultiLine.VertexAt(I)
                            NewCenter = SupExtPoint3d.ScaleBy(OldCenter, PtrPtr.Value, SclFct)
                            MultiLine.MoveVertexAt(I, NewCenter)
                        Next I
                        MultiLine.Scale *= SupExtScale3d.Average2d(SclFct)
                    Case "MText"
                        Dim Text As MText = CType(Entity, MText)
                        ' Only the location follows the per-axis factors; height and wrap width
                        ' take the averaged factor, so the text keeps its proportions.
                        Text.Location = SupExtPoint3d.ScaleBy(Text.Location, PtrPtr.Value, SclFct)
                        Text.TextHeight *= SupExtScale3d.Average2d(SclFct)
                        Text.Width *= SupExtScale3d.Average2d(SclFct)
                    Case "DBPoint"
                        Dim Point As DBPoint = CType(Entity, DBPoint)
                        Point.Position = SupExtPoint3d.ScaleBy(Point.Position, PtrPtr.Value, SclFct)
                    Case "Polyline"
                        Dim PLine As Polyline = CType(Entity, Polyline)
                        Dim OldPoint As Point3d
                        Dim NewPoint As Point3d
                        ' Points are read in 3D, scaled, then reduced with To2D for SetPointAt, so
                        ' the Z produced by ScaleBy is dropped and elevation is handled
                        ' separately.
                        For I As Integer = 0 To PLine.NumberOfVertices - 1
                            OldPoint = PLine.GetPoint3dAt(I)
                            NewPoint = SupExtPoint3d.ScaleBy(OldPoint, PtrPtr.Value, SclFct)
                            PLine.SetPointAt(I, SupExtPoint3d.To2D(NewPoint))
                        Next I
                        ' Elevation is scaled by the Z factor, measured from the Z of the base
                        ' point: an elevation of 10 with a Z factor of 2 and base Z of 0 becomes 20.
                        PLine.Elevation = PtrPtr.Value.Z + (PLine.Elevation - PtrPtr.Value.Z) * PdrSclZ.Value
                    Case "Polyline2d"
                        Dim PLine As Polyline2d = CType(Entity, Polyline2d)
                        ' Enumerating the polyline yields vertex ids, each opened for write in the
                        ' same transaction so its edits commit with the rest.
                        For Each ObjId As ObjectId In PLine
                            Dim PLineEnt As Vertex2d = CType(Transact.GetObject(ObjId, OpenMode.ForWrite), Vertex2d)
                            PLineEnt.Position = SupExtPoint3d.ScaleBy(PLineEnt.Position, PtrPtr.Value, SclFct)
                        Next
                        ' Same Z-only elevation rule as the lightweight case, with the base
                        ' point's Z as the fixed level.
                        PLine.Elevation = PtrPtr.Value.Z + (PLine.Elevation - PtrPtr.Value.Z) * PdrSclZ.Value
                    Case "Polyline3d"
                        ' Each vertex position carries its own Z, so scaling the positions covers
                        ' height and no separate elevation step follows.
                        Dim PLine As Polyline3d = CType(Entity, Polyline3d)
                        For Each ObjId As ObjectId In PLine
                            Dim PLineEnt As PolylineVertex3d = CType(Transact.GetObject(ObjId, OpenMode.ForWrite), PolylineVertex3d)
                            PLineEnt.Position = SupExtPoint3d.ScaleBy(PLineEnt.Position, PtrPtr.Value, SclFct)
                        Next
                    Case "PolygonMesh"
                        Dim PMesh As PolygonMesh = CType(Entity, PolygonMesh)
                        For Each ObjId As ObjectId In PMesh
                            Dim Dbo As Entity = CType(Transact.GetObject(ObjId, OpenMode.ForWrite), Entity)
                            ' Only PolygonMeshVertex objects are moved; any other object returned
                            ' by the enumeration is opened but left unchanged.
                            If TypeOf (Dbo) Is PolygonMeshVertex Then
                                Dim PMeshVert As PolygonMeshVertex = CType(Dbo, PolygonMeshVertex)
                                PMeshVert.Position = SupExtPoint3d.ScaleBy(PMeshVert.Position, PtrPtr.Value, SclFct)
                            End If
                        Next
                    Case "Region"
                        Dim Region As Region = CType(Entity, Region)
                        Dim OldCenter As Point3d = SupExtExtents3d.Center(Region.GeometricExtents)
                        Dim NewCenter As Point3d = SupExtPoint3d.ScaleBy(OldCenter, PtrPtr.Value, SclFct)
                        Region.TransformBy(Matrix3d.Displacement(OldCenter.GetVectorTo(NewCenter)))
                        Region.TransformBy(Matrix3d.Scaling(SupExtScale3d.Average2d(SclFct), NewCenter))
                    Case "Solid"
                        Dim Solid As Solid = CType(Entity, Solid)
                        For I As Integer = 0 To 3
                            Solid.SetPointAt(I, SupExtPoint3d.ScaleBy(Solid.GetPointAt(I), PtrPtr.Value, SclFct))
                        Next
                    Case "Spline"
                        Dim Spline As Spline = CType(Entity, Spline)
                        ' A spline with fit data is edited through its fit points; otherwise its
                        ' control points are moved, so only one of the two sets is changed.
                        If Spline.HasFitData Then
                            For I As Integer = 0 To Spline.NumFitPoints - 1
                                Dim P1 As Point3d = Spline.GetFitPointAt(I)
                                Dim P2 As Point3d = SupExtPoint3d.ScaleBy(P1, PtrPtr.Value, SclFct)
                                Spline.SetFitPointAt(I, P2)
                            Next
                        Else
                            ' NumControlPoints bounds the loop, so every control point is moved by
                            ' the same per-axis scaling.
                            For I As Integer = 0 To Spline.NumControlPoints - 1
                                Dim P1 As Point3d = Spline.GetControlPointAt(I)
                                Dim P2 As Point3d = SupExtPoint3d.ScaleBy(P1, PtrPtr.Value, SclFct)
                                Spline.SetControlPointAt(I, P2)
                            Next
                        End If
                    Case "Table"
                        Dim Table As Table = CType(Entity, Table)
                        Dim OldOrig As Point3d = Table.Position
                        ' As with block references, only the table origin follows the per-axis
                        ' factors and the table is then scaled uniformly about it.
                        Dim NewOrig As Point3d = SupExtPoint3d.ScaleBy(OldOrig, PtrPtr.Value, SclFct)
                        Table.TransformBy(Matrix3d.Displacement(OldOrig.GetVectorTo(NewOrig)))
                        Table.TransformBy(Matrix3d.Scaling(SupExtScale3d.Average2d(SclFct), NewOrig))
                    Case "Trace"
                        Dim Trace As Trace = CType(Entity, Trace)
                        ' Four corner points, indices 0 to 3, are moved independently, as for
                        ' Solid.
                        For I As Integer = 0 To 3
                            Trace.SetPointAt(I, SupExtPoint3d.ScaleBy(Trace.GetPointAt(I), PtrPtr.Value, SclFct))
                        Next
                    Case "DBText"
                        Dim Text As DBText = CType(Entity, DBText)
                        Text.Position = SupExtPoint3d.ScaleBy(Text.Position, PtrPtr.Value, SclFct)
                        ' Left-baseline text is placed by Position alone, so AlignmentPoint is
                        ' moved only for other justifications.
                        If Text.HorizontalMode <> TextHorizontalMode.TextLeft OrElse Text.VerticalMode <> TextVerticalMode.TextBase Then Text.AlignmentPoint = SupExtPoint3d.ScaleBy(Text.AlignmentPoint, PtrPtr.Value, SclFct)
                        ' Height takes the averaged factor, so glyph proportions stay unchanged
                        ' even when X and Y factors differ.
                        Text.Height *= SupExtScale3d.Average2d(SclFct)
                    Case Else
                        ' Catch-all for types without a dedicated case, using the same
                        ' move-then-uniform-scale approach so such entities keep their shape.
                        Dim OldCenter As Point3d = SupExtExtents3d.Center(Entity.GeometricExtents)
                        Dim NewCenter As Point3d = SupExtPoint3d.ScaleBy(OldCenter, PtrPtr.Value, SclFct)
                        Entity.TransformBy(Matrix3d.Displacement(OldCenter.GetVectorTo(NewCenter)))
                        Entity.TransformBy(Matrix3d.Scaling(SupExtScale3d.Average2d(SclFct), NewCenter))
                End Select

            Next

            'Finish transaction
            Transact.Commit()

        End Using

    End Sub

#End If
End Module
