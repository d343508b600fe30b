' Fixes selected drawing objects whose normal is not the world Z axis. Each one is either given a
' Z normal with its saved geometry written back, or replaced by a lightweight polyline or 3D
' polyline built from its points. FixExtrusion prompts for a filtered selection and walks every
' object inside one transaction. A type-specific branch either edits the object in place or fills
' the shared point and bulge lists. A common tail then turns any filled point list into a new
' entity that takes over the old ObjectId. Nothing is saved unless the whole loop finishes and the
' transaction commits.
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.EditorInput

Imports DotNetSupp
Imports System.Math


Partial Public Module ObjCmdUtils


    ''' <summary>
    ''' Uses ActEdt and ActDbs for the editor and database. When done it reports two counters: ncnt
    ''' counts every object whose normal differed from Z, and icnt counts those replaced by a 3D
    ''' polyline.
    ''' </summary>
    Public Sub FixExtrusion()

        ' routine to fix Non-Parallel-to-Z Objects converting them to 3dPolylines

        SetCommandHelp(ActEdt, "")

        EchoString(ActEdt, "DS> Warning: Converts Non-Ortho Objects to 3dPolylines !!!", True)

        Dim sf As SelectionFilter
        Dim dl As New List(Of TypedValue)
        Dim dta As List(Of TypedValue) = dl

        ' POLYLINE matches both old-style 2D and 3D polylines; 3D polylines fall through every
        ' branch below and stay unchanged.
        dta.Add(New TypedValue(DxfCode.Start, "ARC,CIRCLE,INSERT,LINE,LWPOLYLINE,POINT,POLYLINE,SOLID,TEXT"))
        sf = New SelectionFilter(dl.ToArray)

        Dim stus As PromptSelectionResult
        stus = ActEdt.GetSelection(sf)

        ' A cancelled or failed selection skips all work and prints no totals.
        If stus.Status = PromptStatus.OK Then

            Dim pts As List(Of Point3d)
            Dim bls As List(Of Double)
            Dim isCl As Boolean

            Dim objs As Entity
            Dim objd As ObjectId

            Dim icnt As Integer = 0
            Dim ncnt As Integer = 0

            Dim trn As Transaction = ActDbs.TransactionManager.StartTransaction
            Using trn
                For Each objd In stus.Value.GetObjectIds
                    objs = DirectCast(trn.GetObject(objd, OpenMode.ForRead), Entity)

                    ' pts, bls and isCl are reset for each object because the tail reads them to
                    ' decide whether to build a replacement; an empty pts means the object was
                    ' edited in place or left as is.
                    isCl = False
                    bls = New List(Of Double)
                    pts = New List(Of Point3d)
                    If TypeOf objs Is Arc Then
                        ' arc
                        Dim objc As Arc = TryCast(objs, Arc)
                        If Not objc.Normal.Equals(Vector3d.ZAxis) Then
                            objc.UpgradeOpen()
                            ' Only arcs for which IsInverted is true keep their type; any other
                            ' tilted arc is sampled into points and replaced in the tail.
                            If SupExtVector3d.IsInverted(objc.Normal) Then
                                ' inverted and not flat
                                Dim ctr As Point3d = objc.Center ' need to switch first/last
                                Dim stp As Point3d = objc.StartPoint
                                Dim etp As Point3d = objc.EndPoint
                                objc.Normal = New Vector3d(0, 0, 1)
                                ' Start and end are swapped because viewing the arc from the other
                                ' side reverses its direction; angles are measured in the XY
                                ' projection from centre to each end point, so the arc keeps its
                                ' plan-view ends.
                                objc.StartAngle = SupExtPoint3d.To2D(ctr).GetVectorTo(SupExtPoint3d.To2D(etp)).Angle
                                objc.EndAngle = SupExtPoint3d.To2D(ctr).GetVectorTo(SupExtPoint3d.To2D(stp)).Angle
                            Else
                                Dim arc As New CircularArc3d(objc.StartPoint, SupExtArc.MidPoint(objc), objc.EndPoint)
                                ' The sampling tolerance is a thousandth of the radius, e.g.
                                ' radius 10 gives 0.01; the exact end points are then added at
                                ' both ends of the list.
                                pts = ExtCircularArc.Points(arc, objc.Radius * 0.001)
                                ' add sp/ep
                                pts.Insert(0, objc.StartPoint)
                                pts.Add(objc.EndPoint)
                            End If
                            ncnt += 1
                        End If
                    ElseIf TypeOf objs Is BlockReference Then
                        ' block
                        Dim objf As BlockReference = TryCast(objs, BlockReference)
                        If Not objf.Normal.Equals(Vector3d.ZAxis) Then
                            objf.UpgradeOpen()
                            If SupExtVector3d.IsInverted(objf.Normal) Then
                                ' inverted and not flat
                                Dim pnt As Point3d = objf.Position
                                Dim rot As Double = objf.Rotation
                                Dim scl As Scale3d = objf.ScaleFactors
                                objf.Normal = New Vector3d(0, 0, 1)
                                objf.Position = pnt
                                ' Negating the rotation and the X and Z scales mirrors the insert
                                ' to match the flipped normal, while the saved position is written
                                ' back unchanged.
                                objf.Rotation = -rot
                                objf.ScaleFactors = New Scale3d(-scl.X, scl.Y, -scl.Z)
                            End If
                            ' Counted even when the normal is tilted but not inverted, in which
                            ' case the block is opened for write but not changed.
                            ncnt += 1
                        End If
                    ElseIf TypeOf objs Is Circle Then
                        ' circle
                        Dim objc As Circle = TryCast(objs, Circle)
                        If Not objc.Normal.Equals(Vector3d.ZAxis) Then
                            objc.UpgradeOpen()
                            If SupExtVector3d.IsInverted(objc.Normal) Then
                                ' inverted but flat
                            Else
                                Dim arc As New CircularArc3d(objc.Center, objc.Normal, objc.Radius)
                                ' A full circle is sampled with the same radius-based tolerance as
                                ' arcs.
                                pts = ExtCircularArc.Points(arc, objc.Radius * 0.001)
                            End If
                            ' The normal is reset in both cases; a sampled circle is erased in the
                            ' tail anyway.
                            objc.Normal = New Vector3d(0, 0, 1)
                            ncnt += 1
                        End If
                    ElseIf TypeOf objs Is Line Then
                        ' line
                        Dim objl As Line = TryCast(objs, Line)
                        If Not objl.Normal.Equals(Vector3d.ZAxis) Then
                            objl.UpgradeOpen()
                            If SupExtVector3d.IsInverted(objl.Normal) Then
                                ' inverted but flat
                                Dim pt1 As Point3d = objl.StartPoint
                                Dim pt2 As Point3d = objl.EndPoint
                                ' End points are restored after the normal change so the line
                                ' keeps its world position.
                                objl.Normal = New Vector3d(0, 0, 1)
                                objl.StartPoint = pt1
                                objl.EndPoint = pt2
                            Else
                                ' a straight line needs only its end points
                                pts.Insert(0, objl.StartPoint)
                                pts.Add(objl.EndPoint)
                            End If
                            objl.Normal = New Vector3d(0, 0, 1)
                            ncnt += 1
                        End If
                    ElseIf TypeOf objs Is DBPoint Then
                        ' dbpoint
                        Dim objp As DBPoint = TryCast(objs, DBPoint)
                        If Not objp.Normal.Equals(Vector3d.ZAxis) Then
                            objp.UpgradeOpen()
                            If SupExtVector3d.IsInverted(objp.Normal) Then
                                ' inverted but flat
                                Dim pnt As Point3d = objp.Position
                                objp.Normal = New Vector3d(0, 0, 1)
                                objp.Position = pnt
                            End If
                            ' Like blocks, a point whose normal is tilted but not inverted is
                            ' counted without being changed.
                            ncnt += 1
                        End If
                    ElseIf TypeOf objs Is Polyline Then
                        ' Polyline
                        Dim objp As Polyline = TryCast(objs, Polyline)
                        If Not objp.Normal.Equals(Vector3d.ZAxis) Then
                            objp.UpgradeOpen()
                            ' Vertices are captured as world points with their bulges before the
                            ' normal changes, because GetPoint3dAt reports world coordinates that
                            ' depend on the current normal.
                            Dim vex As New List(Of Vertex3d)
                            For j As Integer = 0 To objp.NumberOfVertices - 1
                                vex.Add(New Vertex3d(objp.GetPoint3dAt(j), objp.GetBulgeAt(j)))
                            Next
                            ' Curved segments are sampled now, while the original plane still
                            ' applies; these points are used only if the polyline turns out not to
                            ' be flat.
                            Dim blp As List(Of Point3d) = If(objp.HasBulges, SupExtEntity.Points(objp, -1), Nothing)
                            objp.Normal = New Vector3d(0, 0, 1)
                            For j As Integer = 0 To objp.NumberOfVertices - 1
                                ' Each vertex is set to the XY of its saved world point, so the
                                ' polyline keeps its plan shape under the new normal.
                                objp.SetPointAt(j, SupExtPoint3d.To2D(vex(j).Point))
                                objp.SetBulgeAt(j, vex(j).Bulge)
                            Next
                            If SupExtPoint3d.IsFlat(Vertex3dList.Points(vex), 2) Then
                                ' Flat polylines stay lightweight at the first vertex's rounded Z;
                                ' otherwise their points and closed flag feed the tail, which
                                ' replaces them.
                                objp.Elevation = GenDouble.RoundTo(vex.Item(0).Point.Z, 2)
                            Else
                                If objp.HasBulges Then
                                    pts = blp
                                Else
                                    pts = Vertex3dList.Points(vex)
                                End If
                                isCl = objp.Closed
                            End If
                            ncnt += 1 ' to 2d
                        End If
                    ElseIf TypeOf objs Is Polyline2d Then
                        ' polyline2d 
                        Dim objp As Polyline2d = TryCast(objs, Polyline2d)
                        If Not objp.Normal.Equals(Vector3d.ZAxis) Then
                            ' This polyline is never opened for write. Each non-erased vertex
                            ' contributes its world position and bulge, with the bulge negated
                            ' when the normal is inverted, so the tail rebuilds it whenever it has
                            ' vertices.
                            For Each itm As ObjectId In objp
                                If Not itm.IsErased Then
                                    Dim vrt2d As Vertex2d = DirectCast(itm.GetObject(OpenMode.ForRead), Vertex2d)
                                    bls.Add(If(SupExtVector3d.IsInverted(objp.Normal), -vrt2d.Bulge, vrt2d.Bulge))
                                    pts.Add(objp.VertexPosition(vrt2d))
                                End If
                            Next
                            isCl = objp.Closed
                            ncnt += 1
                        End If
                    ElseIf TypeOf objs Is Solid Then
                        ' solid
                        Dim objd2 As Solid = TryCast(objs, Solid)
                        If Not objd2.Normal.Equals(Vector3d.ZAxis) Then
                            objd2.UpgradeOpen()
                            If SupExtVector3d.IsInverted(objd2.Normal) Then
                                ' save points
                                Dim pts3d As New List(Of Point3d)
                                ' The four corner points are saved and written back so the solid
                                ' keeps its shape after the normal change.
                                For j As Integer = 0 To 3
                                    pts3d.Add(objd2.GetPointAt(CShort(j)))
                                Next
                                objd2.Normal = New Vector3d(0, 0, 1)
                                For j As Integer = 0 To 3
                                    objd2.SetPointAt(CShort(j), pts3d(j))
                                Next
                            End If
                            ncnt += 1
                        End If
                    ElseIf TypeOf objs Is DBText Then
                        ' text
                        Dim objt As DBText = TryCast(objs, DBText)
                        If Not objt.Normal.Equals(Vector3d.ZAxis) Then
                            objt.UpgradeOpen()

                            If SupExtVector3d.IsInverted(objt.Normal) Then

                                ' Both position and alignment point are restored, since either can
                                ' drive placement depending on the text's justification.
                                Dim pnt As Point3d = objt.Position
                                Dim aln As Point3d = objt.AlignmentPoint

                                objt.Normal = New Vector3d(0, 0, 1)

                                objt.Position = pnt
                                objt.AlignmentPoint = aln
                            End If
                            ncnt += 1
                        End If
                    End If

                    ' The owning block record comes from the object's own BlockId, so objects in
                    ' any space or block definition are replaced in place.
                    If pts.Count > 0 Then
                        Dim btr As BlockTableRecord = DirectCast(objs.BlockId.GetObject(OpenMode.ForWrite), BlockTableRecord)
                        ' Flat point sets become a lightweight polyline at the first point's
                        ' rounded Z, using bls for bulges (filled only by the Polyline2d branch).
                        ' Otherwise a simple 3D polyline is built and counted in icnt.
                        If SupExtPoint3d.IsFlat(pts, 2) Then
                            SupExtPoint3d.Flatten(pts, GenDouble.RoundTo(pts.Item(0).Z, 2))
                            Dim ply As Polyline = SupExtBlockRec.AddLwPolyline(btr, pts, bls)
                            ply.Closed = isCl
                            ' SwapIdWith gives the original ObjectId, xdata and extension
                            ' dictionary to the new polyline, so references to the old object
                            ' reach the replacement. objs, now holding the new id, is what gets
                            ' erased below.
                            ply.SwapIdWith(objs.ObjectId, True, True)
                        Else
                            Dim ply As New Polyline3d(Poly3dType.SimplePoly, SupExtPntCollection.ToCollection(pts), isCl)
                            ' Copies layer, colour and similar entity properties before the new
                            ' polyline is appended.
                            ply.SetPropertiesFrom(objs)
                            btr.AppendEntity(ply)
                            trn.AddNewlyCreatedDBObject(ply, True)
                            ply.SwapIdWith(objs.ObjectId, True, True)
                            icnt += 1
                        End If
                        objs.UpgradeOpen()
                        objs.Erase()
                    End If
                Next
                ' One commit covers all objects; an exception before this point disposes the
                ' transaction uncommitted and discards every change.
                trn.Commit()
            End Using
            ' ncnt includes objects edited in place and ones only opened, so it can exceed the
            ' number actually changed.
            EchoString(ActEdt, "DS> Total of (" & ncnt & ") Objects Processed, (" & icnt & ") Objects Converted to 3dPolylines.", True)
        End If
    End Sub

End Module
