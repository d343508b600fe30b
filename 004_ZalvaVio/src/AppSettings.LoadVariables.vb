' Fills the settings form when it loads and handles the buttons around its variable grid. The Load
' handler applies the theme and lists the installed font families. It then reads each stored
' option from the ZalvaVio sections AppGenSet and Hover into its control, and loads two
' ¦-separated files from the application's Data folder into CmdGrd and VarGrd. Last, it opens a
' tab requested through AppSupport.FrmOpt. IsInit is cleared only at the end of Load, so change
' handlers can tell loading apart from user edits.
Imports System.IO
Imports DotNetSupp

Partial Public Class AppSettings
    Inherits System.Windows.Forms.Form

    Private Sub MainForm_Load(sender As Object, _
                          e As EventArgs) _
                          Handles MyBase.Load

        Dim FntFam As System.Drawing.FontFamily
        ' The theme is applied before any control is filled, so later values land on controls that
        ' are already styled.
        If SupExtEditor.DarkTheme(SupExtEditor.ActEdt) Then GenForms.SetDark(Me, AppSupport.AppUseBlu)
        'Examine each system-level font-family.....
        For Each FntFam In System.Drawing.FontFamily.Families
            'Populate the font combo box.....
            HtmFnt.Items.Add(FntFam.Name)
        Next

        'Retrieve the ZalvaVio General Settings.....
        DwgLsp.Checked = CBool(GenRegistry.RegGetValue("ZalvaVio", "AppGenSet", "DwgLsp", False))
        ' Fallbacks mix Booleans and strings such as "1" or "0"; CBool accepts both, since a
        ' numeric string converts by its value ("1" gives True, "0" gives False).
        LodQks.Checked = CBool(GenRegistry.RegGetValue("ZalvaVio", "AppGenSet", "LodQks", "1"))
        HtmBrd.Checked = CBool(GenRegistry.RegGetValue("ZalvaVio", "AppGenSet", "HtmBrd", False))
        HtmFnt.Text = CStr(GenRegistry.RegGetValue("ZalvaVio", "AppGenSet", "HtmFnt", "Arial"))
        ' CDec is needed because a NumericUpDown Value is a Decimal; the Double fallback 1.0
        ' converts to 1D.
        HtmImg.Value = CDec(GenRegistry.RegGetValue("ZalvaVio", "AppGenSet", "HtmImg", 1.0))
        HtmPad.Text = CStr(GenRegistry.RegGetValue("ZalvaVio", "AppGenSet", "HtmPad", "3"))
        HtmSiz.Text = CStr(GenRegistry.RegGetValue("ZalvaVio", "AppGenSet", "HtmSiz", "2 (10 pt)"))
        IntDat.Checked = CBool(GenRegistry.RegGetValue("ZalvaVio", "AppGenSet", "IntDat", "0"))
        CsvChr.Text = CStr(GenRegistry.RegGetValue("ZalvaVio", "AppGenSet", "CsvChr", ","))
        Dim FltMth As Int16
        ' CShort throws if the stored value is not numeric or lies outside the Int16 range.
        FltMth = CShort(GenRegistry.RegGetValue("ZalvaVio", "AppGenSet", "FltMth", 1))
        ' Each number checks one radio button, 1 for FltCpy, 2 for FltDro, 3 for FltRec; any other
        ' value leaves all three as the designer set them.
        Select Case FltMth
            Case 1
                FltCpy.Checked = True
            Case 2
                FltDro.Checked = True
            Case 3
                FltRec.Checked = True
        End Select

        LnkLok.Checked = CBool(GenRegistry.RegGetValue("ZalvaVio", "AppGenSet", "LnkLok", False))
        LnkRel.Checked = CBool(GenRegistry.RegGetValue("ZalvaVio", "AppGenSet", "LnkRel", True))
        LnkUpd.Checked = CBool(GenRegistry.RegGetValue("ZalvaVio", "AppGenSet", "LnkUpd", False))
        BlockPrompt.Checked = CBool(GenRegistry.RegGetValue("ZalvaVio", "AppGenSet", "BlkPmt", "1"))

        BlkHor.Text = CStr(GenRegistry.RegGetValue("ZalvaVio", "AppGenSet", "BlkXsc", "1.0"))
        BlkVer.Text = CStr(GenRegistry.RegGetValue("ZalvaVio", "AppGenSet", "BlkYsc", "1.0"))
        BlkElv.Text = CStr(GenRegistry.RegGetValue("ZalvaVio", "AppGenSet", "BlkZsc", "1.0"))
        BlkRot.Text = CStr(GenRegistry.RegGetValue("ZalvaVio", "AppGenSet", "BlkRot", "0.0"))

        LeaGrp.Checked = CBool(GenRegistry.RegGetValue("ZalvaVio", "AppGenSet", "LeaGrp", "1"))
        LeaHor.Checked = CBool(GenRegistry.RegGetValue("ZalvaVio", "AppGenSet", "LeaAli", "1"))
        LeaBub.Text = CStr(GenRegistry.RegGetValue("ZalvaVio", "AppGenSet", "LeaBub", "1.3"))
        LeaArr.Text = CStr(GenRegistry.RegGetValue("ZalvaVio", "AppGenSet", "LeaArr", "0.35"))
        LeaPrx.Text = CStr(GenRegistry.RegGetValue("ZalvaVio", "AppGenSet", "LeaPrx", "E:"))
        LeaPry.Text = CStr(GenRegistry.RegGetValue("ZalvaVio", "AppGenSet", "LeaPry", "N:"))
        DisSuf.Text = CStr(GenRegistry.RegGetValue("ZalvaVio", "AppGenSet", "DisSuf", "'"))
        WipImg.Text = CStr(GenRegistry.RegGetValue("ZalvaVio", "AppGenSet", "WipImg", "WIPEOUT.BMP"))

        HovIni.Checked = CBool(GenRegistry.RegGetValue("ZalvaVio", "Hover", "HovIni", False))
        ' In the Hover reads, the last argument is the current AppSupport value rather than a
        ' literal, so a key that is not found keeps whatever AppSupport already held.
        AppSupport.HovArc = CStr(GenRegistry.RegGetValue("ZalvaVio", "Hover", "ArcStr", AppSupport.HovArc))
        AppSupport.HovCir = CStr(GenRegistry.RegGetValue("ZalvaVio", "Hover", "CirStr", AppSupport.HovCir))
        AppSupport.HovFac = CStr(GenRegistry.RegGetValue("ZalvaVio", "Hover", "FacStr", AppSupport.HovFac))
        AppSupport.HovImg = CStr(GenRegistry.RegGetValue("ZalvaVio", "Hover", "ImgStr", AppSupport.HovImg))
        AppSupport.HovIns = CStr(GenRegistry.RegGetValue("ZalvaVio", "Hover", "InsStr", AppSupport.HovIns))
        AppSupport.HovLin = CStr(GenRegistry.RegGetValue("ZalvaVio", "Hover", "LinStr", AppSupport.HovLin))
        AppSupport.HovLwp = CStr(GenRegistry.RegGetValue("ZalvaVio", "Hover", "LwpStr", AppSupport.HovLwp))
        AppSupport.HovMtx = CStr(GenRegistry.RegGetValue("ZalvaVio", "Hover", "MtxStr", AppSupport.HovMtx))
        AppSupport.HovPl2 = CStr(GenRegistry.RegGetValue("ZalvaVio", "Hover", "Pl2Str", AppSupport.HovPl2))
        AppSupport.HovPl3 = CStr(GenRegistry.RegGetValue("ZalvaVio", "Hover", "Pl3Str", AppSupport.HovPl3))
        AppSupport.HovPnt = CStr(GenRegistry.RegGetValue("ZalvaVio", "Hover", "PntStr", AppSupport.HovPnt))
        AppSupport.HovSo3 = CStr(GenRegistry.RegGetValue("ZalvaVio", "Hover", "So3Str", AppSupport.HovSo3))
        AppSupport.HovSpl = CStr(GenRegistry.RegGetValue("ZalvaVio", "Hover", "SplStr", AppSupport.HovSpl))
        AppSupport.HovTbl = CStr(GenRegistry.RegGetValue("ZalvaVio", "Hover", "TblStr", AppSupport.HovTbl))
        AppSupport.HovTxt = CStr(GenRegistry.RegGetValue("ZalvaVio", "Hover", "TxtStr", AppSupport.HovTxt))
        Dim HovMod As Boolean
        ' A True value checks HovNes and anything else checks HovPri, so exactly one of the two
        ' options ends up selected.
        HovMod = CBool(GenRegistry.RegGetValue("ZalvaVio", "Hover", "UseNes", True))
        If HovMod Then
            HovNes.Checked = True
        Else
            HovPri.Checked = True
        End If
        ' Selecting index 0 needs HovLst to hold at least one item, or the assignment throws.
        HovLst.SelectedIndex = 0

        ' The value is compared without conversion, so anything other than 1 or 2 leaves both
        ' LayFrz and LayOff untouched.
        Select Case GenRegistry.RegGetValue("ZalvaVio", "AppGenSet", "IsoMth", 1)
            Case 1
                LayFrz.Checked = True
            Case 2
                LayOff.Checked = True
        End Select
        ' This option comes from AppDefault.LayLitObj rather than from a stored key.
        LayLit.Checked = AppDefault.LayLitObj

        CmdTog.Checked = CBool(GenRegistry.RegGetValue("ZalvaVio", "AppGenSet", "ReaCmdLay", "0"))
        Dim ComKey As String
        ' The path is built from the executable's folder, so the file moves with the installation
        ' rather than with the user profile.
        ComKey = My.Application.Info.DirectoryPath & "\Data\CmdLayer.dat"
        If File.Exists(ComKey) Then
            ' Encoding.Default reads the file in the system's ANSI code page, so the ¦ separator
            ' must be written in that same encoding.
            Dim sR As New StreamReader(ComKey, System.Text.Encoding.Default)
            Dim sLin As String
            Dim sSpl() As String
            Using sR
                Do While sR.Peek >= 0
                    sLin = sR.ReadLine
                    ' Each line must hold at least one ¦, or sSpl(1) throws. Only the first two
                    ' fields are used, so "A¦B¦C" adds the row (A, B).
                    sSpl = sLin.Split("¦"c)
                    CmdGrd.Rows.Add(sSpl(0), sSpl(1))
                Loop
                sR.Close()
            End Using
        End If

        ReaAutSnk.Checked = CBool(GenRegistry.RegGetValue("ZalvaVio", "AppGenSet", "ReaAutSnk", False))
        ReaAutSol.Checked = CBool(GenRegistry.RegGetValue("ZalvaVio", "AppGenSet", "ReaAutSol", False))
        ReaAutImg.Checked = CBool(GenRegistry.RegGetValue("ZalvaVio", "AppGenSet", "ReaAutImg", False))
        ReaAutHat.Checked = CBool(GenRegistry.RegGetValue("ZalvaVio", "AppGenSet", "ReaAutHat", False))
        ReaBlkDuo.Checked = CBool(GenRegistry.RegGetValue("ZalvaVio", "AppGenSet", "ReaBlkDuo", False))
        ReaBlkDus.Checked = CBool(GenRegistry.RegGetValue("ZalvaVio", "AppGenSet", "ReaBlkDus", False))

        ReaLayOut.Checked = CBool(GenRegistry.RegGetValue("ZalvaVio", "AppGenSet", "ReaLayOut", False))
        ReaLayBeg.Checked = CBool(GenRegistry.RegGetValue("ZalvaVio", "AppGenSet", "ReaLayBeg", False))
        ReaLayEnd.Checked = CBool(GenRegistry.RegGetValue("ZalvaVio", "AppGenSet", "ReaLayEnd", False))
        ReaLogMod.Checked = CBool(GenRegistry.RegGetValue("ZalvaVio", "AppGenSet", "ReaLogMod", False))
        ReaUpdMtx.Checked = CBool(GenRegistry.RegGetValue("ZalvaVio", "AppGenSet", "ReaUpdMtx", False))
        ReaSavPur.Checked = CBool(GenRegistry.RegGetValue("ZalvaVio", "AppGenSet", "ReaSavPur", False))
        ReaZomExt.Checked = CBool(GenRegistry.RegGetValue("ZalvaVio", "AppGenSet", "ReaZomExt", False))
        ReaSavDwg.Checked = CBool(GenRegistry.RegGetValue("ZalvaVio", "AppGenSet", "ReaSavDwg", False))
        ReaSavCnt.Text = CStr(GenRegistry.RegGetValue("ZalvaVio", "AppGenSet", "ReaSavCnt", "50"))

        Dim objs As DataGridViewComboBoxColumn
        objs = DirectCast(VarGrd.Columns("_Variable"), DataGridViewComboBoxColumn)
        ' Read-only variables are left out, so the name column offers only variables that can be
        ' set. This list must be filled before the zalvavio.vsf rows are added below, because a
        ' combo cell whose value is not in Items raises the grid's DataError.
        For Each Var As KeyValuePair(Of String, DwgVariables.VariableProperties) In DwgVariables.GetSysVarNames()
            If Not Var.Value.RedOnl Then objs.Items.Add(Var.Key)
        Next

        ' AppPth and VarFil are set as class-level fields rather than locals, so other members of
        ' the partial class can reach the same path.
        AppPth = My.Application.Info.DirectoryPath
        LodVar.Checked = CBool(GenRegistry.RegGetValue("ZalvaVio", "AppGenSet", "LodVar", False))
        VarFil = AppPth & "\Data\zalvavio.vsf"
        If File.Exists(VarFil) Then
            Dim sR As New StreamReader(VarFil, System.Text.Encoding.Default)
            Using sR
                Dim sLin As String
                Dim sSpl() As String
                Do While sR.Peek >= 0
                    sLin = sR.ReadLine
                    sSpl = sLin.Split("¦"c)
                    ' Column 0 is the combo column filled above, so a name in the file that is
                    ' missing from its Items raises the grid's DataError.
                    VarGrd.Rows.Add(sSpl(0), sSpl(1))
                Loop
                sR.Close()
            End Using
        End If

        'If FrmOpt is filled in, it was set by a routine in the commander which has launched this form.....
        If Not AppSupport.FrmOpt Is Nothing AndAlso GenStrings.IsValid(AppSupport.FrmOpt) Then
            'Set the focus on the value specified (usually a subprogram).....
            TabCon.SelectedTab = TabCon.TabPages(AppSupport.FrmOpt)
            ' FrmOpt is cleared after use, so a later opening of the form does not jump to the
            ' same tab again.
            AppSupport.FrmOpt = ""
        End If
        ' Every control is set above while IsInit is still on, so handlers such as
        ' SavDwg_CheckedChanged stay silent during loading.
        IsInit = False
    End Sub

    Private Sub SavDwg_CheckedChanged(sender As Object, e As EventArgs) Handles ReaSavDwg.CheckedChanged
        ' The warning appears only when a user turns the option on, not when it is turned off or
        ' restored during Load.
        If Not IsInit AndAlso ReaSavDwg.Checked Then
            Dim Msg As String
            Msg = ""
            Msg = Msg & "Use this option with extreme caution,  " & vbCrLf
            Msg = Msg & "it will save *every* drawing after the" & vbCrLf
            Msg = Msg & "command count is reached, which may" & vbCrLf
            Msg = Msg & "not be desirable!" & vbCrLf
            Msg = Msg & "" & vbCrLf
            Msg = Msg & "It is *highly* recommended that you" & vbCrLf
            Msg = Msg & "turn this option off and restart" & vbCrLf
            Msg = Msg & "AutoCAD before running scripts." & vbCrLf
            MsgBox(Msg, MsgBoxStyle.Exclamation, "ZalvaVio Save Command Count")
        End If
    End Sub

    Private Sub ShoHlp_Click(sender As Object, e As EventArgs) Handles ShoHlp.Click
        SupExtEditor.ShowHelp(SupExtEditor.ActEdt, "!config")
    End Sub

    Private Sub VarAdd_Click(sender As Object, e As EventArgs) Handles VarAdd.Click
        GenDataGrid.RowAdd(VarGrd)
    End Sub

    Private Sub VarDel_Click(sender As Object, e As EventArgs) Handles VarDel.Click
        GenDataGrid.RowDelete(VarGrd)
    End Sub

    Private Sub VarGet_Click(sender As Object, e As EventArgs) Handles VarGet.Click
        ' An empty grid has no current row to read or fill, so the method leaves at once.
        If VarGrd.RowCount <= 0 Then Exit Sub
        ' EndEdit commits a name still being typed, so the value read next is the one shown in the
        ' cell.
        VarGrd.EndEdit()
        Dim VarNam As String
        Dim SysVal As Object
        Dim VarTyp As VariantType
        Dim VarVal As String
        VarVal = ""
        VarNam = CStr(VarGrd.Item(0, VarGrd.CurrentRow.Index).Value)
        If String.IsNullOrEmpty(VarNam) Then Exit Sub
        ' Application.GetSystemVariable returns a boxed value whose runtime type picks the branch
        ' below.
        SysVal = Autodesk.AutoCAD.ApplicationServices.Application.GetSystemVariable(VarNam)
        VarTyp = VarType(SysVal)
        ' Doubles are formatted to 16 significant digits through GenFormat.FormatSig, so a stored
        ' value can be read back without losing precision.
        If VarTyp = VariantType.Double Then
            VarVal = GenFormat.FormatSig(CDbl(SysVal), 16)
        ElseIf VarTyp = VariantType.Short OrElse VarTyp = VariantType.Long OrElse VarTyp = VariantType.String OrElse VarTyp = VariantType.Integer Then
            VarVal = CStr(SysVal)
        ElseIf VarTyp = (VariantType.Array Or VariantType.Double) Then
            VarVal = GenFormat.FormatSig(CDbl(SysVal(0)), 16) & "," & GenFormat.FormatSig(CDbl(SysVal(1)), 16)
            If UBound(CType(SysVal, System.Array), 1) = 2 Then VarVal = VarVal & "," & GenFormat.FormatSig(CDbl(SysVal(2)), 16)
        ElseIf TypeOf SysVal Is Autodesk.AutoCAD.Geometry.Point3d Then
            Dim Pt3 As Autodesk.AutoCAD.Geometry.Point3d = DirectCast(SysVal, Autodesk.AutoCAD.Geometry.Point3d)
            VarVal = GenFormat.FormatSig(Pt3.X, 16) & "," & GenFormat.FormatSig(Pt3.Y, 16) & "," & GenFormat.FormatSig(Pt3.Z, 16)
        ElseIf TypeOf SysVal Is Autodesk.AutoCAD.Geometry.Point2d Then
            Dim Pt2 As Autodesk.AutoCAD.Geometry.Point2d = DirectCast(SysVal, Autodesk.AutoCAD.Geometry.Point2d)
            VarVal = GenFormat.FormatSig(Pt2.X, 16) & "," & GenFormat.FormatSig(Pt2.Y, 16)
        Else
            ' On this branch VarVal stays empty, and the line after the If still writes it, which
            ' clears the value cell.
            MsgBox("Unrecognized Variable Type - Contact AlreMex!", MsgBoxStyle.Exclamation)
        End If
        ' The result goes to column 1 of the row that was current when the method started, beside
        ' the name it was read for.
        VarGrd.Item(1, VarGrd.CurrentRow.Index).Value = VarVal
    End Sub

    Private Sub VarGrd_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles VarGrd.CellValueChanged
        ' VarChg only marks that a cell changed; nothing here compares the new value with the old
        ' one.
        VarChg = True
    End Sub

    Private Sub VarPrt_Click(sender As Object, e As EventArgs) Handles VarPrt.Click
        SupExtDataGrid.SendToBrowser(VarGrd)
    End Sub

    Private Sub VarSrt_Click(sender As Object, e As EventArgs) Handles VarSrt.Click
        ' Column 0 holds the variable names, so the rows are sorted by name, with "A" passed as
        ' the sort direction.
        GenDataGrid.Sort(VarGrd, 0, "A")
    End Sub

    Private Sub WipSel_Click(sender As Object, e As EventArgs) Handles WipSel.Click
        Dim ImgOpn As New OpenFileDialog
        ImgOpn.Filter = GenImage.ImageFilters()
        ImgOpn.Title = "Select Image File"
        ' A cancelled dialog leaves WipImg unchanged, so the earlier image path is kept.
        If ImgOpn.ShowDialog = DialogResult.OK Then
            WipImg.Text = ImgOpn.FileName
        End If
    End Sub

End Class
