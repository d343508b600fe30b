' Applies one of seven edits to the cells sub-selected inside a single table in the active
' drawing: auto-fit, change case, reformat decimals, apply arithmetic, fill a numbered series, add
' a prefix or suffix, or convert units. The form's option controls are restored from the registry
' on load and saved again on dispose, under ObjKey. CmdLst drives both the visible option panel
' and the branch taken when the apply button is clicked, so the two index mappings must stay in
' step. FitPik lets the user set the auto-fit width cap by picking two points in the drawing.
Imports DotNetSupp
Imports Bricscad.ApplicationServices
Imports Bricscad.EditorInput
Imports Bricscad.Runtime
Imports Teigha.DatabaseServices
Imports Teigha.Runtime

Public Class TblSubSelection
    Private ActTab As String = ""
    ''' <summary>
    ''' Used as the registry subkey for every saved setting and as the help topic key.
    ''' </summary>
    Private ObjKey As String = "TblSubSel"

    ''' <summary>
    ''' Works on the implied (pickfirst) selection, so the table cells must already be selected when
    ''' the button is clicked. The document is locked before the transaction starts so the table can
    ''' be opened for write from this form's event handler.
    ''' </summary>
    Private Sub AppPrc_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AppPrc.Click
        Dim ResVal As PromptSelectionResult = SupExtEditor.ActEdt.SelectImplied
        ' With no implied selection the handler does nothing at all: no transaction and no screen
        ' update.
        If Not ResVal.Value Is Nothing Then
            Dim TmpSet As SelectionSet = ResVal.Value
            Using SupExtEditor.ActDoc.LockDocument
                Using ActTrans As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
                    ' Only a selection of exactly one object is processed. Any other count still
                    ' opens and commits an empty transaction.
                    If TmpSet.Count = 1 Then
                        Dim TmpId As ObjectId = TmpSet.GetObjectIds()(0)
                        ' Compares the runtime class name so that only table entities are edited.
                        ' Other single objects are skipped silently.
                        If TmpId.ObjectClass.Name = "AcDbTable" Then
                            Dim TmpTbl As Teigha.DatabaseServices.Table = TmpId.GetObject(OpenMode.ForWrite)
                            ' A table picked as a whole, without cells sub-selected inside it, is
                            ' left unchanged.
                            If TmpTbl.HasSubSelection Then
                                Dim TblRan As CellRange = TmpTbl.SubSelection
                                ' Both counts are inclusive. For example, TopRow 2 and BottomRow 4
                                ' give 4 - 2 + 1 = 3 rows.
                                StaLab.Text = "Processing (" & TblRan.BottomRow - TblRan.TopRow + 1 & ") Rows & (" & TblRan.RightColumn - TblRan.LeftColumn + 1 & ") Columns"
                                ' These index values must match the panel shown for each index in
                                ' CmdLst_SelectedIndexChanged.
                                Select Case CmdLst.SelectedIndex
                                    Case 0 'Auto Fit
                                        If FitCol.Checked Then 'Auto-Fit Selected Columns
                                            ' Each selected column is measured over every row of
                                            ' the table, not just the selected rows, because the
                                            ' width applies to the whole column.
                                            For ColIdx As Integer = TblRan.LeftColumn To TblRan.RightColumn
                                                Dim ColWth As Double = 0
                                                For RowIdx As Integer = 0 To TmpTbl.Rows.Count - 1
                                                    ' A temporary MText, never added to the database, is
                                                    ' used only to measure the rendered width at the
                                                    ' cell's text height. The Using block disposes it
                                                    ' after each cell.
                                                    Using TmpMtx As New MText
                                                        TmpMtx.TextHeight = CType(TmpTbl.Cells(RowIdx, ColIdx), CellRange).TextHeight
                                                        ' Wrapping the text in underscores adds roughly a
                                                        ' character's width on each side, and it gives an
                                                        ' empty cell a nonzero width.
                                                        SupExtText.SetContents(TmpMtx, "_" & TmpTbl.Cells(RowIdx, ColIdx).TextString & "_")
                                                        ColWth = Math.Max(ColWth, TmpMtx.ActualWidth)
                                                    End Using
                                                Next
                                                ' Takes the smaller of the measured width and FitMax,
                                                ' so no fitted column ends up wider than FitMax.
                                                ' For example, a measured 1.2 with FitMax 1.00
                                                ' gives a width of 1.00.
                                                ColWth = Math.Min(ColWth, FitMax.Value)
                                                TmpTbl.Columns(ColIdx).Width = ColWth
                                            Next
                                        End If
                                        ' Row fitting does not measure content. Each selected row
                                        ' is set to the text height that the table style defines
                                        ' for data rows.
                                        If FitRow.Checked Then 'Auto-Fit Selected Rows
                                            Dim TblSty As TableStyle = TmpTbl.TableStyle.GetObject(OpenMode.ForRead)
                                            For RowIdx As Integer = 0 To TmpTbl.Rows.Count - 1
                                                ' The loop walks every row, but only rows that
                                                ' GenInteger.Between places within TopRow..BottomRow
                                                ' are resized.
                                                If GenInteger.Between(RowIdx, TblRan.TopRow, TblRan.BottomRow) Then
                                                    TmpTbl.Rows(RowIdx).Height = TblSty.TextHeight(RowType.DataRow)
                                                End If
                                            Next
                                        End If
                                    Case 1 'Change Case
                                        ' Maps the checked option to the mode code passed to
                                        ' GenStrings.ToCase. If no option is checked, the code
                                        ' stays 0.
                                        Dim CasMet As Integer = 0
                                        If CasUpp.Checked Then
                                            CasMet = 1
                                        ElseIf CasLow.Checked Then
                                            CasMet = 2
                                        ElseIf CasSen.Checked Then
                                            CasMet = 3
                                        ElseIf CasTit.Checked Then
                                            CasMet = 4
                                        End If
                                        ' Every cell in the rectangle is rewritten, including
                                        ' cells whose text the case change leaves the same.
                                        For RowIdx As Integer = TblRan.TopRow To TblRan.BottomRow
                                            For ColIdx As Integer = TblRan.LeftColumn To TblRan.RightColumn
                                                Dim TmpStr As String = TmpTbl.Cells(RowIdx, ColIdx).TextString
                                                TmpTbl.Cells(RowIdx, ColIdx).TextString = GenStrings.ToCase(TmpStr, CasMet)
                                            Next
                                        Next
                                    Case 2 'Change Decimals
                                        For RowIdx As Integer = TblRan.TopRow To TblRan.BottomRow
                                            For ColIdx As Integer = TblRan.LeftColumn To TblRan.RightColumn
                                                Dim TmpStr As String = TmpTbl.Cells(RowIdx, ColIdx).TextString
                                                ' Only non-empty text that IsNumeric accepts is
                                                ' reformatted. Labels and blank cells keep their
                                                ' contents.
                                                If GenStrings.IsValid(TmpStr) AndAlso IsNumeric(TmpStr) Then
                                                    Dim TmpDbl As Double = GenStrings.ToDouble(TmpStr)
                                                    ' DecLst supplies the number of decimals that
                                                    ' GenFormat.FormatStr builds the format pattern
                                                    ' from.
                                                    Dim NewStr As String = Format(TmpDbl, GenFormat.FormatStr(CInt(DecLst.Text), False))
                                                    TmpTbl.Cells(RowIdx, ColIdx).TextString = NewStr
                                                End If
                                            Next
                                        Next
                                    Case 3 'Factor Contents
                                        ' The check runs before any cell is touched, so the
                                        ' message leaves the table unchanged. Without it, Double
                                        ' division by zero would write Infinity into the cells
                                        ' rather than throw.
                                        If FacOpt.Text = "/" And FacVal.Value = 0.0 Then
                                            MsgBox("Division by zero not allowed.", MsgBoxStyle.Exclamation)
                                        Else
                                            For RowIdx As Integer = TblRan.TopRow To TblRan.BottomRow
                                                For ColIdx As Integer = TblRan.LeftColumn To TblRan.RightColumn
                                                    Dim TmpStr As String = TmpTbl.Cells(RowIdx, ColIdx).TextString
                                                    ' Non-numeric cells are skipped, so text cells in a
                                                    ' mixed range survive the arithmetic.
                                                    If IsNumeric(TmpStr) Then
                                                        Dim TmpDbl As Double = GenStrings.ToDouble(TmpStr)
                                                        ' Starts from the original value, so an operator
                                                        ' outside the four cases leaves the number
                                                        ' unchanged, though it is still reformatted.
                                                        Dim ChgDbl As Double = TmpDbl
                                                        Dim NewStr As String
                                                        Select Case FacOpt.Text
                                                            Case "+"
                                                                ' For example, a cell of "10" with "+" and FacVal
                                                                ' 2.5 gives 12.5, which is then formatted to FacDec
                                                                ' decimals.
                                                                ChgDbl = TmpDbl + FacVal.Value
                                                            Case "-"
                                                                ChgDbl = TmpDbl - FacVal.Value
                                                            Case "*"
                                                                ChgDbl = TmpDbl * FacVal.Value
                                                            Case "/"
                                                                ChgDbl = TmpDbl / FacVal.Value
                                                        End Select
                                                        NewStr = Format(ChgDbl, GenFormat.FormatStr(CInt(FacDec.Text), False))
                                                        TmpTbl.Cells(RowIdx, ColIdx).TextString = NewStr
                                                    End If
                                                Next
                                            Next
                                        End If
                                    Case 4 'Fill Contents
                                        ' A series runs down a single column only. When more than
                                        ' one column is sub-selected, a message is shown and no
                                        ' cell changes.
                                        If TblRan.RightColumn = TblRan.LeftColumn Then
                                            ' Val reads the leading number of the text, and the
                                            ' result is stored back as a string. For example,
                                            ' FilBeg "1", FilInc "2" and FilPre "P-" fill rows
                                            ' with P-1, P-3, P-5.
                                            Dim CurVal As String = Val(FilBeg.Text)
                                            For RowIdx As Integer = TblRan.TopRow To TblRan.BottomRow
                                                TmpTbl.Cells(RowIdx, TblRan.LeftColumn).TextString = FilPre.Text & CurVal & FilSuf.Text
                                                ' Re-parses the current value with Val and adds the
                                                ' increment, so the next row gets the next number in
                                                ' the series.
                                                CurVal = Val(CurVal) + Val(FilInc.Text)
                                            Next
                                        Else
                                            MsgBox("Cannot fill multiple columns.", MsgBoxStyle.Exclamation)
                                        End If
                                    Case 5 'Add Prefix/Suffix
                                        ' At least one of prefix or suffix must be non-empty per
                                        ' GenStrings.IsValid. Each run adds them again, so
                                        ' applying twice doubles them.
                                        If GenStrings.IsValid(SimPre.Text) OrElse GenStrings.IsValid(SimSuf.Text) Then
                                            For RowIdx As Integer = TblRan.TopRow To TblRan.BottomRow
                                                For ColIdx As Integer = TblRan.LeftColumn To TblRan.RightColumn
                                                    Dim TmpStr As String = TmpTbl.Cells(RowIdx, ColIdx).TextString
                                                    TmpTbl.Cells(RowIdx, ColIdx).TextString = SimPre.Text & TmpStr & SimSuf.Text
                                                Next
                                            Next
                                        Else
                                            MsgBox("No Prefix/Suffix Supplied", MsgBoxStyle.Exclamation)
                                        End If
                                    Case 6 'Format Units
                                        Dim NewStr As String = ""
                                        ' NumDec sets the precision passed to
                                        ' Converter.DistanceToString for whichever conversion is
                                        ' checked.
                                        Dim NumDec As Integer = GenStrings.ToInteger(UniPrc.Text)
                                        For RowIdx As Integer = TblRan.TopRow To TblRan.BottomRow
                                            For ColIdx As Integer = TblRan.LeftColumn To TblRan.RightColumn
                                                Dim TmpStr As String = TmpTbl.Cells(RowIdx, ColIdx).TextString
                                                Try
                                                If Uni001.Checked Then
                                                    ' Each option parses the cell in one unit format and
                                                    ' writes it in another: Uni001 to Uni003 read
                                                    ' decimal text, and Uni004 to Uni006 write decimal
                                                    ' text.
                                                    NewStr = Converter.DistanceToString(Converter.StringToDistance(TmpStr, DistanceUnitFormat.Decimal), DistanceUnitFormat.Fractional, NumDec)
                                                ElseIf Uni002.Checked Then
                                                    NewStr = Converter.DistanceToString(Converter.StringToDistance(TmpStr, DistanceUnitFormat.Decimal), DistanceUnitFormat.Architectural, NumDec)
                                                ElseIf Uni003.Checked Then
                                                    ' The decimal value is multiplied by 12 before
                                                    ' architectural formatting. For example, 1.5 becomes
                                                    ' 18. Uni006 divides by 12 after parsing, so it is
                                                    ' the inverse of this conversion.
                                                    NewStr = Converter.DistanceToString(Converter.StringToDistance(TmpStr, DistanceUnitFormat.Decimal) * 12, DistanceUnitFormat.Architectural, NumDec)
                                                ElseIf Uni004.Checked Then
                                                    NewStr = Converter.DistanceToString(Converter.StringToDistance(TmpStr, DistanceUnitFormat.Fractional), DistanceUnitFormat.Decimal, NumDec)
                                                ElseIf Uni005.Checked Then
                                                    NewStr = Converter.DistanceToString(Converter.StringToDistance(TmpStr, DistanceUnitFormat.Architectural), DistanceUnitFormat.Decimal, NumDec)
                                                ElseIf Uni006.Checked Then
                                                    NewStr = Converter.DistanceToString(Converter.StringToDistance(TmpStr, DistanceUnitFormat.Architectural) / 12, DistanceUnitFormat.Decimal, NumDec)
                                                End If
                                                Catch ex As System.Exception
                                                    ' A cell whose text cannot be read as a distance
                                                    ' keeps its contents.
                                                    Continue For
                                                End Try
                                                ' Only reached when parsing succeeded, because the
                                                ' Catch skips to the next column.
                                                TmpTbl.Cells(RowIdx, ColIdx).TextString = NewStr
                                            Next
                                        Next
                                End Select
                                ' The table block is rebuilt and laid out so the drawing shows the
                                ' new text and sizes. This runs after every branch, including the
                                ' ones that only showed a message.
                                TmpTbl.RecomputeTableBlock(True)
                                TmpTbl.GenerateLayout()
                            End If
                            TmpTbl.Dispose()
                        End If
                    End If
                    ' Committed whenever the document was locked, even when nothing was edited.
                    ActTrans.Commit()
                    SupExtEditor.ActEdt.UpdateScreen()
                End Using
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Sets the auto-fit width cap from the distance between two picked points. If either prompt is
    ''' cancelled, FitMax keeps its value.
    ''' </summary>
    Private Sub FitPik_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FitPik.Click
        ' Brings the drawing window, found by its editor caption, to the front so the user can
        ' pick points while the form is open.
        AppActivate(SupExtEditor.Caption(SupExtEditor.ActEdt))
        Dim PtOptBas As New PromptPointOptions(vbCrLf & "DS> First Point:")
        Dim ResPrpBas As PromptPointResult = SupExtEditor.ActEdt.GetPoint(PtOptBas)
        If ResPrpBas.Status = PromptStatus.OK Then
            Dim PtOptVtx As New PromptPointOptions(vbCrLf & "DS> Second Point:")
            With PtOptVtx
                ' The second point is rubber-banded from the first so the measured distance is
                ' visible while picking.
                .BasePoint = ResPrpBas.Value
                .UseBasePoint = True
            End With
            Dim ResPrpVtx As PromptPointResult = SupExtEditor.ActEdt.GetPoint(PtOptVtx)
            If ResPrpVtx.Status = PromptStatus.OK Then
                ' FitMax keeps the default NumericUpDown range of 0 to 100, so the picked
                ' distance is capped at the control's maximum.
                FitMax.Value = Math.Min(FitMax.Maximum, CDec(SupExtMath.Distance(ResPrpBas.Value, ResPrpVtx.Value, False)))
            End If
        End If
        ' Restores the command prompt whether the picks succeeded or were cancelled.
        SupExtEditor.ShowPrompt(SupExtEditor.ActEdt)
    End Sub

    ''' <summary>
    ''' Saves each option on dispose under the same value names that MainForm_Load reads back.
    ''' Renaming one on only one side would lose that setting.
    ''' </summary>
    Private Sub MainForm_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "CmdLst", CmdLst.SelectedIndex)
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "CasUpp", CasUpp.Checked)
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "CasLow", CasLow.Checked)
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "CasSen", CasSen.Checked)
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "CasTit", CasTit.Checked)
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "DecLst", DecLst.Text)
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "FacOpt", FacOpt.Text)
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "FacVal", FacVal.Value)
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "FacDec", FacDec.Text)
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "FilBeg", FilBeg.Text)
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "FilInc", FilInc.Text)
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "FilPre", FilPre.Text)
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "FilSuf", FilSuf.Text)
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "FitRow", FitRow.Checked)
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "FitCol", FitCol.Checked)
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "FitMax", FitMax.Value)
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "SimPre", SimPre.Text)
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "SimSuf", SimSuf.Text)
    End Sub

    ''' <summary>
    ''' Applies the dark theme when the editor uses it, then restores every option. The last
    ''' argument of each read is the value used when nothing was saved yet.
    ''' </summary>
    Private Sub MainForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If SupExtEditor.DarkTheme(SupExtEditor.ActEdt) Then
            GenForms.SetDark(Me, AppSupport.AppUseBlu)
        End If
        ' Setting the index raises CmdLst_SelectedIndexChanged, which shows the option panel that
        ' matches the restored command.
        CmdLst.SelectedIndex = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "CmdLst", 0)
        CasUpp.Checked = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "CasUpp", True)
        CasLow.Checked = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "CasLow", False)
        CasSen.Checked = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "CasSen", False)
        CasTit.Checked = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "CasTit", False)
        DecLst.Text = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "DecLst", "2")
        FacOpt.Text = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "FacOpt", "+")
        ' The factor defaults to 1.0 with "+".
        FacVal.Value = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "FacVal", 1.0)
        FacDec.Text = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "FacDec", "2")
        FilBeg.Text = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "FilBeg", "1")
        FilInc.Text = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "FilInc", "1")
        FilPre.Text = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "FilPre", "")
        FilSuf.Text = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "FilSuf", "")
        FitRow.Checked = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "FitRow", True)
        FitCol.Checked = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "FitCol", True)
        ' With no saved value, the width cap defaults to 99.
        FitMax.Value = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "FitMax", 99.0)
        SimPre.Text = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "SimPre", "")
        SimSuf.Text = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "SimSuf", "")
    End Sub

    ''' <summary>
    ''' Every panel is hidden first, so exactly one panel is visible for indexes 0 to 6 and none for
    ''' any other index. The index order matches the Select Case in AppPrc_Click.
    ''' </summary>
    Private Sub CmdLst_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdLst.SelectedIndexChanged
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

    Private Sub ShoHlp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShoHlp.Click
        ' ObjKey doubles as the help topic, so help opens on this tool's page.
        SupExtEditor.ShowHelp(SupExtEditor.ActEdt, ObjKey)
    End Sub

End Class
