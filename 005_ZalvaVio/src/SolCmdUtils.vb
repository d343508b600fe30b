' Defines three AutoCAD commands for solid modelling. SolExplodeToFaces triangulates the selected
' 3D solids and redraws each triangle as a 3D face that carries the solid's properties. It erases
' the source solids when DELOBJ is set. SolExtrudePath builds a circle, ellipse, polygon or
' rectangle profile facing along the first segment of each selected polyline, turns it into a
' region and sweeps it along that polyline into a solid, keeping every answer in the registry as
' the next default. SolConvexHull sends the positions of the selected points to MIConvexHull and
' hands the hull triangles to FormBestCase, which welds them into an indexed mesh and tries to
' convert it to a solid.
Imports System.Collections.Generic
Imports Autodesk.AutoCAD.ApplicationServices.Core
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Runtime
Imports DotNetSupp.SupExtApcExt
Imports MIConvexHull

Module SolCmdUtils

#Region "5 Tools"

    ''' <summary>
    ''' Reads DELOBJ once, before the selection, so the same delete decision applies to every solid
    ''' picked in this run; all faces and erasures happen inside one transaction.
    ''' </summary>
    <CommandMethod("SolExplodeToFaces", CommandFlags.UsePickSet)> _
Public Sub ExplodeToFaces()

        '//Reset Base Tool
        SupExtEditor.SetCommandHelp(SupExtEditor.ActEdt, "")

        '//Make selection
        Dim tvs As New List(Of TypedValue)
        ' The DXF start-code filter lets the user pick only 3DSOLID entities, so the read-only
        ' cast to Solid3d below matches the selection.
        tvs.Add(New TypedValue(DxfCode.Start, "3DSOLID"))
        Dim sf As New SelectionFilter(tvs.ToArray)
        ' Any positive DELOBJ value counts as "delete the source"; zero keeps the solids.
        Dim DelOpt As Boolean = Application.GetSystemVariable("DELOBJ") > 0
        Dim IdsToDel As New List(Of ObjectId)

        ' The warning is echoed before the selection prompt so the user knows the solids will go
        ' before picking them.
        If DelOpt = True Then SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> NOTICE: Source Solid(s) Will Be Deleted !!!", True)
        Dim psr As PromptSelectionResult = SupExtEditor.ActEdt.GetSelection(sf)

        If psr.Status = PromptStatus.OK Then

            Dim Ids As List(Of ObjectId) = psr.Value.GetObjectIds.ToList

            Using tr As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
                ' Model space is opened for write once, outside the loop, because every generated
                ' face is appended to it.
                Dim btr As BlockTableRecord = SupExtDatabase.ModelSpace(SupExtDatabase.ActDbs, OpenMode.ForWrite)

                For Each Id As ObjectId In Ids
                    Dim Sol As Solid3d = Id.GetObject(OpenMode.ForRead)

                    ' Triangulation is delegated to the solid helper; its triangle list decides
                    ' whether this solid is exploded at all.
                    Dim NewTriLst As List(Of Triangle) = SupExtSolid3d.ToTriangles(Sol)

                    ' Solids that yield fewer than three triangles get no faces and are not queued
                    ' for erasure, so they survive even with DELOBJ on.
                    If NewTriLst.Count >= 3 Then

                        For Each NewTri As Triangle In NewTriLst
                            ' AddFace takes four corners; repeating PointA as the fourth collapses
                            ' the quadrilateral face into a triangle.
                            Dim NewPts As Entity = SupExtBlockRec.AddFace(btr, NewTri.PointA, NewTri.PointB, NewTri.PointC, NewTri.PointA)
                            ' Copies the source solid's layer, colour and other entity properties
                            ' so the faces look like the solid they replace.
                            CType(NewPts, Entity).SetPropertiesFrom(CType(Sol, Entity))
                        Next

                        '//Add To Delete List
                        IdsToDel.Add(Id)
                    End If
                Next

                ' The erase runs inside the same transaction as the face creation, so both take
                ' effect together at Commit.
                If DelOpt = True Then SupExtDatabase.ObjectErase(SupExtDatabase.ActDbs, IdsToDel)
                tr.Commit()
            End Using
        End If

    End Sub

    ''' <summary>
    ''' For each selected polyline, prompts for the profile sizes, builds one closed profile curve
    ''' and sweeps its region along the polyline; a path that fails is reported and skipped.
    ''' </summary>
    <CommandMethod("SolExtrudePath", CommandFlags.UsePickSet)> _
Public Sub ExtrudePath()

        '//Reset Base Tool
        SupExtEditor.SetCommandHelp(SupExtEditor.ActEdt, "")
        ' All defaults of this command are stored under this one registry key, each under its own
        ' value name.
        Const RegKey As String = "SolExtPth"

        '//Get Path Selection
        Dim tvs As New List(Of TypedValue)
        ' Only old-style and lightweight polylines can be picked, so every selected object can be
        ' read as a Curve.
        tvs.Add(New TypedValue(DxfCode.Start, "POLYLINE,LWPOLYLINE"))
        Dim sf As New SelectionFilter(tvs.ToArray)
        Dim psrPth As PromptSelectionResult = SupExtEditor.ActEdt.GetSelection(sf)

        If psrPth.Status = PromptStatus.OK Then

            '//Set The Extrusion Shape
            Dim pkoExtShp As New PromptKeywordOptions(vbCrLf & "DS> Extrude Shape:")
            pkoExtShp.Keywords.Add("Circle")
            pkoExtShp.Keywords.Add("Ellipse")
            pkoExtShp.Keywords.Add("Polygon")
            pkoExtShp.Keywords.Add("Rectangle")
            ' The shape offered as default is the one chosen last time, or Circle on first use.
            pkoExtShp.Keywords.Default = CType(DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", RegKey, "PriOpt", "Circle"), String)

            Dim pkrExtSrh As PromptResult = SupExtEditor.ActEdt.GetKeywords(pkoExtShp)

            ' Both OK and Keyword statuses are taken as a valid shape choice.
            If pkrExtSrh.Status = PromptStatus.OK Or pkrExtSrh.Status = PromptStatus.Keyword Then

                Dim Crvs As New DBObjectCollection

                '//Save Options
                DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", RegKey, "PriOpt", pkrExtSrh.StringResult)

                Using tr As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction

                    For Each Id As ObjectId In psrPth.Value.GetObjectIds
                        ' The collection is reused for each path and emptied first so a profile
                        ' made for an earlier path is not swept again.
                        Crvs.Clear()

                        Dim ObjSrc As Curve = Id.GetObject(OpenMode.ForRead)
                        ' For a polyline, parameter 0 is the start vertex and parameter 1 the
                        ' second vertex, so pt1 to pt2 runs along the first segment and serves as
                        ' the profile normal.
                        Dim pt1 As Point3d = ObjSrc.GetPointAtParameter(0.0)
                        Dim pt2 As Point3d = ObjSrc.GetPointAtParameter(1.0)

                        ' The size prompts sit inside the path loop, so they are asked again for
                        ' every selected polyline; a cancelled prompt exits the Select with Crvs
                        ' still empty.
                        Select Case pkrExtSrh.StringResult

                            Case "Circle" '// CIRCLE

                                '//Get Diameter
                                Dim pdoCirDia As New PromptDoubleOptions(vbCrLf & "DS> Circle Diameter:")
                                pdoCirDia.DefaultValue = CType(DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", RegKey, "CirDia", 1.0), Double)
                                Dim pdrCirDia As PromptDoubleResult = SupExtEditor.ActEdt.GetDouble(pdoCirDia)
                                If pdrCirDia.Status <> PromptStatus.OK Then Exit Select

                                '//Save Option
                                DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", RegKey, "CirDia", pdrCirDia.Value)

                                Dim Shp As New Circle
                                CType(Shp, Entity).SetPropertiesFrom(CType(ObjSrc, Entity))
                                Shp.Center = pt1
                                ' Diameter is halved into a radius, e.g. 10 gives 5.
                                Shp.Radius = pdrCirDia.Value * 0.5
                                ' The circle's plane is perpendicular to the first path segment,
                                ' centred on the path start.
                                Shp.Normal = pt1.GetVectorTo(pt2)
                                Crvs.Add(Shp)

                            Case "Ellipse" '// ELLIPSE

                                '//Get Width
                                Dim pdoEllWid As New PromptDoubleOptions(vbCrLf & "DS> Ellipse Width:")
                                pdoEllWid.DefaultValue = CType(DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", RegKey, "EllWid", 1.0), Double)
                                Dim pdrEllWid As PromptDoubleResult = SupExtEditor.ActEdt.GetDouble(pdoEllWid)
                                If pdrEllWid.Status <> PromptStatus.OK Then Exit Select

                                '//Get Height
                                Dim pdoEllHgt As New PromptDoubleOptions(vbCrLf & "DS> Ellipse Height:")
                                pdoEllHgt.DefaultValue = CType(DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", RegKey, "EllHgt", 1.0), Double)
                                Dim pdrEllHgt As PromptDoubleResult = SupExtEditor.ActEdt.GetDouble(pdoEllHgt)
                                If pdrEllHgt.Status <> PromptStatus.OK Then Exit Select

                                '//Get Rotation
                                Dim pdoEllRot As New PromptDoubleOptions(vbCrLf & "DS> Rotation Angle:")
                                pdoEllRot.DefaultValue = CType(DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", RegKey, "EllRot", 0.0), Double)
                                Dim pdrEllRot As PromptDoubleResult = SupExtEditor.ActEdt.GetDouble(pdoEllRot)
                                If pdrEllRot.Status <> PromptStatus.OK Then Exit Select

                                '//Save Option
                                DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", RegKey, "EllWid", pdrEllWid.Value)
                                DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", RegKey, "EllHgt", pdrEllHgt.Value)
                                ' All three ellipse values are saved together, only after all
                                ' three prompts have succeeded.
                                DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", RegKey, "EllRot", pdrEllRot.Value)

                                '//Create Ellipse
                                Dim VecWid As Vector3d = pt1.GetVectorTo(pt2).GetPerpendicularVector().GetNormal()
                                ' The larger size sets the major axis: width 4 and height 2 give a
                                ' length-2 axis along VecWid, while width 2 and height 4 give a
                                ' length-2 axis along the path direction crossed with VecWid,
                                ' which is perpendicular to both.
                                Dim VecMjr As Vector3d = If(pdrEllWid.Value >= pdrEllHgt.Value, VecWid.MultiplyBy(pdrEllWid.Value * 0.5), pt1.GetVectorTo(pt2).GetNormal().CrossProduct(VecWid).MultiplyBy(pdrEllHgt.Value * 0.5))
                                ' The radius ratio is the smaller size over the larger, so width 2
                                ' and height 4 give 0.5.
                                Dim EllRat As Double = Math.Min(pdrEllWid.Value, pdrEllHgt.Value) / Math.Max(pdrEllWid.Value, pdrEllHgt.Value)
                                ' A full ellipse, from parameter 0 to 2π, whose normal is the unit
                                ' path direction.
                                Dim Shp As New Ellipse(New Point3d(0.0, 0.0, 0.0), pt1.GetVectorTo(pt2).GetNormal(), VecMjr, EllRat, 0.0, (2 * Math.PI))
                                ' Rotation is applied only for a nonzero angle, with the entered
                                ' degrees converted to radians and the ellipse turned about its
                                ' own normal through the origin.
                                If pdrEllRot.Value.Equals(0.0) = False Then CType(Shp, Entity).TransformBy(Matrix3d.Rotation(DotNetSupp.GenDouble.ToRadians(pdrEllRot.Value), Shp.Normal, New Point3d(0, 0, 0)))
                                Crvs.Add(Shp)

                            Case "Polygon" '// POLYGON

                                '//Get Sides
                                Dim pioPolSid As New PromptIntegerOptions(vbCrLf & "DS> Number of Sides:")
                                ' The lower limit makes the prompt reject fewer than three sides.
                                pioPolSid.LowerLimit = 3
                                pioPolSid.DefaultValue = CType(DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", RegKey, "PolSid", 3), Integer)
                                Dim pirPolSid As PromptIntegerResult = SupExtEditor.ActEdt.GetInteger(pioPolSid)
                                If pirPolSid.Status <> PromptStatus.OK Then Exit Select

                                '//Get Diameter
                                Dim pdoPolDia As New PromptDoubleOptions(vbCrLf & "DS> Inscribed Diameter:")
                                pdoPolDia.DefaultValue = CType(DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", RegKey, "PolDia", 1.0), Double)
                                Dim pdrPolDia As PromptDoubleResult = SupExtEditor.ActEdt.GetDouble(pdoPolDia)
                                If pdrPolDia.Status <> PromptStatus.OK Then Exit Select

                                '//Get Rotation
                                Dim pdoPolRot As New PromptDoubleOptions(vbCrLf & "DS> Rotation Angle:")
                                pdoPolRot.DefaultValue = CType(DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", RegKey, "PolRot", 0.0), Double)
                                Dim pdrPolRot As PromptDoubleResult = SupExtEditor.ActEdt.GetDouble(pdoPolRot)
                                If pdrPolRot.Status <> PromptStatus.OK Then Exit Select

                                '//Save Option
                                DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", RegKey, "PolSid", pirPolSid.Value)
                                DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", RegKey, "PolDia", pdrPolDia.Value)
                                DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", RegKey, "PolRot", pdrPolRot.Value)

                                '//vertices
                                Dim VtxIdx As Integer = 0
                                ' Angular step between vertices, e.g. 6 sides give 60.
                                Dim vDeg As Double = 360 / pirPolSid.Value

                                '//Make base circle.
                                Dim PolArcBse As New Polyline(pirPolSid.Value)

                                ' Stopping half a step short of 360 keeps rounding in the floating
                                ' loop from adding a vertex at 360 that repeats the one at 0; 3
                                ' sides give 0, 120 and 240 against a limit of 300.
                                For CurDeg As Double = 0 To 360 - (vDeg * 0.5) Step vDeg
                                    ' Each vertex lies half the entered diameter from the origin,
                                    ' so the polygon is drawn inside a circle of that diameter.
                                    Dim CurVrxPolar As Point3d = SupExtPoint3d.PointPolar(New Point3d(0.0, 0.0, 0.0), CurDeg, (pdrPolDia.Value * 0.5))
                                    ' Polyline vertices are 2D in the polyline's own plane, so Z
                                    ' is dropped; zero bulge and widths make straight, thin sides.
                                    PolArcBse.AddVertexAt(VtxIdx, SupExtPoint3d.To2D(CurVrxPolar), 0.0, 0.0, 0.0)
                                    VtxIdx += 1
                                Next

                                ' Closing the polyline joins the last vertex back to the first,
                                ' giving the closed outline a region needs.
                                PolArcBse.Closed = True
                                PolArcBse.Normal = pt1.GetVectorTo(pt2)

                                ' Same optional rotation as the ellipse: degrees to radians, about
                                ' the polygon's normal through the origin.
                                If pdrPolRot.Value.Equals(0.0) = False Then CType(PolArcBse, Entity).TransformBy(Matrix3d.Rotation(DotNetSupp.GenDouble.ToRadians(pdrPolRot.Value), PolArcBse.Normal, New Point3d(0, 0, 0)))
                                Crvs.Add(PolArcBse)

                            Case "Rectangle" '// RECTANGLE

                                '//Get Width
                                Dim pdoRecWid As New PromptDoubleOptions(vbCrLf & "DS> Rectangle Width:")
                                pdoRecWid.DefaultValue = CType(DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", RegKey, "RecWid", 1.0), Double)
                                Dim pdrRecWid As PromptDoubleResult = SupExtEditor.ActEdt.GetDouble(pdoRecWid)
                                If pdrRecWid.Status <> PromptStatus.OK Then Exit Select

                                '//Get Height
                                Dim pdoRecHgt As New PromptDoubleOptions(vbCrLf & "DS> Rectangle Height:")
                                pdoRecHgt.DefaultValue = CType(DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", RegKey, "RecHgt", 1.0), Double)
                                Dim pdrRecHgt As PromptDoubleResult = SupExtEditor.ActEdt.GetDouble(pdoRecHgt)
                                If pdrRecHgt.Status <> PromptStatus.OK Then Exit Select

                                '//Get Rotation
                                Dim pdoRecRot As New PromptDoubleOptions(vbCrLf & "DS> Rotation Angle:")
                                pdoRecRot.DefaultValue = CType(DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", RegKey, "RecRot", 0.0), Double)
                                Dim pdrRecRot As PromptDoubleResult = SupExtEditor.ActEdt.GetDouble(pdoRecRot)
                                If pdrRecRot.Status <> PromptStatus.OK Then Exit Select

                                '//Save Option
                                DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", RegKey, "RecWid", pdrRecWid.Value)
                                DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", RegKey, "RecHgt", pdrRecHgt.Value)
                                DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", RegKey, "RecRot", pdrRecRot.Value)

                                '//Create Rectangle
                                Dim Shp As New Polyline(4)
                                ' The four corners are placed symmetrically around the origin at
                                ' plus or minus the entered width and height, then closed.
                                Shp.AddVertexAt(0, New Point2d(-pdrRecWid.Value, -pdrRecHgt.Value), 0.0, 0.0, 0.0)
                                Shp.AddVertexAt(1, New Point2d(-pdrRecWid.Value, +pdrRecHgt.Value), 0.0, 0.0, 0.0)
                                Shp.AddVertexAt(2, New Point2d(+pdrRecWid.Value, +pdrRecHgt.Value), 0.0, 0.0, 0.0)
                                Shp.AddVertexAt(3, New Point2d(+pdrRecWid.Value, -pdrRecHgt.Value), 0.0, 0.0, 0.0)
                                Shp.Closed = True
                                Shp.Normal = pt1.GetVectorTo(pt2)
                                If pdrRecRot.Value.Equals(0.0) = False Then CType(Shp, Entity).TransformBy(Matrix3d.Rotation(DotNetSupp.GenDouble.ToRadians(pdrRecRot.Value), Shp.Normal, New Point3d(0, 0, 0)))
                                Crvs.Add(Shp)

                        End Select

                        ' Region.CreateFromCurves turns the closed profile into regions; the Using
                        ' block disposes the returned collection after the sweep.
                        Using RgnSet As DBObjectCollection = Region.CreateFromCurves(Crvs)

                            Try
                                Dim NewSol As New Solid3d
                                ' Only the first region is swept, and a taper angle of 0 keeps the
                                ' profile the same size along the whole path.
                                CType(NewSol, Solid3d).ExtrudeAlongPath(CType(RgnSet(0), Region), ObjSrc, 0.0)
                                SupExtEditor.ActSpc.AppendEntity(CType(NewSol, Entity))
                                SupExtEditor.ActTrn.AddNewlyCreatedDBObject(NewSol, True)
                            Catch ex As Exception
                                SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Error Processing [" & SupExtObjectId.AsString(Id) & "]", True)
                            End Try

                        End Using
                    Next
                    ' One commit at the end keeps the solids made for all paths together.
                    tr.Commit()
                End Using
            End If
        End If
    End Sub
#End Region

#Region "Convex Hull"

    ''' <summary>
    ''' Builds the 3D convex hull of the selected point entities and hands its triangular faces to
    ''' FormBestCase for mesh and solid creation.
    ''' </summary>
    <CommandMethod("SolConvexHull", CommandFlags.UsePickSet)> Public Sub ConvexHull()

        '//Reset Base Tool
        SupExtEditor.SetCommandHelp(SupExtEditor.ActEdt, "")
        SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Select points for convex hull ...", True)

        '//Get points
        Dim tvs As New List(Of TypedValue)
        ' Only POINT entities can be picked, so each id opens as a DBPoint below.
        tvs.Add(New TypedValue(DxfCode.Start, "POINT"))
        Dim sf As New SelectionFilter(tvs.ToArray)
        Dim psr As PromptSelectionResult = SupExtEditor.ActEdt.GetSelection(sf)

        If psr.Status = PromptStatus.OK Then
            Dim PrvId As ObjectId = ObjectId.Null
            Dim PtIdLst As New List(Of ObjectId)(psr.Value.GetObjectIds)

            Using tr As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction

                Dim Verts As New List(Of Double())
                For Each Id As ObjectId In PtIdLst
                    Dim Pnt As DBPoint = Id.GetObject(OpenMode.ForRead)
                    ' MIConvexHull takes each vertex as a coordinate array, so every position is
                    ' converted to a double array.
                    Verts.Add(SupExtPoint3d.Point2Array(Pnt.Position))
                Next

                ' A small tolerance is passed to the hull builder; the result is held as Object,
                ' so Faces and Vertices below are resolved late-bound.
                Dim ch As Object = MIConvexHull.ConvexHull.Create(Verts.ToArray, 0.0000000001)

                Dim TriLst As New List(Of Triangle)

                ' Each hull face is read as a triangle, using its first three vertices as the
                ' corners.
                For Each Face As DefaultConvexFace(Of DefaultVertex) In ch.Faces
                    Dim Pt1 As Point3d = SupExtPoint3d.Array2Point(Face.Vertices(0).Position)
                    Dim Pt2 As Point3d = SupExtPoint3d.Array2Point(Face.Vertices(1).Position)
                    Dim Pt3 As Point3d = SupExtPoint3d.Array2Point(Face.Vertices(2).Position)
                    TriLst.Add(New Triangle(Pt1, Pt2, Pt3, 0))
                Next

                ' FormBestCase appends its entity through the editor's active transaction; the
                ' commit below is what keeps the result.
                FormBestCase(TriLst)
                tr.Commit()
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Turns a triangle soup into a SubDMesh with shared vertices, then tries to replace it with a
    ''' faceted solid, keeping the mesh if conversion throws.
    ''' </summary>
    Private Function FormBestCase(ByVal TriLst As List(Of Triangle)) As ObjectId

        Dim NewId As ObjectId = ObjectId.Null

        '//Add 3DFACE
        Dim BtrMod As BlockTableRecord = SupExtDatabase.ModelSpace(SupExtDatabase.ActDbs, OpenMode.ForWrite)

        '//Get Points
        Dim PtsLst As New List(Of Point3d)
        ' Each triangle adds its three corners, so a vertex shared by several triangles appears
        ' several times here.
        For Each Tri As Triangle In TriLst
            PtsLst.Add(Tri.PointA)
            PtsLst.Add(Tri.PointB)
            PtsLst.Add(Tri.PointC)
        Next

        '//Purge out duplicates
        Call SupExtPoint3d.PurgeDups(PtsLst, False)

        '//Build face indexes
        Dim IntCol As New Int32Collection

        ' The face list repeats a count of 3 followed by three indices into the purged list, e.g.
        ' a triangle on vertices 0, 4 and 7 adds 3, 0, 4, 7.
        For Each Tri As Triangle In TriLst
            IntCol.Add(3)
            IntCol.Add(PtsLst.IndexOf(Tri.PointA))
            IntCol.Add(PtsLst.IndexOf(Tri.PointB))
            IntCol.Add(PtsLst.IndexOf(Tri.PointC))
        Next

        '//Create new mesh
        Dim SubDMesh As New SubDMesh
        ' Database defaults give the mesh the current layer, colour and other settings before it
        ' is used.
        SubDMesh.SetDatabaseDefaults()
        ' Smoothing level 0 keeps the facets exactly as the triangles define them.
        SubDMesh.SetSubDMesh(SupExtPntCollection.ToCollection(PtsLst), IntCol, 0)

        Try
            '//Convert Solid
            Dim Sol As Solid3d = SubDMesh.ConvertToSolid(False, True)
            BtrMod.AppendEntity(CType(Sol, Entity))
            SupExtEditor.ActTrn.AddNewlyCreatedDBObject(Sol, True)

            NewId = Sol.ObjectId
            ' The mesh was never added to the database, so it is disposed once the solid has taken
            ' its place.
            SubDMesh.Dispose()

        Catch Ex As Exception
            ' When conversion throws, the mesh itself is appended instead, so the hull still
            ' appears in model space.
            BtrMod.AppendEntity(CType(SubDMesh, Entity))
            SupExtEditor.ActTrn.AddNewlyCreatedDBObject(SubDMesh, True)
            NewId = SubDMesh.ObjectId
        End Try

    End Function

#End Region

End Module
