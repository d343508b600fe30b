' Runs the settings and results side of the drawing processor dialog. On load it either trims the
' tab control to the one task named by FrmOpt or keeps every tab. It then restores each option
' from the registry and fills the save-format list. ParametersSave writes the same keys back on
' Start and on close. StartStop clears earlier results, sets PrcAct and runs DoProcess; for
' Blocks, BlocksFinalize then turns BlocksCntDic and BlocksDatLst into the count grid and the
' block selector, and the detail grid is rebuilt from BlocksDatLst whenever the selector changes.
Imports Bricscad.Colors
Imports Bricscad.EditorInput
Imports Bricscad.Runtime
Imports Teigha.Runtime
Imports System.Windows.Forms
Imports Bricscad.PlottingServices
Imports Bricscad.ApplicationServices
Imports HostMgd.ApplicationServices
Imports HostMgd.EditorInput
Imports HostMgd.Windows
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports ZalvaVio.SupExtDatabase
Imports ZalvaVio.SupExtDynamicBlockReferenceProperty
Imports ZalvaVio.ToolPak
Imports Bricscad.Windows
Imports Teigha.Windows
Imports DotNetSupp

Partial Public Class DwgProcess
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The warning is shown only while IsInit is False, which Load sets as its very last step,
    ''' after it has already put the stored format into DwgVer.Text.
    ''' </summary>
    Private Sub DwgVer_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles DwgVer.SelectedIndexChanged
        If IsInit = False Then
            If DwgVer.Text <> "Current" Then
                MsgBox("" & "Important Consideration" & vbCr &
                       vbCr & "Depending on the CAD engine and version," & vbCr &
                       "if the designated save format is not set to" & vbCr &
                       "'Current', the drawing thumbnail preview" & vbCr &
                       "may be lost in the process of saving!" & vbCr, vbInformation, "ZalvaVio Message")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Settings are written on every close, including closes by Escape. FrmOpt is then cleared,
    ''' because Load, ShoHlp and StartStop all read it to choose between single-task and multi-task
    ''' behaviour.
    ''' </summary>
    Private Sub MainForm_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ParametersSave()
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", "AppGenSet", "SavVer", DwgVer.Text)
        FrmOpt = ""
    End Sub

    ''' <summary>
    ''' Escape pressed in a child control reaches this handler only because Load turns on
    ''' KeyPreview.
    ''' </summary>
    Private Sub MainForm_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = System.Windows.Forms.Keys.Escape Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Order matters here: tabs are trimmed and controls disabled first, then stored settings are
    ''' loaded, and IsInit is cleared last so the save-format handler stays quiet while the stored
    ''' value is set.
    ''' </summary>
    Private Sub MainForm_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        If DarkTheme(ActEdt()) = True Then
            DotNetSupp.GenForms.SetDark(Me, AppUseBlu)
        End If
        If IsValid(FrmOpt) = True Then
            ' Only the page whose caption equals FrmOpt is kept; in multi-task mode every page
            ' stays.
            For Each tp As TabPage In TabCon.TabPages
                If tp.Text <> FrmOpt Then
                    TabCon.TabPages.Remove(tp)
                End If
            Next
            ' These three tasks get the general backup, PreDat, log, label and save-version
            ' controls disabled. Other single-task modes leave them enabled.
            Select Case FrmOpt
                Case "Blocks", "Extract", "Tables"
                    DwgBak.Enabled = False
                    PreDat.Enabled = False
                    CreLog.Enabled = False
                    DwgLab.Enabled = False
                    DwgVer.Enabled = False
            End Select
            ' Pages are looked up by name, and the name must be the caption with a leading
            ' underscore: the caption "Blocks" has to match a page named "_Blocks".
            TabCon.SelectedTab = TabCon.TabPages("_" & FrmOpt)
            ' The kept tab is already selected, so Selecting does not fire for it. It is raised
            ' here so the SetVar variable list is filled.
            If FrmOpt = "SetVar" Then
                TabCon_Selecting(TabCon, New System.Windows.Forms.TabControlCancelEventArgs(TabCon.SelectedTab, TabCon.SelectedIndex, False, System.Windows.Forms.TabControlAction.Selecting))
            End If
            ' The task name is appended to the form title. CmdFrm is disabled, and the task
            ' becomes the only entry in CmdLst.
            Me.Text &= FrmOpt
            CmdFrm.Enabled = False
            CmdLst.Items.Add(FrmOpt)
        Else
            Me.Text &= "Processor"
        End If
        ' PrpFieldCheck is called directly with no sender or arguments, before the stored settings
        ' are applied.
        PrpFieldCheck(Nothing, Nothing)
        ParametersLoad()
        RepObjTyp.Text = "*"
        StaCmd.Text = "Import"
        ' These three general options are read here rather than in ParametersLoad, but
        ' ParametersSave still writes them back under AppGenSet.
        DwgBak.Checked = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", "AppGenSet", "DwgBak", True)
        PreDat.Checked = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", "AppGenSet", "PreDat", False)
        CreLog.Checked = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", "AppGenSet", "CreLog", False)
        ' "Current" is always the first choice, followed by the formats SaveFormats returns for
        ' the active editor. The stored choice is applied only after the list is filled.
        DwgVer.Items.Add("Current")
        DwgVer.Items.AddRange(SaveFormats(ActEdt).ToArray)
        DwgVer.Text = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", "AppGenSet", "SavVer", "Current")
        Me.KeyPreview = True
        OvrBar.Value = 0
        ' From this point on, picking a non-"Current" format shows the thumbnail warning.
        IsInit = False
    End Sub

    Private Sub MainForm_Resize(sender As System.Object, e As System.EventArgs) Handles Me.Resize
        ' Keeps the progress bar 6 pixels narrower than the status strip whenever the form is
        ' resized.
        OvrBar.Width = Status.Width - 6
    End Sub

    Private Sub ShoHlp_Click(sender As System.Object, e As System.EventArgs) Handles ShoHlp.Click
        If IsValid(FrmOpt) = True Then
            ' In single-task mode the help page is named after the running command taken from
            ' CMDNAMES, so a command X opens "X.htm". Otherwise the general multi-task page is
            ' shown.
            Dim cmd As String = Bricscad.ApplicationServices.Application.GetSystemVariable("CMDNAMES")
            ShowHelp(ActEdt(), cmd & ".htm")
        Else
            ShowHelp(ActEdt, "DwgPrcMul.htm")
        End If
    End Sub

    ''' <summary>
    ''' The same button starts and stops work, depending on PrcAct. Starting saves the settings,
    ''' checks that the chosen task has input, clears earlier results and runs DoProcess on the UI
    ''' thread. The stop branch only resets the caption and PrcAct.
    ''' </summary>
    Private Sub StartStop_Click(sender As System.Object, e As System.EventArgs) Handles StartStop.Click
        If PrcAct = False Then
            ParametersSave()
            Dim prcok As Boolean = True
            ' Only these five tasks are checked for empty input. Any other FrmOpt value, including
            ' an empty one, always proceeds.
            Select Case FrmOpt
                Case "Rename"
                    If RenGrd.RowCount = 0 Then
                        prcok = False
                    End If
                Case "Repath"
                    If RepathPrcGrd.RowCount = 0 Then
                        prcok = False
                    End If
                Case "Replace"
                    ' Replace is judged by its ReplaceData collection rather than by a grid row
                    ' count.
                    If ReplaceData.Count = 0 Then
                        prcok = False
                    End If
                Case "SetVar"
                    If VarGrd.RowCount = 0 Then
                        prcok = False
                    End If
                Case "States"
                    If StaGrd.RowCount = 0 Then
                        prcok = False
                    End If
            End Select
            If prcok = True Then
                ' Results from the previous run are cleared first so counts, block records and
                ' table rows do not pile up across runs.
                BlocksCntDic.Clear()
                BlocksDatLst.Clear()
                BlocksCntGrd.Rows.Clear()
                BlocksDetGrd.Columns.Clear()
                BlocksDetGrd.Rows.Clear()
                ExtractResults.Clear()
                StartStop.Text = "Stop"
                TablesDatLst.Clear()
                TablesResGrd.Rows.Clear()
                PrcAct = True
                ' DoEvents lets the "Stop" caption paint before DoProcess blocks the form.
                DoEvents()
                DoProcess()
                ' Only Blocks needs a post-step: DoProcess fills BlocksCntDic and BlocksDatLst,
                ' and BlocksFinalize moves them into the grids.
                If FrmOpt = "Blocks" Then
                    BlocksFinalize()
                    BlocksDetSel.Enabled = True
                End If
                TablesObjTyp.Enabled = True
                StartStop.Text = "Start"
                PrcAct = False
                DoEvents()
            Else
                MsgBox("Nothing To Do", MsgBoxStyle.Exclamation)
            End If
        Else
            StartStop.Text = "Start"
            PrcAct = False
            DoEvents()
        End If
    End Sub

    ''' <summary>
    ''' Fills the VarNam combo column the first time the SetVar tab is entered, and only once per
    ''' form instance through VarFil. Every public property name of ActDbs's runtime type is
    ''' upper-cased and sorted, so a property named Abc is listed as "ABC".
    ''' </summary>
    Private Sub TabCon_Selecting(sender As Object, e As System.Windows.Forms.TabControlCancelEventArgs) Handles TabCon.Selecting
        If e.TabPage.Text = "SetVar" Then
            If VarFil = False Then
                Dim VarNam As System.Windows.Forms.DataGridViewComboBoxColumn = VarGrd.Columns("VarNam")
                Dim dbcol As New List(Of String)
                For Each pi As Reflection.PropertyInfo In ActDbs.GetType.GetProperties()
                    Try
                        dbcol.Add(pi.Name.ToUpper)
                    Catch ex As Exception
                    End Try
                Next
                dbcol.Sort()
                For Each prp In dbcol
                    VarNam.Items.Add(prp)
                Next
                VarFil = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each key is read from the same section and name that ParametersSave writes, so both lists
    ''' must be changed together when an option is added. PurExc and PurInc are text values; every
    ''' other entry is a checkbox state.
    ''' </summary>
    Private Sub ParametersLoad()
        ExtTxt.Checked = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", "DwgExt", "ExtTxt", True)
        ExtMtx.Checked = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", "DwgExt", "ExtMtx", True)
        ExtAtt.Checked = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", "DwgExt", "ExtAtt", True)
        ExtDim.Checked = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", "DwgExt", "ExtDim", False)
        ExtLea.Checked = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", "DwgExt", "ExtLea", False)
        ExtTbl.Checked = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", "DwgExt", "ExtTbl", False)
        ExtTit.Checked = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", "DwgExt", "ExtTit", False)
        ExtSub.Checked = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", "DwgExt", "ExtSub", False)
        ExtAut.Checked = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", "DwgExt", "ExtAut", False)
        ExtKey.Checked = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", "DwgExt", "ExtKey", False)
        ExtCom.Checked = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", "DwgExt", "ExtCom", False)
        ExtLsb.Checked = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", "DwgExt", "ExtLsb", False)
        ExtRev.Checked = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", "DwgExt", "ExtRev", False)
        ExtCus.Checked = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", "DwgExt", "ExtCus", False)

        PurAid.Checked = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", "DwgPur", "PurAid", False)
        PurAll.Checked = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", "DwgPur", "PurAll", False)
        PurAnn.Checked = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", "DwgPur", "PurAnn", False)
        PurBlk.Checked = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", "DwgPur", "PurBlk", False)
        PurDic.Checked = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", "DwgPur", "PurDic", False)
        PurDim.Checked = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", "DwgPur", "PurDim", False)
        PurDot.Checked = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", "DwgPur", "PurDot", False)
        PurExc.Text = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", "DwgPur", "PurExc", "ACAD*,AcDb*")
        PurGrp.Checked = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", "DwgPur", "PurGrp", False)
        PurInc.Text = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", "DwgPur", "PurInc", "")
        PurLay.Checked = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", "DwgPur", "PurLay", False)
        PurLmn.Checked = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", "DwgPur", "PurLmn", False)
        PurLtp.Checked = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", "DwgPur", "PurLtp", False)
        PurPcf.Checked = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", "DwgPur", "PurPcf", False)
        PurSpc.Checked = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", "DwgPur", "PurSpc", True)
        PurSty.Checked = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", "DwgPur", "PurSty", False)
        PurUcs.Checked = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", "DwgPur", "PurUcs", False)
        PurVue.Checked = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", "DwgPur", "PurVue", False)
        PurEmp.Checked = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", "DwgPur", "PurEmp", True)
        PurZer.Checked = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", "DwgPur", "PurZer", False)
        PurFlt.Checked = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", "DwgPur", "PurFlt", False)
        PurSta.Checked = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", "DwgPur", "PurSta", False)
        PurBla.Checked = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", "DwgPur", "PurBla", False)
        PurDep.Checked = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", "DwgPur", "PurDep", False)

        RedAtt.Checked = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", "DwgRed", "RedAtt", False)
        RedPos.Checked = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", "DwgRed", "RedPos", False)
        RedWid.Checked = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", "DwgRed", "RedWid", False)

        'Option not supported on BricsCAD
        PurDot.Checked = False
        ' These three options are forced off after loading, which overrides any stored True. The
        ' next ParametersSave then stores False for them.
        PurDot.Enabled = False
        PurFlt.Checked = False
        PurFlt.Enabled = False
        PurSta.Checked = False
        PurSta.Enabled = False
    End Sub

    ''' <summary>
    ''' Writes every option under the DwgExt, DwgPur, DwgRed and AppGenSet sections. The save-format
    ''' choice is not included; it is written only on close.
    ''' </summary>
    Private Sub ParametersSave()
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", "DwgExt", "ExtTxt", ExtTxt.Checked)
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", "DwgExt", "ExtMtx", ExtMtx.Checked)
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", "DwgExt", "ExtAtt", ExtAtt.Checked)
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", "DwgExt", "ExtDim", ExtDim.Checked)
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", "DwgExt", "ExtLea", ExtLea.Checked)
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", "DwgExt", "ExtTbl", ExtTbl.Checked)
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", "DwgExt", "ExtTit", ExtTit.Checked)
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", "DwgExt", "ExtSub", ExtSub.Checked)
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", "DwgExt", "ExtAut", ExtAut.Checked)
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", "DwgExt", "ExtKey", ExtKey.Checked)
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", "DwgExt", "ExtCom", ExtCom.Checked)
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", "DwgExt", "ExtLsb", ExtLsb.Checked)
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", "DwgExt", "ExtRev", ExtRev.Checked)
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", "DwgExt", "ExtCus", ExtCus.Checked)

        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", "DwgPur", "PurAid", PurAid.Checked)
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", "DwgPur", "PurAll", PurAll.Checked)
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", "DwgPur", "PurAnn", PurAnn.Checked)
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", "DwgPur", "PurBlk", PurBlk.Checked)
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", "DwgPur", "PurDic", PurDic.Checked)
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", "DwgPur", "PurDim", PurDim.Checked)
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", "DwgPur", "PurDot", PurDot.Checked)
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", "DwgPur", "PurExc", PurExc.Text)
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", "DwgPur", "PurGrp", PurGrp.Checked)
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", "DwgPur", "PurInc", PurInc.Text)
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", "DwgPur", "PurLay", PurLay.Checked)
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", "DwgPur", "PurLmn", PurLmn.Checked)
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", "DwgPur", "PurLtp", PurLtp.Checked)
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", "DwgPur", "PurPcf", PurPcf.Checked)
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", "DwgPur", "PurSpc", PurSpc.Checked)
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", "DwgPur", "PurSty", PurSty.Checked)
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", "DwgPur", "PurUcs", PurUcs.Checked)
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", "DwgPur", "PurVue", PurVue.Checked)
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", "DwgPur", "PurEmp", PurEmp.Checked)
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", "DwgPur", "PurZer", PurZer.Checked)
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", "DwgPur", "PurFlt", PurFlt.Checked)
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", "DwgPur", "PurSta", PurSta.Checked)
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", "DwgPur", "PurBla", PurBla.Checked)
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", "DwgPur", "PurDep", PurDep.Checked)

        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", "DwgRed", "RedAtt", RedAtt.Checked)
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", "DwgRed", "RedPos", RedPos.Checked)
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", "DwgRed", "RedWid", RedWid.Checked)

        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", "AppGenSet", "DwgBak", DwgBak.Checked)
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", "AppGenSet", "PreDat", PreDat.Checked)
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", "AppGenSet", "CreLog", CreLog.Checked)
    End Sub

    ''' <summary>
    ''' Builds one count-grid row per BlocksCntDic entry as key and value. The selector gets each
    ''' distinct block name, taken as the first "¦" field of a BlocksDatLst record and kept in
    ''' first-seen order.
    ''' </summary>
    Private Sub BlocksFinalize()
        BlocksCntGrd.Rows.Clear()
        For Each kvp In BlocksCntDic
            BlocksCntGrd.Rows.Add(kvp.Key, kvp.Value)
        Next
        ' Clearing CurrentCell leaves the grid with no row preselected.
        BlocksCntGrd.CurrentCell = Nothing
        BlocksDetSel.Items.Clear()
        For Each element In BlocksDatLst
            ' A record looks like "Door¦Width§900¦Tag§D1", so buf(0) is the block name "Door".
            Dim buf As String() = element.Split("¦")
            If BlocksDetSel.Items.Contains(buf(0)) = False Then
                BlocksDetSel.Items.Add(buf(0))
            End If
        Next
        BlocksDetGrd.CurrentCell = Nothing
    End Sub

    ''' <summary>
    ''' Each export button hands the whole count grid to a shared helper, so the output is whatever
    ''' BlocksFinalize last wrote.
    ''' </summary>
    Private Sub BlocksCntCpy_Click(sender As Object, e As EventArgs) Handles BlocksCntCpy.Click
        DotNetSupp.GenDataGrid.Copy(BlocksCntGrd)
    End Sub

    Private Sub BlocksCntSav_Click(sender As Object, e As EventArgs) Handles BlocksCntSav.Click
        DotNetSupp.GenDataGrid.SendToFile(BlocksCntGrd)
    End Sub

    Private Sub BlocksCntPrt_Click(sender As Object, e As EventArgs) Handles BlocksCntPrt.Click
        SupExtDataGrid.SendToBrowser(BlocksCntGrd)
    End Sub

    Private Sub BlocksCntTbl_Click(sender As Object, e As EventArgs) Handles BlocksCntTbl.Click
        SupExtDataGrid.SendToTable(BlocksCntGrd)
    End Sub

    Private Sub BlocksCntExl_Click(sender As Object, e As EventArgs) Handles BlocksCntExl.Click
        DotNetSupp.GenDataGrid.SendToExcel(BlocksCntGrd, False)
    End Sub

    Private Sub BlocksCntWrd_Click(sender As Object, e As EventArgs) Handles BlocksCntWrd.Click
        DotNetSupp.GenDataGrid.SendToWord(BlocksCntGrd, False)
    End Sub

    ''' <summary>
    ''' Rebuilds the detail grid from scratch for the chosen block. Each matching record becomes one
    ''' row, and a column is made the first time a field name appears. For example, "Door¦Width§900"
    ''' and "Door¦Tag§D1" produce the columns BlockName, Width and Tag; row 1 has only Width=900 and
    ''' row 2 has only Tag=D1.
    ''' </summary>
    Private Sub BlocksDetSel_SelectedIndexChanged(sender As Object, e As EventArgs) Handles BlocksDetSel.SelectedIndexChanged
        Dim curidx As Int32
        ' Layout is suspended while columns and rows are added one by one, and resumed at the end.
        BlocksDetGrd.SuspendLayout()
        BlocksDetGrd.Rows.Clear()
        BlocksDetGrd.Columns.Clear()
        For Each element In BlocksDatLst
            Dim buf As String() = element.Split("¦")
            If buf(0) = BlocksDetSel.Text Then
                ' Column keys carry a leading underscore and headers show the plain name, matching
                ' the convention used for the tab pages.
                If BlocksDetGrd.Columns.Contains("_BlockName") = False Then
                    BlocksDetGrd.Columns.Add("_BlockName", "BlockName")
                    BlocksDetGrd.Columns(BlocksDetGrd.ColumnCount - 1).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
                End If
                BlocksDetGrd.Rows.Add()
                curidx = BlocksDetGrd.RowCount - 1
                BlocksDetGrd("_BlockName", curidx).Value = BlocksDetSel.Text
                For idx As Int16 = 1 To buf.Length - 1
                    ' Each field part must contain "§", because dat(1) is read unconditionally. If
                    ' a value itself contains "§", only the text before that character is shown.
                    Dim dat As String() = buf(idx).Split("§")
                    Dim fld As String = dat(0)
                    Dim vle As String = dat(1)
                    If BlocksDetGrd.Columns.Contains("_" & fld) = False Then
                        BlocksDetGrd.Columns.Add("_" & fld, fld)
                        BlocksDetGrd.Columns(BlocksDetGrd.ColumnCount - 1).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
                    End If
                    BlocksDetGrd("_" & fld, curidx).Value = vle
                Next
            End If
        Next
        BlocksDetGrd.ResumeLayout()
    End Sub

    ''' <summary>
    ''' The detail exports cover only the block currently chosen in BlocksDetSel, since the grid
    ''' holds nothing else.
    ''' </summary>
    Private Sub BlocksDetCpy_Click(sender As Object, e As EventArgs) Handles BlocksDetCpy.Click
        DotNetSupp.GenDataGrid.Copy(BlocksDetGrd)
    End Sub

    Private Sub BlocksDetSav_Click(sender As Object, e As EventArgs) Handles BlocksDetSav.Click
        DotNetSupp.GenDataGrid.SendToFile(BlocksDetGrd)
    End Sub

    Private Sub BlocksDetPrt_Click(sender As Object, e As EventArgs) Handles BlocksDetPrt.Click
        SupExtDataGrid.SendToBrowser(BlocksDetGrd)
    End Sub

    Private Sub BlocksDetTbl_Click(sender As Object, e As EventArgs) Handles BlocksDetTbl.Click
        SupExtDataGrid.SendToTable(BlocksDetGrd)
    End Sub

    Private Sub BlocksDetExl_Click(sender As Object, e As EventArgs) Handles BlocksDetExl.Click
        DotNetSupp.GenDataGrid.SendToExcel(BlocksDetGrd, False)
    End Sub

    Private Sub BlocksDetWrd_Click(sender As Object, e As EventArgs) Handles BlocksDetWrd.Click
        DotNetSupp.GenDataGrid.SendToWord(BlocksDetGrd, False)
    End Sub

    ''' <summary>
    ''' Any edit to the block-name list turns DelBlkTog on.
    ''' </summary>
    Private Sub DelBlkFld_TextChanged(sender As Object, e As EventArgs) Handles DelBlkFld.TextChanged
        DelBlkTog.Checked = True
    End Sub

    ''' <summary>
    ''' Reads the list with the system default encoding and joins its lines with CR LF. Save writes
    ''' the lines with the same encoding, so a saved list loads back unchanged.
    ''' </summary>
    Private Sub DelBarLod_Click(sender As Object, e As EventArgs) Handles DelBarLod.Click
        Dim FilDlg As New OpenFileDialog
        FilDlg.Filter = "Block Name List (*.txt)|*.txt"
        FilDlg.Title = "Load Data File"
        ' One block name a line, as Save writes them.
        If FilDlg.ShowDialog = Windows.Forms.DialogResult.OK Then DelBlkFld.Text = String.Join(vbCrLf, IO.File.ReadAllLines(FilDlg.FileName, System.Text.Encoding.Default))
    End Sub

    Private Sub DelBarSav_Click(sender As Object, e As EventArgs) Handles DelBarSav.Click
        Dim FilDlg As New SaveFileDialog
        FilDlg.Filter = "Block Name List (*.txt)|*.txt"
        FilDlg.Title = "Create Data File"
        If FilDlg.ShowDialog = Windows.Forms.DialogResult.OK Then IO.File.WriteAllLines(FilDlg.FileName, DelBlkFld.Lines, System.Text.Encoding.Default)
    End Sub

    ''' <summary>
    ''' ExtractResults is cleared at each Start, so this copies output from the latest run only.
    ''' </summary>
    Private Sub ExtractCopy_Click(sender As Object, e As EventArgs) Handles ExtractCopy.Click
        ExtractResults.Copy()
    End Sub

End Class
