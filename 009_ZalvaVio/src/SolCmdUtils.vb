' Editor commands that build 3D geometry: a convex hull of picked points, triangular 3D faces from
' solids, and solids swept along polylines. Each command prompts for a filtered selection, opens
' one transaction on the active database, adds its new entities to model space or to the active
' space, and commits at the end. ConvexHull passes its hull triangles to FormBestCase.
' FormBestCase indexes the corners into a subdivision mesh and tries to turn that mesh into a
' solid, keeping the mesh if the conversion throws. ExtrudePath stores the last shape and sizes
' under the SolExtPth registry key, so they come back as prompt defaults.
Imports IntelliCAD.ApplicationServices.Core
Imports IntelliCAD.ApplicationServices
Imports IntelliCAD.EditorInput
Imports IntelliCAD.Geometry
Imports MIConvexHull
Imports System.Math
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports Teigha.Runtime
Imports TpGeom
Module SolCmdUtils

    ''' <summary>
    ''' Builds a hull from the positions of the selected POINT entities and hands its triangles to
    ''' FormBestCase inside one transaction; nothing is created when the selection prompt does not
    ''' return OK.
    ''' </summary>
    Public Sub ConvexHull()
        SupGenEditor.SetCommandHelp(SupGenEditor.ActEdt, "")
        SupGenEditor.EchoString(SupGenEditor.ActEdt, "DS> Select points for convex hull ...", True)
        Dim SelFil As New List(Of TypedValue)
        ' The filter limits the pick to POINT entities, which is what lets every id be read as a
        ' DBPoint below.
        SelFil.Add(New TypedValue(DxfCode.Start, "POINT"))
        Dim SelSet As PromptSelectionResult = SupGenEditor.ActEdt.GetSelection(New SelectionFilter(SelFil.ToArray))
        If SelSet.Status <> PromptStatus.OK Then Exit Sub
        Dim Points As List(Of ObjectId) = New List(Of ObjectId)(SelSet.Value.GetObjectIds)
        Using Trans As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
            Dim Pnt As DBPoint
            Dim ptList As New List(Of Double())
            For Each ObjId As ObjectId In Points
                Pnt = ObjId.GetObject(OpenMode.ForRead)
                ptList.Add(SupGenPoint3d.Point2Array(Pnt.Position))
            Next
            ' Each point goes in as a coordinate array, and 1e-10 is the tolerance handed to
            ' MIConvexHull. The result is held as Object, so Faces is resolved late bound.
            Dim ChHull As Object = MIConvexHull.ConvexHull.Create(ptList.ToArray, 0.0000000001)
            Dim TriLst As New List(Of Triangle)
            ' Only the first three vertices of each face are read, so each face becomes exactly
            ' one Triangle.
            For Each Fce As DefaultConvexFace(Of DefaultVertex) In ChHull.Faces
                Dim Pt1 As Point3d = SupGenPoint3d.Array2Point(Fce.Vertices(0).Position)
                Dim Pt2 As Point3d = SupGenPoint3d.Array2Point(Fce.Vertices(1).Position)
                Dim Pt3 As Point3d = SupGenPoint3d.Array2Point(Fce.Vertices(2).Position)
                TriLst.Add(New Triangle(Pt1, Pt2, Pt3, 0))
            Next
            ' FormBestCase writes to model space through SupGenEditor.ActTrn; its returned id is
            ' not used here.
            FormBestCase(TriLst)
            Trans.Commit()
        End Using
    End Sub

    ''' <summary>
    ''' Replaces each selected solid by one 3D face per triangle of its triangulation, with each
    ''' face taking its entity properties from the source solid; the DELOBJ setting decides whether
    ''' the sources are erased.
    ''' </summary>
    Public Sub ExplodeToFaces()
        SupGenEditor.SetCommandHelp(SupGenEditor.ActEdt, "")
        Dim SelFil As New List(Of TypedValue)
        SelFil.Add(New TypedValue(DxfCode.Start, "3DSOLID"))
        Dim SelSet As PromptSelectionResult
        ' When DELOBJ is above zero the sources are erased afterwards; the notice is shown before
        ' the selection prompt, so the user can still cancel.
        Dim IsDel As Boolean = Core.Application.GetSystemVariable("DELOBJ") > 0
        Dim Solids As New List(Of ObjectId)
        If IsDel Then SupGenEditor.EchoString(SupGenEditor.ActEdt, "DS> NOTICE: Source Solid(s) Will Be Deleted !!!", True)
        SelSet = SupGenEditor.ActEdt.GetSelection(New SelectionFilter(SelFil.ToArray))
        If SelSet.Status <> PromptStatus.OK Then Exit Sub
        Dim SelIds As New List(Of ObjectId)(SelSet.Value.GetObjectIds)
        Using Trans As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
            Dim Mspc As BlockTableRecord = SupExtDatabase.ModelSpace(SupExtDatabase.ActDbs, OpenMode.ForWrite)
            For Each ObjId As ObjectId In SelIds
                Dim Sol As Solid3d = ObjId.GetObject(OpenMode.ForRead)
                Dim TriLst As List(Of Triangle) = SupGenSolid3d.ToTriangles(Sol)
                ' A solid that yields fewer than three triangles gets no faces and is not added to
                ' Solids, so it is never erased, even with DELOBJ set.
                If TriLst.Count >= 3 Then
                    For Each Tri As Triangle In TriLst
                        ' A 3D face has four corners, and repeating PointA as the fourth makes it
                        ' a triangle.
                        SupGenBlockRec.AddFace(Mspc, Tri.PointA, Tri.PointB, Tri.PointC, Tri.PointA).SetPropertiesFrom(Sol)
                    Next
                    Solids.Add(ObjId)
                End If
            Next
            ' Erasing happens once, after all faces exist, and only for the solids that produced
            ' faces.
            If IsDel Then SupExtDatabase.ObjectErase(SupExtDatabase.ActDbs, Solids)
            Trans.Commit()
        End Using
    End Sub

    ''' <summary>
    ''' Sweeps one profile shape along each selected polyline. The shape is asked once, but its
    ''' sizes are asked again for every polyline; the profile is turned into a region and extruded
    ''' along that polyline.
    ''' </summary>
    Public Sub ExtrudePath()
        SupGenEditor.SetCommandHelp(SupGenEditor.ActEdt, "")
        Dim lRegKey As String = "SolExtPth"
        Dim SelFil As New List(Of TypedValue)
        SelFil.Add(New TypedValue(DxfCode.Start, "POLYLINE,LWPOLYLINE"))
        Dim SelSet As PromptSelectionResult = SupGenEditor.ActEdt.GetSelection(New SelectionFilter(SelFil.ToArray))
        If SelSet.Status <> PromptStatus.OK Then Exit Sub
        Dim ShapeOpt As PromptKeywordOptions = New PromptKeywordOptions(vbCrLf & "DS> Extrude Shape:")
        ShapeOpt.Keywords.Add("Circle")
        ShapeOpt.Keywords.Add("Ellipse")
        ShapeOpt.Keywords.Add("Polygon")
        ShapeOpt.Keywords.Add("Rectangle")
        ' The last shape chosen becomes the default, and it is saved right after this prompt,
        ' before any size is asked.
        ShapeOpt.Keywords.Default = SupGenRegistry.RegGetValue("ZalvaVio", lRegKey, "PriOpt", "Circle")
        Dim ShapeRes As PromptResult = SupGenEditor.ActEdt.GetKeywords(ShapeOpt)
        ' A typed keyword returns Keyword and accepting the default returns OK; both are accepted,
        ' and any other status ends the command.
        If ShapeRes.Status <> PromptStatus.OK And ShapeRes.Status <> PromptStatus.Keyword Then Exit Sub
        Dim DBColl As New DBObjectCollection
        SupGenRegistry.RegPutValue("ZalvaVio", lRegKey, "PriOpt", ShapeRes.StringResult)
        Using Trans As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
            For Each ObjId As ObjectId In SelSet.Value.GetObjectIds
                ' Cleared on each pass so a profile from the previous polyline never carries over;
                ' a cancelled size prompt jumps to NextObj with the collection still empty for
                ' this polyline.
                DBColl.Clear()
                Dim Pline As Curve = ObjId.GetObject(OpenMode.ForRead)
                ' Parameters 0 and 1 of a polyline are its first and second vertices, so SPnt to
                ' EPnt follows the first segment. That vector is used as the profile normal, which
                ' stands the profile square to the start of the path.
                Dim SPnt As Point3d = Pline.GetPointAtParameter(0)
                Dim EPnt As Point3d = Pline.GetPointAtParameter(1)
                Select Case ShapeRes.StringResult
                    Case "Circle"
                        Dim PriDia As PromptDoubleOptions = New PromptDoubleOptions(vbCrLf & "DS> Circle Diameter:")
                        ' The stored value is a diameter and the circle gets half of it, so 2.5
                        ' gives a radius of 1.25.
                        PriDia.DefaultValue = SupGenRegistry.RegGetValue("ZalvaVio", lRegKey, "CirDia", 1.0)
                        Dim PriRad As PromptDoubleResult = SupGenEditor.ActEdt.GetDouble(PriDia)
                        If PriRad.Status <> PromptStatus.OK Then GoTo NextObj
                        SupGenRegistry.RegPutValue("ZalvaVio", lRegKey, "CirDia", PriRad.Value)
                        Dim PriCir As Circle = New Circle
                        PriCir.SetPropertiesFrom(Pline)
                        PriCir.Center = SPnt
                        PriCir.Radius = PriRad.Value * 0.5
                        PriCir.Normal = SPnt.GetVectorTo(EPnt)
                        DBColl.Add(PriCir)
                    Case "Ellipse"
                        Dim PriWid As PromptDoubleOptions = New PromptDoubleOptions(vbCrLf & "DS> Ellipse Width:")
                        PriWid.DefaultValue = SupGenRegistry.RegGetValue("ZalvaVio", lRegKey, "EllWid", 1.0)
                        Dim EllWid As PromptDoubleResult = SupGenEditor.ActEdt.GetDouble(PriWid)
                        If EllWid.Status <> PromptStatus.OK Then GoTo NextObj
                        Dim PriHgt As PromptDoubleOptions = New PromptDoubleOptions(vbCrLf & "DS> Ellipse Height:")
                        PriHgt.DefaultValue = SupGenRegistry.RegGetValue("ZalvaVio", lRegKey, "EllHgt", 1.0)
                        Dim EllHgt As PromptDoubleResult = SupGenEditor.ActEdt.GetDouble(PriHgt)
                        If EllHgt.Status <> PromptStatus.OK Then GoTo NextObj
                        Dim PriAng As PromptDoubleOptions = New PromptDoubleOptions(vbCrLf & "DS> Rotation Angle:")
                        PriAng.DefaultValue = SupGenRegistry.RegGetValue("ZalvaVio", lRegKey, "EllRot", 0.0)
                        Dim EllRot As PromptDoubleResult = SupGenEditor.ActEdt.GetDouble(PriAng)
                        If EllRot.Status <> PromptStatus.OK Then GoTo NextObj
                        ' These are saved only after all three ellipse prompts succeed, so
                        ' cancelling midway keeps the previous defaults.
                        SupGenRegistry.RegPutValue("ZalvaVio", lRegKey, "EllWid", EllWid.Value)
                        SupGenRegistry.RegPutValue("ZalvaVio", lRegKey, "EllHgt", EllHgt.Value)
                        SupGenRegistry.RegPutValue("ZalvaVio", lRegKey, "EllRot", EllRot.Value)
                        Dim EllNrm As Vector3d = SPnt.GetVectorTo(EPnt).GetNormal()
                        ' WidDir and HgtDir are unit vectors perpendicular to the normal and to
                        ' each other, which gives a frame lying in the profile plane.
                        Dim WidDir As Vector3d = EllNrm.GetPerpendicularVector().GetNormal()
                        Dim HgtDir As Vector3d = EllNrm.CrossProduct(WidDir).GetNormal()
                        ' The major axis runs along the larger of width and height, at half that
                        ' length, and the ratio is smaller over larger. Width 4 and height 2 give
                        ' a major axis of length 2 along WidDir with ratio 0.5; equal sizes give
                        ' ratio 1 along WidDir.
                        Dim MajAxis As Vector3d = If(EllWid.Value >= EllHgt.Value, WidDir.MultiplyBy(EllWid.Value * 0.5), HgtDir.MultiplyBy(EllHgt.Value * 0.5))
                        Dim Ratio As Double = Min(EllWid.Value, EllHgt.Value) / Max(EllWid.Value, EllHgt.Value)
                        ' Parameters 0 to 2π make a closed, full ellipse centred on the start of
                        ' the path.
                        Dim Ellips As Ellipse = New Ellipse(SPnt, EllNrm, MajAxis, Ratio, 0, 2 * PI)
                        If Not EllRot.Value.Equals(0.0) Then
                            ' The angle is entered in degrees and turns the profile about its own
                            ' normal through its centre.
                            Ellips.TransformBy(Matrix3d.Rotation(SupGenDouble.ToRadians(EllRot.Value), Ellips.Normal, Ellips.Center))
                        End If
                        DBColl.Add(Ellips)
                    Case "Polygon"
                        Dim PriSid As PromptIntegerOptions = New PromptIntegerOptions(vbCrLf & "DS> Number of Sides:")
                        ' The lower limit of 3 keeps the angle division below away from zero and
                        ' from shapes with fewer than three sides.
                        PriSid.LowerLimit = 3
                        PriSid.DefaultValue = SupGenRegistry.RegGetValue("ZalvaVio", lRegKey, "PolSid", 3)
                        Dim PriSids As PromptIntegerResult = SupGenEditor.ActEdt.GetInteger(PriSid)
                        If PriSids.Status <> PromptStatus.OK Then GoTo NextObj
                        Dim PriDia As PromptDoubleOptions = New PromptDoubleOptions(vbCrLf & "DS> Inscribed Diameter:")
                        PriDia.DefaultValue = SupGenRegistry.RegGetValue("ZalvaVio", lRegKey, "PolDia", 1.0)
                        Dim PriDias As PromptDoubleResult = SupGenEditor.ActEdt.GetDouble(PriDia)
                        If PriDias.Status <> PromptStatus.OK Then GoTo NextObj
                        Dim PriAng As PromptDoubleOptions = New PromptDoubleOptions(vbCrLf & "DS> Rotation Angle:")
                        PriAng.DefaultValue = SupGenRegistry.RegGetValue("ZalvaVio", lRegKey, "PolRot", 0.0)
                        Dim RotAng As PromptDoubleResult = SupGenEditor.ActEdt.GetDouble(PriAng)
                        If RotAng.Status <> PromptStatus.OK Then GoTo NextObj
                        SupGenRegistry.RegPutValue("ZalvaVio", lRegKey, "PolSid", PriSids.Value)
                        SupGenRegistry.RegPutValue("ZalvaVio", lRegKey, "PolDia", PriDias.Value)
                        SupGenRegistry.RegPutValue("ZalvaVio", lRegKey, "PolRot", RotAng.Value)
                        Dim Indx As Integer = 0
                        Dim Angle As Double = 360 / PriSids.Value
                        Dim PriPln As Polyline = New Polyline(PriSids.Value)
                        ' The upper bound stops half a step short of 360, so rounding in the
                        ' accumulated step cannot add a vertex at 360 that repeats the one at 0.
                        ' With 6 sides the step is 60 and the angles are 0, 60, ... 300, which
                        ' gives six vertices.
                        For Angl As Double = 0 To 360 - Angle / 2 Step Angle
                            ' Each vertex lies on a circle around the origin whose radius is half
                            ' the entered diameter, and the angles count 360 to a turn.
                            Dim PriPnt As Point3d = SupGenPoint3d.PointPolar(Point3d.Origin, Angl, PriDias.Value * 0.5)
                            PriPln.AddVertexAt(Indx, SupGenPoint3d.To2D(PriPnt), 0.0, 0.0, 0.0)
                            Indx = Indx + 1
                        Next
                        ' Closing adds the edge from the last vertex back to the first, which the
                        ' region step needs.
                        PriPln.Closed = True
                        PriPln.Normal = SPnt.GetVectorTo(EPnt)
                        If Not RotAng.Value.Equals(0.0) Then
                            ' The entered degrees are converted to radians, and the profile is
                            ' turned about its normal through the origin, where its vertices are
                            ' centred.
                            PriPln.TransformBy(Matrix3d.Rotation(SupGenDouble.ToRadians(RotAng.Value), PriPln.Normal, Point3d.Origin))
                        End If
                        DBColl.Add(PriPln)
                    Case "Rectangle"
                        Dim PriWid As PromptDoubleOptions = New PromptDoubleOptions(vbCrLf & "DS> Rectangle Width:")
                        PriWid.DefaultValue = SupGenRegistry.RegGetValue("ZalvaVio", lRegKey, "RecWid", 1.0)
                        Dim RecWid As PromptDoubleResult = SupGenEditor.ActEdt.GetDouble(PriWid)
                        If RecWid.Status <> PromptStatus.OK Then GoTo NextObj
                        Dim PriHgt As PromptDoubleOptions = New PromptDoubleOptions(vbCrLf & "DS> Rectangle Height:")
                        PriHgt.DefaultValue = SupGenRegistry.RegGetValue("ZalvaVio", lRegKey, "RecHgt", 1.0)
                        Dim RecHgt As PromptDoubleResult = SupGenEditor.ActEdt.GetDouble(PriHgt)
                        If RecHgt.Status <> PromptStatus.OK Then GoTo NextObj
                        Dim PriAng As PromptDoubleOptions = New PromptDoubleOptions(vbCrLf & "DS> Rotation Angle:")
                        PriAng.DefaultValue = SupGenRegistry.RegGetValue("ZalvaVio", lRegKey, "RecRot", 0.0)
                        Dim RotAng As PromptDoubleResult = SupGenEditor.ActEdt.GetDouble(PriAng)
                        If RotAng.Status <> PromptStatus.OK Then GoTo NextObj
                        SupGenRegistry.RegPutValue("ZalvaVio", lRegKey, "RecWid", RecWid.Value)
                        SupGenRegistry.RegPutValue("ZalvaVio", lRegKey, "RecHgt", RecHgt.Value)
                        SupGenRegistry.RegPutValue("ZalvaVio", lRegKey, "RecRot", RotAng.Value)
                        Dim PriPln As Polyline = New Polyline(4)
                        ' The corners sit at plus or minus half the width and height around the
                        ' origin, so width 4 and height 2 give (±2, ±1), added one after another
                        ' around the rectangle.
                        PriPln.AddVertexAt(0, New Point2d(-RecWid.Value * 0.5, -RecHgt.Value * 0.5), 0.0, 0.0, 0.0)
                        PriPln.AddVertexAt(1, New Point2d(-RecWid.Value * 0.5, +RecHgt.Value * 0.5), 0.0, 0.0, 0.0)
                        PriPln.AddVertexAt(2, New Point2d(+RecWid.Value * 0.5, +RecHgt.Value * 0.5), 0.0, 0.0, 0.0)
                        PriPln.AddVertexAt(3, New Point2d(+RecWid.Value * 0.5, -RecHgt.Value * 0.5), 0.0, 0.0, 0.0)
                        PriPln.Closed = True
                        PriPln.Normal = SPnt.GetVectorTo(EPnt)
                        If Not RotAng.Value.Equals(0.0) Then
                            PriPln.TransformBy(Matrix3d.Rotation(SupGenDouble.ToRadians(RotAng.Value), PriPln.Normal, Point3d.Origin))
                        End If
                        DBColl.Add(PriPln)
                End Select
' The closed profile curves become regions, and only the first region is swept along the polyline,
' with a taper angle of 0.
NextObj:        Using RgnColl As DBObjectCollection = Region.CreateFromCurves(DBColl)
                    Try
                        Dim Solid As New Solid3d
                        Solid.ExtrudeAlongPath(RgnColl(0), Pline, 0.0)
                        ' The solid goes into the space held by SupGenEditor.ActSpc and is
                        ' registered with SupGenEditor.ActTrn.
                        SupGenEditor.ActSpc.AppendEntity(Solid)
                        SupGenEditor.ActTrn.AddNewlyCreatedDBObject(Solid, True)
                    Catch ex As Exception
                        SupGenEditor.EchoString(SupGenEditor.ActEdt, "DS> Error Processing [" & SupGenObjectId.AsString(ObjId) & "]", True)
                    End Try
                End Using
            Next
            Trans.Commit()
        End Using
    End Sub


    ''' <summary>
    ''' Turns a list of loose triangles into an indexed mesh. Every corner is collected into a
    ''' SortedPointList and audited, then each triangle is rewritten as indices into that list. A
    ''' solid is made from the mesh when possible; otherwise the mesh itself is added to model
    ''' space.
    ''' </summary>
    Private Function FormBestCase(TriLst As List(Of Triangle)) As ObjectId
        Dim MSpce As BlockTableRecord = SupExtDatabase.ModelSpace(SupExtDatabase.ActDbs, OpenMode.ForWrite)
        Using LstPts As New SortedPointList
            For Each Tri As Triangle In TriLst
                LstPts.Add(Tri.PointA)
                LstPts.Add(Tri.PointB)
                LstPts.Add(Tri.PointC)
            Next
            ' Audit runs after all corners are added and before any IndexOf, so the indices refer
            ' to the list in its final state.
            LstPts.Audit()
            Dim Connect As New Int32Collection
            For Each Tri As Triangle In TriLst
                ' The face list gives each face as a vertex count followed by that many indices,
                ' so two triangles become 3,a,b,c,3,d,e,f.
                Connect.Add(3)
                Connect.Add(LstPts.IndexOf(Tri.PointA))
                Connect.Add(LstPts.IndexOf(Tri.PointB))
                Connect.Add(LstPts.IndexOf(Tri.PointC))
            Next
            Dim Mesh As New SubDMesh
            Mesh.SetDatabaseDefaults()
            ' The last argument is subdivision level 0, so the mesh keeps its facets unsmoothed.
            Mesh.SetSubDMesh(SupGenPntCollection.ToCollection(LstPts.Points), Connect, 0)
            Try
                ' The False first argument asks for a faceted conversion rather than a smoothed
                ' one.
                Dim NewSol As Solid3d = Mesh.ConvertToSolid(False, True)
                MSpce.AppendEntity(NewSol)
                SupGenEditor.ActTrn.AddNewlyCreatedDBObject(NewSol, True)
                Dim NewId As ObjectId = NewSol.ObjectId
            Catch ex As Exception
                ' If the conversion throws, the unconverted mesh is appended instead, so the hull
                ' geometry still reaches the drawing.
                MSpce.AppendEntity(Mesh)
                SupGenEditor.ActTrn.AddNewlyCreatedDBObject(Mesh, True)
                Dim NewId As ObjectId = Mesh.ObjectId
            End Try
        End Using
    End Function

End Module
