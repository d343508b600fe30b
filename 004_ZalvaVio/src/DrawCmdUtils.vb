' Interactive AutoCAD drawing commands. Each public Sub prompts through the active editor and, in
' most of them, stops without drawing at the first prompt that is not accepted. Once the input is
' complete, the Sub creates or edits entities inside a transaction on the active database and
' commits it. Several commands keep their last keyword, gap, width or field templates under
' registry keys in the ZalvaVio group and offer that value as the next default. Label commands
' rebuild a segment from nearest, midpoint and endpoint snaps and format numbers with the editor's
' decimal count. The Subs do not call each other; they share only those registry values and the
' active document, editor and space.
Imports ZalvaVio.GenTypeDef
Imports DotNetSupp
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Public Module DrawCmdUtils
    ''' <summary>
    ''' Draws one cubic Bézier curve as a Spline from four picked points. The prompts are nested, so
    ''' cancelling any of them leaves the drawing unchanged.
    ''' </summary>
    Public Sub BezierSpline()
        Call SupExtEditor.SetCommandHelp(ActEdt, "")
        Dim sPt1 As PointXYZ, sPt2 As PointXYZ, ePt1 As PointXYZ, ePt2 As PointXYZ
        Dim nulPnt As PointXYZ
        If AcdApp.PmtGetPoint("DS> Beginning Point: ", nulPnt, sPt1, False, False) Then
            If AcdApp.PmtGetPoint("DS> Beginning Reference: ", sPt1, sPt2, True, False) Then
                If AcdApp.PmtGetPoint("DS> Ending Point: ", nulPnt, ePt1, False, False) Then
                    If AcdApp.PmtGetPoint("DS> Ending Reference: ", ePt1, ePt2, True, False) Then
                        Dim curDB As Database = Application.DocumentManager.MdiActiveDocument.Database
                        Using tr As Transaction = curDB.TransactionManager.StartTransaction
                            Dim bt As BlockTable = CType(curDB.BlockTableId.GetObject(OpenMode.ForWrite), BlockTable)
                            Dim fitPoints As New Point3dCollection
                            ' The order is start, start reference, end reference, end. As control
                            ' points, this makes the curve leave sPt1 heading toward sPt2 and
                            ' arrive at ePt1 from the side of ePt2. Adding ePt1 before ePt2 would
                            ' end the curve on the reference point instead.
                            fitPoints.Add(XYZ2P3D(sPt1))
                            fitPoints.Add(XYZ2P3D(sPt2))
                            fitPoints.Add(XYZ2P3D(ePt2))
                            fitPoints.Add(XYZ2P3D(ePt1))

                            ' Degree 3 with the clamped knot vector 0,0,0,0,1,1,1,1 and four
                            ' control points is a single-span cubic Bézier. The curve passes
                            ' through the first and last points and is only pulled toward the two
                            ' reference points.
                            Dim knots As New DoubleCollection(New Double() {0, 0, 0, 0, 1, 1, 1, 1})
                            ' The arguments are: degree 3, not rational, not closed, not periodic,
                            ' the control points and knots above, an empty weight collection (all
                            ' weights equal), and zero control-point and knot tolerances.
                            Dim fitSpline As New Spline(3, False, False, False, fitPoints, knots, _
                                           New DoubleCollection, 0.0, 0.0)
                            ' Gives the new spline the current layer, color, linetype and similar
                            ' settings of curDB before it is appended.
                            DirectCast(fitSpline, Entity).SetDatabaseDefaults(curDB)
                            ' The spline goes into ActSpc. Registering it with tr right after
                            ' appending lets the commit keep it; without AddNewlyCreatedDBObject
                            ' it would not become part of the drawing through this transaction.
                            ActSpc.AppendEntity(fitSpline)
                            tr.AddNewlyCreatedDBObject(fitSpline, True)
                            tr.Commit()
                        End Using
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' For each selected object, draws a closed polyline around its geometric extents. With the
    ''' Cube keyword it instead draws a solid made by extruding that outline by the extents'
    ''' thickness.
    ''' </summary>
    Public Sub BoundBox()
        Call SupExtEditor.SetCommandHelp(ActEdt, "")
        Const SUBKEY As String = "DrwBndBox"

        Dim objFlt As SelectionFilter
        Dim lstFlt As New List(Of TypedValue)
        With lstFlt
            ' A start-code filter of "*" matches every entity type, so any object the user picks
            ' is accepted.
            .Add(New TypedValue(CInt(DxfCode.Start), "*"))
        End With
        objFlt = New SelectionFilter(lstFlt.ToArray)
        Dim resSet As PromptSelectionResult = SupExtEditor.ActEdt.GetSelection(objFlt)
        If resSet.Status = PromptStatus.OK Then
            Dim optSet As New PromptKeywordOptions(vbCrLf & "DS> Bounding:")
            optSet.Keywords.Add("Box")
            optSet.Keywords.Add("Cube")
            ' The keyword default comes from registry value DrwBndBox/PriOpt (Box the first time).
            ' The chosen keyword is written back only after the prompt returns OK.
            optSet.Keywords.Default = CStr(GenRegistry.RegGetValue("ZalvaVio", SUBKEY, "PriOpt", "Box"))
            Dim optRes As PromptResult = SupExtEditor.ActEdt.GetKeywords(optSet)
            If optRes.Status = PromptStatus.OK Then
                Call GenRegistry.RegPutValue("ZalvaVio", SUBKEY, "PriOpt", optRes.StringResult)
                Dim objIds As New List(Of ObjectId)(resSet.Value.GetObjectIds)
                Using tr As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
                    Dim objId As ObjectId
                    For Each objId In objIds
                        Dim objEnt As Entity = DirectCast(objId.GetObject(OpenMode.ForRead), Entity)
                        ' GeometricExtents is the world-axis-aligned min/max box. For example, a
                        ' line from (1,2,3) to (4,6,5) gives min (1,2,3) and max (4,6,5).
                        Dim objExt As Extents3d = objEnt.GeometricExtents
                        '
                        Dim btr As BlockTableRecord = CType(objEnt.BlockId.GetObject(OpenMode.ForWrite), BlockTableRecord)
                        '
                        Dim pts2 As List(Of Point3d) = SupExtExtents3d.Points2D(objExt)
                        ' The outline is built from the extents' 2D corner points and appended to
                        ' the record that owns the source (objEnt.BlockId). An object inside a
                        ' block definition therefore gets its box in that definition, not in the
                        ' current space.
                        Dim objPl As Polyline = DirectCast(SupExtPoint3d.ToPolyline(pts2), Polyline)
                        ' SetPropertiesFrom copies layer, color, linetype and similar properties
                        ' from the source, so the outline matches the object it encloses.
                        DirectCast(objPl, Entity).SetPropertiesFrom(objEnt)
                        ' Setting the elevation to the extents' minimum Z places the rectangle on
                        ' the bottom face of the box. For the line above, the outline lies at Z 3
                        ' and spans X 1–4 and Y 2–6.
                        objPl.Elevation = objExt.MinPoint.Z
                        objPl.Closed = True
                        btr.AppendEntity(objPl)
                        tr.AddNewlyCreatedDBObject(objPl, True)
                        ' For Cube the polyline is only the profile. A region is made from it and
                        ' extruded with zero taper, so the sides stay vertical. Both the region
                        ' and the polyline are then erased, leaving just the solid.
                        If optRes.StringResult = "Cube" Then
                            Dim objRns As Region = AddRegion(btr, SupExtObjectId.ToList(objPl.ObjectId))
                            Dim objSld As New Solid3d
                            objSld.Extrude(objRns, SupExtExtents3d.Thickness(objExt), 0.0)
                            btr.AppendEntity(objSld)
                            tr.AddNewlyCreatedDBObject(objSld, True)
                            ' The region and the polyline are already database-resident, so they
                            ' are erased rather than disposed. Erasing them before the commit
                            ' means they never appear in the drawing.
                            objRns.Erase()
                            objPl.Erase()
                        End If
                    Next
                    ' One commit covers every selected object. If an exception occurs midway, the
                    ' Using block disposes the uncommitted transaction and nothing is kept.
                    tr.Commit()
                End Using
            End If
        End If
    End Sub
    ''' <summary>
    ''' For each selected object, places a point at the center of its geometric extents, with the
    ''' source object's layer and other properties.
    ''' </summary>
    Public Sub BoundCenter()
        Call SupExtEditor.SetCommandHelp(ActEdt, "")
        Dim objFlt As SelectionFilter
        Dim lstFlt As New List(Of TypedValue)
        With lstFlt
            .Add(New TypedValue(CInt(DxfCode.Start), "*"))
        End With
        objFlt = New SelectionFilter(lstFlt.ToArray)
        Dim resSet As PromptSelectionResult = SupExtEditor.ActEdt.GetSelection(objFlt)
        If resSet.Status = PromptStatus.OK Then
            Dim objIds As New List(Of ObjectId)(resSet.Value.GetObjectIds)
            Using tr As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
                Dim objId As ObjectId
                For Each objId In objIds
                    Dim objEnt As Entity = DirectCast(objId.GetObject(OpenMode.ForRead), Entity)
                    ' AddPoint always places the point in ActSpc, even when the source lives
                    ' elsewhere. It returns an ObjectId, which is reopened for write so the
                    ' properties can be copied onto the new point.
                    Dim objCen As ObjectId = AddPoint(ActSpc, SupExtExtents3d.Center(objEnt.GeometricExtents))
                    Dim objPnt As DBPoint = DirectCast(objCen.GetObject(OpenMode.ForWrite), DBPoint)
                    DirectCast(objPnt, Entity).SetPropertiesFrom(objEnt)
                Next
                tr.Commit()
            End Using
        End If
    End Sub
    ''' <summary>
    ''' Builds a buffer outline around the selected objects. It places a circle at every point and a
    ''' strip along each pair of consecutive points, unites them into one region, and converts that
    ''' region back to polylines.
    ''' </summary>
    Public Sub Buffer()
        Call SupExtEditor.SetCommandHelp(ActEdt, "")
        Call SupExtEditor.EchoString(ActEdt, "DS> Select Objects ...", True)
        '
        Dim objFlt As SelectionFilter
        Dim lstFlt As New List(Of TypedValue)
        With lstFlt
            .Add(New TypedValue(CInt(DxfCode.Start), "*"))
        End With
        objFlt = New SelectionFilter(lstFlt.ToArray)
        Dim resSet As PromptSelectionResult = SupExtEditor.ActEdt.GetSelection(objFlt)
        If resSet.Status = PromptStatus.OK Then
            Dim opt As New PromptDistanceOptions(vbCrLf & "DS> Offset Distance:")
            ' The default offset is the current TEXTSIZE system variable, read as a double.
            opt.DefaultValue = CDbl(Application.GetSystemVariable("TEXTSIZE"))
            Dim res As PromptDoubleResult = SupExtEditor.ActEdt.GetDistance(opt)
            If res.Status = PromptStatus.OK Then
                Dim newIds As New List(Of ObjectId)
                Dim curDB As Database = Application.DocumentManager.MdiActiveDocument.Database
                Using tr As Transaction = curDB.TransactionManager.StartTransaction
                    ' The temporary shapes and the final outline are all written to model space,
                    ' wherever the source objects are.
                    Dim btr As BlockTableRecord = DirectCast(tr.GetObject(SymbolUtilityServices.GetBlockModelSpaceId(curDB), OpenMode.ForWrite), BlockTableRecord)
                    Dim sptIds As Point3dCollection, prvPt As Point3d, curPt As Point3d
                    Dim newPl, objPl As Polyline, brnCrs As Double, objId As ObjectId, stkNum As Integer, objEnt As Entity
                    '
                    For Each objId In resSet.Value.GetObjectIds
                        objEnt = DirectCast(tr.GetObject(objId, OpenMode.ForRead), Entity)
                        ' Supplies the points of one object in order, read within the same
                        ' transaction. The buffer is built around these points only.
                        sptIds = GenOther.ObjPointsGetX(objEnt.Database, tr, objId, -1.0)
                        ' prvPt is reset for each object, so no strip joins the last point of one
                        ' object to the first point of the next. Origin serves as the "no previous
                        ' point" marker.
                        prvPt = Point3d.Origin
                        For Each curPt In sptIds
                            newPl = New Polyline(2)
                            DirectCast(newPl, Entity).SetDatabaseDefaults()
                            ' Two vertices with bulge 1.0 (half circles) on a closed polyline make
                            ' a full circle of radius res.Value around curPt. For offset 2 at
                            ' (10,5), the vertices are (8,5) and (12,5).
                            newPl.AddVertexAt(0, New Point2d(curPt.X - res.Value, curPt.Y), 1.0, 0.0, 0.0)
                            newPl.AddVertexAt(1, New Point2d(curPt.X + res.Value, curPt.Y), 1.0, 0.0, 0.0)
                            newPl.Closed = True
                            btr.AppendEntity(newPl)
                            tr.AddNewlyCreatedDBObject(newPl, True)
                            newIds.Add(newPl.ObjectId)
                            ' Strips start at the second point of each object, because a segment
                            ' needs both prvPt and curPt.
                            If Not prvPt.Equals(Point3d.Origin) Then
                                objPl = New Polyline(4)
                                DirectCast(objPl, Entity).SetDatabaseDefaults()
                                brnCrs = GenMath.AzimuthX(P3D2XYZ(prvPt), P3D2XYZ(curPt))
                                ' The four corners lie res.Value to each side of the segment, at
                                ' the bearing plus 270 and plus 90. This gives a strip of width 2
                                ' × res.Value whose ends match the diameters of the circles, so
                                ' the union has no notch at any point.
                                objPl.AddVertexAt(0, XYZ2P2D(PntPolarX(P3D2XYZ(prvPt), brnCrs + 270.0, res.Value)), 0.0, 0.0, 0.0)
                                objPl.AddVertexAt(1, XYZ2P2D(PntPolarX(P3D2XYZ(curPt), brnCrs + 270.0, res.Value)), 0.0, 0.0, 0.0)
                                objPl.AddVertexAt(2, XYZ2P2D(PntPolarX(P3D2XYZ(curPt), brnCrs + 90.0, res.Value)), 0.0, 0.0, 0.0)
                                objPl.AddVertexAt(3, XYZ2P2D(PntPolarX(P3D2XYZ(prvPt), brnCrs + 90.0, res.Value)), 0.0, 0.0, 0.0)
                                objPl.Closed = True
                                btr.AppendEntity(objPl)
                                tr.AddNewlyCreatedDBObject(objPl, True)
                                newIds.Add(objPl.ObjectId)
                            End If
                            prvPt = curPt
                        Next
                    Next
                    ' Every temporary circle and strip is gathered so Region.CreateFromCurves can
                    ' build one region per closed loop.
                    Dim objCol As New DBObjectCollection, newEnt As Entity
                    For Each objId In newIds
                        newEnt = DirectCast(tr.GetObject(objId, OpenMode.ForRead), Entity)
                        objCol.Add(newEnt)
                    Next
                    '
                    Dim col As DBObjectCollection = Region.CreateFromCurves(objCol)
                    Dim objRgn As Region = DirectCast(col(0), Region)
                    DirectCast(objRgn, Entity).SetDatabaseDefaults()
                    For stkNum = 1 To col.Count - 1
                        objRgn.BooleanOperation(BooleanOperationType.BoolUnite, DirectCast(col(stkNum), Region))
                        DirectCast(col(stkNum), IDisposable).Dispose()
                    Next
                    btr.AppendEntity(objRgn)
                    tr.AddNewlyCreatedDBObject(objRgn, True)
                    ' Once the union is held in objRgn, the temporary polylines are no longer
                    ' needed and are erased within the same transaction.
                    For Each objId In newIds
                        Dim newObj As Entity = DirectCast(objId.GetObject(OpenMode.ForWrite), Entity)
                        newObj.Erase()
                    Next
                    '
                    Dim newPls As DBObjectCollection = SupExtRegion.ToPolylines(objRgn)
                    For Each objSeg As Entity In newPls
                        btr.AppendEntity(objSeg)
                        tr.AddNewlyCreatedDBObject(objSeg, True)
                    Next
                    objRgn.Erase()
                    tr.Commit()
                End Using
            End If
        End If
    End Sub
    ''' <summary>
    ''' Adds a copy of a picked arc with its start and end angles passed to SwapWith. An arc runs
    ''' counterclockwise from StartAngle to EndAngle, so exchanging them covers the rest of the
    ''' circle: 30°–120° becomes 120°–30°, a 270° sweep.
    ''' </summary>
    Public Sub Complement()
        Call SupExtEditor.SetCommandHelp(ActEdt, "")
        Dim extPrm As New PromptEntityOptions(vbCrLf & "DS> Select Existing Arc:")
        extPrm.SetRejectMessage(vbCrLf & "DS> Selection Error !")
        ' Passing True for exact match accepts only Arc objects; anything else shows the reject
        ' message and re-prompts.
        extPrm.AddAllowedClass(GetType(Arc), True)
        Dim extRes As PromptEntityResult = SupExtEditor.ActEdt.GetEntity(extPrm)
        If extRes.Status = PromptStatus.OK Then
            Using tr As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
                Dim btr As BlockTableRecord = ModelSpace(SupExtDatabase.ActDbs, OpenMode.ForWrite)
                '
                Dim objEnt As Arc = DirectCast(extRes.ObjectId.GetObject(OpenMode.ForRead), Arc)
                ' Cloning produces a new, non-database entity with the same center, radius and
                ' properties. The picked arc, opened only for read, stays as it was.
                Dim objArc As Arc = DirectCast(objEnt.Clone, Arc)
                SwapWith(objArc.StartAngle, objArc.EndAngle)
                ' The copy goes into model space via ModelSpace, not ActSpc, and is registered
                ' with tr so the commit keeps it.
                btr.AppendEntity(objArc)
                tr.AddNewlyCreatedDBObject(objArc, True)
                tr.Commit()
            End Using
        End If
    End Sub
    ''' <summary>
    ''' Draws a set of circles around one center point. The radius starts at the first radius and
    ''' grows by a fixed distance for each further circle.
    ''' </summary>
    Public Sub Concentric()
        Call SupExtEditor.SetCommandHelp(ActEdt, "")
        Dim pntPrm As New PromptPointOptions(vbCrLf & "DS> Center Point:")
        Dim pntRes As PromptPointResult = SupExtEditor.ActEdt.GetPoint(pntPrm)
        If pntRes.Status = PromptStatus.OK Then
            Dim disPrm As New PromptDistanceOptions(vbCrLf & "DS> Radius of First:")
            disPrm.BasePoint = pntRes.Value
            disPrm.UseBasePoint = True
            Dim disRes As PromptDoubleResult = SupExtEditor.ActEdt.GetDistance(disPrm)
            If disRes.Status = PromptStatus.OK Then
                Dim intPrm As New PromptIntegerOptions(vbCrLf & "DS> Number of Circles:")
                Dim intRes As PromptIntegerResult = SupExtEditor.ActEdt.GetInteger(intPrm)
                If intRes.Status = PromptStatus.OK Then
                    Dim difPrm As New PromptDistanceOptions(vbCrLf & "DS> Distance Between:")
                    Dim difRes As PromptDoubleResult = SupExtEditor.ActEdt.GetDistance(difPrm)
                    If difRes.Status = PromptStatus.OK Then
                        ' The radius grows after each circle. For example, first radius 5, three
                        ' circles and distance 2 gives radii 5, 7 and 9. A count of zero or less
                        ' runs the loop zero times, so nothing is drawn.
                        Dim radSiz As Double = disRes.Value
                        Using tr As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
                            For step1 As Integer = 1 To intRes.Value
                                Call AddCircle(ActSpc, pntRes.Value, radSiz)
                                radSiz += difRes.Value
                            Next
                            tr.Commit()
                        End Using
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Places an ordinate dimension whose text lists the picked point's X and Y, X, Y and Z, or
    ''' only Z, depending on a keyword remembered in the registry.
    ''' </summary>
    Public Sub CoordLabel()
        Call SupExtEditor.SetCommandHelp(ActEdt, "")
        Dim prmOpt As New PromptKeywordOptions(vbCrLf & "DS> Label Option:")
        prmOpt.Keywords.Add("2dimensions")
        prmOpt.Keywords.Add("3dimensions")
        prmOpt.Keywords.Add("Elevation")
        ' The default keyword comes from DrwLabXyz/PriOpt (Elevation the first time) and is
        ' written back as soon as the prompt returns OK.
        prmOpt.Keywords.Default = CStr(GenRegistry.RegGetValue("ZalvaVio", "DrwLabXyz", "PriOpt", "Elevation"))
        Dim prmRes As PromptResult = SupExtEditor.ActEdt.GetKeywords(prmOpt)
        If prmRes.Status = PromptStatus.OK Then
            Call GenRegistry.RegPutValue("ZalvaVio", "DrwLabXyz", "PriOpt", prmRes.StringResult)
            Dim osnPrmO As New PromptPointOptions(vbCrLf & "DS> Coordinate Point:")
            Dim osnPrms As PromptPointResult = SupExtEditor.ActEdt.GetPoint(osnPrmO)
            If osnPrms.Status = PromptStatus.OK Then
                Dim prmPnt As New PromptPointOptions(vbCrLf & "DS> Label Point:")
                prmPnt.UseBasePoint = True
                prmPnt.BasePoint = osnPrms.Value
                Dim prmLbl As PromptPointResult
                prmLbl = SupExtEditor.ActEdt.GetPoint(prmPnt)
                If prmLbl.Status = PromptStatus.OK Then
                    Dim lblStr As String
                    Dim sLbl As String = ""
                    ' Builds a fixed-point format string from the editor's decimal count. With 3
                    ' decimals it is "F3", so 1234.56789 prints as "1234.568".
                    lblStr = "F" & SupExtEditor.Decimals(SupExtEditor.ActEdt).ToString
                    ' Only the first character of the keyword chooses the branch: 2 for X and Y, 3
                    ' for X, Y and Z, E for Z alone.
                    If prmRes.StringResult.StartsWith("2") Then
                        sLbl = String.Format("X:{0}  Y:{1}", _
                         osnPrms.Value.X.ToString(lblStr), _
                         osnPrms.Value.Y.ToString(lblStr))
                    ElseIf prmRes.StringResult.StartsWith("3") Then
                        sLbl = String.Format("X:{0}  Y:{1}  Z:{2}", _
                         osnPrms.Value.X.ToString(lblStr), _
                         osnPrms.Value.Y.ToString(lblStr), _
                         osnPrms.Value.Z.ToString(lblStr))
                    ElseIf prmRes.StringResult.StartsWith("E") Then
                        sLbl = String.Format("Z:{0}", osnPrms.Value.Z.ToString(lblStr))
                    End If
                    Using tr As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
                        ' The ordinate dimension is anchored at the picked coordinate, with its
                        ' label at the second point and sLbl as the text.
                        Call AddDimOrd(ActSpc, osnPrms.Value, prmLbl.Value, sLbl)
                        tr.Commit()
                    End Using
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Draws a line from the first point toward the second, stopping at the fraction
    ''' numerator/denominator of the way.
    ''' </summary>
    Public Sub Fractional()
        Call SupExtEditor.SetCommandHelp(ActEdt, "")
        Dim firPrm As New PromptPointOptions(vbCrLf & "DS> First Point:")
        Dim firRes As PromptPointResult = SupExtEditor.ActEdt.GetPoint(firPrm)
        If firRes.Status = PromptStatus.OK Then
            Dim secPrm As New PromptPointOptions(vbCrLf & "DS> Second Point:")
            secPrm.BasePoint = firRes.Value
            secPrm.UseBasePoint = True
            Dim secRes As PromptPointResult = SupExtEditor.ActEdt.GetPoint(secPrm)
            If secRes.Status = PromptStatus.OK Then
                Dim nmrPrm As New PromptIntegerOptions(vbCrLf & "DS> Integer Numerator:")
                Dim nmrRes As PromptIntegerResult = SupExtEditor.ActEdt.GetInteger(nmrPrm)
                If nmrRes.Status = PromptStatus.OK Then
                    Dim dnrPrm As New PromptIntegerOptions(vbCrLf & "DS> Integer Denominator:")
                    Dim dnrRes As PromptIntegerResult = SupExtEditor.ActEdt.GetInteger(dnrPrm)
                    If dnrRes.Status = PromptStatus.OK Then
                        Using tr As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
                            Dim dblInc As Double
                            Dim newPnt As Point3d
                            Dim dblLen As Double = SupExtMath.Distance(firRes.Value, secRes.Value, False)
                            ' The fraction comes from two integers. For example, 1 and 4 give
                            ' 0.25, so for points (0,0) and (8,0) the line ends at (2,0).
                            dblInc = nmrRes.Value.ToDouble.DivideBy(dnrRes.Value.ToDouble)
                            newPnt = firRes.Value.PartWayTo(secRes.Value, dblInc)
                            ' Only the fractional part is drawn, starting at the first point.
                            Call AddLine(ActSpc, firRes.Value, newPnt)
                            tr.Commit()
                        End Using
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Places an ordinate dimension labelled with northing and easting of a picked point.
    ''' </summary>
    Public Sub LabelCoord()
        Call SupExtEditor.SetCommandHelp(ActEdt, "")
        Dim osnPrmO As New PromptPointOptions(vbCrLf & "DS> Coordinate Point:")
        Dim osnPrms As PromptPointResult = SupExtEditor.ActEdt.GetPoint(osnPrmO)
        If osnPrms.Status = PromptStatus.OK Then
            Dim prmPnt As New PromptPointOptions(vbCrLf & "DS> Label Point:")
            prmPnt.UseBasePoint = True
            prmPnt.BasePoint = osnPrms.Value
            Dim prmLbl As PromptPointResult
            prmLbl = SupExtEditor.ActEdt.GetPoint(prmPnt)
            If prmLbl.Status = PromptStatus.OK Then
                Dim sLbl As String = ""
                ' Northing is taken from Y and easting from X, with the editor's decimal count.
                ' The MText code \P breaks the label into two lines, so (500.1, 200.25) with 2
                ' decimals reads "N:200.25" over "E:500.10".
                sLbl &= "N:" & osnPrms.Value.Y.ToString("F" & SupExtEditor.Decimals(SupExtEditor.ActEdt))
                sLbl &= "\P"
                sLbl &= "E:" & osnPrms.Value.X.ToString("F" & SupExtEditor.Decimals(SupExtEditor.ActEdt))
                Using tr As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
                    Call AddDimOrd(ActSpc, osnPrms.Value, prmLbl.Value, sLbl)
                    tr.Commit()
                End Using
            End If
        End If
    End Sub
    ''' <summary>
    ''' Labels a picked segment with two MTexts: its direction on one side and its length on the
    ''' other. When LabOpt is "B" the direction is a bearing; any other value gives a
    ''' degrees-minutes-seconds angle.
    ''' </summary>
    Public Sub LabelDirDis(ByVal LabOpt As String)
        Call SupExtEditor.SetCommandHelp(ActEdt, "")
        Dim extPrm As New PromptEntityOptions(vbCrLf & "DS> Select Segment to Label:")
        Dim extRes As PromptEntityResult = SupExtEditor.ActEdt.GetEntity(extPrm)
        If extRes.Status = PromptStatus.OK Then
            Dim endPnt As Point3d
            Dim osnP1 As Point3d, osnP2 As Point3d
            ' The snaps are chained. The nearest point on the picked segment is found first; from
            ' there the midpoint and an endpoint are snapped, so both refer to the segment under
            ' the pick.
            osnP1 = SupExtEditor.GetOsnap(SupExtEditor.ActEdt, extRes.PickedPoint, "_nea", True)
            osnP2 = SupExtEditor.GetOsnap(SupExtEditor.ActEdt, osnP1, "_mid", True)
            endPnt = SupExtEditor.GetOsnap(SupExtEditor.ActEdt, osnP1, "_end", True)
            '
            Dim bgnPnt As Point3d = PntPolar(endPnt, Azimuth(endPnt, osnP2), Distance(endPnt, osnP2, False) * 2, Double.MinValue)
            ' The direction runs from the rebuilt start to the snapped end, so which end the snap
            ' chooses decides which way the bearing reads.
            Dim drcRad As Double = Azimuth(bgnPnt, endPnt)
            Dim dstDis As Double = Distance(bgnPnt, endPnt, False)
            '
            Dim decPnt As Integer = SupExtEditor.Decimals(SupExtEditor.ActEdt)
            Dim sDirMth As String = FmtDmsAng(drcRad, 0)
            Dim sDirBrn As String = FmtBearing(drcRad, 0, 0)
            Dim sLinDis As String = dstDis.ToString("F" & decPnt)
            ' Both texts are offset from the midpoint by 0.35 × TEXTSIZE. For example, a text size
            ' of 2.5 gives an offset of 0.875.
            Dim txtSiz As Double = CDbl(Application.GetSystemVariable("TEXTSIZE"))
            Using tr As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
                Dim btr As BlockTableRecord = ModelSpace(SupExtDatabase.ActDbs, OpenMode.ForWrite)
                ' The direction text sits on the bearing+270 side, anchored at its bottom center;
                ' the distance text sits on the bearing+90 side, anchored at its top center. This
                ' keeps the two labels clear of the segment on opposite sides, both rotated by the
                ' segment's AngleMath.
                AddMtext(btr, PntPolar(osnP2, drcRad + 270.0, txtSiz * 0.35, Double.MinValue), AngleMath(bgnPnt, endPnt), AttachmentPoint.BottomCenter, IIf(LabOpt = "B", sDirBrn, sDirMth))
                AddMtext(btr, PntPolar(osnP2, drcRad + 90.0, txtSiz * 0.35, Double.MinValue), AngleMath(bgnPnt, endPnt), AttachmentPoint.TopCenter, sLinDis)
                tr.Commit()
            End Using
        End If
    End Sub
    ''' <summary>
    ''' Draws an aligned dimension from a picked point to each selected linear object. Each
    ''' dimension shows the distance along the object to the foot point and the offset to it.
    ''' </summary>
    Public Sub LabelDisObj()
        Call SupExtEditor.SetCommandHelp(ActEdt, "")
        Dim prmPnt As New PromptPointOptions(vbCrLf & "DS> Point to measure from:")
        Dim resPnt As PromptPointResult = SupExtEditor.ActEdt.GetPoint(prmPnt)
        If resPnt.Status = PromptStatus.OK Then
            Dim lstFlt As New List(Of TypedValue)
            With lstFlt
                .Add(New TypedValue(CInt(DxfCode.Start), "*"))
            End With
            Call SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Select Linear Objects ...", True)
            Dim objFlt As New SelectionFilter(lstFlt.ToArray)
            Dim resSet As PromptSelectionResult = SupExtEditor.ActEdt.GetSelection(objFlt)
            If resSet.Status = PromptStatus.OK Then
                Dim objIds As New List(Of ObjectId)(resSet.Value.GetObjectIds)
                Using tr As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
                    For Each objId As ObjectId In objIds
                        Dim objEnt As Entity = DirectCast(objId.GetObject(OpenMode.ForRead), Entity)
                        ' Objects rejected by IsLinear are reported by their ObjectId string and
                        ' skipped; the other objects are still labelled.
                        If IsLinear(objEnt) Then
                            Dim crvObj As Curve = DirectCast(objEnt, Curve)
                            ' With extend set to True, the closest point may lie on the curve's
                            ' extension, so a point beyond the end still gets a perpendicular
                            ' foot.
                            Dim extPnt As Point3d = crvObj.GetClosestPointTo(resPnt.Value, True)
                            Dim extDis As Double = crvObj.GetDistAtPoint(extPnt)
                            ' "D:" is followed by the length along the curve to the foot, in N3
                            ' format (1234.5 becomes 1,234.500 in cultures that group thousands
                            ' with commas). After the \P break, "O:<>" lets the dimension fill in
                            ' its own measured length, which is the offset.
                            Dim extTxt As String = "D:" & extDis.ToString("N3") & "\PO:<>"
                            Dim extDmA As Dimension = AddDimAli(ActSpc, resPnt.Value, extPnt, extTxt)
                            ' Dimse1 and Dimse2 suppress both extension lines, leaving the
                            ' dimension line and its two-line text.
                            extDmA.Dimse1 = True
                            extDmA.Dimse2 = True
                        Else
                            Call SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Selected Object [" & SupExtObjectId.AsString(objId) & "] Not Linear !!!", True)
                        End If
                    Next
                    tr.Commit()
                End Using
            End If
        End If
    End Sub
    ''' <summary>
    ''' Uses one picked linear object and labels each selected block reference or point with its
    ''' distance along that object and its offset from it, using the same aligned-dimension layout
    ''' as LabelDisObj.
    ''' </summary>
    Public Sub LabelDisOff()
        Call SupExtEditor.SetCommandHelp(ActEdt, "")
        Dim extPrm As New PromptEntityOptions(vbCrLf & "DS> Select Linear Object:")
        Dim extRes As PromptEntityResult = SupExtEditor.ActEdt.GetEntity(extPrm)
        If extRes.Status = PromptStatus.OK Then
            Dim lstFlt As New List(Of TypedValue)
            With lstFlt
                ' A comma list in the start-code filter matches either type, so only block inserts
                ' and points can be selected.
                .Add(New TypedValue(CInt(DxfCode.Start), "INSERT,POINT"))
            End With
            '
            Call SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Select Nodal Objects ...", True)
            Dim objFlt As New SelectionFilter(lstFlt.ToArray)
            Dim resSet As PromptSelectionResult = SupExtEditor.ActEdt.GetSelection(objFlt)
            If resSet.Status = PromptStatus.OK Then
                Dim objIds As New List(Of ObjectId)(resSet.Value.GetObjectIds)
                Using tr As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
                    ' The linear object is opened once, inside the transaction. If IsLinear
                    ' rejects it, a message is shown, no node is processed, and the empty
                    ' transaction still commits.
                    Dim objEnt As Entity = DirectCast(extRes.ObjectId.GetObject(OpenMode.ForRead), Entity)
                    If IsLinear(objEnt) Then
                        Dim crvObj As Curve = DirectCast(objEnt, Curve)
                        Dim objId As ObjectId, pntOrg As Point3d
                        For Each objId In objIds
                            ' pntOrg is reset for each node, so a position from the previous node
                            ' is never reused.
                            pntOrg = Point3d.Origin
                            Dim objNde As Entity = DirectCast(objId.GetObject(OpenMode.ForRead), Entity)
                            If TypeOf objNde Is BlockReference Then
                                Dim objBlk As BlockReference = DirectCast(objNde, BlockReference)
                                ' A block reference is measured from its insertion point, and a
                                ' point object from its position.
                                pntOrg = objBlk.Position
                            ElseIf TypeOf objNde Is DBPoint Then
                                Dim objPnt As DBPoint = DirectCast(objNde, DBPoint)
                                pntOrg = objPnt.Position
                            End If
                            If pntOrg.IsValid Then
                                Dim extPnt As Point3d = crvObj.GetClosestPointTo(pntOrg, True)
                                Dim extDis As Double = crvObj.GetDistAtPoint(extPnt)
                                Dim extTxt As String = "D:" & extDis.ToString("N3") & "\PO:<>"
                                Dim extDmA As Dimension = AddDimAli(ActSpc, pntOrg, extPnt, extTxt)
                                extDmA.Dimse1 = True
                                extDmA.Dimse2 = True
                            End If
                        Next
                    Else
                        Call SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Selected Object Not Linear !!!", True)
                    End If
                    tr.Commit()
                End Using
            End If
        End If
    End Sub
    ''' <summary>
    ''' Labels a picked line or polyline segment with an aligned dimension that shows only its
    ''' measured length. The text is placed above or below according to the database DIMTAD value.
    ''' </summary>
    Public Sub LabelDistance()
        Call SupExtEditor.SetCommandHelp(ActEdt, "")
        Dim valTad As Integer = CInt(Application.GetSystemVariable("DIMTAD"))
        ' Echoes the current DIMTAD so the user knows on which side the text will appear; 1 and 4
        ' are the values the message names.
        Call SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> DIMTAD 1=Above, 4=Below, Current=" & valTad, True)
        '
        Dim extPrm As New PromptEntityOptions(vbLf & "DS> Select Segment to Label:")
        extPrm.SetRejectMessage(vbLf & "DS> Selection Error !")
        ' Each class is allowed with exact match: lines, lightweight polylines, and 2D and 3D
        ' polylines.
        extPrm.AddAllowedClass(GetType(Line), True)
        extPrm.AddAllowedClass(GetType(Polyline), True)
        extPrm.AddAllowedClass(GetType(Polyline2d), True)
        extPrm.AddAllowedClass(GetType(Polyline3d), True)
        Dim extRes As PromptEntityResult = SupExtEditor.ActEdt.GetEntity(extPrm)
        If extRes.Status = PromptStatus.OK Then
            Dim endPnt As Point3d = SupExtEditor.ActEdt.Snap("_END", extRes.PickedPoint)
            Dim midPnt As Point3d = SupExtEditor.ActEdt.Snap("_MID", extRes.PickedPoint)
            ' A factor of 2 carries the point from the snapped end through the midpoint to the
            ' segment's other end. For end (10,0) and midpoint (5,0), the result is (0,0).
            Dim lblPnt As Point3d = endPnt.PartWayTo(midPnt, 2.0)
            Using tr As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
                ' "<>" makes the dimension show its own measured value, which is the full segment
                ' length.
                Dim dimObj As Dimension = AddDimAli(ActSpc, endPnt, lblPnt, "<>")
                ' Suppressing both dimension lines and both extension lines leaves only the text
                ' and arrows style of the current dimension settings.
                dimObj.Dimsd1 = True
                dimObj.Dimsd2 = True
                dimObj.Dimse1 = True
                dimObj.Dimse2 = True
                ' With Dimtih and Dimtoh off, the text aligns with the dimension line instead of
                ' staying horizontal, so it follows the segment.
                dimObj.Dimtih = False
                dimObj.Dimtoh = False
                ' Copies the database's current Dimtad into the dimension, matching the value
                ' echoed at the start.
                dimObj.Dimtad = SupExtDatabase.ActDbs.Dimtad
                tr.Commit()
            End Using
        End If
    End Sub
    ''' <summary>
    ''' Places MText fields that show a chosen property (such as Area or Length) of picked objects.
    ''' It also lets the user add or replace field templates, all of which are kept in the registry.
    ''' </summary>
    Public Sub LabelProperties()
        Call SupExtEditor.SetCommandHelp(ActEdt, "")
        '
        Const SUBKEY As String = "DrwLabPrp"
        Dim sysKey As String = "AppFldLst"
        ' Templates are read from registry key AppFldLst. A SortedDictionary keeps them in key
        ' order, which is the order of the numbered menu.
        Dim keyDic As SortedDictionary(Of String, String) = GenRegistry.RegDictionary("ZalvaVio", sysKey)
        If Not keyDic.ContainsKey("Area") Then
            ' Area and Length are added if they are not stored yet, so the menu always has at
            ' least these two entries. Each template holds the placeholder OBJECTID where an
            ' object id will go.
            keyDic.Add("Area", "%<\AcObjProp Object(%<\_ObjId OBJECTID>%).Area>%")
        End If
        If Not keyDic.ContainsKey("Length") Then
            keyDic.Add("Length", "%<\AcObjProp Object(%<\_ObjId OBJECTID>%).Length>%")
        End If
        '
        Dim keyOpt As Integer = CInt(GenRegistry.RegGetValue("ZalvaVio", SUBKEY, "KeyInd", 1))
        '
        Dim curCnt As Integer = 1
        Call SupExtEditor.EchoString(SupExtEditor.ActEdt, vbCrLf, True)
        Call SupExtEditor.EchoString(SupExtEditor.ActEdt, "0. Add/Edit", True)
        ' Menu numbers start at 1 and follow the dictionary order; 0 is reserved for Add/Edit.
        For Each keyKvp As KeyValuePair(Of String, String) In keyDic
            Call SupExtEditor.EchoString(SupExtEditor.ActEdt, curCnt.ToString & ". " & keyKvp.Key, True)
            curCnt += 1
        Next
        Dim prmTyp As New PromptIntegerOptions(vbCrLf & "DS> Process Field: ")
        ' If the stored choice exceeds the current count, the default falls back to 1. The limits
        ' 0 and Count restrict input to the listed numbers.
        prmTyp.DefaultValue = IIf(keyOpt <= keyDic.Count, keyOpt, 1)
        prmTyp.LowerLimit = 0
        prmTyp.UpperLimit = keyDic.Count
        Dim resInt As PromptIntegerResult = SupExtEditor.ActEdt.GetInteger(prmTyp)
        If resInt.Status = PromptStatus.OK Then
            Dim keyFld As String, keyTag As String, keyLbl As String, sLbl As String
            If resInt.Value = 0 Then
                ' Asks for a full field expression in a dialog box. Leading and trailing blanks
                ' are trimmed before the expression is checked with IsValid.
                keyFld = InputBox("Field Expression:", "Add/Edit Property", "").Trim
                If keyFld.IsValid Then
                    ' The key is taken from the text after "%)." up to a space, and the object id
                    ' from the text after "ObjId " up to ">%". Replacing that id with OBJECTID
                    ' turns the pasted field into a reusable template.
                    keyTag = keyFld.Extract("%).", " ")
                    keyLbl = keyFld.Extract("ObjId ", ">%")
                    keyFld = keyFld.Replace(keyLbl, "OBJECTID")
                    ' An existing key is overwritten, so re-entering a field for the same property
                    ' replaces its template rather than adding a duplicate.
                    If Not keyDic.ContainsKey(keyTag) Then
                        keyDic.Add(keyTag, keyFld)
                    Else
                        keyDic(keyTag) = keyFld
                    End If
                End If
            Else
                ' Subtracts 1 to turn the 1-based menu number into a position in the list of keys.
                keyLbl = keyDic.ToDictionary.KeyList()(resInt.Value - 1)
                Call SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Field: " & keyLbl, True)
                Call SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Template: " & keyDic(keyLbl), True)
                Call SupExtEditor.EchoString(SupExtEditor.ActEdt, StrDup(65, "-"), True)
                sLbl = keyDic(keyLbl)
                Dim bolFin As Boolean = False
                While bolFin = False
                    Dim extPrm As New PromptEntityOptions(vbCrLf & "DS> Select Object to Label:")
                    ' AllowNone lets Enter finish the loop, so several objects can be labelled in
                    ' one run.
                    extPrm.AllowNone = True
                    Dim extRes As PromptEntityResult = SupExtEditor.ActEdt.GetEntity(extPrm)
                    If extRes.Status = PromptStatus.OK Then
                        Dim osnPrmO As New PromptPointOptions(vbCrLf & "DS> Pick Label Point:")
                        Dim osnRes As PromptPointResult = SupExtEditor.ActEdt.GetPoint(osnPrmO)
                        If osnRes.Status = PromptStatus.OK Then
                            Using tr As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
                                Dim btr As BlockTableRecord = ModelSpace(SupExtDatabase.ActDbs, OpenMode.ForWrite)
                                ' The MText is created with placeholder text "???" at the picked
                                ' point, centered and unrotated, then reopened for write so its
                                ' contents can become a field.
                                Dim objMtx As MText = DirectCast(AddMtext(btr, osnRes.Value, 0, AttachmentPoint.MiddleCenter, "???").GetObject(OpenMode.ForWrite), MText)
                                ' The OBJECTID placeholder is replaced with the picked object's id
                                ' string, so the field reads that object's property.
                                SetTextAsField(objMtx, sLbl.Replace("OBJECTID", SupExtObjectId.AsString(extRes.ObjectId)))
                                tr.Commit()
                            End Using
                        End If
                    ElseIf extRes.Status = PromptStatus.None Or extRes.Status = PromptStatus.Cancel Then
                        bolFin = True
                    End If
                End While
            End If
            '
            Call GenRegistry.RegPutValue("ZalvaVio", SUBKEY, "KeyInd", resInt.Value)
            For Each keyKvp As KeyValuePair(Of String, String) In keyDic
                Call GenRegistry.RegPutValue("ZalvaVio", sysKey, keyKvp.Key, keyKvp.Value)
            Next
        End If
    End Sub
    ''' <summary>
    ''' Draws a multileader from the start point to the end point with empty text.
    ''' </summary>
    Public Sub LeaderBasic()
        Call SupExtEditor.SetCommandHelp(ActEdt, "")
        Dim bgnPrm As New PromptPointOptions(vbCrLf & "DS> Leader Start Point:")
        Dim bgnRes As PromptPointResult = SupExtEditor.ActEdt.GetPoint(bgnPrm)
        If bgnRes.Status = PromptStatus.OK Then
            Dim endPrm As New PromptPointOptions(vbCrLf & "DS> Leader End Point:")
            endPrm.UseBasePoint = True
            endPrm.BasePoint = bgnRes.Value
            Dim endRes As PromptPointResult = SupExtEditor.ActEdt.GetPoint(endPrm)
            If endRes.Status = PromptStatus.OK Then
                Using tr As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
                    AddMleader(ActSpc, bgnRes.Value, endRes.Value, "")
                    tr.Commit()
                End Using
            End If
        End If
    End Sub
    ''' <summary>
    ''' Draws a multileader from a picked point to a label point, labelled with the point's
    ''' coordinates and prefixes taken from the registry.
    ''' </summary>
    Public Sub LeaderCoordAdd()
        Call SupExtEditor.SetCommandHelp(ActEdt, "")
        Dim osnPrmO As New PromptPointOptions(vbCrLf & "DS> Coordinate Point:")
        Dim osnPrms As PromptPointResult = SupExtEditor.ActEdt.GetPoint(osnPrmO)
        If osnPrms.Status = PromptStatus.OK Then
            Dim prmPnt As New PromptPointOptions(vbCrLf & "DS> Label Point:")
            prmPnt.UseBasePoint = True
            prmPnt.BasePoint = osnPrms.Value
            Dim prmLbl As PromptPointResult
            prmLbl = SupExtEditor.ActEdt.GetPoint(prmPnt)
            If prmLbl.Status = PromptStatus.OK Then
                Dim sLbl As String = ""
                ' The X prefix (LeaPrx, default "E:") and Y prefix (LeaPry, default "N:") come
                ' from AppGenSet, so the label wording can be configured.
                Dim dnrOrd As String = CStr(GenRegistry.RegGetValue("ZalvaVio", "AppGenSet", "LeaPrx", "E:"))
                Dim nmrOrd As String = CStr(GenRegistry.RegGetValue("ZalvaVio", "AppGenSet", "LeaPry", "N:"))
                ' Northing comes first only when the Y prefix starts with N and the X prefix
                ' starts with E. With the defaults, (500, 200) and 2 decimals give "N:200.00" over
                ' "E:500.00". With any other prefixes, X comes first.
                If nmrOrd.StartsWith("N") AndAlso dnrOrd.StartsWith("E") Then
                    sLbl &= nmrOrd & osnPrms.Value.Y.ToString("F" & SupExtEditor.Decimals(SupExtEditor.ActEdt))
                    sLbl &= "\P"
                    sLbl &= dnrOrd & osnPrms.Value.X.ToString("F" & SupExtEditor.Decimals(SupExtEditor.ActEdt))
                Else
                    sLbl &= dnrOrd & osnPrms.Value.X.ToString("F" & SupExtEditor.Decimals(SupExtEditor.ActEdt))
                    sLbl &= "\P"
                    sLbl &= nmrOrd & osnPrms.Value.Y.ToString("F" & SupExtEditor.Decimals(SupExtEditor.ActEdt))
                End If
                Using tr As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
                    Dim btr As BlockTableRecord = ModelSpace(SupExtDatabase.ActDbs, OpenMode.ForWrite)
                    AddMleader(btr, osnPrms.Value, prmLbl.Value, sLbl)
                    tr.Commit()
                End Using
            End If
        End If
    End Sub
    ''' <summary>
    ''' Rewrites the coordinate text of selected dimensions, leaders and multileaders from their own
    ''' anchor points, so labels can be refreshed after the annotation has been moved.
    ''' </summary>
    Public Sub LeaderCoordUpd()
        Call SupExtEditor.SetCommandHelp(ActEdt, "")
        Dim objFlt As SelectionFilter
        Dim lstFlt As New List(Of TypedValue)
        With lstFlt
            ' The filter admits three DXF types: dimensions of any kind, classic leaders and
            ' multileaders.
            .Add(New TypedValue(CInt(DxfCode.Start), "DIMENSION,LEADER,MULTILEADER"))
        End With
        objFlt = New SelectionFilter(lstFlt.ToArray)
        Dim resSet As PromptSelectionResult = SupExtEditor.ActEdt.GetSelection(objFlt)
        If resSet.Status = PromptStatus.OK Then
            Using tr As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
                Dim objDim As Dimension, nrmPnt As Point3d
                Dim dnrOrd As String, nmrOrd As String, sLbl As String
                For Each objId As ObjectId In resSet.Value.GetObjectIds
                    ' The anchor is reset for each object. A dimension that is not ordinate keeps
                    ' Origin, so its text is set to the coordinates of (0,0).
                    nrmPnt = Point3d.Origin
                    Dim newObj As Entity = DirectCast(objId.GetObject(OpenMode.ForWrite), Entity)
                    If TypeOf newObj Is Dimension Then
                        objDim = DirectCast(newObj, Dimension)
                        ' For an ordinate dimension, Origin is the measured point, which AddDimOrd
                        ' set to the coordinate point in the label commands.
                        If TypeOf objDim Is OrdinateDimension Then
                            Dim objOrd As OrdinateDimension = DirectCast(objDim, OrdinateDimension)
                            nrmPnt = objOrd.Origin
                        End If
                    ElseIf TypeOf newObj Is Leader Then
                        Dim objLdr As Leader = DirectCast(newObj, Leader)
                        nrmPnt = objLdr.StartPoint
                    ElseIf TypeOf newObj Is MLeader Then
                        Dim objMld As MLeader = DirectCast(newObj, MLeader)
                        nrmPnt = objMld.GetFirstVertex(0)
                    End If
                    sLbl = ""
                    ' The prefixes are read again for each object and follow the same
                    ' northing-first rule as LeaderCoordAdd, so updated and new labels match.
                    dnrOrd = CStr(GenRegistry.RegGetValue("ZalvaVio", "AppGenSet", "LeaPrx", "E:"))
                    nmrOrd = CStr(GenRegistry.RegGetValue("ZalvaVio", "AppGenSet", "LeaPry", "N:"))
                    If nmrOrd.StartsWith("N") AndAlso dnrOrd.StartsWith("E") Then
                        sLbl &= nmrOrd & nrmPnt.Y.ToString("F" & SupExtEditor.Decimals(SupExtEditor.ActEdt))
                        sLbl &= "\P"
                        sLbl &= dnrOrd & nrmPnt.X.ToString("F" & SupExtEditor.Decimals(SupExtEditor.ActEdt))
                    Else
                        sLbl &= dnrOrd & nrmPnt.X.ToString("F" & SupExtEditor.Decimals(SupExtEditor.ActEdt))
                        sLbl &= "\P"
                        sLbl &= nmrOrd & nrmPnt.Y.ToString("F" & SupExtEditor.Decimals(SupExtEditor.ActEdt))
                    End If
                    ' Each object was opened for write, so SetText can replace its text in place.
                    SetText(newObj, sLbl)
                Next
                tr.Commit()
            End Using
        End If
    End Sub
    ''' <summary>
    ''' Labels a picked segment with a multileader whose text is the segment's length, using the
    ''' same snap chain and end rebuild as LabelDirDis.
    ''' </summary>
    Public Sub LeaderDist()
        Call SupExtEditor.SetCommandHelp(ActEdt, "")
        Dim extPrm As New PromptEntityOptions(vbCrLf & "DS> Select Segment to Label:")
        Dim extRes As PromptEntityResult = SupExtEditor.ActEdt.GetEntity(extPrm)
        If extRes.Status = PromptStatus.OK Then
            Dim osnPrmO As New PromptPointOptions(vbCrLf & "DS> Label Point:")
            osnPrmO.UseBasePoint = True
            osnPrmO.BasePoint = extRes.PickedPoint
            Dim osnRes As PromptPointResult = SupExtEditor.ActEdt.GetPoint(osnPrmO)
            If osnRes.Status = PromptStatus.OK Then
                Dim bgnPnt As Point3d
                Dim osnP1 As Point3d = SupExtEditor.GetOsnap(SupExtEditor.ActEdt, extRes.PickedPoint, "_nea", True)
                Dim osnP2 As Point3d = SupExtEditor.GetOsnap(SupExtEditor.ActEdt, osnP1, "_mid", True)
                Dim endPnt As Point3d = SupExtEditor.GetOsnap(SupExtEditor.ActEdt, osnP1, "_end", True)
                ' Rebuilds the other end by doubling the end-to-midpoint distance. For end (10,0)
                ' and midpoint (4,0), the other end is (-2,0), giving a length of 12.
                bgnPnt = PntPolar(endPnt, Azimuth(endPnt, osnP2), Distance(endPnt, osnP2, False) * 2, Double.MinValue)
                '
                Dim sPrmO As String
                sPrmO = Distance(bgnPnt, endPnt, False).ToString("F" & SupExtEditor.Decimals(SupExtEditor.ActEdt))
                '
                Using tr As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
                    Dim btr As BlockTableRecord = ModelSpace(SupExtDatabase.ActDbs, OpenMode.ForWrite)
                    ' The leader starts at the raw pick point on the segment, not at a snapped
                    ' point, and ends at the label point.
                    AddMleader(btr, extRes.PickedPoint, osnRes.Value, sPrmO)
                    tr.Commit()
                End Using
            End If
        End If
    End Sub
    ''' <summary>
    ''' Draws a text multileader and then switches its leader line to a spline.
    ''' </summary>
    Public Sub LeaderSplined()
        Call SupExtEditor.SetCommandHelp(ActEdt, "")
        Dim pnt1Prm As New PromptPointOptions(vbCrLf & "DS> Begin Point:")
        Dim pnt1Res As PromptPointResult = SupExtEditor.ActEdt.GetPoint(pnt1Prm)
        If pnt1Res.Status = PromptStatus.OK Then
            Dim pnt2Prm As New PromptPointOptions(vbCrLf & "DS> End Point:")
            pnt2Prm.UseBasePoint = True
            pnt2Prm.BasePoint = pnt1Res.Value
            Dim pnt2Res As PromptPointResult = SupExtEditor.ActEdt.GetPoint(pnt2Prm)
            If pnt2Res.Status = PromptStatus.OK Then
                Dim ldrPrm As New PromptStringOptions(vbCrLf & "DS> Leader Text:")
                Dim ldrRes As PromptResult = SupExtEditor.ActEdt.GetString(ldrPrm)
                If ldrRes.Status = PromptStatus.OK Then
                    Using tr As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
                        ' AddMleader returns an ObjectId, which is reopened for write so the line
                        ' type can be changed before the commit.
                        Dim addLdr As MLeader = DirectCast(AddMleader(ActSpc, pnt1Res.Value, pnt2Res.Value, ldrRes.StringResult).GetObject(OpenMode.ForWrite), MLeader)
                        addLdr.LeaderLineType = LeaderType.SplineLeader
                        tr.Commit()
                    End Using
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Draws a multileader from the start point to the end point, with text typed by the user.
    ''' </summary>
    Public Sub LeaderText()
        Call SupExtEditor.SetCommandHelp(ActEdt, "")
        Dim bgnPrm As New PromptPointOptions(vbCrLf & "DS> Leader Start Point:")
        Dim bgnRes As PromptPointResult = SupExtEditor.ActEdt.GetPoint(bgnPrm)
        If bgnRes.Status = PromptStatus.OK Then
            Dim endPrm As New PromptPointOptions(vbCrLf & "DS> Leader End Point:")
            endPrm.UseBasePoint = True
            endPrm.BasePoint = bgnRes.Value
            Dim endRes As PromptPointResult = SupExtEditor.ActEdt.GetPoint(endPrm)
            If endRes.Status = PromptStatus.OK Then
                Dim ldrPrm As New PromptStringOptions(vbCrLf & "DS> Leader Text:")
                Dim ldrRes As PromptResult = SupExtEditor.ActEdt.GetString(ldrPrm)
                If ldrRes.Status = PromptStatus.OK Then
                    Using tr As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
                        AddMleader(ActSpc, bgnRes.Value, endRes.Value, ldrRes.StringResult)
                        tr.Commit()
                    End Using
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Inserts jumps into selected curves where they cross other selected geometry. Each jump is a
    ''' gap centered on the crossing, drawn in the Angled, Boxed, Round or None style. The option
    ''' prompt repeats until a jump run completes or the prompt is left.
    ''' </summary>
    Public Sub LineJump()
        Call SupExtEditor.SetCommandHelp(ActEdt, "")
        Dim bolSts As Boolean = True
        Dim subKey As String = "DrwLinJmp"
        ' The gap length defaults to the editor's text size the first time. The gap, the reverse
        ' flag and the style persist under DrwLinJmp.
        Dim rngGap As Double = CDbl(GenRegistry.RegGetValue("ZalvaVio", subKey, "GapDis", SupExtEditor.TextSize(SupExtEditor.ActEdt)))
        Dim bolRev As Boolean = CBool(GenRegistry.RegGetValue("ZalvaVio", subKey, "ResRev", "False"))
        Dim strSty As String = CStr(GenRegistry.RegGetValue("ZalvaVio", subKey, "StyTyp", "Round"))
        ' The loop shows the current settings and offers the options again after each change. Only
        ' a completed Begin run or a non-accepted option prompt sets bolSts to False.
        Do While bolSts = True
            Call SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Gap:" & rngGap.ToString & _
                ", Reverse:" & bolRev & ", Style:" & strSty, True)
            '
            Dim promptoption As New PromptKeywordOptions(vbCrLf & "DS> Option:")
            promptoption.Keywords.Add("Begin")
            promptoption.Keywords.Add("Gap")
            promptoption.Keywords.Add("Reverse")
            promptoption.Keywords.Add("Style")
            promptoption.Keywords.Default = "Begin"
            Dim optRes As PromptResult = SupExtEditor.ActEdt.GetKeywords(promptoption)
            ' Keyword results are accepted whether they come back as OK (Enter on the default
            ' Begin) or as Keyword.
            If optRes.Status = PromptStatus.OK OrElse optRes.Status = PromptStatus.Keyword Then
                Select Case optRes.StringResult
                    Case "Begin"
                        Dim lstFlt As New List(Of TypedValue)
                        With lstFlt
                            .Add(New TypedValue(CInt(DxfCode.Start), "MLINE,POLYLINE,LWPOLYLINE,SPLINE"))
                        End With
                        Dim objFlt As New SelectionFilter(lstFlt.ToArray)
                        ' Both selections use the same filter of multilines, old-style polylines,
                        ' lightweight polylines and splines. The first selection is the set of
                        ' curves that receive jumps; the second is the set they are tested
                        ' against.
                        SupExtEditor.ActEdt.WriteMessage(vbLf & "DS> Select Geometry to Add Jumps ...")
                        Dim slcSet As PromptSelectionResult = SupExtEditor.ActEdt.GetSelection(objFlt)
                        If slcSet.Status = PromptStatus.OK Then
                            SupExtEditor.ActEdt.WriteMessage(vbLf & "DS> Select Geometry to Intersect ...")
                            Dim ntsSet As PromptSelectionResult = SupExtEditor.ActEdt.GetSelection(objFlt)
                            If ntsSet.Status = PromptStatus.OK Then
                                Dim nodIds As New List(Of ObjectId)
                                ' bgnAng decides on which side of the curve the Angled and Boxed
                                ' offsets bulge. -90 is used normally and 90 when Reverse is on.
                                Dim bgnAng As Double = CDbl(IIf(bolRev = CBool("False"), -90.0, 90.0))
                                Dim brkDir As Double = CDbl(IIf(bolRev = CBool("False"), 1.0, -1.0))
                                Dim pccSet As New List(Of ObjectId)(slcSet.Value.GetObjectIds)
                                Dim ntsSIds As New List(Of ObjectId)(ntsSet.Value.GetObjectIds)
                                Dim vtxBgn As Vertex3d, objInt As Point3d, tmpInt As Point3d
                                Dim curEnt As Curve, nexEnt As Curve, objInd As Double
                                Dim rngBgn As Double, rngEnd As Double, rngIni As Point3d, rngFin As Point3d
                                Dim allPpl As SortedDictionary(Of Double, Vertex3d), pntDis As Double
                                Dim vtxMid As Point3d, vtxEnd As Vertex3d, objPov As Vertex3d
                                Using tr As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
                                    Dim btr As BlockTableRecord = ModelSpace(SupExtDatabase.ActDbs, OpenMode.ForWrite)
                                    ' Each curve is opened for write because its vertices are
                                    ' replaced, or in None style it is erased after splitting.
                                    ' Entities that are not curves are skipped.
                                    For Each pccId As ObjectId In pccSet
                                        Dim newEnt As Entity = DirectCast(pccId.GetObject(OpenMode.ForWrite), Entity)
                                        If Not TypeOf newEnt Is Curve Then Continue For
                                        ' The existing vertices are keyed by their distance along
                                        ' the flattened copy. The sorted dictionary then orders
                                        ' old vertices and new jump vertices by station.
                                        Dim curVps As List(Of Vertex3d) = GetData(newEnt)
                                        allPpl = New SortedDictionary(Of Double, Vertex3d)
                                        curEnt = DirectCast(newEnt, Curve)
                                        ' Flattened gives a copy that is used only for measuring.
                                        ' It is never added to the database and is disposed after
                                        ' the curve is done.
                                        nexEnt = curEnt.Flattened
                                        '
                                        For Each posVtx As Vertex3d In curVps
                                            ' Add throws if two vertices share a station, so every
                                            ' key in allPpl must be unique.
                                            rngBgn = nexEnt.GetDistAtPoint(SupExtPoint3d.Flattened(posVtx.Point, 0.0))
                                            allPpl.Add(rngBgn, posVtx)
                                        Next
                                        '
                                        For Each ntsId As ObjectId In ntsSIds
                                            ' A curve is never tested against itself, even when it
                                            ' appears in both selections.
                                            If Not ntsId.Equals(pccId) Then
                                                Dim ntsEnt As Entity = DirectCast(ntsId.GetObject(OpenMode.ForWrite), Entity)
                                                Dim intCol As New Point3dCollection
                                                ' Intersections are computed on the original
                                                ' entities, with both operands taken within their
                                                ' actual extents, not extended.
                                                newEnt.IntersectWith(ntsEnt, Intersect.OnBothOperands, intCol, IntPtr.Zero, IntPtr.Zero)
                                                If intCol.Count > 0 Then
                                                    For Each objInt In intCol
                                                        tmpInt = objInt
                                                        ' Each crossing is projected onto the flattened
                                                        ' copy, and its parameter is used to reject
                                                        ' crossings at the very start or end, where a
                                                        ' centered gap would run off the curve.
                                                        tmpInt = nexEnt.GetClosestPointTo(tmpInt, False)
                                                        objInd = nexEnt.GetParameterAtPoint(tmpInt)
                                                        If objInd > nexEnt.StartParam AndAlso objInd < nexEnt.EndParam Then
                                                            pntDis = nexEnt.GetDistanceAtParameter(objInd)
                                                            ' The gap is centered on the crossing's station.
                                                            ' With gap 2 at station 10, it runs from 9 to 11,
                                                            ' and the points at those distances on the original
                                                            ' curve become the jump ends.
                                                            rngBgn = pntDis - rngGap * 0.5
                                                            rngIni = curEnt.GetPointAtDist(rngBgn)
                                                            rngEnd = pntDis + rngGap * 0.5
                                                            rngFin = curEnt.GetPointAtDist(rngEnd)
                                                            Dim brnCrs As Double = Azimuth(rngIni, rngFin)
                                                            Dim pntCrs As Double = rngBgn
                                                            Select Case strSty
                                                                Case "Angled"
                                                                    ' The Angled peak is the gap's midpoint pushed
                                                                    ' sideways by half the gap along bearing+bgnAng.
                                                                    ' With gap 2 the peak rises 1 unit, making a
                                                                    ' triangle with a 90° apex.
                                                                    vtxBgn = New Vertex3d(rngIni, 0)
                                                                    allPpl.Add(rngBgn, vtxBgn)
                                                                    vtxMid = rngIni.HalfWayTo(rngFin)
                                                                    vtxMid = PntPolar(vtxMid, brnCrs + bgnAng, rngGap * 0.5, Double.MinValue)
                                                                    ' Keys stay inside the gap, so the peak sorts between
                                                                    ' the two gap ends.
                                                                    pntCrs += rngGap * 0.5
                                                                    allPpl.Add(pntCrs, New Vertex3d(vtxMid))
                                                                    pntCrs += rngGap * 0.5
                                                                    vtxEnd = New Vertex3d(rngFin, 0)
                                                                    allPpl.Add(pntCrs, vtxEnd)
                                                                ' The Boxed style makes a square notch. For gap 2
                                                                ' from station 9, the keys are 9, 9.5, 10.5 and 11:
                                                                ' the two outer corners sit 1 unit sideways from
                                                                ' each gap end, with keys placed between the ends so
                                                                ' they sort in order.
                                                                Case "Boxed"
                                                                    vtxBgn = New Vertex3d(rngIni, 0)
                                                                    allPpl.Add(rngBgn, vtxBgn)
                                                                    pntCrs += rngGap * 0.25
                                                                    vtxMid = PntPolar(rngIni, brnCrs + bgnAng, rngGap * 0.5, Double.MinValue)
                                                                    allPpl.Add(pntCrs, New Vertex3d(vtxMid))
                                                                    pntCrs += rngGap * 0.5
                                                                    vtxMid = PntPolar(rngFin, brnCrs + bgnAng, rngGap * 0.5, Double.MinValue)
                                                                    allPpl.Add(pntCrs, New Vertex3d(vtxMid))
                                                                    pntCrs += rngGap * 0.25
                                                                    vtxEnd = New Vertex3d(rngFin, 0)
                                                                    allPpl.Add(pntCrs, vtxEnd)
                                                                ' The None style leaves an open gap. A vertex of
                                                                ' type -1 at the crossing's own station marks where
                                                                ' the curve is cut later; the gap ends sit on either
                                                                ' side of it.
                                                                Case "None"
                                                                    vtxBgn = New Vertex3d(rngIni)
                                                                    allPpl.Add(rngBgn, vtxBgn)
                                                                    '
                                                                    objPov = New Vertex3d(tmpInt, 0, -1)
                                                                    pntDis = curEnt.GetDistAtPoint(tmpInt)
                                                                    allPpl.Add(pntDis, objPov)
                                                                    '
                                                                    vtxEnd = New Vertex3d(rngFin, 0)
                                                                    allPpl.Add(rngEnd, vtxEnd)
                                                                ' The Round style adds only the two gap ends. The
                                                                ' start vertex is created with 1 as its second value
                                                                ' and the end with 0.
                                                                Case "Round"
                                                                    Dim vtxAng As New Vertex3d(rngIni, 1)
                                                                    allPpl.Add(rngBgn, vtxAng)
                                                                    Dim vtxEng As New Vertex3d(rngFin, 0)
                                                                    allPpl.Add(rngEnd, vtxEng)
                                                            End Select
                                                        End If
                                                    Next
                                                End If
                                            End If
                                        Next
                                        ' In None style, the curve is rebuilt as separate
                                        ' lightweight polylines, one for each run between -1
                                        ' markers. The original is then queued for erasure.
                                        If strSty.Equals("None") Then
                                            Dim sglCrd As New List(Of Point3d)
                                            Dim nexVtx As KeyValuePair(Of Double, Vertex3d)
                                            ' A -1 marker at Double.MaxValue sorts last, so it
                                            ' flushes the final run after the loop has collected
                                            ' it.
                                            allPpl.Add(Double.MaxValue, New Vertex3d(Point3d.Origin, 0, -1))
                                            For Each nexVtx In allPpl
                                                If nexVtx.Value.Type = -1 Then
                                                    ' Each run becomes a polyline in model space with
                                                    ' the source curve's properties, and the list is
                                                    ' cleared to start the next run.
                                                    Dim objPly As Polyline = AddLwPolyline(btr, sglCrd, Nothing)
                                                    DirectCast(objPly, Entity).SetPropertiesFrom(curEnt)
                                                    sglCrd.Clear()
                                                Else
                                                    sglCrd.Add(nexVtx.Value.Point)
                                                End If
                                            Next
                                            nodIds.Add(pccId)
                                        Else
                                            ' For the other styles, the curve's vertex list is
                                            ' replaced by every vertex in station order and
                                            ' written back into the same entity, so its handle and
                                            ' properties stay the same.
                                            curVps.Clear()
                                            Dim nexVtx As KeyValuePair(Of Double, Vertex3d)
                                            For Each nexVtx In allPpl
                                                curVps.Add(nexVtx.Value)
                                            Next
                                            Call SetData(newEnt, curVps)
                                        End If
                                        ' The flattened copy was never added to the database, so
                                        ' it must be disposed here, for each curve.
                                        DirectCast(nexEnt, IDisposable).Dispose()
                                    Next
                                    ' Only curves split in None style are erased. The other styles
                                    ' edited their curves in place.
                                    Call ObjectErase(SupExtDatabase.ActDbs, nodIds)
                                    tr.Commit()
                                End Using
                                ' The command ends only after a run in which both selections were
                                ' accepted. A cancelled selection returns to the option prompt.
                                bolSts = False
                            End If
                        End If
                    Case "Gap"
                        Dim rgnPrm As New PromptDistanceOptions(vbCrLf & "DS> Gap Distance:")
                        rgnPrm.DefaultValue = rngGap
                        Dim resRgn As PromptDoubleResult = SupExtEditor.ActEdt.GetDistance(rgnPrm)
                        If resRgn.Status = PromptStatus.OK Then
                            rngGap = resRgn.Value
                            ' The new gap is stored at once, so it persists even if no jump run
                            ' follows.
                            Call GenRegistry.RegPutValue("ZalvaVio", subKey, "GapDis", rngGap)
                        End If
                    Case "Reverse"
                        ' Toggles the flag and stores it. The value only affects which side the
                        ' Angled and Boxed offsets are drawn on.
                        If bolRev = CBool("True") Then
                            bolRev = CBool("False")
                        Else
                            bolRev = CBool("True")
                        End If
                        Call GenRegistry.RegPutValue("ZalvaVio", subKey, "ResRev", bolRev)
                    Case "Style"
                        Dim stlPmt As New PromptKeywordOptions(vbCrLf & "DS> Option:")
                        stlPmt.Keywords.Add("Angled")
                        stlPmt.Keywords.Add("Boxed")
                        stlPmt.Keywords.Add("None")
                        stlPmt.Keywords.Add("Round")
                        ' The current style is the default keyword. A new choice is stored only
                        ' when the prompt returns OK or Keyword.
                        stlPmt.Keywords.Default = strSty
                        Dim stlPrm As PromptResult = SupExtEditor.ActEdt.GetKeywords(stlPmt)
                        If stlPrm.Status = PromptStatus.OK OrElse stlPrm.Status = PromptStatus.Keyword Then
                            strSty = stlPrm.StringResult
                            Call GenRegistry.RegPutValue("ZalvaVio", subKey, "StyTyp", strSty)
                        End If
                End Select
            Else
                bolSts = False
            End If
        Loop
    End Sub
    ''' <summary>
    ''' Masks the interior of each selected object with a solid hatch or a wipeout. It then brings
    ''' the object above its mask and can group the two together.
    ''' </summary>
    Public Sub MaskInterior()
        Call SupExtEditor.SetCommandHelp(ActEdt, "")
        Dim subKey As String = "DrwMskInt"
        Dim mtdPrm As New PromptKeywordOptions(vbCrLf & "DS> Masking Method:")
        mtdPrm.Keywords.Add("Hatch")
        mtdPrm.Keywords.Add("Wipeout")
        mtdPrm.Keywords.Default = CStr(GenRegistry.RegGetValue("ZalvaVio", subKey, "MthOpt", "Wipeout"))
        Dim mtdRes As PromptResult = SupExtEditor.ActEdt.GetKeywords(mtdPrm)
        If mtdRes.Status = PromptStatus.OK Then
            Dim objFlt As SelectionFilter
            Dim lstFlt As New List(Of TypedValue)
            With lstFlt
                .Add(New TypedValue(CInt(DxfCode.Start), "*"))
            End With
            objFlt = New SelectionFilter(lstFlt.ToArray)
            Dim resSet As PromptSelectionResult = SupExtEditor.ActEdt.GetSelection(objFlt)
            If resSet.Status = PromptStatus.OK Then
                ' Setting SORTENTS to 127 turns on every draw-order sorting option, so the later
                ' MoveToTop takes effect in selection, snapping, redraw and output.
                Application.SetSystemVariable("SORTENTS", 127)
                '
                Dim bndPrm As New PromptKeywordOptions(vbCrLf & "DS> Bind Mask/Geometry:")
                bndPrm.Keywords.Add("Yes")
                bndPrm.Keywords.Add("No")
                bndPrm.Keywords.Default = CStr(GenRegistry.RegGetValue("ZalvaVio", subKey, "BndOpt", "Yes"))
                Dim bndRes As PromptResult = SupExtEditor.ActEdt.GetKeywords(bndPrm)
                If bndRes.Status = PromptStatus.OK Then
                    ' Both keywords are stored only after the bind prompt is accepted, so
                    ' cancelling there keeps the previous defaults.
                    Call GenRegistry.RegPutValue("ZalvaVio", subKey, "MthOpt", mtdRes.StringResult)
                    Call GenRegistry.RegPutValue("ZalvaVio", subKey, "BndOpt", bndRes.StringResult)
                    Dim objIds As New List(Of ObjectId)(resSet.Value.GetObjectIds)
                    Dim btrPol As BlockTableRecord, newIds As ObjectId, newHat As Hatch, newWip As Wipeout, newEnt As Entity, maskEnt As Entity
                    Using tr As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
                        For Each objId As ObjectId In objIds
                            newEnt = DirectCast(objId.GetObject(OpenMode.ForRead), Entity)
                            ' The mask is added to the record that owns the source object, so it
                            ' shares the object's space or block definition.
                            btrPol = DirectCast(newEnt.BlockId.GetObject(OpenMode.ForWrite), BlockTableRecord)
                            ' The object's points are read here. Only the Wipeout branch uses
                            ' them, as its boundary.
                            Dim pntPol As List(Of Point3d) = SupExtEntity.Points(newEnt, -1.0)
                            maskEnt = Nothing
                            '
                            Select Case mtdRes.StringResult
                                Case "Hatch"
                                    ' The solid hatch is built from the object itself as its
                                    ' boundary, with scale 1. The returned id is reopened for
                                    ' write to get the entity.
                                    newIds = AddHatch(btrPol, objId, "SOLID", 1.0, True)
                                    newHat = DirectCast(newIds.GetObject(OpenMode.ForWrite), Hatch)
                                    maskEnt = newHat
                                Case "Wipeout"
                                    newWip = New Wipeout
                                    DirectCast(newWip, Entity).SetDatabaseDefaults()
                                    ' The wipeout boundary is the object's points reduced to 2D
                                    ' with a +Z normal, so any Z values of the points are dropped.
                                    newWip.SetFrom(SupExtPoint2d.ToCollection(SupExtPoint3d.To2D(pntPol)), New Vector3d(0.0, 0.0, 1.0))
                                    btrPol.AppendEntity(newWip)
                                    tr.AddNewlyCreatedDBObject(newWip, True)
                                    maskEnt = newWip
                            End Select
                            ' Moving the source object to the top of its record's draw order keeps
                            ' it visible above the new mask instead of hidden beneath it.
                            Call MoveToTop(btrPol, SupExtObjectId.ToList(objId))
                            ' With Yes, the object and its mask go into a new anonymous group, so
                            ' selecting either one selects both.
                            If bndRes.StringResult = "Yes" Then
                                Dim grpObj As Group = GroupAddAnon("")
                                Dim varIds As New List(Of ObjectId)
                                varIds.Add(objId)
                                varIds.Add(maskEnt.ObjectId)
                                Call AddObjectIds(grpObj, varIds)
                            End If
                        Next
                        tr.Commit()
                    End Using
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Places points along one picked linear object at percentages the user types, one point per
    ''' answer, until Enter or any other non-OK response.
    ''' </summary>
    Public Sub PointsAtPerc()
        Call SupExtEditor.SetCommandHelp(ActEdt, "")
        Dim extPrm As New PromptEntityOptions(vbCrLf & "DS> Select Linear Object:")
        Dim extRes As PromptEntityResult = SupExtEditor.ActEdt.GetEntity(extPrm)
        If extRes.Status = PromptStatus.OK Then
            Dim funFin As Boolean = False
            ' The object is picked once and reused for every percentage.
            While funFin = False
                Dim porOpt As New PromptDoubleOptions(vbCrLf & "DS> Percent Distance (0.0 to 100.0):")
                porOpt.AllowNone = True
                Dim porRes As PromptDoubleResult = SupExtEditor.ActEdt.GetDouble(porOpt)
                If porRes.Status = PromptStatus.OK Then
                    ' Each point has its own transaction and commit, so points placed before an
                    ' exception or a cancellation are kept.
                    Using tr As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
                        Dim curEnt As Entity = DirectCast(extRes.ObjectId.GetObject(OpenMode.ForRead), Entity)
                        If IsLinear(curEnt) Then
                            Dim curCrv As Curve = DirectCast(curEnt, Curve)
                            ' The percentage is divided by 100 to get a fraction of the length.
                            ' For example, 25 on a 40-unit line gives a point 10 units from its
                            ' start. IsLinear must accept the object; otherwise the entry is
                            ' ignored.
                            Dim decPnt As Point3d = PointAtPerc(curCrv, (porRes.Value / 100.0), True)
                            If decPnt.IsValid Then
                                Dim addDec As ObjectId = AddPoint(ActSpc, decPnt)
                                ' The placed point's coordinates are echoed, so the user can read
                                ' them without inspecting the point.
                                Call SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Point At: " & SupExtPoint3d.ToStringXYZ(decPnt, ""), True)
                            End If
                        End If
                        tr.Commit()
                    End Using
                Else
                    funFin = True
                End If
            End While
        End If
    End Sub
    ''' <summary>
    ''' Draws a rectangle between two corners with a given polyline width, either squared or with
    ''' filleted corners. The style, width and radius are remembered under DrwShaRec.
    ''' </summary>
    Public Sub ShadowRectangle()
        Call SupExtEditor.SetCommandHelp(ActEdt, "")
        Const subKey As String = "DrwShaRec"
        Dim rctPrm As New PromptKeywordOptions(vbCrLf & "DS> Draw Option: ")
        rctPrm.Keywords.Add("Rounded")
        rctPrm.Keywords.Add("Squared")
        rctPrm.AllowNone = True
        rctPrm.Keywords.Default = CStr(GenRegistry.RegGetValue("ZalvaVio", subKey, "PmtRes", "Squared"))
        Dim rctRes As PromptResult = SupExtEditor.ActEdt.GetKeywords(rctPrm)
        ' Enter takes the stored default keyword. Both OK and Keyword results continue.
        If rctRes.Status = PromptStatus.OK OrElse rctRes.Status = PromptStatus.Keyword Then
            Dim wIdtPrm As New PromptDoubleOptions(vbCrLf & "DS> Polyline Width: ")
            wIdtPrm.AllowZero = False
            wIdtPrm.AllowNegative = False
            wIdtPrm.AllowNone = True
            ' The width must be positive. Enter uses the stored width, which is 0.1 the first
            ' time.
            wIdtPrm.DefaultValue = CDbl(GenRegistry.RegGetValue("ZalvaVio", subKey, "WidRes", 0.1))
            wIdtPrm.UseDefaultValue = True
            Dim wIdtRes As PromptDoubleResult = SupExtEditor.ActEdt.GetDouble(wIdtPrm)
            If wIdtRes.Status = PromptStatus.OK Then
                Dim filDis As Double = 0.0
                ' A fillet radius is asked for only with Rounded. If that prompt is not accepted,
                ' filDis stays 0 and the command goes on to the corners.
                If rctRes.StringResult = "Rounded" Then
                    Dim filPrm As New PromptDoubleOptions(vbCrLf & "DS> Fillet Radius: ")
                    filPrm.AllowZero = False
                    filPrm.AllowNegative = False
                    filPrm.AllowNone = True
                    filPrm.DefaultValue = CDbl(GenRegistry.RegGetValue("ZalvaVio", subKey, "FilRes", 0.25))
                    Dim filRes As PromptDoubleResult = SupExtEditor.ActEdt.GetDouble(filPrm)
                    If filRes.Status = PromptStatus.OK Then
                        filDis = filRes.Value
                    End If
                End If
                Dim corPrm As New PromptPointOptions(vbCrLf & "DS> First Corner): ")
                Dim corRes As PromptPointResult = SupExtEditor.ActEdt.GetPoint(corPrm)
                If corRes.Status = PromptStatus.OK Then
                    Dim refPrm As New PromptCornerOptions(vbCrLf & "DS> Other Corner): ", corRes.Value)
                    Dim refRes As PromptPointResult = SupExtEditor.ActEdt.GetCorner(refPrm)
                    If refRes.Status = PromptStatus.OK Then
                        ' Adding both corners to an Extents3d sorts them into min and max, so the
                        ' rectangle is the same whichever corner is picked first.
                        Dim objExt As New Extents3d
                        objExt.AddPoint(corRes.Value)
                        objExt.AddPoint(refRes.Value)
                        If rctRes.StringResult = "Rounded" Then
                            Using tr As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
                                ' PolyShadowRnd and PolyShadowSqr build the polyline from the
                                ' extents' 2D corners, the width and, for the rounded style, the
                                ' radius. This Sub only appends the result to ActSpc and registers
                                ' it with the transaction.
                                Dim objPl As Polyline = PolyShadowRnd(SupExtExtents3d.Points2D(objExt), wIdtRes.Value, filDis)
                                ActSpc.AppendEntity(objPl)
                                tr.AddNewlyCreatedDBObject(objPl, True)
                                tr.Commit()
                            End Using
                        ElseIf rctRes.StringResult = "Squared" Then
                            Using tr As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
                                Dim objPl As Polyline = PolyShadowSqr(SupExtExtents3d.Points2D(objExt), wIdtRes.Value)
                                ActSpc.AppendEntity(objPl)
                                tr.AddNewlyCreatedDBObject(objPl, True)
                                tr.Commit()
                            End Using
                        End If
                    End If
                End If
                ' The three values are stored once the width is accepted, whether or not both
                ' corners were picked. With Squared, FilRes is written as 0.
                Call GenRegistry.RegPutValue("ZalvaVio", subKey, "FilRes", filDis)
                Call GenRegistry.RegPutValue("ZalvaVio", subKey, "PmtRes", rctRes.StringResult)
                Call GenRegistry.RegPutValue("ZalvaVio", subKey, "WidRes", wIdtRes.Value)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Selects nodal objects, takes the first point of each, and walks from the leftmost point by
    ''' repeatedly choosing the candidate with the smallest angle. The walk is drawn as a closed
    ''' polyline through the points it visits.
    ''' </summary>
    Public Sub ShrinkPoints()
        Call SupExtEditor.SetCommandHelp(ActEdt, "")
        ' The selection returns a list of Long values, one per object. The group code 0 is paired
        ' with the nodal type filter that GenOther supplies.
        Dim objSet As List(Of Long) = AcdApp.PmtGetSelection("DS> Select Nodal Objects to Process ...", New Short() {0}, New String() {GenOther.ObjPointsNodal})
        If objSet.Count > 0 Then
            Dim ptList As List(Of PointXYZ), pthLst As New List(Of PointXYZ)
            Dim pntSet(objSet.Count - 1) As PointXYZ
            ' 
            Call SupExtEditor.ProgressInit(SupExtEditor.ActEdt, "Evaluating Nodes: ", objSet.Count)
            ' Only the first point of each object is kept. The one with the smallest X becomes the
            ' starting vertex; on a tie, the first one found wins because the comparison is
            ' strict.
            Dim minXor As Double = Double.MaxValue, lftVtx As PointXYZ
            For setNum As Long = 0 To objSet.Count - 1
                ptList = GenOther.ObjPointsGetX(objSet(setNum), -1.0)
                pntSet(setNum) = ptList(0)
                If ptList(0).X < minXor Then
                    minXor = ptList(0).X
                    lftVtx = ptList(0)
                End If
                Call SupExtEditor.ProgressBump(SupExtEditor.ActEdt)
            Next
            Call SupExtEditor.ProgressStop(SupExtEditor.ActEdt)
            Call SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Processing ... Please Wait", True)
            '
            Dim blnFin As Boolean = False : pthLst.Add(lftVtx)
            Dim lstPnt As PointXYZ = PntPolarX(pthLst(pthLst.Count - 1), 0.0, 1.0)
            Dim nxtPos As Long
            Do
                nxtPos = -1
                Dim resAng As Double, minAng As Double = 360.0
                ' Every point except the current vertex and the reference point is a candidate.
                ' The one with the smallest angle, as computed by Angle3P among the current
                ' vertex, the reference and the candidate, becomes the next vertex.
                For crdNum As Long = 0 To pntSet.Length - 1
                    ' Both comparisons use a tolerance of 1e-8, so coincident points are treated
                    ' as the same vertex and are not picked again.
                    If Not PntEqualX(pntSet(crdNum), pthLst(pthLst.Count - 1), False, 0.00000001) AndAlso Not PntEqualX(pntSet(crdNum), lstPnt, False, 0.00000001) Then
                        resAng = Angle3P(XYZ2P3D(pthLst(pthLst.Count - 1)), _
                            XYZ2P3D(lstPnt), XYZ2P3D(pntSet(crdNum)), True)
                        If resAng < minAng Then
                            minAng = resAng
                            nxtPos = crdNum
                        End If
                    End If
                Next
                If nxtPos > -1 Then
                    ' The walk stops once the chosen point is the start again, or when no
                    ' candidate remains. Otherwise the current vertex becomes the new reference
                    ' and the chosen point is appended.
                    If Not PntEqualX(pntSet(nxtPos), pthLst(0), True, 0.00000001) Then
                        lstPnt = pthLst(pthLst.Count - 1)
                        pthLst.Add(pntSet(nxtPos))
                    Else
                        blnFin = True
                    End If
                Else
                    blnFin = True
                End If
            Loop While blnFin = False
            ' At least two vertices are needed. The polyline takes the active layer and color, is
            ' sized to the vertex count, closed, and added to the space named "Model".
            If pthLst.Count >= 2 Then
                Dim polObj As DsPolylineX
                '
                With polObj
                    .Layer = SupExtEditor.ActiveLayer
                    .Color = SupExtEditor.ActiveColor
                    PolylineResizeX(polObj, pthLst.Count, True)
                    .VtxPts = pthLst.ToArray
                    .Closed = True
                End With
                Call GenOther.PolyAddX("Model", polObj)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Draws a polyline by traverse: starting at a point, the user types distances along a current
    ''' azimuth and changes that azimuth with keywords. Temporary vectors show the path until the
    ''' polyline is created.
    ''' </summary>
    Public Sub Traverse()
        Call SupExtEditor.SetCommandHelp(ActEdt, "")
        Dim bgnPnt As New PromptPointOptions(vbCrLf & "DS> Starting Point:")
        Dim bgnRes As PromptPointResult = SupExtEditor.ActEdt.GetPoint(bgnPnt)
        If bgnRes.Status = PromptStatus.OK Then
            ' The azimuth is in degrees: North 0, East 90, South 180, West 270.
            Dim curAzi As Double = 0.0
            ' bolRes records how the loop ended: 1 for Close (closed polyline), 0 for Enter (open
            ' polyline), and -1 for Cancel (nothing created).
            Dim bolRes As Integer = -1
            Dim endFlg As Boolean = False
            Dim newPnt As Point3d = bgnRes.Value
            ' A pointer of size 10 shows the current position and azimuth before the first prompt.
            Call SupExtEditor.DrawPointer(SupExtEditor.ActEdt, newPnt, curAzi, 10)
            Dim drwPts As New List(Of Point3d)(New Point3d() {newPnt})
            Using tr As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
                While Not endFlg
                    Dim disPnt As New PromptDistanceOptions(vbCrLf & "DS> Enter Distance or :")
                    disPnt.Keywords.Add("Angle")
                    disPnt.Keywords.Add("Close")
                    disPnt.Keywords.Add("Flip")
                    disPnt.Keywords.Add("Left")
                    disPnt.Keywords.Add("Right")
                    disPnt.Keywords.Add("North")
                    disPnt.Keywords.Add("South")
                    disPnt.Keywords.Add("East")
                    disPnt.Keywords.Add("West")
                    ' Undo is offered only when at least one leg exists, so the start point can
                    ' never be removed.
                    If drwPts.Count > 1 Then
                        disPnt.Keywords.Add("Undo")
                    End If
                    disPnt.AllowNone = True
                    Dim disRes As PromptDoubleResult = SupExtEditor.ActEdt.GetDistance(disPnt)
                    ' Temporary graphics are cleared after each prompt and every accepted leg is
                    ' redrawn, so the display always matches drwPts.
                    Call SupExtEditor.DrawClear(SupExtEditor.ActEdt)
                    If drwPts.Count > 1 Then
                        For i As Integer = 0 To drwPts.Count - 2
                            Call SupExtEditor.DrawLine(SupExtEditor.ActEdt, drwPts(i + 0), drwPts(i + 1), 1)
                        Next
                    End If
                    If disRes.Status = PromptStatus.Keyword Then
                        Select Case disRes.StringResult.ToUpper
                            Case "ANGLE"
                                Dim angPnt As New PromptAngleOptions(vbCrLf & "DS> Enter or Pick Two Points for New Angle Direction:")
                                angPnt.BasePoint = newPnt
                                angPnt.UseBasePoint = True
                                Dim angRes As PromptDoubleResult = SupExtEditor.ActEdt.GetAngle(angPnt)
                                ' The picked or typed angle is converted by Math2Azimuth into the
                                ' azimuth used here.
                                If angRes.Status = PromptStatus.OK Then curAzi = DotNetSupp.GenMath.Math2Azimuth(angRes.Value)
                            Case "CLOSE"
                                endFlg = True
                                bolRes = 1
                            Case "EAST"
                                curAzi = 90.0
                            Case "FLIP"
                                ' Flip, Left and Right turn relative to the current azimuth.
                                ' North, South, East and West set it directly.
                                curAzi += 180.0
                            Case "LEFT"
                                curAzi -= 90.0
                            Case "NORTH"
                                curAzi = 0.0
                            Case "RIGHT"
                                curAzi += 90.0
                            Case "SOUTH"
                                curAzi = 180.0
                            Case "UNDO"
                                ' Removes the last point and moves the current position back to
                                ' the new last point, then redraws the remaining legs.
                                If drwPts.Count > 0 Then
                                    drwPts.RemoveAt(drwPts.Count - 1)
                                    newPnt = drwPts(drwPts.Count - 1)
                                    Call SupExtEditor.DrawClear(SupExtEditor.ActEdt)
                                    If drwPts.Count > 1 Then
                                        For i As Integer = 0 To drwPts.Count - 2
                                            Call SupExtEditor.DrawLine(SupExtEditor.ActEdt, drwPts(i + 0), drwPts(i + 1), 1)
                                        Next
                                    End If
                                End If
                            Case "WEST"
                                curAzi = 270.0
                        End Select
                        If endFlg = False Then
                            If curAzi < 0.0 Then
                                ' Turns outside 0–360 are wrapped back into range. For example,
                                ' Left from North gives -90, which becomes 270; Right from 300
                                ' gives 390, which becomes 30. Exactly 360 is left as it is.
                                curAzi = 360.0 - System.Math.Abs(curAzi)
                            ElseIf curAzi > 360.0 Then
                                curAzi -= 360.0
                            End If
                        End If
                    ElseIf disRes.Status = PromptStatus.OK Then
                        Dim disNum As Double = disRes.Value
                        ' A typed distance adds one leg along the current azimuth from the current
                        ' position. That leg is drawn, and its end becomes the new position.
                        Dim tmpPnt As Point3d = PntPolar(newPnt, curAzi, disNum, Double.MinValue)
                        Call SupExtEditor.DrawLine(SupExtEditor.ActEdt, newPnt, tmpPnt, 1)
                        drwPts.Add(tmpPnt)
                        newPnt = tmpPnt
                    ElseIf disRes.Status = PromptStatus.Cancel Then
                        ' Cancel ends the traverse without creating anything.
                        endFlg = True
                        bolRes = -1
                    Else
                        ' Any other status, including Enter (None), ends the traverse and keeps an
                        ' open polyline.
                        endFlg = True
                        bolRes = 0
                    End If
                    Call SupExtEditor.DrawPointer(SupExtEditor.ActEdt, newPnt, curAzi, 10)
                End While
                ' A polyline is created only after Close or Enter and only when at least one leg
                ' exists.
                If bolRes > -1 AndAlso drwPts.Count > 1 Then
                    Dim newPlO As ObjectId = ObjectId.Null
                    Using trTmp As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
                        Dim btrPol As BlockTableRecord = ModelSpace(SupExtDatabase.ActDbs, OpenMode.ForWrite)
                        Using newPlN As New Polyline(drwPts.Count)
                            DirectCast(newPlN, Entity).SetDatabaseDefaults()
                            For i As Integer = 0 To drwPts.Count - 1
                                newPlN.AddVertexAt(i, SupExtPoint3d.To2D(drwPts(i)), 0.0, 0.0, 0.0)
                            Next
                            ' Plinegen makes the linetype pattern run continuously along the whole
                            ' polyline rather than restarting at each vertex. Closed follows
                            ' bolRes, so only Close joins the last point to the start.
                            newPlN.Plinegen = True
                            newPlN.Closed = IIf(bolRes = 1, True, False)
                            btrPol.AppendEntity(newPlN)
                            trTmp.AddNewlyCreatedDBObject(newPlN, True)
                            newPlO = newPlN.ObjectId
                        End Using
                        trTmp.Commit()
                    End Using
                End If
                ' The outer transaction is committed after the polyline's own transaction has
                ' finished.
                tr.Commit()
            End Using
            ' Removes the traverse's temporary vectors and pointer once the command ends.
            Call SupExtEditor.DrawClear(SupExtEditor.ActEdt)
        End If
    End Sub
End Module
