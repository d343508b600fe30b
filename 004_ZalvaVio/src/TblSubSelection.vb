' Edits the cells a user has sub-selected inside one AutoCAD table, using whichever operation the
' form's command list names. AppPrc_Click takes the pickfirst selection, locks the document, opens
' the table for write inside a transaction, and branches on CmdLst.SelectedIndex to one of seven
' edits. It then recomputes and regenerates the table before committing. The same index order
' drives CmdLst_SelectedIndexChanged, which shows the matching options panel. MainForm_Load reads
' every stored option from the registry under ObjKey, and MainForm_Disposed writes them back,
' while FitPik_Click sets the autofit width limit from two picked points.
Option Explicit On

#Region "  Imports  "
Imports System.Data
Imports System.Math
Imports System.Windows.Forms

Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.Colors
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.Runtime

Imports DotNetSupp

Imports Microsoft.VisualBasic.DateAndTime
#End Region

''' <summary>
''' No table reference is kept between clicks: each Apply finds the table again from the current
''' pickfirst selection, and options carry over between sessions only through the registry.
''' </summary>
Public Class TblSubSelection

#Region "  AutoCAD Table Objects  "

#Region "  Table Object Globals  "

    Dim ActTab As String = ""
    ''' <summary>
    ''' Registry subkey shared by MainForm_Load and MainForm_Disposed and passed to ShowHelp;
    ''' renaming it means stored settings are no longer found and every control falls back to its
    ''' load default.
    ''' </summary>
    Dim ObjKey As String = "TblSubSel"

#End Region

#End Region

#Region "Procedure : Apply Process"
    '*   Procedure.: Apply Process
    '*   Date......: 10-08-2010
    '*   Purpose...: Applies selected process
    '****************************************************
    Private Sub AppPrc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AppPrc.Click
        '
        '   Initialize Routine
        '
        Dim RetPrt As PromptSelectionResult
        ' SelectImplied returns what was already selected before the button was pressed; the
        ' handler never prompts for a table itself.
        RetPrt = ActEdt.SelectImplied

        ' With no preselection Value is Nothing, and the whole handler does nothing and shows no
        ' message.
        If Not RetPrt.Value Is Nothing Then

            Dim SelSet As SelectionSet = RetPrt.Value
            ' The document lock lets a form event write to the drawing; both lock and transaction
            ' are scoped by Using, so if an edit throws before Commit the transaction is disposed
            ' uncommitted and its changes are dropped.
            Using ActLck As DocumentLock = ActDoc.LockDocument

                Using ActTrn As Transaction = ActDbs.TransactionManager.StartTransaction
                    ' Exactly one selected object is required; two or more are silently ignored,
                    ' though the transaction still commits.
                    If RetPrt.Value.Count = 1 Then
                        Dim SurId As ObjectId = RetPrt.Value.GetObjectIds()(0)
                        ' Checking the class name before GetObject avoids casting a non-table
                        ' entity to Table.
                        If SurId.ObjectClass.Name = "AcDbTable" Then
                            Dim ActTbl As Table = CType(SurId.GetObject(OpenMode.ForWrite), Table)

                            ' HasSubSelection is only true when cells were picked inside the
                            ' table; a table selected as a whole object skips every operation.
                            If ActTbl.HasSubSelection Then
                                Dim SubSel As CellRange = ActTbl.SubSelection

                                ' Counts are inclusive, so TopRow 2 to BottomRow 5 reports (4)
                                ' rows.
                                StaLab.Text = "Processing (" & (SubSel.BottomRow - SubSel.TopRow) + 1 & ") Rows & (" & (SubSel.RightColumn - SubSel.LeftColumn) + 1 & ") Columns"
                                ' These indices must stay in the same order as the CmdLst items
                                ' and the panel switch in CmdLst_SelectedIndexChanged.
                                Select Case CmdLst.SelectedIndex
                                    Case 0 '   AutoFit Table
                                        '
                                        '   AutoFit Text
                                        '
                                        If FitCol.Checked Then
                                            ' Width is measured per selected column, but over
                                            ' every row of the table, not just the selected rows,
                                            ' so a long entry outside the selection still widens
                                            ' the column.
                                            Dim ColWid As Double        'Column Width
                                            For ColLop = SubSel.LeftColumn To SubSel.RightColumn
                                                ColWid = 0
                                                For RowLop = 0 To ActTbl.Rows.Count - 1
                                                    ' A temporary MText, never added to the database, is
                                                    ' given the cell's text height and content so
                                                    ' ActualWidth can measure it; the underscores on
                                                    ' each side add two characters of width to every
                                                    ' measurement.
                                                    Using ActTxt As New MText
                                                        ActTxt.TextHeight = CType(ActTbl.Cells(RowLop, ColLop), CellRange).TextHeight
                                                        SetContents(ActTxt, "_" & ActTbl.Cells(RowLop, ColLop).TextString & "_")

                                                        ColWid = Max(ColWid, ActTxt.ActualWidth)
                                                    End Using
                                                Next
                                                ' FitMax sets a ceiling, not a floor: a column is
                                                ' never wider than it. For example, a measured
                                                ' width of 120 with FitMax at 99 gives 99.
                                                ColWid = Min(ColWid, FitMax.Value)
                                                ' The width is written after all rows of the column
                                                ' are measured, so only the widest entry (capped by
                                                ' FitMax) counts.
                                                ActTbl.Columns(ColLop).Width = ColWid
                                            Next
                                        End If
                                        ' Row fitting runs independently of column fitting; both,
                                        ' either or neither may apply in one click.
                                        If FitRow.Checked Then
                                            ' The style is opened for read in the same
                                            ' transaction, and its data-row text height becomes
                                            ' the new height of each fitted row.
                                            Dim ActSty As TableStyle = CType(ActTbl.TableStyle.GetObject(OpenMode.ForRead), TableStyle)
                                            For RowLop = 0 To ActTbl.Rows.Count - 1
                                                ' All rows are walked, but only those Between
                                                ' accepts against TopRow and BottomRow are changed.
                                                If GenInteger.Between(RowLop, SubSel.TopRow, SubSel.BottomRow) Then
                                                    ActTbl.Rows(RowLop).Height = ActSty.TextHeight(RowType.DataRow)
                                                End If
                                            Next
                                        Else
                                        End If

                                    Case 1 '   Change Text Case
                                        '
                                        Dim CasMth As Integer = 0
                                        If CasUpp.Checked Then
                                            CasMth = GenStrings.CaseMethod.Upper
                                        ElseIf CasLow.Checked Then
                                            CasMth = GenStrings.CaseMethod.Lower
                                        ElseIf CasSen.Checked Then
                                            CasMth = GenStrings.CaseMethod.Sentence
                                        ElseIf CasTit.Checked Then
                                            CasMth = GenStrings.CaseMethod.Title
                                        End If
                                        ' Unlike autofit, this and the following operations touch
                                        ' only cells inside the sub-selection.
                                        For RowLop = SubSel.TopRow To SubSel.BottomRow
                                            For ColLop = SubSel.LeftColumn To SubSel.RightColumn
                                                Dim TxtStr As String = ActTbl.Cells(RowLop, ColLop).TextString
                                                ActTbl.Cells(RowLop, ColLop).TextString = GenStrings.ToCase(TxtStr, CasMth)
                                            Next
                                        Next
                                    Case 2 '   Change Decimals
                                        '
                                        For RowLop = SubSel.TopRow To SubSel.BottomRow
                                            For ColLop = SubSel.LeftColumn To SubSel.RightColumn
                                                Dim TxtStr As String = ActTbl.Cells(RowLop, ColLop).TextString
                                                ' Cells that fail IsValid or IsNumeric, such as
                                                ' labels or blanks, are left exactly as they were.
                                                If GenStrings.IsValid(TxtStr) Then
                                                    If IsNumeric(TxtStr) = True Then
                                                        Dim TxtDbl As Double = GenStrings.ToDouble(TxtStr)
                                                        ' The decimal count comes from DecLst's text through
                                                        ' CInt, which throws if that text is not a number,
                                                        ' aborting the whole edit.
                                                        Dim TxtNum As String = Format(TxtDbl, GenFormat.FormatStr(CInt(DecLst.Text), False))
                                                        ActTbl.Cells(RowLop, ColLop).TextString = TxtNum
                                                    End If
                                                End If
                                            Next
                                        Next
                                    Case 3 '   Factor Table
                                        '
                                        If FacOpt.Text = "/" And CDbl(FacVal.Value) = 0 Then
                                            MsgBox("Division by zero not allowed.", MsgBoxStyle.Exclamation)
                                            Exit Select
                                        End If
                                        '
                                        For RowLop = SubSel.TopRow To SubSel.BottomRow
                                            For ColLop = SubSel.LeftColumn To SubSel.RightColumn
                                                Dim TxtStr As String = ActTbl.Cells(RowLop, ColLop).TextString
                                                If IsNumeric(TxtStr) = True Then
                                                    Dim FrmVal As Double = GenStrings.ToDouble(TxtStr)
                                                    Dim NewVal As Double = FrmVal
                                                    ' An operator text other than the four listed leaves
                                                    ' NewVal equal to FrmVal, so the cell is only
                                                    ' reformatted to FacDec decimals. For example, a
                                                    ' cell "10" with "*" and factor 2.5 gives 25 before
                                                    ' formatting.
                                                    Select Case FacOpt.Text
                                                        Case "+"
                                                            NewVal = FrmVal + CDbl(FacVal.Value)
                                                        Case "-"
                                                            NewVal = FrmVal - CDbl(FacVal.Value)
                                                        Case "*"
                                                            NewVal = FrmVal * CDbl(FacVal.Value)
                                                        Case "/"
                                                            NewVal = FrmVal / CDbl(FacVal.Value)
                                                    End Select
                                                    Dim TxtNum As String = Format(NewVal, GenFormat.FormatStr(CInt(FacDec.Text), False))
                                                    ActTbl.Cells(RowLop, ColLop).TextString = TxtNum
                                                End If
                                            Next
                                        Next
                                    Case 4 '   Fill Table
                                        '
                                        '   Verify Single Column Selected
                                        '
                                        If SubSel.RightColumn = SubSel.LeftColumn Then
                                            ' Val reads the leading number and ignores the rest,
                                            ' so "5x" starts at 5 and text with no leading digits
                                            ' starts at 0.
                                            Dim StrVal As String = CStr(Val(FilBeg.Text))
                                            For NewRow As Integer = SubSel.TopRow To SubSel.BottomRow
                                                ActTbl.Cells(NewRow, SubSel.LeftColumn).TextString = FilPre.Text & StrVal & FilSuf.Text
                                                ' The running value is parsed back from its own
                                                ' string each row; with start "0.5" and increment
                                                ' "0.25" the rows get 0.5, 0.75 and 1, as CStr
                                                ' writes 1.0 as "1". Existing cell text is
                                                ' overwritten, not appended to.
                                                StrVal = CStr(Val(StrVal) + Val(FilInc.Text))
                                            Next
                                        Else
                                            MsgBox("Cannot fill multiple columns.", MsgBoxStyle.Exclamation)
                                        End If
                                    Case 5 '   Table Select Prefix/Suffix
                                        '
                                        If GenStrings.IsValid(SimPre.Text) OrElse GenStrings.IsValid(SimSuf.Text) Then
                                            For RowLop = SubSel.TopRow To SubSel.BottomRow
                                                For ColLop = SubSel.LeftColumn To SubSel.RightColumn
                                                    Dim StrTxt As String = ActTbl.Cells(RowLop, ColLop).TextString
                                                    ' Each run adds the text again, so applying "#"
                                                    ' twice to "A" yields "##A".
                                                    ActTbl.Cells(RowLop, ColLop).TextString = SimPre.Text & StrTxt & SimSuf.Text
                                                Next
                                            Next
                                        Else
                                            MsgBox("No Prefix/Suffix Supplied", MsgBoxStyle.Exclamation)
                                        End If
                                    Case 6 '   Table Select Uniform Decimals
                                        '
                                        Dim RetStr As String = ""
                                        Dim RetDbl As Double = 0
                                        ' UniPrc is read once and used as the precision for every
                                        ' converted cell.
                                        Dim EntDec As Integer = GenStrings.ToInteger(UniPrc.Text)
                                        For RowLop = SubSel.TopRow To SubSel.BottomRow
                                            For ColLop = SubSel.LeftColumn To SubSel.RightColumn
                                                Dim ChkStr As String = ActTbl.Cells(RowLop, ColLop).TextString
                                                Try
                                                ' Each option parses the cell in one unit format and
                                                ' rewrites it in another. Uni003 multiplies the
                                                ' parsed value by 12 before writing architectural
                                                ' text, and Uni006 divides by 12 after reading
                                                ' architectural text, so the two undo each other: 2
                                                ' becomes 24, and 24 becomes 2.
                                                If Uni001.Checked Then
                                                    RetDbl = Converter.StringToDistance(ChkStr, DistanceUnitFormat.Decimal)
                                                    RetStr = Converter.DistanceToString(RetDbl, DistanceUnitFormat.Fractional, EntDec)
                                                ElseIf Uni002.Checked Then
                                                    RetDbl = Converter.StringToDistance(ChkStr, DistanceUnitFormat.Decimal)
                                                    RetStr = Converter.DistanceToString(RetDbl, DistanceUnitFormat.Architectural, EntDec)
                                                ElseIf Uni003.Checked Then
                                                    RetDbl = Converter.StringToDistance(ChkStr, DistanceUnitFormat.Decimal)
                                                    RetDbl = RetDbl * 12
                                                    RetStr = Converter.DistanceToString(RetDbl, DistanceUnitFormat.Architectural, EntDec)
                                                ElseIf Uni004.Checked Then
                                                    RetDbl = Converter.StringToDistance(ChkStr, DistanceUnitFormat.Fractional)
                                                    RetStr = Converter.DistanceToString(RetDbl, DistanceUnitFormat.Decimal, EntDec)
                                                ElseIf Uni005.Checked Then
                                                    RetDbl = Converter.StringToDistance(ChkStr, DistanceUnitFormat.Architectural)
                                                    RetStr = Converter.DistanceToString(RetDbl, DistanceUnitFormat.Decimal, EntDec)
                                                ElseIf Uni006.Checked Then
                                                    RetDbl = Converter.StringToDistance(ChkStr, DistanceUnitFormat.Architectural)
                                                    RetDbl = RetDbl / 12
                                                    RetStr = Converter.DistanceToString(RetDbl, DistanceUnitFormat.Decimal, EntDec)
                                                End If
                                                Catch ex As System.Exception
                                                    ' Any exception in parsing or formatting skips the
                                                    ' assignment below, leaving that cell's text as it
                                                    ' was, and moves to the next column.
                                                    Continue For
                                                End Try
                                                ActTbl.Cells(RowLop, ColLop).TextString = RetStr
                                            Next
                                        Next
                                End Select

                                ' Runs after every operation, including ones that changed nothing,
                                ' so row heights, column widths and the displayed block reflect
                                ' the new cell text.
                                ActTbl.RecomputeTableBlock(True)
                                ActTbl.GenerateLayout()
                            End If

                            ActTbl.Dispose()
                        End If
                    End If

                    ' Commit runs whenever a preselection existed, even when it was not a table or
                    ' had no sub-selection.
                    ActTrn.Commit()
                    ' Repaints the drawing so the edits show while the form stays open.
                    ActEdt.UpdateScreen()
                End Using
            End Using
        End If
    End Sub

#End Region

#Region "Procedure : Pick Rows/Columns"
    '*   Procedure.: Pick Rows/Columns
    '*   Date......: 10-08-2010
    '*   Purpose...: Picks Desired Width
    '****************************************************
    Private Sub FitPik_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles FitPik.Click
        '
        Dim FirPnt As PromptPointResult
        ' Both prompts start with a line break so each appears on its own command-line row.
        Dim SecPnt As PromptPointResult
        Dim FirOpt As New PromptPointOptions(ControlChars.CrLf & "DS> First Point:")
        Dim SecOpt As New PromptPointOptions(ControlChars.CrLf & "DS> Second Point:")
        '
        AppActivate(Caption(ActEdt))
        FirPnt = ActEdt.GetPoint(FirOpt)
        If FirPnt.Status = PromptStatus.OK Then
            ' Using the first point as base point draws a rubber band line to the cursor while the
            ' second point is picked.
            SecOpt.BasePoint = FirPnt.Value
            SecOpt.UseBasePoint = True
            SecPnt = ActEdt.GetPoint(SecOpt)
            ' Cancelling either prompt leaves FitMax unchanged.
            If SecPnt.Status = PromptStatus.OK Then
                ' FitMax keeps the NumericUpDown default range of 0 to 100, so the picked
                ' distance is capped at the control's maximum.
                FitMax.Value = Min(FitMax.Maximum, CDec(Distance(FirPnt.Value, SecPnt.Value, False)))
            End If
        End If
        ' Runs whether or not both points were picked.
        ShowPrompt(ActEdt)
        '
    End Sub

#End Region

#Region "Procedure : MainForm Disposed"
    '*   Procedure.: MainForm_Disposed
    '*   Date......: 07-11-2010
    '*   Purpose...: Saves form settings
    '**************************************************
    Private Sub MainForm_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        '
        Call GenRegistry.RegPutValue("ZalvaVio", ObjKey, "CmdLst", CmdLst.SelectedIndex)
        '
        Call GenRegistry.RegPutValue("ZalvaVio", ObjKey, "CasUpp", CasUpp.Checked)
        ' Each option is stored under the same name MainForm_Load reads it with; if a name differs
        ' on either side, the load falls back to its default.
        Call GenRegistry.RegPutValue("ZalvaVio", ObjKey, "CasLow", CasLow.Checked)
        Call GenRegistry.RegPutValue("ZalvaVio", ObjKey, "CasSen", CasSen.Checked)
        Call GenRegistry.RegPutValue("ZalvaVio", ObjKey, "CasTit", CasTit.Checked)
        Call GenRegistry.RegPutValue("ZalvaVio", ObjKey, "DecLst", DecLst.Text)
        Call GenRegistry.RegPutValue("ZalvaVio", ObjKey, "FacOpt", FacOpt.Text)
        Call GenRegistry.RegPutValue("ZalvaVio", ObjKey, "FacVal", FacVal.Value)
        Call GenRegistry.RegPutValue("ZalvaVio", ObjKey, "FacDec", FacDec.Text)
        Call GenRegistry.RegPutValue("ZalvaVio", ObjKey, "FilBeg", FilBeg.Text)
        Call GenRegistry.RegPutValue("ZalvaVio", ObjKey, "FilInc", FilInc.Text)
        Call GenRegistry.RegPutValue("ZalvaVio", ObjKey, "FilPre", FilPre.Text)
        Call GenRegistry.RegPutValue("ZalvaVio", ObjKey, "FilSuf", FilSuf.Text)
        Call GenRegistry.RegPutValue("ZalvaVio", ObjKey, "FitRow", FitRow.Checked)
        Call GenRegistry.RegPutValue("ZalvaVio", ObjKey, "FitCol", FitCol.Checked)
        Call GenRegistry.RegPutValue("ZalvaVio", ObjKey, "FitMax", FitMax.Value)
        Call GenRegistry.RegPutValue("ZalvaVio", ObjKey, "SimPre", SimPre.Text)
        Call GenRegistry.RegPutValue("ZalvaVio", ObjKey, "SimSuf", SimSuf.Text)
        '
    End Sub

#End Region

#Region "Procedure : MainForm Loaded"
    '*   Procedure.: MainForm_Load
    '*   Date......: 10-08-2010
    '*   Purpose...: Loads Main Form
    '****************************************************
    Private Sub MainForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        '
        '   Initialize Routine
        '
        If DarkTheme(ActEdt) = True Then Call GenForms.SetDark(Me, AppSupport.AppUseBlu)

        ' Setting SelectedIndex raises CmdLst_SelectedIndexChanged when the index changes, so the
        ' panel matching the stored command is shown; the default 0 shows the autofit panel.
        CmdLst.SelectedIndex = CInt(GenRegistry.RegGetValue("ZalvaVio", ObjKey, "CmdLst", 0))

        ' Defaults apply only when nothing is stored: upper case is the one case option on.
        CasUpp.Checked = CBool(GenRegistry.RegGetValue("ZalvaVio", ObjKey, "CasUpp", True))
        CasLow.Checked = CBool(GenRegistry.RegGetValue("ZalvaVio", ObjKey, "CasLow", False))
        CasSen.Checked = CBool(GenRegistry.RegGetValue("ZalvaVio", ObjKey, "CasSen", False))
        CasTit.Checked = CBool(GenRegistry.RegGetValue("ZalvaVio", ObjKey, "CasTit", False))

        ' Stored as text, since Apply passes DecLst.Text through CInt when formatting.
        DecLst.Text = CStr(GenRegistry.RegGetValue("ZalvaVio", ObjKey, "DecLst", "2"))

        FacOpt.Text = CStr(GenRegistry.RegGetValue("ZalvaVio", ObjKey, "FacOpt", "+"))
        ' The stored value goes through CDec before being assigned; the default factor is 1.
        FacVal.Value = CDec(GenRegistry.RegGetValue("ZalvaVio", ObjKey, "FacVal", 1.0))
        FacDec.Text = CStr(GenRegistry.RegGetValue("ZalvaVio", ObjKey, "FacDec", "2"))

        ' Fill options are kept as raw text and only parsed with Val when the fill runs.
        FilBeg.Text = CStr(GenRegistry.RegGetValue("ZalvaVio", ObjKey, "FilBeg", "1"))
        FilInc.Text = CStr(GenRegistry.RegGetValue("ZalvaVio", ObjKey, "FilInc", "1"))
        FilPre.Text = CStr(GenRegistry.RegGetValue("ZalvaVio", ObjKey, "FilPre", ""))
        FilSuf.Text = CStr(GenRegistry.RegGetValue("ZalvaVio", ObjKey, "FilSuf", ""))

        FitRow.Checked = CBool(GenRegistry.RegGetValue("ZalvaVio", ObjKey, "FitRow", True))
        FitCol.Checked = CBool(GenRegistry.RegGetValue("ZalvaVio", ObjKey, "FitCol", True))
        ' Default limit is 99; FitPik_Click caps picked values at the control's Maximum, so a
        ' stored value stays in range.
        FitMax.Value = CDec(GenRegistry.RegGetValue("ZalvaVio", ObjKey, "FitMax", 99.0))

        SimPre.Text = CStr(GenRegistry.RegGetValue("ZalvaVio", ObjKey, "SimPre", ""))
        SimSuf.Text = CStr(GenRegistry.RegGetValue("ZalvaVio", ObjKey, "SimSuf", ""))

    End Sub

#End Region

#Region "Procedure : Command Visibility"
    '*   Procedure.: CmdLst_SelectedIndexChanged
    '*   Date......: 10-08-2010
    '*   Purpose...: Shows Commands Visibility
    '****************************************************
    Private Sub CmdLst_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdLst.SelectedIndexChanged
        '
        '   Initialize Routine
        '
        AutLyo.Visible = False
        ' All seven panels are hidden first so that at most one is visible; an index outside 0 to
        ' 6, such as -1, leaves every panel hidden.
        CasLyo.Visible = False
        DecLyo.Visible = False
        FacLyo.Visible = False
        FilLyo.Visible = False
        PreLyo.Visible = False
        UniLyo.Visible = False

        ' The index-to-panel mapping must follow the same order as the cases in AppPrc_Click.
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
        '

    End Sub

#End Region

#Region "Procedure : ShoHlp_Click"
    '*   Procedure.: ShoHlp_Click
    '*   Date......: 20-12-2013
    '*   Purpose...: Shows Help Document
    '**************************************************
    Private Sub ShoHlp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ShoHlp.Click
        '
        Call ShowHelp(ActEdt, ObjKey)
        '
    End Sub

#End Region

End Class
