' Flattens the extrusion direction of the selected entities so that each ends up with a normal of
' exactly (0,0,1), or is replaced by a polyline. Entities with an inverted normal get the normal
' reset and their key points, angles, rotation or scale written back, so they keep their place in
' world space. Otherwise the entity's shape is collected into world-space points (arcs and circles
' are tessellated). After the type branches, a non-empty point list replaces the entity with a
' lightweight polyline if the points are flat, or with a 3D polyline if not. All changes run in
' one transaction, which commits only after every entity succeeds.
Imports Bricscad.EditorInput
Imports Teigha.DatabaseServices
Imports Teigha.Geometry

Partial Public Module ObjCmdUtils

    Public Sub FixExtrusion()
        SetCommandHelp(ActEdt, "")
        EchoString(ActEdt, "DS> Warning: Converts Non-Ortho Objects to 3dPolylines !!!", True)
        Dim f As SelectionFilter
        Dim oFilterList As New List(Of TypedValue)
        With oFilterList
            ' The DXF name POLYLINE also matches 3D polylines and meshes, but no branch below
            ' handles them, so they are skipped without being counted.
            .Add(New TypedValue(DxfCode.Start, "ARC,CIRCLE,INSERT,LINE,LWPOLYLINE,POINT,POLYLINE,SOLID,TEXT"))
        End With
        f = New SelectionFilter(oFilterList.ToArray)

        'Pick Entities to Assign -------------------------------------------------------
        Dim per As PromptSelectionResult = ActEdt.GetSelection(f)
        ' A cancelled or empty selection ends the command before the transaction starts.
        If Not (per.Status = PromptStatus.OK) Then Exit Sub
        Dim Id As ObjectId, Ent As Entity
        Dim trans As Transaction = ActDbs.TransactionManager.StartTransaction
        Dim bTest As Boolean
        Dim iCnvCtr As Integer, iTotCtr As Integer
        ' Only the Polyline2d branch fills this list. AddLwPolyline receives it empty for every
        ' other type.
        Dim dBlgList As List(Of Double)
        Try
            For Each Id In per.Value.GetObjectIds
                Ent = trans.GetObject(Id, OpenMode.ForRead, False)
                bTest = False
                dBlgList = New List(Of Double)
                ' A fresh list per entity: if any branch leaves points in it, the shared
                ' replacement step after the branches runs.
                Dim Pts As New List(Of Point3d)
                If TypeOf Ent Is Arc Then
                    Dim MyArc As Arc = Ent
                    ' The normal is compared exactly, with no tolerance, so a normal only slightly
                    ' off Z also counts as non-Z.
                    If Not MyArc.Normal.Equals(New Vector3d(0, 0, 1)) Then
                        MyArc.UpgradeOpen()
                        If IsInverted(MyArc.Normal) Then
                            Dim oPtC As Point3d = MyArc.Center
                            Dim oPtS As Point3d = MyArc.StartPoint
                            Dim oPtE As Point3d = MyArc.EndPoint
                            MyArc.Normal = New Vector3d(0, 0, 1)
                            ' Reversing the normal mirrors the arc's sweep, so start and end swap.
                            ' The new start angle points from the centre to the old end point, and
                            ' the new end angle to the old start point.
                            MyArc.StartAngle = oPtC.To2d.GetVectorTo(oPtE.To2d).Angle
                            MyArc.EndAngle = oPtC.To2d.GetVectorTo(oPtS.To2d).Angle
                        Else
                            Dim oArc As New CircularArc3d(MyArc.StartPoint, MyArc.MidPoint, MyArc.EndPoint)
                            ' The tolerance scales with the radius; for example, radius 10 gives
                            ' 0.01. The exact start and end points are then added around the
                            ' generated points.
                            Pts = SupGenCircularArc.Points(oArc, MyArc.Radius * 0.001)
                            Pts.Insert(0, MyArc.StartPoint)
                            Pts.Add(MyArc.EndPoint)
                        End If
                        iCnvCtr += 1
                    End If

                ElseIf TypeOf Ent Is BlockReference Then
                    Dim MyBlkRef As BlockReference = Ent
                    If Not MyBlkRef.Normal.Equals(New Vector3d(0, 0, 1)) Then
                        MyBlkRef.UpgradeOpen()
                        If IsInverted(MyBlkRef.Normal) Then
                            Dim oPos As Point3d = MyBlkRef.Position
                            MyBlkRef.Normal = New Vector3d(0, 0, 1)
                            MyBlkRef.Position = oPos
                            Dim oRot As Double = MyBlkRef.Rotation
                            Dim oScl As Scale3d = MyBlkRef.ScaleFactors
                            ' Turning the normal to +Z mirrors the insert. Negating the rotation
                            ' and the X and Z scales keeps the block's world-space look.
                            MyBlkRef.Rotation = -oRot
                            MyBlkRef.ScaleFactors = New Scale3d(-oScl.X, oScl.Y, -oScl.Z)
                        End If
                        iCnvCtr += 1
                    End If

                ElseIf TypeOf Ent Is Circle Then
                    Dim MyCircle As Circle = Ent
                    If Not MyCircle.Normal.Equals(New Vector3d(0, 0, 1)) Then
                        MyCircle.UpgradeOpen()
                        ' The circle is tessellated before the normal is reset, because the points
                        ' must come from its original plane.
                        If Not IsInverted(MyCircle.Normal) Then
                            Dim MyCircularArc As New CircularArc3d(MyCircle.Center, MyCircle.Normal, MyCircle.Radius)
                            Pts = SupGenCircularArc.Points(MyCircularArc, MyCircle.Radius * 0.001)
                        End If
                        MyCircle.Normal = New Vector3d(0, 0, 1)
                        iCnvCtr += 1
                    End If

                ElseIf TypeOf Ent Is Line Then
                    Dim MyLine As Line = Ent
                    If Not MyLine.Normal.Equals(New Vector3d(0, 0, 1)) Then
                        MyLine.UpgradeOpen()
                        ' After the normal changes, the endpoints are assigned again so they keep
                        ' their original world coordinates.
                        If IsInverted(MyLine.Normal) Then
                            Dim oPtS As Point3d = MyLine.StartPoint
                            Dim oPtE As Point3d = MyLine.EndPoint
                            MyLine.Normal = New Vector3d(0, 0, 1)
                            MyLine.StartPoint = oPtS
                            MyLine.EndPoint = oPtE
                        Else
                            Pts = New List(Of Point3d)
                            Pts.Insert(0, MyLine.StartPoint)
                            Pts.Add(MyLine.EndPoint)
                        End If
                        ' In the non-inverted case the normal is reset here too. The line is still
                        ' replaced and erased below because Pts is filled.
                        MyLine.Normal = New Vector3d(0, 0, 1)
                        iCnvCtr += 1
                    End If

                ElseIf TypeOf Ent Is DBPoint Then
                    Dim MyPoint As DBPoint = Ent
                    If Not MyPoint.Normal.Equals(New Vector3d(0, 0, 1)) Then
                        MyPoint.UpgradeOpen()
                        If IsInverted(MyPoint.Normal) Then
                            Dim oPos As Point3d = MyPoint.Position
                            MyPoint.Normal = New Vector3d(0, 0, 1)
                            MyPoint.Position = oPos
                        End If
                        iCnvCtr += 1
                    End If

                ElseIf TypeOf Ent Is Polyline Then
                    Dim MyPline As Polyline = Ent
                    If Not MyPline.Normal.Equals(New Vector3d(0, 0, 1)) Then
                        MyPline.UpgradeOpen()
                        Dim MyList As New List(Of Vertex3d)
                        ' World-space vertices and bulges are read before the normal changes,
                        ' because that change alters how the stored 2D points map to 3D.
                        For I As Integer = 0 To MyPline.NumberOfVertices - 1
                            MyList.Add(New Vertex3d(MyPline.GetPoint3dAt(I), MyPline.GetBulgeAt(I)))
                        Next
                        Dim oBlgPts As List(Of Point3d) = Nothing
                        ' Arc segments are tessellated now, while the old normal still defines
                        ' them.
                        If MyPline.HasBulges Then oBlgPts = SupGenEntity.Points(MyPline, -1)
                        MyPline.Normal = New Vector3d(0, 0, 1)
                        For I As Integer = 0 To MyPline.NumberOfVertices - 1
                            ' Each vertex keeps its previous world X and Y under the new normal. Z
                            ' is handled next through the elevation or through replacement.
                            MyPline.SetPointAt(I, MyList(I).Point.To2d)
                            MyPline.SetBulgeAt(I, MyList(I).Bulge)
                        Next
                        If IsFlat(Vertex3dList.Points(MyList), 2) Then
                            ' For a flat polyline no replacement is needed: one elevation, rounded
                            ' to 2 places, carries the common Z.
                            MyPline.Elevation = RoundTo(MyList(0).Point.Z, 2)
                        Else
                            If MyPline.HasBulges Then
                                Pts = oBlgPts
                            Else
                                Pts = Vertex3dList.Points(MyList)
                            End If
                            bTest = MyPline.Closed
                        End If
                        iCnvCtr += 1
                    End If

                ElseIf TypeOf Ent Is Polyline2d Then
                    Dim MyPline2d As Polyline2d = Ent
                    If Not MyPline2d.Normal.Equals(New Vector3d(0, 0, 1)) Then
                        ' Polyline2d is never upgraded here. Vertices are read only, and erased
                        ' vertex ids are skipped.
                        For Each VertId As ObjectId In MyPline2d
                            If Not VertId.IsErased Then
                                Dim aVert As Vertex2d = VertId.GetObject(OpenMode.ForRead)
                                ' Under an inverted normal the arc direction flips, so each bulge
                                ' sign is negated to keep the same curve after flattening.
                                dBlgList.Add(If(IsInverted(MyPline2d.Normal), -aVert.Bulge, aVert.Bulge))
                                ' VertexPosition gives world coordinates, so these points already
                                ' reflect the old normal.
                                Pts.Add(MyPline2d.VertexPosition(aVert))
                            End If
                        Next
                        bTest = MyPline2d.Closed
                        iCnvCtr += 1
                    End If

                ElseIf TypeOf Ent Is Solid Then
                    Dim MySolid As Solid = Ent
                    If Not MySolid.Normal.Equals(New Vector3d(0, 0, 1)) Then
                        MySolid.UpgradeOpen()
                        If IsInverted(MySolid.Normal) Then
                            Dim aPts As New List(Of Point3d)
                            ' GetPointAt and SetPointAt take a Short index over the solid's four
                            ' corners.
                            For I As Integer = 0 To 3
                                aPts.Add(MySolid.GetPointAt(CType(I, Short)))
                            Next
                            MySolid.Normal = New Vector3d(0, 0, 1)
                            For I As Integer = 0 To 3
                                MySolid.SetPointAt(CType(I, Short), aPts(I))
                            Next
                        End If
                        iCnvCtr += 1
                    End If

                ElseIf TypeOf Ent Is DBText Then
                    Dim MyText As DBText = Ent
                    If Not MyText.Normal.Equals(New Vector3d(0, 0, 1)) Then
                        MyText.UpgradeOpen()
                        If IsInverted(MyText.Normal) Then
                            Dim oPtI As Point3d = MyText.Position
                            Dim oPtA As Point3d = MyText.AlignmentPoint
                            MyText.Normal = New Vector3d(0, 0, 1)
                            MyText.Position = oPtI
                            ' The insertion and alignment points are both restored, because
                            ' justified text places itself from the alignment point.
                            MyText.AlignmentPoint = oPtA
                        End If
                        iCnvCtr += 1
                    End If
                End If

                If Pts.Count > 0 Then
                    ' The replacement goes into the same block (model, paper or block definition)
                    ' that owns the original.
                    Dim BTR As BlockTableRecord = Ent.BlockId.GetObject(OpenMode.ForWrite)
                    If IsFlat(Pts, 2) Then
                        Flatten(Pts, RoundTo(Pts(0).Z, 2))
                        Dim LwPline As Polyline = AddLwPolyline(BTR, Pts, dBlgList)
                        LwPline.Closed = bTest
                        ' SwapIdWith gives the replacement the original's ObjectId and handle, so
                        ' references to the old entity move to the new one.
                        LwPline.SwapIdWith(Ent.ObjectId, True, True)
                    Else
                        Dim PLine As New Polyline3d(Poly3dType.SimplePoly, ToCollection(Pts), bTest)
                        PLine.SetPropertiesFrom(Ent)
                        BTR.AppendEntity(PLine)
                        trans.AddNewlyCreatedDBObject(PLine, True)
                        PLine.SwapIdWith(Ent.ObjectId, True, True)
                        ' Only 3D polyline replacements are counted here; flat lightweight
                        ' replacements add only to the processed count.
                        iTotCtr += 1
                    End If
                    Ent.UpgradeOpen()
                    ' After the swap, Ent is the old object now carrying the new id, so erasing it
                    ' removes the original geometry.
                    Ent.Erase()
                End If
            Next
            trans.Commit()
        Finally
            ' If any entity throws, the transaction is disposed without a commit, so none of the
            ' selection's changes are kept.
            trans.Dispose()
        End Try
        EchoString(ActEdt, "DS> Total of (" & iCnvCtr & ") Objects Processed, (" & iTotCtr & ") Objects Converted to 3dPolylines.", True)

    End Sub

End Module
