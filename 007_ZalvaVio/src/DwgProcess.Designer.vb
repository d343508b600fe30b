Imports System.Drawing
Imports System.ComponentModel
Imports System.Windows.Forms
Partial Class DwgProcess
    Inherits System.Windows.Forms.Form
    
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DwgProcess))
        Dim DataGridViewCellStyle As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle22 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle23 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle24 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle25 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle26 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.TabCon = New DotNetSupp.TabControlX()
        Me._Blocks = New System.Windows.Forms.TabPage()
        Me.BlkLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.BlkCntBar = New System.Windows.Forms.ToolStrip()
        Me.BlocksCntCpy = New System.Windows.Forms.ToolStripButton()
        Me.BlocksCntSav = New System.Windows.Forms.ToolStripButton()
        Me.BlocksCntPrt = New System.Windows.Forms.ToolStripButton()
        Me.BlocksCntTbl = New System.Windows.Forms.ToolStripButton()
        Me.BlocksCntExl = New System.Windows.Forms.ToolStripButton()
        Me.BlocksCntWrd = New System.Windows.Forms.ToolStripButton()
        Me.BlkResBar = New System.Windows.Forms.ToolStrip()
        Me.BlocksDetSel = New System.Windows.Forms.ToolStripComboBox()
        Me.BlkOne = New System.Windows.Forms.ToolStripSeparator()
        Me.BlocksDetCpy = New System.Windows.Forms.ToolStripButton()
        Me.BlocksDetSav = New System.Windows.Forms.ToolStripButton()
        Me.BlocksDetPrt = New System.Windows.Forms.ToolStripButton()
        Me.BlocksDetTbl = New System.Windows.Forms.ToolStripButton()
        Me.BlocksDetExl = New System.Windows.Forms.ToolStripButton()
        Me.BlocksDetWrd = New System.Windows.Forms.ToolStripButton()
        Me.BlocksDetGrd = New System.Windows.Forms.DataGridView()
        Me.BlocksCntGrd = New System.Windows.Forms.DataGridView()
        Me.BlkCntNam = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BlkCntTot = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me._Delete = New System.Windows.Forms.TabPage()
        Me.DelFrm = New System.Windows.Forms.GroupBox()
        Me.DelLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.DelBar = New System.Windows.Forms.ToolStrip()
        Me.DelBarLod = New System.Windows.Forms.ToolStripButton()
        Me.DelBarSav = New System.Windows.Forms.ToolStripButton()
        Me.DelBlkTog = New System.Windows.Forms.CheckBox()
        Me.DelBlkFld = New System.Windows.Forms.TextBox()
        Me._Extract = New System.Windows.Forms.TabPage()
        Me.ExtractLayout0 = New System.Windows.Forms.TableLayoutPanel()
        Me.ExtRes = New System.Windows.Forms.GroupBox()
        Me.ExtractLayout1 = New System.Windows.Forms.TableLayoutPanel()
        Me.ExtractResults = New System.Windows.Forms.RichTextBox()
        Me.ExtractCopy = New System.Windows.Forms.Button()
        Me.ExtractSave = New System.Windows.Forms.Button()
        Me.ExtPrp = New System.Windows.Forms.GroupBox()
        Me.ExtLy2 = New System.Windows.Forms.TableLayoutPanel()
        Me.ExtTit = New System.Windows.Forms.CheckBox()
        Me.ExtCus = New System.Windows.Forms.CheckBox()
        Me.ExtSub = New System.Windows.Forms.CheckBox()
        Me.ExtLsb = New System.Windows.Forms.CheckBox()
        Me.ExtCom = New System.Windows.Forms.CheckBox()
        Me.ExtKey = New System.Windows.Forms.CheckBox()
        Me.ExtAut = New System.Windows.Forms.CheckBox()
        Me.ExtRev = New System.Windows.Forms.CheckBox()
        Me.ExtObj = New System.Windows.Forms.GroupBox()
        Me.ExtLy1 = New System.Windows.Forms.TableLayoutPanel()
        Me.ExtTxt = New System.Windows.Forms.CheckBox()
        Me.ExtTbl = New System.Windows.Forms.CheckBox()
        Me.ExtMtx = New System.Windows.Forms.CheckBox()
        Me.ExtLea = New System.Windows.Forms.CheckBox()
        Me.ExtDim = New System.Windows.Forms.CheckBox()
        Me.ExtAtt = New System.Windows.Forms.CheckBox()
        Me.ExtMle = New System.Windows.Forms.CheckBox()
        Me._Layer = New System.Windows.Forms.TabPage()
        Me.LayerLayout = New System.Windows.Forms.TableLayoutPanel()
        Me.LayerRowAdd = New System.Windows.Forms.Button()
        Me.LayerPrcGrd = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me._On = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me._Freeze = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me._Lock = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me._Color = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me._Linetype = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me._Lineweight = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me._PlotStyle = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me._Plot = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me._Desc = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LayerFilSav = New System.Windows.Forms.Button()
        Me.LayerRowDel = New System.Windows.Forms.Button()
        Me.LayerDatSel = New System.Windows.Forms.Button()
        Me.LayerFilLod = New System.Windows.Forms.Button()
        Me.LayerDatClr = New System.Windows.Forms.Button()
        Me._PropSet = New System.Windows.Forms.TabPage()
        Me.PrpLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.PrpGrd = New System.Windows.Forms.DataGridView()
        Me.PrpNam = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PrpVal = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PrpFL8 = New System.Windows.Forms.TextBox()
        Me.PrpFL7 = New System.Windows.Forms.TextBox()
        Me.PrpFL6 = New System.Windows.Forms.TextBox()
        Me.PrpRev = New System.Windows.Forms.CheckBox()
        Me.PrpFL5 = New System.Windows.Forms.TextBox()
        Me.PrpLsb = New System.Windows.Forms.CheckBox()
        Me.PrpHlb = New System.Windows.Forms.CheckBox()
        Me.PrpFL4 = New System.Windows.Forms.TextBox()
        Me.PrpFL3 = New System.Windows.Forms.TextBox()
        Me.PrpFL2 = New System.Windows.Forms.TextBox()
        Me.PrpTit = New System.Windows.Forms.CheckBox()
        Me.PrpCom = New System.Windows.Forms.CheckBox()
        Me.PrpFL1 = New System.Windows.Forms.TextBox()
        Me.PrpSub = New System.Windows.Forms.CheckBox()
        Me.PrpAut = New System.Windows.Forms.CheckBox()
        Me.PrpKey = New System.Windows.Forms.CheckBox()
        Me.PrpBar = New System.Windows.Forms.ToolStrip()
        Me.PrpAcq = New System.Windows.Forms.ToolStripButton()
        Me.PrpClp = New System.Windows.Forms.ToolStripButton()
        Me.PrpDat = New System.Windows.Forms.DataGridView()
        Me._Purge = New System.Windows.Forms.TabPage()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.PurTbl = New System.Windows.Forms.TableLayoutPanel()
        Me.DicPan = New System.Windows.Forms.Panel()
        Me.DicLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.PurExc = New System.Windows.Forms.TextBox()
        Me.PurAll = New System.Windows.Forms.RadioButton()
        Me.PurSpc = New System.Windows.Forms.RadioButton()
        Me.PurInc = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.PurSty = New System.Windows.Forms.CheckBox()
        Me.PurDot = New System.Windows.Forms.CheckBox()
        Me.PurDic = New System.Windows.Forms.CheckBox()
        Me.PurAnn = New System.Windows.Forms.CheckBox()
        Me.PurUcs = New System.Windows.Forms.CheckBox()
        Me.PurGrp = New System.Windows.Forms.CheckBox()
        Me.PurVue = New System.Windows.Forms.CheckBox()
        Me.PurDim = New System.Windows.Forms.CheckBox()
        Me.PurLay = New System.Windows.Forms.CheckBox()
        Me.PurAid = New System.Windows.Forms.CheckBox()
        Me.PurBlk = New System.Windows.Forms.CheckBox()
        Me.PurLtp = New System.Windows.Forms.CheckBox()
        Me.PurPcf = New System.Windows.Forms.CheckBox()
        Me.PurDep = New System.Windows.Forms.CheckBox()
        Me.GrpPan = New System.Windows.Forms.Panel()
        Me.PurGrA = New System.Windows.Forms.RadioButton()
        Me.PurGrE = New System.Windows.Forms.RadioButton()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.PurEmp = New System.Windows.Forms.CheckBox()
        Me.PurZer = New System.Windows.Forms.CheckBox()
        Me.PurFlt = New System.Windows.Forms.CheckBox()
        Me.PurSta = New System.Windows.Forms.CheckBox()
        Me.PurLmn = New System.Windows.Forms.CheckBox()
        Me.Frame8 = New System.Windows.Forms.GroupBox()
        Me.PurBla = New System.Windows.Forms.CheckBox()
        Me._Redefine = New System.Windows.Forms.TabPage()
        Me.RedGrd = New System.Windows.Forms.DataGridView()
        Me.RedBlk = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.RedFil = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.RedBar = New System.Windows.Forms.ToolStrip()
        Me.RedNew = New System.Windows.Forms.ToolStripButton()
        Me.RedAdd = New System.Windows.Forms.ToolStripButton()
        Me.RedOne = New System.Windows.Forms.ToolStripSeparator()
        Me.RedAtt = New System.Windows.Forms.ToolStripButton()
        Me.RedPos = New System.Windows.Forms.ToolStripButton()
        Me.RedWid = New System.Windows.Forms.ToolStripButton()
        Me._Rename = New System.Windows.Forms.TabPage()
        Me.RenameLayout = New System.Windows.Forms.TableLayoutPanel()
        Me.RenAdd = New System.Windows.Forms.Button()
        Me.RenGrd = New System.Windows.Forms.DataGridView()
        Me._Object = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me._OldName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me._NewName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.RenSav = New System.Windows.Forms.Button()
        Me.RenDel = New System.Windows.Forms.Button()
        Me.RenSel = New System.Windows.Forms.Button()
        Me.RenLod = New System.Windows.Forms.Button()
        Me.RenClr = New System.Windows.Forms.Button()
        Me._Repath = New System.Windows.Forms.TabPage()
        Me.RepathLayout = New System.Windows.Forms.TableLayoutPanel()
        Me.RepathRowAdd = New System.Windows.Forms.Button()
        Me.RepathPrcGrd = New System.Windows.Forms.DataGridView()
        Me._RepathObject = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me._RepathMatch = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me._RepathFind = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me._RepathReplace = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.RepathFilSav = New System.Windows.Forms.Button()
        Me.RepathRowDel = New System.Windows.Forms.Button()
        Me.RepathFilLod = New System.Windows.Forms.Button()
        Me.RepathRowClr = New System.Windows.Forms.Button()
        Me._Replace = New System.Windows.Forms.TabPage()
        Me.ReplaceLayout = New System.Windows.Forms.TableLayoutPanel()
        Me.GroupBox12 = New System.Windows.Forms.GroupBox()
        Me.ReplaceRepGrd = New System.Windows.Forms.DataGridView()
        Me.DataGridViewComboBoxColumn1 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.DataGridViewComboBoxColumn2 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.ReplacePrcLst = New System.Windows.Forms.ListBox()
        Me.AssignLayout = New System.Windows.Forms.TableLayoutPanel()
        Me.ReplaceLoad = New System.Windows.Forms.Button()
        Me.ReplaceSave = New System.Windows.Forms.Button()
        Me.ReplaceSort = New System.Windows.Forms.Button()
        Me.ReplaceAdd = New System.Windows.Forms.Button()
        Me.ReplaceDelete = New System.Windows.Forms.Button()
        Me.ReplaceClear = New System.Windows.Forms.Button()
        Me.GroupBox10 = New System.Windows.Forms.GroupBox()
        Me.RepObjTyp = New System.Windows.Forms.ComboBox()
        Me.GroupBox11 = New System.Windows.Forms.GroupBox()
        Me.ReplaceFndGrd = New System.Windows.Forms.DataGridView()
        Me._Field = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me._Operator = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me._Value = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me._SetVar = New System.Windows.Forms.TabPage()
        Me.VarGrd = New System.Windows.Forms.DataGridView()
        Me.VarNam = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.VarVal = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VarBar = New System.Windows.Forms.ToolStrip()
        Me.VarNew = New System.Windows.Forms.ToolStripButton()
        Me.VarLod = New System.Windows.Forms.ToolStripButton()
        Me.VarSav = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.VarGet = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.VarAdd = New System.Windows.Forms.ToolStripButton()
        Me.VarDel = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.VarPrt = New System.Windows.Forms.ToolStripButton()
        Me._States = New System.Windows.Forms.TabPage()
        Me.StaGrd = New System.Windows.Forms.DataGridView()
        Me.StaCom = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.StaPrm = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.StaBar = New System.Windows.Forms.ToolStrip()
        Me.StaNew = New System.Windows.Forms.ToolStripButton()
        Me.StaOne = New System.Windows.Forms.ToolStripSeparator()
        Me.StaCmd = New System.Windows.Forms.ToolStripComboBox()
        Me.StaAdd = New System.Windows.Forms.ToolStripButton()
        Me.StaTwo = New System.Windows.Forms.ToolStripSeparator()
        Me.StaDel = New System.Windows.Forms.ToolStripButton()
        Me.StaMup = New System.Windows.Forms.ToolStripButton()
        Me.StaMdn = New System.Windows.Forms.ToolStripButton()
        Me._Tables = New System.Windows.Forms.TabPage()
        Me.TablesResGrd = New System.Windows.Forms.DataGridView()
        Me.TblBar = New System.Windows.Forms.ToolStrip()
        Me.TablesObjTyp = New System.Windows.Forms.ToolStripComboBox()
        Me.TabOne = New System.Windows.Forms.ToolStripSeparator()
        Me.TablesClpCpy = New System.Windows.Forms.ToolStripButton()
        Me.TablesFilSav = New System.Windows.Forms.ToolStripButton()
        Me.TablesPrint = New System.Windows.Forms.ToolStripButton()
        Me.TablesDrwTbl = New System.Windows.Forms.ToolStripButton()
        Me.TablesExpExl = New System.Windows.Forms.ToolStripButton()
        Me.TablesExpWrd = New System.Windows.Forms.ToolStripButton()
        Me.PreDat = New System.Windows.Forms.CheckBox()
        Me.DwgBak = New System.Windows.Forms.CheckBox()
        Me.CmdLst = New System.Windows.Forms.ListBox()
        Me.CmdFrm = New System.Windows.Forms.GroupBox()
        Me.CmdLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.CmdNam = New System.Windows.Forms.ComboBox()
        Me.CmdBar = New System.Windows.Forms.ToolStrip()
        Me.CmdAdd = New System.Windows.Forms.ToolStripButton()
        Me.CmdDel = New System.Windows.Forms.ToolStripButton()
        Me.CmdMup = New System.Windows.Forms.ToolStripButton()
        Me.CmdMdn = New System.Windows.Forms.ToolStripButton()
        Me.StartStop = New System.Windows.Forms.Button()
        Me.Cancel = New System.Windows.Forms.Button()
        Me.ShoHlp = New System.Windows.Forms.Button()
        Me.Status = New System.Windows.Forms.StatusStrip()
        Me.OvrBar = New System.Windows.Forms.ToolStripProgressBar()
        Me.FrmLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.ProLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.DwgVer = New System.Windows.Forms.ComboBox()
        Me.DwgLab = New System.Windows.Forms.Label()
        Me.BotPan = New System.Windows.Forms.Panel()
        Me.BotLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.CreLog = New System.Windows.Forms.CheckBox()
        Me.PrcFrm = New System.Windows.Forms.GroupBox()
        Me.DwgLst = New ZalvaVio.CtlDwgProc()
        Me.TabCon.SuspendLayout()
        Me._Blocks.SuspendLayout()
        Me.BlkLyo.SuspendLayout()
        Me.BlkCntBar.SuspendLayout()
        Me.BlkResBar.SuspendLayout()
        Me._Delete.SuspendLayout()
        Me.DelFrm.SuspendLayout()
        Me.DelLyo.SuspendLayout()
        Me.DelBar.SuspendLayout()
        Me._Extract.SuspendLayout()
        Me.ExtractLayout0.SuspendLayout()
        Me.ExtRes.SuspendLayout()
        Me.ExtractLayout1.SuspendLayout()
        Me.ExtPrp.SuspendLayout()
        Me.ExtLy2.SuspendLayout()
        Me.ExtObj.SuspendLayout()
        Me.ExtLy1.SuspendLayout()
        Me._Layer.SuspendLayout()
        Me.LayerLayout.SuspendLayout()
        Me._PropSet.SuspendLayout()
        Me.PrpLyo.SuspendLayout()
        Me.PrpBar.SuspendLayout()
        Me._Purge.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.PurTbl.SuspendLayout()
        Me.DicPan.SuspendLayout()
        Me.DicLyo.SuspendLayout()
        Me.GrpPan.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.Frame8.SuspendLayout()
        Me._Redefine.SuspendLayout()
        Me.RedBar.SuspendLayout()
        Me._Rename.SuspendLayout()
        Me.RenameLayout.SuspendLayout()
        Me._Repath.SuspendLayout()
        Me.RepathLayout.SuspendLayout()
        Me._Replace.SuspendLayout()
        Me.ReplaceLayout.SuspendLayout()
        Me.GroupBox12.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.AssignLayout.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.GroupBox11.SuspendLayout()
        Me._SetVar.SuspendLayout()
        Me.VarBar.SuspendLayout()
        Me._States.SuspendLayout()
        Me.StaBar.SuspendLayout()
        Me._Tables.SuspendLayout()
        Me.TblBar.SuspendLayout()
        Me.CmdFrm.SuspendLayout()
        Me.CmdLyo.SuspendLayout()
        Me.CmdBar.SuspendLayout()
        Me.Status.SuspendLayout()
        Me.FrmLyo.SuspendLayout()
        Me.ProLyo.SuspendLayout()
        Me.BotPan.SuspendLayout()
        Me.BotLyo.SuspendLayout()
        Me.PrcFrm.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabCon
        '
        Me.TabCon.Appearance = System.Windows.Forms.TabAppearance.Buttons
        Me.TabCon.Controls.Add(Me._Blocks)
        Me.TabCon.Controls.Add(Me._Delete)
        Me.TabCon.Controls.Add(Me._Extract)
        Me.TabCon.Controls.Add(Me._Layer)
        Me.TabCon.Controls.Add(Me._PropSet)
        Me.TabCon.Controls.Add(Me._Purge)
        Me.TabCon.Controls.Add(Me._Redefine)
        Me.TabCon.Controls.Add(Me._Rename)
        Me.TabCon.Controls.Add(Me._Repath)
        Me.TabCon.Controls.Add(Me._Replace)
        Me.TabCon.Controls.Add(Me._SetVar)
        Me.TabCon.Controls.Add(Me._States)
        Me.TabCon.Controls.Add(Me._Tables)
        Me.TabCon.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabCon.Location = New System.Drawing.Point(6, 16)
        Me.TabCon.Name = "TabCon"
        Me.TabCon.Padding = New System.Drawing.Point(0, 0)
        Me.TabCon.SelectedIndex = 0
        Me.TabCon.Size = New System.Drawing.Size(672, 351)
        '
        '_Blocks
        '
        Me._Blocks.Controls.Add(Me.BlkLyo)
        Me._Blocks.Location = New System.Drawing.Point(4, 25)
        Me._Blocks.Name = "_Blocks"
        Me._Blocks.Size = New System.Drawing.Size(664, 322)
        Me._Blocks.Text = "Blocks"
        '
        'BlkLyo
        '
        Me.BlkLyo.ColumnCount = 2
        Me.BlkLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 200.0!))
        Me.BlkLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.BlkLyo.Controls.Add(Me.BlkCntBar, 0, 0)
        Me.BlkLyo.Controls.Add(Me.BlkResBar, 1, 0)
        Me.BlkLyo.Controls.Add(Me.BlocksDetGrd, 1, 1)
        Me.BlkLyo.Controls.Add(Me.BlocksCntGrd, 0, 1)
        Me.BlkLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BlkLyo.Location = New System.Drawing.Point(0, 0)
        Me.BlkLyo.Name = "BlkLyo"
        Me.BlkLyo.RowCount = 2
        Me.BlkLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.BlkLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.BlkLyo.Size = New System.Drawing.Size(664, 322)
        '
        'BlkCntBar
        '
        Me.BlkCntBar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BlkCntBar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.BlkCntBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BlocksCntCpy, Me.BlocksCntSav, Me.BlocksCntPrt, Me.BlocksCntTbl, Me.BlocksCntExl, Me.BlocksCntWrd})
        Me.BlkCntBar.Location = New System.Drawing.Point(0, 0)
        Me.BlkCntBar.Name = "BlkCntBar"
        Me.BlkCntBar.Padding = New System.Windows.Forms.Padding(0, 0, 0, 3)
        Me.BlkCntBar.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.BlkCntBar.Size = New System.Drawing.Size(200, 26)
        '
        'BlocksCntCpy
        '
        Me.BlocksCntCpy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BlocksCntCpy.Image = Global.ZalvaVio.My.Resources.Resources.COPY_DK
        Me.BlocksCntCpy.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.BlocksCntCpy.Name = "BlocksCntCpy"
        Me.BlocksCntCpy.Size = New System.Drawing.Size(23, 20)
        Me.BlocksCntCpy.Tag = "COPY"
        Me.BlocksCntCpy.Text = "Copy to Clipboard"
        '
        'BlocksCntSav
        '
        Me.BlocksCntSav.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BlocksCntSav.Image = Global.ZalvaVio.My.Resources.Resources.SAVE_DK
        Me.BlocksCntSav.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.BlocksCntSav.Name = "BlocksCntSav"
        Me.BlocksCntSav.Size = New System.Drawing.Size(23, 20)
        Me.BlocksCntSav.Tag = "SAVE"
        Me.BlocksCntSav.Text = "Save"
        '
        'BlocksCntPrt
        '
        Me.BlocksCntPrt.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BlocksCntPrt.Image = Global.ZalvaVio.My.Resources.Resources.PRINT_DK
        Me.BlocksCntPrt.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.BlocksCntPrt.Name = "BlocksCntPrt"
        Me.BlocksCntPrt.Size = New System.Drawing.Size(23, 20)
        Me.BlocksCntPrt.Tag = "PRINT"
        Me.BlocksCntPrt.Text = "Print"
        '
        'BlocksCntTbl
        '
        Me.BlocksCntTbl.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BlocksCntTbl.Image = Global.ZalvaVio.My.Resources.Resources.CAD_DK
        Me.BlocksCntTbl.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.BlocksCntTbl.Name = "BlocksCntTbl"
        Me.BlocksCntTbl.Size = New System.Drawing.Size(23, 20)
        Me.BlocksCntTbl.Tag = "CAD"
        Me.BlocksCntTbl.Text = "Place as Table"
        '
        'BlocksCntExl
        '
        Me.BlocksCntExl.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BlocksCntExl.Image = Global.ZalvaVio.My.Resources.Resources.EXCEL_DK
        Me.BlocksCntExl.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.BlocksCntExl.Name = "BlocksCntExl"
        Me.BlocksCntExl.Size = New System.Drawing.Size(23, 20)
        Me.BlocksCntExl.Tag = "EXCEL"
        Me.BlocksCntExl.Text = "Export To Excel"
        '
        'BlocksCntWrd
        '
        Me.BlocksCntWrd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BlocksCntWrd.Image = Global.ZalvaVio.My.Resources.Resources.WORD_DK
        Me.BlocksCntWrd.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.BlocksCntWrd.Name = "BlocksCntWrd"
        Me.BlocksCntWrd.Size = New System.Drawing.Size(23, 20)
        Me.BlocksCntWrd.Tag = "WORD"
        Me.BlocksCntWrd.Text = "Export to Word"
        '
        'BlkResBar
        '
        Me.BlkResBar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BlkResBar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.BlkResBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BlocksDetSel, Me.BlkOne, Me.BlocksDetCpy, Me.BlocksDetSav, Me.BlocksDetPrt, Me.BlocksDetTbl, Me.BlocksDetExl, Me.BlocksDetWrd})
        Me.BlkResBar.Location = New System.Drawing.Point(200, 0)
        Me.BlkResBar.Name = "BlkResBar"
        Me.BlkResBar.Padding = New System.Windows.Forms.Padding(0, 0, 0, 3)
        Me.BlkResBar.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.BlkResBar.Size = New System.Drawing.Size(464, 26)
        '
        'BlocksDetSel
        '
        Me.BlocksDetSel.AutoSize = False
        Me.BlocksDetSel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.BlocksDetSel.Enabled = False
        Me.BlocksDetSel.Items.AddRange(New Object() {"AppID", "Block", "DimStyle", "Group", "Layer", "Layout", "Linetype", "Properties", "TableStyle", "TextStyle", "UCS", "View", "Xref"})
        Me.BlocksDetSel.Name = "BlocksDetSel"
        Me.BlocksDetSel.Size = New System.Drawing.Size(198, 23)
        Me.BlocksDetSel.Sorted = True
        '
        'BlkOne
        '
        Me.BlkOne.Name = "BlkOne"
        Me.BlkOne.Size = New System.Drawing.Size(6, 23)
        '
        'BlocksDetCpy
        '
        Me.BlocksDetCpy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BlocksDetCpy.Image = Global.ZalvaVio.My.Resources.Resources.COPY_DK
        Me.BlocksDetCpy.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.BlocksDetCpy.Name = "BlocksDetCpy"
        Me.BlocksDetCpy.Size = New System.Drawing.Size(23, 20)
        Me.BlocksDetCpy.Tag = "COPY"
        Me.BlocksDetCpy.Text = "Copy to Clipboard"
        '
        'BlocksDetSav
        '
        Me.BlocksDetSav.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BlocksDetSav.Image = Global.ZalvaVio.My.Resources.Resources.SAVE_DK
        Me.BlocksDetSav.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.BlocksDetSav.Name = "BlocksDetSav"
        Me.BlocksDetSav.Size = New System.Drawing.Size(23, 20)
        Me.BlocksDetSav.Tag = "SAVE"
        Me.BlocksDetSav.Text = "Save"
        '
        'BlocksDetPrt
        '
        Me.BlocksDetPrt.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BlocksDetPrt.Image = Global.ZalvaVio.My.Resources.Resources.PRINT_DK
        Me.BlocksDetPrt.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.BlocksDetPrt.Name = "BlocksDetPrt"
        Me.BlocksDetPrt.Size = New System.Drawing.Size(23, 20)
        Me.BlocksDetPrt.Tag = "PRINT"
        Me.BlocksDetPrt.Text = "Print"
        '
        'BlocksDetTbl
        '
        Me.BlocksDetTbl.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BlocksDetTbl.Image = Global.ZalvaVio.My.Resources.Resources.CAD_DK
        Me.BlocksDetTbl.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.BlocksDetTbl.Name = "BlocksDetTbl"
        Me.BlocksDetTbl.Size = New System.Drawing.Size(23, 20)
        Me.BlocksDetTbl.Tag = "CAD"
        Me.BlocksDetTbl.Text = "Place as Table"
        '
        'BlocksDetExl
        '
        Me.BlocksDetExl.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BlocksDetExl.Image = Global.ZalvaVio.My.Resources.Resources.EXCEL_DK
        Me.BlocksDetExl.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.BlocksDetExl.Name = "BlocksDetExl"
        Me.BlocksDetExl.Size = New System.Drawing.Size(23, 20)
        Me.BlocksDetExl.Tag = "EXCEL"
        Me.BlocksDetExl.Text = "Export To Excel"
        '
        'BlocksDetWrd
        '
        Me.BlocksDetWrd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BlocksDetWrd.Image = Global.ZalvaVio.My.Resources.Resources.WORD_DK
        Me.BlocksDetWrd.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.BlocksDetWrd.Name = "BlocksDetWrd"
        Me.BlocksDetWrd.Size = New System.Drawing.Size(23, 20)
        Me.BlocksDetWrd.Tag = "WORD"
        Me.BlocksDetWrd.Text = "Export to Word"
        '
        'BlocksDetGrd
        '
        Me.BlocksDetGrd.AllowUserToAddRows = False
        Me.BlocksDetGrd.AllowUserToDeleteRows = False
        Me.BlocksDetGrd.AllowUserToResizeColumns = False
        Me.BlocksDetGrd.AllowUserToResizeRows = False
        Me.BlocksDetGrd.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.BlocksDetGrd.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle
        Me.BlocksDetGrd.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.BlocksDetGrd.DefaultCellStyle = DataGridViewCellStyle2
        Me.BlocksDetGrd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BlocksDetGrd.Location = New System.Drawing.Point(203, 29)
        Me.BlocksDetGrd.Name = "BlocksDetGrd"
        Me.BlocksDetGrd.RowHeadersVisible = False
        Me.BlocksDetGrd.Size = New System.Drawing.Size(458, 290)
        '
        'BlocksCntGrd
        '
        Me.BlocksCntGrd.AllowUserToAddRows = False
        Me.BlocksCntGrd.AllowUserToDeleteRows = False
        Me.BlocksCntGrd.AllowUserToResizeRows = False
        Me.BlocksCntGrd.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.BlocksCntGrd.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.BlocksCntGrd.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.BlkCntNam, Me.BlkCntTot})
        Me.BlocksCntGrd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BlocksCntGrd.Location = New System.Drawing.Point(3, 29)
        Me.BlocksCntGrd.Name = "BlocksCntGrd"
        Me.BlocksCntGrd.RowHeadersVisible = False
        Me.BlocksCntGrd.Size = New System.Drawing.Size(194, 290)
        '
        'BlkCntNam
        '
        Me.BlkCntNam.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.BlkCntNam.DefaultCellStyle = DataGridViewCellStyle3
        Me.BlkCntNam.HeaderText = "Name"
        Me.BlkCntNam.Name = "BlkCntNam"
        Me.BlkCntNam.ReadOnly = True
        '
        'BlkCntTot
        '
        Me.BlkCntTot.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.BlkCntTot.DefaultCellStyle = DataGridViewCellStyle4
        Me.BlkCntTot.HeaderText = "Count"
        Me.BlkCntTot.Name = "BlkCntTot"
        Me.BlkCntTot.ReadOnly = True
        Me.BlkCntTot.Width = 60
        '
        '_Delete
        '
        Me._Delete.Controls.Add(Me.DelFrm)
        Me._Delete.Location = New System.Drawing.Point(4, 25)
        Me._Delete.Name = "_Delete"
        Me._Delete.Size = New System.Drawing.Size(664, 322)
        Me._Delete.Text = "Delete"
        '
        'DelFrm
        '
        Me.DelFrm.BackColor = System.Drawing.SystemColors.Control
        Me.DelFrm.Controls.Add(Me.DelLyo)
        Me.DelFrm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DelFrm.Location = New System.Drawing.Point(0, 0)
        Me.DelFrm.Name = "DelFrm"
        Me.DelFrm.Size = New System.Drawing.Size(664, 322)
        Me.DelFrm.Text = "Objects"
        '
        'DelLyo
        '
        Me.DelLyo.ColumnCount = 3
        Me.DelLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.DelLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.DelLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.DelLyo.Controls.Add(Me.DelBar, 2, 0)
        Me.DelLyo.Controls.Add(Me.DelBlkTog, 0, 0)
        Me.DelLyo.Controls.Add(Me.DelBlkFld, 1, 0)
        Me.DelLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DelLyo.Location = New System.Drawing.Point(3, 16)
        Me.DelLyo.Name = "DelLyo"
        Me.DelLyo.RowCount = 1
        Me.DelLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.DelLyo.Size = New System.Drawing.Size(658, 303)
        '
        'DelBar
        '
        Me.DelBar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DelBar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.DelBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DelBarLod, Me.DelBarSav})
        Me.DelBar.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.VerticalStackWithOverflow
        Me.DelBar.Location = New System.Drawing.Point(634, 0)
        Me.DelBar.Name = "DelBar"
        Me.DelBar.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.DelBar.Size = New System.Drawing.Size(24, 303)
        '
        'DelBarLod
        '
        Me.DelBarLod.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.DelBarLod.Image = Global.ZalvaVio.My.Resources.Resources.OPEN_DK
        Me.DelBarLod.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.DelBarLod.Name = "DelBarLod"
        Me.DelBarLod.Size = New System.Drawing.Size(22, 20)
        Me.DelBarLod.Tag = "OPEN"
        Me.DelBarLod.Text = "Load Settings"
        '
        'DelBarSav
        '
        Me.DelBarSav.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.DelBarSav.Image = Global.ZalvaVio.My.Resources.Resources.SAVE_DK
        Me.DelBarSav.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.DelBarSav.Name = "DelBarSav"
        Me.DelBarSav.Size = New System.Drawing.Size(22, 20)
        Me.DelBarSav.Tag = "SAVE"
        Me.DelBarSav.Text = "Save Settings"
        '
        'DelBlkTog
        '
        Me.DelBlkTog.AutoSize = True
        Me.DelBlkTog.BackColor = System.Drawing.SystemColors.Control
        Me.DelBlkTog.Location = New System.Drawing.Point(3, 3)
        Me.DelBlkTog.Margin = New System.Windows.Forms.Padding(3, 3, 0, 3)
        Me.DelBlkTog.Name = "DelBlkTog"
        Me.DelBlkTog.Size = New System.Drawing.Size(58, 17)
        Me.DelBlkTog.Tag = ""
        Me.DelBlkTog.Text = "Blocks"
        '
        'DelBlkFld
        '
        Me.DelBlkFld.AcceptsReturn = True
        Me.DelBlkFld.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or ((System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right)), System.Windows.Forms.AnchorStyles)
        Me.DelBlkFld.Location = New System.Drawing.Point(64, 3)
        Me.DelBlkFld.Multiline = True
        Me.DelBlkFld.Name = "DelBlkFld"
        Me.DelBlkFld.Size = New System.Drawing.Size(567, 297)
        '
        '_Extract
        '
        Me._Extract.Controls.Add(Me.ExtractLayout0)
        Me._Extract.Location = New System.Drawing.Point(4, 25)
        Me._Extract.Name = "_Extract"
        Me._Extract.Size = New System.Drawing.Size(664, 322)
        Me._Extract.Text = "Extract"
        '
        'ExtractLayout0
        '
        Me.ExtractLayout0.AutoSize = True
        Me.ExtractLayout0.ColumnCount = 2
        Me.ExtractLayout0.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.ExtractLayout0.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.ExtractLayout0.Controls.Add(Me.ExtRes, 0, 1)
        Me.ExtractLayout0.Controls.Add(Me.ExtPrp, 1, 0)
        Me.ExtractLayout0.Controls.Add(Me.ExtObj, 0, 0)
        Me.ExtractLayout0.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ExtractLayout0.Location = New System.Drawing.Point(0, 0)
        Me.ExtractLayout0.Name = "ExtractLayout0"
        Me.ExtractLayout0.RowCount = 2
        Me.ExtractLayout0.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 65.0!))
        Me.ExtractLayout0.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.ExtractLayout0.Size = New System.Drawing.Size(664, 322)
        '
        'ExtRes
        '
        Me.ExtRes.AutoSize = True
        Me.ExtractLayout0.SetColumnSpan(Me.ExtRes, 2)
        Me.ExtRes.Controls.Add(Me.ExtractLayout1)
        Me.ExtRes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ExtRes.Location = New System.Drawing.Point(3, 68)
        Me.ExtRes.Name = "ExtRes"
        Me.ExtRes.Padding = New System.Windows.Forms.Padding(6, 3, 6, 6)
        Me.ExtRes.Size = New System.Drawing.Size(658, 251)
        Me.ExtRes.Text = "Results"
        '
        'ExtractLayout1
        '
        Me.ExtractLayout1.AutoSize = True
        Me.ExtractLayout1.ColumnCount = 2
        Me.ExtractLayout1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.ExtractLayout1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.ExtractLayout1.Controls.Add(Me.ExtractResults, 0, 0)
        Me.ExtractLayout1.Controls.Add(Me.ExtractCopy, 1, 0)
        Me.ExtractLayout1.Controls.Add(Me.ExtractSave, 1, 1)
        Me.ExtractLayout1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ExtractLayout1.Location = New System.Drawing.Point(6, 16)
        Me.ExtractLayout1.Name = "ExtractLayout1"
        Me.ExtractLayout1.RowCount = 3
        Me.ExtractLayout1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.ExtractLayout1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.ExtractLayout1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.ExtractLayout1.Size = New System.Drawing.Size(646, 229)
        '
        'ExtractResults
        '
        Me.ExtractResults.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ExtractResults.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ExtractResults.Location = New System.Drawing.Point(3, 3)
        Me.ExtractResults.Name = "ExtractResults"
        Me.ExtractLayout1.SetRowSpan(Me.ExtractResults, 3)
        Me.ExtractResults.Size = New System.Drawing.Size(530, 223)
        Me.ExtractResults.Text = ""
        '
        'ExtractCopy
        '
        Me.ExtractCopy.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ExtractCopy.AutoSize = True
        Me.ExtractCopy.BackColor = System.Drawing.SystemColors.Control
        Me.ExtractCopy.Location = New System.Drawing.Point(539, 3)
        Me.ExtractCopy.Name = "ExtractCopy"
        Me.ExtractCopy.Size = New System.Drawing.Size(104, 23)
        Me.ExtractCopy.Text = "Copy to Clipboard"
        '
        'ExtractSave
        '
        Me.ExtractSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ExtractSave.AutoSize = True
        Me.ExtractSave.BackColor = System.Drawing.SystemColors.Control
        Me.ExtractSave.Location = New System.Drawing.Point(539, 32)
        Me.ExtractSave.Name = "ExtractSave"
        Me.ExtractSave.Size = New System.Drawing.Size(104, 23)
        Me.ExtractSave.Text = "Save to File ..."
        '
        'ExtPrp
        '
        Me.ExtPrp.AutoSize = True
        Me.ExtPrp.BackColor = System.Drawing.SystemColors.Control
        Me.ExtPrp.Controls.Add(Me.ExtLy2)
        Me.ExtPrp.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ExtPrp.Location = New System.Drawing.Point(335, 3)
        Me.ExtPrp.Name = "ExtPrp"
        Me.ExtPrp.Padding = New System.Windows.Forms.Padding(9, 3, 6, 6)
        Me.ExtPrp.Size = New System.Drawing.Size(326, 59)
        Me.ExtPrp.Text = "Extract Properties"
        '
        'ExtLy2
        '
        Me.ExtLy2.AutoSize = True
        Me.ExtLy2.ColumnCount = 4
        Me.ExtLy2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.ExtLy2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.ExtLy2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.ExtLy2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.ExtLy2.Controls.Add(Me.ExtTit, 0, 0)
        Me.ExtLy2.Controls.Add(Me.ExtCus, 3, 1)
        Me.ExtLy2.Controls.Add(Me.ExtSub, 0, 1)
        Me.ExtLy2.Controls.Add(Me.ExtLsb, 2, 1)
        Me.ExtLy2.Controls.Add(Me.ExtCom, 2, 0)
        Me.ExtLy2.Controls.Add(Me.ExtKey, 1, 1)
        Me.ExtLy2.Controls.Add(Me.ExtAut, 1, 0)
        Me.ExtLy2.Controls.Add(Me.ExtRev, 3, 0)
        Me.ExtLy2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ExtLy2.Location = New System.Drawing.Point(9, 16)
        Me.ExtLy2.Name = "ExtLy2"
        Me.ExtLy2.RowCount = 2
        Me.ExtLy2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.ExtLy2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.ExtLy2.Size = New System.Drawing.Size(311, 37)
        '
        'ExtTit
        '
        Me.ExtTit.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.ExtTit.AutoSize = True
        Me.ExtTit.BackColor = System.Drawing.SystemColors.Control
        Me.ExtTit.Location = New System.Drawing.Point(0, 0)
        Me.ExtTit.Margin = New System.Windows.Forms.Padding(0)
        Me.ExtTit.Name = "ExtTit"
        Me.ExtTit.Size = New System.Drawing.Size(46, 17)
        Me.ExtTit.Text = "Title"
        '
        'ExtCus
        '
        Me.ExtCus.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.ExtCus.AutoSize = True
        Me.ExtCus.BackColor = System.Drawing.SystemColors.Control
        Me.ExtCus.Location = New System.Drawing.Point(223, 19)
        Me.ExtCus.Margin = New System.Windows.Forms.Padding(0)
        Me.ExtCus.Name = "ExtCus"
        Me.ExtCus.Size = New System.Drawing.Size(61, 17)
        Me.ExtCus.Text = "Custom"
        '
        'ExtSub
        '
        Me.ExtSub.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.ExtSub.AutoSize = True
        Me.ExtSub.BackColor = System.Drawing.SystemColors.Control
        Me.ExtSub.Location = New System.Drawing.Point(0, 19)
        Me.ExtSub.Margin = New System.Windows.Forms.Padding(0)
        Me.ExtSub.Name = "ExtSub"
        Me.ExtSub.Size = New System.Drawing.Size(62, 17)
        Me.ExtSub.Text = "Subject"
        '
        'ExtLsb
        '
        Me.ExtLsb.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.ExtLsb.AutoSize = True
        Me.ExtLsb.BackColor = System.Drawing.SystemColors.Control
        Me.ExtLsb.Location = New System.Drawing.Point(134, 19)
        Me.ExtLsb.Margin = New System.Windows.Forms.Padding(0)
        Me.ExtLsb.Name = "ExtLsb"
        Me.ExtLsb.Size = New System.Drawing.Size(89, 17)
        Me.ExtLsb.Text = "LastSavedBy"
        '
        'ExtCom
        '
        Me.ExtCom.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.ExtCom.AutoSize = True
        Me.ExtCom.BackColor = System.Drawing.SystemColors.Control
        Me.ExtCom.Location = New System.Drawing.Point(134, 0)
        Me.ExtCom.Margin = New System.Windows.Forms.Padding(0)
        Me.ExtCom.Name = "ExtCom"
        Me.ExtCom.Size = New System.Drawing.Size(75, 17)
        Me.ExtCom.Text = "Comments"
        '
        'ExtKey
        '
        Me.ExtKey.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.ExtKey.AutoSize = True
        Me.ExtKey.BackColor = System.Drawing.SystemColors.Control
        Me.ExtKey.Location = New System.Drawing.Point(62, 19)
        Me.ExtKey.Margin = New System.Windows.Forms.Padding(0)
        Me.ExtKey.Name = "ExtKey"
        Me.ExtKey.Size = New System.Drawing.Size(72, 17)
        Me.ExtKey.Text = "Keywords"
        '
        'ExtAut
        '
        Me.ExtAut.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.ExtAut.AutoSize = True
        Me.ExtAut.BackColor = System.Drawing.SystemColors.Control
        Me.ExtAut.Location = New System.Drawing.Point(62, 0)
        Me.ExtAut.Margin = New System.Windows.Forms.Padding(0)
        Me.ExtAut.Name = "ExtAut"
        Me.ExtAut.Size = New System.Drawing.Size(57, 17)
        Me.ExtAut.Text = "Author"
        '
        'ExtRev
        '
        Me.ExtRev.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.ExtRev.AutoSize = True
        Me.ExtRev.BackColor = System.Drawing.SystemColors.Control
        Me.ExtRev.Location = New System.Drawing.Point(223, 0)
        Me.ExtRev.Margin = New System.Windows.Forms.Padding(0)
        Me.ExtRev.Name = "ExtRev"
        Me.ExtRev.Size = New System.Drawing.Size(67, 17)
        Me.ExtRev.Text = "Revision"
        '
        'ExtObj
        '
        Me.ExtObj.AutoSize = True
        Me.ExtObj.BackColor = System.Drawing.SystemColors.Control
        Me.ExtObj.Controls.Add(Me.ExtLy1)
        Me.ExtObj.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ExtObj.Location = New System.Drawing.Point(3, 3)
        Me.ExtObj.Name = "ExtObj"
        Me.ExtObj.Padding = New System.Windows.Forms.Padding(9, 3, 6, 6)
        Me.ExtObj.Size = New System.Drawing.Size(326, 59)
        Me.ExtObj.Text = "Extract Objects"
        '
        'ExtLy1
        '
        Me.ExtLy1.AutoSize = True
        Me.ExtLy1.ColumnCount = 4
        Me.ExtLy1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.ExtLy1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.ExtLy1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.ExtLy1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.ExtLy1.Controls.Add(Me.ExtTxt, 0, 0)
        Me.ExtLy1.Controls.Add(Me.ExtTbl, 2, 1)
        Me.ExtLy1.Controls.Add(Me.ExtMtx, 0, 1)
        Me.ExtLy1.Controls.Add(Me.ExtLea, 2, 0)
        Me.ExtLy1.Controls.Add(Me.ExtDim, 1, 1)
        Me.ExtLy1.Controls.Add(Me.ExtAtt, 1, 0)
        Me.ExtLy1.Controls.Add(Me.ExtMle, 3, 0)
        Me.ExtLy1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ExtLy1.Location = New System.Drawing.Point(9, 16)
        Me.ExtLy1.Name = "ExtLy1"
        Me.ExtLy1.RowCount = 2
        Me.ExtLy1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.ExtLy1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.ExtLy1.Size = New System.Drawing.Size(311, 37)
        '
        'ExtTxt
        '
        Me.ExtTxt.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.ExtTxt.AutoSize = True
        Me.ExtTxt.BackColor = System.Drawing.SystemColors.Control
        Me.ExtTxt.Location = New System.Drawing.Point(0, 0)
        Me.ExtTxt.Margin = New System.Windows.Forms.Padding(0)
        Me.ExtTxt.Name = "ExtTxt"
        Me.ExtTxt.Size = New System.Drawing.Size(47, 17)
        Me.ExtTxt.Text = "Text"
        '
        'ExtTbl
        '
        Me.ExtTbl.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.ExtTbl.AutoSize = True
        Me.ExtTbl.BackColor = System.Drawing.SystemColors.Control
        Me.ExtTbl.Location = New System.Drawing.Point(127, 19)
        Me.ExtTbl.Margin = New System.Windows.Forms.Padding(0)
        Me.ExtTbl.Name = "ExtTbl"
        Me.ExtTbl.Size = New System.Drawing.Size(53, 17)
        Me.ExtTbl.Text = "Table"
        '
        'ExtMtx
        '
        Me.ExtMtx.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.ExtMtx.AutoSize = True
        Me.ExtMtx.BackColor = System.Drawing.SystemColors.Control
        Me.ExtMtx.Location = New System.Drawing.Point(0, 19)
        Me.ExtMtx.Margin = New System.Windows.Forms.Padding(0)
        Me.ExtMtx.Name = "ExtMtx"
        Me.ExtMtx.Size = New System.Drawing.Size(52, 17)
        Me.ExtMtx.Text = "Mtext"
        '
        'ExtLea
        '
        Me.ExtLea.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.ExtLea.AutoSize = True
        Me.ExtLea.BackColor = System.Drawing.SystemColors.Control
        Me.ExtLea.Location = New System.Drawing.Point(127, 0)
        Me.ExtLea.Margin = New System.Windows.Forms.Padding(0)
        Me.ExtLea.Name = "ExtLea"
        Me.ExtLea.Size = New System.Drawing.Size(59, 17)
        Me.ExtLea.Text = "Leader"
        '
        'ExtDim
        '
        Me.ExtDim.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.ExtDim.AutoSize = True
        Me.ExtDim.BackColor = System.Drawing.SystemColors.Control
        Me.ExtDim.Location = New System.Drawing.Point(52, 19)
        Me.ExtDim.Margin = New System.Windows.Forms.Padding(0)
        Me.ExtDim.Name = "ExtDim"
        Me.ExtDim.Size = New System.Drawing.Size(75, 17)
        Me.ExtDim.Text = "Dimension"
        '
        'ExtAtt
        '
        Me.ExtAtt.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.ExtAtt.AutoSize = True
        Me.ExtAtt.BackColor = System.Drawing.SystemColors.Control
        Me.ExtAtt.Location = New System.Drawing.Point(52, 0)
        Me.ExtAtt.Margin = New System.Windows.Forms.Padding(0)
        Me.ExtAtt.Name = "ExtAtt"
        Me.ExtAtt.Size = New System.Drawing.Size(65, 17)
        Me.ExtAtt.Text = "Attribute"
        '
        'ExtMle
        '
        Me.ExtMle.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.ExtMle.AutoSize = True
        Me.ExtMle.BackColor = System.Drawing.SystemColors.Control
        Me.ExtMle.Location = New System.Drawing.Point(186, 0)
        Me.ExtMle.Margin = New System.Windows.Forms.Padding(0)
        Me.ExtMle.Name = "ExtMle"
        Me.ExtMle.Size = New System.Drawing.Size(68, 17)
        Me.ExtMle.Text = "MLeader"
        '
        '_Layer
        '
        Me._Layer.Controls.Add(Me.LayerLayout)
        Me._Layer.Location = New System.Drawing.Point(4, 25)
        Me._Layer.Name = "_Layer"
        Me._Layer.Size = New System.Drawing.Size(664, 322)
        Me._Layer.Text = "Layer"
        '
        'LayerLayout
        '
        Me.LayerLayout.ColumnCount = 6
        Me.LayerLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.LayerLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.LayerLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.LayerLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.LayerLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.LayerLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.LayerLayout.Controls.Add(Me.LayerRowAdd, 0, 1)
        Me.LayerLayout.Controls.Add(Me.LayerPrcGrd, 0, 0)
        Me.LayerLayout.Controls.Add(Me.LayerFilSav, 4, 1)
        Me.LayerLayout.Controls.Add(Me.LayerRowDel, 1, 1)
        Me.LayerLayout.Controls.Add(Me.LayerDatSel, 2, 1)
        Me.LayerLayout.Controls.Add(Me.LayerFilLod, 3, 1)
        Me.LayerLayout.Controls.Add(Me.LayerDatClr, 5, 1)
        Me.LayerLayout.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayerLayout.Location = New System.Drawing.Point(0, 0)
        Me.LayerLayout.Name = "LayerLayout"
        Me.LayerLayout.RowCount = 2
        Me.LayerLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.LayerLayout.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.LayerLayout.Size = New System.Drawing.Size(664, 322)
        '
        'LayerRowAdd
        '
        Me.LayerRowAdd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayerRowAdd.Location = New System.Drawing.Point(3, 296)
        Me.LayerRowAdd.Name = "LayerRowAdd"
        Me.LayerRowAdd.Size = New System.Drawing.Size(104, 23)
        Me.LayerRowAdd.Text = "Add"
        '
        'LayerPrcGrd
        '
        Me.LayerPrcGrd.AllowUserToAddRows = False
        Me.LayerPrcGrd.AllowUserToDeleteRows = False
        Me.LayerPrcGrd.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.LayerPrcGrd.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle5
        Me.LayerPrcGrd.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.LayerPrcGrd.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn2, Me.DataGridViewTextBoxColumn3, Me._On, Me._Freeze, Me._Lock, Me._Color, Me._Linetype, Me._Lineweight, Me._PlotStyle, Me._Plot, Me._Desc})
        Me.LayerLayout.SetColumnSpan(Me.LayerPrcGrd, 6)
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.LayerPrcGrd.DefaultCellStyle = DataGridViewCellStyle6
        Me.LayerPrcGrd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayerPrcGrd.Location = New System.Drawing.Point(3, 3)
        Me.LayerPrcGrd.Name = "LayerPrcGrd"
        Me.LayerPrcGrd.RowHeadersVisible = False
        Me.LayerPrcGrd.Size = New System.Drawing.Size(658, 287)
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn2.HeaderText = "Old Name"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewTextBoxColumn2.Width = 78
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn3.HeaderText = "New Name"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.Width = 83
        '
        '_On
        '
        Me._On.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me._On.HeaderText = "On"
        Me._On.Name = "_On"
        Me._On.Width = 46
        '
        '_Freeze
        '
        Me._Freeze.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me._Freeze.HeaderText = "Freeze"
        Me._Freeze.Name = "_Freeze"
        Me._Freeze.Width = 65
        '
        '_Lock
        '
        Me._Lock.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me._Lock.HeaderText = "Lock"
        Me._Lock.Name = "_Lock"
        Me._Lock.Width = 53
        '
        '_Color
        '
        Me._Color.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me._Color.HeaderText = "Color"
        Me._Color.Name = "_Color"
        Me._Color.Width = 57
        '
        '_Linetype
        '
        Me._Linetype.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me._Linetype.HeaderText = "Linetype"
        Me._Linetype.Name = "_Linetype"
        Me._Linetype.Width = 73
        '
        '_Lineweight
        '
        Me._Lineweight.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me._Lineweight.HeaderText = "Lineweight"
        Me._Lineweight.Name = "_Lineweight"
        Me._Lineweight.Width = 83
        '
        '_PlotStyle
        '
        Me._PlotStyle.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me._PlotStyle.HeaderText = "PlotStyle"
        Me._PlotStyle.Name = "_PlotStyle"
        Me._PlotStyle.Width = 74
        '
        '_Plot
        '
        Me._Plot.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me._Plot.HeaderText = "Plot"
        Me._Plot.Name = "_Plot"
        Me._Plot.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me._Plot.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me._Plot.Width = 31
        '
        '_Desc
        '
        Me._Desc.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me._Desc.HeaderText = "Description"
        Me._Desc.Name = "_Desc"
        Me._Desc.Width = 85
        '
        'LayerFilSav
        '
        Me.LayerFilSav.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayerFilSav.Location = New System.Drawing.Point(443, 296)
        Me.LayerFilSav.Name = "LayerFilSav"
        Me.LayerFilSav.Size = New System.Drawing.Size(104, 23)
        Me.LayerFilSav.Text = "Save ..."
        '
        'LayerRowDel
        '
        Me.LayerRowDel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayerRowDel.Location = New System.Drawing.Point(113, 296)
        Me.LayerRowDel.Name = "LayerRowDel"
        Me.LayerRowDel.Size = New System.Drawing.Size(104, 23)
        Me.LayerRowDel.Text = "Delete"
        '
        'LayerDatSel
        '
        Me.LayerDatSel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayerDatSel.Location = New System.Drawing.Point(223, 296)
        Me.LayerDatSel.Name = "LayerDatSel"
        Me.LayerDatSel.Size = New System.Drawing.Size(104, 23)
        Me.LayerDatSel.Text = "Select ..."
        '
        'LayerFilLod
        '
        Me.LayerFilLod.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayerFilLod.Location = New System.Drawing.Point(333, 296)
        Me.LayerFilLod.Name = "LayerFilLod"
        Me.LayerFilLod.Size = New System.Drawing.Size(104, 23)
        Me.LayerFilLod.Text = "Load ..."
        '
        'LayerDatClr
        '
        Me.LayerDatClr.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayerDatClr.Location = New System.Drawing.Point(553, 296)
        Me.LayerDatClr.Name = "LayerDatClr"
        Me.LayerDatClr.Size = New System.Drawing.Size(108, 23)
        Me.LayerDatClr.Text = "Clear"
        '
        '_PropSet
        '
        Me._PropSet.Controls.Add(Me.PrpLyo)
        Me._PropSet.Location = New System.Drawing.Point(4, 25)
        Me._PropSet.Name = "_PropSet"
        Me._PropSet.Size = New System.Drawing.Size(664, 322)
        Me._PropSet.Text = "PropSet"
        '
        'PrpLyo
        '
        Me.PrpLyo.ColumnCount = 4
        Me.PrpLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.PrpLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.PrpLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 200.0!))
        Me.PrpLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.PrpLyo.Controls.Add(Me.PrpGrd, 3, 0)
        Me.PrpLyo.Controls.Add(Me.PrpFL8, 2, 7)
        Me.PrpLyo.Controls.Add(Me.PrpFL7, 2, 6)
        Me.PrpLyo.Controls.Add(Me.PrpFL6, 2, 5)
        Me.PrpLyo.Controls.Add(Me.PrpRev, 1, 7)
        Me.PrpLyo.Controls.Add(Me.PrpFL5, 2, 4)
        Me.PrpLyo.Controls.Add(Me.PrpLsb, 1, 6)
        Me.PrpLyo.Controls.Add(Me.PrpHlb, 1, 5)
        Me.PrpLyo.Controls.Add(Me.PrpFL4, 2, 3)
        Me.PrpLyo.Controls.Add(Me.PrpFL3, 2, 2)
        Me.PrpLyo.Controls.Add(Me.PrpFL2, 2, 1)
        Me.PrpLyo.Controls.Add(Me.PrpTit, 1, 0)
        Me.PrpLyo.Controls.Add(Me.PrpCom, 1, 4)
        Me.PrpLyo.Controls.Add(Me.PrpFL1, 2, 0)
        Me.PrpLyo.Controls.Add(Me.PrpSub, 1, 1)
        Me.PrpLyo.Controls.Add(Me.PrpAut, 1, 2)
        Me.PrpLyo.Controls.Add(Me.PrpKey, 1, 3)
        Me.PrpLyo.Controls.Add(Me.PrpBar, 0, 0)
        Me.PrpLyo.Controls.Add(Me.PrpDat, 1, 8)
        Me.PrpLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PrpLyo.Location = New System.Drawing.Point(0, 0)
        Me.PrpLyo.Name = "PrpLyo"
        Me.PrpLyo.RowCount = 9
        Me.PrpLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.PrpLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.PrpLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.PrpLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.PrpLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.PrpLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.PrpLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.PrpLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.PrpLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.PrpLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.PrpLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.PrpLyo.Size = New System.Drawing.Size(664, 322)
        '
        'PrpGrd
        '
        Me.PrpGrd.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.PrpGrd.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.PrpGrd.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.PrpGrd.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.PrpNam, Me.PrpVal})
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.PrpGrd.DefaultCellStyle = DataGridViewCellStyle8
        Me.PrpGrd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PrpGrd.Location = New System.Drawing.Point(334, 3)
        Me.PrpGrd.Name = "PrpGrd"
        Me.PrpGrd.RowHeadersWidth = 24
        Me.PrpLyo.SetRowSpan(Me.PrpGrd, 8)
        Me.PrpGrd.Size = New System.Drawing.Size(327, 216)
        '
        'PrpNam
        '
        Me.PrpNam.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.PrpNam.HeaderText = "Name"
        Me.PrpNam.Name = "PrpNam"
        Me.PrpNam.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.PrpNam.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'PrpVal
        '
        Me.PrpVal.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.PrpVal.HeaderText = "Value"
        Me.PrpVal.Name = "PrpVal"
        '
        'PrpFL8
        '
        Me.PrpFL8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PrpFL8.Location = New System.Drawing.Point(134, 199)
        Me.PrpFL8.Name = "PrpFL8"
        Me.PrpFL8.Size = New System.Drawing.Size(194, 20)
        '
        'PrpFL7
        '
        Me.PrpFL7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PrpFL7.Location = New System.Drawing.Point(134, 173)
        Me.PrpFL7.Name = "PrpFL7"
        Me.PrpFL7.Size = New System.Drawing.Size(194, 20)
        '
        'PrpFL6
        '
        Me.PrpFL6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PrpFL6.Location = New System.Drawing.Point(134, 147)
        Me.PrpFL6.Name = "PrpFL6"
        Me.PrpFL6.Size = New System.Drawing.Size(194, 20)
        '
        'PrpRev
        '
        Me.PrpRev.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.PrpRev.Location = New System.Drawing.Point(29, 198)
        Me.PrpRev.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.PrpRev.Name = "PrpRev"
        Me.PrpRev.Size = New System.Drawing.Size(99, 20)
        Me.PrpRev.Text = "Revision"
        Me.PrpRev.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PrpFL5
        '
        Me.PrpFL5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PrpFL5.Location = New System.Drawing.Point(134, 107)
        Me.PrpFL5.Multiline = True
        Me.PrpFL5.Name = "PrpFL5"
        Me.PrpFL5.Size = New System.Drawing.Size(194, 34)
        '
        'PrpLsb
        '
        Me.PrpLsb.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.PrpLsb.Location = New System.Drawing.Point(29, 172)
        Me.PrpLsb.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.PrpLsb.Name = "PrpLsb"
        Me.PrpLsb.Size = New System.Drawing.Size(99, 20)
        Me.PrpLsb.Text = "Last Saved By"
        Me.PrpLsb.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PrpHlb
        '
        Me.PrpHlb.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.PrpHlb.Location = New System.Drawing.Point(29, 146)
        Me.PrpHlb.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.PrpHlb.Name = "PrpHlb"
        Me.PrpHlb.Size = New System.Drawing.Size(99, 20)
        Me.PrpHlb.Text = "Hyperlink Base"
        Me.PrpHlb.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PrpFL4
        '
        Me.PrpFL4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PrpFL4.Location = New System.Drawing.Point(134, 81)
        Me.PrpFL4.Name = "PrpFL4"
        Me.PrpFL4.Size = New System.Drawing.Size(194, 20)
        '
        'PrpFL3
        '
        Me.PrpFL3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PrpFL3.Location = New System.Drawing.Point(134, 55)
        Me.PrpFL3.Name = "PrpFL3"
        Me.PrpFL3.Size = New System.Drawing.Size(194, 20)
        '
        'PrpFL2
        '
        Me.PrpFL2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PrpFL2.Location = New System.Drawing.Point(134, 29)
        Me.PrpFL2.Name = "PrpFL2"
        Me.PrpFL2.Size = New System.Drawing.Size(194, 20)
        '
        'PrpTit
        '
        Me.PrpTit.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.PrpTit.Location = New System.Drawing.Point(29, 2)
        Me.PrpTit.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.PrpTit.Name = "PrpTit"
        Me.PrpTit.Size = New System.Drawing.Size(99, 20)
        Me.PrpTit.Text = "Title"
        Me.PrpTit.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PrpCom
        '
        Me.PrpCom.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.PrpCom.Location = New System.Drawing.Point(29, 106)
        Me.PrpCom.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.PrpCom.Name = "PrpCom"
        Me.PrpCom.Size = New System.Drawing.Size(99, 20)
        Me.PrpCom.Text = "Comments"
        Me.PrpCom.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PrpFL1
        '
        Me.PrpFL1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PrpFL1.Location = New System.Drawing.Point(134, 3)
        Me.PrpFL1.Name = "PrpFL1"
        Me.PrpFL1.Size = New System.Drawing.Size(194, 20)
        '
        'PrpSub
        '
        Me.PrpSub.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.PrpSub.Location = New System.Drawing.Point(29, 28)
        Me.PrpSub.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.PrpSub.Name = "PrpSub"
        Me.PrpSub.Size = New System.Drawing.Size(99, 20)
        Me.PrpSub.Text = "Subject"
        Me.PrpSub.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PrpAut
        '
        Me.PrpAut.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.PrpAut.Location = New System.Drawing.Point(29, 54)
        Me.PrpAut.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.PrpAut.Name = "PrpAut"
        Me.PrpAut.Size = New System.Drawing.Size(99, 20)
        Me.PrpAut.Text = "Author"
        Me.PrpAut.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PrpKey
        '
        Me.PrpKey.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.PrpKey.Location = New System.Drawing.Point(29, 80)
        Me.PrpKey.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.PrpKey.Name = "PrpKey"
        Me.PrpKey.Size = New System.Drawing.Size(99, 20)
        Me.PrpKey.Text = "Keywords"
        Me.PrpKey.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PrpBar
        '
        Me.PrpBar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PrpBar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.PrpBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PrpAcq, Me.PrpClp})
        Me.PrpBar.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.VerticalStackWithOverflow
        Me.PrpBar.Location = New System.Drawing.Point(0, 0)
        Me.PrpBar.Name = "PrpBar"
        Me.PrpLyo.SetRowSpan(Me.PrpBar, 2)
        Me.PrpBar.Size = New System.Drawing.Size(26, 52)
        '
        'PrpAcq
        '
        Me.PrpAcq.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.PrpAcq.Image = Global.ZalvaVio.My.Resources.Resources.CAD_DK
        Me.PrpAcq.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.PrpAcq.Name = "PrpAcq"
        Me.PrpAcq.Size = New System.Drawing.Size(24, 20)
        Me.PrpAcq.Tag = "CAD"
        Me.PrpAcq.Text = "Acquire from Drawing"
        '
        'PrpClp
        '
        Me.PrpClp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.PrpClp.Image = Global.ZalvaVio.My.Resources.Resources.PASTE_DK
        Me.PrpClp.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.PrpClp.Name = "PrpClp"
        Me.PrpClp.Size = New System.Drawing.Size(24, 20)
        Me.PrpClp.Tag = "PASTE"
        Me.PrpClp.Text = "Acquire from Clipboard"
        '
        'PrpDat
        '
        Me.PrpDat.AllowUserToAddRows = False
        Me.PrpDat.AllowUserToDeleteRows = False
        Me.PrpDat.AllowUserToResizeRows = False
        Me.PrpDat.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle9.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.PrpDat.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle9
        Me.PrpDat.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.PrpLyo.SetColumnSpan(Me.PrpDat, 3)
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle10.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle10.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle10.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle10.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.PrpDat.DefaultCellStyle = DataGridViewCellStyle10
        Me.PrpDat.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PrpDat.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.PrpDat.Location = New System.Drawing.Point(29, 225)
        Me.PrpDat.Name = "PrpDat"
        Me.PrpDat.RowHeadersWidth = 24
        Me.PrpDat.Size = New System.Drawing.Size(632, 94)
        '
        '_Purge
        '
        Me._Purge.Controls.Add(Me.GroupBox3)
        Me._Purge.Controls.Add(Me.GroupBox6)
        Me._Purge.Controls.Add(Me.Frame8)
        Me._Purge.Location = New System.Drawing.Point(4, 25)
        Me._Purge.Name = "_Purge"
        Me._Purge.Size = New System.Drawing.Size(664, 322)
        Me._Purge.Text = "Purge"
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox3.Controls.Add(Me.PurTbl)
        Me.GroupBox3.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(549, 316)
        Me.GroupBox3.Text = "Tables"
        '
        'PurTbl
        '
        Me.PurTbl.ColumnCount = 5
        Me.PurTbl.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.PurTbl.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.PurTbl.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.PurTbl.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.PurTbl.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.PurTbl.Controls.Add(Me.DicPan, 1, 1)
        Me.PurTbl.Controls.Add(Me.PurSty, 4, 0)
        Me.PurTbl.Controls.Add(Me.PurDot, 2, 0)
        Me.PurTbl.Controls.Add(Me.PurDic, 1, 0)
        Me.PurTbl.Controls.Add(Me.PurAnn, 0, 0)
        Me.PurTbl.Controls.Add(Me.PurUcs, 4, 1)
        Me.PurTbl.Controls.Add(Me.PurGrp, 2, 2)
        Me.PurTbl.Controls.Add(Me.PurVue, 4, 2)
        Me.PurTbl.Controls.Add(Me.PurDim, 2, 1)
        Me.PurTbl.Controls.Add(Me.PurLay, 3, 0)
        Me.PurTbl.Controls.Add(Me.PurAid, 0, 1)
        Me.PurTbl.Controls.Add(Me.PurBlk, 0, 2)
        Me.PurTbl.Controls.Add(Me.PurLtp, 3, 1)
        Me.PurTbl.Controls.Add(Me.PurPcf, 3, 2)
        Me.PurTbl.Controls.Add(Me.PurDep, 0, 4)
        Me.PurTbl.Controls.Add(Me.GrpPan, 2, 3)
        Me.PurTbl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PurTbl.Location = New System.Drawing.Point(3, 16)
        Me.PurTbl.Name = "PurTbl"
        Me.PurTbl.RowCount = 5
        Me.PurTbl.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.PurTbl.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.PurTbl.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.PurTbl.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.PurTbl.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.PurTbl.Size = New System.Drawing.Size(543, 297)
        '
        'DicPan
        '
        Me.DicPan.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DicPan.Controls.Add(Me.DicLyo)
        Me.DicPan.Location = New System.Drawing.Point(113, 26)
        Me.DicPan.Margin = New System.Windows.Forms.Padding(21, 3, 3, 3)
        Me.DicPan.Name = "DicPan"
        Me.PurTbl.SetRowSpan(Me.DicPan, 3)
        Me.DicPan.Size = New System.Drawing.Size(175, 245)
        '
        'DicLyo
        '
        Me.DicLyo.ColumnCount = 3
        Me.DicLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 16.0!))
        Me.DicLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.DicLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.DicLyo.Controls.Add(Me.PurExc, 2, 5)
        Me.DicLyo.Controls.Add(Me.PurAll, 0, 0)
        Me.DicLyo.Controls.Add(Me.PurSpc, 0, 1)
        Me.DicLyo.Controls.Add(Me.PurInc, 2, 3)
        Me.DicLyo.Controls.Add(Me.Label1, 1, 3)
        Me.DicLyo.Controls.Add(Me.Label2, 1, 5)
        Me.DicLyo.Location = New System.Drawing.Point(0, 0)
        Me.DicLyo.Name = "DicLyo"
        Me.DicLyo.RowCount = 6
        Me.DicLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.DicLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.DicLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.DicLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.DicLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.DicLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.DicLyo.Size = New System.Drawing.Size(151, 243)
        '
        'PurExc
        '
        Me.PurExc.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PurExc.Location = New System.Drawing.Point(73, 145)
        Me.PurExc.Multiline = True
        Me.PurExc.Name = "PurExc"
        Me.PurExc.Size = New System.Drawing.Size(75, 95)
        '
        'PurAll
        '
        Me.PurAll.AutoSize = True
        Me.DicLyo.SetColumnSpan(Me.PurAll, 3)
        Me.PurAll.Location = New System.Drawing.Point(3, 1)
        Me.PurAll.Margin = New System.Windows.Forms.Padding(3, 1, 0, 1)
        Me.PurAll.Name = "PurAll"
        Me.PurAll.Size = New System.Drawing.Size(36, 17)
        Me.PurAll.Text = "All"
        '
        'PurSpc
        '
        Me.PurSpc.AutoSize = True
        Me.PurSpc.Checked = True
        Me.DicLyo.SetColumnSpan(Me.PurSpc, 3)
        Me.PurSpc.Location = New System.Drawing.Point(3, 21)
        Me.PurSpc.Margin = New System.Windows.Forms.Padding(3, 2, 0, 3)
        Me.PurSpc.Name = "PurSpc"
        Me.PurSpc.Size = New System.Drawing.Size(69, 17)
        Me.PurSpc.Text = "Specified"
        '
        'PurInc
        '
        Me.PurInc.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PurInc.Location = New System.Drawing.Point(73, 44)
        Me.PurInc.Multiline = True
        Me.PurInc.Name = "PurInc"
        Me.PurInc.Size = New System.Drawing.Size(75, 95)
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(22, 44)
        Me.Label1.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 13)
        Me.Label1.Text = "Include:"
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(19, 145)
        Me.Label2.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(48, 13)
        Me.Label2.Text = "Exclude:"
        '
        'PurSty
        '
        Me.PurSty.AutoSize = True
        Me.PurSty.BackColor = System.Drawing.SystemColors.Control
        Me.PurSty.Location = New System.Drawing.Point(465, 3)
        Me.PurSty.Name = "PurSty"
        Me.PurSty.Size = New System.Drawing.Size(75, 17)
        Me.PurSty.Text = "TextStyles"
        '
        'PurDot
        '
        Me.PurDot.AutoSize = True
        Me.PurDot.BackColor = System.Drawing.SystemColors.Control
        Me.PurDot.Location = New System.Drawing.Point(294, 3)
        Me.PurDot.Name = "PurDot"
        Me.PurDot.Size = New System.Drawing.Size(77, 17)
        Me.PurDot.Text = "DrawOrder"
        '
        'PurDic
        '
        Me.PurDic.AutoSize = True
        Me.PurDic.BackColor = System.Drawing.SystemColors.Control
        Me.PurDic.Location = New System.Drawing.Point(95, 3)
        Me.PurDic.Name = "PurDic"
        Me.PurDic.Size = New System.Drawing.Size(81, 17)
        Me.PurDic.Text = "Dictionaries"
        '
        'PurAnn
        '
        Me.PurAnn.AutoSize = True
        Me.PurAnn.BackColor = System.Drawing.SystemColors.Control
        Me.PurAnn.Location = New System.Drawing.Point(3, 3)
        Me.PurAnn.Name = "PurAnn"
        Me.PurAnn.Size = New System.Drawing.Size(86, 17)
        Me.PurAnn.Text = "Anno Scales"
        '
        'PurUcs
        '
        Me.PurUcs.AutoSize = True
        Me.PurUcs.BackColor = System.Drawing.SystemColors.Control
        Me.PurUcs.Location = New System.Drawing.Point(465, 26)
        Me.PurUcs.Name = "PurUcs"
        Me.PurUcs.Size = New System.Drawing.Size(53, 17)
        Me.PurUcs.Text = "UCSs"
        '
        'PurGrp
        '
        Me.PurGrp.AutoSize = True
        Me.PurGrp.BackColor = System.Drawing.SystemColors.Control
        Me.PurGrp.Location = New System.Drawing.Point(294, 49)
        Me.PurGrp.Name = "PurGrp"
        Me.PurGrp.Size = New System.Drawing.Size(60, 17)
        Me.PurGrp.Text = "Groups"
        '
        'PurVue
        '
        Me.PurVue.AutoSize = True
        Me.PurVue.BackColor = System.Drawing.SystemColors.Control
        Me.PurVue.Location = New System.Drawing.Point(465, 49)
        Me.PurVue.Name = "PurVue"
        Me.PurVue.Size = New System.Drawing.Size(54, 17)
        Me.PurVue.Text = "Views"
        '
        'PurDim
        '
        Me.PurDim.AutoSize = True
        Me.PurDim.BackColor = System.Drawing.SystemColors.Control
        Me.PurDim.Location = New System.Drawing.Point(294, 26)
        Me.PurDim.Name = "PurDim"
        Me.PurDim.Size = New System.Drawing.Size(72, 17)
        Me.PurDim.Text = "DimStyles"
        '
        'PurLay
        '
        Me.PurLay.AutoSize = True
        Me.PurLay.BackColor = System.Drawing.SystemColors.Control
        Me.PurLay.Location = New System.Drawing.Point(377, 3)
        Me.PurLay.Name = "PurLay"
        Me.PurLay.Size = New System.Drawing.Size(57, 17)
        Me.PurLay.Text = "Layers"
        '
        'PurAid
        '
        Me.PurAid.AutoSize = True
        Me.PurAid.BackColor = System.Drawing.SystemColors.Control
        Me.PurAid.Location = New System.Drawing.Point(3, 26)
        Me.PurAid.Name = "PurAid"
        Me.PurAid.Size = New System.Drawing.Size(61, 17)
        Me.PurAid.Text = "AppIDs"
        '
        'PurBlk
        '
        Me.PurBlk.AutoSize = True
        Me.PurBlk.BackColor = System.Drawing.SystemColors.Control
        Me.PurBlk.Location = New System.Drawing.Point(3, 49)
        Me.PurBlk.Name = "PurBlk"
        Me.PurBlk.Size = New System.Drawing.Size(58, 17)
        Me.PurBlk.Text = "Blocks"
        '
        'PurLtp
        '
        Me.PurLtp.AutoSize = True
        Me.PurLtp.BackColor = System.Drawing.SystemColors.Control
        Me.PurLtp.Location = New System.Drawing.Point(377, 26)
        Me.PurLtp.Name = "PurLtp"
        Me.PurLtp.Size = New System.Drawing.Size(71, 17)
        Me.PurLtp.Text = "Linetypes"
        '
        'PurPcf
        '
        Me.PurPcf.AutoSize = True
        Me.PurPcf.BackColor = System.Drawing.SystemColors.Control
        Me.PurPcf.Location = New System.Drawing.Point(377, 49)
        Me.PurPcf.Name = "PurPcf"
        Me.PurPcf.Size = New System.Drawing.Size(82, 17)
        Me.PurPcf.Text = "Plot Configs"
        '
        'PurDep
        '
        Me.PurDep.AutoSize = True
        Me.PurDep.BackColor = System.Drawing.SystemColors.Control
        Me.PurTbl.SetColumnSpan(Me.PurDep, 5)
        Me.PurDep.Location = New System.Drawing.Point(3, 277)
        Me.PurDep.Name = "PurDep"
        Me.PurDep.Size = New System.Drawing.Size(181, 17)
        Me.PurDep.Text = "Process Xref Dependent Objects"
        '
        'GrpPan
        '
        Me.GrpPan.AutoSize = True
        Me.GrpPan.Controls.Add(Me.PurGrA)
        Me.GrpPan.Controls.Add(Me.PurGrE)
        Me.GrpPan.Location = New System.Drawing.Point(312, 72)
        Me.GrpPan.Margin = New System.Windows.Forms.Padding(21, 3, 3, 3)
        Me.GrpPan.Name = "GrpPan"
        Me.GrpPan.Size = New System.Drawing.Size(54, 38)
        '
        'PurGrA
        '
        Me.PurGrA.AutoSize = True
        Me.PurGrA.Checked = True
        Me.PurGrA.Location = New System.Drawing.Point(0, 1)
        Me.PurGrA.Margin = New System.Windows.Forms.Padding(21, 1, 0, 1)
        Me.PurGrA.Name = "PurGrA"
        Me.PurGrA.Size = New System.Drawing.Size(36, 17)
        Me.PurGrA.Text = "All"
        '
        'PurGrE
        '
        Me.PurGrE.AutoSize = True
        Me.PurGrE.Location = New System.Drawing.Point(0, 21)
        Me.PurGrE.Margin = New System.Windows.Forms.Padding(21, 1, 0, 0)
        Me.PurGrE.Name = "PurGrE"
        Me.PurGrE.Size = New System.Drawing.Size(54, 17)
        Me.PurGrE.Text = "Empty"
        '
        'GroupBox6
        '
        Me.GroupBox6.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox6.Controls.Add(Me.PurEmp)
        Me.GroupBox6.Controls.Add(Me.PurZer)
        Me.GroupBox6.Controls.Add(Me.PurFlt)
        Me.GroupBox6.Controls.Add(Me.PurSta)
        Me.GroupBox6.Controls.Add(Me.PurLmn)
        Me.GroupBox6.Location = New System.Drawing.Point(555, 0)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(104, 125)
        Me.GroupBox6.Text = "Objects"
        '
        'PurEmp
        '
        Me.PurEmp.AutoSize = True
        Me.PurEmp.BackColor = System.Drawing.SystemColors.Control
        Me.PurEmp.Location = New System.Drawing.Point(10, 16)
        Me.PurEmp.Name = "PurEmp"
        Me.PurEmp.Size = New System.Drawing.Size(79, 17)
        Me.PurEmp.Text = "Empty Text"
        '
        'PurZer
        '
        Me.PurZer.AutoSize = True
        Me.PurZer.BackColor = System.Drawing.SystemColors.Control
        Me.PurZer.Location = New System.Drawing.Point(10, 36)
        Me.PurZer.Name = "PurZer"
        Me.PurZer.Size = New System.Drawing.Size(84, 17)
        Me.PurZer.Text = "Zero Length"
        '
        'PurFlt
        '
        Me.PurFlt.AutoSize = True
        Me.PurFlt.BackColor = System.Drawing.SystemColors.Control
        Me.PurFlt.Location = New System.Drawing.Point(10, 56)
        Me.PurFlt.Name = "PurFlt"
        Me.PurFlt.Size = New System.Drawing.Size(82, 17)
        Me.PurFlt.Text = "Layer Filters"
        '
        'PurSta
        '
        Me.PurSta.AutoSize = True
        Me.PurSta.BackColor = System.Drawing.SystemColors.Control
        Me.PurSta.Location = New System.Drawing.Point(10, 76)
        Me.PurSta.Name = "PurSta"
        Me.PurSta.Size = New System.Drawing.Size(85, 17)
        Me.PurSta.Text = "Layer States"
        '
        'PurLmn
        '
        Me.PurLmn.AutoSize = True
        Me.PurLmn.BackColor = System.Drawing.SystemColors.Control
        Me.PurLmn.Location = New System.Drawing.Point(10, 96)
        Me.PurLmn.Name = "PurLmn"
        Me.PurLmn.Size = New System.Drawing.Size(89, 17)
        Me.PurLmn.Text = "LMAN States"
        '
        'Frame8
        '
        Me.Frame8.BackColor = System.Drawing.SystemColors.Control
        Me.Frame8.Controls.Add(Me.PurBla)
        Me.Frame8.Location = New System.Drawing.Point(555, 131)
        Me.Frame8.Name = "Frame8"
        Me.Frame8.Size = New System.Drawing.Size(104, 185)
        Me.Frame8.Text = "Correct"
        '
        'PurBla
        '
        Me.PurBla.AutoSize = True
        Me.PurBla.BackColor = System.Drawing.SystemColors.Control
        Me.PurBla.Location = New System.Drawing.Point(6, 16)
        Me.PurBla.Name = "PurBla"
        Me.PurBla.Size = New System.Drawing.Size(83, 17)
        Me.PurBla.Text = "Blank Block"
        '
        '_Redefine
        '
        Me._Redefine.Controls.Add(Me.RedGrd)
        Me._Redefine.Controls.Add(Me.RedBar)
        Me._Redefine.Location = New System.Drawing.Point(4, 25)
        Me._Redefine.Name = "_Redefine"
        Me._Redefine.Size = New System.Drawing.Size(664, 322)
        Me._Redefine.Text = "Redefine"
        '
        'RedGrd
        '
        Me.RedGrd.AllowUserToAddRows = False
        Me.RedGrd.AllowUserToDeleteRows = False
        Me.RedGrd.AllowUserToResizeRows = False
        Me.RedGrd.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.RedGrd.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle11.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle11.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle11.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle11.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle11.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.RedGrd.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle11
        Me.RedGrd.ColumnHeadersHeight = 20
        Me.RedGrd.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.RedBlk, Me.RedFil})
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle12.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle12.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle12.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle12.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle12.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.RedGrd.DefaultCellStyle = DataGridViewCellStyle12
        Me.RedGrd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RedGrd.Location = New System.Drawing.Point(0, 25)
        Me.RedGrd.Name = "RedGrd"
        Me.RedGrd.RowHeadersVisible = False
        Me.RedGrd.Size = New System.Drawing.Size(664, 297)
        '
        'RedBlk
        '
        Me.RedBlk.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.RedBlk.HeaderText = "Block"
        Me.RedBlk.Name = "RedBlk"
        Me.RedBlk.Width = 56
        '
        'RedFil
        '
        Me.RedFil.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.RedFil.HeaderText = "File"
        Me.RedFil.Name = "RedFil"
        '
        'RedBar
        '
        Me.RedBar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.RedBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RedNew, Me.RedAdd, Me.RedOne, Me.RedAtt, Me.RedPos, Me.RedWid})
        Me.RedBar.Location = New System.Drawing.Point(0, 0)
        Me.RedBar.Name = "RedBar"
        Me.RedBar.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.RedBar.Size = New System.Drawing.Size(664, 25)
        '
        'RedNew
        '
        Me.RedNew.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.RedNew.Image = Global.ZalvaVio.My.Resources.Resources.NEW_DK
        Me.RedNew.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.RedNew.Name = "RedNew"
        Me.RedNew.Size = New System.Drawing.Size(23, 22)
        Me.RedNew.Tag = "NEW"
        Me.RedNew.Text = "Clear List"
        '
        'RedAdd
        '
        Me.RedAdd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.RedAdd.Image = Global.ZalvaVio.My.Resources.Resources.ADD_DK
        Me.RedAdd.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.RedAdd.Name = "RedAdd"
        Me.RedAdd.Size = New System.Drawing.Size(23, 22)
        Me.RedAdd.Tag = "ADD"
        Me.RedAdd.Text = "Add Files"
        '
        'RedOne
        '
        Me.RedOne.Name = "RedOne"
        Me.RedOne.Size = New System.Drawing.Size(6, 25)
        '
        'RedAtt
        '
        Me.RedAtt.CheckOnClick = True
        Me.RedAtt.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.RedAtt.Image = Global.ZalvaVio.My.Resources.Resources.REFRESH_DK
        Me.RedAtt.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.RedAtt.Name = "RedAtt"
        Me.RedAtt.Size = New System.Drawing.Size(23, 22)
        Me.RedAtt.Tag = "REFRESH"
        Me.RedAtt.Text = "Reinsert / Sync Attributes"
        '
        'RedPos
        '
        Me.RedPos.CheckOnClick = True
        Me.RedPos.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.RedPos.Image = Global.ZalvaVio.My.Resources.Resources.POINT_DK
        Me.RedPos.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.RedPos.Name = "RedPos"
        Me.RedPos.Size = New System.Drawing.Size(23, 22)
        Me.RedPos.Tag = "POINT"
        Me.RedPos.Text = "Preserve Positions"
        '
        'RedWid
        '
        Me.RedWid.CheckOnClick = True
        Me.RedWid.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.RedWid.Image = Global.ZalvaVio.My.Resources.Resources.WIDTH_DK
        Me.RedWid.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.RedWid.Name = "RedWid"
        Me.RedWid.Size = New System.Drawing.Size(23, 22)
        Me.RedWid.Tag = "WIDTH"
        Me.RedWid.Text = "Preserve Widths"
        '
        '_Rename
        '
        Me._Rename.Controls.Add(Me.RenameLayout)
        Me._Rename.Location = New System.Drawing.Point(4, 25)
        Me._Rename.Name = "_Rename"
        Me._Rename.Size = New System.Drawing.Size(664, 322)
        Me._Rename.Text = "Rename"
        '
        'RenameLayout
        '
        Me.RenameLayout.ColumnCount = 6
        Me.RenameLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.RenameLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.RenameLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.RenameLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.RenameLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.RenameLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.RenameLayout.Controls.Add(Me.RenAdd, 0, 1)
        Me.RenameLayout.Controls.Add(Me.RenGrd, 0, 0)
        Me.RenameLayout.Controls.Add(Me.RenSav, 4, 1)
        Me.RenameLayout.Controls.Add(Me.RenDel, 1, 1)
        Me.RenameLayout.Controls.Add(Me.RenSel, 2, 1)
        Me.RenameLayout.Controls.Add(Me.RenLod, 3, 1)
        Me.RenameLayout.Controls.Add(Me.RenClr, 5, 1)
        Me.RenameLayout.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RenameLayout.Location = New System.Drawing.Point(0, 0)
        Me.RenameLayout.Name = "RenameLayout"
        Me.RenameLayout.RowCount = 2
        Me.RenameLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.RenameLayout.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.RenameLayout.Size = New System.Drawing.Size(664, 322)
        '
        'RenAdd
        '
        Me.RenAdd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RenAdd.Location = New System.Drawing.Point(3, 296)
        Me.RenAdd.Name = "RenAdd"
        Me.RenAdd.Size = New System.Drawing.Size(104, 23)
        Me.RenAdd.Text = "Add"
        '
        'RenGrd
        '
        Me.RenGrd.AllowUserToAddRows = False
        Me.RenGrd.AllowUserToDeleteRows = False
        Me.RenGrd.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle13.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle13.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle13.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle13.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle13.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.RenGrd.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle13
        Me.RenGrd.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.RenGrd.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me._Object, Me._OldName, Me._NewName})
        Me.RenameLayout.SetColumnSpan(Me.RenGrd, 6)
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle14.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle14.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle14.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle14.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle14.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.RenGrd.DefaultCellStyle = DataGridViewCellStyle14
        Me.RenGrd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RenGrd.Location = New System.Drawing.Point(3, 3)
        Me.RenGrd.Name = "RenGrd"
        Me.RenGrd.RowHeadersVisible = False
        Me.RenGrd.Size = New System.Drawing.Size(658, 287)
        '
        '_Object
        '
        Me._Object.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.ComboBox
        Me._Object.HeaderText = "Object"
        Me._Object.Items.AddRange(New Object() {"Block", "DimStyle", "Group", "Layer", "Layout", "Linetype", "TextStyle", "UCS", "View"})
        Me._Object.Name = "_Object"
        Me._Object.Width = 80
        '
        '_OldName
        '
        Me._OldName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me._OldName.HeaderText = "Old Name"
        Me._OldName.Name = "_OldName"
        Me._OldName.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me._OldName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        '_NewName
        '
        Me._NewName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me._NewName.HeaderText = "New Name"
        Me._NewName.Name = "_NewName"
        '
        'RenSav
        '
        Me.RenSav.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RenSav.Location = New System.Drawing.Point(443, 296)
        Me.RenSav.Name = "RenSav"
        Me.RenSav.Size = New System.Drawing.Size(104, 23)
        Me.RenSav.Text = "Save ..."
        '
        'RenDel
        '
        Me.RenDel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RenDel.Location = New System.Drawing.Point(113, 296)
        Me.RenDel.Name = "RenDel"
        Me.RenDel.Size = New System.Drawing.Size(104, 23)
        Me.RenDel.Text = "Delete"
        '
        'RenSel
        '
        Me.RenSel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RenSel.Location = New System.Drawing.Point(223, 296)
        Me.RenSel.Name = "RenSel"
        Me.RenSel.Size = New System.Drawing.Size(104, 23)
        Me.RenSel.Text = "Select ..."
        '
        'RenLod
        '
        Me.RenLod.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RenLod.Location = New System.Drawing.Point(333, 296)
        Me.RenLod.Name = "RenLod"
        Me.RenLod.Size = New System.Drawing.Size(104, 23)
        Me.RenLod.Text = "Load ..."
        '
        'RenClr
        '
        Me.RenClr.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RenClr.Location = New System.Drawing.Point(553, 296)
        Me.RenClr.Name = "RenClr"
        Me.RenClr.Size = New System.Drawing.Size(108, 23)
        Me.RenClr.Text = "Clear"
        '
        '_Repath
        '
        Me._Repath.Controls.Add(Me.RepathLayout)
        Me._Repath.Location = New System.Drawing.Point(4, 25)
        Me._Repath.Name = "_Repath"
        Me._Repath.Size = New System.Drawing.Size(664, 322)
        Me._Repath.Text = "Repath"
        '
        'RepathLayout
        '
        Me.RepathLayout.ColumnCount = 5
        Me.RepathLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.RepathLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.RepathLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.RepathLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.RepathLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.RepathLayout.Controls.Add(Me.RepathRowAdd, 0, 1)
        Me.RepathLayout.Controls.Add(Me.RepathPrcGrd, 0, 0)
        Me.RepathLayout.Controls.Add(Me.RepathFilSav, 3, 1)
        Me.RepathLayout.Controls.Add(Me.RepathRowDel, 1, 1)
        Me.RepathLayout.Controls.Add(Me.RepathFilLod, 2, 1)
        Me.RepathLayout.Controls.Add(Me.RepathRowClr, 4, 1)
        Me.RepathLayout.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RepathLayout.Location = New System.Drawing.Point(0, 0)
        Me.RepathLayout.Name = "RepathLayout"
        Me.RepathLayout.RowCount = 2
        Me.RepathLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.RepathLayout.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.RepathLayout.Size = New System.Drawing.Size(664, 322)
        '
        'RepathRowAdd
        '
        Me.RepathRowAdd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RepathRowAdd.Location = New System.Drawing.Point(3, 296)
        Me.RepathRowAdd.Name = "RepathRowAdd"
        Me.RepathRowAdd.Size = New System.Drawing.Size(126, 23)
        Me.RepathRowAdd.Text = "Add"
        '
        'RepathPrcGrd
        '
        Me.RepathPrcGrd.AllowUserToAddRows = False
        Me.RepathPrcGrd.AllowUserToDeleteRows = False
        Me.RepathPrcGrd.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle15.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle15.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle15.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle15.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle15.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.RepathPrcGrd.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle15
        Me.RepathPrcGrd.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.RepathPrcGrd.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me._RepathObject, Me._RepathMatch, Me._RepathFind, Me._RepathReplace})
        Me.RepathLayout.SetColumnSpan(Me.RepathPrcGrd, 5)
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle16.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle16.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle16.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle16.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle16.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.RepathPrcGrd.DefaultCellStyle = DataGridViewCellStyle16
        Me.RepathPrcGrd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RepathPrcGrd.Location = New System.Drawing.Point(3, 3)
        Me.RepathPrcGrd.Name = "RepathPrcGrd"
        Me.RepathPrcGrd.RowHeadersVisible = False
        Me.RepathPrcGrd.Size = New System.Drawing.Size(658, 287)
        '
        '_RepathObject
        '
        Me._RepathObject.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.ComboBox
        Me._RepathObject.HeaderText = "Object"
        Me._RepathObject.Items.AddRange(New Object() {"Xref", "Image", "Style", "Shape"})
        Me._RepathObject.Name = "_RepathObject"
        Me._RepathObject.Width = 80
        '
        '_RepathMatch
        '
        Me._RepathMatch.HeaderText = "Match"
        Me._RepathMatch.Items.AddRange(New Object() {"Whole", "Left", "Mid", "Right"})
        Me._RepathMatch.Name = "_RepathMatch"
        Me._RepathMatch.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me._RepathMatch.Width = 80
        '
        '_RepathFind
        '
        Me._RepathFind.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me._RepathFind.HeaderText = "Find"
        Me._RepathFind.Name = "_RepathFind"
        '
        '_RepathReplace
        '
        Me._RepathReplace.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me._RepathReplace.HeaderText = "Replacement"
        Me._RepathReplace.Name = "_RepathReplace"
        '
        'RepathFilSav
        '
        Me.RepathFilSav.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RepathFilSav.Location = New System.Drawing.Point(399, 296)
        Me.RepathFilSav.Name = "RepathFilSav"
        Me.RepathFilSav.Size = New System.Drawing.Size(126, 23)
        Me.RepathFilSav.Text = "Save ..."
        '
        'RepathRowDel
        '
        Me.RepathRowDel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RepathRowDel.Location = New System.Drawing.Point(135, 296)
        Me.RepathRowDel.Name = "RepathRowDel"
        Me.RepathRowDel.Size = New System.Drawing.Size(126, 23)
        Me.RepathRowDel.Text = "Delete"
        '
        'RepathFilLod
        '
        Me.RepathFilLod.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RepathFilLod.Location = New System.Drawing.Point(267, 296)
        Me.RepathFilLod.Name = "RepathFilLod"
        Me.RepathFilLod.Size = New System.Drawing.Size(126, 23)
        Me.RepathFilLod.Text = "Load ..."
        '
        'RepathRowClr
        '
        Me.RepathRowClr.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RepathRowClr.Location = New System.Drawing.Point(531, 296)
        Me.RepathRowClr.Name = "RepathRowClr"
        Me.RepathRowClr.Size = New System.Drawing.Size(130, 23)
        Me.RepathRowClr.Text = "Clear"
        '
        '_Replace
        '
        Me._Replace.Controls.Add(Me.ReplaceLayout)
        Me._Replace.Location = New System.Drawing.Point(4, 25)
        Me._Replace.Name = "_Replace"
        Me._Replace.Size = New System.Drawing.Size(664, 322)
        Me._Replace.Text = "Replace"
        '
        'ReplaceLayout
        '
        Me.ReplaceLayout.ColumnCount = 2
        Me.ReplaceLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 24.91103!))
        Me.ReplaceLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 75.08897!))
        Me.ReplaceLayout.Controls.Add(Me.GroupBox12, 1, 2)
        Me.ReplaceLayout.Controls.Add(Me.GroupBox9, 0, 0)
        Me.ReplaceLayout.Controls.Add(Me.GroupBox10, 1, 0)
        Me.ReplaceLayout.Controls.Add(Me.GroupBox11, 1, 1)
        Me.ReplaceLayout.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ReplaceLayout.Location = New System.Drawing.Point(0, 0)
        Me.ReplaceLayout.Margin = New System.Windows.Forms.Padding(0)
        Me.ReplaceLayout.Name = "ReplaceLayout"
        Me.ReplaceLayout.RowCount = 3
        Me.ReplaceLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 53.0!))
        Me.ReplaceLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.ReplaceLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.ReplaceLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.ReplaceLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.ReplaceLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.ReplaceLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.ReplaceLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.ReplaceLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.ReplaceLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.ReplaceLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.ReplaceLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.ReplaceLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.ReplaceLayout.Size = New System.Drawing.Size(664, 322)
        '
        'GroupBox12
        '
        Me.GroupBox12.Controls.Add(Me.ReplaceRepGrd)
        Me.GroupBox12.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox12.Location = New System.Drawing.Point(168, 190)
        Me.GroupBox12.Name = "GroupBox12"
        Me.GroupBox12.Padding = New System.Windows.Forms.Padding(6, 3, 6, 6)
        Me.GroupBox12.Size = New System.Drawing.Size(493, 129)
        Me.GroupBox12.Text = "Replace"
        '
        'ReplaceRepGrd
        '
        Me.ReplaceRepGrd.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle17.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle17.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle17.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle17.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.ReplaceRepGrd.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle17
        Me.ReplaceRepGrd.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.ReplaceRepGrd.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewComboBoxColumn1, Me.DataGridViewComboBoxColumn2, Me.DataGridViewTextBoxColumn1})
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle18.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle18.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle18.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle18.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle18.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle18.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.ReplaceRepGrd.DefaultCellStyle = DataGridViewCellStyle18
        Me.ReplaceRepGrd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ReplaceRepGrd.Location = New System.Drawing.Point(6, 16)
        Me.ReplaceRepGrd.Name = "ReplaceRepGrd"
        Me.ReplaceRepGrd.RowHeadersWidth = 24
        Me.ReplaceRepGrd.Size = New System.Drawing.Size(481, 107)
        '
        'DataGridViewComboBoxColumn1
        '
        Me.DataGridViewComboBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewComboBoxColumn1.HeaderText = "Field"
        Me.DataGridViewComboBoxColumn1.Name = "DataGridViewComboBoxColumn1"
        Me.DataGridViewComboBoxColumn1.Width = 120
        '
        'DataGridViewComboBoxColumn2
        '
        Me.DataGridViewComboBoxColumn2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewComboBoxColumn2.HeaderText = "Operator"
        Me.DataGridViewComboBoxColumn2.Name = "DataGridViewComboBoxColumn2"
        Me.DataGridViewComboBoxColumn2.Width = 60
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn1.HeaderText = "Value"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.ReplacePrcLst)
        Me.GroupBox9.Controls.Add(Me.AssignLayout)
        Me.GroupBox9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox9.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Padding = New System.Windows.Forms.Padding(6, 3, 6, 6)
        Me.ReplaceLayout.SetRowSpan(Me.GroupBox9, 3)
        Me.GroupBox9.Size = New System.Drawing.Size(159, 316)
        Me.GroupBox9.Text = "Assignments"
        '
        'ReplacePrcLst
        '
        Me.ReplacePrcLst.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ReplacePrcLst.FormattingEnabled = True
        Me.ReplacePrcLst.Location = New System.Drawing.Point(6, 16)
        Me.ReplacePrcLst.Name = "ReplacePrcLst"
        Me.ReplacePrcLst.Size = New System.Drawing.Size(147, 248)
        '
        'AssignLayout
        '
        Me.AssignLayout.AutoSize = True
        Me.AssignLayout.ColumnCount = 3
        Me.AssignLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.AssignLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.AssignLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.AssignLayout.Controls.Add(Me.ReplaceLoad, 0, 1)
        Me.AssignLayout.Controls.Add(Me.ReplaceSave, 0, 1)
        Me.AssignLayout.Controls.Add(Me.ReplaceSort, 0, 1)
        Me.AssignLayout.Controls.Add(Me.ReplaceAdd, 0, 0)
        Me.AssignLayout.Controls.Add(Me.ReplaceDelete, 1, 0)
        Me.AssignLayout.Controls.Add(Me.ReplaceClear, 2, 0)
        Me.AssignLayout.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.AssignLayout.Location = New System.Drawing.Point(6, 264)
        Me.AssignLayout.Name = "AssignLayout"
        Me.AssignLayout.RowCount = 2
        Me.AssignLayout.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.AssignLayout.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.AssignLayout.Size = New System.Drawing.Size(147, 46)
        '
        'ReplaceLoad
        '
        Me.ReplaceLoad.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ReplaceLoad.Location = New System.Drawing.Point(0, 23)
        Me.ReplaceLoad.Margin = New System.Windows.Forms.Padding(0)
        Me.ReplaceLoad.Name = "ReplaceLoad"
        Me.ReplaceLoad.Size = New System.Drawing.Size(49, 23)
        Me.ReplaceLoad.Text = "Load"
        '
        'ReplaceSave
        '
        Me.ReplaceSave.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ReplaceSave.Location = New System.Drawing.Point(49, 23)
        Me.ReplaceSave.Margin = New System.Windows.Forms.Padding(0)
        Me.ReplaceSave.Name = "ReplaceSave"
        Me.ReplaceSave.Size = New System.Drawing.Size(49, 23)
        Me.ReplaceSave.Text = "Save"
        '
        'ReplaceSort
        '
        Me.ReplaceSort.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ReplaceSort.Location = New System.Drawing.Point(98, 23)
        Me.ReplaceSort.Margin = New System.Windows.Forms.Padding(0)
        Me.ReplaceSort.Name = "ReplaceSort"
        Me.ReplaceSort.Size = New System.Drawing.Size(49, 23)
        Me.ReplaceSort.Text = "Sort"
        '
        'ReplaceAdd
        '
        Me.ReplaceAdd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ReplaceAdd.Location = New System.Drawing.Point(0, 0)
        Me.ReplaceAdd.Margin = New System.Windows.Forms.Padding(0)
        Me.ReplaceAdd.Name = "ReplaceAdd"
        Me.ReplaceAdd.Size = New System.Drawing.Size(49, 23)
        Me.ReplaceAdd.Text = "Add"
        '
        'ReplaceDelete
        '
        Me.ReplaceDelete.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ReplaceDelete.Location = New System.Drawing.Point(49, 0)
        Me.ReplaceDelete.Margin = New System.Windows.Forms.Padding(0)
        Me.ReplaceDelete.Name = "ReplaceDelete"
        Me.ReplaceDelete.Size = New System.Drawing.Size(49, 23)
        Me.ReplaceDelete.Text = "Delete"
        '
        'ReplaceClear
        '
        Me.ReplaceClear.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ReplaceClear.Location = New System.Drawing.Point(98, 0)
        Me.ReplaceClear.Margin = New System.Windows.Forms.Padding(0)
        Me.ReplaceClear.Name = "ReplaceClear"
        Me.ReplaceClear.Size = New System.Drawing.Size(49, 23)
        Me.ReplaceClear.Text = "Clear"
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.RepObjTyp)
        Me.GroupBox10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox10.Location = New System.Drawing.Point(168, 3)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Padding = New System.Windows.Forms.Padding(6, 3, 6, 3)
        Me.GroupBox10.Size = New System.Drawing.Size(493, 47)
        Me.GroupBox10.Text = "Object Type"
        '
        'RepObjTyp
        '
        Me.RepObjTyp.Dock = System.Windows.Forms.DockStyle.Top
        Me.RepObjTyp.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.RepObjTyp.FormattingEnabled = True
        Me.RepObjTyp.Items.AddRange(New Object() {"*", "Obj2dPolyline", "Obj3dPolyline", "Obj3dSolid", "ObjArc", "ObjAttribute", "ObjBlockReference", "ObjCircle", "ObjDimension", "ObjEllipse", "ObjFace", "ObjHatch", "ObjLeader", "ObjLine", "ObjMLeader", "ObjMline", "ObjMText", "ObjPoint", "ObjPolyline", "ObjRasterImage", "ObjRay", "ObjRegion", "ObjSolid", "ObjSpline", "ObjText", "ObjXline"})
        Me.RepObjTyp.Location = New System.Drawing.Point(6, 16)
        Me.RepObjTyp.Name = "RepObjTyp"
        Me.RepObjTyp.Size = New System.Drawing.Size(481, 21)
        Me.RepObjTyp.Sorted = True
        '
        'GroupBox11
        '
        Me.GroupBox11.Controls.Add(Me.ReplaceFndGrd)
        Me.GroupBox11.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox11.Location = New System.Drawing.Point(168, 56)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Padding = New System.Windows.Forms.Padding(6, 3, 6, 6)
        Me.GroupBox11.Size = New System.Drawing.Size(493, 128)
        Me.GroupBox11.Text = "Find"
        '
        'ReplaceFndGrd
        '
        Me.ReplaceFndGrd.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle19.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle19.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle19.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle19.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.ReplaceFndGrd.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle19
        Me.ReplaceFndGrd.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.ReplaceFndGrd.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me._Field, Me._Operator, Me._Value})
        DataGridViewCellStyle20.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle20.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle20.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle20.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle20.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle20.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle20.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.ReplaceFndGrd.DefaultCellStyle = DataGridViewCellStyle20
        Me.ReplaceFndGrd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ReplaceFndGrd.Location = New System.Drawing.Point(6, 16)
        Me.ReplaceFndGrd.Name = "ReplaceFndGrd"
        Me.ReplaceFndGrd.RowHeadersWidth = 24
        Me.ReplaceFndGrd.Size = New System.Drawing.Size(481, 106)
        '
        '_Field
        '
        Me._Field.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me._Field.HeaderText = "Field"
        Me._Field.Name = "_Field"
        Me._Field.Width = 120
        '
        '_Operator
        '
        Me._Operator.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me._Operator.HeaderText = "Operator"
        Me._Operator.Name = "_Operator"
        Me._Operator.Width = 60
        '
        '_Value
        '
        Me._Value.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me._Value.HeaderText = "Value"
        Me._Value.Name = "_Value"
        '
        '_SetVar
        '
        Me._SetVar.Controls.Add(Me.VarGrd)
        Me._SetVar.Controls.Add(Me.VarBar)
        Me._SetVar.Location = New System.Drawing.Point(4, 25)
        Me._SetVar.Name = "_SetVar"
        Me._SetVar.Size = New System.Drawing.Size(664, 322)
        Me._SetVar.Text = "SetVar"
        '
        'VarGrd
        '
        Me.VarGrd.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle21.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle21.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle21.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle21.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle21.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle21.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.VarGrd.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle21
        Me.VarGrd.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.VarGrd.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.VarNam, Me.VarVal})
        DataGridViewCellStyle22.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle22.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle22.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle22.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle22.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle22.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle22.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.VarGrd.DefaultCellStyle = DataGridViewCellStyle22
        Me.VarGrd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.VarGrd.Location = New System.Drawing.Point(0, 0)
        Me.VarGrd.Name = "VarGrd"
        Me.VarGrd.RowHeadersWidth = 24
        Me.VarGrd.Size = New System.Drawing.Size(641, 322)
        '
        'VarNam
        '
        Me.VarNam.HeaderText = "Variable"
        Me.VarNam.Name = "VarNam"
        Me.VarNam.Width = 151
        '
        'VarVal
        '
        Me.VarVal.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.VarVal.HeaderText = "Set To Value"
        Me.VarVal.Name = "VarVal"
        '
        'VarBar
        '
        Me.VarBar.Dock = System.Windows.Forms.DockStyle.Right
        Me.VarBar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.VarBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.VarNew, Me.VarLod, Me.VarSav, Me.ToolStripSeparator7, Me.VarGet, Me.ToolStripSeparator5, Me.VarAdd, Me.VarDel, Me.ToolStripSeparator6, Me.VarPrt})
        Me.VarBar.Location = New System.Drawing.Point(641, 0)
        Me.VarBar.Name = "VarBar"
        Me.VarBar.Padding = New System.Windows.Forms.Padding(0)
        Me.VarBar.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.VarBar.Size = New System.Drawing.Size(23, 322)
        '
        'VarNew
        '
        Me.VarNew.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.VarNew.Image = Global.ZalvaVio.My.Resources.Resources.NEW_DK
        Me.VarNew.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.VarNew.Name = "VarNew"
        Me.VarNew.Size = New System.Drawing.Size(22, 20)
        Me.VarNew.Tag = "NEW"
        Me.VarNew.Text = "Clear Grid"
        '
        'VarLod
        '
        Me.VarLod.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.VarLod.Image = Global.ZalvaVio.My.Resources.Resources.OPEN_DK
        Me.VarLod.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.VarLod.Name = "VarLod"
        Me.VarLod.Size = New System.Drawing.Size(22, 20)
        Me.VarLod.Tag = "OPEN"
        Me.VarLod.Text = "Load Settings ..."
        '
        'VarSav
        '
        Me.VarSav.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.VarSav.Image = Global.ZalvaVio.My.Resources.Resources.SAVE_DK
        Me.VarSav.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.VarSav.Name = "VarSav"
        Me.VarSav.Size = New System.Drawing.Size(22, 20)
        Me.VarSav.Tag = "SAVE"
        Me.VarSav.Text = "Save Settings ..."
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(22, 6)
        '
        'VarGet
        '
        Me.VarGet.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.VarGet.Image = Global.ZalvaVio.My.Resources.Resources.CAD_DK
        Me.VarGet.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.VarGet.Name = "VarGet"
        Me.VarGet.Size = New System.Drawing.Size(22, 20)
        Me.VarGet.Tag = "CAD"
        Me.VarGet.Text = "Get Currrent Value"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(22, 6)
        '
        'VarAdd
        '
        Me.VarAdd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.VarAdd.Image = Global.ZalvaVio.My.Resources.Resources.ROWADDBOT_DK
        Me.VarAdd.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.VarAdd.Name = "VarAdd"
        Me.VarAdd.Size = New System.Drawing.Size(22, 20)
        Me.VarAdd.Tag = "ROWADDBOT"
        Me.VarAdd.Text = "Row Add"
        '
        'VarDel
        '
        Me.VarDel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.VarDel.Image = Global.ZalvaVio.My.Resources.Resources.ROWDELMID_DK
        Me.VarDel.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.VarDel.Name = "VarDel"
        Me.VarDel.Size = New System.Drawing.Size(22, 20)
        Me.VarDel.Tag = "ROWDELMID"
        Me.VarDel.Text = "Row Delete"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(22, 6)
        '
        'VarPrt
        '
        Me.VarPrt.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.VarPrt.Image = Global.ZalvaVio.My.Resources.Resources.PRINT_DK
        Me.VarPrt.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.VarPrt.Name = "VarPrt"
        Me.VarPrt.Size = New System.Drawing.Size(22, 20)
        Me.VarPrt.Tag = "PRINT"
        Me.VarPrt.Text = "Print"
        '
        '_States
        '
        Me._States.Controls.Add(Me.StaGrd)
        Me._States.Controls.Add(Me.StaBar)
        Me._States.Location = New System.Drawing.Point(4, 25)
        Me._States.Name = "_States"
        Me._States.Size = New System.Drawing.Size(664, 322)
        Me._States.Text = "States"
        '
        'StaGrd
        '
        Me.StaGrd.AllowUserToAddRows = False
        Me.StaGrd.AllowUserToDeleteRows = False
        Me.StaGrd.AllowUserToResizeColumns = False
        Me.StaGrd.AllowUserToResizeRows = False
        Me.StaGrd.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle23.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle23.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle23.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle23.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle23.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle23.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle23.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.StaGrd.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle23
        Me.StaGrd.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.StaGrd.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.StaCom, Me.StaPrm})
        DataGridViewCellStyle24.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle24.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle24.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle24.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle24.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle24.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle24.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.StaGrd.DefaultCellStyle = DataGridViewCellStyle24
        Me.StaGrd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.StaGrd.Location = New System.Drawing.Point(0, 26)
        Me.StaGrd.Name = "StaGrd"
        Me.StaGrd.RowHeadersVisible = False
        Me.StaGrd.Size = New System.Drawing.Size(664, 296)
        '
        'StaCom
        '
        Me.StaCom.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.StaCom.HeaderText = "Command"
        Me.StaCom.Name = "StaCom"
        Me.StaCom.ReadOnly = True
        Me.StaCom.Width = 79
        '
        'StaPrm
        '
        Me.StaPrm.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.StaPrm.HeaderText = "Parameter(s)"
        Me.StaPrm.Name = "StaPrm"
        '
        'StaBar
        '
        Me.StaBar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.StaBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StaNew, Me.StaOne, Me.StaCmd, Me.StaAdd, Me.StaTwo, Me.StaDel, Me.StaMup, Me.StaMdn})
        Me.StaBar.Location = New System.Drawing.Point(0, 0)
        Me.StaBar.Name = "StaBar"
        Me.StaBar.Padding = New System.Windows.Forms.Padding(0, 0, 0, 3)
        Me.StaBar.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.StaBar.Size = New System.Drawing.Size(664, 26)
        '
        'StaNew
        '
        Me.StaNew.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.StaNew.Image = Global.ZalvaVio.My.Resources.Resources.NEW_DK
        Me.StaNew.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.StaNew.Name = "StaNew"
        Me.StaNew.Size = New System.Drawing.Size(23, 20)
        Me.StaNew.Tag = "NEW"
        Me.StaNew.Text = "Clear List"
        '
        'StaOne
        '
        Me.StaOne.Name = "StaOne"
        Me.StaOne.Size = New System.Drawing.Size(6, 23)
        '
        'StaCmd
        '
        Me.StaCmd.AutoSize = False
        Me.StaCmd.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.StaCmd.Items.AddRange(New Object() {"Delete", "Describe", "Export", "Import", "Rename", "Restore"})
        Me.StaCmd.Name = "StaCmd"
        Me.StaCmd.Size = New System.Drawing.Size(99, 23)
        Me.StaCmd.Sorted = True
        '
        'StaAdd
        '
        Me.StaAdd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.StaAdd.Image = Global.ZalvaVio.My.Resources.Resources.ACCEPT_DK
        Me.StaAdd.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.StaAdd.Name = "StaAdd"
        Me.StaAdd.Size = New System.Drawing.Size(23, 20)
        Me.StaAdd.Tag = "ACCEPT"
        Me.StaAdd.Text = "Add Command"
        '
        'StaTwo
        '
        Me.StaTwo.Name = "StaTwo"
        Me.StaTwo.Size = New System.Drawing.Size(6, 23)
        '
        'StaDel
        '
        Me.StaDel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.StaDel.Image = Global.ZalvaVio.My.Resources.Resources.ROWDELMID_DK
        Me.StaDel.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.StaDel.Name = "StaDel"
        Me.StaDel.Size = New System.Drawing.Size(23, 20)
        Me.StaDel.Tag = "ROWDELMID"
        Me.StaDel.Text = "Delete Row"
        '
        'StaMup
        '
        Me.StaMup.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.StaMup.Image = Global.ZalvaVio.My.Resources.Resources.ROWMOVUPP_DK
        Me.StaMup.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.StaMup.Name = "StaMup"
        Me.StaMup.Size = New System.Drawing.Size(23, 20)
        Me.StaMup.Tag = "ROWMOVUPP"
        Me.StaMup.Text = "Move Up"
        '
        'StaMdn
        '
        Me.StaMdn.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.StaMdn.Image = Global.ZalvaVio.My.Resources.Resources.ROWMOVDNN_DK
        Me.StaMdn.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.StaMdn.Name = "StaMdn"
        Me.StaMdn.Size = New System.Drawing.Size(23, 20)
        Me.StaMdn.Tag = "ROWMOVDNN"
        Me.StaMdn.Text = "Move Down"
        '
        '_Tables
        '
        Me._Tables.Controls.Add(Me.TablesResGrd)
        Me._Tables.Controls.Add(Me.TblBar)
        Me._Tables.Location = New System.Drawing.Point(4, 25)
        Me._Tables.Name = "_Tables"
        Me._Tables.Size = New System.Drawing.Size(664, 322)
        Me._Tables.Text = "Tables"
        '
        'TablesResGrd
        '
        Me.TablesResGrd.AllowUserToAddRows = False
        Me.TablesResGrd.AllowUserToDeleteRows = False
        Me.TablesResGrd.AllowUserToResizeColumns = False
        Me.TablesResGrd.AllowUserToResizeRows = False
        Me.TablesResGrd.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle25.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle25.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle25.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle25.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle25.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle25.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle25.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TablesResGrd.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle25
        Me.TablesResGrd.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle26.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle26.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle26.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle26.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle26.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle26.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle26.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.TablesResGrd.DefaultCellStyle = DataGridViewCellStyle26
        Me.TablesResGrd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TablesResGrd.Location = New System.Drawing.Point(0, 26)
        Me.TablesResGrd.Name = "TablesResGrd"
        Me.TablesResGrd.RowHeadersVisible = False
        Me.TablesResGrd.Size = New System.Drawing.Size(664, 296)
        '
        'TblBar
        '
        Me.TblBar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.TblBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TablesObjTyp, Me.TabOne, Me.TablesClpCpy, Me.TablesFilSav, Me.TablesPrint, Me.TablesDrwTbl, Me.TablesExpExl, Me.TablesExpWrd})
        Me.TblBar.Location = New System.Drawing.Point(0, 0)
        Me.TblBar.Name = "TblBar"
        Me.TblBar.Padding = New System.Windows.Forms.Padding(0, 0, 0, 3)
        Me.TblBar.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.TblBar.Size = New System.Drawing.Size(664, 26)
        '
        'TablesObjTyp
        '
        Me.TablesObjTyp.AutoSize = False
        Me.TablesObjTyp.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TablesObjTyp.Enabled = False
        Me.TablesObjTyp.Items.AddRange(New Object() {"AppID", "Block", "DimStyle", "Group", "Layer", "Layout", "Linetype", "Properties", "TableStyle", "TextStyle", "UCS", "View", "Xref"})
        Me.TablesObjTyp.Name = "TablesObjTyp"
        Me.TablesObjTyp.Size = New System.Drawing.Size(198, 23)
        Me.TablesObjTyp.Sorted = True
        '
        'TabOne
        '
        Me.TabOne.Name = "TabOne"
        Me.TabOne.Size = New System.Drawing.Size(6, 23)
        '
        'TablesClpCpy
        '
        Me.TablesClpCpy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TablesClpCpy.Image = Global.ZalvaVio.My.Resources.Resources.COPY_DK
        Me.TablesClpCpy.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TablesClpCpy.Name = "TablesClpCpy"
        Me.TablesClpCpy.Size = New System.Drawing.Size(23, 20)
        Me.TablesClpCpy.Tag = "COPY"
        Me.TablesClpCpy.Text = "Copy to Clipboard"
        '
        'TablesFilSav
        '
        Me.TablesFilSav.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TablesFilSav.Image = Global.ZalvaVio.My.Resources.Resources.SAVE_DK
        Me.TablesFilSav.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TablesFilSav.Name = "TablesFilSav"
        Me.TablesFilSav.Size = New System.Drawing.Size(23, 20)
        Me.TablesFilSav.Tag = "SAVE"
        Me.TablesFilSav.Text = "Save"
        '
        'TablesPrint
        '
        Me.TablesPrint.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TablesPrint.Image = Global.ZalvaVio.My.Resources.Resources.PRINT_DK
        Me.TablesPrint.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TablesPrint.Name = "TablesPrint"
        Me.TablesPrint.Size = New System.Drawing.Size(23, 20)
        Me.TablesPrint.Tag = "PRINT"
        Me.TablesPrint.Text = "Print"
        '
        'TablesDrwTbl
        '
        Me.TablesDrwTbl.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TablesDrwTbl.Image = Global.ZalvaVio.My.Resources.Resources.CAD_DK
        Me.TablesDrwTbl.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TablesDrwTbl.Name = "TablesDrwTbl"
        Me.TablesDrwTbl.Size = New System.Drawing.Size(23, 20)
        Me.TablesDrwTbl.Tag = "CAD"
        Me.TablesDrwTbl.Text = "Place as Table"
        '
        'TablesExpExl
        '
        Me.TablesExpExl.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TablesExpExl.Image = Global.ZalvaVio.My.Resources.Resources.EXCEL_DK
        Me.TablesExpExl.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TablesExpExl.Name = "TablesExpExl"
        Me.TablesExpExl.Size = New System.Drawing.Size(23, 20)
        Me.TablesExpExl.Tag = "EXCEL"
        Me.TablesExpExl.Text = "Export To Excel"
        '
        'TablesExpWrd
        '
        Me.TablesExpWrd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TablesExpWrd.Image = Global.ZalvaVio.My.Resources.Resources.WORD_DK
        Me.TablesExpWrd.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TablesExpWrd.Name = "TablesExpWrd"
        Me.TablesExpWrd.Size = New System.Drawing.Size(23, 20)
        Me.TablesExpWrd.Tag = "WORD"
        Me.TablesExpWrd.Text = "Export to Word"
        '
        'PreDat
        '
        Me.PreDat.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.PreDat.AutoSize = True
        Me.PreDat.Location = New System.Drawing.Point(153, 4)
        Me.PreDat.Name = "PreDat"
        Me.PreDat.Size = New System.Drawing.Size(141, 17)
        Me.PreDat.Text = "Preserve File Date/Time"
        '
        'DwgBak
        '
        Me.DwgBak.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.DwgBak.AutoSize = True
        Me.DwgBak.Location = New System.Drawing.Point(3, 4)
        Me.DwgBak.Name = "DwgBak"
        Me.DwgBak.Size = New System.Drawing.Size(144, 17)
        Me.DwgBak.Text = "Backup Existing Drawing"
        '
        'CmdLst
        '
        Me.CmdLst.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdLst.BackColor = System.Drawing.SystemColors.Control
        Me.CmdLst.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CmdLst.FormattingEnabled = True
        Me.CmdLst.Location = New System.Drawing.Point(3, 30)
        Me.CmdLst.Name = "CmdLst"
        Me.CmdLst.Size = New System.Drawing.Size(57, 195)
        '
        'CmdFrm
        '
        Me.CmdFrm.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdFrm.AutoSize = True
        Me.CmdFrm.Controls.Add(Me.CmdLyo)
        Me.CmdFrm.Location = New System.Drawing.Point(3, 3)
        Me.CmdFrm.Name = "CmdFrm"
        Me.CmdFrm.Padding = New System.Windows.Forms.Padding(3, 6, 3, 3)
        Me.CmdFrm.Size = New System.Drawing.Size(93, 253)
        Me.CmdFrm.Text = "Process List"
        '
        'CmdLyo
        '
        Me.CmdLyo.AutoSize = True
        Me.CmdLyo.ColumnCount = 2
        Me.CmdLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.CmdLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.CmdLyo.Controls.Add(Me.CmdLst, 0, 1)
        Me.CmdLyo.Controls.Add(Me.CmdNam, 0, 0)
        Me.CmdLyo.Controls.Add(Me.CmdBar, 1, 1)
        Me.CmdLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CmdLyo.Location = New System.Drawing.Point(3, 19)
        Me.CmdLyo.Name = "CmdLyo"
        Me.CmdLyo.RowCount = 2
        Me.CmdLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.CmdLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.CmdLyo.Size = New System.Drawing.Size(87, 231)
        '
        'CmdNam
        '
        Me.CmdNam.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdLyo.SetColumnSpan(Me.CmdNam, 2)
        Me.CmdNam.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmdNam.FormattingEnabled = True
        Me.CmdNam.Items.AddRange(New Object() {"Blocks", "Extract", "Layer", "PropSet", "Purge", "Redefine", "Rename", "Repath", "Replace", "SetVar", "States", "Tables"})
        Me.CmdNam.Location = New System.Drawing.Point(3, 3)
        Me.CmdNam.Name = "CmdNam"
        Me.CmdNam.Size = New System.Drawing.Size(81, 21)
        Me.CmdNam.Sorted = True
        '
        'CmdBar
        '
        Me.CmdBar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.CmdBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CmdAdd, Me.CmdDel, Me.CmdMup, Me.CmdMdn})
        Me.CmdBar.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.VerticalStackWithOverflow
        Me.CmdBar.Location = New System.Drawing.Point(63, 27)
        Me.CmdBar.Name = "CmdBar"
        Me.CmdBar.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.CmdBar.Size = New System.Drawing.Size(24, 94)
        '
        'CmdAdd
        '
        Me.CmdAdd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.CmdAdd.Image = Global.ZalvaVio.My.Resources.Resources.ACCEPT_DK
        Me.CmdAdd.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.CmdAdd.Name = "CmdAdd"
        Me.CmdAdd.Size = New System.Drawing.Size(22, 20)
        Me.CmdAdd.Tag = "ACCEPT"
        Me.CmdAdd.Text = "Add Process"
        '
        'CmdDel
        '
        Me.CmdDel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.CmdDel.Image = Global.ZalvaVio.My.Resources.Resources.CANCEL_DK
        Me.CmdDel.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.CmdDel.Name = "CmdDel"
        Me.CmdDel.Size = New System.Drawing.Size(22, 20)
        Me.CmdDel.Tag = "CANCEL"
        Me.CmdDel.Text = "Delete Process"
        '
        'CmdMup
        '
        Me.CmdMup.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.CmdMup.Image = Global.ZalvaVio.My.Resources.Resources.ROWMOVUPP_DK
        Me.CmdMup.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.CmdMup.Name = "CmdMup"
        Me.CmdMup.Size = New System.Drawing.Size(22, 20)
        Me.CmdMup.Tag = "ROWMOVUPP"
        Me.CmdMup.Text = "Move Up"
        '
        'CmdMdn
        '
        Me.CmdMdn.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.CmdMdn.Image = Global.ZalvaVio.My.Resources.Resources.ROWMOVDNN_DK
        Me.CmdMdn.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.CmdMdn.Name = "CmdMdn"
        Me.CmdMdn.Size = New System.Drawing.Size(22, 20)
        Me.CmdMdn.Tag = "ROWMOVDNN"
        Me.CmdMdn.Text = "Move Down"
        '
        'StartStop
        '
        Me.StartStop.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.StartStop.AutoSize = True
        Me.StartStop.Location = New System.Drawing.Point(3, 297)
        Me.StartStop.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.StartStop.Name = "StartStop"
        Me.StartStop.Size = New System.Drawing.Size(93, 24)
        Me.StartStop.Text = "Start"
        '
        'Cancel
        '
        Me.Cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Cancel.AutoSize = True
        Me.Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel.Location = New System.Drawing.Point(3, 352)
        Me.Cancel.Margin = New System.Windows.Forms.Padding(3, 1, 3, 0)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(93, 24)
        Me.Cancel.Text = "Exit"
        '
        'ShoHlp
        '
        Me.ShoHlp.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ShoHlp.AutoSize = True
        Me.ShoHlp.Location = New System.Drawing.Point(3, 325)
        Me.ShoHlp.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.ShoHlp.Name = "ShoHlp"
        Me.ShoHlp.Size = New System.Drawing.Size(93, 24)
        Me.ShoHlp.Text = "Help"
        '
        'Status
        '
        Me.Status.AutoSize = False
        Me.Status.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OvrBar})
        Me.Status.Location = New System.Drawing.Point(3, 576)
        Me.Status.Name = "Status"
        Me.Status.Size = New System.Drawing.Size(786, 16)
        Me.Status.SizingGrip = False
        Me.Status.Text = "StatusStrip1"
        '
        'OvrBar
        '
        Me.OvrBar.AutoSize = False
        Me.OvrBar.Margin = New System.Windows.Forms.Padding(1, 6, 1, 0)
        Me.OvrBar.Name = "OvrBar"
        Me.OvrBar.Size = New System.Drawing.Size(450, 10)
        '
        'FrmLyo
        '
        Me.FrmLyo.AutoSize = True
        Me.FrmLyo.ColumnCount = 2
        Me.FrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.FrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 99.0!))
        Me.FrmLyo.Controls.Add(Me.ProLyo, 1, 1)
        Me.FrmLyo.Controls.Add(Me.BotPan, 0, 2)
        Me.FrmLyo.Controls.Add(Me.PrcFrm, 0, 1)
        Me.FrmLyo.Controls.Add(Me.DwgLst, 0, 0)
        Me.FrmLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FrmLyo.Location = New System.Drawing.Point(3, 0)
        Me.FrmLyo.Name = "FrmLyo"
        Me.FrmLyo.RowCount = 3
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.FrmLyo.Size = New System.Drawing.Size(786, 576)
        '
        'ProLyo
        '
        Me.ProLyo.AutoSize = True
        Me.ProLyo.ColumnCount = 1
        Me.ProLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.ProLyo.Controls.Add(Me.DwgVer, 0, 2)
        Me.ProLyo.Controls.Add(Me.StartStop, 0, 3)
        Me.ProLyo.Controls.Add(Me.ShoHlp, 0, 4)
        Me.ProLyo.Controls.Add(Me.Cancel, 0, 5)
        Me.ProLyo.Controls.Add(Me.CmdFrm, 0, 0)
        Me.ProLyo.Controls.Add(Me.DwgLab, 0, 1)
        Me.ProLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ProLyo.Location = New System.Drawing.Point(687, 174)
        Me.ProLyo.Margin = New System.Windows.Forms.Padding(0)
        Me.ProLyo.Name = "ProLyo"
        Me.ProLyo.RowCount = 6
        Me.ProLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.ProLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.ProLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.ProLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.ProLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.ProLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.ProLyo.Size = New System.Drawing.Size(99, 376)
        '
        'DwgVer
        '
        Me.DwgVer.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DwgVer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.DwgVer.FormattingEnabled = True
        Me.DwgVer.Location = New System.Drawing.Point(3, 273)
        Me.DwgVer.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.DwgVer.Name = "DwgVer"
        Me.DwgVer.Size = New System.Drawing.Size(93, 21)
        '
        'DwgLab
        '
        Me.DwgLab.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DwgLab.AutoSize = True
        Me.DwgLab.Location = New System.Drawing.Point(3, 259)
        Me.DwgLab.Name = "DwgLab"
        Me.DwgLab.Size = New System.Drawing.Size(93, 13)
        Me.DwgLab.Text = "Save As Version:"
        Me.DwgLab.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BotPan
        '
        Me.FrmLyo.SetColumnSpan(Me.BotPan, 2)
        Me.BotPan.Controls.Add(Me.BotLyo)
        Me.BotPan.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BotPan.Location = New System.Drawing.Point(0, 550)
        Me.BotPan.Margin = New System.Windows.Forms.Padding(0)
        Me.BotPan.Name = "BotPan"
        Me.BotPan.Size = New System.Drawing.Size(786, 26)
        '
        'BotLyo
        '
        Me.BotLyo.AutoSize = True
        Me.BotLyo.ColumnCount = 3
        Me.BotLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.BotLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.BotLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.BotLyo.Controls.Add(Me.DwgBak, 0, 0)
        Me.BotLyo.Controls.Add(Me.CreLog, 2, 0)
        Me.BotLyo.Controls.Add(Me.PreDat, 1, 0)
        Me.BotLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BotLyo.Location = New System.Drawing.Point(0, 0)
        Me.BotLyo.Name = "BotLyo"
        Me.BotLyo.RowCount = 1
        Me.BotLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.BotLyo.Size = New System.Drawing.Size(786, 26)
        '
        'CreLog
        '
        Me.CreLog.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.CreLog.AutoSize = True
        Me.CreLog.Location = New System.Drawing.Point(300, 4)
        Me.CreLog.Name = "CreLog"
        Me.CreLog.Size = New System.Drawing.Size(108, 17)
        Me.CreLog.Text = "Create Log File(s)"
        '
        'PrcFrm
        '
        Me.PrcFrm.AutoSize = True
        Me.PrcFrm.Controls.Add(Me.TabCon)
        Me.PrcFrm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PrcFrm.Location = New System.Drawing.Point(3, 177)
        Me.PrcFrm.Name = "PrcFrm"
        Me.PrcFrm.Padding = New System.Windows.Forms.Padding(6, 3, 3, 3)
        Me.PrcFrm.Size = New System.Drawing.Size(681, 370)
        Me.PrcFrm.Text = "Processes && Settings"
        '
        'DwgLst
        '
        Me.DwgLst.AutoSize = True
        Me.FrmLyo.SetColumnSpan(Me.DwgLst, 2)
        Me.DwgLst.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DwgLst.Location = New System.Drawing.Point(3, 3)
        Me.DwgLst.Name = "DwgLst"
        Me.DwgLst.Size = New System.Drawing.Size(780, 168)
        '
        'DwgProcess
        '
        Me.AcceptButton = Me.StartStop
        Me.CancelButton = Me.Cancel
        Me.ClientSize = New System.Drawing.Size(792, 595)
        Me.Controls.Add(Me.FrmLyo)
        Me.Controls.Add(Me.Status)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(800, 625)
        Me.Name = "DwgProcess"
        Me.Padding = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ZalvaVio Drawing "
        Me.TabCon.ResumeLayout(False)
        Me._Blocks.ResumeLayout(False)
        Me.BlkLyo.ResumeLayout(False)
        Me.BlkLyo.PerformLayout()
        Me.BlkCntBar.ResumeLayout(False)
        Me.BlkCntBar.PerformLayout()
        Me.BlkResBar.ResumeLayout(False)
        Me.BlkResBar.PerformLayout()
        Me._Delete.ResumeLayout(False)
        Me.DelFrm.ResumeLayout(False)
        Me.DelLyo.ResumeLayout(False)
        Me.DelLyo.PerformLayout()
        Me.DelBar.ResumeLayout(False)
        Me.DelBar.PerformLayout()
        Me._Extract.ResumeLayout(False)
        Me._Extract.PerformLayout()
        Me.ExtractLayout0.ResumeLayout(False)
        Me.ExtractLayout0.PerformLayout()
        Me.ExtRes.ResumeLayout(False)
        Me.ExtRes.PerformLayout()
        Me.ExtractLayout1.ResumeLayout(False)
        Me.ExtractLayout1.PerformLayout()
        Me.ExtPrp.ResumeLayout(False)
        Me.ExtPrp.PerformLayout()
        Me.ExtLy2.ResumeLayout(False)
        Me.ExtLy2.PerformLayout()
        Me.ExtObj.ResumeLayout(False)
        Me.ExtObj.PerformLayout()
        Me.ExtLy1.ResumeLayout(False)
        Me.ExtLy1.PerformLayout()
        Me._Layer.ResumeLayout(False)
        Me.LayerLayout.ResumeLayout(False)
        Me._PropSet.ResumeLayout(False)
        Me.PrpLyo.ResumeLayout(False)
        Me.PrpLyo.PerformLayout()
        Me.PrpBar.ResumeLayout(False)
        Me.PrpBar.PerformLayout()
        Me._Purge.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.PurTbl.ResumeLayout(False)
        Me.PurTbl.PerformLayout()
        Me.DicPan.ResumeLayout(False)
        Me.DicLyo.ResumeLayout(False)
        Me.DicLyo.PerformLayout()
        Me.GrpPan.ResumeLayout(False)
        Me.GrpPan.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.Frame8.ResumeLayout(False)
        Me.Frame8.PerformLayout()
        Me._Redefine.ResumeLayout(False)
        Me._Redefine.PerformLayout()
        Me.RedBar.ResumeLayout(False)
        Me.RedBar.PerformLayout()
        Me._Rename.ResumeLayout(False)
        Me.RenameLayout.ResumeLayout(False)
        Me._Repath.ResumeLayout(False)
        Me.RepathLayout.ResumeLayout(False)
        Me._Replace.ResumeLayout(False)
        Me.ReplaceLayout.ResumeLayout(False)
        Me.GroupBox12.ResumeLayout(False)
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        Me.AssignLayout.ResumeLayout(False)
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox11.ResumeLayout(False)
        Me._SetVar.ResumeLayout(False)
        Me._SetVar.PerformLayout()
        Me.VarBar.ResumeLayout(False)
        Me.VarBar.PerformLayout()
        Me._States.ResumeLayout(False)
        Me._States.PerformLayout()
        Me.StaBar.ResumeLayout(False)
        Me.StaBar.PerformLayout()
        Me._Tables.ResumeLayout(False)
        Me._Tables.PerformLayout()
        Me.TblBar.ResumeLayout(False)
        Me.TblBar.PerformLayout()
        Me.CmdFrm.ResumeLayout(False)
        Me.CmdFrm.PerformLayout()
        Me.CmdLyo.ResumeLayout(False)
        Me.CmdLyo.PerformLayout()
        Me.CmdBar.ResumeLayout(False)
        Me.CmdBar.PerformLayout()
        Me.Status.ResumeLayout(False)
        Me.Status.PerformLayout()
        Me.FrmLyo.ResumeLayout(False)
        Me.FrmLyo.PerformLayout()
        Me.ProLyo.ResumeLayout(False)
        Me.ProLyo.PerformLayout()
        Me.BotPan.ResumeLayout(False)
        Me.BotPan.PerformLayout()
        Me.BotLyo.ResumeLayout(False)
        Me.BotLyo.PerformLayout()
        Me.PrcFrm.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    
End Class
