' A BricsCAD dialog for editing rich-text note files and putting their text into the drawing as a
' leader, a multileader or new mtext, or into an existing mtext. On load it fills the grid with
' .rtf files from the Data folder beside the assembly and from SupExtEditor.FindFilesInPath,
' restores settings from the registry and selects the last-used note again by name. Entering a
' grid row loads that file into RtfBox. CmdPrc takes the box content, or the merged text of
' several selected rows, and hides the form while it prompts in one transaction. IsInit stops grid
' events from loading files while the grid is being changed in code.
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports Bricscad.ApplicationServices
Imports Bricscad.EditorInput


Public Class AnnGenNotes
    Dim RtfChk As Integer
    Dim IsLoad As Boolean = True
    ''' <summary>
    ''' While True, RtfGrd_RowEnter returns without loading a file; it starts True so building and
    ''' selecting grid rows during load loads nothing.
    ''' </summary>
    Dim IsInit As Boolean = True
    ''' <summary>
    ''' Full path of the file last loaded from the grid or opened through the dialog; the save
    ''' dialog offers it as the default name.
    ''' </summary>
    Dim LstFil As String = ""
    ''' <summary>
    ''' Name-column value of the last entered row; it is written to the registry on close and
    ''' matched case-insensitively on the next load.
    ''' </summary>
    Dim LstNam As String = ""
    ''' <summary>
    ''' Registry subkey for this form's settings, also passed as the help key.
    ''' </summary>
    Dim ObjKey As String = "AnnGenNot"

    Private Sub CmdPrc_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdPrc.Click
        ' Nothing is placed unless the box itself holds valid text, even when several rows are
        ' selected for merging.
        If DotNetSupp.GenStrings.IsValid(RtfBox.Text) Then
            ' With styles on, the raw RTF markup is the string sent to the drawing helpers;
            ' otherwise only the plain text is sent.
            Dim TxtStr As String = IIf(UseSty.Checked, RtfBox.Rtf, RtfBox.Text)

            ' With one row selected or none, the box content is used as it is; only a multi-row
            ' selection replaces it with merged file text.
            If RtfGrd.SelectedRows.Count > 1 Then
                Dim LinNum As Integer = 1
                Using MrgBox As New RichTextBox
                For Each CurRow As DataGridViewRow In RtfGrd.SelectedRows
                    Dim CurFil As String = CurRow.Cells("FilFul").Value
                    ' Only AddBox.Text is appended, so formatting from the individual files is
                    ' lost; with styles on, MrgBox.Rtf is just that plain text wrapped as RTF.
                    Using AddBox As New RichTextBox
                        AddBox.LoadFile(CurFil)
                        CheckColors()
                        ' The line break goes only between entries, so the merged text has no
                        ' leading blank line.
                        MrgBox.Text &= IIf(DotNetSupp.GenStrings.IsValid(MrgBox.Text), vbCrLf, "")
                        If AddLin.Checked Then
                            ' With numbering on and three selected rows the result is
                            ' "1.<tab>first", "2.<tab>second", "3.<tab>third" on separate lines.
                            MrgBox.Text &= LinNum.ToString & "." & vbTab & AddBox.Text
                        ElseIf AddBul.Checked Then
                            MrgBox.Text &= "{*}" & vbTab & AddBox.Text
                        Else
                            MrgBox.Text &= AddBox.Text
                        End If
                    End Using
                    ' The counter advances for every row whichever mode is set; only the numbering
                    ' mode reads it.
                    LinNum += 1
                Next
                TxtStr = IIf(UseSty.Checked, MrgBox.Rtf, MrgBox.Text)
                End Using
            End If

            ' The form is hidden so the user can pick in the drawing; FormShow after the
            ' transaction brings it back.
            SupExtEditor.FormHide(SupExtEditor.ActEdt, Me, False)
            ' One transaction covers every mode; the current space is opened for write first so
            ' the placement helpers can add to it, and the commit also runs when a prompt is
            ' cancelled, committing nothing new.
            Using TrsAct As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
                Dim BlkTblRec As BlockTableRecord
                Dim BlkTblRecCs As ObjectId = SupExtDatabase.ActDbs.CurrentSpaceId
                BlkTblRec = BlkTblRecCs.GetObject(OpenMode.ForWrite)
                ' The combo text must match one of these four strings exactly; any other value
                ' places nothing.
                Select Case CmdLst.Text
                    Case "Place Leader"
                        Dim PtOp1 As New PromptPointOptions(vbCrLf + "DS> First Point:")
                        Dim PtRs1 As PromptPointResult
                        PtRs1 = SupExtEditor.ActEdt.GetPoint(PtOp1)
                        If PtRs1.Status = PromptStatus.OK Then
                            Dim PtOp2 As New PromptPointOptions(vbCrLf + "DS> Second Point:")
                            ' The base point draws a rubber-band line from the first point while
                            ' the second is picked.
                            PtOp2.UseBasePoint = True
                            PtOp2.BasePoint = PtRs1.Value
                            Dim PtRs2 As PromptPointResult
                            PtRs2 = SupExtEditor.ActEdt.GetPoint(PtOp2)
                            If PtRs2.Status = PromptStatus.OK Then
                                SupExtBlockRec.AddLeader(BlkTblRec, PtRs1.Value, PtRs2.Value, TxtStr)
                            End If
                        End If
                    ' Prompts are the same as for a leader; only the helper that builds the entity
                    ' differs.
                    Case "Place Mleader"
                        Dim PtOp1 As New PromptPointOptions(vbCrLf + "DS> First Point:")
                        Dim PtRs1 As PromptPointResult
                        PtRs1 = SupExtEditor.ActEdt.GetPoint(PtOp1)
                        If PtRs1.Status = PromptStatus.OK Then
                            Dim PtOp2 As New PromptPointOptions(vbCrLf + "DS> Second Point:")
                            PtOp2.UseBasePoint = True
                            PtOp2.BasePoint = PtRs1.Value
                            Dim PtRs2 As PromptPointResult
                            PtRs2 = SupExtEditor.ActEdt.GetPoint(PtOp2)
                            If PtRs2.Status = PromptStatus.OK Then
                                SupExtBlockRec.AddMleader(BlkTblRec, PtRs1.Value, PtRs2.Value, TxtStr)
                            End If
                        End If
                    Case "Place Mtext"
                        ' ORTHOMODE is saved and switched on so the second point is constrained
                        ' orthogonally from the first; it is restored after the prompts whether
                        ' they succeed or not.
                        Dim TmpMod As Short = Bricscad.ApplicationServices.Application.GetSystemVariable("ORTHOMODE")
                        Bricscad.ApplicationServices.Application.SetSystemVariable("ORTHOMODE", CShort(1))
                        Dim PtOp1 As New PromptPointOptions(vbCrLf + "DS> Upper Left Corner of Mtext:")
                        Dim PtRs1 As PromptPointResult
                        PtRs1 = SupExtEditor.ActEdt.GetPoint(PtOp1)
                        If PtRs1.Status = PromptStatus.OK Then
                            Dim PtOp2 As New PromptPointOptions(vbCrLf + "DS> Second Point to determine Rotation & Width:")
                            PtOp2.UseBasePoint = True
                            PtOp2.BasePoint = PtRs1.Value
                            Dim PtRs2 As PromptPointResult = SupExtEditor.ActEdt.GetPoint(PtOp2)
                            If PtRs2.Status = PromptStatus.OK Then
                                ' Width is the distance between the two picks and rotation comes
                                ' from AngleMath on the same pair, e.g. picks (10,10) and (60,10)
                                ' give width 50.
                                With SupExtBlockRec.AddMtext(BlkTblRec, PtRs1.Value, TxtStr)
                                    .Rotation = SupExtMath.AngleMath(PtRs1.Value, PtRs2.Value)
                                    .Width = SupExtMath.Distance(PtRs1.Value, PtRs2.Value, False)
                                End With
                            End If
                        End If
                        Bricscad.ApplicationServices.Application.SetSystemVariable("ORTHOMODE", TmpMod)
                    Case "Update Mtext"
                        Dim EntOpt As New PromptEntityOptions(vbCrLf + "DS> Select Existing Mtext:")
                        EntOpt.SetRejectMessage(vbCrLf + "Select only mtext objects !!!")
                        ' Passing True allows MText only as an exact match, so derived classes are
                        ' rejected; objects on locked layers may still be picked.
                        EntOpt.AddAllowedClass(GetType(MText), True)
                        EntOpt.AllowObjectOnLockedLayer = True
                        Dim EntRes As PromptEntityResult = SupExtEditor.ActEdt.GetEntity(EntOpt)
                        If EntRes.Status = PromptStatus.OK Then
                            ' BlkTblRecCs is reused to hold the picked mtext id; in this branch
                            ' the opened current space is not changed.
                            BlkTblRecCs = EntRes.ObjectId
                            SupExtText.SetContents(BlkTblRecCs.GetObject(OpenMode.ForWrite), TxtStr)
                        End If
                End Select
                TrsAct.Commit()
            End Using
            ' The screen is refreshed so the new or changed entity shows before the form comes
            ' back.
            SupExtEditor.ActEdt.UpdateScreen()
            SupExtEditor.FormShow(SupExtEditor.ActEdt, Me, False)
        Else
            MsgBox("No Text Content", MsgBoxStyle.Exclamation, Text)
        End If
    End Sub

    ''' <summary>
    ''' The Edit menu items pass Nothing to the toolbar handlers, which do not read their arguments.
    ''' </summary>
    Private Sub EdtPst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EdtPst.Click
        TbrPst_Click(Nothing, Nothing)
    End Sub

    Private Sub EdtSel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EdtSel.Click
        TbrSel_Click(Nothing, Nothing)
    End Sub

    Private Sub EdtCpy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EdtCpy.Click
        TbrCpy_Click(Nothing, Nothing)
    End Sub

    Private Sub EdtCut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EdtCut.Click
        TbrCut_Click(Nothing, Nothing)
    End Sub

    Private Sub HlpSho_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HlpSho.Click
        SupExtEditor.ShowHelp(SupExtEditor.ActEdt, ObjKey)
    End Sub

    Private Sub MainForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' The splitter position is stored as Panel1's width and restored into SplitterDistance on
        ' load.
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", ObjKey, "SplCon", SplCon.Panel1.Width)
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", ObjKey, "AddBul", AddBul.Checked)
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", ObjKey, "AddLin", AddLin.Checked)
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", ObjKey, "CmdLst", CmdLst.Text)
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", ObjKey, "UseSty", UseSty.Checked)
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", ObjKey, "LstNam", LstNam)
    End Sub

    Private Sub MainForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' The form gets Escape before its child controls because KeyPreview is set at the end of
        ' load.
        If e.KeyCode = Keys.Escape Then Me.Close()
    End Sub

    Private Sub MainForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If SupExtEditor.DarkTheme(SupExtEditor.ActEdt) Then DotNetSupp.GenForms.SetDark(Me, AppSupport.AppUseBlu)
        'Restore the various registry values
        SplCon.SplitterDistance = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", ObjKey, "SplCon", SplCon.Panel1.Width)
        ' On first run bullets and numbering are off and the command defaults to Place Mtext.
        AddBul.Checked = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", ObjKey, "AddBul", False)
        AddLin.Checked = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", ObjKey, "AddLin", False)
        CmdLst.Text = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", ObjKey, "CmdLst", "Place Mtext")
        ' On BricsCAD the styled option is forced off and disabled, so only plain text is sent;
        ' the False is then saved on close.
        If SupExtEditor.ProductName(SupExtEditor.ActEdt) = "BRICSCAD" Then
            UseSty.Checked = False
            UseSty.Enabled = False
        Else
            UseSty.Checked = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", ObjKey, "UseSty", True)
        End If
        'Retrieve the ZalvaVio file notes
        Dim DatPth As String = My.Application.Info.DirectoryPath & "\Data"
        ' A missing Data folder is skipped without a message.
        If IO.Directory.Exists(DatPth) Then
            Dim FilLst() As String = IO.Directory.GetFiles(DatPth, "*.rtf", IO.SearchOption.TopDirectoryOnly)
            If FilLst.Length > 0 Then
                For Each CurFil As String In FilLst
                    Dim FilNam As String = IO.Path.GetFileNameWithoutExtension(CurFil)
                    RtfGrd.Rows.Add(New Object() {FilNam, CurFil})
                Next
            End If
        End If
        'If a firm path was found, retrieve notes from there
        Dim EngPth As String = SupExtEditor.EnginePath(SupExtEditor.ActEdt).ToUpper
        ' Path results are compared in upper case, and files under the engine path are left out;
        ' other files may appear beside the Data-folder rows under the same name.
        Dim FirLst As List(Of String) = SupExtEditor.FindFilesInPath(SupExtEditor.ActEdt, "rtf", True)
        For Each CurFil As String In FirLst
            Dim FilNam As String = IO.Path.GetFileNameWithoutExtension(CurFil)
            If Not CurFil.ToUpper.StartsWith(EngPth) Then
                RtfGrd.Rows.Add(New Object() {FilNam, CurFil})
            End If
        Next
        ' Sorting comes before the name lookup so the index found matches the displayed row order.
        RtfGrd.Sort(RtfGrd.Columns("FilNam"), System.ComponentModel.ListSortDirection.Ascending)
        LstNam = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", ObjKey, "LstNam", "")
        If DotNetSupp.GenStrings.IsValid(LstNam) Then
            Dim SavInd As Integer = -1
            For AddRow As Integer = 0 To RtfGrd.RowCount - 1
                ' The first row whose name matches in upper case wins.
                If RtfGrd.Item("FilNam", AddRow).Value.ToString.ToUpper = LstNam.ToUpper Then
                    SavInd = AddRow
                    Exit For
                End If
            Next
            If SavInd > -1 Then
                ' IsInit is still True here, so this selection triggers no RowEnter file load and
                ' the box stays empty until a row is entered again.
                RtfGrd.CurrentCell = RtfGrd.Item(0, SavInd)
            Else
                RtfGrd.CurrentCell = Nothing
            End If
        End If
        ' KeyPreview lets MainForm_KeyDown see Escape whichever control has focus.
        KeyPreview = True
        IsInit = False
        IsLoad = False
        RtfBox.Focus()
    End Sub

    Private Sub RtfBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RtfBox.KeyDown
        ' Ctrl+A selects all text in the box.
        If e.Control And e.KeyCode.ToString.ToUpper = "A" Then
            RtfBox.SelectAll()
        End If
    End Sub

    Private Sub RtfGrd_RowEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles RtfGrd.RowEnter
        If IsInit Then Exit Sub
        ' Both fields are refreshed on every row entry, so the last-row name and the save-dialog
        ' default follow the grid selection.
        LstFil = RtfGrd.Item("FilFul", e.RowIndex).Value
        LstNam = RtfGrd.Item("FilNam", e.RowIndex).Value
        ' The path-only overload expects an RTF file.
        RtfBox.LoadFile(LstFil)
        StaLab.Text = LstFil
        ' Colors are applied again because the loaded RTF brings its own colors.
        CheckColors()
    End Sub

    ''' <summary>
    ''' In the dark theme it sets dark back and light fore colors, then selects all text and
    ''' recolors it, discarding text colors from the loaded content and leaving everything selected;
    ''' otherwise it changes nothing.
    ''' </summary>
    Private Sub CheckColors()
        If SupExtEditor.DarkTheme(SupExtEditor.ActEdt) Then
            RtfBox.BackColor = Color.FromArgb(50, 50, 50)
            RtfBox.ForeColor = Color.FromArgb(240, 240, 240)
            RtfBox.SelectAll()
            RtfBox.SelectionColor = RtfBox.ForeColor
        End If
    End Sub

    Private Sub FntBld_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles FntBld.Click
        RtbChangeStyle(FontStyle.Bold)
    End Sub

    Private Sub RtfBul_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RtfBul.Click
        RtfBox.SelectionBullet = Not RtfBox.SelectionBullet
    End Sub

    Private Sub RtbChangeStyle(ByVal fs As FontStyle)
        If RtfBox.SelectionFont Is Nothing Then Exit Sub
        ' Xor toggles only the requested flag, e.g. Bold+Italic Xor Bold gives Italic; with mixed
        ' fonts SelectionFont is Nothing and the check above returns first.
        RtfBox.SelectionFont = New Font(RtfBox.SelectionFont.Name, RtfBox.SelectionFont.Size, RtfBox.SelectionFont.Style Xor fs)
    End Sub

    Private Sub RtfInd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RtfInd.Click
        ' SelectionIndent is in pixels, so each click shifts the paragraph by one pixel.
        RtfBox.SelectionIndent += 1
    End Sub

    Private Sub RtfIta_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles FntIta.Click
        RtbChangeStyle(FontStyle.Italic)
    End Sub

    Private Sub RtfOut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RtfOut.Click
        RtfBox.SelectionIndent -= 1
    End Sub

    Private Sub RtfUnd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles FntUnd.Click
        RtbChangeStyle(FontStyle.Underline)
    End Sub

    Private Sub TbrCpy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TbrCpy.Click
        RtfBox.Copy()
        RtfBox.Focus()
    End Sub

    Private Sub TbrCut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TbrCut.Click
        RtfBox.Cut()
        RtfBox.Focus()
    End Sub

    Private Sub TbrFnt_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TbrFnt.Click
        Using FntDlg As New FontDialog
            If RtfBox.SelectionFont IsNot Nothing Then
                ' With mixed fonts there is no selection font, so the dialog opens with its
                ' default font.
                FntDlg.Font = RtfBox.SelectionFont
            Else
                FntDlg.Font = Nothing
            End If
            FntDlg.ShowColor = True
            FntDlg.ShowApply = True
            If FntDlg.ShowDialog() = DialogResult.OK Then
                RtfBox.SelectionFont = FntDlg.Font
                ' The color picked in the dialog is applied to the selected text together with the
                ' font.
                RtfBox.SelectionColor = FntDlg.Color
            End If
        End Using
    End Sub

    Private Sub TbrNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TbrNew.Click
        ' Grid selection and text are cleared, but LstFil keeps its value, so Save still offers
        ' the previous file name.
        RtfGrd.CurrentCell = Nothing
        RtfBox.ResetText()
    End Sub

    Private Sub RtfNum_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RtfNum.Click
        ' Focus is set first so both queued Ctrl+Shift+L keystrokes reach the rich text box.
        RtfBox.Focus()
        SendKeys.Send("^+L")
        SendKeys.Send("^+L")
    End Sub

    Private Sub TbrOpn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TbrOpn.Click
        Dim OpnFil As New OpenFileDialog
        With OpnFil
            .Filter = "All Supported Formats|*.htm;*.rtf;*.txt|" & _
                "Hypertext Markup Language (*.htm)|*.htm|" & _
                "Rich Text Format (*.rtf)|*.rtf|" & _
                "Plain Text Format (*.txt)|*.txt"
            .Title = "Open Document"
            ' The index counts from 1, so 3 selects the Rich Text Format entry.
            .FilterIndex = 3
            If .ShowDialog() = DialogResult.OK Then
                Select Case IO.Path.GetExtension(.FileName).ToUpper
                    Case ".HTM"
                        Dim HtmStr As String = My.Computer.FileSystem.ReadAllText(.FileName)
                        ' HTML is converted to RTF by the helper using the given font and size.
                        RtfBox.Rtf = DotNetSupp.GenRichTextBox.Htm2Rtf(HtmStr, "Times New Roman", 11)
                    Case ".RTF"
                        RtfBox.LoadFile(.FileName, RichTextBoxStreamType.RichText)
                    Case ".TXT"
                        RtfBox.LoadFile(.FileName, RichTextBoxStreamType.PlainText)
                End Select
                ' LstFil is set even for .htm and .txt files, so Save offers that name although it
                ' always writes RTF.
                LstFil = .FileName
                CheckColors()
            End If
        End With
        RtfBox.Focus()
    End Sub

    Private Sub TbrPst_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TbrPst.Click
        RtfBox.Paste()
        RtfBox.Focus()
    End Sub

    Private Sub TbrPre_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        PreDia.ShowDialog()
        RtfBox.Focus()
    End Sub

    Private Sub TbrPrt_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If PrtDia.ShowDialog() = DialogResult.OK Then
            ' The document prints only when the print dialog returns OK.
            PrtDoc.Print()
        End If
    End Sub

    Private Sub TbrPsu_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        PrtDia.ShowDialog()
    End Sub

    Private Sub TbrRed_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TbrRed.Click
        RtfBox.Redo()
        RtfBox.Focus()
    End Sub

    ''' <summary>
    ''' Writes the box as RTF, then adds a grid row unless a row already holds that full path
    ''' (compared in upper case).
    ''' </summary>
    Private Sub TbrSav_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TbrSav.Click
        Dim SavFil As New SaveFileDialog
        With SavFil
            .Filter = "Rich Text Format (*.rtf)|*.rtf"
            .FileName = LstFil
            .Title = "Save Document"
            If .ShowDialog() = DialogResult.OK Then
                RtfBox.SaveFile(.FileName, RichTextBoxStreamType.RichText)
                Dim FndInd As Boolean = False
                Dim ShoNam As String = IO.Path.GetFileNameWithoutExtension(.FileName)
                For FndRow As Integer = 0 To RtfGrd.RowCount - 1
                    If RtfGrd.Item("FilFul", FndRow).Value.ToString.ToUpper = .FileName.ToUpper Then
                        FndInd = True
                        Exit For
                    End If
                Next
                If Not FndInd Then
                    ' IsInit stops the added row, the sort and clearing the current cell from
                    ' loading a file through RowEnter.
                    IsInit = True
                    RtfGrd.Rows.Add(New Object() {ShoNam, .FileName})
                    RtfGrd.Sort(RtfGrd.Columns("FilNam"), System.ComponentModel.ListSortDirection.Ascending)
                    ' After the sort no row is current, so the box keeps the text just saved.
                    RtfGrd.CurrentCell = Nothing
                    IsInit = False
                End If
            End If
        End With
        RtfBox.Focus()
    End Sub

    Private Sub TbrSel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TbrSel.Click
        IsInit = True
        RtfBox.Select(0, Len(RtfBox.Text))
        IsInit = False
        RtfBox.Focus()
    End Sub

    Private Sub TbrUnd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TbrUnd.Click
        RtfBox.Undo()
        RtfBox.Focus()
    End Sub

    ''' <summary>
    ''' Uses a running Word instance through COM or starts a visible one with a new document, then
    ''' copies the whole box to the clipboard and pastes it in Word.
    ''' </summary>
    Private Sub TbrWrd_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Cursor = Cursors.WaitCursor
        Try
            Dim MsObjApp As Object
            Try
                MsObjApp = Runtime.InteropServices.Marshal.GetActiveObject("Word.Application")
            Catch MyErr As Exception
                ' Any failure to reach a running Word instance leads here, which starts a new
                ' instance.
                MsObjApp = Activator.CreateInstance(Type.GetTypeFromProgID("Word.Application"))
                MsObjApp.Application.Visible = True
                MsObjApp.Documents.Add()
            End Try
            DotNetSupp.GenSystem.DoEvents()
            If Not MsObjApp Is Nothing Then
                IsInit = True
                RtfBox.SelectAll()
                IsInit = False
                RtfBox.Copy()
                ' Collapsing the Word selection first makes the paste insert rather than replace
                ' selected text; the late-bound calls resolve at run time.
                MsObjApp.Selection.Collapse(Direction:=1)
                MsObjApp.Selection.Paste()
            End If
        Catch MyErr As Exception
            ' Any error is echoed to the command line and the cursor is still reset below.
            SupExtEditor.EchoString(SupExtEditor.ActEdt, MyErr.ToString, True)
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub AddBul_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AddBul.Click
        ' Bullets and numbering exclude each other, but both may be off.
        If AddLin.Checked Then AddLin.Checked = False
    End Sub

    Private Sub AddLin_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AddLin.Click
        If AddBul.Checked Then AddBul.Checked = False
    End Sub

    ''' <summary>
    ''' The button is disabled and events pumped so the grid redraws during the move; the custom
    ''' order is not saved, since load sorts rows by name again.
    ''' </summary>
    Private Sub OrdMbt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OrdMbt.Click
        OrdMbt.Enabled = False
        DotNetSupp.GenSystem.DoEvents()
        DotNetSupp.GenDataGrid.MoveRowsToBottom(RtfGrd)
        OrdMbt.Enabled = True
        DotNetSupp.GenSystem.DoEvents()
    End Sub

    Private Sub OrdMup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OrdMup.Click
        ' Each of the four move handlers follows the same disable, pump, move, enable, pump order
        ' around its GenDataGrid call.
        OrdMup.Enabled = False
        DotNetSupp.GenSystem.DoEvents()
        DotNetSupp.GenDataGrid.MoveRowsUp(RtfGrd)
        OrdMup.Enabled = True
        DotNetSupp.GenSystem.DoEvents()
    End Sub

    Private Sub OrdMdn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OrdMdn.Click
        OrdMdn.Enabled = False
        DotNetSupp.GenSystem.DoEvents()
        DotNetSupp.GenDataGrid.MoveRowsDown(RtfGrd)
        OrdMdn.Enabled = True
        DotNetSupp.GenSystem.DoEvents()
    End Sub

    Private Sub OrdMtp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OrdMtp.Click
        OrdMtp.Enabled = False
        DotNetSupp.GenSystem.DoEvents()
        DotNetSupp.GenDataGrid.MoveRowsToTop(RtfGrd)
        OrdMtp.Enabled = True
        DotNetSupp.GenSystem.DoEvents()
    End Sub

End Class
