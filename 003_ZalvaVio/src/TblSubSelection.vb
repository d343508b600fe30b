' Applies one of seven bulk edits to the cells of a table sub-selection in the active drawing:
' autofit, text case, decimals, arithmetic factor, numbered fill, prefix/suffix and unit
' conversion. The command list index chooses both the visible option panel and the branch taken
' when the process button is clicked, so the two Select Case blocks must keep the same numbering.
' Option values are read from the registry under the "ZalvaVio" key and ObjKey when the form
' loads, and written back when it is disposed. The point-pick button can set the autofit width
' limit from a distance picked in the drawing.
Imports Teigha.DatabaseServices
Imports Bricscad.EditorInput
Imports Bricscad.ApplicationServices
Imports Bricscad.Runtime
''' <summary>
''' Form that runs the table edits; ObjKey names both its registry subkey and its help topic.
''' </summary>
Public Class TblSubSelection
   Dim ActTab As String = ""
   Dim ObjKey As String = "TblSubSel"
   ''' <summary>
   ''' Does its work only when the pickfirst selection holds exactly one table with a cell
   ''' sub-selection; any other selection still opens and commits an empty transaction.
   ''' </summary>
   Private Sub AppPrc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AppPrc.Click
      ' SelectImplied returns what was already selected in the drawing before the button was
      ' clicked, so the user must select the table cells first.
      Dim Selres As PromptSelectionResult = ActEdt.SelectImplied
      If Selres.Value IsNot Nothing Then
         Dim SelSet As SelectionSet = Selres.Value
         ' The handler runs from a form event rather than a command, so the document is locked
         ' before the transaction writes to its database.
         Using DocLoc As DocumentLock = ActDoc.LockDocument
            Using ActTrn As Transaction = ActDbs.TransactionManager.StartTransaction
               If Selres.Value.Count = 1 Then
                  Dim idTable As ObjectId = Selres.Value.GetObjectIds(0)
                  ' Compares the runtime class name so that only table entities are opened for
                  ' write and cast to Table.
                  If idTable.ObjectClass.Name = "AcDbTable" Then
                     Dim TblObj As Table = idTable.GetObject(OpenMode.ForWrite)
                     If TblObj.HasSubSelection Then
                        Dim SubCel As CellRange = TblObj.SubSelection
                        ' Counts are inclusive of both ends, for example TopRow 2 and BottomRow 5
                        ' report 4 rows.
                        StaLab.Text = "Processing (" & SubCel.BottomRow - SubCel.TopRow + 1 & ") Rows & (" & SubCel.RightColumn - SubCel.LeftColumn + 1 & ") Columns"
                        Select Case CmdLst.SelectedIndex
                           Case 0 'AutoFit Contents
                              If FitCol.Checked Then
                                 ' Each selected column is sized to its widest cell across every
                                 ' row of the table, not only the selected rows, so headers and
                                 ' unselected cells still fit.
                                 For icl As Integer = SubCel.LeftColumn To SubCel.RightColumn
                                    Dim mrgMaxWid As Double = 0.0
                                    For irw As Integer = 0 To TblObj.Rows.Count - 1
                                       Using MtxTxt As New MText
                                          MtxTxt.TextHeight = TblObj.Cells(irw, icl).TextHeight
                                          ' Each cell's text is measured in a temporary MText at
                                          ' the cell's own text height; the added underscore at
                                          ' each end makes the measured string two characters
                                          ' longer than the cell text, so an empty cell still
                                          ' gives a non-zero width.
                                          SetContents(MtxTxt, "_" & TblObj.Cells(irw, icl).TextString & "_")
                                          mrgMaxWid = Math.Max(mrgMaxWid, MtxTxt.ActualWidth)
                                       End Using
                                    Next
                                    ' The widest measurement is capped by FitMax, for example
                                    ' widths 3.2 and 5.1 with FitMax 4 give a column width of 4.
                                    mrgMaxWid = Math.Min(mrgMaxWid, CDbl(FitMax.Value))
                                    TblObj.Columns(icl).Width = mrgMaxWid
                                 Next
                              End If
                              If FitRow.Checked Then
                                 Dim ObjTblStl As TableStyle = TblObj.TableStyle.GetObject(OpenMode.ForRead)
                                 For irw As Integer = 0 To TblObj.Rows.Count - 1
                                    ' Rows outside the sub-selection keep their height; selected
                                    ' rows are set to the table style's data-row text height.
                                    If Between(irw, SubCel.TopRow, SubCel.BottomRow) Then
                                       TblObj.Rows(irw).Height = ObjTblStl.TextHeight(RowType.DataRow)
                                    End If
                                 Next irw
                              Else
                              End If
                           Case 1 'Change Text Case
                              ' If no case option is checked, CasMet stays 0 and that value is
                              ' passed to ToCase unchanged.
                              Dim CasMet As Integer = 0
                              If CasUpp.Checked Then
                                 CasMet = CaseMethod.UpperCase
                              ElseIf CasLow.Checked Then
                                 CasMet = CaseMethod.LowerCase
                              ElseIf CasSen.Checked Then
                                 CasMet = CaseMethod.SentenceCase
                              ElseIf CasTit.Checked Then
                                 CasMet = CaseMethod.TitleCase
                              End If
                              ' Every cell of the rectangle, TopRow to BottomRow and LeftColumn to
                              ' RightColumn, is rewritten with the converted text.
                              For irw As Integer = SubCel.TopRow To SubCel.BottomRow
                                 For icl As Integer = SubCel.LeftColumn To SubCel.RightColumn
                                    Dim CelVal As String = TblObj.Cells(irw, icl).TextString
                                    TblObj.Cells(irw, icl).TextString = ToCase(CelVal, CasMet)
                                 Next
                              Next
                           Case 2 'Change Decimals
                              For irw As Integer = SubCel.TopRow To SubCel.BottomRow
                                 For icl As Integer = SubCel.LeftColumn To SubCel.RightColumn
                                    Dim CelVal As String = TblObj.Cells(irw, icl).TextString
                                    ' Cells that fail IsValid or are not numeric keep their text;
                                    ' the rest are reparsed and written back using the pattern
                                    ' FormatStr builds for the decimal count chosen in DecLst.
                                    If IsValid(CelVal) AndAlso IsNumeric(CelVal) Then
                                       Dim dblVal As Double = ToDouble(CelVal)
                                       Dim OutVal As String = Format(dblVal, FormatStr(CInt(DecLst.Text), False))
                                       TblObj.Cells(irw, icl).TextString = OutVal
                                    End If
                                 Next
                              Next
                           Case 3 'Factor Contents
                              ' Both sides of And are evaluated; only division by a zero factor is
                              ' refused, and Exit Select leaves the cells untouched while the
                              ' layout is still recomputed and the transaction committed.
                              If FacOpt.Text = "/" And CDbl(FacVal.Value) = 0 Then
                                 MsgBox("Division by zero not allowed.", MsgBoxStyle.Exclamation)
                                 Exit Select
                              End If
                              For irw As Integer = SubCel.TopRow To SubCel.BottomRow
                                 For icl As Integer = SubCel.LeftColumn To SubCel.RightColumn
                                    Dim CelVal As String = TblObj.Cells(irw, icl).TextString
                                    ' Non-numeric cells are skipped; for a cell "10" with operator
                                    ' "*" and factor 2.5 the result is 25, then formatted to the
                                    ' FacDec number of places.
                                    If IsNumeric(CelVal) Then
                                       Dim dblVal As Double = ToDouble(CelVal)
                                       Dim OutVal As Double = dblVal
                                       ' An operator text other than the four listed leaves OutVal
                                       ' equal to the original value, so the cell is only
                                       ' reformatted.
                                       Select Case FacOpt.Text
                                          Case "+" : OutVal = dblVal + CDbl(FacVal.Value)
                                          Case "-" : OutVal = dblVal - CDbl(FacVal.Value)
                                          Case "*" : OutVal = dblVal * CDbl(FacVal.Value)
                                          Case "/" : OutVal = dblVal / CDbl(FacVal.Value)
                                       End Select
                                       Dim StrVal As String = Format(OutVal, FormatStr(CInt(FacDec.Text), False))
                                       TblObj.Cells(irw, icl).TextString = StrVal
                                    End If
                                 Next
                              Next
                           Case 4 'Fill Contents
                              ' Filling runs down a single column only, from TopRow to BottomRow.
                              If SubCel.RightColumn = SubCel.LeftColumn Then
                                 ' Val reads the leading number of the text and gives 0 when there
                                 ' is none; the counter is kept as a string and reparsed each
                                 ' step, so start "1", increment "2" and prefix "P-" give "P-1",
                                 ' "P-3", "P-5".
                                 Dim NewVal As String = Val(FilBeg.Text)
                                 For irw As Integer = SubCel.TopRow To SubCel.BottomRow
                                    TblObj.Cells(irw, SubCel.LeftColumn).TextString = FilPre.Text & NewVal & FilSuf.Text
                                    NewVal = Val(NewVal) + Val(FilInc.Text)
                                 Next
                              Else
                                 MsgBox("Cannot fill multiple columns.", MsgBoxStyle.Exclamation)
                              End If
                           Case 5 'Add Prefix/Suffix
                              ' At least one of the prefix or suffix must pass IsValid, otherwise
                              ' no cell is changed.
                              If IsValid(SimPre.Text) OrElse IsValid(SimSuf.Text) Then
                                 For irw As Integer = SubCel.TopRow To SubCel.BottomRow
                                    For icl As Integer = SubCel.LeftColumn To SubCel.RightColumn
                                       Dim CurVal As String = TblObj.Cells(irw, icl).TextString
                                       TblObj.Cells(irw, icl).TextString = SimPre.Text & CurVal & SimSuf.Text
                                    Next icl
                                 Next irw
                              Else
                                 MsgBox("No Prefix/Suffix Supplied", MsgBoxStyle.Exclamation)
                              End If
                           Case 6 'Format Units
                              Dim UniVal As String = ""
                              Dim UniAct As Double = 0.0
                              ' UniDec is the precision passed to every DistanceToString call
                              ' below.
                              Dim UniDec As Integer = ToInteger(UniPrc.Text)
                              For irw As Integer = SubCel.TopRow To SubCel.BottomRow
                                 For icl As Integer = SubCel.LeftColumn To SubCel.RightColumn
                                    Dim CelTxt As String = TblObj.Cells(irw, icl).TextString
                                    Try
                                    ' Exactly one conversion runs per cell, in the order of the
                                    ' option checks; each parses the cell in the source format and
                                    ' writes it in the target format.
                                    If Uni001.Checked Then '"Decimal to Fractional"
                                       UniAct = Converter.StringToDistance(CelTxt, DistanceUnitFormat.Decimal)
                                       UniVal = Converter.DistanceToString(UniAct, DistanceUnitFormat.Fractional, UniDec)
                                    ElseIf Uni002.Checked Then '"Decimal Inches to Architectural"
                                       UniAct = Converter.StringToDistance(CelTxt, DistanceUnitFormat.Decimal)
                                       UniVal = Converter.DistanceToString(UniAct, DistanceUnitFormat.Architectural, UniDec)
                                    ElseIf Uni003.Checked Then '"Decimal Feet to Architectural"
                                       UniAct = Converter.StringToDistance(CelTxt, DistanceUnitFormat.Decimal)
                                       ' Architectural output is in inches, so decimal feet are
                                       ' multiplied by 12 first, for example 2.5 becomes 30 before
                                       ' formatting.
                                       UniAct = UniAct * 12.0
                                       UniVal = Converter.DistanceToString(UniAct, DistanceUnitFormat.Architectural, UniDec)
                                    ElseIf Uni004.Checked Then '"Fractional to Decimal"
                                       UniAct = Converter.StringToDistance(CelTxt, DistanceUnitFormat.Fractional)
                                       UniVal = Converter.DistanceToString(UniAct, DistanceUnitFormat.Decimal, UniDec)
                                    ElseIf Uni005.Checked Then '"Architectural to Decimal Inches"
                                       UniAct = Converter.StringToDistance(CelTxt, DistanceUnitFormat.Architectural)
                                       UniVal = Converter.DistanceToString(UniAct, DistanceUnitFormat.Decimal, UniDec)
                                    ElseIf Uni006.Checked Then '"Architectural to Decimal Feet"
                                       UniAct = Converter.StringToDistance(CelTxt, DistanceUnitFormat.Architectural)
                                       ' The parsed architectural value is in inches, so it is
                                       ' divided by 12 to give decimal feet, for example 30
                                       ' becomes 2.5.
                                       UniAct = UniAct / 12.0
                                       UniVal = Converter.DistanceToString(UniAct, DistanceUnitFormat.Decimal, UniDec)
                                    End If
                                    Catch ex As System.Exception
                                       ' A cell whose text cannot be read as a distance keeps its
                                       ' contents.
                                       Continue For
                                    End Try
                                    ' Reached only when parsing and formatting succeeded, since a
                                    ' failure jumps to the next cell.
                                    TblObj.Cells(irw, icl).TextString = UniVal
                                 Next icl
                              Next irw
                        End Select
                        ' Rebuilds the table's block and layout so column widths, row heights and
                        ' new text show correctly in the drawing.
                        TblObj.RecomputeTableBlock(True)
                        TblObj.GenerateLayout()
                     End If
                     TblObj.Dispose()
                  End If
               End If
               ' Commit runs whether or not a table was edited, keeping any change made above.
               ActTrn.Commit()
               ' Refreshes the display so the edited table is redrawn at once.
               ActEdt.UpdateScreen()
            End Using
         End Using
      End If
   End Sub
   ''' <summary>
   ''' Lets the user set the autofit width limit by picking two points in the drawing.
   ''' </summary>
   Private Sub FitPik_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FitPik.Click
      ' Brings the drawing window forward so the point prompts can be answered there.
      AppActivate(Caption(ActEdt))

      'Create point to hold basepoint
      Dim BasPtOpt As New PromptPointOptions(vbCrLf & "DS> First Point:")
      ' Cancelling either prompt leaves FitMax unchanged.
      Dim BasPtPmt As PromptPointResult = ActEdt.GetPoint(BasPtOpt)
      If BasPtPmt.Status = PromptStatus.OK Then
         Dim SecPtOpt As New PromptPointOptions(vbCrLf & "DS> Second Point:")
         ' With UseBasePoint set, a rubber-band line is drawn from the first point while the
         ' second is picked.
         SecPtOpt.BasePoint = BasPtPmt.Value
         SecPtOpt.UseBasePoint = True
         Dim SecPtPmt As PromptPointResult = ActEdt.GetPoint(SecPtOpt)
         If SecPtPmt.Status = PromptStatus.OK Then
            ' The picked span between the two points becomes the maximum column width for AutoFit,
            ' capped at the control's maximum.
            FitMax.Value = Math.Min(FitMax.Maximum, CDec(Distance(BasPtPmt.Value, SecPtPmt.Value, False)))
         End If
      End If
      'Restore blinking cursors
      ShowPrompt(ActEdt)
   End Sub
   ''' <summary>
   ''' Saves every option under the "ZalvaVio" key and ObjKey subkey so the next load restores them;
   ''' each name written here matches a name read in MainForm_Load.
   ''' </summary>
   Private Sub MainForm_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
      RegPutValue("ZalvaVio", ObjKey, "CmdLst", CmdLst.SelectedIndex)
      RegPutValue("ZalvaVio", ObjKey, "CasUpp", CasUpp.Checked)
      RegPutValue("ZalvaVio", ObjKey, "CasLow", CasLow.Checked)
      RegPutValue("ZalvaVio", ObjKey, "CasSen", CasSen.Checked)
      RegPutValue("ZalvaVio", ObjKey, "CasTit", CasTit.Checked)
      RegPutValue("ZalvaVio", ObjKey, "DecLst", DecLst.Text)
      RegPutValue("ZalvaVio", ObjKey, "FacOpt", FacOpt.Text)
      RegPutValue("ZalvaVio", ObjKey, "FacVal", FacVal.Value)
      RegPutValue("ZalvaVio", ObjKey, "FacDec", FacDec.Text)
      RegPutValue("ZalvaVio", ObjKey, "FilBeg", FilBeg.Text)
      RegPutValue("ZalvaVio", ObjKey, "FilInc", FilInc.Text)
      RegPutValue("ZalvaVio", ObjKey, "FilPre", FilPre.Text)
      RegPutValue("ZalvaVio", ObjKey, "FilSuf", FilSuf.Text)
      RegPutValue("ZalvaVio", ObjKey, "FitRow", FitRow.Checked)
      RegPutValue("ZalvaVio", ObjKey, "FitCol", FitCol.Checked)
      RegPutValue("ZalvaVio", ObjKey, "FitMax", FitMax.Value)
      RegPutValue("ZalvaVio", ObjKey, "SimPre", SimPre.Text)
      RegPutValue("ZalvaVio", ObjKey, "SimSuf", SimSuf.Text)
   End Sub
   ''' <summary>
   ''' Restores the options saved on dispose, using the given defaults the first time the form is
   ''' shown.
   ''' </summary>
   Private Sub MainForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
      ' Applies the dark colour scheme when DarkTheme reports it for the editor.
      If DarkTheme(ActEdt) Then SetDark(Me, False)
      ' Setting the index raises SelectedIndexChanged, which shows the panel for the restored
      ' command.
      CmdLst.SelectedIndex = RegGetValue("ZalvaVio", ObjKey, "CmdLst", 0)
      CasUpp.Checked = RegGetValue("ZalvaVio", ObjKey, "CasUpp", True)
      CasLow.Checked = RegGetValue("ZalvaVio", ObjKey, "CasLow", False)
      CasSen.Checked = RegGetValue("ZalvaVio", ObjKey, "CasSen", False)
      CasTit.Checked = RegGetValue("ZalvaVio", ObjKey, "CasTit", False)
      DecLst.Text = RegGetValue("ZalvaVio", ObjKey, "DecLst", "2")
      FacOpt.Text = RegGetValue("ZalvaVio", ObjKey, "FacOpt", "+")
      FacVal.Value = RegGetValue("ZalvaVio", ObjKey, "FacVal", 1.0)
      FacDec.Text = RegGetValue("ZalvaVio", ObjKey, "FacDec", "2")
      FilBeg.Text = RegGetValue("ZalvaVio", ObjKey, "FilBeg", "1")
      FilInc.Text = RegGetValue("ZalvaVio", ObjKey, "FilInc", "1")
      FilPre.Text = RegGetValue("ZalvaVio", ObjKey, "FilPre", "")
      FilSuf.Text = RegGetValue("ZalvaVio", ObjKey, "FilSuf", "")
      FitRow.Checked = RegGetValue("ZalvaVio", ObjKey, "FitRow", True)
      FitCol.Checked = RegGetValue("ZalvaVio", ObjKey, "FitCol", True)
      ' FitMax starts at 99 when no value has been saved.
      FitMax.Value = RegGetValue("ZalvaVio", ObjKey, "FitMax", 99.0)
      SimPre.Text = RegGetValue("ZalvaVio", ObjKey, "SimPre", "")
      SimSuf.Text = RegGetValue("ZalvaVio", ObjKey, "SimSuf", "")
   End Sub
   ''' <summary>
   ''' Hides every option panel and then shows only the one that matches the chosen command, so
   ''' exactly one panel is visible for indexes 0 to 6.
   ''' </summary>
   Private Sub CmdLst_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmdLst.SelectedIndexChanged
      AutLyo.Visible = False
      CasLyo.Visible = False
      DecLyo.Visible = False
      FacLyo.Visible = False
      FilLyo.Visible = False
      PreLyo.Visible = False
      UniLyo.Visible = False
      Select Case CmdLst.SelectedIndex
         Case 0 : AutLyo.Visible = True
         Case 1 : CasLyo.Visible = True
         Case 2 : DecLyo.Visible = True
         Case 3 : FacLyo.Visible = True
         Case 4 : FilLyo.Visible = True
         Case 5 : PreLyo.Visible = True
         Case 6 : UniLyo.Visible = True
      End Select
   End Sub
   ''' <summary>
   ''' Opens help for this form, using ObjKey as the topic key.
   ''' </summary>
   Private Sub ShoHlp_Click(sender As Object, e As EventArgs) Handles ShoHlp.Click
      ShowHelp(ActEdt, ObjKey)
   End Sub
End Class
