' Provides three command-line commands for solid modelling. SOLCONHUL builds a convex hull from
' selected points and hands its triangles to FormBestCase, which stores a solid, or a mesh when
' conversion fails. SOLEXPTRI replaces solids with triangular faces. SOLEXTDPTH sweeps a chosen
' profile along each selected polyline. Each command prompts first, then does its database work
' inside one transaction that it commits at the end, and the sweep command keeps its last answers
' in the registry under "SolExtPth" to use as the next defaults.
Imports Bricscad.ApplicationServices
Imports Bricscad.EditorInput
Imports Bricscad.Internal
Imports DotNetSupp
Imports Teigha.Colors
Imports Teigha.Runtime
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports Teigha.GraphicsInterface
Imports Teigha.PlottingServices
Imports MIConvexHull


Module SolCmdUtils

    <CommandMethod("SOLCONHUL")>
    Public Sub ConvexHull()

    ' Set Context Help String
    SupExtEditor.SetCommandHelp(SupExtEditor.ActEdt, "")

    ' Echo Message
    SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Select points for convex hull ...", True)

    ' Create a TypedValue Array for the Filter Criteria
    Dim filList As New List(Of TypedValue)()
    ' Only POINT entities can be selected, which lets the loop below cast every selected id to
    ' DBPoint without checking.
    filList.Add(New TypedValue(DxfCode.Start, "POINT"))
    Dim filter As New SelectionFilter(filList.ToArray)

    ' Request Selection
    Dim SelSet As Bricscad.EditorInput.PromptSelectionResult = SupExtEditor.ActEdt.GetSelection(filter)  ' Request for objects to be selected in the drawing area

    ' Exit if Nothing Selected
    If SelSet.Status <> PromptStatus.OK Then Exit Sub

    ' retId is only reused as the loop variable below; the command returns nothing.
    Dim retId As ObjectId = ObjectId.Null
    Dim colId As List(Of ObjectId) = New List(Of ObjectId)(SelSet.Value.GetObjectIds)
    Using dbTrans As Teigha.DatabaseServices.Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
        Dim ploLst As List(Of Double()) = New List(Of Double())
        For Each retId In colId
            Dim dbPnt = CType(retId.GetObject(OpenMode.ForRead), DBPoint)
            ' Each position becomes a three-element coordinate array, the input form that
            ' MIConvexHull expects for a 3D hull.
            ploLst.Add(SupExtPoint3d.Point2Array(dbPnt.Position))
        Next
        ' The small value is passed to MIConvexHull as its tolerance. The result is held as
        ' Object, so Faces below is resolved by late binding at run time.
        Dim cvxHul As Object = MIConvexHull.ConvexHull.Create(ploLst.ToArray, 0.0000000001)
        Dim triLst = New List(Of Triangle)
        ' In three dimensions every hull face is a triangle, so only vertices 0 to 2 are read.
        For Each facVrt As MIConvexHull.DefaultConvexFace(Of MIConvexHull.DefaultVertex) In cvxHul.Faces

            Dim vrt0 As Point3d = SupExtPoint3d.Array2Point(facVrt.Vertices(0).Position)
            Dim vrt1 As Point3d = SupExtPoint3d.Array2Point(facVrt.Vertices(1).Position)
            Dim vrt2 As Point3d = SupExtPoint3d.Array2Point(facVrt.Vertices(2).Position)
            triLst.Add(New Triangle(vrt0, vrt1, vrt2, 0))

        Next

        ' All triangles are passed together so that one closed body is built from them; the
        ' ObjectId it returns is ignored here.
        FormBestCase(triLst)

        dbTrans.Commit()

    End Using

    End Sub

    <CommandMethod("SOLEXPTRI")>
    Public Sub ExplodeToFaces()

        ' Set Context Help String
        SupExtEditor.SetCommandHelp(SupExtEditor.ActEdt, "")

        ' Create a TypedValue Array for the Filter Criteria
        Dim filList As New List(Of TypedValue)()
        ' The filter limits the selection to 3DSOLID entities, so the cast to Solid3d in the loop
        ' always applies.
        filList.Add(New TypedValue(DxfCode.Start, "3DSOLID"))
        Dim filter As New SelectionFilter(filList.ToArray)

        ' A DELOBJ value above zero means the source solids are erased after they are converted;
        ' zero keeps them.
        Dim delSou As Boolean = Application.GetSystemVariable("DELOBJ") > 0
        Dim newEnt As List(Of ObjectId) = New List(Of ObjectId)
        If delSou Then SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> NOTICE: Source Solid(s) Will Be Deleted !!!", True)

        ' Request Selection
        Dim SelSet As Bricscad.EditorInput.PromptSelectionResult = SupExtEditor.ActEdt.GetSelection(filter)  ' Request for objects to be selected in the drawing area

        ' Exit if Nothing Selected
        If SelSet.Status <> PromptStatus.OK Then Exit Sub

        Dim colId As List(Of ObjectId) = New List(Of ObjectId)(SelSet.Value.GetObjectIds)
        Using dbTrans As Teigha.DatabaseServices.Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
            Dim bltRec = SupExtDatabase.ModelSpace(SupExtDatabase.ActDbs, OpenMode.ForWrite)
            For Each retId As ObjectId In colId
                Dim dbSol = CType(retId.GetObject(OpenMode.ForRead), Solid3d)

                ' The solid's surface is turned into a list of triangles, and each triangle
                ' becomes one face.
                Dim filLst = SupExtSolid3d.ToTriangles(dbSol)
                ' Solids that give fewer than three triangles are skipped. They add nothing and
                ' are not queued for erasure.
                If filLst.Count < 3 Then Continue For

                For Each face In filLst
                    ' The first corner is passed again as the fourth, which makes each face
                    ' triangular. Each face takes its layer and other properties from its source
                    ' solid.
                    SupExtBlockRec.AddFace(bltRec, face.PointA, face.PointB, face.PointC, face.PointA).SetPropertiesFrom(dbSol)
                Next

                ' The id is recorded only after the solid's faces have been added, so the erase
                ' step acts only on converted solids.
                newEnt.Add(retId)

            Next

            ' Only the solids turned into faces are erased, so solids skipped for having too few
            ' triangles stay. It runs only after every solid has been read.
            If delSou Then SupExtDatabase.ObjectErase(SupExtDatabase.ActDbs, newEnt)

            dbTrans.Commit()

        End Using

    End Sub

    <CommandMethod("SOLEXTDPTH")>
    Public Sub ExtrudePath()

        ' Set Context Help String
        SupExtEditor.SetCommandHelp(SupExtEditor.ActEdt, "")

        ' This name is the registry section under which every default for this command is read and
        ' stored.
        Dim pgpNam As String = "SolExtPth"

        ' Create a TypedValue Array for the Filter Criteria
        Dim filList As New List(Of TypedValue)()
        filList.Add(New TypedValue(DxfCode.Start, "POLYLINE,LWPOLYLINE"))
        Dim filter As New SelectionFilter(filList.ToArray)

        ' Request Selection
        Dim SelSet As Bricscad.EditorInput.PromptSelectionResult = SupExtEditor.ActEdt.GetSelection(filter)  ' Request for objects to be selected in the drawing area

        ' Exit if Nothing Selected
        If SelSet.Status <> PromptStatus.OK Then Exit Sub

        Dim regPrm As PromptKeywordOptions = New PromptKeywordOptions(vbCrLf & "DS> Extrude Shape:")
        regPrm.Keywords.Add("Circle")
        regPrm.Keywords.Add("Ellipse")
        regPrm.Keywords.Add("Polygon")
        regPrm.Keywords.Add("Rectangle")
        ' The keyword the user chose last time becomes the default, with Circle used when nothing
        ' has been stored.
        regPrm.Keywords.Default = CStr(GenRegistry.RegGetValue("ZalvaVio", pgpNam, "PriOpt", "Circle"))

        ' Request Option (Key Words)
        Dim priRes As PromptResult = SupExtEditor.ActEdt.GetKeywords(regPrm)

        ' Exit if Cancel Requested
        If priRes.Status <> PromptStatus.OK And priRes.Status <> PromptStatus.Keyword Then Exit Sub

        Dim dbsColl As New DBObjectCollection
        ' The shape is saved before any curve is processed, so it is kept even if the later
        ' prompts are cancelled.
        GenRegistry.RegPutValue("ZalvaVio", pgpNam, "PriOpt", priRes.StringResult)
        Using dbTrans As Teigha.DatabaseServices.Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
            For Each dbpId As ObjectId In SelSet.Value.GetObjectIds
                Dim dbCrv = CType(dbpId.GetObject(OpenMode.ForRead), Teigha.DatabaseServices.Curve)
                ' For a polyline, parameters 0 and 1 are its first two vertices. The profile is
                ' centred on the start point and faces along the first segment.
                Dim crvSpt As Point3d = dbCrv.GetPointAtParameter(0)
                Dim crvEpt As Point3d = dbCrv.GetPointAtParameter(1)
                ' The collection is reused for each curve, so it is emptied before the new profile
                ' is added.
                dbsColl.Clear()
                ' Create the Profile
                Select Case priRes.StringResult
                    Case "Circle"
                        ' The size prompts sit inside the curve loop, so each selected polyline
                        ' asks again, offering the previous answer as its default.
                        Dim prmDou As PromptDoubleOptions = New PromptDoubleOptions(vbCrLf & "DS> Circle Diameter:")
                        prmDou.DefaultValue = CDbl(GenRegistry.RegGetValue("ZalvaVio", pgpNam, "CirDia", 1.0))
                        Dim douRes As PromptDoubleResult = SupExtEditor.ActEdt.GetDouble(prmDou)
                        If douRes.Status <> PromptStatus.OK Then Exit Select
                        GenRegistry.RegPutValue("ZalvaVio", pgpNam, "CirDia", douRes.Value)
                        Dim dbCir As New Teigha.DatabaseServices.Circle
                        dbCir.SetPropertiesFrom(dbCrv)
                        dbCir.Center = crvSpt
                        ' The prompt asks for a diameter, so half of it is the radius.
                        dbCir.Radius = douRes.Value * 0.5
                        dbCir.Normal = crvSpt.GetVectorTo(crvEpt)
                        dbsColl.Add(dbCir)
                    Case "Ellipse"
                        Dim prmDou As PromptDoubleOptions = New PromptDoubleOptions(vbCrLf & "DS> Ellipse Width:")
                        prmDou.DefaultValue = CDbl(GenRegistry.RegGetValue("ZalvaVio", pgpNam, "EllWid", 1.0))
                        Dim douWid As PromptDoubleResult = SupExtEditor.ActEdt.GetDouble(prmDou)
                        If douWid.Status <> PromptStatus.OK Then Exit Select
                        prmDou = New PromptDoubleOptions(vbCrLf & "DS> Ellipse Height:")
                        prmDou.DefaultValue = CDbl(GenRegistry.RegGetValue("ZalvaVio", pgpNam, "EllHgt", 1.0))
                        Dim douHgt As PromptDoubleResult = SupExtEditor.ActEdt.GetDouble(prmDou)
                        If douHgt.Status <> PromptStatus.OK Then Exit Select
                        prmDou = New PromptDoubleOptions(vbCrLf & "DS> Rotation Angle:")
                        prmDou.DefaultValue = CDbl(GenRegistry.RegGetValue("ZalvaVio", pgpNam, "EllRot", 0.0))
                        Dim douRot As PromptDoubleResult = SupExtEditor.ActEdt.GetDouble(prmDou)
                        If douRot.Status <> PromptStatus.OK Then Exit Select
                        GenRegistry.RegPutValue("ZalvaVio", pgpNam, "EllWid", douWid.Value)
                        GenRegistry.RegPutValue("ZalvaVio", pgpNam, "EllHgt", douHgt.Value)
                        GenRegistry.RegPutValue("ZalvaVio", pgpNam, "EllRot", douRot.Value)
                        ' The width lies along the profile plane's own X axis (the arbitrary-axis
                        ' rule) and the height across it; the major axis is half the larger one.
                        Dim eldNrm As Vector3d = crvSpt.GetVectorTo(crvEpt).GetNormal
                        ' When the normal is nearly parallel to Z, Y cross N is used, otherwise Z
                        ' cross N. For a normal of (0,0,1), the Y axis crossed with the Z axis
                        ' gives the X axis as the width direction.
                        Dim eldWid As Vector3d = If(Math.Abs(eldNrm.X) < 1 / 64 And Math.Abs(eldNrm.Y) < 1 / 64, Vector3d.YAxis, Vector3d.ZAxis).CrossProduct(eldNrm).GetNormal
                        ' Width 4 and height 2 give a major axis of length 2 along the width
                        ' direction. Width 2 and height 4 instead put a major axis of length 2
                        ' along normal cross width.
                        Dim eldMjr As Vector3d = If(douWid.Value >= douHgt.Value, eldWid * (douWid.Value * 0.5), eldNrm.CrossProduct(eldWid) * (douHgt.Value * 0.5))
                        ' The ratio is always the smaller size over the larger, so it stays within
                        ' 0 to 1 as an ellipse requires. Sizes of 4 and 2 give 0.5.
                        Dim eldRat As Double = Math.Min(douWid.Value, douHgt.Value) / Math.Max(douWid.Value, douHgt.Value)
                        Dim dbEll As Teigha.DatabaseServices.Ellipse = New Teigha.DatabaseServices.Ellipse(crvSpt, eldNrm, eldMjr, eldRat, 0, 2 * Math.PI)
                        ' The angle is entered in degrees and turns the profile about its own
                        ' normal through its centre. It is skipped when zero.
                        If Not douRot.Value.Equals(0) Then dbEll.TransformBy(Matrix3d.Rotation(GenDouble.ToRadians(douRot.Value), dbEll.Normal, dbEll.Center))
                        dbsColl.Add(dbEll)
                    Case "Polygon"
                        Dim prmInt As PromptIntegerOptions = New PromptIntegerOptions(vbCrLf & "DS> Number of Sides:")
                        ' Values below three are refused by the prompt, since a closed outline
                        ' needs at least three sides.
                        prmInt.LowerLimit = 3
                        prmInt.DefaultValue = CInt(GenRegistry.RegGetValue("ZalvaVio", pgpNam, "PolSid", 3))
                        Dim intSid As PromptIntegerResult = SupExtEditor.ActEdt.GetInteger(prmInt)
                        If intSid.Status <> PromptStatus.OK Then Exit Select
                        Dim prmDou As PromptDoubleOptions = New PromptDoubleOptions(vbCrLf & "DS> Inscribed Diameter:")
                        prmDou.DefaultValue = CDbl(GenRegistry.RegGetValue("ZalvaVio", pgpNam, "PolDia", 1.0))
                        Dim douDia As PromptDoubleResult = SupExtEditor.ActEdt.GetDouble(prmDou)
                        If douDia.Status <> PromptStatus.OK Then Exit Select
                        prmDou = New PromptDoubleOptions(vbCrLf & "DS> Rotation Angle:")
                        prmDou.DefaultValue = CDbl(GenRegistry.RegGetValue("ZalvaVio", pgpNam, "PolRot", 0.0))
                        Dim douRot As PromptDoubleResult = SupExtEditor.ActEdt.GetDouble(prmDou)
                        If douRot.Status <> PromptStatus.OK Then Exit Select
                        GenRegistry.RegPutValue("ZalvaVio", pgpNam, "PolSid", intSid.Value)
                        GenRegistry.RegPutValue("ZalvaVio", pgpNam, "PolDia", douDia.Value)
                        GenRegistry.RegPutValue("ZalvaVio", pgpNam, "PolRot", douRot.Value)
                        Dim jigSid As Integer
                        ' The step is the angle between vertices. Five sides give 72, so the loop
                        ' visits 0, 72, 144, 216 and 288 and stops before the limit of 324.
                        Dim jigAng As Double = 360 / intSid.Value
                        Dim dbPly As New Teigha.DatabaseServices.Polyline(intSid.Value)
                        ' The loop stops half a step short of 360, so no last vertex repeats the first.
                        For jigAng = 0 To 360 - jigAng * 0.5 Step jigAng
                            ' Every vertex lies at half the entered diameter from the origin, at
                            ' the current angle.
                            Dim sclPnt As Point3d = SupExtPoint3d.PointPolar(Point3d.Origin, jigAng, douDia.Value * 0.5)
                            ' jigSid counts the vertices added so far, so each vertex is appended
                            ' at the end of the polyline.
                            dbPly.AddVertexAt(jigSid, SupExtPoint3d.To2D(sclPnt), 0, 0, 0)
                            jigSid += 1
                        Next
                        ' The polyline is closed, so the segment from the last vertex back to the
                        ' first is drawn without a repeated point.
                        dbPly.Closed = True
                        dbPly.Normal = crvSpt.GetVectorTo(crvEpt)
                        ' The rotation is entered in degrees, and a zero angle skips the
                        ' transform.
                        If Not douRot.Value.Equals(0) Then dbPly.TransformBy(Matrix3d.Rotation(GenDouble.ToRadians(douRot.Value), dbPly.Normal, Point3d.Origin))
                        dbsColl.Add(dbPly)
                    Case "Rectangle"
                        Dim prmDou As PromptDoubleOptions = New PromptDoubleOptions(vbCrLf & "DS> Rectangle Width:")
                        prmDou.DefaultValue = CDbl(GenRegistry.RegGetValue("ZalvaVio", pgpNam, "RecWid", 1.0))
                        Dim douWid As PromptDoubleResult = SupExtEditor.ActEdt.GetDouble(prmDou)
                        If douWid.Status <> PromptStatus.OK Then Exit Select
                        prmDou = New PromptDoubleOptions(vbCrLf & "DS> Rectangle Height:")
                        prmDou.DefaultValue = CDbl(GenRegistry.RegGetValue("ZalvaVio", pgpNam, "RecHgt", 1.0))
                        Dim douHgt As PromptDoubleResult = SupExtEditor.ActEdt.GetDouble(prmDou)
                        If douHgt.Status <> PromptStatus.OK Then Exit Select
                        prmDou = New PromptDoubleOptions(vbCrLf & "DS> Rotation Angle:")
                        prmDou.DefaultValue = CDbl(GenRegistry.RegGetValue("ZalvaVio", pgpNam, "RecRot", 0.0))
                        Dim douRot As PromptDoubleResult = SupExtEditor.ActEdt.GetDouble(prmDou)
                        If douRot.Status <> PromptStatus.OK Then Exit Select
                        GenRegistry.RegPutValue("ZalvaVio", pgpNam, "RecWid", douWid.Value)
                        GenRegistry.RegPutValue("ZalvaVio", pgpNam, "RecHgt", douHgt.Value)
                        GenRegistry.RegPutValue("ZalvaVio", pgpNam, "RecRot", douRot.Value)
                        Dim dbPly As New Teigha.DatabaseServices.Polyline(4)
                        ' Corners lie at plus and minus half the width and height about the
                        ' origin, so width 1 and height 1 give a 1 by 1 outline.
                        dbPly.AddVertexAt(0, New Point2d(-douWid.Value * 0.5, -douHgt.Value * 0.5), 0, 0, 0)
                        dbPly.AddVertexAt(1, New Point2d(-douWid.Value * 0.5, +douHgt.Value * 0.5), 0, 0, 0)
                        dbPly.AddVertexAt(2, New Point2d(+douWid.Value * 0.5, +douHgt.Value * 0.5), 0, 0, 0)
                        dbPly.AddVertexAt(3, New Point2d(+douWid.Value * 0.5, -douHgt.Value * 0.5), 0, 0, 0)
                        dbPly.Closed = True
                        ' The normal is set after the vertices, so the outline lies in the plane
                        ' that faces along the path's first segment.
                        dbPly.Normal = crvSpt.GetVectorTo(crvEpt)
                        ' As with the polygon, the turn is about the profile normal through the
                        ' origin.
                        If Not douRot.Value.Equals(0) Then dbPly.TransformBy(Matrix3d.Rotation(GenDouble.ToRadians(douRot.Value), dbPly.Normal, Point3d.Origin))
                        dbsColl.Add(dbPly)
                End Select

                ' The profile curve is made into a region, and only the first region becomes the
                ' swept section. The Using block releases the regions afterwards.
                Using dbsRgn As DBObjectCollection = Region.CreateFromCurves(dbsColl)
                    Dim dbSol = New Teigha.DatabaseServices.Solid3d
                    Try
                        ' The region is swept along the selected polyline with a taper angle of
                        ' zero.
                        dbSol.ExtrudeAlongPath(dbsRgn.Item(0), dbCrv, 0)
                        SupExtEditor.ActSpc.AppendEntity(dbSol)
                        ' The new solid is added to the drawing through the editor's active space
                        ' and transaction rather than through dbTrans.
                        SupExtEditor.ActTrn.AddNewlyCreatedDBObject(dbSol, True)
                    Catch ex As System.Exception
                        ' The solid is disposed only when it never got an ObjectId. Once appended
                        ' to the database, it belongs to the database.
                        If dbSol.ObjectId.IsNull Then dbSol.Dispose()
                        ' The failing polyline's id is reported and the loop goes on to the next
                        ' curve.
                        SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Error Processing " & "[" & SupExtObjectId.AsString(dbpId) & "]", True)
                    End Try
                End Using
                ' The profile curves never join the drawing, so they are released here.
                For Each dbObj As DBObject In dbsColl
                    dbObj.Dispose()
                Next
            Next
            ' A single commit at the end keeps every solid that was made successfully.
            dbTrans.Commit()
        End Using

    End Sub

    ''' <summary>
    ''' Takes a list of triangles and returns the ObjectId of whatever it added to model space: a
    ''' solid when the mesh converts, otherwise the mesh itself.
    ''' </summary>
    Private Function FormBestCase(TriLst As List(Of Triangle)) As ObjectId

        Dim retId As ObjectId = ObjectId.Null

        Dim bltRec As BlockTableRecord = SupExtDatabase.ModelSpace(SupExtDatabase.ActDbs, OpenMode.ForWrite)

        ' Every triangle adds its three corners, so shared corners appear several times until they
        ' are purged.
        Dim v_lst As List(Of Point3d) = New List(Of Point3d)
        For Each vTri In TriLst
            v_lst.Add(vTri.PointA)
            v_lst.Add(vTri.PointB)
            v_lst.Add(vTri.PointC)
        Next
        ' Removing duplicates leaves one entry per distinct corner, and the face list below refers
        ' to these entries by position.
        SupExtPoint3d.PurgeDups(v_lst, False)

        Dim faceArr As New Int32Collection
        For Each vTri In TriLst
            ' The face list holds a vertex count followed by that many indices. Two triangles
            ' sharing an edge over four distinct points could read 3,0,1,2,3,0,2,3.
            faceArr.Add(3)
            ' IndexOf returns the first entry equal to the corner, which is its position in the
            ' purged list.
            faceArr.Add(v_lst.IndexOf(vTri.PointA))
            faceArr.Add(v_lst.IndexOf(vTri.PointB))
            faceArr.Add(v_lst.IndexOf(vTri.PointC))
        Next

        Dim subd As SubDMesh = New SubDMesh()
        subd.SetDatabaseDefaults()
        ' The mesh is set with subdivision level 0, so it keeps the triangles exactly as given.
        subd.SetSubDMesh(SupExtPntCollection.ToCollection(v_lst), faceArr, 0)
        Try
            ' The arguments False and True are passed to the conversion. If it throws, the Catch
            ' keeps the mesh instead.
            Dim tstSld As Teigha.DatabaseServices.Solid3d = subd.ConvertToSolid(False, True)
            bltRec.AppendEntity(tstSld)
            SupExtEditor.ActTrn.AddNewlyCreatedDBObject(tstSld, True)
            retId = tstSld.ObjectId
            ' The mesh is disposed only after the solid has been added, since the mesh never
            ' joined the database.
            subd.Dispose()
        Catch ex As System.Exception
            ' When conversion fails, the mesh itself is stored, so the hull is not lost.
            bltRec.AppendEntity(subd)
            SupExtEditor.ActTrn.AddNewlyCreatedDBObject(subd, True)
            retId = subd.ObjectId
        End Try

        Return retId

    End Function

End Module
