<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AnnKeyNotes
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AnnKeyNotes))
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.DatGrd = New System.Windows.Forms.DataGridView()
        Me.DatLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.CmdPrc = New System.Windows.Forms.Button()
        Me.DatBar = New System.Windows.Forms.ToolStrip()
        Me.DatNew = New System.Windows.Forms.ToolStripButton()
        Me.DatOpn = New System.Windows.Forms.ToolStripButton()
        Me.DatSav = New System.Windows.Forms.ToolStripButton()
        Me.SepOne = New System.Windows.Forms.ToolStripSeparator()
        Me.ShoHlp = New System.Windows.Forms.ToolStripButton()
        Me.DatImp = New System.Windows.Forms.ToolStripButton()
        Me.DatExp = New System.Windows.Forms.ToolStripButton()
        Me.BarOne = New System.Windows.Forms.ToolStripSeparator()
        Me.DatPrt = New System.Windows.Forms.ToolStripButton()
        Me.DatTbl = New System.Windows.Forms.ToolStripButton()
        Me.DatExl = New System.Windows.Forms.ToolStripButton()
        Me.DatWrd = New System.Windows.Forms.ToolStripButton()
        Me.DatOpt = New System.Windows.Forms.ToolStripDropDownButton()
        Me.UseCod = New System.Windows.Forms.ToolStripMenuItem()
        Me.UseDes = New System.Windows.Forms.ToolStripMenuItem()
        Me.HorOne = New System.Windows.Forms.ToolStripSeparator()
        Me.GrpSho = New System.Windows.Forms.ToolStripMenuItem()
        Me.HorTwo = New System.Windows.Forms.ToolStripSeparator()
        Me.BlkLst = New System.Windows.Forms.ToolStripComboBox()
        Me.BlkScl = New System.Windows.Forms.ToolStripTextBox()
        Me.BlkRef = New System.Windows.Forms.ToolStripMenuItem()
        Me.DatGrp = New System.Windows.Forms.ComboBox()
        Me.CmdOpt = New System.Windows.Forms.ComboBox()
        Me.PlcTxt = New System.Windows.Forms.TextBox()
        Me.ImgLst = New System.Windows.Forms.ImageList(Me.components)
        Me.TabCon = New DotNetSupp.TabControlX()
        Me.DatPag = New System.Windows.Forms.TabPage()
        Me.PrcPag = New System.Windows.Forms.TabPage()
        Me.PrcGrd = New System.Windows.Forms.DataGridView()
        Me.PrcChk = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.PrcKey = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PrcBlk = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PrcDes = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PrcBar = New System.Windows.Forms.ToolStrip()
        Me.PrcCol = New System.Windows.Forms.ToolStripButton()
        Me.PrcAll = New System.Windows.Forms.ToolStripButton()
        Me.PrcNon = New System.Windows.Forms.ToolStripButton()
        Me.BarTwo = New System.Windows.Forms.ToolStripSeparator()
        Me.PrcSym = New System.Windows.Forms.ToolStripButton()
        Me.PrcNum = New System.Windows.Forms.ToolStripButton()
        Me.PrcGen = New System.Windows.Forms.ToolStripButton()
        Me.BarThr = New System.Windows.Forms.ToolStripSeparator()
        Me.PrcCpy = New System.Windows.Forms.ToolStripButton()
        Me.PrcSav = New System.Windows.Forms.ToolStripButton()
        Me.PrcPrt = New System.Windows.Forms.ToolStripButton()
        Me.PrcTbl = New System.Windows.Forms.ToolStripButton()
        Me.PrcExl = New System.Windows.Forms.ToolStripButton()
        Me.PrcWrd = New System.Windows.Forms.ToolStripButton()
        Me.StaStr = New System.Windows.Forms.StatusStrip()
        Me.StaLab = New System.Windows.Forms.ToolStripStatusLabel()
        Me.DatLyo.SuspendLayout()
        Me.DatBar.SuspendLayout()
        Me.TabCon.SuspendLayout()
        Me.DatPag.SuspendLayout()
        Me.PrcPag.SuspendLayout()
        Me.PrcBar.SuspendLayout()
        Me.StaStr.SuspendLayout()
        Me.SuspendLayout()
        '
        'DatGrd
        '
        Me.DatGrd.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DatGrd.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.DatGrd.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DatLyo.SetColumnSpan(Me.DatGrd, 3)
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DatGrd.DefaultCellStyle = DataGridViewCellStyle2
        Me.DatGrd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DatGrd.Location = New System.Drawing.Point(3, 55)
        Me.DatGrd.Name = "DatGrd"
        Me.DatGrd.RowHeadersWidth = 26
        Me.DatGrd.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DatGrd.Size = New System.Drawing.Size(362, 424)
        '
        'DatLyo
        '
        Me.DatLyo.ColumnCount = 3
        Me.DatLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 85.0!))
        Me.DatLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.DatLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.DatLyo.Controls.Add(Me.CmdPrc, 1, 4)
        Me.DatLyo.Controls.Add(Me.DatBar, 0, 1)
        Me.DatLyo.Controls.Add(Me.DatGrd, 0, 3)
        Me.DatLyo.Controls.Add(Me.DatGrp, 0, 2)
        Me.DatLyo.Controls.Add(Me.CmdOpt, 0, 4)
        Me.DatLyo.Controls.Add(Me.PlcTxt, 2, 4)
        Me.DatLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DatLyo.Location = New System.Drawing.Point(0, 0)
        Me.DatLyo.Name = "DatLyo"
        Me.DatLyo.RowCount = 5
        Me.DatLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.DatLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.DatLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.DatLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.DatLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.DatLyo.Size = New System.Drawing.Size(368, 511)
        '
        'CmdPrc
        '
        Me.CmdPrc.Location = New System.Drawing.Point(88, 485)
        Me.CmdPrc.Name = "CmdPrc"
        Me.CmdPrc.Size = New System.Drawing.Size(36, 23)
        Me.CmdPrc.Text = "Go"
        '
        'DatBar
        '
        Me.DatLyo.SetColumnSpan(Me.DatBar, 3)
        Me.DatBar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DatBar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.DatBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DatNew, Me.DatOpn, Me.DatSav, Me.SepOne, Me.ShoHlp, Me.DatImp, Me.DatExp, Me.BarOne, Me.DatPrt, Me.DatTbl, Me.DatExl, Me.DatWrd, Me.DatOpt})
        Me.DatBar.Location = New System.Drawing.Point(0, 0)
        Me.DatBar.Name = "DatBar"
        Me.DatBar.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.DatBar.Size = New System.Drawing.Size(368, 25)
        '
        'DatNew
        '
        Me.DatNew.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.DatNew.Image = Global.ZalvaVio.My.Resources.Resources.NEW_DK
        Me.DatNew.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.DatNew.Name = "DatNew"
        Me.DatNew.Size = New System.Drawing.Size(23, 22)
        Me.DatNew.Tag = "NEW"
        Me.DatNew.Text = "New"
        '
        'DatOpn
        '
        Me.DatOpn.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.DatOpn.Image = Global.ZalvaVio.My.Resources.Resources.OPEN_DK
        Me.DatOpn.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.DatOpn.Name = "DatOpn"
        Me.DatOpn.Size = New System.Drawing.Size(23, 22)
        Me.DatOpn.Tag = "OPEN"
        Me.DatOpn.Text = "Open"
        '
        'DatSav
        '
        Me.DatSav.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.DatSav.Image = Global.ZalvaVio.My.Resources.Resources.SAVE_DK
        Me.DatSav.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.DatSav.Name = "DatSav"
        Me.DatSav.Size = New System.Drawing.Size(23, 22)
        Me.DatSav.Tag = "SAVE"
        Me.DatSav.Text = "Save"
        '
        'SepOne
        '
        Me.SepOne.Name = "SepOne"
        Me.SepOne.Size = New System.Drawing.Size(6, 25)
        '
        'ShoHlp
        '
        Me.ShoHlp.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ShoHlp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ShoHlp.Image = Global.ZalvaVio.My.Resources.Resources.HELP_DK
        Me.ShoHlp.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.ShoHlp.Name = "ShoHlp"
        Me.ShoHlp.Size = New System.Drawing.Size(23, 22)
        Me.ShoHlp.Tag = "HELP"
        Me.ShoHlp.Text = "Help"
        '
        'DatImp
        '
        Me.DatImp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.DatImp.Image = Global.ZalvaVio.My.Resources.Resources.IMPORT_DK
        Me.DatImp.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.DatImp.Name = "DatImp"
        Me.DatImp.Size = New System.Drawing.Size(23, 22)
        Me.DatImp.Tag = "IMPORT"
        Me.DatImp.Text = "Import"
        '
        'DatExp
        '
        Me.DatExp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.DatExp.Image = Global.ZalvaVio.My.Resources.Resources.EXPORT_DK
        Me.DatExp.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.DatExp.Name = "DatExp"
        Me.DatExp.Size = New System.Drawing.Size(23, 22)
        Me.DatExp.Tag = "EXPORT"
        Me.DatExp.Text = "Export"
        '
        'BarOne
        '
        Me.BarOne.Name = "BarOne"
        Me.BarOne.Size = New System.Drawing.Size(6, 25)
        '
        'DatPrt
        '
        Me.DatPrt.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.DatPrt.Image = Global.ZalvaVio.My.Resources.Resources.PRINT_DK
        Me.DatPrt.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.DatPrt.Name = "DatPrt"
        Me.DatPrt.Size = New System.Drawing.Size(23, 22)
        Me.DatPrt.Tag = "PRINT"
        Me.DatPrt.Text = "Print"
        '
        'DatTbl
        '
        Me.DatTbl.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.DatTbl.Image = Global.ZalvaVio.My.Resources.Resources.CAD_DK
        Me.DatTbl.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.DatTbl.Name = "DatTbl"
        Me.DatTbl.Size = New System.Drawing.Size(23, 22)
        Me.DatTbl.Tag = "CAD"
        Me.DatTbl.Text = "Create CAD Table"
        '
        'DatExl
        '
        Me.DatExl.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.DatExl.Image = Global.ZalvaVio.My.Resources.Resources.EXCEL_DK
        Me.DatExl.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.DatExl.Name = "DatExl"
        Me.DatExl.Size = New System.Drawing.Size(23, 22)
        Me.DatExl.Tag = "EXCEL"
        Me.DatExl.Text = "Export to Excel"
        '
        'DatWrd
        '
        Me.DatWrd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.DatWrd.Image = Global.ZalvaVio.My.Resources.Resources.WORD_DK
        Me.DatWrd.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.DatWrd.Name = "DatWrd"
        Me.DatWrd.Size = New System.Drawing.Size(23, 22)
        Me.DatWrd.Tag = "WORD"
        Me.DatWrd.Text = "Send to Word"
        '
        'DatOpt
        '
        Me.DatOpt.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.DatOpt.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.UseCod, Me.UseDes, Me.HorOne, Me.GrpSho, Me.HorTwo, Me.BlkLst, Me.BlkScl, Me.BlkRef})
        Me.DatOpt.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.DatOpt.Name = "DatOpt"
        Me.DatOpt.Size = New System.Drawing.Size(13, 22)
        Me.DatOpt.Text = "Options"
        '
        'UseCod
        '
        Me.UseCod.Name = "UseCod"
        Me.UseCod.Size = New System.Drawing.Size(181, 22)
        Me.UseCod.Text = "Code"
        '
        'UseDes
        '
        Me.UseDes.Name = "UseDes"
        Me.UseDes.Size = New System.Drawing.Size(181, 22)
        Me.UseDes.Text = "Description"
        '
        'HorOne
        '
        Me.HorOne.Name = "HorOne"
        Me.HorOne.Size = New System.Drawing.Size(178, 6)
        '
        'GrpSho
        '
        Me.GrpSho.CheckOnClick = True
        Me.GrpSho.Name = "GrpSho"
        Me.GrpSho.Size = New System.Drawing.Size(181, 22)
        Me.GrpSho.Text = "Group Column"
        '
        'HorTwo
        '
        Me.HorTwo.Name = "HorTwo"
        Me.HorTwo.Size = New System.Drawing.Size(178, 6)
        '
        'BlkLst
        '
        Me.BlkLst.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.BlkLst.Name = "BlkLst"
        Me.BlkLst.Size = New System.Drawing.Size(121, 23)
        Me.BlkLst.Sorted = True
        '
        'BlkScl
        '
        Me.BlkScl.Name = "BlkScl"
        Me.BlkScl.Size = New System.Drawing.Size(121, 23)
        '
        'BlkRef
        '
        Me.BlkRef.Name = "BlkRef"
        Me.BlkRef.Size = New System.Drawing.Size(181, 22)
        Me.BlkRef.Text = "Refresh Blocks"
        '
        'DatGrp
        '
        Me.DatGrp.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DatLyo.SetColumnSpan(Me.DatGrp, 3)
        Me.DatGrp.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.DatGrp.FormattingEnabled = True
        Me.DatGrp.Location = New System.Drawing.Point(3, 28)
        Me.DatGrp.Name = "DatGrp"
        Me.DatGrp.Size = New System.Drawing.Size(362, 21)
        '
        'CmdOpt
        '
        Me.CmdOpt.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdOpt.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmdOpt.FormattingEnabled = True
        Me.CmdOpt.Items.AddRange(New Object() {"Block", "LeaderBlock", "LeaderText", "Mtext"})
        Me.CmdOpt.Location = New System.Drawing.Point(3, 486)
        Me.CmdOpt.Name = "CmdOpt"
        Me.CmdOpt.Size = New System.Drawing.Size(79, 21)
        '
        'PlcTxt
        '
        Me.PlcTxt.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PlcTxt.Location = New System.Drawing.Point(130, 486)
        Me.PlcTxt.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.PlcTxt.Name = "PlcTxt"
        Me.PlcTxt.Size = New System.Drawing.Size(235, 20)
        '
        'ImgLst
        '
        Me.ImgLst.ImageStream = CType(resources.GetObject("ImgLst.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImgLst.TransparentColor = System.Drawing.Color.White
        Me.ImgLst.Images.SetKeyName(0, "Blocks")
        Me.ImgLst.Images.SetKeyName(1, "Scale")
        '
        'TabCon
        '
        Me.TabCon.Controls.Add(Me.DatPag)
        Me.TabCon.Controls.Add(Me.PrcPag)
        Me.TabCon.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabCon.Location = New System.Drawing.Point(0, 0)
        Me.TabCon.Name = "TabCon"
        Me.TabCon.SelectedIndex = 0
        Me.TabCon.Size = New System.Drawing.Size(376, 540)
        '
        'DatPag
        '
        Me.DatPag.Controls.Add(Me.DatLyo)
        Me.DatPag.Location = New System.Drawing.Point(4, 25)
        Me.DatPag.Name = "DatPag"
        Me.DatPag.Size = New System.Drawing.Size(368, 511)
        Me.DatPag.Text = "Data"
        '
        'PrcPag
        '
        Me.PrcPag.Controls.Add(Me.PrcGrd)
        Me.PrcPag.Controls.Add(Me.PrcBar)
        Me.PrcPag.Location = New System.Drawing.Point(4, 25)
        Me.PrcPag.Name = "PrcPag"
        Me.PrcPag.Size = New System.Drawing.Size(368, 511)
        Me.PrcPag.Text = "Process"
        '
        'PrcGrd
        '
        Me.PrcGrd.AllowUserToAddRows = False
        Me.PrcGrd.AllowUserToDeleteRows = False
        Me.PrcGrd.AllowUserToResizeColumns = False
        Me.PrcGrd.AllowUserToResizeRows = False
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.PrcGrd.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.PrcGrd.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.PrcGrd.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.PrcChk, Me.PrcKey, Me.PrcBlk, Me.PrcDes})
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.PrcGrd.DefaultCellStyle = DataGridViewCellStyle4
        Me.PrcGrd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PrcGrd.Location = New System.Drawing.Point(0, 26)
        Me.PrcGrd.Name = "PrcGrd"
        Me.PrcGrd.RowHeadersVisible = False
        Me.PrcGrd.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.PrcGrd.Size = New System.Drawing.Size(368, 485)
        '
        'PrcChk
        '
        Me.PrcChk.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.PrcChk.HeaderText = "Process"
        Me.PrcChk.Name = "PrcChk"
        Me.PrcChk.Width = 50
        '
        'PrcKey
        '
        Me.PrcKey.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.PrcKey.HeaderText = "Key Name"
        Me.PrcKey.Name = "PrcKey"
        Me.PrcKey.ReadOnly = True
        Me.PrcKey.Width = 80
        '
        'PrcBlk
        '
        Me.PrcBlk.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.PrcBlk.HeaderText = "Block"
        Me.PrcBlk.Name = "PrcBlk"
        Me.PrcBlk.ReadOnly = True
        '
        'PrcDes
        '
        Me.PrcDes.HeaderText = "Description"
        Me.PrcDes.Name = "PrcDes"
        Me.PrcDes.Visible = False
        '
        'PrcBar
        '
        Me.PrcBar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.PrcBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PrcCol, Me.PrcAll, Me.PrcNon, Me.BarTwo, Me.PrcSym, Me.PrcNum, Me.PrcGen, Me.BarThr, Me.PrcCpy, Me.PrcSav, Me.PrcPrt, Me.PrcTbl, Me.PrcExl, Me.PrcWrd})
        Me.PrcBar.Location = New System.Drawing.Point(0, 0)
        Me.PrcBar.Name = "PrcBar"
        Me.PrcBar.Padding = New System.Windows.Forms.Padding(0, 0, 0, 3)
        Me.PrcBar.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.PrcBar.Size = New System.Drawing.Size(368, 26)
        '
        'PrcCol
        '
        Me.PrcCol.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.PrcCol.Image = Global.ZalvaVio.My.Resources.Resources.WORD_DK
        Me.PrcCol.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.PrcCol.Name = "PrcCol"
        Me.PrcCol.Size = New System.Drawing.Size(23, 20)
        Me.PrcCol.Tag = "COLLADD"
        Me.PrcCol.Text = "Collect Keys"
        '
        'PrcAll
        '
        Me.PrcAll.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.PrcAll.Enabled = False
        Me.PrcAll.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.PrcAll.Name = "PrcAll"
        Me.PrcAll.Size = New System.Drawing.Size(23, 20)
        Me.PrcAll.Tag = "CHECK1"
        Me.PrcAll.Text = "Select All"
        '
        'PrcNon
        '
        Me.PrcNon.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.PrcNon.Enabled = False
        Me.PrcNon.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.PrcNon.Name = "PrcNon"
        Me.PrcNon.Size = New System.Drawing.Size(23, 20)
        Me.PrcNon.Tag = "CHECK0"
        Me.PrcNon.Text = "Clear All"
        '
        'BarTwo
        '
        Me.BarTwo.Name = "BarTwo"
        Me.BarTwo.Size = New System.Drawing.Size(6, 23)
        '
        'PrcSym
        '
        Me.PrcSym.Checked = True
        Me.PrcSym.CheckOnClick = True
        Me.PrcSym.CheckState = System.Windows.Forms.CheckState.Checked
        Me.PrcSym.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.PrcSym.Enabled = False
        Me.PrcSym.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.PrcSym.Name = "PrcSym"
        Me.PrcSym.Size = New System.Drawing.Size(23, 20)
        Me.PrcSym.Tag = "PLUS"
        Me.PrcSym.Text = "Add Symbol Column (on Table Place)"
        '
        'PrcNum
        '
        Me.PrcNum.Checked = True
        Me.PrcNum.CheckOnClick = True
        Me.PrcNum.CheckState = System.Windows.Forms.CheckState.Checked
        Me.PrcNum.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.PrcNum.Enabled = False
        Me.PrcNum.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.PrcNum.Name = "PrcNum"
        Me.PrcNum.Size = New System.Drawing.Size(23, 20)
        Me.PrcNum.Tag = "COLUMNS"
        Me.PrcNum.Text = "Add KeyNumber Column (on Table Place)"
        '
        'PrcGen
        '
        Me.PrcGen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.PrcGen.Enabled = False
        Me.PrcGen.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.PrcGen.Name = "PrcGen"
        Me.PrcGen.Size = New System.Drawing.Size(23, 20)
        Me.PrcGen.Tag = "COG"
        Me.PrcGen.Text = "Generate"
        '
        'BarThr
        '
        Me.BarThr.Name = "BarThr"
        Me.BarThr.Size = New System.Drawing.Size(6, 23)
        '
        'PrcCpy
        '
        Me.PrcCpy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.PrcCpy.Enabled = False
        Me.PrcCpy.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.PrcCpy.Name = "PrcCpy"
        Me.PrcCpy.Size = New System.Drawing.Size(23, 20)
        Me.PrcCpy.Tag = "COPY"
        Me.PrcCpy.Text = "Copy to Clipboard"
        '
        'PrcSav
        '
        Me.PrcSav.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.PrcSav.Enabled = False
        Me.PrcSav.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.PrcSav.Name = "PrcSav"
        Me.PrcSav.Size = New System.Drawing.Size(23, 20)
        Me.PrcSav.Tag = "SAVE"
        Me.PrcSav.Text = "Save"
        '
        'PrcPrt
        '
        Me.PrcPrt.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.PrcPrt.Enabled = False
        Me.PrcPrt.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.PrcPrt.Name = "PrcPrt"
        Me.PrcPrt.Size = New System.Drawing.Size(23, 20)
        Me.PrcPrt.Tag = "PRINT"
        Me.PrcPrt.Text = "Print"
        '
        'PrcTbl
        '
        Me.PrcTbl.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.PrcTbl.Enabled = False
        Me.PrcTbl.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.PrcTbl.Name = "PrcTbl"
        Me.PrcTbl.Size = New System.Drawing.Size(23, 20)
        Me.PrcTbl.Tag = "CAD"
        Me.PrcTbl.Text = "Place as Table"
        '
        'PrcExl
        '
        Me.PrcExl.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.PrcExl.Enabled = False
        Me.PrcExl.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.PrcExl.Name = "PrcExl"
        Me.PrcExl.Size = New System.Drawing.Size(23, 20)
        Me.PrcExl.Tag = "EXCEL"
        Me.PrcExl.Text = "Export To Excel"
        '
        'PrcWrd
        '
        Me.PrcWrd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.PrcWrd.Enabled = False
        Me.PrcWrd.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.PrcWrd.Name = "PrcWrd"
        Me.PrcWrd.Size = New System.Drawing.Size(23, 20)
        Me.PrcWrd.Tag = "WORD"
        Me.PrcWrd.Text = "Export to Word"
        '
        'StaStr
        '
        Me.StaStr.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StaLab})
        Me.StaStr.Location = New System.Drawing.Point(0, 540)
        Me.StaStr.Name = "StaStr"
        Me.StaStr.Size = New System.Drawing.Size(376, 22)
        Me.StaStr.SizingGrip = False
        '
        'StaLab
        '
        Me.StaLab.Name = "StaLab"
        Me.StaLab.Size = New System.Drawing.Size(16, 17)
        Me.StaLab.Text = "..."
        '
        'AnnKeyNotes
        '
        Me.Controls.Add(Me.TabCon)
        Me.Controls.Add(Me.StaStr)
        Me.Name = "AnnKeyNotes"
        Me.Size = New System.Drawing.Size(376, 562)
        Me.DatLyo.ResumeLayout(False)
        Me.DatLyo.PerformLayout()
        Me.DatBar.ResumeLayout(False)
        Me.DatBar.PerformLayout()
        Me.TabCon.ResumeLayout(False)
        Me.DatPag.ResumeLayout(False)
        Me.PrcPag.ResumeLayout(False)
        Me.PrcPag.PerformLayout()
        Me.PrcBar.ResumeLayout(False)
        Me.PrcBar.PerformLayout()
        Me.StaStr.ResumeLayout(False)
        Me.StaStr.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DatGrd As System.Windows.Forms.DataGridView
    Friend WithEvents DatLyo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TabCon As DotNetSupp.TabControlX
    Friend WithEvents DatPag As System.Windows.Forms.TabPage
    Friend WithEvents ImgLst As System.Windows.Forms.ImageList
    Friend WithEvents DatBar As System.Windows.Forms.ToolStrip
    Friend WithEvents DatNew As System.Windows.Forms.ToolStripButton
    Friend WithEvents DatOpn As System.Windows.Forms.ToolStripButton
    Friend WithEvents DatSav As System.Windows.Forms.ToolStripButton
    Friend WithEvents SepOne As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ShoHlp As System.Windows.Forms.ToolStripButton
    Friend WithEvents DatGrp As System.Windows.Forms.ComboBox
    Friend WithEvents DatImp As System.Windows.Forms.ToolStripButton
    Friend WithEvents DatExp As System.Windows.Forms.ToolStripButton
    Friend WithEvents BarOne As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents DatPrt As System.Windows.Forms.ToolStripButton
    Friend WithEvents DatTbl As System.Windows.Forms.ToolStripButton
    Friend WithEvents DatExl As System.Windows.Forms.ToolStripButton
    Friend WithEvents DatWrd As System.Windows.Forms.ToolStripButton
    Friend WithEvents PlcTxt As TextBox
    Friend WithEvents CmdOpt As ComboBox
    Friend WithEvents PrcPag As TabPage
    Friend WithEvents PrcGrd As DataGridView
    Friend WithEvents PrcBar As ToolStrip
    Friend WithEvents PrcAll As ToolStripButton
    Friend WithEvents PrcNon As ToolStripButton
    Friend WithEvents BarTwo As ToolStripSeparator
    Friend WithEvents PrcSym As ToolStripButton
    Friend WithEvents BarThr As ToolStripSeparator
    Friend WithEvents PrcCpy As ToolStripButton
    Friend WithEvents PrcSav As ToolStripButton
    Friend WithEvents PrcPrt As ToolStripButton
    Friend WithEvents PrcTbl As ToolStripButton
    Friend WithEvents PrcExl As ToolStripButton
    Friend WithEvents PrcWrd As ToolStripButton
    Friend WithEvents PrcGen As ToolStripButton
    Friend WithEvents PrcCol As ToolStripButton
    Friend WithEvents PrcChk As DataGridViewCheckBoxColumn
    Friend WithEvents PrcKey As DataGridViewTextBoxColumn
    Friend WithEvents PrcBlk As DataGridViewTextBoxColumn
    Friend WithEvents PrcDes As DataGridViewTextBoxColumn
    Friend WithEvents StaStr As StatusStrip
    Friend WithEvents StaLab As ToolStripStatusLabel
    Friend WithEvents DatOpt As ToolStripDropDownButton
    Friend WithEvents UseCod As ToolStripMenuItem
    Friend WithEvents UseDes As ToolStripMenuItem
    Friend WithEvents HorOne As ToolStripSeparator
    Friend WithEvents GrpSho As ToolStripMenuItem
    Friend WithEvents HorTwo As ToolStripSeparator
    Friend WithEvents BlkLst As ToolStripComboBox
    Friend WithEvents BlkScl As ToolStripTextBox
    Friend WithEvents BlkRef As ToolStripMenuItem
    Friend WithEvents CmdPrc As Button
    Friend WithEvents PrcNum As ToolStripButton

End Class
