Imports Bricscad.Windows
Imports Bricscad.EditorInput
Imports Bricscad.ApplicationServices
Imports Teigha.DatabaseServices
Imports Teigha.Colors
Imports Teigha.Runtime
Imports System.IO
Imports System.Text
Imports DotNetSupp

Public Class LayLibrarian

    'Set Global Variables

    Private ActFil As String = "" 'Path and filename of active Library
    Private WasChg As Boolean = False 'Was any record changed through an edit
    Private DatBas As Database = Nothing 'Define the current drawing database
    Private TrnAct As Transaction = Nothing 'Define a drawing transaction
    ''' <summary>
    ''' This key is used both as the registry subkey and as the help topic key.
    ''' </summary>
    Private ObjKey As String = "LayTblLib" 'Sub key (below Editor key for command storage in registry)
    Private Const FrmTit As String = "ZalvaVio Layer Librarian"

    Private Sub Accept_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Accept.Click
        'If we are accepting then commit the changes and close with an OK condition
        TrnAct.Commit()
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cancel.Click
        'If we are canceling an updates and close with a Cancel condition
        TrnAct.Abort()
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub ColCol_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ColCol.Click
        ' Each menu item is tied to a column by its Name. Note that ColOff drives the LayOnn
        ' column.
        PrcGrd.Columns("LayCol").Visible = ColCol.Checked
    End Sub

    Private Sub ColDes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ColDes.Click
        PrcGrd.Columns("LayDes").Visible = ColDes.Checked
    End Sub

    Private Sub ColFrz_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ColFrz.Click
        PrcGrd.Columns("LayFrz").Visible = ColFrz.Checked
    End Sub

    Private Sub ColGrp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ColGrp.Click
        PrcGrd.Columns("LayGrp").Visible = ColGrp.Checked
    End Sub

    Private Sub ColOff_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ColOff.Click
        PrcGrd.Columns("LayOnn").Visible = ColOff.Checked
    End Sub

    Private Sub ColLok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ColLok.Click
        PrcGrd.Columns("LayLok").Visible = ColLok.Checked
    End Sub

    Private Sub ColLtp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ColLtp.Click
        PrcGrd.Columns("LayLtp").Visible = ColLtp.Checked
    End Sub

    Private Sub ColLwt_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ColLwt.Click
        PrcGrd.Columns("LayLwt").Visible = ColLwt.Checked
    End Sub

    Private Sub ColPlt_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ColPlt.Click
        PrcGrd.Columns("LayPlt").Visible = ColPlt.Checked
    End Sub

    Private Sub ColTrn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ColTrn.Click
        PrcGrd.Columns("LayTrn").Visible = ColTrn.Checked
    End Sub

    Private Sub CreSel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CreSel.Click
        'Create selected layer(s)

        'Get the selected layer(s)
        Dim AlAray As List(Of Integer) = Selected(PrcGrd)

        'Proceed if there is at least one selected layer
        If AlAray.Count > 0 Then

            'Define layer table and open for write
            Using LayInf As LayerTable = DatBas.LayerTableId.GetObject(OpenMode.ForWrite)

                'Prompt for numeric base
                For Each CurInt As Integer In AlAray
                    Dim LayNam As String = PrcGrd.Item("LayNam", CurInt).Value
                    ' Every "#" in the name is replaced by the entered text. The name keeps its
                    ' "#" if the input is the untouched "#" or fails IsValid.
                    If LayNam.Contains("#") Then
                        Dim BasVal As String = InputBox(LayNam & vbCrLf & vbCrLf & _
                                                        "Enter a numeric value to use for this " & _
                                                        "instance of the number based layer.  " & _
                                                        "The number will be substituted for " & _
                                                        "the # sign before the layer is created.", _
                                                        "Enter Numeric Value", "#")
                        If IsValid(BasVal) And BasVal <> "#" Then
                            LayNam = LayNam.Replace("#", BasVal)
                        End If

                    End If

                    'If the layer doesn't already exist, then create it
                    If Not LayInf.Has(LayNam) Then

                        'Define layer using dispose wrapper
                        Using NewLay As LayerTableRecord = New LayerTableRecord()

                            'Set layer parameters
                            NewLay.Name = LayNam
                            ' The grid stores "On", while the layer record stores the inverse,
                            ' IsOff.
                            NewLay.IsOff = Not PrcGrd.Item("LayOnn", CurInt).Value
                            NewLay.IsFrozen = PrcGrd.Item("LayFrz", CurInt).Value
                            NewLay.IsLocked = PrcGrd.Item("LayLok", CurInt).Value

                            'Deal with color names that need to be dealt with
                            Dim CurCol As String = PrcGrd.Item("LayCol", CurInt).Value
                            Dim NumVal As String
                            Dim ColVal As String

                            ' A value without a comma must be an ACI index string, for example
                            ' "7"; CShort throws on anything else. A comma value must be exactly
                            ' "R,G,B" with each part 0-255, for example "255,0,0". Any other comma
                            ' form leaves the layer at its default color.
                            If CurCol.Contains(",") = False Then           'Layer color is not a RGB 
                                NewLay.Color = Color.FromColorIndex(ColorMethod.ByAci, CShort(CurCol))

                            Else 'Layer color is either a RGB color name ....

                                Dim ColAray As String() = CurCol.Split(","c)
                                If ColAray.Length = 3 Then
                                    NewLay.Color = Color.FromRgb(CByte(CInt(ColAray(0))), CByte(CInt(ColAray(1))), CByte(CInt(ColAray(2))))
                                End If

                            End If

                            'Check to see of the linetype has already been loaded.  If not then try to load it in
                            NumVal = PrcGrd.Item("LayLtp", CurInt).Value
                            Using LinInf As LinetypeTable = DatBas.LinetypeTableId.GetObject(OpenMode.ForRead)
                                ' A linetype not yet in the drawing is loaded from ACAD.LIN. Load
                                ' errors are swallowed, and the Has check below decides the
                                ' outcome.
                                If LinInf.Has(NumVal) = False Then
                                    Try
                                        LinInf.Database.LoadLineTypeFile(NumVal, "ACAD.LIN")
                                    Catch ex As System.Exception
                                    End Try
                                End If
                                ' If the linetype is still missing after the load attempt, the
                                ' layer falls back to Continuous.
                                If LinInf.Has(NumVal) Then
                                    'Able to assign this linetype, then close the linetype object and use it
                                    NewLay.LinetypeObjectId = TrnAct.GetObject(LinInf.Item(NumVal), OpenMode.ForRead).ObjectId
                                Else
                                    'Unable to assign this linetype, then close the linetype object and use default linetype
                                    NewLay.LinetypeObjectId = TrnAct.GetObject(LinInf.Item("Continuous"), OpenMode.ForRead).ObjectId
                                End If
                            End Using

                            'Set the remainder of the layer parameters
                            NewLay.IsPlottable = PrcGrd.Item("LayPlt", CurInt).Value
                            LayInf.Add(NewLay)
                            NewLay.LineWeight = WeightIndex(PrcGrd.Item("LayLwt", CurInt).Value)
                            NewLay.Description = PrcGrd.Item("LayDes", CurInt).Value

                            'Determine transparency
                            ColVal = PrcGrd.Item("LayTrn", CurInt).Value
                            ' A blank value or "0" leaves the new layer at its default
                            ' transparency, and so does any non-numeric text. LoadLibrary turns an
                            ' empty file field into "0", so those rows land here too.
                            If IsValid(ColVal) _
     AndAlso ColVal <> "0" AndAlso IsNumeric(ColVal) Then
                                Dim TrnPer As Integer = ColVal
                                ' Worked example: a grid value of 90 gives 255 * 10 \ 100 = 25,
                                ' and 50 gives 127. The integer division truncates, so 100 -
                                ' TrnPer percent of 255 is rounded down.
                                Dim TrnVal As Byte = 255 * (100 - TrnPer) \ 100
                                NewLay.Transparency = New Teigha.Colors.Transparency(TrnVal)
                            End If

                            'Add to Drawing
                            TrnAct.AddNewlyCreatedDBObject(NewLay, True)

                        End Using

                    End If
                Next

            End Using

        Else
            'Inform user if no rows were selected
            MsgBox("No Rows Selected", vbExclamation, FrmTit)

        End If

    End Sub

    Private Sub FilLod_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles FilLod.Click
        'Open a new library

        'Define open file dialog
        Dim OpnDlg As New System.Windows.Forms.OpenFileDialog With {.Filter = "ZalvaVio Layer Libraries (*.lld)|*.lld", _
                                               .Title = "Select Layer Library", _
                                               .InitialDirectory = My.Application.Info.DirectoryPath & "\Data"}

        'Show dialog and if ok was pressed attempt to open the file indicated
        If OpnDlg.ShowDialog = DialogResult.OK Then
            LoadLibrary(OpnDlg.FileName)
            ' A file rejected by LoadLibrary still reaches these calls, so the grid and group list
            ' are rebuilt from the rows already present.
            UpdateGrid("*")
            UpdateGroups("*")
            PopGrp.Text = "*"
        End If

    End Sub

    Private Sub FilSav_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles FilSav.Click
        'Save an existing library

        'Define save dialog
        Dim SavDlg As New System.Windows.Forms.SaveFileDialog With {.Filter = "ZalvaVio Layer Libraries (*.lld)|*.lld", _
                                               .Title = "Save Layer Library", _
                                               .InitialDirectory = My.Application.Info.DirectoryPath & "\Data"}

        'Show dialog and if ok was pressed attempt to save to the file indicated
        If SavDlg.ShowDialog = DialogResult.OK Then

            'Set cursor to hourglass
            Me.Cursor = Cursors.WaitCursor
            ' DoEvents lets the wait cursor appear before the file is written.
            DoEvents()

            'Get the file path and name
            Dim FilNam As String = SavDlg.FileName

            'Create the file (delete if it already exists)
            Using sw As StreamWriter = New StreamWriter(FilNam, False, System.Text.Encoding.Default)

                'Write Header
                sw.WriteLine("ID")
                ' This title line is the signature that LoadLibrary checks. The version lines
                ' after it are read and ignored on load.
                sw.WriteLine(FrmTit)

                'Write Version
                sw.WriteLine("Version")
                sw.WriteLine("2.0")

                'Add Data
                For X As Integer = 0 To PrcGrd.RowCount - 2
                    ' RowCount - 2 skips the new-row line at the bottom of the grid. Save is only
                    ' enabled when rows can be added, so that line is always present here. Every
                    ' text field has "|" removed because it is the field separator that
                    ' LoadLibrary splits on.
                    sw.Write(PrcGrd.Item("LayNam", X).Value.ToString.Replace("|", ""))                              'Name
                    sw.Write("|")
                    sw.Write(IIf(PrcGrd.Item("LayOnn", X).Value = True, "Y", "N"))                                   'On
                    sw.Write("|")
                    sw.Write(IIf(PrcGrd.Item("LayFrz", X).Value = True, "Y", "N"))                                   'Frozen
                    sw.Write("|")
                    sw.Write(IIf(PrcGrd.Item("LayLok", X).Value = True, "Y", "N"))                                   'Locked
                    sw.Write("|")
                    sw.Write(PrcGrd.Item("LayCol", X).Value.ToString.Replace("|", ""))                              'Color
                    sw.Write("|")
                    sw.Write(PrcGrd.Item("LayLtp", X).Value.ToString.Replace("|", ""))                              'Linetype
                    sw.Write("|")
                    sw.Write(PrcGrd.Item("LayLwt", X).Value.ToString.Replace("|", ""))                              'Lineweight
                    sw.Write("|")
                    sw.Write(IIf(PrcGrd.Item("LayPlt", X).Value = True, "Y", "N"))                                   'Plot Status
                    sw.Write("|")
                    ' The file order puts Plot (field 7) before Transparency (field 8), while the
                    ' grid has them the other way round. LoadLibrary depends on this exact order
                    ' of eleven fields.
                    sw.Write(PrcGrd.Item("LayTrn", X).Value.ToString.Replace("|", ""))                              'Transparency
                    sw.Write("|")
                    sw.Write(PrcGrd.Item("LayDes", X).Value.ToString.Replace("|", ""))                              'Description
                    sw.Write("|")
                    sw.Write(PrcGrd.Item("LayGrp", X).Value.ToString.Replace("|", ""))                              'Group
                    sw.WriteLine()

                Next
                sw.Close()

            End Using

            'Save as active file name
            ActFil = SavDlg.FileName

            'Save as default in registry
            RegPutValue("ZalvaVio", ObjKey, "LibNam", ActFil)

            'Replace Title Bar with name
            Me.Text = FrmTit & " [" & ActFil & "]"
            Me.Cursor = Cursors.Default
            DoEvents()

        End If

    End Sub

    Private Sub GrdClr_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles GrdClr.Click
        ' Only the rows are removed. The active file, the title and the group list stay as they
        ' were.
        PrcGrd.Rows.Clear()
    End Sub

    Private Sub Help_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ShoHlp.Click
        ShowHelp(ActEdt, ObjKey)
    End Sub

    Private Sub LayGrd_CurrentCellDirtyStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles PrcGrd.CurrentCellDirtyStateChanged
        'Initialize new record values
        If PrcGrd.IsCurrentCellDirty Then
            ' This commits a clicked checkbox at once, so its Value already reflects the click
            ' before the cell loses focus.
            PrcGrd.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End If
    End Sub

    Private Sub LayGrd_DefaultValuesNeeded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowEventArgs) Handles PrcGrd.DefaultValuesNeeded
        'Initialize values when new record is being added to this grid

        'Define the new record
        Dim NewRec As DataGridViewRow = e.Row

        'Set the default values
        NewRec.Cells("LayNam").Value = ""
        NewRec.Cells("LayOnn").Value = True
        NewRec.Cells("LayFrz").Value = False
        NewRec.Cells("LayLok").Value = False
        ' The color cell holds either an ACI index string or an "R,G,B" string, as parsed in
        ' CreSel_Click.
        NewRec.Cells("LayCol").Value = "7"
        NewRec.Cells("LayLtp").Value = "Continuous"
        NewRec.Cells("LayLwt").Value = "Default"
        NewRec.Cells("LayPlt").Value = True
        ' The defaults here must match the ones in RecIns_Click. Transparency is stored as the
        ' number 90 here, while loaded rows hold strings.
        NewRec.Cells("LayTrn").Value = 90
        NewRec.Cells("LayDes").Value = ""
        NewRec.Cells("LayGrp").Value = ""

    End Sub

    Private Sub LayGrd_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PrcGrd.MouseDown
        If e.Button = MouseButtons.Right Then
            ' A right click anywhere on the grid opens the column visibility menu.
            Me.TogMnu.Show(PrcGrd, e.Location)
        End If
    End Sub

    Private Sub LoadLibrary(ByVal FilNam As String)
        'Load a new layer library

        'Create stream reader to load file information
        Using sr As StreamReader = New StreamReader(FilNam, System.Text.Encoding.Default)

            'Exit subroutine if we are not looking at a valid layer library
            sr.ReadLine()
            ' The first line is skipped, and the second must equal FrmTit exactly. Renaming FrmTit
            ' therefore stops every existing library from loading. A mismatch leaves the grid
            ' untouched and shows no message.
            If sr.ReadLine <> FrmTit Then Exit Sub

            'Set cursor to hourglass and update screen
            Me.Cursor = Cursors.WaitCursor
            DoEvents()

            'Suspend Layout to speed up processing
            PrcGrd.SuspendLayout()
            ' The grid is cleared only after the header check passes, so a rejected file keeps the
            ' previous rows.
            PrcGrd.Rows.Clear()

            'Read the version label and number lines
            sr.ReadLine()
            ' These two reads discard the "Version" label and its number.
            sr.ReadLine()

            Do While sr.Peek >= 0                                                           'Loop browsing of input file
                Dim CurLin As String = sr.ReadLine
                ' Each data line must split into at least eleven fields, or the indexing below
                ' throws. Extra fields are ignored.
                Dim CurAray() As String = CurLin.Split("|"c)                                'Assign array values
                Dim LayNam As String = CurAray(0)                                           'Layer Name
                ' Only an exact "Y" counts as true. Any other text, including a lowercase "y",
                ' reads as false.
                Dim LayOnn As Boolean = IIf(CurAray(1) = "Y", True, False)                  'On (True), Off (False)
                Dim LayFrz As Boolean = IIf(CurAray(2) = "Y", True, False)                  'Freeze (True)
                Dim LayLok As Boolean = IIf(CurAray(3) = "Y", True, False)                  'Locked (True)
                Dim LayCol As String = CurAray(4)                                           'Color
                Dim LayLtp As String = CurAray(5)                                           'Linetype
                Dim LayLwt As String = CurAray(6)                                           'Lineweight
                Dim LayPlt As Boolean = IIf(CurAray(7) = "Y", True, False)                  'Plot (True), No Plot (False)
                ' An empty transparency is stored as "0", which CreSel treats as no transparency.
                Dim LayTrn As String = IIf(CurAray(8) = "", "0", CurAray(8))                'Transparency
                Dim LayDes As String = CurAray(9)                                           'Description
                Dim LayGrp As String = CurAray(10)                                          'Group Name
                ' These arguments follow the grid column order, where Trans comes before Plot. Do
                ' not reorder them to match the file field order.
                PrcGrd.Rows.Add(LayNam, LayOnn, LayFrz, LayLok, LayCol, LayLtp, LayLwt,
                                LayTrn, LayPlt, LayDes, LayGrp)

            Loop
            sr.Close()

            'Resume layout and rebuild grid
            PrcGrd.ResumeLayout()

            'Initialize variables here
            WasChg = False                                                                  'Initialize changes to false
            ActFil = FilNam                                                                 'Actively used file is now set

            'Save as default in registry
            RegPutValue("ZalvaVio", ObjKey, "LibNam", ActFil)

            'Change form title to show new file name
            Me.Text = FrmTit & " [" & ActFil & "]"
            Me.Cursor = Cursors.Default
            DoEvents()

            'See if the file is read only
            If (GetAttr(FilNam) And FileAttribute.ReadOnly) = FileAttribute.ReadOnly Then

                'Handle the situation where file is read only
                PrcGrd.EditMode = DataGridViewEditMode.EditProgrammatically
                ' A read-only library can still be viewed and used with Create. Rows cannot be
                ' edited, added or deleted, and Save, Add From Drawing and the property buttons
                ' are unavailable.
                PrcGrd.AllowUserToAddRows = False
                PrcGrd.AllowUserToDeleteRows = False
                FilSav.Enabled = False
                RecAdd.Enabled = False
                PrpFrm.Visible = False

            Else

                'Handle situation where file is not read only
                PrcGrd.EditMode = DataGridViewEditMode.EditOnKeystrokeOrF2
                PrcGrd.AllowUserToAddRows = True
                PrcGrd.AllowUserToDeleteRows = True
                FilSav.Enabled = True
                RecAdd.Enabled = True
                PrpFrm.Visible = True

            End If

        End Using

    End Sub

    Private Sub MainForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) _
Handles MyBase.FormClosing

        'Check to see if we have a successful completion of the form.  If so, then record last use information
        If Me.DialogResult = Windows.Forms.DialogResult.OK Then

            ' Column visibility is stored only when the dialog closes with OK. Cancel keeps the
            ' previously stored settings.
            RegPutValue("ZalvaVio", ObjKey, "ColCol", ColCol.Checked)
            RegPutValue("ZalvaVio", ObjKey, "ColDes", ColDes.Checked)
            RegPutValue("ZalvaVio", ObjKey, "ColFrz", ColFrz.Checked)
            RegPutValue("ZalvaVio", ObjKey, "ColGrp", ColGrp.Checked)
            RegPutValue("ZalvaVio", ObjKey, "ColOff", ColOff.Checked)
            RegPutValue("ZalvaVio", ObjKey, "ColLok", ColLok.Checked)
            RegPutValue("ZalvaVio", ObjKey, "ColLtp", ColLtp.Checked)
            RegPutValue("ZalvaVio", ObjKey, "ColLwt", ColLwt.Checked)
            RegPutValue("ZalvaVio", ObjKey, "ColTrn", ColTrn.Checked)
            RegPutValue("ZalvaVio", ObjKey, "ColPlt", ColPlt.Checked)

        End If

        'No matter what we must still dispose the transaction; the document database stays with the host
        TrnAct.Dispose()
        DatBas = Nothing

    End Sub

    Private Sub MainForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) _
Handles MyBase.Load

        'Set the dark/ light theme
        If DarkTheme(ActEdt) Then SetDark(Me, AppSupport.AppUseBlu)

        'Set working database and start transaction
        DatBas = Application.DocumentManager.MdiActiveDocument.Database
        ' This transaction stays open for the life of the dialog. CreSel adds records to it, and
        ' Accept and Cancel end it.
        TrnAct = DatBas.TransactionManager.StartTransaction

        'Set column visibility
        ColCol.Checked = RegGetValue("ZalvaVio", ObjKey, "ColCol", True)
        ColDes.Checked = RegGetValue("ZalvaVio", ObjKey, "ColDes", True)
        ColFrz.Checked = RegGetValue("ZalvaVio", ObjKey, "ColFrz", True)
        ColGrp.Checked = RegGetValue("ZalvaVio", ObjKey, "ColGrp", True)
        ColOff.Checked = RegGetValue("ZalvaVio", ObjKey, "ColOff", True)
        ColLok.Checked = RegGetValue("ZalvaVio", ObjKey, "ColLok", True)
        ColLtp.Checked = RegGetValue("ZalvaVio", ObjKey, "ColLtp", True)
        ColLwt.Checked = RegGetValue("ZalvaVio", ObjKey, "ColLwt", True)
        ColTrn.Checked = RegGetValue("ZalvaVio", ObjKey, "ColTrn", True)
        ColPlt.Checked = RegGetValue("ZalvaVio", ObjKey, "ColPlt", True)

        'Try to get library name
        Dim LibTmp As String = RegGetValue("ZalvaVio", ObjKey, "LibNam", "")

        'Initialize controls here
        If IsValid(LibTmp) Then
            ' The last library is reopened only if its file still exists. Otherwise the grid
            ' starts empty.
            If File.Exists(LibTmp) Then
                LoadLibrary(LibTmp)
                UpdateGrid("*")
                UpdateGroups("*")
                PopGrp.Text = "*"
            End If
        End If

        'Set Columns
        SetColumns()

    End Sub

    Private Sub PrpCol_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PrpCol.Click
        'Bring up a color dialog box to set color
        Dim ColDlg As New Bricscad.Windows.ColorDialog
        ColDlg.SetDialogTabs(Bricscad.Windows.ColorDialog.ColorTabs.ACITab Or Bricscad.Windows.ColorDialog.ColorTabs.TrueColorTab)
        If ColDlg.ShowDialog = Windows.Forms.DialogResult.OK Then
            Dim NewCol As String = ""
            If ColDlg.Color.ColorMethod = ColorMethod.ByAci Then
                NewCol = ColDlg.Color.ColorIndex.ToString
            Else
                ' CreSel reads any color value containing a comma as three R,G,B parts, so this
                ' string must keep that form.
                NewCol = Rgb2Str(ECL2RGB(ColDlg.Color.Red.ToString & "," & ColDlg.Color.Green.ToString & "," & _
                                         ColDlg.Color.Blue.ToString))
            End If
            SetValue("LayCol", NewCol)

        End If
    End Sub

    Private Sub PrpFrz_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PrpFrz.Click
        'Toggle selected rows to frozen
        SetToggle("LayFrz", True)
    End Sub

    Private Sub PrpLok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PrpLok.Click
        'Toggle selected rows to locked        
        SetToggle("LayLok", True)
    End Sub

    Private Sub PrpLtp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PrpLtp.Click
        'Get range of selected commands
        Dim SdlDlg As New LinetypeDialog
        ' ByBlock and ByLayer are excluded because a layer's own linetype cannot be either of
        ' them.
        SdlDlg.IncludeByBlockByLayer = False
        If SdlDlg.ShowDialog = Windows.Forms.DialogResult.OK Then
            Dim ActDwg As Document = Application.DocumentManager.MdiActiveDocument
            Dim ActDab As Database = ActDwg.Database
            Using ActTrn As Transaction = ActDab.TransactionManager.StartTransaction
                Using LinTab As LinetypeTable = ActDab.LinetypeTableId.GetObject(OpenMode.ForRead)
                    Dim ActTyp As LinetypeTableRecord = ActTrn.GetObject(SdlDlg.Linetype,
                                                                          OpenMode.ForRead)
                    SetValue("LayLtp", ActTyp.Name)
                End Using
            End Using
        End If
    End Sub

    Private Sub PrpLwt_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PrpLwt.Click
        EchoString(ActEdt, "Function currently unsupported on this CAD engine !!!", True)
    End Sub

    Private Sub PrpNop_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PrpNop.Click
        'Toggle selected rows to no-plot
        SetToggle("LayPlt", False)
    End Sub

    Private Sub PrpOff_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PrpOff.Click
        'Toggle selected rows to off
        SetToggle("LayOnn", False)
    End Sub

    Private Sub PrpOnn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PrpOnn.Click
        'Toggle selected rows to on
        SetToggle("LayOnn", True)
    End Sub

    Private Sub PrpPlt_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PrpPlt.Click
        'Toggle selected rows to plot
        SetToggle("LayPlt", True)
    End Sub

    Private Sub PrpThw_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PrpThw.Click
        'Toggle selected rows to thawed
        SetToggle("LayFrz", False)
    End Sub

    Private Sub PrpTrn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PrpTrn.Click
        Dim TrnVal As String = InputBox("Enter Desired Value (0-90):", "Set Transparency", "0")
        If IsValid(TrnVal) Then
            If IsNumeric(TrnVal) Then
                Dim TrnInt As Integer = TrnVal
                ' Only 0-90 is accepted. The original text is stored, not the converted integer,
                ' and CreSel converts it again when the layer is created.
                If TrnInt > -1 And TrnInt <= 90 Then
                    SetValue("LayTrn", TrnVal)
                Else
                    MsgBox("Input value outside range 0-90", vbExclamation, Me.Text)
                End If
            End If
        End If
    End Sub

    Private Sub PrpUnl_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PrpUnl.Click
        'Toggle selected rows to unlocked        
        SetToggle("LayLok", False)
    End Sub

    Private Sub RecAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RecAdd.Click

        'Get layer names from database
        Dim LayLst As List(Of String) = LayerListX(False)
        LayLst.Sort()

        'Proceed if layers found
        If LayLst.Count > 1 Then

            'Select layer(s)
            Dim LayVal As String = SelectItem("Select Layer(s)",
                                              ToDictionary(LayLst, ""), True)

            If IsValid(LayVal) Then
                ' Multiple picks come back joined by the broken bar character "¦", not the pipe.
                Dim LayAry As String() = LayVal.Split("¦"c)
                For Each CurRec In LayAry
                    'Make sure there are no duplicates
                    Dim HasStd As Boolean = False
                    ' The duplicate check ignores case and skips the new-row line, so "Walls" and
                    ' "WALLS" count as the same layer.
                    For X As Integer = 0 To PrcGrd.RowCount - 2
                        If PrcGrd.Item("LayNam", X).Value.ToString.ToUpper = CurRec.ToUpper Then
                            HasStd = True
                            Exit For
                        End If
                    Next

                    'If not found, then add layer information to the grid
                    If HasStd = False Then
                        'Create new information saver
                        Dim LayInf As New DsLayerX
                        'Get layer information and split in parts
                        LayerGetX(CurRec, LayInf)
                        'Get field values
                        Dim FinNam As String = CurRec 'Name
                        Dim FinOnn As Boolean = Not LayInf.IsOff 'On (T) / Off (F)
                        Dim FinFrz As Boolean = LayInf.IsFrozen 'Freeze (T) / Thaw (F)
                        Dim FinLok As Boolean = LayInf.IsLocked 'Lock (T) / Unlock (F)
                        Dim FinCol As String 'Color
                        ' Values below 257 are written as an index, with Math.Abs dropping any
                        ' sign. Larger values go through Rgb2Str.
                        If LayInf.Color < 257 Then
                            FinCol = Math.Abs(LayInf.Color).ToString
                        Else
                            FinCol = Rgb2Str(LayInf.Color)
                        End If
                        Dim FinLtp As String = LayInf.Linetype 'Linetype
                        Dim FinLwt As String = WeightToString(LayInf.Lineweight, -1, False) 'Lineweight
                        Dim FinPlt As Boolean = LayInf.IsPlottable 'Plot (T) / No Plot (F)
                        Dim FinDes As String = LayInf.Description 'Description
                        ' The group defaults to the drawing name, for example "Site.dwg" becomes
                        ' "SITE". ToUpper runs first so the ".DWG" replace always matches.
                        Dim FinGrp As String = Application.GetSystemVariable("DWGNAME").ToUpper.Replace(".DWG", "")
                        Dim FinTrn As String = LayInf.Transparency
                        'Add values to grid
                        PrcGrd.Rows.Add(FinNam, FinOnn, FinFrz, FinLok,
                                        FinCol, FinLtp, FinLwt, FinTrn,
                                        FinPlt, FinDes, FinGrp)

                    End If
                Next
            End If
        Else
            MsgBox("No Layers Found", vbExclamation, Me.Text)
        End If

    End Sub

    Private Sub RecDel_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        RowDelete(PrcGrd)
    End Sub

    Private Sub RecIns_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        RowAdd(PrcGrd)

        'Set default values for this row
        Dim NewRec As DataGridViewRow = PrcGrd.Rows(PrcGrd.CurrentCell.RowIndex)
        NewRec.Cells("LayNam").Value = ""
        NewRec.Cells("LayOnn").Value = True
        NewRec.Cells("LayFrz").Value = False
        NewRec.Cells("LayLok").Value = False
        NewRec.Cells("LayCol").Value = "7"
        NewRec.Cells("LayLtp").Value = "Continuous"
        NewRec.Cells("LayLwt").Value = "Default"
        NewRec.Cells("LayPlt").Value = True
        ' These defaults must match LayGrd_DefaultValuesNeeded.
        NewRec.Cells("LayTrn").Value = 90
        NewRec.Cells("LayDes").Value = ""
        NewRec.Cells("LayGrp").Value = ""

    End Sub

    Private Sub RecFnd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RecFnd.Click
        Dim FndStr As String = InputBox("String:", "Find Grid Text", "")
        If IsValid(FndStr) Then

            'Process all rows to find what we need.  Also update selection state
            For X As Integer = 0 To PrcGrd.RowCount - 1
                ' The null test covers the new-row line, whose name is Nothing. Rows that do not
                ' match are deselected, so the selection is replaced rather than extended.
                If PrcGrd.Item("LayNam", X).Value IsNot Nothing AndAlso PrcGrd.Item("LayNam", X).Value.ToString.ToUpper.Contains(FndStr.ToUpper) Then
                    PrcGrd.Rows(X).Selected = True
                Else
                    PrcGrd.Rows(X).Selected = False
                End If
            Next

        End If

    End Sub

    Private Sub RecSrt_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RecSrt.Click
        ' Column 0 is the layer name.
        Sort(PrcGrd, 0, "A")
    End Sub

    Private Sub SetColumns()
        'Save and set parameters for the main data grid
        PrcGrd.Columns("LayCol").Visible = ColCol.Checked
        PrcGrd.Columns("LayDes").Visible = ColDes.Checked
        PrcGrd.Columns("LayFrz").Visible = ColFrz.Checked
        PrcGrd.Columns("LayGrp").Visible = ColGrp.Checked
        PrcGrd.Columns("LayOnn").Visible = ColOff.Checked
        PrcGrd.Columns("LayLok").Visible = ColLok.Checked
        PrcGrd.Columns("LayLtp").Visible = ColLtp.Checked
        PrcGrd.Columns("LayLwt").Visible = ColLwt.Checked
        PrcGrd.Columns("LayTrn").Visible = ColTrn.Checked
        PrcGrd.Columns("LayPlt").Visible = ColPlt.Checked

    End Sub

    Private Sub SetGrp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SetGrp.Click
        ' The filter is applied only on this button, not when the combo text changes.
        UpdateGrid(PopGrp.Text)
    End Sub

    Private Sub SetToggle(ByVal ColNam As String, ByVal NewVal As Boolean)
        'Toggle target column value for selected rows

        'Get range of selected commands
        Dim AlAray As List(Of Integer) = Selected(PrcGrd)

        'Proceed if there is at least one selected command
        If AlAray.Count > 0 Then

            'Modify data grid values
            For Each CurCmd In AlAray
                ' This sets every selected row to NewVal rather than flipping each current value.
                PrcGrd.Item(ColNam, CurCmd).Value = NewVal
            Next

        End If

    End Sub

    Private Sub SetValue(ByVal ColNam As String, ByVal NewVal As String)
        'Set a specified column to a specified value

        'Get range of selected commands
        Dim AlAray As List(Of Integer) = Selected(PrcGrd)

        'Proceed if there is at least one selected command
        If AlAray.Count > 0 Then

            'Modify data grid values
            For Each CurCmd In AlAray
                PrcGrd.Item(ColNam, CurCmd).Value = NewVal
            Next

        End If
    End Sub

    Private Sub UpdateGrid(ByVal GrpNam As String)
        'Filter visible records by group

        'Modify caption
        GrpFrm.Text = "Layer Group [" & GrpNam & "]"

        'Suspend grid layout
        PrcGrd.SuspendLayout()

        'Save and zero out autosize values for widths
        Dim ColArr As New Dictionary(Of String, DataGridViewAutoSizeColumnMode)
        ' Autosize is switched off while rows are shown or hidden so widths are not recalculated
        ' on every change. The saved modes, keyed by column name, are restored afterwards.
        For Each Colmn As DataGridViewColumn In PrcGrd.Columns
            'Add original value to dictionary
            ColArr.Add(Colmn.Name, Colmn.AutoSizeMode)
            'Set column to non-resize
            Colmn.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        Next

        'Evaluate each row
        If GrpNam = "*" Then
            ' "*" shows every row. Any other name shows only rows whose group matches exactly,
            ' with case counted. Rows with an empty group are hidden.
            For X As Integer = 0 To PrcGrd.RowCount - 1
                If Not PrcGrd.Rows(X).IsNewRow Then PrcGrd.Rows(X).Visible = True
            Next
        Else
            ProgressInit(ActEdt, "Applying Filter", PrcGrd.RowCount)
            For X As Integer = 0 To PrcGrd.RowCount - 1
                Dim UseRec As Boolean = False
                Dim CurVal As String = PrcGrd.Item("LayGrp", X).Value
                If CurVal IsNot Nothing Then
                    If IsValid(CurVal) Then
                        If CurVal = GrpNam Then UseRec = True
                    End If
                End If
                If Not PrcGrd.Rows(X).IsNewRow Then PrcGrd.Rows(X).Visible = UseRec
                ProgressBump(ActEdt)
            Next
            ProgressStop(ActEdt)
        End If

        'Restore original value to widths
        For Each Colmn As DataGridViewColumn In PrcGrd.Columns
            'Set column original values
            Colmn.AutoSizeMode = ColArr.Item(Colmn.Name)
        Next

        'Resume grid layout update
        PrcGrd.ResumeLayout()

    End Sub

    Private Sub UpdateGroups(ByVal DefVal As String)

        'Clear out existing values on pulldown list
        PopGrp.Items.Clear()

        'Add default value
        PopGrp.Items.Add("*")

        'Build group names
        For X As Integer = 0 To PrcGrd.RowCount - 1
            ' The loop includes the new-row line, whose group is Nothing and is skipped by the
            ' null test.
            Dim CurVal As String = PrcGrd.Item("LayGrp", X).Value
            If CurVal IsNot Nothing Then
                If IsValid(CurVal) Then
                    ' Items.Contains matches with case counted, so "Site" and "SITE" become two
                    ' entries.
                    If Not PopGrp.Items.Contains(CurVal) Then
                        PopGrp.Items.Add(CurVal)
                    End If
                End If
            End If
        Next

        'Set default value
        PopGrp.Text = DefVal

    End Sub

End Class
