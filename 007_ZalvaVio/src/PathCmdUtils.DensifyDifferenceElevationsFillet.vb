' Commands that edit the vertices of selected curves and polylines, or measure them, in the active
' drawing. Each command prompts the user first and keeps most answers in the registry as the next
' defaults. It then opens its own transactions on the active database. Vertex lists are read and
' written through the shared GetData, SetData and SetElevList helpers, so any figure rewritten by
' them ends up as straight vertices. Fillet hands the corner rounding to the host FILLET command
' through RunCommand, then reads back the arcs that command adds.
Imports System
Imports System.Collections.Generic
Imports System.Runtime.Serialization.Formatters.Binary
Imports Bricscad.ApplicationServices
Imports Bricscad.EditorInput
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports VALBEVO.ConvexHull
Imports Bricscad.Runtime
Imports Bricscad.GraphicsInterface
Imports Teigha.GraphicsInterface
Imports Teigha.Colors
Imports System.Security.Permissions
Imports DotNetSupp

Partial Public Module PathCmdUtils

	''' <summary>
	''' Adds extra vertices along each selected curve at the chosen target distance, keeping the
	''' original vertices, and writes the merged list back in order along the curve.
	''' </summary>
	Public Sub Densify()
		ActEdt.SetCommandHelp("")
		ActEdt.EchoString("DS> Warning: Removes arc segments in selected figures !!!", True)
		ActEdt.WriteMessage(ControlChars.Lf + "DS> Select Figures ...")
		Dim Filt As New List(Of TypedValue)
		Filt.Add(New TypedValue(DxfCode.Start, "ARC,LINE,MLINE,POLYLINE,LWPOLYLINE,SPLINE"))
		Dim PmtSS As New SelectionFilter(Filt.ToArray)
		Dim PmtSSRes As PromptSelectionResult = ActEdt.GetSelection(PmtSS) : If PmtSSRes.Status <> PromptStatus.OK Then Exit Sub
		Dim PmtDstOpt As New PromptDistanceOptions(ControlChars.CrLf + "DS> Target Distance:")
		' The last distance used is the default, and the new answer is saved as the next default.
		PmtDstOpt.DefaultValue = RegGetValue("ZalvaVio", "FigVtxDen", "MeaDis", 10.0)
		Dim PmtDstRes As PromptDoubleResult = ActEdt.GetDistance(PmtDstOpt) : If PmtDstRes.Status <> PromptStatus.OK Then Exit Sub
		RegPutValue("ZalvaVio", "FigVtxDen", "MeaDis", PmtDstRes.Value)
		Using Trans As Transaction = ActDbs.TransactionManager.StartTransaction
			Dim BTR As BlockTableRecord = ModelSpace(ActDbs, OpenMode.ForWrite)
			For Each Id As ObjectId In PmtSSRes.Value.GetObjectIds
				' Only curves can report distance along their path, so any other entity is
				' skipped.
				Dim Crv As Curve = TryCast(Id.GetObject(OpenMode.ForRead), Curve) : If Crv Is Nothing Then Continue For
				Dim Ent As Entity = DirectCast(Id.GetObject(OpenMode.ForWrite), Entity)
				Dim Vtcs As New SortedDictionary(Of Double, Vertex3d)
				For Each Pnt In GetData(Ent)
					Vtcs.Add(Crv.GetDistAtPoint(Pnt.Point), New Vertex3d(Pnt.Point))
				Next Pnt
				For Each Pnt In Ent.Points(PmtDstRes.Value)
					Dim Dst As Double = Crv.GetDistAtPoint(Pnt)
					' A generated point that lands at an existing vertex's distance is dropped, so
					' the original vertex is kept.
					If Vtcs.ContainsKey(Dst) = False Then Vtcs.Add(Dst, New Vertex3d(Pnt))
				Next Pnt
				Dim Data As New List(Of Vertex3d)(Vtcs.Count)
				' SetData rewrites the figure from plain vertices, which is why the opening
				' message warns that arc segments are lost.
				For Each KVP As KeyValuePair(Of Double, Vertex3d) In Vtcs : Data.Add(KVP.Value) : Next KVP : SetData(Ent, Data)
			Next Id : Trans.Commit()
		End Using
	End Sub

	''' <summary>
	''' For each vertex of the primary curve, finds the matching point on the secondary curve in
	''' plan. It draws the pair as temporary graphics and reports horizontal, elevation and vertical
	''' statistics.
	''' </summary>
	Public Sub Difference()
		ActEdt.DrawClear()
		ActEdt.SetCommandHelp("")
		Dim PmtEntO1 As New PromptEntityOptions(ControlChars.CrLf + "DS> Select Primary Figure:")
		Dim SlcFilt As New List(Of TypedValue)
		SlcFilt.Add(New TypedValue(DxfCode.Start, "ARC,LINE,MLINE,POLYLINE,LWPOLYLINE,SPLINE"))
		PmtEntO1.SetRejectMessage(ControlChars.CrLf + "DS> Select a curve.") : PmtEntO1.AddAllowedClass(GetType(Curve), False)
		Dim PmtEntR1 As PromptEntityResult = ActEdt.GetEntity(PmtEntO1) : If PmtEntR1.Status <> PromptStatus.OK Then Exit Sub
		Dim PmtEntO2 As New PromptEntityOptions(ControlChars.CrLf + "DS> Select Secondary Figure:")
		Dim SlcFilt2 As New List(Of TypedValue)
		SlcFilt2.Add(New TypedValue(DxfCode.Start, "ARC,LINE,MLINE,POLYLINE,LWPOLYLINE,SPLINE"))
		PmtEntO2.SetRejectMessage(ControlChars.CrLf + "DS> Select a curve.") : PmtEntO2.AddAllowedClass(GetType(Curve), False)
		Dim PmtEntR2 As PromptEntityResult = ActEdt.GetEntity(PmtEntO2) : If PmtEntR2.Status <> PromptStatus.OK Then Exit Sub
		Dim HzDf2, VlDf2, Elev As New List(Of Double)
		Using Trans As Transaction = ActDbs.TransactionManager.StartTransaction
			Dim Crv1 As Curve = DirectCast(PmtEntR1.ObjectId.GetObject(OpenMode.ForWrite), Curve)
			Dim Crv2 As Curve = DirectCast(PmtEntR2.ObjectId.GetObject(OpenMode.ForWrite), Curve)
			' Flattened copies let the closest point be found in plan view, whatever the
			' elevations.
			Dim Fltn1 As Curve = Crv1.Flattened : Dim Fltn2 As Curve = Crv2.Flattened
			For Each Pnt As Point3d In Crv1.Points
				' The plan-view match is carried back to the 3D secondary curve through its
				' parameter. This assumes the flattened curve shares the original's
				' parameterization.
				Dim PntOc As Point3d = Fltn2.GetClosestPointTo(Pnt.Flattened(0.0), False)
				Dim Dst As Double = Fltn2.GetParameterAtPoint(PntOc)
				Dim PntOc2 As Point3d = Crv2.GetPointAtParameter(Dst)
				HzDf2.Add(Distance(Pnt, PntOc2, False))
				VlDf2.Add(Math.Abs(Pnt.Z - PntOc2.Z))
				' Both elevations are collected, so Elev holds two values per primary vertex.
				Elev.Add(Pnt.Z) : Elev.Add(PntOc2.Z)
				' These temporary lines and dots stay until DrawClear runs at the start of the
				' next Difference.
				ActEdt.DrawLine(Pnt, PntOc2, 1)
				ActEdt.DrawDot(Pnt, 5) : ActEdt.DrawDot(PntOc2, 5)
			Next Pnt : Trans.Commit()
		End Using
		ActEdt.EchoString(ControlChars.CrLf + "DS> Difference Results:", True)
		' Each report line is printed only when its list has values, so a curve with no points
		' prints only the heading.
		If HzDf2.Count > 0 Then ActEdt.EchoString(String.Format("DS> Deviation {0} Minimum, {1} Maximum, {2} Average, {3} Median", Minimum(HzDf2).ToString("0.000"), Maximum(HzDf2).ToString("0.000"), Average(HzDf2).ToString("0.000"), Median(HzDf2).ToString("0.000")), True)
		If Elev.Count > 0 Then ActEdt.EchoString(String.Format("DS> Elevation {0} Minimum, {1} Maximum, {2} Average, {3} Median", Minimum(Elev).ToString("0.000"), Maximum(Elev).ToString("0.000"), Average(Elev).ToString("0.000"), Median(Elev).ToString("0.000")), True)
		If VlDf2.Count > 0 Then ActEdt.EchoString(String.Format("DS> VertDiffs {0} Minimum, {1} Maximum, {2} Average, {3} Median", Minimum(VlDf2).ToString("0.000"), Maximum(VlDf2).ToString("0.000"), Average(VlDf2).ToString("0.000"), Median(VlDf2).ToString("0.000")), True)
	End Sub

	''' <summary>
	''' Sets every vertex elevation to a value, or lowers or raises it by that value.
	''' </summary>
	Public Sub Elevations()
		ActEdt.SetCommandHelp("")
		ActEdt.WriteMessage(ControlChars.Lf + "DS> Select Figures ...")
		Dim Filt As New List(Of TypedValue)
		Filt.Add(New TypedValue(DxfCode.Start, "ARC,LINE,MLINE,POLYLINE,LWPOLYLINE,SPLINE"))
		Dim PmtSS As New SelectionFilter(Filt.ToArray)
		Dim PmtSSRes As PromptSelectionResult = ActEdt.GetSelection(PmtSS) : If PmtSSRes.Status <> PromptStatus.OK Then Exit Sub
		Dim PmtKwdOpt As New PromptKeywordOptions(ControlChars.CrLf + "DS> Method:")
		PmtKwdOpt.Keywords.Add("Flatten")
		PmtKwdOpt.Keywords.Add("Lower")
		PmtKwdOpt.Keywords.Add("Raise")
		PmtKwdOpt.Keywords.Default = RegGetValue("ZalvaVio", "FigElvOpt", "PrcMth", "Flatten")
		Dim PmtKwdRes As PromptResult = ActEdt.GetKeywords(PmtKwdOpt) : If PmtKwdRes.Status <> PromptStatus.OK Then Exit Sub
		Dim PmtDstOpt As New PromptDoubleOptions(ControlChars.CrLf + "DS> Value:")
		' Pressing Enter accepts 0. The value is not saved, so it always starts at 0.
		PmtDstOpt.AllowZero = True : PmtDstOpt.AllowNegative = True : PmtDstOpt.AllowNone = True : PmtDstOpt.DefaultValue = 0.0 : PmtDstOpt.UseDefaultValue = True
		Dim PmtDstRes As PromptDoubleResult = ActEdt.GetDouble(PmtDstOpt) : If PmtDstRes.Status <> PromptStatus.OK Then Exit Sub
		RegPutValue("ZalvaVio", "FigElvOpt", "PrcMth", PmtKwdRes.StringResult)
		Using Trans As Transaction = ActDbs.TransactionManager.StartTransaction
			Dim BTR As BlockTableRecord = ModelSpace(ActDbs, OpenMode.ForWrite)
			For Each Id As ObjectId In PmtSSRes.Value.GetObjectIds
				Dim Ent As Entity = Trans.GetObject(Id, OpenMode.ForWrite)
				Dim Data As List(Of Vertex3d) = GetData(Ent)
				For Each Vtx As Vertex3d In Data
					Dim Elv As Double = Vtx.Point.Z
					' With Z = 12.5 and a value of 2, Flatten gives 2.0, Lower gives 10.5 and
					' Raise gives 14.5.
					Select Case PmtKwdRes.StringResult
						Case Is = "Flatten" : Elv = PmtDstRes.Value
						Case Is = "Lower" : Elv -= PmtDstRes.Value
						Case Is = "Raise" : Elv += PmtDstRes.Value
					End Select
					' Each vertex in Data is updated here. Only the elevations are written back
					' afterwards, through SetElevList.
					Vtx.Point = New Point3d(Vtx.Point.X, Vtx.Point.Y, Elv)
				Next Vtx : SetElevList(Ent, Vertex3dList.Elevations(Data))
			Next Id : Trans.Commit()
		End Using
	End Sub

	''' <summary>
	''' Rounds the corners of the selected polylines and multilines with the given radius. Arcs are
	''' densified using the middle-ordinate value.
	''' </summary>
	Public Sub Fillet()
		ActEdt.SetCommandHelp("")
		Dim CmdEch As Boolean = False : Dim RegKeyD$ = "FigVtxFil"
		Dim Filt As New List(Of TypedValue)
		Filt.Add(New TypedValue(DxfCode.Start, "POLYLINE,LWPOLYLINE,MLINE"))
		Dim PmtSS As New SelectionFilter(Filt.ToArray)
		Dim PmtSSRes As PromptSelectionResult = ActEdt.GetSelection(PmtSS) : If PmtSSRes.Status <> PromptStatus.OK Then Exit Sub
		Dim Lyls As New List(Of ObjectId)(PmtSSRes.Value.GetObjectIds)
		Dim PmtRad As New PromptDoubleOptions(ControlChars.CrLf + "DS> Fillet Radius:") : PmtRad.AllowNone = True : PmtRad.DefaultValue = RegGetValue("ZalvaVio", RegKeyD, "FilRad", 1.0) : PmtRad.UseDefaultValue = True
		Dim PmtRadRes As PromptDoubleResult = ActEdt.GetDouble(PmtRad) : If PmtRadRes.Status <> PromptStatus.OK Then Exit Sub
		Dim PmtOrd As New PromptDoubleOptions(ControlChars.CrLf + "DS> Middle Ordinate:") : PmtOrd.AllowNone = True : PmtOrd.DefaultValue = RegGetValue("ZalvaVio", RegKeyD, "MidOrd", 0.1) : PmtOrd.UseDefaultValue = True
		Dim PmtOrdRes As PromptDoubleResult = ActEdt.GetDouble(PmtOrd) : If PmtOrdRes.Status <> PromptStatus.OK Then Exit Sub
		RegPutValue("ZalvaVio", RegKeyD, "FilRad", PmtRadRes.Value) : RegPutValue("ZalvaVio", RegKeyD, "MidOrd", PmtOrdRes.Value)
		' FILLET reads its radius from FILLETRAD, so the radius must be set before any fillet
		' command runs.
		Bricscad.ApplicationServices.Application.SetSystemVariable("FILLETRAD", PmtRadRes.Value)

		' Entities are sorted by kind in a first transaction. Types matching none of the three
		' checks get no entry and are not processed.
		Dim LyDc As New Dictionary(Of ObjectId, String)
		Using Trans As Transaction = ActDbs.TransactionManager.StartTransaction
			For Each Id As ObjectId In Lyls
				Dim Ent As Entity = Id.GetObject(OpenMode.ForWrite)
				If TypeOf Ent Is Mline Then
					LyDc.Add(Id, "MulitLine2D")
				ElseIf TypeOf Ent Is Polyline Then
					LyDc.Add(Id, "Polyline2D")
				ElseIf TypeOf Ent Is Polyline3d Then
					LyDc.Add(Id, "Polyline3D")
				End If
			Next Id : Trans.Commit()
		End Using
		ActEdt.ProgressInit("Processing: ", Lyls.Count)
		For Each KVP As KeyValuePair(Of ObjectId, String) In LyDc
			Select Case KVP.Value
				Case Is = "Polyline2D"
					' Command echo is off while FILLET runs and is set back to 1 afterwards.
					' CmdEch makes the prompt show again at the end.
					Bricscad.ApplicationServices.Application.SetSystemVariable("CMDECHO", 0)
					Using ResBuf As New ResultBuffer
						ResBuf.Add(New TypedValue(Teigha.Runtime.LispDataType.Text, "_FILLET"))
						' The polyline option fillets every vertex of the 2D polyline in one
						' command.
						ResBuf.Add(New TypedValue(Teigha.Runtime.LispDataType.Text, "_P"))
						ResBuf.Add(New TypedValue(Teigha.Runtime.LispDataType.ObjectId, KVP.Key))
						RunCommand(ResBuf)
					End Using
					Bricscad.ApplicationServices.Application.SetSystemVariable("CMDECHO", 1)
					CmdEch = True
				Case "Polyline3D", "MulitLine2D"
					Dim ArcLs As New List(Of Arc)
					Dim LnLs As New List(Of Line)
					'		1. Create lines segments
					Using Trans As Transaction = ActDbs.TransactionManager.StartTransaction
						Dim Ent As Entity = KVP.Key.GetObject(OpenMode.ForRead) : Dim Pnts As List(Of Point3d) = Ent.Points(0)
						' For a closed figure the first point is repeated, so a closing segment is
						' built too.
						If Ent.IsClosed Then Pnts.Add(Pnts(0))
						For Inx As Integer = 0 To Pnts.Count - 2
							' Temporary line segments are built so that FILLET can work on one
							' pair of them at a time.
							Dim Sgmt As Line = ActSpc.AddLine(Pnts(Inx + 0), Pnts(Inx + 1)).GetObject(OpenMode.ForWrite)
							LnLs.Add(Sgmt)
						Next Inx : Trans.Commit()
					End Using
					'		2. Filllet segments
					For Inx As Integer = 0 To LnLs.Count - 2
						Dim Lin1 As Line = LnLs(Inx + 0) : Dim Lin2 As Line = LnLs(Inx + 1)
						Dim Rslt As Integer = 0
						Using ResBuf As New ResultBuffer
							ResBuf.Add(New TypedValue(Teigha.Runtime.LispDataType.Text, "_FILLET"))
							ResBuf.Add(New TypedValue(Teigha.Runtime.LispDataType.ObjectId, Lin1.ObjectId))
							ResBuf.Add(New TypedValue(Teigha.Runtime.LispDataType.ObjectId, Lin2.ObjectId))
							' RunCommand's result is compared to PromptStatus.OK to decide whether
							' an arc was made.
							Rslt = RunCommand(ResBuf)
						End Using
						If Rslt = PromptStatus.OK Then ' Get Arc
							Using Trans As Transaction = ActDbs.TransactionManager.StartTransaction
								' The empty loop leaves Id at the last entity in model space,
								' taken to be the arc FILLET just added. If it is not an arc,
								' nothing is recorded for this pair.
								Dim BTR As BlockTableRecord = ModelSpace(ActDbs, OpenMode.ForWrite) : Dim Id As ObjectId = ObjectId.Null : For Each Id In BTR : Next Id
								Dim Ent As Entity = DirectCast(Id.GetObject(OpenMode.ForRead), Entity)
								If TypeOf Ent Is Arc Then
									Dim Arc As Arc = DirectCast(Ent, Arc)
									ArcLs.Add(Arc)
								End If : Trans.Commit()
							End Using
						End If
					Next Inx
					'		3. Merge figures
					Dim DlLy As New List(Of ObjectId)
					Using Trans As Transaction = ActDbs.TransactionManager.StartTransaction
						Dim Ent As Entity = KVP.Key.GetObject(OpenMode.ForRead)
						Dim VtxLs As New List(Of Vertex3d)
						For Each SegO As Line In LnLs
							' Each segment is opened again because FILLET has trimmed its
							' endpoints. Objects from the committed transaction are not read
							' directly.
							Dim Seg As Line = DirectCast(Trans.GetObject(SegO.ObjectId, OpenMode.ForRead), Line)
							VtxLs.Add(New Vertex3d(Seg.StartPoint))
							VtxLs.Add(New Vertex3d(Seg.EndPoint))
							For Each ArcO As Arc In ArcLs
								Dim Arc As Arc = DirectCast(Trans.GetObject(ArcO.ObjectId, OpenMode.ForRead), Arc)
								' An arc whose start meets this segment's end is sampled forward.
								If Arc.StartPoint.FuzzEquals(Seg.EndPoint, True) Then
									Dim CirArc As New CircularArc3d(Arc.StartPoint, Arc.MidPoint, Arc.EndPoint)
									For Each Pnt As Point3d In CirArc.Points(PmtOrdRes.Value) : VtxLs.Add(New Vertex3d(Pnt)) : Next Pnt
									' The jump keeps at most one arc per segment and marks the arc
									' for erasing.
									DlLy.Add(Arc.ObjectId) : GoTo Nxt
								End If
								If Arc.EndPoint.FuzzEquals(Seg.EndPoint, True) Then
									Dim CirArc As New CircularArc3d(Arc.StartPoint, Arc.MidPoint, Arc.EndPoint)
									' Points are reversed so that they run away from the segment's
									' end.
									For Each Pnt As Point3d In CirArc.Points(PmtOrdRes.Value).Reversed : VtxLs.Add(New Vertex3d(Pnt)) : Next Pnt
									DlLy.Add(Arc.ObjectId) : GoTo Nxt
								End If
							Next ArcO
' Every temporary segment is queued for erasing. After the loop, SetData replaces the original
' figure's vertices, and the queued lines and used arcs are erased.
Nxt:						DlLy.Add(Seg.ObjectId)
						Next SegO : SetData(Ent, VtxLs) : ObjectErase(ActDbs, DlLy) : Trans.Commit()
					End Using
			End Select
			' The bar moves once for each classified entity.
			ActEdt.ProgressBump()
		Next KVP : ActEdt.ProgressStop() : If CmdEch = True Then ActEdt.ShowPrompt()
	End Sub

End Module
