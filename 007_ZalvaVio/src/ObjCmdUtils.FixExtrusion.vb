' Resets the extrusion direction of selected 2D entities so that each ends with a normal along the
' world Z axis, working inside one transaction over a filtered selection. For each entity whose
' normal is not Z, the branch for its type either sets the normal in place while keeping its WCS
' points, or fills newPoints (with bulges and a closed flag for polylines) describing its shape in
' WCS. Any entity that leaves newPoints filled is replaced at the end of the loop: by a
' lightweight polyline when the points pass IsFlat, otherwise by a simple 3D polyline. The
' replacement takes over the original's ObjectId before the original is erased, and two counters
' feed the closing summary.
Imports Bricscad.ApplicationServices
Imports Bricscad.EditorInput
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports Bricscad.Windows
Imports DotNetSupp

Partial Public Module ObjCmdUtils
#Region "Fix Extrusion"
	Public Sub FixExtrusion()
		SupExtEditor.SetCommandHelp(SupExtEditor.ActEdt, "")
		SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Warning: Converts Non-Ortho Objects to 3dPolylines !!!", True)
		Dim selectionFilter As ArrayList = New ArrayList
		' One DxfCode.Start value holds comma-separated names; LWPOLYLINE reaches the Polyline
		' branch and POLYLINE the Polyline2d branch, while other POLYLINE kinds match no branch
		' and are left as they are.
		selectionFilter.Add(New TypedValue(DxfCode.Start, "ARC,CIRCLE,INSERT,LINE,LWPOLYLINE,POINT,POLYLINE,SOLID,TEXT"))
		Dim selFilter As SelectionFilter = New SelectionFilter(CType(selectionFilter.ToArray(GetType(TypedValue)), TypedValue()))
		Dim selectedItems As PromptSelectionResult = SupExtEditor.ActEdt.GetSelection(selFilter)

		Dim countProcessed As Int32
		Dim countConverted As Int32
		' A cancelled or failed prompt returns before any transaction opens, so no summary is
		' echoed.
		If selectedItems.Status <> PromptStatus.OK Then Return
		' All edits and replacements are committed together at the end; if an exception escapes,
		' disposing the uncommitted transaction discards every change.
		Using trans As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
			Dim selIds() As ObjectId = selectedItems.Value.GetObjectIds
			For Each selId As ObjectId In selIds
				Dim selObj As Entity
				selObj = CType(trans.GetObject(selId, OpenMode.ForRead, False), Entity)
				' These three are new for each entity; a non-empty newPoints after the branches is
				' the only thing that makes the entity be replaced.
				Dim isPolyClosed As Boolean = False									' Added for saving Polyline and Polyline2d .Closed property
				Dim bulges As List(Of Double) = New List(Of Double)				' Added for saving Polyline2d bulges
				Dim newPoints As List(Of Point3d) = New List(Of Point3d)			' Created for saving original ARC points

				If TypeOf selObj Is Arc Then
					Dim selArc As Arc = CType(selObj, Arc)
					Dim nrm As Vector3d = selArc.Normal
					If nrm.Equals(Vector3d.ZAxis) = True Then
						' Do nothing
					ElseIf nrm.Equals(Vector3d.ZAxis) = False Then
						selArc.UpgradeOpen()
						If SupExtVector3d.IsInverted(selArc.Normal) = True Then
							Dim ctr As Point3d = selArc.Center
							Dim ptOnArc1 As Point3d = selArc.StartPoint
							Dim ptOnArc2 As Point3d = selArc.EndPoint
							selArc.Normal = Vector3d.ZAxis
							' With the normal flipped the arc is traced the other way round, so
							' the new start angle is measured in plan from the saved center to the
							' old end point, and the end angle to the old start point.
							selArc.StartAngle = SupExtPoint3d.To2D(ctr).GetVectorTo(SupExtPoint3d.To2D(ptOnArc2)).Angle
							selArc.EndAngle = SupExtPoint3d.To2D(ctr).GetVectorTo(SupExtPoint3d.To2D(ptOnArc1)).Angle
						Else
							' Convert ARC to 3dPOLYLINE
							Dim cArc3d As CircularArc3d = New CircularArc3d(selArc.StartPoint, SupExtArc.MidPoint(selArc), selArc.EndPoint)
							' The sampling tolerance scales with size: a radius of 50 gives 0.05.
							Dim arcTol As Double = selArc.Radius * 0.001

							newPoints = ExtCircularArc.Points(cArc3d, arcTol)
							' The exact start and end points are added around the sampled points,
							' so the polyline begins and ends on the arc's ends.
							newPoints.Insert(0, selArc.StartPoint)
							newPoints.Add(selArc.EndPoint)
						End If
						countProcessed += 1
					End If
				ElseIf TypeOf selObj Is BlockReference Then
					Dim selBlkRef As BlockReference = CType(selObj, BlockReference)
					Dim nrm As Vector3d = selBlkRef.Normal
					If nrm.Equals(Vector3d.ZAxis) = True Then
						' Do nothing
					ElseIf nrm.Equals(Vector3d.ZAxis) = False Then
						selBlkRef.UpgradeOpen()
						If SupExtVector3d.IsInverted(selBlkRef.Normal) = True Then
							' Writing the saved WCS position back after the normal change keeps
							' the insertion point where it was.
							Dim pos As Point3d = selBlkRef.Position
							selBlkRef.Normal = Vector3d.ZAxis
							selBlkRef.Position = pos
							' The flipped OCS turns X and Z round, so the angle turns the other way and
							' X and Z scales change sign: the block stays where and as it was.
							selBlkRef.Rotation = -selBlkRef.Rotation
							selBlkRef.ScaleFactors = New Scale3d(-selBlkRef.ScaleFactors.X, selBlkRef.ScaleFactors.Y, -selBlkRef.ScaleFactors.Z)
						End If
						countProcessed += 1
					End If
				ElseIf TypeOf selObj Is Circle Then
					Dim selCircle As Circle = CType(selObj, Circle)
					Dim nrm As Vector3d = selCircle.Normal
					If nrm.Equals(Vector3d.ZAxis) = True Then
						' Do nothing
					ElseIf nrm.Equals(Vector3d.ZAxis) = False Then
						selCircle.UpgradeOpen()
						' Only a circle that is not inverted is rebuilt; an inverted one just gets
						' the Z normal, since a circle looks the same traced either way.
						If SupExtVector3d.IsInverted(selCircle.Normal) = False Then
							' Convert CIRCLE to 3dPOLYLINE
							Dim cArc3d As CircularArc3d = New CircularArc3d(selCircle.Center, selCircle.Normal, selCircle.Radius)
							Dim arcTol As Double = selCircle.Radius * 0.001

							newPoints = ExtCircularArc.Points(cArc3d, arcTol)
							' The start point is prepended but not repeated at the end;
							' isPolyClosed closes the polyline back to it.
							newPoints.Insert(0, cArc3d.StartPoint)
							isPolyClosed = True
						End If
						' This also runs for circles queued for conversion; those are erased once
						' replaced.
						selCircle.Normal = Vector3d.ZAxis
						countProcessed += 1
					End If
				ElseIf TypeOf selObj Is Line Then
					Dim selLine As Line = CType(selObj, Line)
					Dim nrm As Vector3d = selLine.Normal
					If nrm.Equals(Vector3d.ZAxis) = True Then
						' Do nothing
					ElseIf nrm.Equals(Vector3d.ZAxis) = False Then
						selLine.UpgradeOpen()
						If SupExtVector3d.IsInverted(selLine.Normal) = True Then
							' The saved WCS endpoints are written back after the normal change so
							' the line does not move.
							Dim pt1 As Point3d = selLine.StartPoint
							Dim pt2 As Point3d = selLine.EndPoint
							selLine.Normal = Vector3d.ZAxis
							selLine.StartPoint = pt1
							selLine.EndPoint = pt2
						Else
							' Convert LINE to 3dPOLYLINE
							newPoints.Insert(0, selLine.StartPoint)
							newPoints.Add(selLine.EndPoint)
						End If
						selLine.Normal = Vector3d.ZAxis
						countProcessed += 1
					End If
				ElseIf TypeOf selObj Is DBPoint Then
					Dim selPoint As DBPoint = CType(selObj, DBPoint)
					Dim nrm As Vector3d = selPoint.Normal
					If nrm.Equals(Vector3d.ZAxis) = True Then
						' Do nothing
					ElseIf nrm.Equals(Vector3d.ZAxis) = False Then
						selPoint.UpgradeOpen()
						If SupExtVector3d.IsInverted(selPoint.Normal) = True Then
							Dim pos As Point3d = selPoint.Position
							selPoint.Normal = Vector3d.ZAxis
							selPoint.Position = pos
						End If
						countProcessed += 1
					End If
				ElseIf TypeOf selObj Is Polyline Then
					Dim selPline As Polyline = CType(selObj, Polyline)
					Dim nrm As Vector3d = selPline.Normal
					If nrm.Equals(Vector3d.ZAxis) = True Then
						' If Normal is ZAxis do nothing
					ElseIf nrm.Equals(Vector3d.ZAxis) = False Then
						selPline.UpgradeOpen()
						' Vertices and bulges are captured in WCS before the normal changes.
						Dim myVertices As List(Of Vertex3d) = New List(Of Vertex3d)
						For i As Integer = 0 To selPline.NumberOfVertices - 1
							myVertices.Add(New Vertex3d(selPline.GetPoint3dAt(i), selPline.GetBulgeAt(i)))
						Next
						' A bulged polyline is sampled before the normal changes, in its own 3D place.
						Dim bulgePoints As List(Of Point3d) = If(selPline.HasBulges, SupExtEntity.Points(selPline, -1), Nothing)
						selPline.Normal = Vector3d.ZAxis
						' Each vertex is written back as its plan projection; with an inverted
						' normal the bulge sign is flipped because the arc sense turns round with
						' the normal.
						For i As Integer = 0 To selPline.NumberOfVertices - 1
							selPline.SetPointAt(i, SupExtPoint3d.To2D(myVertices(i).Point))
							selPline.SetBulgeAt(i, If(SupExtVector3d.IsInverted(nrm) = True, -myVertices(i).Bulge, myVertices(i).Bulge))
						Next

						' If all vertices share one elevation the polyline is kept in place at
						' that Z; otherwise it is queued for replacement, since a lightweight
						' polyline holds a single elevation.
						If SupExtPoint3d.IsFlat(Vertex3dList.Points(myVertices), 2) = True Then
							selPline.Elevation = GenDouble.RoundTo(myVertices(0).Point.Z, 2)
						Else										' Save to add 3dPolyline
							' Sign flips leave HasBulges unchanged, so this picks the same source
							' that decided bulgePoints.
							If selPline.HasBulges = True Then
								newPoints = bulgePoints
							Else
								newPoints = Vertex3dList.Points(myVertices)	' Not Dependent on hasBulges property
							End If

							isPolyClosed = selPline.Closed		' 20230208
						End If

						countProcessed += 1
					End If
				ElseIf TypeOf selObj Is Polyline2d Then
					Dim selPline2d As Polyline2d = CType(selObj, Polyline2d)
					Dim nrm As Vector3d = selPline2d.Normal
					If nrm.Equals(Vector3d.ZAxis) = True Then
						' If Normal is ZAxis do nothing
					ElseIf nrm.Equals(Vector3d.ZAxis) = False Then
						' A Polyline2d is always replaced, never fixed in place; vertex positions
						' are in its OCS, so each takes the polyline's elevation as Z and is moved
						' to WCS by Ecs, skipping erased vertices.
						For Each objId As ObjectId In selPline2d
							If objId.IsErased = False Then
								Dim vertex As Vertex2d = CType(objId.GetObject(OpenMode.ForRead), Vertex2d)
								' bulges stays parallel to newPoints and is only used when the
								' replacement is a lightweight polyline.
								bulges.Add(If(SupExtVector3d.IsInverted(nrm) = True, -vertex.Bulge, vertex.Bulge))
								newPoints.Add(New Point3d(vertex.Position.X, vertex.Position.Y, selPline2d.Elevation).TransformBy(selPline2d.Ecs))
							End If
						Next

						isPolyClosed = selPline2d.Closed	' 20230208
						countProcessed += 1
					End If
				ElseIf TypeOf selObj Is Solid Then
					Dim selSolid As Solid = CType(selObj, Solid)
					Dim nrm As Vector3d = selSolid.Normal
					If nrm.Equals(Vector3d.ZAxis) = True Then
						' Do nothing
					ElseIf nrm.Equals(Vector3d.ZAxis) = False Then
						selSolid.UpgradeOpen()
						If SupExtVector3d.IsInverted(selSolid.Normal) = True Then		' Yes, Need to do this on .IsInverted() to correct solid order
							' The four corners are read before and written back after the normal
							' change, so the corner values stay the same.
							Dim vertices As List(Of Point3d) = New List(Of Point3d)
							For i As Integer = 0 To 3
								vertices.Add(selSolid.GetPointAt(CShort(i)))
							Next
							selSolid.Normal = Vector3d.ZAxis
							For i As Integer = 0 To 3
								selSolid.SetPointAt(CShort(i), vertices(i))
							Next
						End If
						countProcessed += 1
					End If
				ElseIf TypeOf selObj Is DBText Then
					Dim selText As DBText = CType(selObj, DBText)
					Dim nrm As Vector3d = selText.Normal
					If nrm.Equals(Vector3d.ZAxis) = True Then
						' Do nothing
					ElseIf nrm.Equals(Vector3d.ZAxis) = False Then
						selText.UpgradeOpen()
						If SupExtVector3d.IsInverted(selText.Normal) = True Then
							' Position and alignment point are saved and restored around the
							' normal change so the text keeps its place.
							Dim pos As Point3d = selText.Position
							Dim pt As Point3d = selText.AlignmentPoint
							selText.Normal = Vector3d.ZAxis
							selText.Position = pos
							selText.AlignmentPoint = pt
						End If
						countProcessed += 1
					End If
				End If
				' Convert 3dPolylines here
				If newPoints.Count > 0 Then
					' The replacement goes into the same block table record that owns the
					' original, such as model space.
					Dim db As BlockTableRecord = CType(selObj.BlockId.GetObject(OpenMode.ForWrite), BlockTableRecord)
					If SupExtPoint3d.IsFlat(newPoints, 2) Then			' Fix 20230202
						' All points are set to the first point's Z, rounded by GenDouble.RoundTo,
						' before the lightweight polyline is built.
						SupExtPoint3d.Flatten(newPoints, GenDouble.RoundTo(newPoints(0).Z, 2))
						Dim polyline As Polyline = SupExtBlockRec.AddLwPolyline(
							db, newPoints, bulges)
						polyline.Closed = isPolyClosed
						polyline.SetPropertiesFrom(selObj)
						' SwapIdWith gives the new polyline the original's ObjectId and handle, so
						' references to the original now reach the replacement; selObj keeps the
						' other id and is erased below.
						polyline.SwapIdWith(selObj.ObjectId, True, True)
					Else
						Dim polyline2 As Polyline3d = New Polyline3d(Poly3dType.SimplePoly, SupExtPntCollection.ToCollection(newPoints), isPolyClosed)
						polyline2.SetPropertiesFrom(selObj)			' Sets pline properties of original object
						db.AppendEntity(polyline2)
						trans.AddNewlyCreatedDBObject(polyline2, True)
						polyline2.SwapIdWith(selObj.ObjectId, True, True)
						' Only 3D polyline replacements are counted here; lightweight replacements
						' show up only in countProcessed.
						countConverted += 1						' Count
					End If
					' The Polyline2d branch never upgrades its entity, so selObj is opened for
					' write here before Erase.
					selObj.UpgradeOpen()
					selObj.Erase()
				End If
			Next
			trans.Commit()
		End Using

	    ' countProcessed covers in-place fixes and replacements alike, while countConverted covers
	    ' only 3D polylines.
	    SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Total of (" & CStr(countProcessed) & ") Objects Processed, (" & CStr(countConverted) & ") Objects Converted to 3dPolylines.", True)
	End Sub
#End Region

End Module
