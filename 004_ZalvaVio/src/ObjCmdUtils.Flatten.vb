' Moves a user-selected set of drawing entities so they sit at one Z elevation that the user
' chooses. Flatten restricts the selection by entity type, can drop objects whose Normal vector
' fails SupExtVector3d.IsNormal, and then asks for the target elevation. A single write
' transaction then branches on each entity's runtime class name. Each branch does one of three
' things: it rewrites every defining point with the same X and Y and the new Z, it sets an
' Elevation property, or it shifts the whole entity along Z so the center of its extents lands on
' the elevation. Every prompt comes before any object is opened for write, so an Exit Sub at any
' prompt leaves the drawing unchanged.
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports System.Reflection
Imports Autodesk.AutoCAD.Runtime

Partial Public Module ObjCmdUtils


    ''' <summary>
    ''' The editor and database come from the shared ActEdt and ActDbs. Cancelling at the selection,
    ''' keyword or elevation prompt returns before the write transaction starts, so nothing is
    ''' modified.
    ''' </summary>
    Public Sub Flatten()
        '-------------------------------------------------------------=
        SetCommandHelp(ActEdt, "")
        '-------------------------------------------------------------=
        Dim selTV As New List(Of TypedValue)
        ' Group code 0 filters on DXF entity type names, so the picker accepts only these kinds.
        ' The dispatch below uses .NET class names instead, for example 3DFACE arrives as Face and
        ' INSERT as BlockReference or MInsertBlock.
        selTV.Add(New TypedValue(0, "3DFACE,ARC,CIRCLE,DIMENSION,ELLIPSE,HATCH,IMAGE,INSERT,LEADER," & _
                          "LINE,LWPOLYLINE,MESH,MULTILEADER,MLINE,MTEXT,POINT,POLYLINE,REGION,SOLID,SPLINE,ACAD_TABLE,TEXT,TOLERANCE,TRACE"))
        Dim selFil As New SelectionFilter(selTV.ToArray)
        '-----------------------
        Dim selRes As PromptSelectionResult
        ' Any status other than OK, such as a cancelled pick, ends the command before the later
        ' prompts run.
        selRes = ActEdt.GetSelection(selFil)
        '-------------------------------------------------------------=
        If selRes.Status <> PromptStatus.OK Then
            Exit Sub
        End If
        '-------------------------------------------------------------=
        Dim dSet As SelectionSet = selRes.Value
        ' The ids are copied into a List so that rejected objects can be taken out with Remove
        ' after the optional check.
        Dim objIds As New List(Of ObjectId)(dSet.GetObjectIds)
        '-------------------------------------------------------------=
        Dim pKeyOpt As New PromptKeywordOptions(vbLf & "DS> Evaluate for UCS Problems:")
        pKeyOpt.Keywords.Add("Yes")
        pKeyOpt.Keywords.Add("No")
        ' With "No" as the default, pressing Enter skips the check.
        pKeyOpt.Keywords.Default = "No"
        Dim pKeyRes As PromptResult = ActEdt.GetKeywords(pKeyOpt)
        '---------------------------------------------------------------=
        If pKeyRes.Status <> PromptStatus.OK And pKeyRes.Status <> PromptStatus.Keyword Then
            Exit Sub
        End If
        '-------------------------------------------------------------=
        If pKeyRes.StringResult = "Yes" Then
            Dim rObjIds As New List(Of ObjectId)
            ' This pass only reads. objId.GetObject opens each entity through this top
            ' transaction, and nothing is written here.
            Using acTrans As Transaction = ActDbs.TransactionManager.StartTransaction
                For Each objId As ObjectId In objIds
                    Dim ent As Entity = objId.GetObject(OpenMode.ForRead)
                    Dim tent As Type = ent.GetType
                    ' Reflection searches the public properties of the runtime type for one named
                    ' Normal. An entity whose type has no such property is never rejected.
                    Dim props() As PropertyInfo = tent.GetProperties
                    For Each prop As PropertyInfo In props
                        If prop.Name = "Normal" Then
                            ' The boxed value is unboxed to Vector3d. The object is marked for
                            ' removal when SupExtVector3d.IsNormal returns False for it.
                            Dim oVec As Vector3d = CType(prop.GetValue(ent, Nothing), Vector3d)
                            If Not SupExtVector3d.IsNormal(oVec) Then
                                rObjIds.Add(objId)
                            End If
                            ' Scanning stops at the first property named Normal, so each object is
                            ' added to rObjIds at most once.
                            Exit For
                        End If
                    Next
                Next
                ' Nothing was modified, so this commit only ends the read transaction.
                acTrans.Commit()
            End Using
            '--------------------------
            If rObjIds.Count > 0 Then
                For Each objId As ObjectId In rObjIds
                    ' Selection ids are unique, so each Remove call takes out exactly one entry.
                    ' The count echoed below therefore equals how many objects are left out of the
                    ' flatten.
                    objIds.Remove(objId)
                Next
                EchoString(ActEdt, "DS> Total of (" & rObjIds.Count & ") Objects Removed from SelectionSet !!!", True)
            Else
                EchoString(ActEdt, "DS> All objects appear parallel to WCS", True)
            End If
        End If
        '-------------------------------------------------------------=
        If objIds.Count < 1 Then
            EchoString(ActEdt, "DS> No Objects Selected to Process !!!", True)
            Exit Sub
        End If
        '-------------------------------------------------------------=
        Dim pDblOpt As New PromptDoubleOptions(vbLf & "DS> Flatten to Elevation:")
        ' A default of 0.0 means pressing Enter flattens to Z = 0. Darg.Value is the single target
        ' Z that every branch below uses.
        pDblOpt.DefaultValue = 0.0
        Dim Darg As PromptDoubleResult = ActEdt.GetDouble(pDblOpt)
        If Darg.Status <> PromptStatus.OK Then
            Exit Sub
        End If
        '---------------------------------------------------------------=
        Using acTrans As Transaction = ActDbs.TransactionManager.StartTransaction
            '-------------------------------------
            For Each objId As ObjectId In objIds
                ' The overload's last two arguments are openErased False and
                ' forceOpenOnLockedLayer True. Entities on locked layers are therefore still
                ' opened for write and flattened.
                Dim acEnt As Entity = acTrans.GetObject(objId, OpenMode.ForWrite, False, True)
                '--------------------------------------
                Select Case acEnt.GetType.Name
                    Case "Arc"
                        Dim arc As Arc = CType(acEnt, Arc)
                        ' A center at (10, 5, 3.2) with elevation 0 becomes (10, 5, 0). X and Y
                        ' stay as they were and only Z is replaced.
                        arc.Center = New Point3d(arc.Center.X, arc.Center.Y, Darg.Value)
                    Case "Circle"
                        Dim cir As Circle = CType(acEnt, Circle)
                        cir.Center = New Point3d(cir.Center.X, cir.Center.Y, Darg.Value)
                    '----------Dimensions
                    Case "Dimension", "RotatedDimension", "AlignedDimension", "ArcDimension", "DiametricDimension", _
                         "LineAngularDimension2", "OrdinateDimension", "Point3AngularDimension", "RadialDimension", "RadialDimensionLarge"
                        ' The TypeOf chain picks the concrete dimension class and rewrites the
                        ' defining points of that class only.
                        Dim dim1 As Dimension = CType(acEnt, Dimension)
                        If TypeOf dim1 Is AlignedDimension Then
                            Dim aliDim As AlignedDimension = CType(dim1, AlignedDimension)
                            aliDim.DimLinePoint = New Point3d(aliDim.DimLinePoint.X, aliDim.DimLinePoint.Y, Darg.Value)
                            aliDim.XLine1Point = New Point3d(aliDim.XLine1Point.X, aliDim.XLine1Point.Y, Darg.Value)
                            aliDim.XLine2Point = New Point3d(aliDim.XLine2Point.X, aliDim.XLine2Point.Y, Darg.Value)
                        ElseIf TypeOf dim1 Is ArcDimension Then
                            Dim ardim As ArcDimension = CType(dim1, ArcDimension)
                            ardim.ArcPoint = New Point3d(ardim.ArcPoint.X, ardim.ArcPoint.Y, Darg.Value)
                            ardim.CenterPoint = New Point3d(ardim.CenterPoint.X, ardim.CenterPoint.Y, Darg.Value)
                            ardim.Leader1Point = New Point3d(ardim.Leader1Point.X, ardim.Leader1Point.Y, Darg.Value)
                            ardim.Leader2Point = New Point3d(ardim.Leader2Point.X, ardim.Leader2Point.Y, Darg.Value)
                            ardim.XLine1Point = New Point3d(ardim.XLine1Point.X, ardim.XLine1Point.Y, Darg.Value)
                            ardim.XLine2Point = New Point3d(ardim.XLine2Point.X, ardim.XLine2Point.Y, Darg.Value)
                        ElseIf TypeOf dim1 Is DiametricDimension Then
                            Dim diadim As DiametricDimension = CType(dim1, DiametricDimension)
                            '----------------------------------
                            diadim.ChordPoint = New Point3d(diadim.ChordPoint.X, diadim.ChordPoint.Y, Darg.Value)
                            diadim.FarChordPoint = New Point3d(diadim.FarChordPoint.X, diadim.FarChordPoint.Y, Darg.Value)
                        ElseIf TypeOf dim1 Is LineAngularDimension2 Then
                            Dim a2ldim As LineAngularDimension2 = CType(dim1, LineAngularDimension2)
                            a2ldim.ArcPoint = New Point3d(a2ldim.ArcPoint.X, a2ldim.ArcPoint.Y, Darg.Value)
                            a2ldim.XLine1Start = New Point3d(a2ldim.XLine1Start.X, a2ldim.XLine1Start.Y, Darg.Value)
                            a2ldim.XLine1End = New Point3d(a2ldim.XLine1End.X, a2ldim.XLine1End.Y, Darg.Value)
                            a2ldim.XLine2Start = New Point3d(a2ldim.XLine2Start.X, a2ldim.XLine2Start.Y, Darg.Value)
                            a2ldim.XLine2End = New Point3d(a2ldim.XLine2End.X, a2ldim.XLine2End.Y, Darg.Value)
                        ElseIf TypeOf dim1 Is OrdinateDimension Then
                            Dim ddim As OrdinateDimension = CType(dim1, OrdinateDimension)
                            ddim.DefiningPoint = New Point3d(ddim.DefiningPoint.X, ddim.DefiningPoint.Y, Darg.Value)
                            ddim.LeaderEndPoint = New Point3d(ddim.LeaderEndPoint.X, ddim.LeaderEndPoint.Y, Darg.Value)
                            ddim.TextPosition = New Point3d(ddim.TextPosition.X, ddim.TextPosition.Y, Darg.Value)
                        ElseIf TypeOf dim1 Is Point3AngularDimension Then
                            Dim pa3Ddim As Point3AngularDimension = CType(dim1, Point3AngularDimension)
                            pa3Ddim.ArcPoint = New Point3d(pa3Ddim.ArcPoint.X, pa3Ddim.ArcPoint.Y, Darg.Value)
                            pa3Ddim.CenterPoint = New Point3d(pa3Ddim.CenterPoint.X, pa3Ddim.CenterPoint.Y, Darg.Value)
                            pa3Ddim.XLine1Point = New Point3d(pa3Ddim.XLine1Point.X, pa3Ddim.XLine1Point.Y, Darg.Value)
                            pa3Ddim.XLine2Point = New Point3d(pa3Ddim.XLine2Point.X, pa3Ddim.XLine2Point.Y, Darg.Value)
                        ElseIf TypeOf dim1 Is RadialDimension Then
                            Dim radDim As RadialDimension = CType(dim1, RadialDimension)
                            radDim.Center = New Point3d(radDim.Center.X, radDim.Center.Y, Darg.Value)
                            radDim.ChordPoint = New Point3d(radDim.ChordPoint.X, radDim.ChordPoint.Y, Darg.Value)
                        ElseIf TypeOf dim1 Is RadialDimensionLarge Then
                            Dim radDim As RadialDimensionLarge = CType(dim1, RadialDimensionLarge)
                            radDim.Center = New Point3d(radDim.Center.X, radDim.Center.Y, Darg.Value)
                            radDim.ChordPoint = New Point3d(radDim.ChordPoint.X, radDim.ChordPoint.Y, Darg.Value)
                            radDim.JogPoint = New Point3d(radDim.JogPoint.X, radDim.JogPoint.Y, Darg.Value)
                        ElseIf TypeOf dim1 Is RotatedDimension Then
                            Dim radDim As RotatedDimension = CType(dim1, RotatedDimension)
                            radDim.DimLinePoint = New Point3d(radDim.DimLinePoint.X, radDim.DimLinePoint.Y, Darg.Value)
                            radDim.XLine1Point = New Point3d(radDim.XLine1Point.X, radDim.XLine1Point.Y, Darg.Value)
                            radDim.XLine2Point = New Point3d(radDim.XLine2Point.X, radDim.XLine2Point.Y, Darg.Value)
                            ' Only the RotatedDimension branch also sets the dimension's
                            ' Elevation, after its three points are moved.
                            dim1.Elevation = Darg.Value
                        End If
                    Case "Ellipse"
                        Dim eli As Ellipse = CType(acEnt, Ellipse)
                        eli.Center = New Point3d(eli.Center.X, eli.Center.Y, Darg.Value)
                    Case "Face"
                        Dim fac As Face = CType(acEnt, Face)
                        '-----
                        For i As Integer = 0 To 3
                            ' The four corners, indices 0 to 3, are read, given the new Z and
                            ' written back one at a time.
                            Dim pt As Point3d = fac.GetVertexAt(i)
                            Dim wp As New Point3d(pt.X, pt.Y, Darg.Value)
                            fac.SetVertexAt(i, wp)
                        Next
                    Case "Hatch"
                        Dim hat As Hatch = CType(acEnt, Hatch)
                        ' Only the hatch's Elevation property is set. Its boundary loops are not
                        ' rewritten point by point.
                        hat.Elevation = Darg.Value
                        '-------
                    Case "RasterImage"
                        Dim img As RasterImage = CType(acEnt, RasterImage)
                        ' The entity is translated rather than edited point by point. With an
                        ' extents center of (20, 10, 7.5) and elevation 2, the target is (20, 10,
                        ' 2) and the vector is (0, 0, -5.5). Parts above or below the center keep
                        ' their Z offset from it. The same pattern is used for BlockReference,
                        ' Leader, MLeader, Mline and Region.
                        Dim cPt As Point3d = SupExtExtents3d.Center(img.GeometricExtents)
                        Dim objPt As New Point3d(cPt.X, cPt.Y, Darg.Value)
                        img.TransformBy(Matrix3d.Displacement(cPt.GetVectorTo(objPt)))
                    Case "BlockReference"
                        Dim ilk As BlockReference = CType(acEnt, BlockReference)
                        Dim cPt As Point3d = SupExtExtents3d.Center(ilk.GeometricExtents)
                        Dim objPt As New Point3d(cPt.X, cPt.Y, Darg.Value)
                        ' Only the reference is transformed; the block definition it points to is
                        ' not opened. Nested geometry keeps its Z relative to the insert.
                        ilk.TransformBy(Matrix3d.Displacement(cPt.GetVectorTo(objPt)))
                    Case "Leader"
                        Dim lea As Leader = CType(acEnt, Leader)
                        Dim cPt As Point3d = SupExtExtents3d.Center(lea.GeometricExtents)
                        Dim objPt As New Point3d(cPt.X, cPt.Y, Darg.Value)
                        lea.TransformBy(Matrix3d.Displacement(cPt.GetVectorTo(objPt)))
                    Case "Line"
                        Dim lin As Line = CType(acEnt, Line)
                        lin.StartPoint = New Point3d(lin.StartPoint.X, lin.StartPoint.Y, Darg.Value)
                        lin.EndPoint = New Point3d(lin.EndPoint.X, lin.EndPoint.Y, Darg.Value)
                    Case "MInsertBlock"
                        Dim mib As MInsertBlock = CType(acEnt, MInsertBlock)
                        ' MInsertBlock has its own class name, so it reaches this case rather than
                        ' the BlockReference one, and only the Z of its Position changes.
                        mib.Position = New Point3d(mib.Position.X, mib.Position.Y, Darg.Value)
                    Case "MLeader"
                        Dim mlea As MLeader = CType(acEnt, MLeader)
                        Dim cPt As Point3d = SupExtExtents3d.Center(mlea.GeometricExtents)
                        Dim objPt As New Point3d(cPt.X, cPt.Y, Darg.Value)
                        mlea.TransformBy(Matrix3d.Displacement(cPt.GetVectorTo(objPt)))
                    Case "Mline"
                        Dim mli As Mline = CType(acEnt, Mline)
                        Dim cPt As Point3d = SupExtExtents3d.Center(mli.GeometricExtents)
                        Dim objPt As New Point3d(cPt.X, cPt.Y, Darg.Value)
                        mli.TransformBy(Matrix3d.Displacement(cPt.GetVectorTo(objPt)))
                    Case "MText"
                        Dim mtxt As MText = CType(acEnt, MText)
                        mtxt.Location = New Point3d(mtxt.Location.X, mtxt.Location.Y, Darg.Value)
                    Case "DBPoint"
                        Dim dbpt As DBPoint = CType(acEnt, DBPoint)
                        dbpt.Position = New Point3d(dbpt.Position.X, dbpt.Position.Y, Darg.Value)
                    Case "PolyFaceMesh"
                        Dim pfm As PolyFaceMesh = CType(acEnt, PolyFaceMesh)
                        ' Enumerating the mesh yields the ObjectIds of its sub-objects.
                        For Each itm As Object In pfm
                            Dim vId As ObjectId = itm
                            Dim acVertex As DBObject = acTrans.GetObject(vId, OpenMode.ForRead)
                            ' Each sub-object is opened ForRead, and only PolyFaceMeshVertex
                            ' objects are upgraded for write and moved. Other sub-objects are left
                            ' as read.
                            If TypeOf (acVertex) Is PolyFaceMeshVertex Then
                                Dim pfmv As PolyFaceMeshVertex = acVertex
                                pfmv.UpgradeOpen()
                                pfmv.Position = New Point3d(pfmv.Position.X, pfmv.Position.Y, Darg.Value)
                            End If
                        Next
                    Case "Polyline"
                        Dim plin As Polyline = CType(acEnt, Polyline)
                        ' A Polyline stores 2D vertices plus one Elevation, so setting that single
                        ' value flattens every vertex.
                        plin.Elevation = Darg.Value
                    Case "Polyline2d"
                        Dim plin2d As Polyline2d = CType(acEnt, Polyline2d)
                        ' As with Polyline, the one Elevation value places the whole 2D polyline
                        ' at the target Z.
                        plin2d.Elevation = Darg.Value
                    Case "Polyline3d"
                        Dim plin3d As Polyline3d = CType(acEnt, Polyline3d)
                        For Each itm As Object In plin3d
                            Dim vId As ObjectId = itm
                            ' Each 3D vertex is opened ForWrite through the same transaction, so
                            ' its new Z commits together with the parent.
                            Dim acVertex As PolylineVertex3d = acTrans.GetObject(vId, OpenMode.ForWrite)
                            acVertex.Position = New Point3d(acVertex.Position.X, acVertex.Position.Y, Darg.Value)
                        Next
                    Case "PolygonMesh"
                        Dim pgm As PolygonMesh = CType(acEnt, PolygonMesh)
                        For Each itm As Object In pgm
                            Dim vId As ObjectId = itm
                            Dim tEnt As Entity = acTrans.GetObject(vId, OpenMode.ForWrite)
                            ' Only sub-objects that are PolygonMeshVertex get a new position.
                            If TypeOf (tEnt) Is PolygonMeshVertex Then
                                Dim pgmv As PolygonMeshVertex = tEnt
                                pgmv.Position = New Point3d(pgmv.Position.X, pgmv.Position.Y, Darg.Value)
                            End If
                        Next
                    Case "Region"
                        Dim reg As Region = CType(acEnt, Region)
                        Dim cPt As Point3d = SupExtExtents3d.Center(reg.GeometricExtents)
                        Dim objPt As New Point3d(cPt.X, cPt.Y, Darg.Value)
                        reg.TransformBy(Matrix3d.Displacement(cPt.GetVectorTo(objPt)))
                    Case "Solid"
                        Dim sld As Solid = CType(acEnt, Solid)
                        '-----
                        For i As Integer = 0 To 3
                            ' Solid has four corner points, indices 0 to 3, and each gets the
                            ' target Z in turn.
                            Dim pt As Point3d = sld.GetPointAt(i)
                            Dim ept As New Point3d(pt.X, pt.Y, Darg.Value)
                            sld.SetPointAt(i, ept)
                        Next
                    Case "Spline"
                        Dim seg As Spline = CType(acEnt, Spline)
                        '-----
                        For i As Integer = 0 To seg.NumFitPoints - 1
                            Dim pt As Point3d = seg.GetFitPointAt(i)
                            Dim ept As New Point3d(pt.X, pt.Y, Darg.Value)
                            seg.SetFitPointAt(i, ept)
                        Next
                        For i As Integer = 0 To seg.NumControlPoints - 1
                            Dim pt As Point3d = seg.GetControlPointAt(i)
                            Dim ept As New Point3d(pt.X, pt.Y, Darg.Value)
                            seg.SetControlPointAt(i, ept)
                        Next
                        '----
                    Case "SubDMesh"
                        Dim subMsh As SubDMesh = CType(acEnt, SubDMesh)
                        ' The vertex handling for SubDMesh is left to SupExtMesh.Flatten, which
                        ' receives the same target elevation.
                        SupExtMesh.Flatten(subMsh, Darg.Value)
                    Case "Table"
                        Dim tab As Table = CType(acEnt, Table)
                        ' A table is moved by its single Position point.
                        tab.Position = New Point3d(tab.Position.X, tab.Position.Y, Darg.Value)
                    Case "FeatureControlFrame"
                        Dim fcf As FeatureControlFrame = CType(acEnt, FeatureControlFrame)
                        ' A feature control frame is moved by its single Location point.
                        fcf.Location = New Point3d(fcf.Location.X, fcf.Location.Y, Darg.Value)
                    Case "Trace"
                        Dim trc As Trace = CType(acEnt, Trace)
                        '-----
                        For i As Integer = 0 To 3
                            Dim pt As Point3d = trc.GetPointAt(i)
                            Dim ept As New Point3d(pt.X, pt.Y, Darg.Value)
                            trc.SetPointAt(i, ept)
                        Next
                    Case "DBText"
                        Dim dbt As DBText = CType(acEnt, DBText)
                        ' Single-line text is moved by its Position point.
                        dbt.Position = New Point3d(dbt.Position.X, dbt.Position.Y, Darg.Value)
                End Select
            Next
            '--------------------------
            acTrans.Commit()
        End Using
    End Sub

End Module
