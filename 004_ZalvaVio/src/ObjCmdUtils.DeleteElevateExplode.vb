' Provides AutoCAD commands that clean up or reshape drawing objects: erasing duplicate,
' empty-text, proxy and near-zero-length entities; moving numeric annotations to the elevation
' written in their text; and replacing selected entities with geometry round-tripped through a
' Windows metafile. The commands follow the same pattern. Each clears the command help, gets a
' selection or scans the database, does its edits inside one transaction, then echoes a count to
' the editor. Most of them reach the active editor and database through SupExtEditor and
' SupExtDatabase, while DelProxies and DelZeroLen read the database from the active MDI document.
Imports System.IO

Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.Runtime

Imports DotNetSupp

Partial Public Module ObjCmdUtils

#Region "ZalvaVio Functions"

	'****************************************************************************
	'* DeleteDups [TP]
	'*
	Public Sub DeleteDups()

		SupExtEditor.SetCommandHelp(SupExtEditor.ActEdt, String.Empty)
		Dim xPmpRes As PromptSelectionResult = SupExtEditor.ActEdt.GetSelection

		'If the selection status is OK the user selected something
		If xPmpRes.Status = PromptStatus.OK Then

			Dim xOldObjIds As List(Of ObjectId)

			Dim xObjIds_Del As List(Of ObjectId)
			Dim xObjIds_Old As List(Of ObjectId)

			xObjIds_Del = New List(Of ObjectId)
			xObjIds_Old = New List(Of ObjectId)
			' Both the outer and inner loops walk this snapshot in the same selection order, so
			' which object of a duplicate pair survives depends on that order.
			xOldObjIds = New List(Of ObjectId)(xPmpRes.Value.GetObjectIds)

			' These names go with every entity to SupExtEntity.PropertyList. The comparison below
			' pairs the returned properties by index, so two entities of the same type must yield
			' their lists in the same order.
			Dim xPropNms As List(Of String) = New List(Of String)(New String() {"Handle", "ObjectId", "UnmanagedObject"})

			'Start the Transaction to get the objects
			Using xTrans As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction

				'Get store object properties
				Dim xObjPrms As Dictionary(Of ObjectId, List(Of System.Reflection.PropertyInfo))
				xObjPrms = New Dictionary(Of ObjectId, List(Of System.Reflection.PropertyInfo))

				' Properties are gathered once per object before the pairwise pass, so the
				' quadratic comparison loop reuses them instead of reflecting again.
				For Each xObjId As ObjectId In xOldObjIds
					Dim xEnt As Entity = xObjId.GetObject(OpenMode.ForRead)
					xObjPrms.Add(xObjId, SupExtEntity.PropertyList(xEnt, xPropNms))
				Next

				'The outer loop is the kept object - the other objects are
				'compared against it as possible duplicates
				For Each xNewObjId As ObjectId In xOldObjIds

					' xIsOkay turns False once this outer object has matched another. Only outer
					' objects that matched nothing are added to xObjIds_Old. An outer object
					' already marked for deletion skips the comparison and is still added there.
					Dim xIsOkay As Boolean = True

					If Not xObjIds_Del.Contains(xNewObjId) Then

						Dim xNewEnt As Entity = xNewObjId.GetObject(OpenMode.ForRead)

						For Each xOldObjId As ObjectId In xOldObjIds

							' Objects in xObjIds_Old, and the outer object itself, are never
							' tested as duplicates.
							If Not xObjIds_Old.Contains(xOldObjId) AndAlso Not xOldObjId.Equals(xNewObjId) Then

								'Open the other object
								Dim xOldEnt As Entity = xOldObjId.GetObject(OpenMode.ForRead)

								' A candidate must have the same runtime type name and exactly
								' equal geometric extents before any property is compared.
								If xNewEnt.GetType.Name.Equals(xOldEnt.GetType.Name) Then
									If xNewEnt.GeometricExtents.Equals(xOldEnt.GeometricExtents) Then

										Dim xNewPrms As List(Of Reflection.PropertyInfo) = xObjPrms(xNewObjId)
										Dim xOldPrms As List(Of Reflection.PropertyInfo) = xObjPrms(xOldObjId)

										Dim xSame As Boolean = True
										' Properties whose type is not primitive, enum or String
										' (points, vectors, objects) are skipped, so two objects
										' differing only in such values still count as duplicates.
										For i As Integer = 0 To xNewPrms.Count - 1

											Dim xNewPrm As System.Reflection.PropertyInfo = xNewPrms(i)
											Dim xOldPrm As System.Reflection.PropertyInfo = xOldPrms(i)

											' Object.Equals on boxed values is exact, so a double
											' differing in the last digit, or a layer name
											' differing only in case, keeps both objects.
											If (xNewPrm.PropertyType.IsPrimitive OrElse xNewPrm.PropertyType.IsEnum OrElse xNewPrm.PropertyType Is GetType(String)) AndAlso _
												Not Object.Equals(xNewPrm.GetValue(xNewEnt, Nothing), xOldPrm.GetValue(xOldEnt, Nothing)) Then

												' The first differing plain value (number, flag, enum, text) ends
												' the property check and the other object is kept.
												xSame = False

												Exit For

											End If

										Next

										' The matching candidate is queued for erasure and the
										' outer object is kept.
										If xSame Then
											xObjIds_Del.Add(xOldObjId)
											xIsOkay = False
										End If

									End If
								End If

							End If

						Next

					End If

					If xIsOkay Then
						xObjIds_Old.Add(xNewObjId)
					End If

				Next

				If xObjIds_Del.Count > 0 Then
					SupExtEditor.EchoString(SupExtEditor.ActEdt, _
						"DS> Total of (" & xObjIds_Del.Count & ") Duplicate Found !!!", True)
					' The erase happens inside the open transaction and only takes effect with the
					' commit below.
					SupExtDatabase.ObjectErase(SupExtDatabase.ActDbs, xObjIds_Del)
				Else
					SupExtEditor.EchoString(SupExtEditor.ActEdt, _
						"DS> No Duplicate Objects Found !!!", True)
				End If

				'Have to Commit the Transaction
				xTrans.Commit()

			End Using

		End If

	End Sub

	'****************************************************************************
	'* DelNullText [TP]
	'*
	Public Sub DelNullText()

		SupExtEditor.SetCommandHelp(SupExtEditor.ActEdt, String.Empty)

		Dim xCntDel As Integer = 0
		' The count is read first, while the empty text objects still exist, and is then reported
		' as the number removed.
		xCntDel = SupExtDatabase.ActDbs.CountEmptyObjects(ObjectSubclass.Text)
		SupExtDatabase.ActDbs.EraseEmptyObjects(ObjectSubclass.Text)

		If xCntDel > 0 Then
			SupExtEditor.EchoString(SupExtEditor.ActEdt, _
				"DS> Total of (" & xCntDel.ToString & ") Empty Text Objects " & _
				"Deleted !!!", True)
		Else
			SupExtEditor.EchoString(SupExtEditor.ActEdt, _
				"DS> No Empty Text Objects Found !!!", True)
		End If

	End Sub

	'****************************************************************************
	'* DelProxies [TP]
	'*
	Public Sub DelProxies()

		SupExtEditor.SetCommandHelp(SupExtEditor.ActEdt, String.Empty)

		'Create the key/value pair dictionary to store the data
		Dim xCounter As New SortedDictionary(Of String, Integer)

		Dim xDbs As Database = Application.DocumentManager.MdiActiveDocument.Database

		' Every layout block table record (model space and each paper space layout) is scanned, so
		' proxies inside ordinary block definitions are not touched.
		Using xTrans As Transaction = xDbs.TransactionManager.StartTransaction

			'Open the block table and its block table records
			Using xBlkTbl As BlockTable = xDbs.BlockTableId.GetObject(OpenMode.ForRead)
				For Each xBlkTbId As ObjectId In xBlkTbl
					Dim xBlkTblRec As BlockTableRecord = xTrans.GetObject(xBlkTbId, _
						OpenMode.ForRead)

					'Check to see if it is a paper space block table record
					If xBlkTblRec.IsLayout Then
						' The Layout is opened only to supply its name as the key for the
						' per-layout tally.
						Dim xLayout As Layout = xTrans.GetObject(xBlkTblRec.LayoutId, _
							OpenMode.ForRead)

						'Open each entity in the block table record
						For Each xEnId As ObjectId In xBlkTblRec
							Dim xEntity As Entity = xTrans.GetObject(xEnId, _
								OpenMode.ForRead)
							' The Finally block disposes each entity even if opening it for write
							' or erasing it throws.
							Try
								'Verify if it is a proxy if yes erase it
								If xEntity.IsAProxy Then
									xEntity.UpgradeOpen()
									xEntity.Erase()

									' The first proxy in a layout creates its entry with 1, and
									' later ones increment it. SortedDictionary makes the report
									' come out in layout-name order.
									If Not xCounter.ContainsKey(xLayout.LayoutName) Then
										xCounter.Add(xLayout.LayoutName, 1)
									Else
										xCounter(xLayout.LayoutName) += 1
									End If

								End If

							Finally
								If xEntity IsNot Nothing Then xEntity.Dispose()
							End Try
						Next
					End If
				Next
			End Using
			xTrans.Commit()
		End Using

		'Display the info to the user
		If xCounter.Count > 0 Then
			For Each sInfo As KeyValuePair(Of String, Integer) In xCounter
				SupExtEditor.EchoString(SupExtEditor.ActEdt, _
					sInfo.Key & " (" & sInfo.Value & ") Proxy Objects Erased.", True)
			Next
		Else
			SupExtEditor.ActEdt.WriteMessage(vbCr & "DS> No Proxy " & _
				"Objects found !!!")
		End If

	End Sub

	'****************************************************************************
	'* DelZeroLen [TP]
	'*
	Public Sub DelZeroLen()

		SupExtEditor.SetCommandHelp(SupExtEditor.ActEdt, String.Empty)

		Dim xPmtOpts As PromptSelectionOptions
		xPmtOpts = New PromptSelectionOptions()

		xPmtOpts.MessageForAdding = vbLf & "DS> Select Objects: "
		Dim xPmtRes As PromptSelectionResult

		xPmtRes = SupExtEditor.ActEdt.GetSelection(xPmtOpts)
		If xPmtRes.Status = PromptStatus.OK Then

			'Set the precision for the distance prompt
			Dim xDecVal As Integer
			' LUPREC is raised to 8 so the default of 0.00000001 shows in the prompt instead of
			' rounding to zero. It is restored right after the prompt, whether or not the user
			' answered.
			xDecVal = CInt(Application.GetSystemVariable("LUPREC"))
			Application.SetSystemVariable("LUPREC", 8)

			Dim xPmtOptd As PromptDistanceOptions
			xPmtOptd = New PromptDistanceOptions(vbCrLf & "DS> Fuzz Factor Distance ")
			xPmtOptd.AllowZero = True
			xPmtOptd.AllowNegative = False
			xPmtOptd.DefaultValue = 0.00000001
			' Only2d makes a distance picked by two points ignore their Z difference.
			xPmtOptd.Only2d = True

			Dim xPmtResd As PromptDoubleResult = Nothing
			xPmtResd = SupExtEditor.ActEdt.GetDistance(xPmtOptd)

			Application.SetSystemVariable("LUPREC", xDecVal)
			If xPmtResd.Status = PromptStatus.OK Then

				Dim xCnt As Integer = 0
				Dim xObjIds() As ObjectId = xPmtRes.Value.GetObjectIds()
				Dim xDbs As Database = Application.DocumentManager.MdiActiveDocument.Database
				Using xTrans As Transaction = xDbs.TransactionManager.StartTransaction

					For Each xObjId As ObjectId In xObjIds
						Dim xEnt As Entity = xTrans.GetObject(xObjId, OpenMode.ForRead)
						Try
							Dim xCrv As Curve = TryCast(xEnt, Curve)
							If xCrv IsNot Nothing Then
								If xCrv.GetDistanceAtParameter(xCrv.EndParam) <= xPmtResd.Value Then
									xEnt.UpgradeOpen()
									xEnt.Erase()
									xCnt = xCnt + 1
								End If
							End If
						Catch ex As Autodesk.AutoCAD.Runtime.Exception
						End Try
					Next
					xTrans.Commit()
				End Using
				If xCnt = 0 Then
					SupExtEditor.EchoString(SupExtEditor.ActEdt, _
						"DS> No qualifying objects found !!!", True)
				Else
					SupExtEditor.EchoString(SupExtEditor.ActEdt, _
						"DS> (" & xCnt.ToString & ") Qualifying objects removed !!!", True)
				End If
			End If

		End If

	End Sub

	'****************************************************************************
	'* ElevateAnno [TP]
	'*
	Public Sub ElevateAnno()

		SupExtEditor.SetCommandHelp(SupExtEditor.ActEdt, String.Empty)

		Dim xObjIds As List(Of ObjectId) = AnnCmdUtils.SelectAnnotation()
		' SelectAnnotation must return a list, possibly empty, since Count is read without a null
		' check.
		If xObjIds.Count > 0 Then

			'Start the Transaction to get the text
			Using xTrans As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction

				For Each xObjId As ObjectId In xObjIds

					Dim xEnt As Entity = xObjId.GetObject(OpenMode.ForWrite)

					Dim xTxt As String = SupExtEntity.GetText(xEnt, True)
					' Only annotations whose text parses as a number are moved, and the others are
					' left where they are.
					If GenStrings.IsValid(xTxt) AndAlso IsNumeric(xTxt) Then

						Dim xZVal As Double = SupExtExtents3d.Center(xEnt.GeometricExtents).Z
						Dim xNwVal As Double = GenStrings.ToDouble(xTxt)

						' The move is purely along Z by the difference. An extents center at Z 2.0
						' with text "10.5" gives a displacement of 8.5, putting the center at
						' 10.5.
						Dim xMove As Vector3d = New Vector3d(0, 0, xNwVal - xZVal)
						xEnt.TransformBy(Matrix3d.Displacement(xMove))

					End If

				Next

				'Always have to commit the transaction
				xTrans.Commit()

			End Using

		End If

	End Sub

	'****************************************************************************
	'* ExplodeLow [TP]
	'*
	Public Sub ExplodeLow()

		SupExtEditor.SetCommandHelp(SupExtEditor.ActEdt, String.Empty)

		SupExtEditor.EchoString(SupExtEditor.ActEdt, _
			"DS> WARNING: This is an *extremely low level* explode," & vbNewLine & _
			"the resulting geometry cannot easily be reassembled!", True)

		Dim xPmpRes As PromptSelectionResult = SupExtEditor.ActEdt.GetSelection
		If xPmpRes.Status = PromptStatus.OK Then

			Dim xObjIds As List(Of ObjectId) = _
				New List(Of ObjectId)(xPmpRes.Value.GetObjectIds)

			'This is the temp file name and location
			Dim xFleNme As String = String.Concat(Path.GetTempPath, "tempfile.wmf")
			Dim xObjIdsDone As New List(Of ObjectId)
			Using xTrans As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
				For Each xObjId As ObjectId In xObjIds

					' The third argument lets entities on locked layers be opened for write.
					Dim xEnt As Entity = xObjId.GetObject(OpenMode.ForWrite, False, True)

					'This just prevents MText's from being scaled to font
					'height 1 on re-import
					If TypeOf xEnt Is MText Then
						Dim xMTxt As MText = xEnt
						' The nine-character width prefix added here is stripped again by
						' Substring(9) further down if this entity is not replaced.
						xMTxt.Contents = "\W1.001x;" & xMTxt.Contents
					End If

					' When the export reports failure, nothing is imported and the source stays in
					' the drawing.
					If GenMetafile.ExportWMF(SupExtObjectId.ToList(xObjId), xFleNme, True) Then

						' The upper-left corner of the source extents is read before any change,
						' and it sets where the imported pieces are placed.
						Dim xInit As Point3d = SupExtExtents3d.UpperLeft(xEnt.GeometricExtents)

						Dim xObjIdsN As List(Of ObjectId)
						xObjIdsN = GenMetafile.ImportWMF(SupExtEditor.ActSpc, xFleNme)
						' A source counts as replaced only when the import produced at least one
						' entity.
						If xObjIdsN.Count > 0 Then xObjIdsDone.Add(xObjId)

						Dim xGexts As New Extents3d()
						For Each xObjIdN As ObjectId In xObjIdsN
							Dim xEntN As Entity = xObjIdN.GetObject(OpenMode.ForRead)
							' The imported extents start from the first entity's box and grow to
							' enclose the rest.
							If xObjIdN = xObjIdsN(0) Then xGexts = xEntN.GeometricExtents Else xGexts.AddExtents(xEntN.GeometricExtents)
						Next

						' The source size is divided by the imported size. A source 10 wide by 4
						' high against imports 20 by 8 gives 0.5 for both.
						Dim xFctH As Double
						xFctH = SupExtExtents3d.Height(xEnt.GeometricExtents) / _
							SupExtExtents3d.Height(xGexts)

						Dim xFctW As Double
						xFctW = SupExtExtents3d.Width(xEnt.GeometricExtents) / _
							SupExtExtents3d.Width(xGexts)

						' A zero-height source over zero-height imports gives 0/0 = NaN, so the
						' width factor is used in its place, and the same applies the other way.
						If Double.IsNaN(xFctH) Then xFctH = xFctW
						If Double.IsNaN(xFctW) Then xFctW = xFctH

						Dim xFinFct As Double
						' The final factor is the mean of the two. Factors of 0.4 and 0.6 give a
						' uniform scale of 0.5.
						xFinFct = DotNetSupp.GenDouble.MultiplyBy( _
							DotNetSupp.GenDouble.Add(xFctH, xFctW), 0.5)

						For Each xObjIdN As ObjectId In xObjIdsN

							Dim xEntN As Entity = xObjIdN.GetObject(OpenMode.ForWrite)
							' The imported pieces take the source's common entity properties such
							' as layer and color.
							xEntN.SetPropertiesFrom(xEnt)

							' Scaling is about the world origin, and the displacement then adds
							' the source's upper-left X and Y without changing Z.
							xEntN.TransformBy(Matrix3d.Scaling(xFinFct, New Point3d))

							Dim xMovVec As Vector3d = New Vector3d(xInit.X, xInit.Y, 0)
							xEntN.TransformBy(Matrix3d.Displacement(xMovVec))

						Next

					End If

					' This restores the MText's original contents when it was not replaced,
					' removing the prefix added above.
					If TypeOf xEnt Is MText AndAlso Not xObjIdsDone.Contains(xObjId) Then CType(xEnt, MText).Contents = CType(xEnt, MText).Contents.Substring(9)

				Next
				' The replaced sources are erased only after the loop, since each pass reads the
				' extents and properties of its source.
				SupExtDatabase.ObjectErase(SupExtDatabase.ActDbs, xObjIdsDone)
				' Erasures, imports and transforms all become permanent only with this commit.
				xTrans.Commit()
			End Using

		End If

	End Sub

#End Region

End Module
