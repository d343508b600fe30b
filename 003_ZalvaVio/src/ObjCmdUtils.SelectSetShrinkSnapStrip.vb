' Provides editor commands for the active drawing. They select entities by their normal, reset
' entities to the current drawing defaults, trace an outline around model space objects, move
' entity points by snapping, and strip extended data. Each command prompts for input or scans
' objects, then makes its edits inside one transaction and commits. SnapOptions stores its last
' option and radius in the registry under "ZalvaVio", so the next run offers them as defaults.
Imports Bricscad.ApplicationServices
Imports Bricscad.EditorInput
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports Teigha.Runtime
Partial Public Module ObjCmdUtils

	''' <summary>
	''' Uses reflection to read each entity's Normal property. Entities with no such property are
	''' skipped. Those whose normal fails IsNormal become the implied (pickfirst) selection.
	''' </summary>
	Public Sub SelectNon()

		SetCommandHelp(ActEdt, "")

		Dim selSet As New List(Of ObjectId)

		Using tRans As Transaction = ActDbs.TransactionManager.StartTransaction
			For Each id As ObjectId In ActSpc()
				Dim ent As Entity = CType(id.GetObject(OpenMode.ForRead), Entity)
				Dim t As Type
				t = ent.GetType
				Dim pInfos As Reflection.PropertyInfo() = t.GetProperties()
				For Each pi As Reflection.PropertyInfo In pInfos
					' Matching by property name lets one loop cover every entity type that exposes
					' Normal. The CType on the next lines assumes that property holds a Vector3d.
					If pi.Name = "Normal" Then
						Dim pValue As Object = pi.GetValue(ent, Nothing)
						Dim vDir = CType(pValue, Vector3d)
						If IsNormal(vDir) Then Exit For
						selSet.Add(id)
						Exit For
					End If
				Next
			Next
			tRans.Commit()
		End Using

		If selSet.Count > 0 Then
			ActEdt.SetImpliedSelection(selSet.ToArray)
			EchoString(ActEdt, "DS> Total of (" & CStr(selSet.Count) & ") Objects Selected", True)
		Else
			EchoString(ActEdt, "DS> No Qualifying Objects Found !!!", True)
		End If


	End Sub

	''' <summary>
	''' Copies the database's current color, layer, linetype, linetype scale and lineweight onto
	''' each selected entity.
	''' </summary>
	Public Sub SetCurrent()

		SetCommandHelp(ActEdt, "")

		Dim psr As PromptSelectionResult = ActEdt.GetSelection()
		If psr.Status <> PromptStatus.OK Then Exit Sub

		Dim modCnt As Integer = 0
		Dim idAry As New List(Of ObjectId)(psr.Value.GetObjectIds)
		Using tRans As Transaction = ActDbs.TransactionManager.StartTransaction
			For Each id As ObjectId In idAry
				' The forceOpenOnLockedLayer argument is True, so entities on locked layers still
				' open for write. The lock test below then decides whether to change them.
				Dim ent As Entity = id.GetObject(OpenMode.ForWrite, False, True)
				Dim ltr As LayerTableRecord = CType(ent.LayerId.GetObject(OpenMode.ForRead), LayerTableRecord)
				If Not ltr.IsLocked Then
					ent.Color = ActDbs.Cecolor()
					ent.LayerId = ActDbs.Clayer()
					ent.LinetypeId = ActDbs.Celtype()
					ent.LinetypeScale = ActDbs.Celtscale()
					ent.LineWeight = ActDbs.Celweight()
				Else
					' modCnt counts the entities skipped because their layer is locked, not the
					' ones changed.
					modCnt += 1
				End If
			Next
			tRans.Commit()
		End Using

		If modCnt > 0 Then EchoString(ActEdt, "DS> Total of (" & CStr(modCnt) & ") Locked Objects Ignored !!!", True)

	End Sub

	''' <summary>
	''' Draws a closed rectangle around the selected model space objects and runs -BOUNDARY from a
	''' point near its lower-left corner. It then erases every new polyline whose area equals the
	''' rectangle's, and erases the rectangle too.
	''' </summary>
	Public Sub ShrinkWrap()

		SetCommandHelp(ActEdt, "")

		ActEdt.WriteMessage(vbLf & "DS> Select Model Space Objects ...")

		Dim psr As PromptSelectionResult = ActEdt.GetSelection()
		If psr.Status <> PromptStatus.OK Then Exit Sub

		Dim modExt As New Extents3d()
		Dim hasExt As Boolean = False
		Dim srcID As ObjectId = ObjectId.Null
		Using tRans As Transaction = ActDbs.TransactionManager.StartTransaction
			Dim ms As BlockTableRecord = ModelSpace(ActDbs, OpenMode.ForWrite)
			For Each id As ObjectId In psr.Value.GetObjectIds
				Dim ent As Entity = id.GetObject(OpenMode.ForRead)
				' Only objects owned by model space add to the extents; the others in the
				' selection are ignored. The first one starts them.
				If ent.OwnerId = ms.ObjectId Then
					If hasExt Then modExt.AddExtents(ent.GeometricExtents) Else modExt = ent.GeometricExtents : hasExt = True
				End If
			Next id
			' The extents are passed through ExpandBy with a factor of 1.1 before the rectangle is
			' built, so the rectangle leaves a gap around the objects.
			modExt = ExpandBy(modExt, 1.1)
			Dim pntAry As List(Of Point3d) = modExt.Points2D
			Dim pLwp As Polyline = ms.AddLwPolyline(pntAry, Nothing)
			pLwp.Closed = True
			' The rectangle's id is kept because a second transaction compares areas against it
			' and erases it.
			srcID = pLwp.ObjectId
			tRans.Commit()
		End Using
		DoEvents()

		Dim pntRad As Point3d = modExt.LowerLeft
		Dim ofsVec As New Vector3d(1.0, 1.0, 0.0)
		' The pick point is the lower-left corner moved one unit in X and Y. For example, a corner
		' at (0,0,0) gives a pick at (1,1,0).
		Dim pntSrc = pntRad.Add(ofsVec)

		Using cTrs As Transaction = ActDbs.TransactionManager.StartTransaction
			' When the current view does not enclose the extents, it zooms to them with a 0.05
			' margin before the command runs.
			If Not Encloses(CurrExtents(ActEdt), modExt, False) Then
				ZoomWindow(ActEdt, modExt.MinPoint, modExt.MaxPoint, 0.05F)
			End If

			' Records the last object before the command, so NewObjectIds returns only the
			' entities that BOUNDARY creates.
			Dim lstID As ObjectId = LastObjectId(ActDbs)
			' Command echo is off while the command runs and is set back to 1 afterwards, not to
			' its earlier value.
			Application.SetSystemVariable("CMDECHO", 0)
			Using rb As New ResultBuffer()
				' Code 5005 carries strings and 5009 carries a point. The empty string answers the
				' next pick prompt like pressing Enter.
				rb.Add(New TypedValue(5005, "_-BOUNDARY"))
				rb.Add(New TypedValue(5009, pntSrc))
				rb.Add(New TypedValue(5005, ""))
				RunCommand(rb)
			End Using
			Application.SetSystemVariable("CMDECHO", 1)

			Dim newIDS As List(Of ObjectId) = NewObjectIds(ActDbs, lstID, Nothing)
			Dim srcEnt As Polyline = srcID.GetObject(OpenMode.ForWrite)
			For Each id As ObjectId In newIDS
				Dim ent As Entity = CType(id.GetObject(OpenMode.ForWrite), Entity)
				If TypeOf ent Is Polyline Then
					Dim pLy As Polyline = CType(ent, Polyline)
					' A polyline matching the rectangle's area within 1e-8 is taken to be the
					' outline of the rectangle itself, so it is erased.
					If FuzzEqual(pLy.Area, srcEnt.Area, 0.00000001) Then pLy.Erase()
				End If
			Next

			srcEnt.Erase()

			cTrs.Commit()
		End Using

	End Sub

	''' <summary>
	''' Moves entity points in one of three ways. Adjacent moves a point to a nearby circle, insert
	''' or point. Ends moves the nearer end to a picked point. Grid rounds each point to the grid.
	''' </summary>
	Public Sub SnapOptions()

		SetCommandHelp(ActEdt, "")

		Dim tPath As String = "ObjSnpOpt"
		Dim pkOpt As New PromptKeywordOptions(vbCrLf & "DS> Option: ")
		pkOpt.Keywords.Add("Adjacent")
		pkOpt.Keywords.Add("Ends")
		pkOpt.Keywords.Add("Grid")
		pkOpt.Keywords.Default = CStr(RegGetValue("ZalvaVio", tPath, "PriOpt", "Grid"))
		Dim pkRes As PromptResult = ActEdt.GetKeywords(pkOpt)
		' Choosing a keyword returns Keyword status, so that status counts as success here.
		If pkRes.Status <> PromptStatus.OK And pkRes.Status <> PromptStatus.Keyword Then Exit Sub
		RegPutValue("ZalvaVio", tPath, "PriOpt", pkRes.StringResult)

		Dim curQual As New List(Of TypedValue)
		' "*" matches every entity type, so the filter lets any object through.
		curQual.Add(New TypedValue(DxfCode.Start, "*"))
		Dim flt As New SelectionFilter(curQual.ToArray)
		Dim psr As PromptSelectionResult = ActEdt.GetSelection(flt)
		If psr.Status <> PromptStatus.OK Then Exit Sub

		Dim snpRad As Double = 0.0
		Dim snpCtr As New Point3d()
		Dim knxPnt As Boolean = False
		Dim grdUnt As New Point2d()
		grdUnt = Application.GetSystemVariable("GRIDUNIT")
		Select Case pkRes.StringResult
			Case "Adjacent"
				Dim pdOpt As New PromptDistanceOptions("DS> Search Radius: ")
				pdOpt.DefaultValue = CDbl(RegGetValue("ZalvaVio", tPath, "RadVal", 1.0))
				pdOpt.Only2d = True
				Dim pdRes As PromptDoubleResult = ActEdt.GetDistance(pdOpt)
				If pdRes.Status <> PromptStatus.OK Then Exit Sub
				RegPutValue("ZalvaVio", tPath, "RadVal", pdRes.Value)
				snpRad = pdRes.Value
				knxPnt = True
			Case "Ends"
				Dim ppOpt As New PromptPointOptions("DS> Pick Point:")
				Dim ppRes As PromptPointResult = ActEdt.GetPoint(ppOpt)
				If ppRes.Status <> PromptStatus.OK Then Exit Sub
				snpCtr = ppRes.Value
				knxPnt = True
			Case "Grid"
				EchoString(ActEdt, "DS> Grid Settings - X: " & grdUnt.X.ToString & "   Y: " & grdUnt.Y.ToString, True)
				EchoString(ActEdt, "DS> Use GRID command to make changes!", True)
				knxPnt = True
		End Select

		If Not knxPnt Then Exit Sub

		Using tRans As Transaction = ActDbs.TransactionManager.StartTransaction()
			For Each id As ObjectId In psr.Value.GetObjectIds
				Dim kWrd As Boolean = False
				Dim ent As Entity = id.GetObject(OpenMode.ForRead)
				' The point list is edited in place. It is written back only when kWrd shows that
				' at least one point of this entity moved.
				Dim pntAry As List(Of Point3d) = id.GetPoints
				For i As Integer = 0 To pntAry.Count - 1
					Dim pntSrc As Point3d = pntAry(i)
					Select Case pkRes.StringResult
						Case "Adjacent"
							Dim pntCol As New List(Of Point3d)
							Dim angVal As Double = 0.0
							' The loop runs from 0 to 360 inclusive in 15-degree steps, which
							' gives a 25-vertex polygon of radius snpRad around the vertex. The
							' last vertex repeats the first.
							Do While angVal <= 360.0
								pntCol.Add(PntPolar(pntSrc, angVal, snpRad, 0.0))
								angVal += 15.0
							Loop
							Dim cpFlt As New List(Of TypedValue)
							cpFlt.Add(New TypedValue(DxfCode.Start, "CIRCLE,INSERT,POINT"))
							Dim cpSf As New SelectionFilter(cpFlt.ToArray)
							Dim cpPsr As PromptSelectionResult = ActEdt.SelectCrossingPolygon(pntCol.ToCollection, cpSf)
							If cpPsr.Status <> PromptStatus.OK Then Exit Select
							Dim minVal As Double = Double.MaxValue
							For Each objID As ObjectId In cpPsr.Value.GetObjectIds
								' Skips the entity itself. A candidate's first point wins only if
								' it lies within snpRad and is nearer than any earlier match.
								If objID.Equals(id) Then Continue For
								Dim cuPnts As List(Of Point3d) = objID.GetPoints
								Dim cuPDst As Double = Distance(pntSrc, cuPnts.Item(0), False)
								If cuPDst < snpRad AndAlso cuPDst < minVal Then
									pntSrc = cuPnts.Item(0)
									minVal = cuPDst
									kWrd = True
								End If
							Next
						Case "Ends"
							' Only the end nearer to the picked point moves. For example, if the
							' first end is 2 units away and the last is 5, the first end moves. On
							' a tie, neither end moves.
							If i = 0 Then
								If Distance(pntAry.First, snpCtr, False) < Distance(pntAry.Last, snpCtr, False) Then
									pntSrc = snpCtr : kWrd = True
								End If
							ElseIf i = pntAry.Count - 1 Then
								If Distance(pntAry.Last, snpCtr, False) < Distance(pntAry.First, snpCtr, False) Then
									pntSrc = snpCtr : kWrd = True
								End If
							End If
						Case "Grid"
							' Each axis is rounded with the positive and the negated grid unit,
							' and the result nearer to the original coordinate is kept. Z is left
							' unchanged.
							Dim gdXPs As Double = RoundBy(pntSrc.X, grdUnt.X)
							Dim gdYPs As Double = RoundBy(pntSrc.Y, grdUnt.Y)
							Dim gdXMs As Double = RoundBy(pntSrc.X, -grdUnt.X)
							Dim gdYMs As Double = RoundBy(pntSrc.Y, -grdUnt.Y)
							Dim gdXVal As Double = CDbl(IIf(Math.Abs(pntSrc.X - gdXPs) < Math.Abs(pntSrc.X - gdXMs), gdXPs, gdXMs))
							Dim gdYVal As Double = CDbl(IIf(Math.Abs(pntSrc.Y - gdYPs) < Math.Abs(pntSrc.Y - gdYMs), gdYPs, gdYMs))
							pntSrc = New Point3d(gdXVal, gdYVal, pntSrc.Z)
							kWrd = True
					End Select
					pntAry(i) = pntSrc
				Next
				If kWrd Then id.SetPoints(pntAry, 1.0)
			Next
			tRans.Commit()
		End Using

	End Sub

	''' <summary>
	''' Collects every registered application name in each entity's xdata. For each name it assigns
	''' a buffer that holds only that name, which removes that application's xdata from the entity.
	''' </summary>
	Public Sub XDataStrip()

		SetCommandHelp(ActEdt, "")

		EchoString(ActEdt, "DS Select Objects to Remove Xdata ...", True)

		Dim psr As PromptSelectionResult = ActEdt.GetSelection()
		If psr.Status <> PromptStatus.OK Then Exit Sub

		Using tRans As Transaction = ActDbs.TransactionManager.StartTransaction()
			For Each id As ObjectId In psr.Value.GetObjectIds
				Dim ent As Entity = CType(tRans.GetObject(id, OpenMode.ForWrite, False), Entity)
				' Entities without xdata are left unopened for edits.
				If ent.XData Is Nothing Then Continue For
				Dim xNam As New List(Of String)
				For Each tVal As TypedValue In ent.XData
					If tVal.TypeCode = DxfCode.ExtendedDataRegAppName Then xNam.Add(tVal.Value.ToString)
				Next
				For Each str As String In xNam
					ent.XData = New ResultBuffer(New TypedValue(DxfCode.ExtendedDataRegAppName, str))
				Next
			Next
			tRans.Commit()
		End Using

	End Sub

End Module
