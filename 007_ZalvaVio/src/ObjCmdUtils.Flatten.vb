' Moves the selected drawing objects to one Z elevation in a single command. The user picks
' objects through a selection filter of DXF type names, can optionally drop objects whose Normal
' vector fails IsNormal, and then enters a target elevation. One write transaction then dispatches
' on each object's runtime class name and rewrites the Z of that type's defining points, elevation
' or extents centre. The steps run in a fixed order (selection, optional check, elevation prompt,
' edit), and any cancelled prompt ends the command with nothing changed. The editor and database
' come from the shared ActEdt and ActDbs.
Imports Bricscad.EditorInput
Imports Teigha.Colors
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports Teigha.GraphicsInterface
Imports Teigha.GraphicsSystem
Imports Teigha.Runtime
Partial Public Module ObjCmdUtils

    ''' <summary>
    ''' Entry point for the flatten command. Every object it edits is changed inside one
    ''' transaction, so the drawing is only altered once all prompts have succeeded.
    ''' </summary>
    Public Sub Flatten()

        SetCommandHelp(ActEdt, "")
        Dim selTV As New List(Of TypedValue)
        ' The filter uses DXF names, while the Select Case below uses .NET class names. For
        ' example, 3DFACE reaches the code as Face, INSERT as BlockReference, LWPOLYLINE as
        ' Polyline, TOLERANCE as FeatureControlFrame and MESH as SubDMesh. POLYLINE can arrive as
        ' Polyline2d, Polyline3d, PolyFaceMesh or PolygonMesh.
        selTV.Add(New TypedValue(DxfCode.Start, "3DFACE,ARC,CIRCLE,DIMENSION,ELLIPSE,HATCH,IMAGE,INSERT,LEADER,LINE,LWPOLYLINE,MESH,MULTILEADER,MLINE,MTEXT,POINT,POLYLINE,REGION,SOLID,SPLINE,ACAD_TABLE,TEXT,TOLERANCE,TRACE"))
        Dim selFilter As New SelectionFilter(selTV.ToArray)
        Dim selRes As PromptSelectionResult = ActEdt.GetSelection(selFilter)
        ' A cancelled or failed selection leaves before any prompt or transaction.
        If selRes.Status <> Bricscad.EditorInput.PromptStatus.OK Then Exit Sub
        ' The ids are copied into a List so the optional check below can remove entries from it.
        Dim entIDs As New List(Of ObjectId)(selRes.Value.GetObjectIds)

        Dim posUCS As PromptKeywordOptions = New PromptKeywordOptions(vbCrLf & "DS> Evaluate for UCS Problems:")
        posUCS.Keywords.Add("Yes")
        posUCS.Keywords.Add("No")
        posUCS.Keywords.Default = "No"
        Dim resUCS As PromptResult = ActEdt.GetKeywords(posUCS)
        ' Either OK or Keyword status is accepted. Any other status, such as a cancel, ends the
        ' command.
        If Not (resUCS.Status = Bricscad.EditorInput.PromptStatus.OK Or resUCS.Status = Bricscad.EditorInput.PromptStatus.Keyword) Then Exit Sub
        ' Only the literal keyword "Yes" runs the check; "No" or the default skips it and keeps
        ' the whole selection.
        If resUCS.StringResult = "Yes" Then        ''CHECK FOR UCS ISSUES
            Dim ucsRemoveList As New List(Of ObjectId)
            Using tr As Transaction = ActDbs.TransactionManager.StartTransaction
                For Each objId As ObjectId In entIDs
                    ' GetObject on the ObjectId opens the entity through the transaction started
                    ' above, read-only because nothing is changed here.
                    Dim ent As Entity = objId.GetObject(OpenMode.ForRead)
                    ' Reflection finds a property named "Normal" on any entity class without a
                    ' type-specific cast. Entities that have no such property are never added to
                    ' the removal list and stay selected.
                    Dim allProps As System.Reflection.PropertyInfo() = ent.GetType().GetProperties()
                    For Each ap As System.Reflection.PropertyInfo In allProps
                        If ap.Name = "Normal" Then
                            Dim psVal As Vector3d = ap.GetValue(ent, Nothing)
                            ' Only the first property named Normal is examined: the entity is kept
                            ' when IsNormal accepts the vector and recorded for removal otherwise.
                            If IsNormal(psVal) Then Exit For
                            ucsRemoveList.Add(objId)
                            Exit For
                        End If
                    Next
                Next
                ' The transaction only read data, so committing it changes nothing in the drawing.
                tr.Commit()
            End Using

            ' Removals happen after the loop, because removing items from entIDs while enumerating
            ' it would throw.
            If ucsRemoveList.Count > 0 Then
                For Each id As ObjectId In ucsRemoveList
                    entIDs.Remove(id)
                Next
                EchoString(ActEdt, "DS> Total of (" & ucsRemoveList.Count & ") Objects Removed from SelectionSet !!!", True)
            Else
                EchoString(ActEdt, "DS> All objects appear parallel to WCS", True)
            End If
        End If

        ' Both statements after Then belong to the single-line If, so an empty list prints the
        ' message and then exits. The list can be empty here if the check removed every object.
        If entIDs.Count <= 0 Then EchoString(ActEdt, "DS> No Objects Selected to Process !!!", True) : Exit Sub
        Dim defEle As PromptDoubleOptions = New PromptDoubleOptions(vbCrLf & "DS> Flatten to Elevation:")
        ' Pressing Enter accepts 0 as the elevation.
        defEle.DefaultValue = 0
        Dim defInput As PromptDoubleResult = ActEdt.GetDouble(defEle)
        If defInput.Status <> Bricscad.EditorInput.PromptStatus.OK Then Exit Sub


        ' Each edit is made in this one transaction. An exception before Commit discards all
        ' changes together, so no object is left partly flattened.
        Using tr As Transaction = ActDbs.TransactionManager.StartTransaction
            For Each objId As ObjectId In entIDs
                Dim ent As Entity =
                            tr.GetObject(objId, OpenMode.ForWrite, False, True)
                ' Matching is on the exact class name string, not TypeOf. A derived class with
                ' another name falls to Case Else and is left unchanged.
                Select Case ent.GetType().Name
                    Case "Arc"
                        ' For arcs and circles only the centre Z changes. Radius, angles and
                        ' normal are kept, e.g. centre (5, 7, 12.5) with elevation 0 becomes (5,
                        ' 7, 0).
                        Dim tser As Arc = ent
                        tser.Center = New Point3d(tser.Center.X, tser.Center.Y, defInput.Value)
                    Case "Circle"
                        Dim tser As Circle = ent
                        tser.Center = New Point3d(tser.Center.X, tser.Center.Y, defInput.Value)
                    ' All dimension class names share this branch, and the TypeOf chain then picks
                    ' the concrete type to decide which points get the new Z.
                    Case "Dimension", "RotatedDimension", "AlignedDimension", "ArcDimension", "DiametricDimension", "LineAngularDimension2", "OrdinateDimension", "Point3AngularDimension", "RadialDimension", "RadialDimensionLarge"
                        Dim tser As Dimension = ent
                        If TypeOf ent Is AlignedDimension Then
                            Dim ad As AlignedDimension = ent
                            ad.DimLinePoint = New Point3d(ad.DimLinePoint.X, ad.DimLinePoint.Y, defInput.Value)
                            ad.XLine1Point = New Point3d(ad.XLine1Point.X, ad.XLine1Point.Y, defInput.Value)
                            ad.XLine2Point = New Point3d(ad.XLine2Point.X, ad.XLine2Point.Y, defInput.Value)
                        ElseIf TypeOf ent Is ArcDimension Then
                            Dim ad As ArcDimension = ent
                            ad.ArcPoint = New Point3d(ad.ArcPoint.X, ad.ArcPoint.Y, defInput.Value)
                            ad.CenterPoint = New Point3d(ad.CenterPoint.X, ad.CenterPoint.Y, defInput.Value)
                            ad.Leader1Point = New Point3d(ad.Leader1Point.X, ad.Leader1Point.Y, defInput.Value)
                            ad.Leader2Point = New Point3d(ad.Leader2Point.X, ad.Leader2Point.Y, defInput.Value)
                            ad.XLine1Point = New Point3d(ad.XLine1Point.X, ad.XLine1Point.Y, defInput.Value)
                            ad.XLine2Point = New Point3d(ad.XLine2Point.X, ad.XLine2Point.Y, defInput.Value)
                        ElseIf TypeOf ent Is DiametricDimension Then
                            Dim ad As DiametricDimension = ent
                            ad.ChordPoint = New Point3d(ad.ChordPoint.X, ad.ChordPoint.Y, defInput.Value)
                            ad.FarChordPoint = New Point3d(ad.FarChordPoint.X, ad.FarChordPoint.Y, defInput.Value)
                        ElseIf TypeOf ent Is LineAngularDimension2 Then
                            Dim ad As LineAngularDimension2 = ent
                            ad.ArcPoint = New Point3d(ad.ArcPoint.X, ad.ArcPoint.Y, defInput.Value)
                            ad.XLine1Start = New Point3d(ad.XLine1Start.X, ad.XLine1Start.Y, defInput.Value)
                            ad.XLine1End = New Point3d(ad.XLine1End.X, ad.XLine1End.Y, defInput.Value)
                            ad.XLine2Start = New Point3d(ad.XLine2Start.X, ad.XLine2Start.Y, defInput.Value)
                            ad.XLine2End = New Point3d(ad.XLine2End.X, ad.XLine2End.Y, defInput.Value)
                        ElseIf TypeOf ent Is OrdinateDimension Then
                            Dim ad As OrdinateDimension = ent
                            ad.DefiningPoint = New Point3d(ad.DefiningPoint.X, ad.DefiningPoint.Y, defInput.Value)
                            ad.LeaderEndPoint = New Point3d(ad.LeaderEndPoint.X, ad.LeaderEndPoint.Y, defInput.Value)
                            ad.TextPosition = New Point3d(ad.TextPosition.X, ad.TextPosition.Y, defInput.Value)
                        ElseIf TypeOf ent Is Point3AngularDimension Then
                            Dim ad As Point3AngularDimension = ent
                            ad.ArcPoint = New Point3d(ad.ArcPoint.X, ad.ArcPoint.Y, defInput.Value)
                            ad.CenterPoint = New Point3d(ad.CenterPoint.X, ad.CenterPoint.Y, defInput.Value)
                            ad.XLine1Point = New Point3d(ad.XLine1Point.X, ad.XLine1Point.Y, defInput.Value)
                            ad.XLine2Point = New Point3d(ad.XLine2Point.X, ad.XLine2Point.Y, defInput.Value)
                        ElseIf TypeOf ent Is RadialDimension Then
                            Dim ad As RadialDimension = ent
                            ad.Center = New Point3d(ad.Center.X, ad.Center.Y, defInput.Value)
                            ad.ChordPoint = New Point3d(ad.ChordPoint.X, ad.ChordPoint.Y, defInput.Value)
                        ElseIf TypeOf ent Is RadialDimensionLarge Then
                            Dim ad As RadialDimensionLarge = ent
                            ad.Center = New Point3d(ad.Center.X, ad.Center.Y, defInput.Value)
                            ad.ChordPoint = New Point3d(ad.ChordPoint.X, ad.ChordPoint.Y, defInput.Value)
                            ad.JogPoint = New Point3d(ad.JogPoint.X, ad.JogPoint.Y, defInput.Value)
                        ElseIf TypeOf ent Is RotatedDimension Then
                            Dim ad As RotatedDimension = ent
                            ad.DimLinePoint = New Point3d(ad.DimLinePoint.X, ad.DimLinePoint.Y, defInput.Value)
                            ad.XLine1Point = New Point3d(ad.XLine1Point.X, ad.XLine1Point.Y, defInput.Value)
                            ad.XLine2Point = New Point3d(ad.XLine2Point.X, ad.XLine2Point.Y, defInput.Value)
                            ' Of the dimension types, only the rotated one also has its Elevation
                            ' property set in addition to its points.
                            ad.Elevation = defInput.Value
                        End If
                    Case "Ellipse"
                        Dim tser As Ellipse = ent
                        tser.Center = New Point3d(tser.Center.X, tser.Center.Y, defInput.Value)
                    Case "Face"
                        ' A 3D face always has exactly four vertices, indexed 0 to 3, and each one
                        ' gets the target Z.
                        Dim tser As Face = ent
                        For eye As Integer = 0 To 3
                            Dim testOrg As Point3d = tser.GetVertexAt(eye)
                            Dim newVert As Point3d = New Point3d(testOrg.X, testOrg.Y, defInput.Value)
                            tser.SetVertexAt(eye, newVert)
                        Next
                    Case "Hatch"
                        Dim tser As Hatch = ent
                        ' A hatch's boundary lies in its own plane, so setting Elevation moves the
                        ' hatch as a whole.
                        tser.Elevation = defInput.Value
                    Case "RasterImage"
                        Dim tser As RasterImage = ent
                        ' The shift is the vector from the extents centre to the same XY at the
                        ' target Z. For example, a centre Z of 10 and an elevation of 0 give a
                        ' displacement of (0, 0, -10). The whole image moves rigidly, so only its
                        ' centre reaches the elevation; parts at other Z keep their offsets.
                        Dim tcen As Point3d = Center(tser.GeometricExtents)
                        Dim newInsert As Point3d = New Point3d(tcen.X, tcen.Y, defInput.Value)
                        tser.TransformBy(Matrix3d.Displacement(tcen.GetVectorTo(newInsert)))
                    Case "BlockReference"
                        ' Block references use the same extents-centre shift as images, so nested
                        ' geometry is moved, not flattened.
                        Dim tser As BlockReference = ent
                        Dim tcen As Point3d = Center(tser.GeometricExtents)
                        Dim newInsert As Point3d = New Point3d(tcen.X, tcen.Y, defInput.Value)
                        tser.TransformBy(Matrix3d.Displacement(tcen.GetVectorTo(newInsert)))
                    Case "Leader"
                        Dim tser As Leader = ent
                        ' Leaders use the same extents-centre shift as images.
                        Dim tcen As Point3d = Center(tser.GeometricExtents)
                        Dim newInsert As Point3d = New Point3d(tcen.X, tcen.Y, defInput.Value)
                        tser.TransformBy(Matrix3d.Displacement(tcen.GetVectorTo(newInsert)))
                    Case "Line"
                        Dim tser As Line = ent
                        tser.StartPoint = New Point3d(tser.StartPoint.X, tser.StartPoint.Y, defInput.Value)
                        tser.EndPoint = New Point3d(tser.EndPoint.X, tser.EndPoint.Y, defInput.Value)
                    Case "MInsertBlock"
                        ' Although MInsertBlock derives from BlockReference, its class name
                        ' differs. It therefore gets this case and has its Position Z set instead
                        ' of an extents shift.
                        Dim tser As MInsertBlock = ent
                        tser.Position = New Point3d(tser.Position.X, tser.Position.Y, defInput.Value)
                    Case "MLeader"
                        Dim tser As MLeader = ent
                        ' Multileaders use the same extents-centre shift as images.
                        Dim tcen As Point3d = Center(tser.GeometricExtents)
                        Dim newInsert As Point3d = New Point3d(tcen.X, tcen.Y, defInput.Value)
                        tser.TransformBy(Matrix3d.Displacement(tcen.GetVectorTo(newInsert)))
                    Case "Mline"
                        Dim tser As Mline = ent
                        ' Multilines use the same extents-centre shift as images.
                        Dim tcen As Point3d = Center(tser.GeometricExtents)
                        Dim newInsert As Point3d = New Point3d(tcen.X, tcen.Y, defInput.Value)
                        tser.TransformBy(Matrix3d.Displacement(tcen.GetVectorTo(newInsert)))
                    Case "MText"
                        Dim tser As MText = ent
                        ' Only the insertion Location of the MText is moved.
                        tser.Location = New Point3d(tser.Location.X, tser.Location.Y, defInput.Value)
                    Case "DBPoint"
                        Dim tser As DBPoint = ent
                        ' Only the point's Position is moved.
                        tser.Position = New Point3d(tser.Position.X, tser.Position.Y, defInput.Value)
                    Case "PolyFaceMesh"
                        Dim tser As PolyFaceMesh = ent
                        ' Enumerating the mesh yields ids of every child record, not only
                        ' vertices. The TypeOf test skips the others, and each vertex is opened
                        ' ForRead first and then upgraded before it is written.
                        For Each va As ObjectId In tser
                            Dim v As DBObject = tr.GetObject(va, OpenMode.ForRead)
                            If TypeOf v Is PolyFaceMeshVertex Then
                                Dim testVert As PolyFaceMeshVertex = v
                                testVert.UpgradeOpen()
                                testVert.Position = New Point3d(testVert.Position.X, testVert.Position.Y, defInput.Value)
                            End If
                        Next
                    Case "Polyline"
                        Dim tser As Polyline = ent
                        ' A lightweight polyline stores 2D vertices plus one Elevation, so this
                        ' single assignment moves every vertex.
                        tser.Elevation = defInput.Value
                    Case "Polyline2d"
                        Dim tser As Polyline2d = ent
                        ' A 2D polyline also has one Elevation that applies to all of its
                        ' vertices.
                        tser.Elevation = defInput.Value
                    Case "Polyline3d"
                        Dim tser As Polyline3d = ent
                        ' Each child of a 3D polyline is opened ForWrite and cast straight to
                        ' PolylineVertex3d, and each gets its own Z set.
                        For Each va As ObjectId In tser
                            Dim v As PolylineVertex3d = tr.GetObject(va, OpenMode.ForWrite)
                            v.Position = New Point3d(v.Position.X, v.Position.Y, defInput.Value)
                        Next
                    Case "PolygonMesh"
                        Dim tser As PolygonMesh = ent
                        ' Polygon mesh children are opened ForWrite before the type test, and only
                        ' PolygonMeshVertex records have their Position changed.
                        For Each va As ObjectId In tser
                            Dim v As Entity = tr.GetObject(va, OpenMode.ForWrite)
                            If TypeOf v Is PolygonMeshVertex Then
                                Dim testVert As PolygonMeshVertex = v
                                testVert.Position = New Point3d(testVert.Position.X, testVert.Position.Y, defInput.Value)
                            End If
                        Next
                    Case "Region"
                        Dim tser As Region = ent
                        Dim tcen As Point3d = Center(tser.GeometricExtents)
                        Dim newInsert As Point3d = New Point3d(tcen.X, tcen.Y, defInput.Value)
                        tser.TransformBy(Matrix3d.Displacement(tcen.GetVectorTo(newInsert)))
                    Case "Solid"
                        Dim tser As Solid = ent
                        ' A solid always has four corner points, indexed 0 to 3, and each one is
                        ' set to the target Z.
                        For eye As Integer = 0 To 3
                            Dim testOrg As Point3d = tser.GetPointAt(eye)
                            Dim newVert As Point3d = New Point3d(testOrg.X, testOrg.Y, defInput.Value)
                            tser.SetPointAt(eye, newVert)
                        Next
                    Case "Spline"
                        Dim tser As Spline = ent
                        ' A spline with no fit points has NumFitPoints 0, so this loop is skipped.
                        For uss As Integer = 0 To tser.NumFitPoints - 1
                            Dim testOrg As Point3d = tser.GetFitPointAt(uss)
                            Dim newVert As Point3d = New Point3d(testOrg.X, testOrg.Y, defInput.Value)
                            tser.SetFitPointAt(uss, newVert)
                        Next
                        ' Control points are rewritten after the fit points, so they are the last
                        ' values set to the target Z.
                        For uss As Integer = 0 To tser.NumControlPoints - 1
                            Dim testOrg As Point3d = tser.GetControlPointAt(uss)
                            Dim newVert As Point3d = New Point3d(testOrg.X, testOrg.Y, defInput.Value)
                            tser.SetControlPointAt(uss, newVert)
                        Next
                    Case "SubDMesh"
                        Dim tser As SubDMesh = ent
                        ' Mesh flattening is passed to SupExtMesh.Flatten along with the chosen
                        ' elevation.
                        SupExtMesh.Flatten(tser, defInput.Value)
                    Case "Table"
                        Dim tser As Table = ent
                        ' Only the table's insertion Position is moved.
                        tser.Position = New Point3d(tser.Position.X, tser.Position.Y, defInput.Value)
                    Case "FeatureControlFrame"
                        Dim tser As FeatureControlFrame = ent
                        ' Only the tolerance frame's Location is moved.
                        tser.Location = New Point3d(tser.Location.X, tser.Location.Y, defInput.Value)
                    Case "Trace"
                        Dim tser As Trace = ent
                        ' A trace, like a solid, has four corner points indexed 0 to 3.
                        For eye As Integer = 0 To 3
                            Dim testOrg As Point3d = tser.GetPointAt(eye)
                            Dim newVert As Point3d = New Point3d(testOrg.X, testOrg.Y, defInput.Value)
                            tser.SetPointAt(eye, newVert)
                        Next
                    Case "DBText"
                        Dim tser As DBText = ent
                        ' Only the text's Position Z is set.
                        tser.Position = New Point3d(tser.Position.X, tser.Position.Y, defInput.Value)
                    ' Any class name not listed here is left untouched, without a message.
                    Case Else
                End Select
            Next
            ' Committing here writes all the modified objects to the drawing at once.
            tr.Commit()
        End Using

    End Sub

End Module
