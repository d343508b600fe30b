' Copies entities out of attached or overlaid external reference definitions into the current
' drawing's model space, then optionally detaches those xrefs. Load fills the xref list from the
' block table and the layer list from xref-dependent layers, and restores the detach choice from
' the registry. The list buttons and on-screen xref picking change which items are checked, and
' picking a limit type prompts in the drawing for a boundary kept in the private fields. Accept
' filters each checked xref's entities by layer, type, boundary and elevation, then clones them in
' one transaction.
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports DotNetSupp

Partial Public Class XrefExtract

#Region "Private Data"
	''' <summary>
	''' True only after a boundary was picked successfully; Accept skips the overlap test while it
	''' is False.
	''' </summary>
	Dim BndAct As Boolean
	''' <summary>
	''' Bounding box of BndLst, rebuilt each time a boundary is picked.
	''' </summary>
	Dim BndExt As Extents3d
	Dim BndLst As List(Of Autodesk.AutoCAD.Geometry.Point3d)
	''' <summary>
	''' Guards the limit-type handler while code resets the combo text itself.
	''' </summary>
	Dim IsInit As Boolean
	''' <summary>
	''' Used as the registry subkey for saved settings and as the help topic key.
	''' </summary>
	Dim ObjKey As String
#End Region

#Region "Form"

	''' <summary>
	''' Needs at least one checked xref and one checked layer, otherwise it warns and leaves the
	''' form open. On success, everything is committed and the form closes.
	''' </summary>
	Private Sub Accept_Click(
 ByVal sender As System.Object,
 ByVal e As System.EventArgs) _
 Handles Accept.Click
		Dim ThisDwg As Database
		Dim Xrfs As List(Of ObjectId)
		Dim XrfId As ObjectId
		Dim BkcId As ObjectId
		Dim BkcTbl As BlockTable
		Dim MspId As ObjectId

		If XrfLst.CheckedItems.Count > 0 Then
			If LayLst.CheckedItems.Count > 0 Then
				Xrfs = New List(Of ObjectId)
				ThisDwg = Autodesk.AutoCAD.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database
				Using ThisTrn As Transaction = ThisDwg.TransactionManager.StartTransaction
					BkcTbl = ThisDwg.BlockTableId.GetObject(OpenMode.ForRead)
					MspId = SymbolUtilityServices.GetBlockModelSpaceId(ThisDwg)
					For Each BkcId In BkcTbl
						' Model space is the clone target, so its own records are never walked.
						If Not BkcId.Equals(MspId) Then
							Dim BkcDef As BlockTableRecord = BkcId.GetObject(OpenMode.ForRead)
							' Layouts are excluded, so only attached or overlaid xref definitions
							' are read.
							If Not BkcDef.IsLayout AndAlso (BkcDef.IsFromExternalReference Or BkcDef.IsFromOverlayReference) Then
								If XrfLst.CheckedItems.Contains(BkcDef.Name) Then
									Dim BkcObjs As New ObjectIdCollection
									For Each ObjId In BkcDef
										Using Ent As Entity = ObjId.GetObject(OpenMode.ForRead)
											If LayLst.CheckedItems.Contains(Ent.Layer) Then
												Dim Inc As Boolean = True
												' Each filter runs only while Inc is still True, so
												' later tests skip entities already rejected.
												If Inc AndAlso ObjRes.Checked Then Inc = ObjLst.CheckedItems.Contains(Ent.GetType.Name)
												' The test uses only the boundary's bounding box, so
												' an object boundary counts as its rectangular
												' extents.
												If Inc AndAlso BndAct Then Inc = SupExtExtents3d.Overlaps(BndExt, Ent.GeometricExtents, True)
												If Inc Then
													' A blank or invalid limit turns that side off. An
													' entity must lie wholly inside the range: with
													' limits 0 and 10, one spanning Z -1 to 5 is
													' dropped.
													If GenStrings.IsValid(ElvMin.Text) Then If Ent.GeometricExtents.MinPoint.Z < GenStrings.ToDouble(ElvMin.Text) Then Inc = False
													If GenStrings.IsValid(ElvMax.Text) Then If Ent.GeometricExtents.MaxPoint.Z > GenStrings.ToDouble(ElvMax.Text) Then Inc = False
												End If
												If Inc Then BkcObjs.Add(ObjId)
											End If
										End Using
									Next
									' Clones the matching entities into model space. Duplicate
									' named records resolve by replacing the existing ones.
									ThisDwg.WblockCloneObjects(BkcObjs, MspId, New IdMapping, Autodesk.AutoCAD.DatabaseServices.DuplicateRecordCloning.Replace, False)
									' The xref is listed for detach even when none of its entities
									' matched.
									Xrfs.Add(BkcDef.ObjectId)
								End If
							End If
						End If
					Next
					If DetXrf.Checked Then
						For Each XrfId In Xrfs
							' Detach runs inside the same transaction, before the commit.
							If XrfId.IsValid Then ThisDwg.DetachXref(XrfId)
						Next
					End If
					ThisTrn.Commit()
				End Using
				Me.Close()
			Else
				MsgBox("No Layers Selected", MsgBoxStyle.Exclamation, Me.Text)
			End If
		Else
			MsgBox("No Xrefs Selected", MsgBoxStyle.Exclamation, Me.Text)
		End If
	End Sub
	Private Sub Cancel_Click(
		ByVal sender As System.Object,
		ByVal e As System.EventArgs) _
		Handles Cancel.Click
		Me.Close()
	End Sub
	''' <summary>
	''' Checks every layer; LayNon below clears them all.
	''' </summary>
	Private Sub LayAll_Click(
		ByVal sender As System.Object,
		ByVal e As System.EventArgs) _
		Handles LayAll.Click
		Dim LayNdx As Integer

		For LayNdx = 0 To LayLst.Items.Count - 1 Step 1
			LayLst.SetItemChecked(LayNdx, True)
		Next
	End Sub
	Private Sub LayNon_Click(
		ByVal sender As System.Object,
		ByVal e As System.EventArgs) _
		Handles LayNon.Click
		Dim LayNdx As Integer

		For LayNdx = 0 To LayLst.Items.Count - 1 Step 1
			LayLst.SetItemChecked(LayNdx, False)
		Next
	End Sub
	''' <summary>
	''' Hides the form so the user can pick in the drawing, then shows it again. If the pick is
	''' cancelled or fails, BndAct stays False and the combo goes back to "None".
	''' </summary>
	Private Sub LimTyp_SelectedIndexChanged(
		ByVal sender As System.Object,
		ByVal e As System.EventArgs) _
		Handles LimTyp.SelectedIndexChanged
		Dim Opt As PromptPointOptions
		Dim Res As PromptPointResult
		Dim ROp As PromptCornerOptions
		Dim RRs As PromptPointResult
		Dim Ext As Extents3d
		Dim EOp As PromptEntityOptions
		Dim ERs As PromptEntityResult
		Dim Ent As Entity

		If IsInit Then Exit Sub
		Me.Hide()
		BndAct = False
		Select Case LimTyp.Text
			' BndAct is reset again here, so a cancelled corner prompt leaves no boundary.
			Case "Rectangle"
				BndAct = False
				Opt = New PromptPointOptions(vbCrLf & "DS> First Corner: ")
				Res = ActEdt.GetPoint(Opt)
				If Res.Status = PromptStatus.OK Then
					ROp = New PromptCornerOptions(vbCrLf & "DS> Other Corner: ", Res.Value)
					RRs = ActEdt.GetCorner(ROp)
					If RRs.Status = PromptStatus.OK Then
						' Adding both corners to an empty Extents3d orders them, so the corners
						' may be picked in any order.
						Ext = New Extents3d()
						Ext.AddPoint(Res.Value)
						Ext.AddPoint(RRs.Value)
						BndLst = SupExtExtents3d.Points2D(Ext)
						BndAct = True
					End If
				End If
			Case "Object"
				EOp = New PromptEntityOptions("DS> Boundary Object:")
				ERs = ActEdt.GetEntity(EOp)
				If ERs.Status = PromptStatus.OK Then
					Using ThisTrn As Transaction = ActDbs.TransactionManager.StartTransaction
						Ent = ERs.ObjectId.GetObject(OpenMode.ForRead)
						BndLst = SupExtEntity.Points(Ent, 0)
						BndAct = True
						ThisTrn.Commit()
					End Using
				End If
			' Takes no user input, so this choice always sets a boundary.
			Case "Viewport"
				BndLst = CurrWindow(ActEdt)
				BndAct = True
		End Select
		If Not BndAct Then
			' IsInit makes the change back to "None" return at the top of this handler instead of
			' prompting again.
			IsInit = True
			LimTyp.Text = "None"
			IsInit = False
		Else
			BndExt = SupExtPoint3d.Extents(BndLst)
		End If
		Me.Show()
	End Sub
	''' <summary>
	''' Saves the detach choice so the next Load can restore it.
	''' </summary>
	Private Sub MainForm_FormClosing(
		ByVal sender As System.Object,
		ByVal e As System.Windows.Forms.FormClosingEventArgs) _
		Handles MyBase.FormClosing
		GenRegistry.RegPutValue("ZalvaVio", ObjKey, "DetXrf", DetXrf.Checked)
	End Sub
	Private Sub MainForm_Load(
		ByVal sender As Object,
		ByVal e As EventArgs) _
		Handles MyBase.Load
		Dim ThisDwg As Database
		Dim ThisTrn As Transaction
		Dim ThisBkt As BlockTable
		Dim ThisLyt As LayerTable
		Dim BkcId As ObjectId
		Dim LayId As ObjectId
		Dim BkcDef As BlockTableRecord
		Dim LayRec As LayerTableRecord
		Dim LayNdx As Integer

		If ActEdt.DarkTheme Then GenForms.SetDark(Me, AppSupport.AppUseBlu)
		' The detach option defaults to checked when no value has been stored yet.
		DetXrf.Checked = CBool(GenRegistry.RegGetValue("ZalvaVio", ObjKey, "DetXrf", True))

		ThisDwg = Autodesk.AutoCAD.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database
		ThisTrn = ThisDwg.TransactionManager.StartTransaction()
		Using ThisTrn
			ThisBkt = ThisDwg.BlockTableId.GetObject(OpenMode.ForRead)
			For Each BkcId In ThisBkt
				BkcDef = ThisTrn.GetObject(BkcId, OpenMode.ForRead)
				If Not BkcDef.IsLayout AndAlso (BkcDef.IsFromExternalReference Or BkcDef.IsFromOverlayReference) Then
					' Every xref starts checked.
					XrfLst.Items.Add(BkcDef.Name, True)
				End If
			Next
			ThisLyt = ThisDwg.LayerTableId.GetObject(OpenMode.ForRead)
			For Each LayId In ThisLyt
				LayRec = ThisTrn.GetObject(LayId, OpenMode.ForRead)
				Using LayRec
					' Only xref-dependent layers are listed, each added as checked.
					If LayRec.IsDependent Then LayLst.Items.Add(LayRec.Name, True)
				End Using
			Next
		End Using

		' Applies the enabled state of the type list to match ObjRes.
		ObjRes_CheckedChanged(Nothing, Nothing)
		For LayNdx = 0 To ObjLst.Items.Count - 1 Step 1
			ObjLst.SetItemChecked(LayNdx, True)
		Next
		LimTyp.Items.AddRange(New String() {"None", "Object", "Rectangle", "Viewport"})
		LimTyp.Text = "None"
		IsInit = False
	End Sub

#End Region

#Region "Controls"

	Private Sub ObjAll_Click(
 ByVal sender As System.Object,
 ByVal e As System.EventArgs) _
 Handles ObjAll.Click
		Dim LayNdx As Integer

		For LayNdx = 0 To ObjLst.Items.Count - 1 Step 1
			ObjLst.SetItemChecked(LayNdx, True)
		Next
	End Sub
	Private Sub ObjNon_Click(
 ByVal sender As System.Object,
 ByVal e As System.EventArgs) _
 Handles ObjNon.Click
		Dim LayNdx As Integer

		For LayNdx = 0 To ObjLst.Items.Count - 1 Step 1
			ObjLst.SetItemChecked(LayNdx, False)
		Next
	End Sub
	''' <summary>
	''' The type list and its buttons work only while type restriction is on, and the greyed
	''' background shows when they are off.
	''' </summary>
	Private Sub ObjRes_CheckedChanged(
 ByVal sender As Object,
 ByVal e As System.EventArgs) _
 Handles ObjRes.CheckedChanged
		ObjLst.Enabled = ObjRes.Checked
		ObjAll.Enabled = ObjRes.Checked
		ObjNon.Enabled = ObjRes.Checked
		ObjLst.BackColor = IIf(ObjRes.Checked, SystemColors.Window, Me.BackColor)
	End Sub
	Private Sub ShoHlp_Click(
		ByVal sender As System.Object,
		ByVal e As System.EventArgs) _
		Handles ShoHlp.Click
		Call ActEdt.ShowHelp(ObjKey)
	End Sub
	''' <summary>
	''' Selection is limited to INSERT entities through group code 0. The handles that come back are
	''' turned into ObjectIds to find each block definition.
	''' </summary>
	Private Sub XrfSel_Click(
		ByVal sender As System.Object,
		ByVal e As System.EventArgs) _
		Handles XrfSel.Click
		Dim Sel As List(Of Long)
		Dim Typ() As Short = {0}
		Dim Val() As String = {"INSERT"}
		Dim ThisDwg As Database
		Dim LayNdx As Integer

		Sel = AcdApp.PmtGetSelection("DS> Select Xrefs ...", Typ, Val)
		If Sel.Count > 0 Then
			ThisDwg = Autodesk.AutoCAD.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database
			Using ThisTrn As Transaction = ThisDwg.TransactionManager.StartTransaction
				For Each Id In Sel
					Dim Ent As BlockReference = ThisTrn.GetObject(ThisDwg.GetObjectId(False, New Handle(Id), 0), OpenMode.ForRead)
					Dim Dwg As BlockTableRecord = ThisTrn.GetObject(Ent.BlockTableRecord, OpenMode.ForRead)
					' Only xrefs not already checked are changed. A plain block reference is not
					' in XrfLst, so IndexOf returns -1 and it is skipped.
					If Not XrfLst.CheckedItems.Contains(Dwg.Name) Then
						LayNdx = XrfLst.Items.IndexOf(Dwg.Name)
						If LayNdx >= 0 Then
							XrfLst.SetItemChecked(LayNdx, True)
							For Each LayStr As String In LayLst.Items
								' Dependent layers are named with the xref name followed by "|",
								' so this prefix checks that xref's layers.
								If LayStr.StartsWith(Dwg.Name & "|") Then
									LayNdx = LayLst.Items.IndexOf(LayStr)
									LayLst.SetItemChecked(LayNdx, True)
								End If
							Next
						End If
					End If
				Next
			End Using
		End If
	End Sub
	''' <summary>
	''' Checks all xrefs and all layers together; XrfNon clears both.
	''' </summary>
	Private Sub XrfAll_Click(
		ByVal sender As System.Object,
		ByVal e As System.EventArgs) _
		Handles XrfAll.Click
		Dim XrfNdx As Integer
		Dim LayNdx As Integer

		For XrfNdx = 0 To XrfLst.Items.Count - 1 Step 1
			XrfLst.SetItemChecked(XrfNdx, True)
		Next
		For LayNdx = 0 To LayLst.Items.Count - 1 Step 1
			LayLst.SetItemChecked(LayNdx, True)
		Next
	End Sub
	Private Sub XrfNon_Click(
		ByVal sender As System.Object,
		ByVal e As System.EventArgs) _
		Handles XrfNon.Click
		Dim XrfNdx As Integer
		Dim LayNdx As Integer

		For XrfNdx = 0 To XrfLst.Items.Count - 1 Step 1
			XrfLst.SetItemChecked(XrfNdx, False)
		Next
		For LayNdx = 0 To LayLst.Items.Count - 1 Step 1
			LayLst.SetItemChecked(LayNdx, False)
		Next
	End Sub
#End Region

End Class
