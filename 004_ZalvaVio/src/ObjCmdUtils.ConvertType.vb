' Implements an interactive command that replaces selected entities of one type with entities of
' another type in the current space. The user picks a source type, then a destination type from a
' list that depends on the source, then the entities themselves. Each chosen keyword is written
' back to the registry and offered as the default next time. Every source branch opens one
' transaction on the active database, builds each new entity, copies the original's properties, in
' most cases swaps object ids so references follow the new entity, erases the original and
' commits. A progress meter is started before each batch loop, bumped once per entity and stopped
' before the commit; an exception skips the commit, and disposing the transaction in Finally then
' discards every change of that run.
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry

Partial Public Module ObjCmdUtils

'.
'. ConvertType - Converts a source object to a destination object.
'.
Public Sub ConvertType()

	SupExtEditor.SetCommandHelp(SupExtEditor.ActEdt, "") 

	'.
	'. Get the conversion object types.
	'.
	Dim cmdName As String = "ObjCnvTyp"

	Dim SourceObjectOptions As New PromptKeywordOptions(vbCrLf & "DS> Source Object Type:")
	SourceObjectOptions.Keywords.Add( "Arc" )
	SourceObjectOptions.Keywords.Add( "Circle" )
	SourceObjectOptions.Keywords.Add( "Ellipse" )
	SourceObjectOptions.Keywords.Add( "Face" )
	SourceObjectOptions.Keywords.Add( "Line" )
	SourceObjectOptions.Keywords.Add( "Polyline" )
	SourceObjectOptions.Keywords.Add( "Spline" )		
	' The last source type chosen is read from the PriOpt value under this command's key, falling
	' back to Arc on first use; it is stored back only after the prompt returns OK, so a cancelled
	' prompt keeps the old default.
	SourceObjectOptions.Keywords.Default = DotNetSupp.GenRegistry.RegGetValue( "ZalvaVio", cmdName, "PriOpt", "Arc" )
	
	Dim SourceObjectResult As PromptResult = SupExtEditor.ActEdt.GetKeywords( SourceObjectOptions )
	' Any status other than OK, such as a cancel, ends the command before the database is touched.
	If SourceObjectResult.Status <> PromptStatus.OK Then Exit Sub
	DotNetSupp.GenRegistry.RegPutValue( "ZalvaVio", cmdName, "PriOpt", SourceObjectResult.StringResult )

	' These prompt and transaction variables are shared by all source branches; each branch
	' assigns them before use and starts and disposes its own transaction.
	Dim DestinationObjectOptions As PromptKeywordOptions
	Dim DestinationObjectResult As PromptResult

	Dim EntityOptions As PromptEntityOptions
	Dim EntityResult As PromptEntityResult
	Dim RadiusOptions As PromptDoubleOptions
	Dim RadiusResult As PromptDoubleResult

	Dim trnsction As Transaction
	
	'.
	'. Convert:: ARC

	If SourceObjectResult.StringResult = "Arc" Then
	
		'.
		'. Get the arc destination object.
	
		DestinationObjectOptions = New PromptKeywordOptions(vbCrLf & "DS> Convert " & SourceObjectResult.StringResult & " To:")
		DestinationObjectOptions.Keywords.Add( "2dpoly" )
		DestinationObjectOptions.Keywords.Add( "3dpoly" )
		DestinationObjectOptions.Keywords.Add( "Circle" )
		' Each source type keeps its own destination default in a separate registry value (ArcOpt
		' here), so the last target is remembered per source.
		DestinationObjectOptions.Keywords.Default = DotNetSupp.GenRegistry.RegGetValue( "ZalvaVio", cmdName, "ArcOpt", "Circle" )
		
		DestinationObjectResult = SupExtEditor.ActEdt.GetKeywords( DestinationObjectOptions )
		If DestinationObjectResult.Status <> PromptStatus.OK Then Exit Sub
		DotNetSupp.GenRegistry.RegPutValue( "ZalvaVio", cmdName, "ArcOpt", DestinationObjectResult.StringResult )
		
		Select Case DestinationObjectResult.StringResult
			'.
			'. ARC --> POLY3D
		
			Case "3dpoly"
		
				' Only one arc is converted in this path, picked with GetEntity; AddAllowedClass
				' with True accepts exactly the Arc class and shows the reject message for
				' anything else.
				EntityOptions = New PromptEntityOptions(vbCrLf & "DS> Select Arc Object:")
				EntityOptions.SetRejectMessage(vbCrLf & "Select only supported objects !!!")
				EntityOptions.AddAllowedClass( GetType(Arc), True )

				EntityResult = SupExtEditor.ActEdt.GetEntity( EntityOptions )
				If EntityResult.Status <> PromptStatus.OK Then Exit Sub

				'.
				'. Clear the temporary graphics.

				SupExtEditor.DrawClear( SupExtEditor.ActEdt )

				'.
				'. Get the middle ordinate.

				RadiusOptions = New PromptDoubleOptions(vbCrLf & "DS> Middle Ordinate:")
				' The middle ordinate, default 0.05, is later passed to ExtCircularArc.Points to
				' generate the intermediate vertices along the arc.
				RadiusOptions.DefaultValue = 0.05
				RadiusResult = SupExtEditor.ActEdt.GetDouble( RadiusOptions )
				If RadiusResult.Status <> PromptStatus.OK Then Exit Sub
			
				' The transaction starts before the elevation prompts, so the arc is open for
				' write while the user answers them; cancelling any of those prompts skips the
				' insertion but still reaches the commit, which then saves nothing new.
				trnsction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction()
				Try
			
					'.
					'. Get the current database objects.

					Dim blkrec As BlockTableRecord = CType(trnsction.GetObject( SupExtDatabase.ActDbs.CurrentSpaceId, OpenMode.ForWrite ), BlockTableRecord)
				
					' The arc is opened through its ObjectId, which uses the top transaction, here
					' the one just started.
					Dim acArc As Arc = CType(EntityResult.ObjectId.GetObject( OpenMode.ForWrite ), Arc)

					'.
					'. Display first point.
				
					SupExtEditor.DrawSquare( SupExtEditor.ActEdt, acArc.StartPoint, 10 )
					
					'.
					'. Get the first point elevation.
					
					Dim beginElevOptions As New PromptDoubleOptions(vbCrLf & "DS> Begin Elevation:")

					' The square drawn at the start point marks which end the begin elevation
					' applies to; the triangle drawn next marks the end point for the second
					' elevation.
					Dim beginElevResult As PromptDoubleResult = SupExtEditor.ActEdt.GetDouble( beginElevOptions )
					If beginElevResult.Status = PromptStatus.OK Then

						'.
						'. Display the end point.
					
						SupExtEditor.DrawTriangle( SupExtEditor.ActEdt, acArc.EndPoint, 10 )
						
						'.
						'. Get the second point elevation.
						
						Dim endElevOptions As New PromptDoubleOptions(vbCrLf & "DS> Ending Elevation:")
					
						Dim endElevResult As PromptDoubleResult = SupExtEditor.ActEdt.GetDouble( endElevOptions )
						If endElevResult.Status = PromptStatus.OK Then

							'.
							'. Get the direction. 

							Dim revDirOptions = New PromptKeywordOptions(vbCrLf & "DS> Reverse Direction:" )
							' Reversing only flips the vertex order of the new polyline, so its
							' first vertex becomes the arc's end; the default No keeps
							' start-to-end order.
							revDirOptions.Keywords.Add( "Yes" )
							revDirOptions.Keywords.Add( "No" )
							revDirOptions.Keywords.Default = "No"
							Dim revDirResult = SupExtEditor.ActEdt.GetKeywords( revDirOptions )
							If revDirResult.Status = PromptStatus.OK Then

								'.
								'. Insert the new 3d polyline.

								Dim firstpt As Point3d = acArc.StartPoint
								SupExtPoint3d.SetElevAbsolute( firstpt, beginElevResult.Value )
						
								Dim scndpt As Point3d = acArc.EndPoint
								SupExtPoint3d.SetElevAbsolute( scndpt, endElevResult.Value )
						
								Dim middlept As Point3d = SupExtArc.MidPoint( acArc )
								' The middle point's Z is the average of the two end points' Z
								' values, so Z values 10 and 14 give 12 at the arc's midpoint.
								SupExtPoint3d.SetElevAbsolute( middlept, DotNetSupp.GenDouble.MultiplyBy( DotNetSupp.GenDouble.Add( firstpt.Z, scndpt.Z ), 0.5 ) )
					
								' A circular arc through the start, middle and end points defines
								' the 3D curve from which the intermediate vertices are generated.
								Dim acCirArc3d As New CircularArc3d( firstpt, middlept, scndpt )
								Dim acPntCol3d As List( Of Point3d ) = ExtCircularArc.Points( acCirArc3d, RadiusResult.Value )
							
								' The vertex list is the first point, the generated intermediate
								' points and the last point, in that order, before any reversal.
								Dim prmptpnts As New List( Of Point3d )
								prmptpnts.Add( firstpt )
								prmptpnts.AddRange( acPntCol3d.ToArray )
								prmptpnts.Add( scndpt )
								If revDirResult.StringResult = "Yes" Then prmptpnts.Reverse
					
								' The new 3D polyline takes the arc's properties, then SwapIdWith
								' gives it the arc's object id, swapping xdata and extension
								' dictionary too, so anything referring to the arc now refers to
								' the polyline; Erase then removes the arc geometry, which now
								' carries the polyline's former id.
								Dim poly3d As Polyline3d = SupExtBlockRec.Add3dPolyline( blkrec, prmptpnts )
								poly3d.SetPropertiesFrom( acArc )
								acArc.SwapIdWith( poly3d.ObjectId, True, True )
								acArc.Erase

							End If
						End If
					End If

					trnsction.Commit()
					' Clearing after the commit removes the square and triangle markers.
					SupExtEditor.DrawClear( SupExtEditor.ActEdt )
					
				Finally
					trnsction.Dispose()
				End Try

			'.
			'. ARC --> CIRCLE,POLYLINE

			Case "2dpoly","Circle"

				' The DXF start-name filter restricts the selection to ARC entities, so each later
				' cast to Arc is expected to succeed.
				Dim arcFilterTypes As New List(Of TypedValue)
				arcFilterTypes.Add( New TypedValue( DxfCode.Start, "ARC" ) )
				Dim arcFilter As SelectionFilter = New SelectionFilter( arcFilterTypes.ToArray )
			
				Dim arcSetResult As PromptSelectionResult = SupExtEditor.ActEdt.GetSelection( arcFilter )
				If arcSetResult.Status <> PromptStatus.OK Then Exit Sub

				trnsction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction()
				Try

					Dim blkrec As BlockTableRecord = CType(trnsction.GetObject( SupExtDatabase.ActDbs.CurrentSpaceId, OpenMode.ForWrite ), BlockTableRecord)

					' The ids are copied from the selection set into a list before the loop, and
					' its count sizes the progress meter.
					Dim arcIds As New List(Of ObjectId)(arcSetResult.Value.GetObjectIds)
				
					SupExtEditor.ProgressInit( SupExtEditor.ActEdt, "Processing: ", arcIds.Count )
					For Each arcId As ObjectId In arcIds
					
						Dim arcArc As Arc = CType(trnsction.GetObject( arcId, OpenMode.ForWrite ), Arc)
			
						Select Case DestinationObjectResult.StringResult

							'.
							'. ARC --> POLYLINE
							
							Case "2dpoly"
								' The included angle runs counterclockwise from StartAngle to
								' EndAngle, adding a full turn when the arc crosses angle zero:
								' StartAngle 3π/2 and EndAngle π/2 give 2π − 3π/2 + π/2 = π. The
								' bulge is the tangent of a quarter of that angle, so π gives
								' tan(π/4) = 1, a semicircle, and π/2 gives about 0.414.
								Dim arcSngle As Double = 0.0
								If arcArc.EndAngle > arcArc.StartAngle Then
									arcSngle = arcArc.EndAngle - arcArc.StartAngle
								Else
									arcSngle = (Math.PI * 2) - arcArc.StartAngle + arcArc.EndAngle
								End If
								Dim arcBulge As Double = Math.Tan( arcSngle * 0.25 )
						
								' The first vertex carries the bulge that shapes the single
								' segment from start to end; the end vertex bulge is zero because
								' no segment follows it.
								Using newPoly As Polyline = New Polyline(2)
									newPoly.SetDatabaseDefaults()
									newPoly.AddVertexAt( 0, SupExtPoint3d.To2D(arcArc.StartPoint), arcBulge, 0, 0 )
									newPoly.AddVertexAt( 1, SupExtPoint3d.To2D(arcArc.EndPoint), 0, 0, 0 )
									' Vertices are 2D, so the arc's start Z becomes the polyline's
									' elevation; only layer and color are copied here, while the
									' circle case also copies linetype and thickness.
									newPoly.Elevation = arcArc.StartPoint.Z
									newPoly.Layer = arcArc.Layer
									newPoly.Color = arcArc.Color
									
									blkrec.AppendEntity( newPoly )
									trnsction.AddNewlyCreatedDBObject( newPoly, True )
								End Using

							'.
							'. ARC --> CIRCLE

							Case "Circle"
								' The circle reuses the arc's center, normal and radius, so it
								' lies in the arc's plane and completes the arc's missing sweep.
								Using newCircle As Circle = New Circle( arcArc.Center, arcArc.Normal, arcArc.Radius )
									newCircle.SetDatabaseDefaults()
									newCircle.LayerId = arcArc.LayerId
									newCircle.Color = arcArc.Color
									newCircle.LinetypeId = arcArc.LinetypeId
									newCircle.Thickness = arcArc.Thickness
									
									blkrec.AppendEntity( newCircle )
									trnsction.AddNewlyCreatedDBObject( newCircle, True )
								End Using

						End Select
				
						' The arc is erased without an id swap in this path, so references to it
						' are not carried over to the new entity.
						arcArc.Erase()
						SupExtEditor.ProgressBump( SupExtEditor.ActEdt )
						
					Next
					SupExtEditor.ProgressStop( SupExtEditor.ActEdt )
					trnsction.Commit()
					
				Finally
					trnsction.Dispose()
				End Try
			
		End Select
	
	'.
	'. Convert:: CIRCLE

	ElseIf SourceObjectResult.StringResult = "Circle" Then
		
		'.
		'. Get the circle destination object.
	
		DestinationObjectOptions = New PromptKeywordOptions(vbCrLf & "DS> Convert " & SourceObjectResult.StringResult & " To:")
		DestinationObjectOptions.Keywords.Add( "Ellipse" )
		DestinationObjectOptions.Keywords.Add( "Polyline" )
		' CirOpt remembers the last circle target, defaulting to Polyline.
		DestinationObjectOptions.Keywords.Default = DotNetSupp.GenRegistry.RegGetValue( "ZalvaVio", cmdName, "CirOpt", "Polyline" )
		
		DestinationObjectResult = SupExtEditor.ActEdt.GetKeywords( DestinationObjectOptions )
		If DestinationObjectResult.Status <> PromptStatus.OK Then Exit Sub
		DotNetSupp.GenRegistry.RegPutValue( "ZalvaVio", cmdName, "CirOpt", DestinationObjectResult.StringResult )

		Dim circleFilterTypes As New List(Of TypedValue)
		circleFilterTypes.Add( New TypedValue( DxfCode.Start, "CIRCLE" ) )
		Dim circleFilter As SelectionFilter = New SelectionFilter( circleFilterTypes.ToArray )
	
		Dim circleSetResult As PromptSelectionResult = SupExtEditor.ActEdt.GetSelection( circleFilter )
		If circleSetResult.Status <> PromptStatus.OK Then Exit Sub

		trnsction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction()
		Try

			Dim blkrec As BlockTableRecord = CType(trnsction.GetObject( SupExtDatabase.ActDbs.CurrentSpaceId, OpenMode.ForWrite ), BlockTableRecord)
			Dim circleIds As ObjectId() = circleSetResult.Value.GetObjectIds
			
			SupExtEditor.ProgressInit( SupExtEditor.ActEdt, "Processing: ", circleIds.Length )
			For Each circleId As ObjectId In circleIds						
			
				Dim circleCircle As Circle = CType(trnsction.GetObject( circleId, OpenMode.ForWrite ), Circle)
			
				Select Case DestinationObjectResult.StringResult
					
					'.
					'. CIRCLE --> ELLIPSE
						
					Case "Ellipse"
						' The major axis vector lies along X with the circle's radius as its
						' length; a radius ratio of 1.0 with parameters 0 to 2π gives a closed
						' ellipse of the same size as the circle.
						Dim circleMajor As New Vector3d( circleCircle.Radius, 0.0, 0.0 )
						Using newEllipse As Ellipse = New Ellipse( circleCircle.Center, circleCircle.Normal, circleMajor, 1.0, 0.0, Math.PI * 2.0 )
							newEllipse.SetDatabaseDefaults()
							newEllipse.LayerId = circleCircle.LayerId
							newEllipse.Color = circleCircle.Color
							newEllipse.LinetypeId = circleCircle.LinetypeId
							
							blkrec.AppendEntity( newEllipse )
							trnsction.AddNewlyCreatedDBObject( newEllipse, True )
						End Using

					'.
					'. CIRCLE --> POLYLINE

					Case "Polyline"
						' A bulge of tan(π/4) = 1 makes each segment a semicircle; the bottom
						' point is added first and the top point is inserted ahead of it at index
						' 0, so the closed polyline runs top to bottom and back in two half
						' circles.
						Dim circleBulge As Double = Math.Tan( Math.PI / 4 )
						Using newPoly As Polyline = New Polyline(2)
							newPoly.SetDatabaseDefaults()
							' Vertices use only the center's X and Y; the center's Z becomes the
							' polyline's Elevation below.
							newPoly.AddVertexAt( 0, New Point2d( circleCircle.Center.X, circleCircle.Center.Y - circleCircle.Radius ), circleBulge, 0, 0 )
							newPoly.AddVertexAt( 0, New Point2d( circleCircle.Center.X, circleCircle.Center.Y + circleCircle.Radius ), circleBulge, 0, 0 )
							newPoly.Closed = True
							newPoly.Elevation = circleCircle.Center.Z
							newPoly.Layer = circleCircle.Layer
							newPoly.Color = circleCircle.Color
							
							blkrec.AppendEntity( newPoly )
							trnsction.AddNewlyCreatedDBObject( newPoly, True )
						End Using
					
				End Select
			
				' Each circle is erased after its replacement is appended, with no id swap.
				circleCircle.Erase()
				SupExtEditor.ProgressBump( SupExtEditor.ActEdt )

			Next
			SupExtEditor.ProgressStop( SupExtEditor.ActEdt )
			trnsction.Commit()
				
		Finally
			trnsction.Dispose()
		End Try

		'.
		'. Convert:: ELLIPSE
	
	ElseIf SourceObjectResult.StringResult = "Ellipse" Then
	
		' The ellipse path has no destination prompt: every selected ellipse becomes a lightweight
		' polyline.
		Dim ellipseSetFilter As New List(Of TypedValue)
		ellipseSetFilter.Add( New TypedValue( DxfCode.Start, "ELLIPSE" ) )
		Dim ellipseFilter As SelectionFilter = New SelectionFilter( ellipseSetFilter.ToArray )
	
		Dim ellipseSetResult As PromptSelectionResult = SupExtEditor.ActEdt.GetSelection( ellipseFilter )
		If ellipseSetResult.Status <> PromptStatus.OK Then Exit Sub

		trnsction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction()
		Try
			
			Dim blkrec As BlockTableRecord = CType(trnsction.GetObject( SupExtDatabase.ActDbs.CurrentSpaceId, OpenMode.ForWrite ), BlockTableRecord)
			
			Dim ellpsIds As New List(Of ObjectId)(ellipseSetResult.Value.GetObjectIds)
			SupExtEditor.ProgressInit( SupExtEditor.ActEdt, "Processing: ", ellpsIds.Count )
			For Each ellpsId As ObjectId In ellpsIds
				
				' ObjectId.GetObject opens the ellipse through the top transaction started above.
				Dim ellpsEllipse As Ellipse = CType(ellpsId.GetObject(OpenMode.ForWrite), Ellipse)
				
				' The polyline vertices come from SupExtEntity.Points called with -1.0, the same
				' argument the polyline branch uses.
				Dim ellpsPoints As List(Of Point3d) = SupExtEntity.Points( ellpsEllipse, -1.0 )
				Dim ellpsPoly As Polyline = SupExtBlockRec.AddLwPolyline( blkrec, ellpsPoints, Nothing )
				ellpsPoly.SetPropertiesFrom( ellpsEllipse )
				' The polyline is closed only for a full ellipse, StartAngle exactly 0 and
				' EndAngle within 1e-8 of 2π; an elliptical arc from 0 to π stays open.
				If ( ellpsEllipse.StartAngle = 0.0 And DotNetSupp.GenDouble.FuzzEqual( ellpsEllipse.EndAngle, Math.PI * 2, 0.00000001 ) = True ) Then ellpsPoly.Closed = True
				' The id swap lets the new polyline take over the ellipse's identity before the
				' ellipse object is erased.
				ellpsEllipse.SwapIdWith( ellpsPoly.ObjectId, True, True )
				SupExtEditor.ProgressBump( SupExtEditor.ActEdt )
				ellpsEllipse.Erase
				
			Next
			SupExtEditor.ProgressStop( SupExtEditor.ActEdt )
			trnsction.Commit()
		Finally
			trnsction.Dispose()
		End Try
			
		'.
		'. Convert:: FACE

	ElseIf SourceObjectResult.StringResult = "Face" Then
	
		'.
		'. Get the face destination object.
	
		DestinationObjectOptions = New PromptKeywordOptions(vbCrLf & "DS> Convert " & SourceObjectResult.StringResult & " To:")
		DestinationObjectOptions.Keywords.Add( "2dpoly" )
		DestinationObjectOptions.Keywords.Add( "3dpoly" )
		DestinationObjectOptions.Keywords.Add( "Extruded" )
		DestinationObjectOptions.Keywords.Add( "Solid" )
		' FacOpt defaults to Extruded on first use.
		DestinationObjectOptions.Keywords.Default = DotNetSupp.GenRegistry.RegGetValue( "ZalvaVio", cmdName, "FacOpt", "Extruded" )
		
		DestinationObjectResult = SupExtEditor.ActEdt.GetKeywords( DestinationObjectOptions )
		If DestinationObjectResult.Status <> PromptStatus.OK Then Exit Sub
		DotNetSupp.GenRegistry.RegPutValue( "ZalvaVio", cmdName, "FacOpt", DestinationObjectResult.StringResult )

		Dim faceFilterTypes As New List(Of TypedValue)
		faceFilterTypes.Add( New TypedValue( DxfCode.Start, "3DFACE" ) )
		Dim faceFilter As SelectionFilter = New SelectionFilter( faceFilterTypes.ToArray )
	
		Dim faceSetResult As PromptSelectionResult = SupExtEditor.ActEdt.GetSelection( faceFilter )
		If faceSetResult.Status <> PromptStatus.OK Then Exit Sub

		trnsction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction()
		Try

			Dim blkrec As BlockTableRecord = CType(trnsction.GetObject( SupExtDatabase.ActDbs.CurrentSpaceId, OpenMode.ForWrite ), BlockTableRecord)
			Dim faceIds As ObjectId() = faceSetResult.Value.GetObjectIds
	
			SupExtEditor.ProgressInit( SupExtEditor.ActEdt, "Processing: ", faceIds.Length )
			For Each faceId As ObjectId In faceIds
					
				Dim faceFace As Face = CType(trnsction.GetObject( faceId, OpenMode.ForWrite ), Face)
				' The point list from SupExtFace.UniquePoints is the only input every destination
				' below is built from.
				Dim fcePoints As List( Of Point3d ) = SupExtFace.UniquePoints( faceFace )
	
				Select Case DestinationObjectResult.StringResult
		
					'.
					'. 3dFace --> Lwpoly

					Case "2dpoly"
				
						' Flattened moves the points to Z 0 and Elevation is set to 0 as well, so
						' the closed outline lies in the XY plane whatever the face's height.
						Dim facePoly As Polyline = SupExtBlockRec.AddLwPolyline( blkrec, SupExtPoint3d.Flattened( fcePoints, 0.0 ), Nothing )
						facePoly.SetPropertiesFrom( faceFace )
						facePoly.Closed = True
						facePoly.Elevation = 0.0
						faceFace.SwapIdWith( facePoly.ObjectId, True, True )
					
					'.
					'. 3dFace --> Poly3d

					Case "3dpoly"
					
						' The 3D polyline keeps each point's Z and is closed so the last segment
						' returns to the first point.
						Dim face3D As Polyline3d = SupExtBlockRec.Add3dPolyline( blkrec, fcePoints )
						face3D.SetPropertiesFrom( faceFace )
						face3D.Closed = True
						faceFace.SwapIdWith( face3D.ObjectId, True, True )

					'.
					'. 3dFace --> Extruded solid

					Case "Extruded"
				
						' The temporary 3D polyline and the region built from it are never added
						' to the database, so Using disposes them; only the polylines returned by
						' SupExtRegion.ToPolylines are appended. If Region.CreateFromCurves
						' returns an empty collection, item 0 throws and the Finally disposes the
						' uncommitted transaction, dropping every conversion of this run.
						Using regFace3D As Polyline3d = New Polyline3d( Poly3dType.SimplePoly, SupExtPntCollection.ToCollection(fcePoints), True )
							Dim extrDBCol As DBObjectCollection = New DBObjectCollection
							extrDBCol.Add( regFace3D )
							
							Dim extrRegCol As DBObjectCollection = Region.CreateFromCurves( extrDBCol )
							Using faceRegion As Region = CType(extrRegCol(0), Region)

								Dim extrPolies As DBObjectCollection = SupExtRegion.ToPolylines( faceRegion )
								' Each resulting polyline gets the face's properties; no id swap
								' happens in this case, so the face's id is not passed on.
								For Each extrPoly As Entity In extrPolies
									extrPoly.SetPropertiesFrom( faceFace )
									blkrec.AppendEntity( extrPoly )
									trnsction.AddNewlyCreatedDBObject( extrPoly, True )
								Next

							End Using
						
						End Using

					'.
					'. 3dFace --> Solid
						
					Case "Solid"
						' AddSolid builds the new entity from the point list, and SwapIdWith hands
						' it the face's id.
						Dim faceSolid As Solid = SupExtBlockRec.AddSolid( blkrec, fcePoints )
						faceSolid.SetPropertiesFrom( faceFace )
						faceFace.SwapIdWith( faceSolid.ObjectId, True, True )
					
				End Select
				
				SupExtEditor.ProgressBump( SupExtEditor.ActEdt )
				' Every destination erases the face; where ids were swapped, the erased object is
				' the face geometry under the new entity's former id.
				faceFace.Erase()

			Next
			SupExtEditor.ProgressStop( SupExtEditor.ActEdt )
			trnsction.Commit()
				
		Finally
			trnsction.Dispose()
		End Try
			
		'.
		'. Convert:: LINE

	ElseIf SourceObjectResult.StringResult = "Line" Then
	
		'.
		'. Get the line destination object.
	
		DestinationObjectOptions = New PromptKeywordOptions(vbCrLf & "DS> Convert " & SourceObjectResult.StringResult & " To:")
		DestinationObjectOptions.Keywords.Add( "2dpoly" )
		DestinationObjectOptions.Keywords.Add( "3dpoly" )
		DestinationObjectOptions.Keywords.Add( "Ray" )
		DestinationObjectOptions.Keywords.Add( "Xline" )
		' LinOpt defaults to Ray on first use.
		DestinationObjectOptions.Keywords.Default = DotNetSupp.GenRegistry.RegGetValue( "ZalvaVio", cmdName, "LinOpt", "Ray" )
		
		DestinationObjectResult = SupExtEditor.ActEdt.GetKeywords( DestinationObjectOptions )
		If DestinationObjectResult.Status <> PromptStatus.OK Then Exit Sub
		DotNetSupp.GenRegistry.RegPutValue( "ZalvaVio", cmdName, "LinOpt", DestinationObjectResult.StringResult )

		Dim lineFilterTypes As New List(Of TypedValue)
		lineFilterTypes.Add( New TypedValue( DxfCode.Start, "LINE" ) )
		Dim lineFilter As SelectionFilter = New SelectionFilter( lineFilterTypes.ToArray )
	
		Dim lineSetResult As PromptSelectionResult = SupExtEditor.ActEdt.GetSelection( lineFilter )
		If lineSetResult.Status <> PromptStatus.OK Then Exit Sub

		trnsction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction()
		Try

			Dim blkrec As BlockTableRecord = CType(trnsction.GetObject( SupExtDatabase.ActDbs.CurrentSpaceId, OpenMode.ForWrite ), BlockTableRecord)
					
			SupExtEditor.ProgressInit( SupExtEditor.ActEdt, "Processing: ", lineSetResult.Value.GetObjectIds.Length )
			' GetObjectIds is called once for the count and again for the loop; both read the same
			' selection set.
			For Each lineId As ObjectId In lineSetResult.Value.GetObjectIds
			
				Dim lineLine As Line = CType(lineId.GetObject( OpenMode.ForWrite ), Line)
	
				Select Case DestinationObjectResult.StringResult
		
					'.
					'. LINE --> LWPOLY

					Case "2dpoly"
				
						Dim linePoints As New List(Of Point3d)
						linePoints.Add( lineLine.StartPoint )
						linePoints.Add( lineLine.EndPoint )
						' The start point's Z is passed to Flatten for the whole two-point list
						' before the polyline is built.
						SupExtPoint3d.Flatten(linePoints, lineLine.StartPoint.Z)
						Dim linePoly As Polyline = SupExtBlockRec.AddLwPolyline( blkrec, linePoints, Nothing )
						linePoly.SetPropertiesFrom( lineLine )
						lineLine.SwapIdWith( linePoly.ObjectId, True, True )
					
					'.
					'. LINE --> POLY3D

					Case "3dpoly"

						Dim line3D As New Point3dCollection
						line3D.Add( lineLine.StartPoint )
						line3D.Add( lineLine.EndPoint )
						' The 3D polyline keeps both end Z values and stays open (False); it is
						' appended directly and the line's id is not swapped to it.
						Dim face3D As Polyline3d = New Polyline3d( Poly3dType.SimplePoly, line3D, False )
						face3D.SetDatabaseDefaults()
						face3D.SetPropertiesFrom( lineLine )
						blkrec.AppendEntity( face3D )
						trnsction.AddNewlyCreatedDBObject( face3D, True )

					'.
					'. LINE --> RAY

					Case "Ray"

						Dim lineRay As Ray = New Ray
						lineRay.SetDatabaseDefaults()
						lineRay.SetPropertiesFrom( lineLine )
						' A ray starts at the line's start point and extends without end through
						' its end point, so its direction follows the line's start-to-end order.
						lineRay.BasePoint = lineLine.StartPoint
						lineRay.SecondPoint = lineLine.EndPoint
						blkrec.AppendEntity( lineRay )
						trnsction.AddNewlyCreatedDBObject( lineRay, True )
					
					'.
					'. LINE --> XLINE

					Case "Xline"
					
						Dim lineXline As Xline = New Xline
						lineXline.SetDatabaseDefaults()
						lineXline.SetPropertiesFrom( lineLine )
						' An Xline through the same two points extends in both directions, so the
						' line's direction does not affect the result.
						lineXline.BasePoint = lineLine.StartPoint
						lineXline.SecondPoint = lineLine.EndPoint
						blkrec.AppendEntity( lineXline )
						trnsction.AddNewlyCreatedDBObject( lineXline, True )
					
				End Select
			
				' Every line is erased whether or not its id was swapped to the new entity.
				lineLine.Erase()
				SupExtEditor.ProgressBump( SupExtEditor.ActEdt )

			Next
			SupExtEditor.ProgressStop( SupExtEditor.ActEdt )
			trnsction.Commit()
		
		Finally
			trnsction.Dispose()
		End Try
	
		'.
		'. Convert:: POLYLINE

	ElseIf SourceObjectResult.StringResult = "Polyline" Then
	
		'.
		'. Get the polyline destination object.
	
		DestinationObjectOptions = New PromptKeywordOptions(vbCrLf & "DS> Convert " & SourceObjectResult.StringResult & " To:")
		DestinationObjectOptions.Keywords.Add( "Arc" )
		DestinationObjectOptions.Keywords.Add( "Circle" )
		DestinationObjectOptions.Keywords.Add( "Ellipse" )
		DestinationObjectOptions.Keywords.Add( "Face" )
		DestinationObjectOptions.Keywords.Add( "Mline" )
		' The uppercase O in sOlid gives it a keyword shortcut distinct from Spline; the Case
		' below must spell it the same way because StringResult returns the keyword as it was
		' added.
		DestinationObjectOptions.Keywords.Add( "sOlid" )
		DestinationObjectOptions.Keywords.Add( "Spline" )
		DestinationObjectOptions.Keywords.Default = DotNetSupp.GenRegistry.RegGetValue( "ZalvaVio", cmdName, "PlnOpt", "Arc" )
		
		DestinationObjectResult = SupExtEditor.ActEdt.GetKeywords( DestinationObjectOptions )
		If DestinationObjectResult.Status <> PromptStatus.OK Then Exit Sub
		DotNetSupp.GenRegistry.RegPutValue( "ZalvaVio", cmdName, "PlnOpt", DestinationObjectResult.StringResult )

		Dim plnFilterTypes As New List(Of TypedValue)
		' Only lightweight polylines pass this filter, so the cast to Polyline holds for every
		' selected id.
		plnFilterTypes.Add( New TypedValue( DxfCode.Start, "LWPOLYLINE" ) )
		Dim plnFilter As SelectionFilter = New SelectionFilter( plnFilterTypes.ToArray )
	
		Dim plnSetResult As PromptSelectionResult = SupExtEditor.ActEdt.GetSelection( plnFilter )
		If plnSetResult.Status <> PromptStatus.OK Then Exit Sub

		trnsction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction()
		Try

			Dim blkrec As BlockTableRecord = CType(trnsction.GetObject( SupExtDatabase.ActDbs.CurrentSpaceId, OpenMode.ForWrite ), BlockTableRecord)
			
			SupExtEditor.ProgressInit( SupExtEditor.ActEdt, "Processing: ", plnSetResult.Value.GetObjectIds.Length )
			For Each plnId As ObjectId In plnSetResult.Value.GetObjectIds

				Dim plnPoly As Polyline = CType(plnId.GetObject( OpenMode.ForWrite ), Polyline)
				' plnKept stays False unless a destination cannot be built from the points, and it
				' decides whether the source polyline survives.
				Dim plnPoints As List(Of Point3d) = SupExtEntity.Points( plnPoly, -1.0 )
				Dim plnKept As Boolean = False

				Select Case DestinationObjectResult.StringResult

					'.
					'. POLYLINE --> ARC
					
					Case "Arc"
						' Three points are taken from the flattened list: the first, the one at
						' index Count \ 2 and the last; 5 points give indexes 0, 2 and 4, and 4
						' points give 0, 2 and 3. The arc passes through those three, so other
						' vertices do not affect its shape.
						plnPoints = SupExtPoint3d.Flattened(plnPoints, 0.0)
						Dim StartPnt As Point3d = plnPoints(0)
						Dim MiddlePnt As Point3d = plnPoints(plnPoints.Count \ 2)
						Dim EndPnt As Point3d = plnPoints(plnPoints.Count - 1)
						Dim acCirArc3d As New CircularArc3d( StartPnt, MiddlePnt, EndPnt )
						' The Arc from ToArc2D is appended here explicitly, whereas the Add
						' helpers used by other cases receive blkrec themselves.
						Dim plnArc As Arc = ExtCircularArc.ToArc2D( acCirArc3d )
						plnArc.SetPropertiesFrom( plnPoly )
						blkrec.AppendEntity( plnArc )
						trnsction.AddNewlyCreatedDBObject( plnArc, True )
						plnPoly.SwapIdWith( plnArc.ObjectId, True, True )

					'.
					'. POLYLINE --> 3DPOLY
						
					Case "3dpoly"
						
					'.
					'. POLYLINE --> CIRCLE
					
					Case "Circle"
						plnPoints = SupExtPoint3d.Flattened(plnPoints, 0.0)
						Dim StartPnt As Point3d = plnPoints(0)
						Dim MiddlePnt As Point3d = plnPoints(plnPoints.Count \ 2)
						Dim EndPnt As Point3d = plnPoints(plnPoints.Count - 1)
						Dim acCirArc3d As New CircularArc3d( StartPnt, MiddlePnt, EndPnt )
						' The circle takes the center and radius of the three-point arc; AddCircle
						' returns an id that is reopened for write so properties can be set and
						' the id swapped.
						Dim plnCircle As Circle = CType(SupExtBlockRec.AddCircle(blkrec, acCirArc3d.Center, acCirArc3d.Radius).GetObject(OpenMode.ForWrite), Circle)
						plnCircle.SetPropertiesFrom( plnPoly )
						plnPoly.SwapIdWith( plnCircle.ObjectId, True, True )
					
					'.
					'. POLYLINE --> ELLIPSE
					
					Case "Ellipse"
						' The ellipse is fitted around the centroid: the farthest point sets the
						' major axis direction and length, and the nearest distance divided by
						' that length gives the radius ratio, so a farthest point at 10 and a
						' nearest at 4 give 0.4.
						Dim centr As Point3d = SupExtPoint3d.Centroid(plnPoints, SupExtPoint3d.CentroidMethod.Standard)
						' Starting from Double.MinValue and Double.MaxValue lets the first point
						' set both extremes.
						Dim distMax As Double = Double.MinValue
						Dim distMin As Double = Double.MaxValue
						Dim majrAxis As Point3d
						For Each pnt As Point3d In plnPoints
							Dim cpDist As Double = SupExtPoint3d.DistanceTo( centr, pnt, False )
							If cpDist < distMin Then 
								Dim minrAxis As Point3d = pnt
								distMin = cpDist
							End If
							If cpDist > distMax Then 
								majrAxis = pnt
								distMax = cpDist
							End If
						Next
						Dim majorV As Vector3d = centr.GetVectorTo( majrAxis )
						Dim majorL As Double = centr.DistanceTo( majrAxis )
						Dim newRatio As Double = DotNetSupp.GenDouble.DivideBy( distMin, majorL)
						Dim plnEllipse As Ellipse = SupExtBlockRec.AddEllipse( blkrec, centr, majorV, newRatio  )
						plnEllipse.SetPropertiesFrom( plnPoly )
						plnPoly.SwapIdWith( plnEllipse.ObjectId, True, True )

					'.
					'. POLYLINE --> FACE

					Case "Face"
						' A face needs four corners, so only the first four points are used; a
						' polyline with fewer is flagged by plnKept and left in place instead of
						' being erased without a replacement.
						If ( plnPoints.Count >= 4 ) Then
							Dim plnFace As Face = SupExtBlockRec.AddFace( blkrec, plnPoints(0), plnPoints(1), plnPoints(2), plnPoints(3) )
							plnFace.SetPropertiesFrom( plnPoly )
							plnPoly.SwapIdWith( plnFace.ObjectId, True, True )
						Else
							plnKept = True
						End If
						
					'.
					'. POLYLINE --> MLINE

					Case "Mline"
						Dim plnMline As Mline = SupExtBlockRec.AddMline( blkrec, plnPoints )
						plnMline.SetPropertiesFrom( plnPoly )
						' A positive constant width becomes the multiline scale, so width 2 gives
						' scale 2; otherwise the scale set by AddMline is kept.
						If plnPoly.ConstantWidth > 0.0 Then plnMline.Scale = plnPoly.ConstantWidth
						plnPoly.SwapIdWith( plnMline.ObjectId, True, True )
					
					'.
					'. POLYLINE --> SOLID

					Case "sOlid"
						' As with Face, at least four points are required; shorter polylines are
						' flagged and kept.
						If ( plnPoints.Count >= 4 ) Then
							Dim plnSolidice As Solid = SupExtBlockRec.AddSolid( blkrec, plnPoints )
							plnSolidice.SetPropertiesFrom( plnPoly )
							plnPoly.SwapIdWith( plnSolidice.ObjectId, True, True )
						Else
							plnKept = True
						End If						

					'.
					'. POLYLINE --> SPLINE

					Case "Spline"
						Dim plnSpline As Spline = SupExtBlockRec.AddSpline( blkrec, plnPoints )
						plnSpline.SetPropertiesFrom( plnPoly )
						plnPoly.SwapIdWith( plnSpline.ObjectId, True, True )
					
				End Select
				
				' Polylines flagged by plnKept are left untouched; all others are erased after
				' their conversion.
				If Not plnKept Then plnPoly.Erase()
				SupExtEditor.ProgressBump( SupExtEditor.ActEdt )

			Next
			SupExtEditor.ProgressStop( SupExtEditor.ActEdt )
			trnsction.Commit()
		
		Finally
			trnsction.Dispose()
		End Try

		'.
		'. Convert:: SPLINE

	ElseIf SourceObjectResult.StringResult = "Spline" Then
	
		DestinationObjectOptions = New PromptKeywordOptions(vbCrLf & "DS> Convert " & SourceObjectResult.StringResult & " To:")
		DestinationObjectOptions.Keywords.Add( "Mline" )
		DestinationObjectOptions.Keywords.Add( "Polyline" )
		' SplOpt remembers the last spline target, defaulting to Mline.
		DestinationObjectOptions.Keywords.Default = DotNetSupp.GenRegistry.RegGetValue( "ZalvaVio", cmdName, "SplOpt", "Mline" )
		
		DestinationObjectResult = SupExtEditor.ActEdt.GetKeywords( DestinationObjectOptions )
		If DestinationObjectResult.Status <> PromptStatus.OK Then Exit Sub
		DotNetSupp.GenRegistry.RegPutValue( "ZalvaVio", cmdName, "SplOpt", DestinationObjectResult.StringResult )

		Dim splnFilterTypes As New List(Of TypedValue)
		splnFilterTypes.Add( New TypedValue( DxfCode.Start, "SPLINE" ) )
		Dim splnFilter As SelectionFilter = New SelectionFilter( splnFilterTypes.ToArray )
	
		Dim splnSetResult As PromptSelectionResult = SupExtEditor.ActEdt.GetSelection( splnFilter )
		If splnSetResult.Status <> PromptStatus.OK Then Exit Sub
	
		' The interval is a 2D distance that may be zero but not negative; zero selects the
		' spline's control points instead of sampling, and the value is remembered as SplInt.
		Dim vertexOptions = New PromptDistanceOptions(vbCrLf & "DS> Vertex Interval (0.0 for Control Points)")
		vertexOptions.AllowZero = True
		vertexOptions.AllowNegative = False
		vertexOptions.DefaultValue = DotNetSupp.GenRegistry.RegGetValue( "ZalvaVio", cmdName, "SplInt", 0.0 )
		vertexOptions.Only2d = True

		Dim vertexResult As PromptDoubleResult = SupExtEditor.ActEdt.GetDistance( vertexOptions )
		If vertexResult.Status <> PromptStatus.OK Then Exit Sub
		DotNetSupp.GenRegistry.RegPutValue( "ZalvaVio", cmdName, "SplInt", vertexResult.Value )
	
		trnsction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction()
		Try

			Dim blkrec As BlockTableRecord = CType(trnsction.GetObject( SupExtDatabase.ActDbs.CurrentSpaceId, OpenMode.ForWrite ), BlockTableRecord)
			Dim splnIds As New List( Of ObjectId )( splnSetResult.Value.GetObjectIds )
			SupExtEditor.ProgressInit( SupExtEditor.ActEdt, "Processing: ", splnIds.Count )
			For Each splnId As ObjectId In splnIds
				
				Dim splnPoints As New List(Of Point3d)
				' The two True flags open the spline even if it is erased or on a locked layer, so
				' a selected spline on a locked layer is still converted.
				Dim splnSpline As Spline = CType(splnId.GetObject( OpenMode.ForWrite, True, True ), Spline)
				' With an interval of 0.0 the points come from SupExtTransform.GetPoints on the
				' spline's id; any other value is passed to SupExtEntity.Points as the interval.
				If vertexResult.Value = 0.0 Then
					splnPoints = SupExtTransform.GetPoints( splnSpline.ObjectId )
				Else
					splnPoints = SupExtEntity.Points( splnSpline, vertexResult.Value )
				End If
				
				Select Case DestinationObjectResult.StringResult
					Case "Mline"
						' Both destinations take the spline's properties and its id through
						' SwapIdWith before the spline is erased.
						Dim splnMline As Mline = SupExtBlockRec.AddMline(blkrec, splnPoints )
						splnMline.SetPropertiesFrom( splnSpline )
						splnSpline.SwapIdWith( splnMline.ObjectId, True, True )
						
					Case "Polyline"
						Dim splnPolyline As Polyline = SupExtBlockRec.AddLwPolyline(blkrec, splnPoints, Nothing)
						splnPolyline.SetPropertiesFrom( splnSpline )
						splnSpline.SwapIdWith( splnPolyline.ObjectId, True, True )
				
				End Select
				
				SupExtEditor.ProgressBump( SupExtEditor.ActEdt )
				splnSpline.Erase

			Next
			SupExtEditor.ProgressStop( SupExtEditor.ActEdt )
			trnsction.Commit()
		Finally
			trnsction.Dispose()
		End Try

	End If

End Sub

End Module
