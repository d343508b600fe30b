' Applies one chosen bulk edit to the cells sub-selected in a single table that the user selected
' before clicking Apply. The Apply handler locks the document, opens the table for write inside a
' transaction, then branches on CmdLst's index to one of seven edits: fit sizes, change case,
' reformat decimals, apply an arithmetic factor, fill a numbered sequence, add a prefix or suffix,
' or convert distance units. The same index chooses the visible option panel in
' CmdLst_SelectedIndexChanged, so cases 0 to 6 in both Select Case blocks must stay paired. Option
' settings are loaded from the registry under ObjKey when the form loads and saved back when it is
' disposed.
Imports Teigha.DatabaseServices
Imports Teigha.Runtime
Imports Editor = IntelliCAD.EditorInput

Public Class TblSubSelection

	Private ActTab As String = ""
	''' <summary>
	''' Serves as the registry subkey for the saved settings and as the topic key passed to
	''' ShowHelp.
	''' </summary>
	Private ObjKey As String = "TblSubSel"

	'SelectImplied
	'------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
	Private Sub AppPrc_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AppPrc.Click

		' SelectImplied returns the objects already selected in the editor, so the user must
		' select the table, with its cells sub-selected, before pressing Apply.
		Dim ObjRes As Editor.PromptSelectionResult = SupGenEditor.ActEdt.SelectImplied

		If ObjRes.Value Is Nothing Then Exit Sub
		Dim ObjSet As Editor.SelectionSet = ObjRes.Value
		Dim ObjTab As Table
		Dim ObjIdTab As ObjectId
		Dim ObjRng As CellRange

		Using SupGenEditor.ActDoc.LockDocument
			Using TrnNew As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction()
				' Any selection other than exactly one object skips all the edits, but the
				' transaction is still committed and the screen updated.
				If ObjSet.Count = 1 Then
					ObjIdTab = ObjSet.GetObjectIds(0)
					' Checking the class name before GetObject keeps the cast to Table from being
					' tried on any other entity type.
					If ObjIdTab.ObjectClass.Name = "AcDbTable" Then
						ObjTab = ObjIdTab.GetObject(OpenMode.ForWrite)
						With ObjTab
							If .HasSubSelection Then
								ObjRng = .SubSelection
								' Both counts are inclusive ranges; TopRow 2 and BottomRow 5 give
								' 4 rows.
								StaLab.Text = "Processing (" & ObjRng.BottomRow - ObjRng.TopRow + 1 &
								   ") Rows & (" & ObjRng.RightColumn - ObjRng.LeftColumn + 1 & ") Columns"
								Select Case CmdLst.SelectedIndex
									Case 0
										'autocolumn width (does not look at sub-table)
										If FitCol.Checked Then
											' ColIdx runs from 0 and is offset by LeftColumn, so
											' columns 3 to 5 give ColIdx 0, 1, 2.
											For ColIdx As Integer = 0 To ObjRng.RightColumn - ObjRng.LeftColumn + 0
												Dim ColWid As Double = 0
												' Every row of the table is measured in each
												' selected column, not only the sub-selected rows,
												' so the width also fits header and title text in
												' that column.
												For RowIdx As Integer = 0 To .Rows.Count - 1
													' A temporary MText, disposed once it has been
													' measured, gives the text's rendered width at the
													' cell's text height; the underscores added on each
													' side leave some margin around the text.
													Using TxtNew As New MText
														TxtNew.TextHeight = CType(.Cells.Item(RowIdx, ObjRng.LeftColumn +
														   ColIdx), CellRange).TextHeight.Value
														SupGenText.SetContents(TxtNew, "_" & .Cells.Item(RowIdx,
														   ObjRng.LeftColumn + ColIdx).TextString & "_")
														ColWid = Math.Max(ColWid, TxtNew.ActualWidth)
													End Using
												Next
												' FitMax is applied with Math.Min, so it is a cap.
												' A column whose widest text measures 1.2 with
												' FitMax at 1.0 gets width 1.0.
												ColWid = Math.Min(ColWid, CDbl(FitMax.Value))
												.Columns.Item(ObjRng.LeftColumn + ColIdx).Width = ColWid
											Next
										End If
										'autorow height (does not look at sub-table)
										If FitRow.Checked Then
											' Each sub-selected row gets the data-row text height
											' from the table's style; rows outside TopRow to
											' BottomRow keep their height.
											Dim TabSty As TableStyle = .TableStyle.GetObject(OpenMode.ForRead)
											For RowIdx As Integer = 0 To .Rows.Count - 1
												If SupGenInteger.Between(RowIdx, ObjRng.TopRow, ObjRng.BottomRow) Then
													.Rows.Item(RowIdx).Height = TabSty.TextHeight(RowType.DataRow)
												End If
											Next
										End If
									Case 1
										'text case
										Dim TxtMod As Integer = 0
										If CasUpp.Checked Then
											TxtMod = 1
										ElseIf CasLow.Checked Then
											TxtMod = 2
										ElseIf CasSen.Checked Then
											TxtMod = 3
										ElseIf CasTit.Checked Then
											TxtMod = 4
										End If
										For RowIdx As Integer = ObjRng.TopRow To ObjRng.BottomRow
											For ColIdx As Integer = ObjRng.LeftColumn To ObjRng.RightColumn
												Dim TxtSrc As String = .Cells(RowIdx, ColIdx).TextString
												.Cells(RowIdx, ColIdx).TextString = SupGenStrings.ToCase(TxtSrc, TxtMod)
											Next
										Next
									Case 2
										'change decimals
										For RowIdx As Integer = ObjRng.TopRow To ObjRng.BottomRow
											For ColIdx As Integer = ObjRng.LeftColumn To ObjRng.RightColumn
												Dim TxtSrc As String = .Cells(RowIdx, ColIdx).TextString
												' Only cells whose text passes IsValid and IsNumeric
												' are rewritten, so labels and empty cells keep
												' their text.
												If SupGenStrings.IsValid(TxtSrc) AndAlso IsNumeric(TxtSrc) Then
													Dim TxtDec As String = Format$(SupGenStrings.ToDouble(TxtSrc),
													   CStr(SupGenFormat.FormatStr(CInt(DecLst.Text))))
													.Cells(RowIdx, ColIdx).TextString = TxtDec
												End If
											Next
										Next
									Case 3
										'factor
										If FacOpt.Text = "/" And FacVal.Value = 0 Then
											MsgBox("Division by zero not allowed.", vbExclamation)
										Else
											For RowIdx As Integer = ObjRng.TopRow To ObjRng.BottomRow
												For ColIdx As Integer = ObjRng.LeftColumn To ObjRng.RightColumn
													Dim TxtSrc As String = .Cells(RowIdx, ColIdx).TextString
													If IsNumeric(TxtSrc) Then
														' Example with "*" and FacVal 2.5: a cell holding 10
														' becomes 25, then is formatted with the number of
														' decimals chosen in FacDec.
														Dim CelVal As Double = SupGenStrings.ToDouble(TxtSrc)
														Dim CelFct As Double = CelVal
														Select Case FacOpt.Text
															Case "+"
																CelFct = CelVal + FacVal.Value
															Case "-"
																CelFct = CelVal - FacVal.Value
															Case "*"
																CelFct = CelVal * FacVal.Value
															Case "/"
																CelFct = CelVal / FacVal.Value
														End Select
														Dim CelStr As String = Format$(CelFct, CStr(SupGenFormat.FormatStr(CInt(FacDec.Text))))
														.Cells(RowIdx, ColIdx).TextString = CelStr
													End If
												Next
											Next
										End If
									Case 4
										'Fill
										If ObjRng.RightColumn = ObjRng.LeftColumn Then
											' Val reads the leading number and gives 0 when there
											' is none; with start 1, step 2 and prefix "P" the
											' rows get P1, P3, P5.
											Dim FilVal As String = CStr(Val(FilBeg.Text))
											For RowIdx As Integer = ObjRng.TopRow To ObjRng.BottomRow
												.Cells(RowIdx, ObjRng.LeftColumn).TextString = FilPre.Text & FilVal & FilSuf.Text
												FilVal = CStr(Val(FilVal) + Val(FilInc.Text))
											Next
										Else
											MsgBox("Cannot fill multiple columns.", vbExclamation)
										End If
									Case 5
										' The edit runs when either the prefix or the suffix
										' passes IsValid; the other one is still added as it
										' stands.
										If SupGenStrings.IsValid(SimPre.Text) OrElse SupGenStrings.IsValid(SimSuf.Text) Then
											For RowIdx As Integer = ObjRng.TopRow To ObjRng.BottomRow
												For ColIdx As Integer = ObjRng.LeftColumn To ObjRng.RightColumn
													Dim TxtSrc As String = .Cells(RowIdx, ColIdx).TextString
													.Cells(RowIdx, ColIdx).TextString = SimPre.Text & TxtSrc & SimSuf.Text
												Next
											Next
										Else
											MsgBox("No Prefix/Suffix Supplied", vbExclamation)
										End If
									Case 6
										Dim UniTxt As String = ""
										' UniPlc is the precision passed to every DistanceToString
										' call below.
										Dim UniPlc As Integer = SupGenStrings.ToInteger(UniPrc.Text)
										For RowIdx As Integer = ObjRng.TopRow To ObjRng.BottomRow
											For ColIdx As Integer = ObjRng.LeftColumn To ObjRng.RightColumn
												Dim CelTxt As String = .Cells(RowIdx, ColIdx).TextString
												Try
												' The feet options scale by 12 around the inch-based
												' conversion: a decimal 2.5 becomes 30 inches before
												' it is formatted as architectural, and an
												' architectural 30 inches becomes 2.5.
												If Uni001.Checked Then
													'decimal to fractional
													UniTxt = IntelliCAD.Runtime.Converter.DistanceToString(
													   IntelliCAD.Runtime.Converter.StringToDistance(CelTxt, IntelliCAD.Runtime.DistanceUnitFormat.Decimal),
													   IntelliCAD.Runtime.DistanceUnitFormat.Fractional, UniPlc)
												ElseIf Uni002.Checked Then
													'decimal inches to architectural
													UniTxt = IntelliCAD.Runtime.Converter.DistanceToString(
													   IntelliCAD.Runtime.Converter.StringToDistance(CelTxt, IntelliCAD.Runtime.DistanceUnitFormat.Decimal),
													   IntelliCAD.Runtime.DistanceUnitFormat.Architectural, UniPlc)
												ElseIf Uni003.Checked Then
													'decimal feet to architectural
													UniTxt = IntelliCAD.Runtime.Converter.DistanceToString(
													   IntelliCAD.Runtime.Converter.StringToDistance(CelTxt, IntelliCAD.Runtime.DistanceUnitFormat.Decimal) * 12,
													   IntelliCAD.Runtime.DistanceUnitFormat.Architectural, UniPlc)
												ElseIf Uni004.Checked Then
													'fraction to decimal
													UniTxt = IntelliCAD.Runtime.Converter.DistanceToString(
													   IntelliCAD.Runtime.Converter.StringToDistance(CelTxt, IntelliCAD.Runtime.DistanceUnitFormat.Fractional),
													   IntelliCAD.Runtime.DistanceUnitFormat.Decimal, UniPlc)
												ElseIf Uni005.Checked Then
													'archit to decimal inches
													UniTxt = IntelliCAD.Runtime.Converter.DistanceToString(
													   IntelliCAD.Runtime.Converter.StringToDistance(CelTxt, IntelliCAD.Runtime.DistanceUnitFormat.Architectural),
													   IntelliCAD.Runtime.DistanceUnitFormat.Decimal, UniPlc)
												ElseIf Uni006.Checked Then
													'archit to decimal feet
													UniTxt = IntelliCAD.Runtime.Converter.DistanceToString(
													   IntelliCAD.Runtime.Converter.StringToDistance(CelTxt, IntelliCAD.Runtime.DistanceUnitFormat.Architectural) / 12,
													   IntelliCAD.Runtime.DistanceUnitFormat.Decimal, UniPlc)
												End If
												Catch ex As System.Exception
													' If parsing or converting fails, the cell's own
													' text is written back, so a cell that cannot be
													' converted is left unchanged and the loop goes on
													' to the next cell.
													UniTxt = CelTxt
												End Try
												.Cells(RowIdx, ColIdx).TextString = UniTxt
											Next
										Next
								End Select
								' After the cell texts and sizes change, the table block and its
								' layout are regenerated so the drawing shows the new contents.
								.RecomputeTableBlock(True)
								.GenerateLayout()
							End If
						End With
						ObjTab.Dispose()
					End If
				End If
				TrnNew.Commit()
				SupGenEditor.ActEdt.UpdateScreen()
			End Using
		End Using
	End Sub

	Private Sub FitPik_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FitPik.Click

		' The editor window is brought to the front so the two points can be picked in the
		' drawing, and ShowPrompt is called at the end whether or not both picks succeed.
		AppActivate(SupGenEditor.Caption(SupGenEditor.ActEdt))
		Dim ObjOpt1 As New Editor.PromptPointOptions(vbCrLf & "TP> First Point:")
		Dim ObjRes1 As Editor.PromptPointResult = SupGenEditor.ActEdt.GetPoint(ObjOpt1)
		If ObjRes1.Status = Editor.PromptStatus.OK Then
			Dim ObjOpt2 As New Editor.PromptPointOptions(vbCrLf & "TP> Second Point:")
			' With the first point as base point, the second pick shows a rubber-band line from
			' it, and the distance between the two points is used as the width cap.
			ObjOpt2.BasePoint = ObjRes1.Value
			ObjOpt2.UseBasePoint = True
			Dim ObjRes2 As Editor.PromptPointResult = SupGenEditor.ActEdt.GetPoint(ObjOpt2)
			If ObjRes2.Status = Editor.PromptStatus.OK Then
				' Setting Value outside FitMax's Minimum and Maximum throws, so the picked
				' distance is capped at the maximum.
				FitMax.Value = Math.Min(FitMax.Maximum, CDec(SupExtMath.Distance(ObjRes1.Value, ObjRes2.Value)))
			End If
		End If

		SupGenEditor.ShowPrompt(SupGenEditor.ActEdt)

	End Sub

	Private Sub MainForm_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Disposed
		' Each option is saved under the same subkey and value name that MainForm_Load reads, so a
		' setting added to one handler must be added to the other.
		SupGenRegistry.RegPutValue("ZalvaVio", ObjKey, "CmdLst", CmdLst.SelectedIndex)
		SupGenRegistry.RegPutValue("ZalvaVio", ObjKey, "CasUpp", CasUpp.Checked)
		SupGenRegistry.RegPutValue("ZalvaVio", ObjKey, "CasLow", CasLow.Checked)
		SupGenRegistry.RegPutValue("ZalvaVio", ObjKey, "CasSen", CasSen.Checked)
		SupGenRegistry.RegPutValue("ZalvaVio", ObjKey, "CasTit", CasTit.Checked)
		SupGenRegistry.RegPutValue("ZalvaVio", ObjKey, "DecLst", DecLst.Text)
		SupGenRegistry.RegPutValue("ZalvaVio", ObjKey, "FacOpt", FacOpt.Text)
		SupGenRegistry.RegPutValue("ZalvaVio", ObjKey, "FacVal", FacVal.Value)
		SupGenRegistry.RegPutValue("ZalvaVio", ObjKey, "FacDec", FacDec.Text)
		SupGenRegistry.RegPutValue("ZalvaVio", ObjKey, "FilBeg", FilBeg.Text)
		SupGenRegistry.RegPutValue("ZalvaVio", ObjKey, "FilInc", FilInc.Text)
		SupGenRegistry.RegPutValue("ZalvaVio", ObjKey, "FilPre", FilPre.Text)
		SupGenRegistry.RegPutValue("ZalvaVio", ObjKey, "FilSuf", FilSuf.Text)
		SupGenRegistry.RegPutValue("ZalvaVio", ObjKey, "FitRow", FitRow.Checked)
		SupGenRegistry.RegPutValue("ZalvaVio", ObjKey, "FitCol", FitCol.Checked)
		SupGenRegistry.RegPutValue("ZalvaVio", ObjKey, "FitMax", FitMax.Value)
		SupGenRegistry.RegPutValue("ZalvaVio", ObjKey, "SimPre", SimPre.Text)
		SupGenRegistry.RegPutValue("ZalvaVio", ObjKey, "SimSuf", SimSuf.Text)
	End Sub

	Private Sub MainForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
		If SupGenEditor.DarkTheme(SupGenEditor.ActEdt) Then
			SupGenForms.SetDark(Me)
		End If
		' Setting SelectedIndex here raises SelectedIndexChanged whenever the index changes, which
		' shows the panel for the restored operation; the defaults give index 0, upper case, 2
		' decimals, "+" with 1.0, fill from 1 by 1, and a width cap of 99.
		CmdLst.SelectedIndex = CInt(SupGenRegistry.RegGetValue("ZalvaVio", ObjKey, "CmdLst", 0))
		CasUpp.Checked = CBool(SupGenRegistry.RegGetValue("ZalvaVio", ObjKey, "CasUpp", True))
		CasLow.Checked = CBool(SupGenRegistry.RegGetValue("ZalvaVio", ObjKey, "CasLow", False))
		CasSen.Checked = CBool(SupGenRegistry.RegGetValue("ZalvaVio", ObjKey, "CasSen", False))
		CasTit.Checked = CBool(SupGenRegistry.RegGetValue("ZalvaVio", ObjKey, "CasTit", False))
		DecLst.Text = CStr(SupGenRegistry.RegGetValue("ZalvaVio", ObjKey, "DecLst", "2"))
		FacOpt.Text = CStr(SupGenRegistry.RegGetValue("ZalvaVio", ObjKey, "FacOpt", "+"))
		FacVal.Value = CDec(SupGenRegistry.RegGetValue("ZalvaVio", ObjKey, "FacVal", 1.0))
		FacDec.Text = CStr(SupGenRegistry.RegGetValue("ZalvaVio", ObjKey, "FacDec", "2"))
		FilBeg.Text = CStr(SupGenRegistry.RegGetValue("ZalvaVio", ObjKey, "FilBeg", "1"))
		FilInc.Text = CStr(SupGenRegistry.RegGetValue("ZalvaVio", ObjKey, "FilInc", "1"))
		FilPre.Text = CStr(SupGenRegistry.RegGetValue("ZalvaVio", ObjKey, "FilPre", ""))
		FilSuf.Text = CStr(SupGenRegistry.RegGetValue("ZalvaVio", ObjKey, "FilSuf", ""))
		FitRow.Checked = CBool(SupGenRegistry.RegGetValue("ZalvaVio", ObjKey, "FitRow", True))
		FitCol.Checked = CBool(SupGenRegistry.RegGetValue("ZalvaVio", ObjKey, "FitCol", True))
		FitMax.Value = CDec(SupGenRegistry.RegGetValue("ZalvaVio", ObjKey, "FitMax", 99.0))
		SimPre.Text = CStr(SupGenRegistry.RegGetValue("ZalvaVio", ObjKey, "SimPre", ""))
		SimSuf.Text = CStr(SupGenRegistry.RegGetValue("ZalvaVio", ObjKey, "SimSuf", ""))
	End Sub

	Private Sub CmdLst_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdLst.SelectedIndexChanged
		' All seven panels are hidden first so that only the one matching the new index stays
		' visible; any other index, such as -1, leaves them all hidden.
		AutLyo.Visible = False
		CasLyo.Visible = False
		DecLyo.Visible = False
		FacLyo.Visible = False
		FilLyo.Visible = False
		PreLyo.Visible = False
		UniLyo.Visible = False
		Select Case CmdLst.SelectedIndex
			Case 0
				AutLyo.Visible = True
			Case 1
				CasLyo.Visible = True
			Case 2
				DecLyo.Visible = True
			Case 3
				FacLyo.Visible = True
			Case 4
				FilLyo.Visible = True
			Case 5
				PreLyo.Visible = True
			Case 6
				UniLyo.Visible = True
		End Select
	End Sub

	Private Sub ShoHlp_Click(sender As System.Object, e As System.EventArgs) Handles ShoHlp.Click
		' ObjKey is passed as the help key, so the help shown matches this form.
		SupGenEditor.ShowHelp(SupGenEditor.ActEdt(), ObjKey)
	End Sub

End Class
