' Fills a settings form when it loads: it applies a dark theme when the editor uses one, lists the
' installed fonts, and reads each option from the registry under the ZalvaVio key, with a default
' when the value is missing. Two grids are filled from ¦-separated data files in the application's
' Data folder. The variable grid gets its name choices from the writable system variables. The Get
' button reads a variable's live value into a row. IsInit is cleared only at the end of loading,
' so change handlers can tell setup from a user's click.
Imports System.IO
Imports System.Text
Imports Bricscad.ApplicationServices
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports Teigha.Runtime
Imports TD
Imports DotNetSupp
Partial Public Class AppSettings
  Inherits System.Windows.Forms.Form

  'Main Form Load
  Private Sub MainForm_Load(sender As System.Object, e As System.EventArgs)

    'Initialize and Set Theme
    If DarkTheme(ActEdt) Then SetDark(Me, AppUseBlu)

    'HTML FONTS
    For Each Fnt As FontFamily In FontFamily.Families
      ' The font list is filled before HtmFnt.Text is set below, so the stored font name can match
      ' an entry.
      HtmFnt.Items.Add(Fnt.Name)
    Next Fnt

    DwgLsp.Checked = CBool(GenRegistry.RegGetValue("ZalvaVio", "AppGenSet", "DwgLsp", False))
    ' CBool accepts both stored forms. "1"/"0" convert through their numeric value and True/False
    ' by name, so LodQks is checked when the value is missing.
    LodQks.Checked = CBool(GenRegistry.RegGetValue("ZalvaVio", "AppGenSet", "LodQks", "1"))

    'Read All Settings
    HtmBrd.Checked = CBool(GenRegistry.RegGetValue("ZalvaVio", "AppGenSet", "HtmBrd", False))
    HtmFnt.Text = CStr(GenRegistry.RegGetValue("ZalvaVio", "AppGenSet", "HtmFnt", "Arial"))
    HtmImg.Value = CDec(GenRegistry.RegGetValue("ZalvaVio", "AppGenSet", "HtmImg", 1.0))
    HtmPad.Text = CStr(GenRegistry.RegGetValue("ZalvaVio", "AppGenSet", "HtmPad", "3"))
    HtmSiz.Text = CStr(GenRegistry.RegGetValue("ZalvaVio", "AppGenSet", "HtmSiz", "2 (10 pt)"))
    IntDat.Checked = CBool(GenRegistry.RegGetValue("ZalvaVio", "AppGenSet", "IntDat", "0"))
    CsvChr.Text = CStr(GenRegistry.RegGetValue("ZalvaVio", "AppGenSet", "CsvChr", ","))
    ' The number picks one of three radio buttons, e.g. 2 checks FltDro. Any other value leaves
    ' all three as the designer set them.
    Dim FltMth As Short = CShort(GenRegistry.RegGetValue("ZalvaVio", "AppGenSet", "FltMth", 1))
    Select Case FltMth
      Case 1 : FltCpy.Checked = True
      Case 2 : FltDro.Checked = True
      Case 3 : FltRec.Checked = True
    End Select
    LnkLok.Checked = CBool(GenRegistry.RegGetValue("ZalvaVio", "AppGenSet", "LnkLok", False))
    LnkRel.Checked = CBool(GenRegistry.RegGetValue("ZalvaVio", "AppGenSet", "LnkRel", True))
    LnkUpd.Checked = CBool(GenRegistry.RegGetValue("ZalvaVio", "AppGenSet", "LnkUpd", False))
    ' Some registry names differ from their controls: BlkPmt feeds BlockPrompt,
    ' BlkXsc/BlkYsc/BlkZsc feed BlkHor/BlkVer/BlkElv, and LeaAli feeds LeaHor. Code that saves
    ' these must use the same registry names.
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

    'Hovering Message
    HovIni.Checked = CBool(GenRegistry.RegGetValue("ZalvaVio", "Hover", "HovIni", False))

    ' Each hover string passes its current AppSupport value as the default, so a missing entry
    ' keeps what the field already held. The results go to shared AppSupport fields, not to
    ' controls on this form.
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

    ' The value chooses between two radio buttons. With no entry the default True checks HovNes.
    If CBool(GenRegistry.RegGetValue("ZalvaVio", "Hover", "UseNes", True)) Then
      HovNes.Checked = True
    Else
      HovPri.Checked = True
    End If

    ' Setting index 0 throws ArgumentOutOfRangeException if HovLst has no items.
    HovLst.SelectedIndex = 0

    'Layer Isolate
    Select Case GenRegistry.RegGetValue("ZalvaVio", "AppGenSet", "IsoMth", 1)
      ' Stored values other than 1 or 2 leave both buttons unchanged.
      Case 1 : LayFrz.Checked = True
      Case 2 : LayOff.Checked = True
    End Select
    ' This option comes from AppDefault, not from the registry.
    LayLit.Checked = AppDefault.LayLitObj

    'Command Layer
    CmdTog.Checked = CBool(GenRegistry.RegGetValue("ZalvaVio", "AppGenSet", "ReaCmdLay", "0"))
    ' Each line of CmdLayer.dat holds two fields joined by ¦. For example, "A¦B" becomes a row
    ' with A and B. Extra fields are dropped, and a line without ¦ throws IndexOutOfRangeException
    ' at FilStr(1), which aborts the rest of the load.
    Dim CmdLayFil As String = My.Application.Info.DirectoryPath & "\Data\CmdLayer.dat"
    If File.Exists(CmdLayFil) Then
      Using sr As New StreamReader(CmdLayFil, Encoding.Default)
        ' Peek returns -1 at the end of the stream, so the loop stops once every line is read. A
        ' missing file simply leaves the grid empty.
        Do While sr.Peek >= 0
          Dim FilStr() As String = sr.ReadLine.Split("¦"c)
          CmdGrd.Rows.Add(New Object() {FilStr(0), FilStr(1)})
        Loop
        sr.Close()
      End Using
    End If

    'Read Settings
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
    ' This is kept as text. It holds the command count that the warning in SavDwg_CheckedChanged
    ' refers to.
    ReaSavCnt.Text = CStr(GenRegistry.RegGetValue("ZalvaVio", "AppGenSet", "ReaSavCnt", "50"))

    'Add Variables to Grid
    Dim VarNam As DataGridViewComboBoxColumn = CType(VarGrd.Columns("_Variable"), DataGridViewComboBoxColumn)
    ' Only variables whose RedOnl is False become combo choices. These items must exist before
    ' rows are loaded from the file below, because a combo cell value missing from Items raises
    ' the grid's DataError.
    For Each KVP As KeyValuePair(Of String, DwgVariables.VariableProperties) In DwgVariables.GetSysVarNames
      If Not KVP.Value.RedOnl Then VarNam.Items.Add(KVP.Key)
    Next

    'Read Variables
    AppPth = My.Application.Info.DirectoryPath
    LodVar.Checked = CBool(GenRegistry.RegGetValue("ZalvaVio", "AppGenSet", "LodVar", False))
    VarFil = AppPth & "\Data\zalvavio.vsf"
    If File.Exists(VarFil) Then
      Using sr As New StreamReader(VarFil, Encoding.Default)
        Do While sr.Peek >= 0
          Dim FilStr() As String = sr.ReadLine.Split("¦"c)
          ' Each line of zalvavio.vsf is split like CmdLayer.dat: variable name, then value. The
          ' same two-field rule applies.
          VarGrd.Rows.Add(New Object() {FilStr(0), FilStr(1)})
        Loop
        sr.Close()
      End Using
    End If

    'Select Specified Tab Page for Highlighting
    If FrmOpt IsNot Nothing AndAlso IsValid(FrmOpt) Then
      DirectCast(TabCon, TabControl).SelectedTab = DirectCast(TabCon, TabControl).TabPages.Item(FrmOpt)
      FrmOpt = ""
    End If

    ' This is cleared last, so CheckedChanged events raised by the assignments above still see
    ' IsInit set and skip the save warning.
    IsInit = False

  End Sub

  'Reader Options
  Private Sub SavDwg_CheckedChanged(sender As System.Object, e As System.EventArgs)
    ' The warning shows only when the box is turned on after loading ends.
    If Not IsInit AndAlso ReaSavDwg.Checked Then MsgBox("" _
    & "Use this option with extreme caution,  " & vbNewLine _
    & "it will save *every* drawing after the" & vbNewLine _
    & "command count is reached, which may" & vbNewLine _
    & "not be desirable!" & vbNewLine _
    & vbNewLine _
    & "It is *highly* recommended that you" & vbNewLine _
    & "turn this option off and restart" & vbNewLine _
    & "AutoCAD before running scripts." & vbNewLine _
    , MsgBoxStyle.Exclamation, "ZalvaVio Save Command Count")
  End Sub

  'Help
  Private Sub ShoHlp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ShoHlp.Click
    Call ShowHelp(ActEdt, "!config")
  End Sub

  'Add
  Private Sub VarAdd_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
    Call RowAdd(VarGrd)
  End Sub

  'Delete
  Private Sub VarDel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
    Call RowDelete(VarGrd)
  End Sub

  'Get
  Private Sub VarGet_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
    If VarGrd.RowCount > 0 Then
      VarGrd.EndEdit()
      Dim VarVal As String = ""
      ' A row with no variable name exits before querying, so the value cell stays as it was.
      If String.IsNullOrEmpty(CStr(VarGrd.Item(0, VarGrd.CurrentRow.Index).Value)) Then Exit Sub
      Dim SysVar As Object = Application.GetSystemVariable(CStr(VarGrd.Item(0, VarGrd.CurrentRow.Index).Value))
      ' Doubles are formatted to 16 significant digits. Strings and whole-number types are
      ' converted with CStr.
      Select Case VarType(SysVar)
        Case VariantType.Double : VarVal = FormatSig(CDbl(SysVar), 16)
        Case VariantType.String, VariantType.Short, VariantType.Integer, VariantType.Long : VarVal = CStr(SysVar)
        ' 8197 is the variant code for an array (8192) of Doubles (5). Two elements give "x,y",
        ' and a third is added when UBound is 2.
        Case 8197 'Array of Doubles
          VarVal = FormatSig(CDbl(SysVar(0)), 16) & "," & FormatSig(CDbl(SysVar(1)), 16)
          If UBound(SysVar) = 2 Then VarVal &= "," & FormatSig(CDbl(SysVar(2)), 16)
        Case Else
          ' Point values are read through late binding on SysVar.X, SysVar.Y and SysVar.Z. The
          ' results are joined with commas in the same way as the arrays.
          If TypeOf SysVar Is Point3d Then
            VarVal = FormatSig(SysVar.X, 16) & "," & FormatSig(SysVar.Y, 16) & "," & FormatSig(SysVar.Z, 16)
          ElseIf TypeOf SysVar Is Point2d Then
            VarVal = FormatSig(SysVar.X, 16) & "," & FormatSig(SysVar.Y, 16)
          Else
            ' After this message VarVal stays empty, so the value cell is cleared below.
            MsgBox("Unrecognized Variable Type - Contact AlreMex!", MsgBoxStyle.Exclamation)
          End If
      End Select
      ' The result goes into column 1 of the current row, replacing what the user typed.
      VarGrd.Item(1, VarGrd.CurrentRow.Index).Value = VarVal
    End If
  End Sub
  Private Sub VarGrd_CellValueChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.DataGridViewCellEventArgs)
    ' Any cell edit marks the variable grid as changed. Other members can use this to tell whether
    ' the grid needs saving.
    VarChg = True
  End Sub

  'Preview
  Private Sub VarPrt_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
    SendToBrowser(VarGrd)
  End Sub

  'Sort
  Private Sub VarSrt_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
    ' Sorts the variable grid on column 0, the variable name.
    Call Sort(VarGrd, 0, "A")
  End Sub

  'Select Image
  Private Sub WipSel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles WipSel.Click
    Dim ImaSel = New OpenFileDialog() With {.Filter = ImageFilters(), .Title = "Select Image File"}
    ' The path is copied only when the dialog returns OK. Cancelling keeps the previous WipImg
    ' text.
    If ImaSel.ShowDialog() = DialogResult.OK Then WipImg.Text = ImaSel.FileName
  End Sub

End Class
