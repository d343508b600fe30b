' Defines three editor commands. ObjSclXyz scales the selected entities by separate X, Y and Z
' factors about a base point, and the factors are remembered in the registry between runs.
' Entities defined by points have each point scaled per axis. Entities with a fixed shape have
' their anchor moved per axis and their size changed by one uniform factor. ObjSlcRngA and
' ObjSlcRngE check each selected entity against a user-given minimum and maximum, by enclosed area
' or by Z extents, and leave the matches as the implied selection. All three commands end quietly
' when any prompt is cancelled.
Imports System.Reflection
Imports Bricscad.ApplicationServices
Imports Bricscad.EditorInput
Imports Bricscad.Windows
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports Teigha.Runtime


Partial Public Module ObjCmdUtils

    <CommandMethod("ObjSclXyz")>
    Public Sub ScaleXYZ()
        SupGenEditor.SetCommandHelp(SupGenEditor.ActEdt(), "")
        Dim typedvalues As New List(Of TypedValue)
        ' Group code 0 filters the selection by DXF entity name. These names differ from the .NET
        ' class names tested below: 3DFACE is Face, IMAGE is RasterImage, POINT is DBPoint,
        ' ACAD_TABLE is Table, and LWPOLYLINE is Polyline.
        typedvalues.Add(New TypedValue(0, "3DFACE,ARC,CIRCLE,DIMENSION,ELLIPSE,HATCH,IMAGE,INSERT,LEADER,LINE,LWPOLYLINE,MULTILEADER,MLINE,MTEXT,POINT,POLYLINE,REGION,SOLID,SPLINE,ACAD_TABLE,TEXT,TOLERANCE,TRACE"))
        Dim selObjects As PromptSelectionResult
        Dim selectionfilter As New SelectionFilter(typedvalues.ToArray)
        selObjects = SupGenEditor.ActEdt().GetSelection(selectionfilter)
        If selObjects.Status <> PromptStatus.OK Then : Exit Sub : End If
        Dim ptopts1 As New PromptPointOptions(ControlChars.NewLine & "DS> Base Point <0.0,0.0,0.0>:")
        ptopts1.AllowNone = True
        Dim ptres1 As PromptPointResult = SupGenEditor.ActEdt().GetPoint(ptopts1)
        ' Pressing Enter returns None, and that is accepted. Every later call then uses whatever
        ' ptres1.Value holds, and the prompt text shows the origin as the default.
        If ptres1.Status <> PromptStatus.OK And ptres1.Status <> PromptStatus.None Then : Exit Sub : End If
        Dim dbloptx As New PromptDoubleOptions(ControlChars.NewLine & "DS> X-Scale Factor:")
        ' Each default factor is read from the registry under this command's key, falling back to
        ' 1.0. The next three prompts do the same for their own axis.
        dbloptx.DefaultValue = SupGenRegistry.RegGetValue("ZalvaVio", "ObjSclXyz", "HorDef", 1.0)
        Dim dblresx As PromptDoubleResult = SupGenEditor.ActEdt().GetDouble(dbloptx)
        If dblresx.Status <> PromptStatus.OK Then Exit Sub
        Dim dbloptY As New PromptDoubleOptions(ControlChars.NewLine & "DS> Y-Scale Factor:")
        dbloptY.DefaultValue = SupGenRegistry.RegGetValue("ZalvaVio", "ObjSclXyz", "VerDef", 1.0)
        Dim dblresY As PromptDoubleResult = SupGenEditor.ActEdt().GetDouble(dbloptY)
        If dblresY.Status <> PromptStatus.OK Then Exit Sub
        Dim dbloptz As New PromptDoubleOptions(ControlChars.NewLine & "DS> Z-Scale Factor:")
        dbloptz.DefaultValue = SupGenRegistry.RegGetValue("ZalvaVio", "ObjSclXyz", "ElvDef", 1.0)
        Dim dblresz As PromptDoubleResult = SupGenEditor.ActEdt().GetDouble(dbloptz)
        If dblresz.Status <> PromptStatus.OK Then Exit Sub
        ' The all-1.0 case is tested before the general equal-factors case so that it gets its own
        ' message. With 1,1,1 the command stops here. With 2,2,2 it stops at the next check. With
        ' 2,1,1 it goes on.
        If dblresx.Value = 1.0 And dblresY.Value = 1.0 And dblresz.Value = 1.0 Then : SupGenEditor.EchoString(SupGenEditor.ActEdt(), "DS> All scale factors at 1.0, nothing to do!", True) : Exit Sub : End If
        If dblresx.Value = dblresY.Value And dblresY.Value = dblresz.Value Then : SupGenEditor.EchoString(SupGenEditor.ActEdt(), "DS> All scale factors are equal, use SCALE command!", True) : Exit Sub : End If
        ' The factors are stored only after both rejection checks pass, so a rejected set never
        ' replaces the remembered defaults.
        SupGenRegistry.RegPutValue("ZalvaVio", "ObjSclXyz", "HorDef", dblresx.Value)
        SupGenRegistry.RegPutValue("ZalvaVio", "ObjSclXyz", "VerDef", dblresY.Value)
        SupGenRegistry.RegPutValue("ZalvaVio", "ObjSclXyz", "ElvDef", dblresz.Value)
        Dim gScale3d As New Scale3d(dblresx.Value, dblresY.Value, dblresz.Value)
        ' One transaction covers every entity, so the edits are committed together at the end. An
        ' exception thrown before Commit leaves the drawing unchanged when the Using block
        ' disposes the transaction.
        Using ta As Transaction = SupExtDatabase.ActDbs().TransactionManager.StartTransaction
            For Each objid As ObjectId In selObjects.Value.GetObjectIds
                ' The last argument opens entities even when they lie on locked layers. Erased
                ' objects are not opened.
                Dim entity As Entity = ta.GetObject(objid, OpenMode.ForWrite, False, True)
                ' The match is on the exact runtime class name, so a subclass such as MInsertBlock
                ' never falls into its base class's case.
                Select Case entity.GetType.Name
                    Case "Arc"
                        Dim arc As Arc = entity
                        ' The centre moves per axis but the radius uses a single Average2d factor,
                        ' so the arc stays circular instead of becoming elliptical.
                        arc.Center = SupGenPoint3d.ScaleBy(arc.Center, ptres1.Value, gScale3d)
                        arc.Radius = arc.Radius * SupGenScale3d.Average2d(gScale3d)
                    Case "Circle"
                        Dim circle As Circle = entity
                        circle.Center = SupGenPoint3d.ScaleBy(circle.Center, ptres1.Value, gScale3d)
                        circle.Radius = circle.Radius * SupGenScale3d.Average2d(gScale3d)
                    Case "Dimension"
                        ' Dimensions use the extents-based approach. The extents centre is moved
                        ' to its scaled position, and then the entity is scaled uniformly about
                        ' that new point, which keeps the moved centre fixed.
                        Dim Pt2 As Point3d = SupGenExtents3d.Center(entity.GeometricExtents)
                        Dim Pt1 As Point3d = SupGenPoint3d.ScaleBy(Pt2, ptres1.Value, gScale3d)
                        ' Displacement must come before scaling. The scaling is about Pt1, which
                        ' is only where the entity's centre lies once the move is done.
                        entity.TransformBy(Matrix3d.Displacement(Pt2.GetVectorTo(Pt1)))
                        entity.TransformBy(Matrix3d.Scaling(SupGenScale3d.Average2d(gScale3d), Pt1))
                    Case "Ellipse"
                        Dim elipse As Ellipse = entity
                        elipse.Center = SupGenPoint3d.ScaleBy(elipse.Center, ptres1.Value, gScale3d)
                        ' Scaling about the updated Center changes the ellipse's size without
                        ' moving it again.
                        elipse.TransformBy(Matrix3d.Scaling(SupGenScale3d.Average2d(gScale3d), elipse.Center))
                    Case "Face"
                        Dim face As Face = entity
                        ' A Face always has four vertices (0 to 3), and each one is scaled per
                        ' axis, so a 3D face really deforms by X, Y and Z.
                        For ix As Integer = 0 To 3
                            face.SetVertexAt(ix, SupGenPoint3d.ScaleBy(face.GetVertexAt(ix), ptres1.Value, gScale3d))
                        Next
                    Case "Hatch"
                        Dim ptc As Point3d = SupGenExtents3d.Center(entity.GeometricExtents)
                        Dim pto As Point3d = SupGenPoint3d.ScaleBy(ptc, ptres1.Value, gScale3d)
                        entity.TransformBy(Matrix3d.Displacement(ptc.GetVectorTo(pto)))
                        entity.TransformBy(Matrix3d.Scaling(SupGenScale3d.Average2d(gScale3d), pto))
                    ' Raster images are handled like hatches: their extents centre is relocated,
                    ' and they are then resized uniformly, so the image is never skewed.
                    Case "RasterImage"
                        Dim ptc As Point3d = SupGenExtents3d.Center(entity.GeometricExtents)
                        Dim pto As Point3d = SupGenPoint3d.ScaleBy(ptc, ptres1.Value, gScale3d)
                        entity.TransformBy(Matrix3d.Displacement(ptc.GetVectorTo(pto)))
                        entity.TransformBy(Matrix3d.Scaling(SupGenScale3d.Average2d(gScale3d), pto))
                    Case "BlockReference"
                        Dim block As BlockReference = entity
                        ' The insertion point is scaled per axis. The block contents are scaled
                        ' uniformly about the new insertion point, which keeps the block's
                        ' proportions.
                        Dim opt As Point3d = block.Position
                        Dim npt As Point3d = SupGenPoint3d.ScaleBy(opt, ptres1.Value, gScale3d)
                        block.TransformBy(Matrix3d.Displacement(opt.GetVectorTo(npt)))
                        block.TransformBy(Matrix3d.Scaling(SupGenScale3d.Average2d(gScale3d), npt))
                    Case "Line"
                        Dim line As Line = entity
                        ' Both endpoints are scaled per axis, so a line gets full XYZ scaling.
                        ' With base 0,0,0 and factors 2,1,1, a line from 1,1,0 to 3,1,0 becomes
                        ' 2,1,0 to 6,1,0.
                        line.StartPoint = SupGenPoint3d.ScaleBy(line.StartPoint, ptres1.Value, gScale3d)
                        line.EndPoint = SupGenPoint3d.ScaleBy(line.EndPoint, ptres1.Value, gScale3d)
                    Case "MInsertBlock"
                        Dim block As MInsertBlock = entity
                        block.position = SupGenPoint3d.ScaleBy(block.position, ptres1.Value, gScale3d)
                        ' The block's existing per-axis factors are combined with the new ones,
                        ' while the array spacing uses the uniform factor.
                        block.ScaleFactors = block.ScaleFactors * gScale3d
                        block.ColumnSpacing = block.ColumnSpacing * SupGenScale3d.Average2d(gScale3d)
                        block.RowSpacing = block.RowSpacing * SupGenScale3d.Average2d(gScale3d)
                    Case "MLeader"
                        Dim ptc As Point3d = SupGenExtents3d.Center(entity.GeometricExtents)
                        Dim pto As Point3d = SupGenPoint3d.ScaleBy(ptc, ptres1.Value, gScale3d)
                        entity.TransformBy(Matrix3d.Displacement(ptc.GetVectorTo(pto)))
                        entity.TransformBy(Matrix3d.Scaling(SupGenScale3d.Average2d(gScale3d), pto))
                    Case "Mline"
                        Dim mline As Mline = entity
                        ' Each vertex is moved to its scaled position. The multiline's Scale,
                        ' which sets the spacing between its elements, is then multiplied by the
                        ' uniform factor.
                        For ix As Integer = 0 To mline.NumberOfVertices - 1
                            Dim vrt1 As Point3d = mline.VertexAt(ix)
                            Dim vrt2 As Point3d = SupGenPoint3d.ScaleBy(vrt1, ptres1.Value, gScale3d)
                            mline.MoveVertexAt(ix, vrt2)
                        Next
                        mline.Scale = mline.Scale * SupGenScale3d.Average2d(gScale3d)
                    Case "MText"
                        Dim mText As MText = entity
                        ' Location moves per axis. Text height and wrap width both use the uniform
                        ' factor, so text is resized without distortion.
                        mText.Location = SupGenPoint3d.ScaleBy(mText.Location, ptres1.Value, gScale3d)
                        mText.TextHeight = mText.TextHeight * SupGenScale3d.Average2d(gScale3d)
                        mText.Width = mText.Width * SupGenScale3d.Average2d(gScale3d)
                    Case "DBPoint"
                        Dim dbpoint As DBPoint = entity
                        dbpoint.Position = SupGenPoint3d.ScaleBy(dbpoint.Position, ptres1.Value, gScale3d)
                    Case "Polyline" 'This one is LWPolyline 
                        Dim polyline As Polyline = entity
                        ' Vertices are read as 3D points and scaled, but SetPointAt takes 2D
                        ' points, so To2D drops the Z result. Height is carried by Elevation
                        ' instead.
                        For Ix As Integer = 0 To polyline.NumberOfVertices - 1
                            Dim vrt1 As Point3d = polyline.GetPoint3dAt(Ix)
                            Dim vrt2 As Point3d = SupGenPoint3d.ScaleBy(vrt1, ptres1.Value, gScale3d)
                            polyline.SetPointAt(Ix, SupGenPoint3d.To2D(vrt2))
                        Next
                        ' Elevation is multiplied directly by the Z factor, not scaled about the
                        ' base point. An elevation of 10 with a Z factor of 2 becomes 20, whatever
                        ' the base point's Z is.
                        polyline.Elevation = polyline.Elevation * dblresz.Value
                    Case "Polyline2d"
                        Dim polyline2d As Polyline2d = entity
                        ' Enumerating a Polyline2d yields its vertex ids. Each vertex is a
                        ' separate object and must be opened for write in the same transaction to
                        ' be changed.
                        For Each item As ObjectId In polyline2d
                            Dim vertex As Vertex2d = ta.GetObject(item, OpenMode.ForWrite)
                            vertex.Position = SupGenPoint3d.ScaleBy(vertex.Position, ptres1.Value, gScale3d)
                        Next
                        polyline2d.Elevation = polyline2d.Elevation * dblresz.Value
                    Case "Polyline3d"
                        Dim polyline3d As Polyline3d = entity
                        ' Each 3D vertex gets full per-axis scaling, including Z, so no separate
                        ' elevation step is needed.
                        For Each item As ObjectId In polyline3d
                            Dim vertex As PolylineVertex3d = ta.GetObject(item, OpenMode.ForWrite)
                            vertex.Position = SupGenPoint3d.ScaleBy(vertex.Position, ptres1.Value, gScale3d)
                        Next
                    Case "PolygonMesh"
                        Dim polygonMesh As PolygonMesh = entity
                        For Each item As ObjectId In polygonMesh
                            Dim mixVertex As Entity = ta.GetObject(item, OpenMode.ForWrite)
                            ' The enumeration can yield objects other than PolygonMeshVertex, and
                            ' only those are moved.
                            If TypeOf mixVertex Is PolygonMeshVertex Then
                                Dim polygonMeshVertex As PolygonMeshVertex = mixVertex
                                polygonMeshVertex.Position = SupGenPoint3d.ScaleBy(polygonMeshVertex.Position, ptres1.Value, gScale3d)
                            End If
                        Next
                    Case "Region"
                        Dim region As Region = entity
                        ' Regions follow the extents-centre approach: they are moved to the scaled
                        ' centre and then resized uniformly about it.
                        Dim regionc As Point3d = SupGenExtents3d.Center(region.GeometricExtents)
                        Dim regiont As Point3d = SupGenPoint3d.ScaleBy(regionc, ptres1.Value, gScale3d)
                        region.TransformBy(Matrix3d.Displacement(regionc.GetVectorTo(regiont)))
                        region.TransformBy(Matrix3d.Scaling(SupGenScale3d.Average2d(gScale3d), regiont))
                    Case "Solid"
                        Dim solid As Solid = entity
                        ' A Solid has four corner points, and each is scaled per axis, just as for
                        ' Face and Trace.
                        For Ix As Integer = 0 To 3
                            solid.SetPointAt(Ix, SupGenPoint3d.ScaleBy(solid.GetPointAt(Ix), ptres1.Value, gScale3d))
                        Next
                    Case "Spline"
                        Dim thisSpline As Spline = entity
                        ' When the spline has fit data, its fit points are scaled and the curve is
                        ' refitted through them. Otherwise its control points are scaled directly.
                        If thisSpline.HasFitData Then
                            For Ix As Integer = 0 To thisSpline.NumFitPoints - 1
                                Dim vrt2 As Point3d = thisSpline.GetFitPointAt(Ix)
                                Dim vrt1 As Point3d = SupGenPoint3d.ScaleBy(vrt2, ptres1.Value, gScale3d)
                                thisSpline.SetFitPointAt(Ix, vrt1)
                            Next
                        Else
                            For Ix As Integer = 0 To thisSpline.NumControlPoints - 1
                                Dim vrt2 As Point3d = thisSpline.GetControlPointAt(Ix)
                                Dim vrt1 As Point3d = SupGenPoint3d.ScaleBy(vrt2, ptres1.Value, gScale3d)
                                thisSpline.SetControlPointAt(Ix, vrt1)
                            Next
                        End If
                    Case "Table"
                        Dim table As Table = entity
                        Dim copt As Point3d = table.Position
                        ' The table's insertion point is scaled per axis. The table is then
                        ' resized uniformly about that point, so its cells keep their proportions.
                        Dim npt As Point3d = SupGenPoint3d.ScaleBy(copt, ptres1.Value, gScale3d)
                        table.TransformBy(Matrix3d.Displacement(copt.GetVectorTo(npt)))
                        table.TransformBy(Matrix3d.Scaling(SupGenScale3d.Average2d(gScale3d), npt))
                    Case "Trace"
                        Dim trace As Trace = entity
                        For Ix As Integer = 0 To 3
                            trace.SetPointAt(Ix, SupGenPoint3d.ScaleBy(trace.GetPointAt(Ix), ptres1.Value, gScale3d))
                        Next
                    Case "DBText"
                        Dim text As DBText = entity
                        text.Position = SupGenPoint3d.ScaleBy(text.Position, ptres1.Value, gScale3d)
                        ' AlignmentPoint is used only when the text is not left and baseline
                        ' justified, so it is scaled only then.
                        If text.HorizontalMode <> TextHorizontalMode.TextLeft OrElse text.VerticalMode <> TextVerticalMode.TextBase Then
                            text.AlignmentPoint = SupGenPoint3d.ScaleBy(text.AlignmentPoint, ptres1.Value, gScale3d)
                        End If
                        text.Height = text.Height * SupGenScale3d.Average2d(gScale3d)
                    Case Else
                        'Almost everything else
                        Dim ptc As Point3d = SupGenExtents3d.Center(entity.GeometricExtents)
                        Dim pto As Point3d = SupGenPoint3d.ScaleBy(ptc, ptres1.Value, gScale3d)
                        entity.TransformBy(Matrix3d.Displacement(ptc.GetVectorTo(pto)))
                        entity.TransformBy(Matrix3d.Scaling(SupGenScale3d.Average2d(gScale3d), pto))
                End Select
            Next
            ' Committing once after the loop applies every entity's change as a single unit.
            ta.Commit()
        End Using
    End Sub

    <CommandMethod("ObjSlcRngA")>
    Public Sub SelectByArea()
        SupGenEditor.SetCommandHelp(SupGenEditor.ActEdt(), "")
        Dim selectionResult As PromptSelectionResult = Nothing
        Dim selefilopts As New PromptSelectionOptions
        selefilopts.MessageForAdding = ControlChars.Lf & "DS> Objects to Evaluate: "
        selectionResult = SupGenEditor.ActEdt().GetSelection(selefilopts)
        ' Any status other than OK at any prompt ends the command without selecting anything.
        If selectionResult.Status <> PromptStatus.OK Then : Exit Sub : End If
        Dim pdbloptmin As New PromptDoubleOptions(ControlChars.NewLine & "DS> Minimum Value:")
        ' Zero and negative bounds are refused. The tiny positive default minimum, paired with a
        ' default maximum of Double.MaxValue, keeps the range open to every positive area.
        pdbloptmin.AllowZero = False
        pdbloptmin.AllowNegative = False
        pdbloptmin.AllowNone = True
        pdbloptmin.DefaultValue = 0.00000001
        Dim pdblresmin As PromptDoubleResult = SupGenEditor.ActEdt().GetDouble(pdbloptmin)
        If pdblresmin.Status <> PromptStatus.OK Then : Exit Sub : End If
        Dim pdbloptmax As New PromptDoubleOptions(ControlChars.NewLine & "DS> Maximum Value:")
        pdbloptmax.AllowZero = False
        pdbloptmax.AllowNegative = False
        pdbloptmax.AllowNone = True
        pdbloptmax.DefaultValue = Double.MaxValue
        Dim pdblresmax As PromptDoubleResult = SupGenEditor.ActEdt().GetDouble(pdbloptmax)
        If pdblresmax.Status <> PromptStatus.OK Then : Exit Sub : End If
        Dim subsetids As New List(Of ObjectId)
        Dim subjectids As ObjectId() = selectionResult.Value.GetObjectIds()
        Dim objtocheck As Entity
        Dim actDataBase As Database = Application.DocumentManager.MdiActiveDocument.Database
        Using entTrans As Transaction = actDataBase.TransactionManager.StartTransaction
            For Each actId As ObjectId In subjectids
                objtocheck = entTrans.GetObject(actId, OpenMode.ForRead, False)
                Try
                    ' Only curves are tested. Non-curve entities produce Nothing and are skipped.
                    Using curveobject As Curve = TryCast(objtocheck, Curve)
                        If curveobject IsNot Nothing Then
                            ' Area is only meaningful for closed curves, so open curves are never
                            ' selected, however small they are.
                            If curveobject.Closed Then
                                Dim defArea As Double = curveobject.Area
                                ' Both bounds are inclusive. With a minimum of 10 and a maximum of
                                ' 100, a closed circle of radius 5 (area about 78.5) is selected,
                                ' but one of radius 6 (about 113.1) is not.
                                If defArea >= pdblresmin.Value AndAlso defArea <= pdblresmax.Value Then
                                    subsetids.Add(actId)
                                End If
                            End If
                        End If
                    End Using
                Catch ex As Teigha.Runtime.Exception
                End Try
            Next
            ' The implied selection is set only when something matched, and so is the count
            ' message. Nothing is edited, so the transaction ends without Commit.
            If subsetids.Count > 0 Then
                SupGenEditor.ActEdt().SetImpliedSelection(subsetids.ToArray)
                SupGenEditor.ActEdt().WriteMessage(ControlChars.Cr & "DS> Total of (" & subsetids.Count & ") Objects Selected")
            End If
        End Using
    End Sub

    <CommandMethod("ObjSlcRngE")>
    Public Sub SelectByElev()
        SupGenEditor.SetCommandHelp(SupGenEditor.ActEdt(), "")
        Dim selectionResult As PromptSelectionResult = Nothing
        Dim selefilopts As New PromptSelectionOptions
        selefilopts.MessageForAdding = ControlChars.Lf & "DS> Objects to Evaluate: "
        selectionResult = SupGenEditor.ActEdt().GetSelection(selefilopts)
        If selectionResult.Status <> PromptStatus.OK Then : Exit Sub : End If
        Dim pdbloptmin As New PromptDoubleOptions(ControlChars.NewLine & "DS> Minimum Value:")
        ' Zero and negative elevations are allowed here. The defaults are Double.MinValue and
        ' Double.MaxValue, so the range is unbounded unless narrowed.
        pdbloptmin.AllowZero = True
        pdbloptmin.AllowNegative = True
        pdbloptmin.AllowNone = True
        pdbloptmin.DefaultValue = Double.MinValue
        Dim pdblresmin As PromptDoubleResult = SupGenEditor.ActEdt().GetDouble(pdbloptmin)
        If pdblresmin.Status <> PromptStatus.OK Then : Exit Sub : End If
        Dim pdbloptmax As New PromptDoubleOptions(ControlChars.NewLine & "DS> Maximum Value:")
        pdbloptmax.AllowZero = True
        pdbloptmax.AllowNegative = True
        pdbloptmax.AllowNone = True
        pdbloptmax.DefaultValue = Double.MaxValue
        Dim pdblresmax As PromptDoubleResult = SupGenEditor.ActEdt().GetDouble(pdbloptmax)
        If pdblresmax.Status <> PromptStatus.OK Then : Exit Sub : End If
        Dim subsetids As New List(Of ObjectId)
        Dim subjectids As ObjectId() = selectionResult.Value.GetObjectIds()
        Dim objtocheck As Entity
        Using entTrans As Transaction = SupExtDatabase.ActDbs().TransactionManager.StartTransaction
            For Each actId As ObjectId In subjectids
                objtocheck = entTrans.GetObject(actId, OpenMode.ForRead, False)
                Try
                    Dim minElev As Double = objtocheck.GeometricExtents.MinPoint.Z
                    Dim maxElev As Double = objtocheck.GeometricExtents.MaxPoint.Z
                    ' The entity's whole Z extent must lie inside the range. With a range of 0 to
                    ' 10, an entity spanning Z 0 to 5 is selected, but one spanning -1 to 5 is
                    ' not.
                    If minElev >= pdblresmin.Value AndAlso maxElev <= pdblresmax.Value Then
                        subsetids.Add(actId)
                    End If
                Catch ex As Teigha.Runtime.Exception
                End Try
            Next
            ' The matches become the implied selection, so a following command can act on them
            ' straight away.
            If subsetids.Count > 0 Then
                SupGenEditor.ActEdt().SetImpliedSelection(subsetids.ToArray)
                SupGenEditor.ActEdt().WriteMessage(ControlChars.Cr & "DS> Total of (" & subsetids.Count & ") Objects Selected")
            End If
        End Using

    End Sub


End Module
