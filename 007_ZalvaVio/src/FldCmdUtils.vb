' Table-cell links and combined-value fields are built, traced and refreshed here. Each Sub runs
' as a stand-alone command: it prompts through SupExtEditor.ActEdt, opens its own transaction on
' the active database, and reads or writes field codes of the form %<\AcObjProp Object(%<\_ObjId
' id>%).TextString>%. TableMtext and Combine create such codes, FindLink parses the _ObjId parts
' back into entities, and UpdateAll re-evaluates existing fields across every layout. The only
' state shared between runs is the last Combine option and Join separator, kept through
' GenRegistry under "ZalvaVio"/"AnnFldCom".
Imports System.Text
Imports DotNetSupp
Imports Bricscad.EditorInput
Imports Teigha.DatabaseServices

Partial Public Module FldCmdUtils
#If False Then ' StripAll stands in 005/FldCmdUtils.vb, which holds its body
	Sub StripAll()
	End Sub
#End If
	''' <summary>
	''' Runs in two passes. The first pass writes a coordinate placeholder into every cell of the
	''' picked range, rebuilds the table block and maps each placeholder MText found there to its
	''' ObjectId. It then aborts, so the table's real text is kept. The second pass lays a free
	''' MText over each cell, matching the cell's alignment, position, height and style. A cell
	''' found in the map gets a field linked to its block MText; any other cell gets a plain copy of
	''' its text.
	''' </summary>
	Sub TableMtext()
		' table cells with entries like <(row,col)>
		'	?	Add Mtext for each cell in table.  Mtext is blank unless equivalent cell in another table references this cell (by containing <(row,col)>, in which case Mtext will have the appropriate link.  User selects entire table and then a range of row/col to adjust.
		SupExtEditor.SetCommandHelp(SupExtEditor.ActEdt, "")
		Dim pneo As PromptEntityOptions = New PromptEntityOptions(vbCrLf & "DS> Select Table Object:")
		pneo.SetRejectMessage(vbCrLf & "Select only Table objects !!!")
		pneo.AddAllowedClass(GetType(Teigha.DatabaseServices.Table), True)
		pneo.AllowNone = False
		Dim pne As PromptEntityResult = SupExtEditor.ActEdt.GetEntity(pneo)
		Dim Count1 As Integer
		Dim Count2 As Integer
		Dim row1 As Integer
		Dim row2 As Integer
		If pne.Status = PromptStatus.OK Then
			' first corner
			Dim ppo As PromptPointOptions = New PromptPointOptions(vbCrLf & "DS> First Corner:")
			Dim ppr1 As PromptPointResult = SupExtEditor.ActEdt.GetPoint(ppo)
			If ppr1.Status = PromptStatus.OK Then
				' second corner
				Dim pco As PromptCornerOptions = New PromptCornerOptions(vbCrLf & "DS> Other Corner:", ppr1.Value)
				Dim pcr2 As PromptPointResult = SupExtEditor.ActEdt.GetCorner(pco)
				If pcr2.Status = PromptStatus.OK Then
					' The box starts as a single point and grows to hold both picks, so LowerLeft
					' and UpperRight are correct whichever way the user drags.
					Dim uex As New Teigha.DatabaseServices.Extents3d(ppr1.Value, ppr1.Value)
					uex.AddPoint(ppr1.Value)
					uex.AddPoint(pcr2.Value)
					' build dictionary of all linked cells (those with cell references in the text)
					Dim sd As New Dictionary(Of System.Drawing.Point, String)
					Using tans As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
						'Create a reference to the selected table, and the selected table-block	 
						Dim tbl As Teigha.DatabaseServices.Table = tans.GetObject(pne.ObjectId, OpenMode.ForWrite, False)
						' Each corner is hit-tested against the table to get a cell. Sorting with
						' Min/Max gives an inclusive range: hits at (row 3, col 1) and (row 1, col
						' 4) give rows 1..3 and columns 1..4, which is 12 cells.
						Dim thti As Teigha.DatabaseServices.TableHitTestInfo = tbl.HitTest(SupExtExtents3d.LowerLeft(uex), Teigha.Geometry.Vector3d.ZAxis)
						Dim thti2 As Teigha.DatabaseServices.TableHitTestInfo = tbl.HitTest(SupExtExtents3d.UpperRight(uex), Teigha.Geometry.Vector3d.ZAxis)
						Count1 = Math.Min(thti.Column, thti2.Column)
						Count2 = Math.Max(thti.Column, thti2.Column)
						row1 = Math.Min(thti.Row, thti2.Row)
						row2 = Math.Max(thti.Row, thti2.Row)
						' Each cell gets unique text, for example row 2 column 3 gets "<(2,3)>",
						' so its MText in the rebuilt block can be identified.
						For r = row1 To row2
							For c = Count1 To Count2
								tbl.Cells(r, c).TextString = "<(" & r & "," & c & ")>"
							Next
						Next
						' The cell text only turns into MText entities inside the table's block
						' after the block is recomputed; the scan below depends on that.
						tbl.RecomputeTableBlock(True)
						Dim oid As Teigha.DatabaseServices.ObjectId = tbl.BlockTableRecord
						Dim btr As Teigha.DatabaseServices.BlockTableRecord = oid.GetObject(OpenMode.ForRead)
						' Only MText whose whole text is a placeholder is kept. Block entities of
						' other classes, or MText with other text, are passed over.
						For Each id1 As Teigha.DatabaseServices.ObjectId In btr
							If id1.ObjectClass.Name = "AcDbMText" Then
								Dim cmt As Teigha.DatabaseServices.MText = id1.GetObject(OpenMode.ForRead)
								If cmt.Text.StartsWith("<(") And cmt.Text.EndsWith(")>") And cmt.Text.Contains(",") Then
									' "<(2,3)>" is stripped to "2,3" and split into "2" and "3",
									' giving the key Point(2,3), which holds row then column.
									' Dictionary.Add throws if the same key shows up twice.
									Dim y As String = cmt.Text.Replace("<(", "").Replace(")>", "")
									Dim z As New List(Of String)(y.Split(","))
									sd.Add(New System.Drawing.Point(z(0), z(1)), SupExtObjectId.AsString(id1))
								End If
							End If
						Next
						' Aborting undoes the placeholder text and the recompute. Only the
						' ObjectId strings collected in sd are carried out of this transaction.
						tans.Abort()
					End Using
					' add mtext for all cells
					Dim nlmt As Integer = 0
					Dim nsmt As Integer = 0
					' Runs over the same row and column range as the first pass, because the
					' Count1/Count2/row1/row2 values are set there.
					Using tans As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
						Dim tbl As Teigha.DatabaseServices.Table = pne.ObjectId.GetObject(OpenMode.ForRead)
						For r = row1 To row2
							For c = Count1 To Count2
								Using mt As New Teigha.DatabaseServices.MText
									mt.SetDatabaseDefaults()
									' Alignment, TextHeight and TextStyleId are nullable cell
									' properties, and .Value is read from each of them directly.
									mt.Attachment = tbl.Cells(r, c).Alignment.Value
									mt.Location = tbl.Cells(r, c).AttachmentPoint
									mt.TextHeight = tbl.Cells(r, c).TextHeight.Value
									mt.TextStyleId = tbl.Cells(r, c).TextStyleId.Value
									SupExtEditor.ActSpc.AppendEntity(mt)
									tans.AddNewlyCreatedDBObject(mt, True)
									' The key is built in the same (row, column) order as in the
									' scan, so the lookup matches.
									Dim pt As New System.Drawing.Point(r, c)
									If sd.ContainsKey(pt) Then
										Dim ln As String = sd.Item(pt)
										' The link reads the TextString property of the cell's
										' block MText through its ObjectId. The field is evaluated
										' before it is attached so the MText shows a value right
										' away.
										Dim s As String = "%<\AcObjProp Object(%<\_ObjId "
										Dim e As String = ">%).TextString>%"
										Dim link As String = s & ln & e
										Dim lfld As New Teigha.DatabaseServices.Field(link)
										lfld.Evaluate()
										mt.SetField(lfld)
										tans.AddNewlyCreatedDBObject(lfld, True)
										SupExtEntity.Update(mt)
										nlmt += 1
									Else
										' Unmatched cells get a static copy of the current cell
										' text with no link.
										SupExtText.SetContents(mt, tbl.Cells(r, c).TextString)
										nsmt += 1
									End If
								End Using
							Next
						Next
						tans.Commit()
					End Using
					' Reports the two counts. Together they equal the number of cells in the
					' range.
					SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> (" & nlmt & ") Linked Fields, (" & nsmt & ") Simple Mtext Created", True)
				End If
			End If
		End If
	End Sub

	''' <summary>
	''' Reads the TEXT field of a picked (possibly nested) annotation and pulls out every _ObjId it
	''' references. It then zooms to the picked object together with all referenced entities and
	''' draws temporary boxes around them, with lines linking them to the picked object.
	''' </summary>
	Sub FindLink()
		' find all links for any fields
		SupExtEditor.SetCommandHelp(SupExtEditor.ActEdt, "")
		Dim uex As New Teigha.DatabaseServices.Extents3d
		Dim lex As New List(Of Teigha.DatabaseServices.Extents3d)
		Dim haslink As Boolean = False
		' Marker pair used to cut the numeric id out of each %<\_ObjId n>% fragment in the field
		' code.
		Dim s As String = "%<\_ObjId "
		Dim e As String = ">%"
		Dim pneo As PromptNestedEntityOptions = New PromptNestedEntityOptions(vbCrLf & "Select Annotation Object:")
		Dim pner = SupExtEditor.ActEdt.GetNestedEntity(pneo)
		If pner.Status = PromptStatus.OK Then
			Using tans As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
				' The final True opens the entity even if it sits on a locked layer.
				Dim en As Teigha.DatabaseServices.Entity = tans.GetObject(pner.ObjectId, OpenMode.ForRead, False, True)
				If en.HasFields Then
					' get extents of the linked objects
					uex = en.GeometricExtents
					' lex(0) is always the picked entity. Every referenced entity is added after
					' it, which the drawing loop and the final count depend on.
					lex.Add(en.GeometricExtents)
					' parse field code
					Dim dd As Teigha.DatabaseServices.DBDictionary = tans.GetObject(en.ExtensionDictionary, OpenMode.ForRead)
					Dim es As Teigha.DatabaseServices.DBDictionary = tans.GetObject(dd.GetAt("ACAD_FIELD"), OpenMode.ForRead)
					' Only the field stored under ACAD_FIELD/TEXT in the extension dictionary is
					' parsed; its code holds the nested child codes as text.
					Dim fds As String = CType(tans.GetObject(es.GetAt("TEXT"), OpenMode.ForWrite), Teigha.DatabaseServices.Field).GetFieldCode
					If fds.Contains(s) Then
						Dim i As Integer = 0
						Do
							' Searches from i on. When no further marker is found, IndexOf returns
							' -1 and the loop ends.
							i = fds.IndexOf(s, i)
							If i <= -1 Then Exit Do
							Dim ii As Integer = fds.IndexOf(e, i)
							' The id text lies between the end of the marker and the next ">%".
							' For "%<\_ObjId n>%", tx is "n".
							Dim tx As String = fds.Substring(i + s.Length, ii - i - s.Length)
							Dim id As Teigha.DatabaseServices.ObjectId = Teigha.DatabaseServices.ObjectId.Null
							' The number is read as a 64-bit value and wrapped as a native pointer
							' to rebuild the ObjectId.
							id = New Teigha.DatabaseServices.ObjectId(New IntPtr(CLng(tx)))
							Dim ent As Teigha.DatabaseServices.Entity = tans.GetObject(id, OpenMode.ForRead, False, True)
							uex.AddExtents(ent.GeometricExtents)
							lex.Add(ent.GeometricExtents)
							' Moves i past the current marker so the next IndexOf finds the
							' following reference and not the same one.
							i = i + s.Length
						Loop
						haslink = True
					End If
				End If
			End Using
			' display extents of the linked extents
			If haslink Then
				' The zoom window is the union of the picked entity's extents and every linked
				' entity's extents.
				SupExtEditor.ZoomWindow(SupExtEditor.ActEdt, uex.MinPoint, uex.MaxPoint, 0.05)
				Dim cnt As Integer = 0
				' Each extents box is drawn flat at Z = 0 as four temporary vectors in color 1,
				' highlighted. These are editor graphics only, not database entities.
				For Each ex As Teigha.DatabaseServices.Extents3d In lex
					Dim p1 As New Teigha.Geometry.Point3d(ex.MinPoint.X, ex.MinPoint.Y, 0)
					Dim p2 As New Teigha.Geometry.Point3d(ex.MinPoint.X, ex.MaxPoint.Y, 0)
					Dim p3 As New Teigha.Geometry.Point3d(ex.MaxPoint.X, ex.MaxPoint.Y, 0)
					Dim p4 As New Teigha.Geometry.Point3d(ex.MaxPoint.X, ex.MinPoint.Y, 0)
					SupExtEditor.ActEdt.DrawVector(p1, p2, 1, True)
					SupExtEditor.ActEdt.DrawVector(p2, p3, 1, True)
					SupExtEditor.ActEdt.DrawVector(p3, p4, 1, True)
					SupExtEditor.ActEdt.DrawVector(p4, p1, 1, True)
					' Skips the first entry, which is the picked object itself. From each other
					' box, a line runs from the picked object's center to that box's center.
					If cnt > 0 Then
						SupExtEditor.ActEdt.DrawVector(SupExtExtents3d.Center(lex(0)), SupExtExtents3d.Center(ex), 1, True)
					End If
					cnt += 1
				Next
				' Subtracts one so the picked object is not counted among its links.
				SupExtEditor.ActEdt.WriteMessage(vbLf & "DS> Displaying (" & (lex.Count - 1).ToString & ") Field Linked Objects.")
			Else
				SupExtEditor.ActEdt.WriteMessage(vbLf & "DS> Selected Object Has No Fields !!!")
			End If
		End If
	End Sub

	''' <summary>
	''' Walks every layout block (model and paper spaces) and re-evaluates fields in its top-level
	''' entities. Attributes of block references are passed to SupExtAttributeRef.FieldUpdate. For
	''' other entities, the TEXT field is re-evaluated only when none of its child fields has a null
	''' value.
	''' </summary>
	Sub UpdateAll()
		' updates fields in drawing that have been contaminated by escape key
		SupExtEditor.SetCommandHelp(SupExtEditor.ActEdt, "")
		Dim Count As Integer = 0
		With Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database
			Using tans As Transaction = .TransactionManager.StartTransaction
				Dim btbl As Teigha.DatabaseServices.BlockTable = .BlockTableId.GetObject(OpenMode.ForRead)
				' Only blocks marked IsLayout have their contents visited, so entities inside
				' ordinary block definitions are not touched directly.
				For Each id1 As Teigha.DatabaseServices.ObjectId In btbl
					Dim btr As Teigha.DatabaseServices.BlockTableRecord = id1.GetObject(OpenMode.ForWrite)
					If btr.IsLayout Then
						For Each Id2 As Teigha.DatabaseServices.ObjectId In btr
							' Opened for write, including entities on locked layers, because the
							' visibility is toggled below.
							Dim ent As Teigha.DatabaseServices.Entity = Id2.GetObject(OpenMode.ForWrite, False, True)
							If TypeOf ent Is Teigha.DatabaseServices.BlockReference Then
								Dim br As Teigha.DatabaseServices.BlockReference = ent
								' Block references are handled entirely through their attributes,
								' and they do not add to Count.
								For Each Id3 As Teigha.DatabaseServices.ObjectId In br.AttributeCollection
									Dim ar As Teigha.DatabaseServices.AttributeReference = Id3.GetObject(OpenMode.ForRead)
									SupExtAttributeRef.FieldUpdate(ar, br.ObjectId)
								Next
							Else
								' Uses the same ExtensionDictionary/ACAD_FIELD/TEXT path as
								' FindLink to reach the top-level field.
								If ent.HasFields Then
									Dim err As Boolean = False
									Dim is1 As Teigha.DatabaseServices.ObjectId = ent.ExtensionDictionary
									Dim ed As Teigha.DatabaseServices.DBDictionary = is1.GetObject(OpenMode.ForRead)
									is1 = ed.GetAt("ACAD_FIELD")
									Dim es As Teigha.DatabaseServices.DBDictionary = is1.GetObject(OpenMode.ForRead)
									is1 = es.GetAt("TEXT")
									Dim fad As Teigha.DatabaseServices.Field = is1.GetObject(OpenMode.ForWrite)
									' The entity is hidden while its field is checked and
									' re-evaluated, and its visibility restored afterwards.
									Dim wasVisible As Boolean = ent.Visible
									ent.Visible = False
									Dim fs As Teigha.DatabaseServices.Field() = fad.GetChildren
									' Each child field is disposed after it is checked. One child
									' with a null Value is enough to set err and skip evaluating
									' the parent field.
									For r As Integer = 0 To fs.Length - 1
										Using fd As Teigha.DatabaseServices.Field = fs(r)
											If fd.Value Is Nothing Then
												Dim fc = fd.GetFieldCode
												Dim fv = fd.GetStringValue
												err = True
											End If
										End Using
									Next
									' A parent field is re-evaluated only when all its children
									' have values, so children that failed are not evaluated into
									' it.
									If Not err Then
										fad.Evaluate()
									End If
									ent.Visible = wasVisible
									' Counts every field-bearing entity that is visited, whether
									' it was evaluated or skipped.
									Count += 1
								End If
							End If
						Next
					End If
				Next
				tans.Commit()
			End Using
		End With
		SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Updated (" & Count.ToString & ") Objects.", True)
	End Sub

	''' <summary>
	''' Builds one field code from picked annotations and attaches it either to a new MText or,
	''' through the Existing keyword, to an annotation that already exists. Add, Subtract, Multiply
	''' and Divide combine two picks; Total adds a whole selection; Join links a selection as text
	''' with a separator between items.
	''' </summary>
	Sub Combine()
		' Combine the values of the selected Fields
		SupExtEditor.SetCommandHelp(SupExtEditor.ActEdt, "")
		Dim reg As String = "AnnFldCom"
		Dim pko As PromptKeywordOptions = New PromptKeywordOptions("DS> Combine Option:")
		pko.Keywords.Add("Add")
		pko.Keywords.Add("Subtract")
		pko.Keywords.Add("Multiply")
		pko.Keywords.Add("Divide")
		pko.Keywords.Add("Total")
		pko.Keywords.Add("Join")
		' The default is the option saved on the last run, or "Add" the first time.
		pko.Keywords.Default = GenRegistry.RegGetValue("ZalvaVio", reg, "MthOpt", "Add")
		Dim pr As PromptResult = SupExtEditor.ActEdt.GetKeywords(pko)
		If pr.Status = PromptStatus.OK Then
			Dim fld As String = ""
			Dim s As String = "%<\AcObjProp Object(%<\_ObjId "
			Dim e As String = ">%).TextString>%"
			Select Case pr.StringResult
				Case "Add"
					Dim pnrn As PromptNestedEntityOptions = New PromptNestedEntityOptions(vbCrLf & "DS> Numeric Annotation:")
					Dim pnr = SupExtEditor.ActEdt.GetNestedEntity(pnrn)
					If pnr.Status = PromptStatus.OK Then
						Dim pnra As PromptNestedEntityOptions = New PromptNestedEntityOptions(vbCrLf & "DS> Add Annotation:")
						Dim pnrb = SupExtEditor.ActEdt.GetNestedEntity(pnra)
						If pnrb.Status = PromptStatus.OK Then
							'%<\AcExpr 1+2 \f "%lu2">%
							fld = "%<\AcExpr "
							fld = fld & s & SupExtObjectId.AsString(pnr.ObjectId) & e
							fld = fld & "+"
							fld = fld & s & SupExtObjectId.AsString(pnrb.ObjectId) & e
							fld = fld & " \f " & GenStrings.InQuotes("%lu6", """")
							fld = fld & ">%"
						End If
					End If
				Case "Subtract"
					Dim pnrn As PromptNestedEntityOptions = New PromptNestedEntityOptions(vbCrLf & "DS> Numeric Annotation:")
					Dim pnr = SupExtEditor.ActEdt.GetNestedEntity(pnrn)
					If pnr.Status = PromptStatus.OK Then
						Dim pnra As PromptNestedEntityOptions = New PromptNestedEntityOptions(vbCrLf & "DS> Subtract Annotation:")
						Dim pnrb = SupExtEditor.ActEdt.GetNestedEntity(pnra)
						If pnrb.Status = PromptStatus.OK Then
							fld = "%<\AcExpr "
							fld = fld & s & SupExtObjectId.AsString(pnr.ObjectId) & e
							fld = fld & "-"
							fld = fld & s & SupExtObjectId.AsString(pnrb.ObjectId) & e
							fld = fld & " \f " & GenStrings.InQuotes("%lu6", """")
							fld = fld & ">%"
						End If
					End If
				Case "Multiply"
					Dim pnrn As PromptNestedEntityOptions = New PromptNestedEntityOptions(vbCrLf & "DS> Numeric Annotation:")
					Dim pnr = SupExtEditor.ActEdt.GetNestedEntity(pnrn)
					If pnr.Status = PromptStatus.OK Then
						Dim pnra As PromptNestedEntityOptions = New PromptNestedEntityOptions(vbCrLf & "DS> Multiply By Annotation:")
						Dim pnrb = SupExtEditor.ActEdt.GetNestedEntity(pnra)
						If pnrb.Status = PromptStatus.OK Then
							fld = "%<\AcExpr "
							fld = fld & s & SupExtObjectId.AsString(pnr.ObjectId) & e
							fld = fld & "*"
							fld = fld & s & SupExtObjectId.AsString(pnrb.ObjectId) & e
							fld = fld & " \f " & GenStrings.InQuotes("%lu6", """")
							fld = fld & ">%"
						End If
					End If
				Case "Divide"
					Dim pnrn As PromptNestedEntityOptions = New PromptNestedEntityOptions(vbCrLf & "DS> Numeric Annotation:")
					Dim pnr = SupExtEditor.ActEdt.GetNestedEntity(pnrn)
					If pnr.Status = PromptStatus.OK Then
						Dim pnra As PromptNestedEntityOptions = New PromptNestedEntityOptions(vbCrLf & "DS> Divide By Annotation:")
						Dim pnrb = SupExtEditor.ActEdt.GetNestedEntity(pnra)
						If pnrb.Status = PromptStatus.OK Then
							fld = "%<\AcExpr "
							fld = fld & s & SupExtObjectId.AsString(pnr.ObjectId) & e
							fld = fld & "/"
							fld = fld & s & SupExtObjectId.AsString(pnrb.ObjectId) & e
							fld = fld & " \f " & GenStrings.InQuotes("%lu6", """")
							fld = fld & ">%"
						End If
					End If
				' The filter limits the selection to MTEXT, MULTILEADER and TEXT entities.
				Case "Total"
					Dim lst As New List(Of Teigha.DatabaseServices.TypedValue)
					lst.Add(New Teigha.DatabaseServices.TypedValue(DxfCode.Start, "MTEXT,MULTILEADER,TEXT"))
					SupExtEditor.ActEdt.WriteMessage(vbLf & "DS> Select Annotation Objects ...")
					Dim sf As SelectionFilter = New SelectionFilter(lst.ToArray)
					Dim ssr As PromptSelectionResult = SupExtEditor.ActEdt.GetSelection(sf)
					If ssr.Status = PromptStatus.OK Then
						Dim anr As New List(Of Teigha.DatabaseServices.ObjectId)(ssr.Value.GetObjectIds)
						fld = "%<\AcExpr "
						' A "+" goes between items but not after the last one, so three picks give
						' A+B+C inside a single AcExpr.
						For r As Integer = 0 To anr.Count - 1
							fld = fld & s & SupExtObjectId.AsString(anr(r)) & e
							fld = fld & IIf(r < anr.Count - 1, "+", "")
						Next
						fld = fld & " \f " & GenStrings.InQuotes("%lu6", """")
						fld = fld & ">%"
					End If
				' Join adds no AcExpr wrapper, so the field is plain text: the referenced
				' TextStrings side by side, with sep between them.
				Case "Join"
					Dim lst As New List(Of Teigha.DatabaseServices.TypedValue)
					lst.Add(New Teigha.DatabaseServices.TypedValue(DxfCode.Start, "MTEXT,MULTILEADER,TEXT"))
					SupExtEditor.ActEdt.WriteMessage(vbLf & "DS> Select Annotation Objects ...")
					Dim sf As SelectionFilter = New SelectionFilter(lst.ToArray)
					Dim ssr As PromptSelectionResult = SupExtEditor.ActEdt.GetSelection(sf)
					If ssr.Status = PromptStatus.OK Then
						Dim anr As New List(Of Teigha.DatabaseServices.ObjectId)(ssr.Value.GetObjectIds)
						Dim pro As New PromptStringOptions(vbCrLf & "DS> Separator String:")
						pro.AllowSpaces = True
						pro.DefaultValue = GenRegistry.RegGetValue("ZalvaVio", reg, "MidOpt", " ")
						Dim pt As PromptResult = SupExtEditor.ActEdt.GetString(pro)
						If pt.Status = PromptStatus.OK Then
							Dim sep As String = pt.StringResult
							' With separator ", " and picks A, B, the code is (ref A), (ref B).
							For r As Integer = 0 To anr.Count - 1
								fld = fld & s & SupExtObjectId.AsString(anr(r)) & e
								fld = fld & IIf(r < anr.Count - 1, sep, "")
							Next
							' The separator is saved only when the user accepts one at the prompt.
							GenRegistry.RegPutValue("ZalvaVio", reg, "MidOpt", sep)
						End If
					End If
			End Select
			' Any prompt that was cancelled along the way leaves fld as it was, and then the
			' placement step is skipped.
			If GenStrings.IsValid(fld) Then
				Dim ppro As PromptPointOptions = New PromptPointOptions(vbCrLf & "DS> Upper Left Corner of Mtext:")
				ppro.Keywords.Add("Existing")
				Dim ppr As PromptPointResult = SupExtEditor.ActEdt.GetPoint(ppro)
				If ppr.Status = PromptStatus.OK Then
					' ORTHOMODE is forced on while the second point is picked, so rotation snaps
					' to orthogonal directions. The saved value is restored after that prompt,
					' whether the pick succeeded or not.
					Dim oms As Short = Bricscad.ApplicationServices.Application.GetSystemVariable("ORTHOMODE")
					Bricscad.ApplicationServices.Application.SetSystemVariable("ORTHOMODE", CShort(1))
					Dim pro2 As PromptPointOptions = New PromptPointOptions(vbCrLf & "DS> Second Point for Rotation & Width:")
					pro2.UseBasePoint = True
					pro2.BasePoint = ppr.Value
					Dim ppr2 As PromptPointResult = SupExtEditor.ActEdt.GetPoint(pro2)
					If ppr2.Status = PromptStatus.OK Then
						Using tans As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
							Dim oid As Teigha.DatabaseServices.ObjectId = SupExtDatabase.ActDbs.CurrentSpaceId
							Dim btr As Teigha.DatabaseServices.BlockTableRecord = oid.GetObject(OpenMode.ForWrite)
							Dim mt As New Teigha.DatabaseServices.MText
							mt.SetDatabaseDefaults()
							mt.Location = ppr.Value
							' The new MText gets no contents of its own. Its text comes entirely
							' from the field set on it below.
							mt.Rotation = SupExtMath.AngleMath(ppr.Value, ppr2.Value)
							mt.Width = SupExtMath.Distance(ppr.Value, ppr2.Value, False)
							btr.AppendEntity(mt)
							tans.AddNewlyCreatedDBObject(mt, True)
							Dim fd As New Teigha.DatabaseServices.Field(fld)
							fd.Evaluate()
							mt.SetField(fd)
							tans.AddNewlyCreatedDBObject(fd, True)
							tans.Commit()
						End Using
					End If
					Bricscad.ApplicationServices.Application.SetSystemVariable("ORTHOMODE", oms)
				ElseIf ppr.Status = PromptStatus.Keyword Then
					Dim pne As New PromptNestedEntityOptions(vbCrLf & "DS> Existing Annotation:")
					Dim ner As PromptNestedEntityResult = SupExtEditor.ActEdt.GetNestedEntity(pne)
					If ner.Status = PromptStatus.OK Then
						Using tans As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
							Dim oid As Teigha.DatabaseServices.ObjectId = ner.ObjectId
							Dim ent As Teigha.DatabaseServices.Entity = oid.GetObject(OpenMode.ForWrite)
							If ent.HasFields Then
								oid = ent.ExtensionDictionary
								oid = CType(oid.GetObject(OpenMode.ForRead), Teigha.DatabaseServices.DBDictionary).GetAt("ACAD_FIELD")
								oid = CType(oid.GetObject(OpenMode.ForRead), Teigha.DatabaseServices.DBDictionary).GetAt("TEXT")
								' Each child is upgraded to write and erased, and disposed when
								' its Using block ends.
								For Each fdf As Teigha.DatabaseServices.Field In CType(oid.GetObject(OpenMode.ForRead), Teigha.DatabaseServices.Field).GetChildren
									Using fd As Teigha.DatabaseServices.Field = fdf
										fd.UpgradeOpen()
										fd.Erase()
									End Using
								Next
							End If
							' Runs even when the entity had no fields before, so a plain
							' annotation can be turned into a field-bearing one.
							Dim fld2 As New Teigha.DatabaseServices.Field(fld)
							fld2.Evaluate()
							ent.SetField(fld2)
							tans.AddNewlyCreatedDBObject(fld2, True)
							tans.Commit()
						End Using
					End If
				End If
			End If
			' The chosen option is saved whenever a keyword was accepted, even if a later prompt
			' was cancelled.
			GenRegistry.RegPutValue("ZalvaVio", reg, "MthOpt", pr.StringResult)
		End If
	End Sub

End Module
