<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AnnGenNotes
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AnnGenNotes))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.EdtMnu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.EdtCut = New System.Windows.Forms.ToolStripMenuItem()
        Me.EdtCpy = New System.Windows.Forms.ToolStripMenuItem()
        Me.EdtPst = New System.Windows.Forms.ToolStripMenuItem()
        Me.EdtSep = New System.Windows.Forms.ToolStripSeparator()
        Me.EdtSel = New System.Windows.Forms.ToolStripMenuItem()
        Me.SplCon = New System.Windows.Forms.SplitContainer()
        Me.RtfPan = New System.Windows.Forms.Panel()
        Me.RtfGrd = New System.Windows.Forms.DataGridView()
        Me.FilNam = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FilFul = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.OptTbr = New System.Windows.Forms.ToolStrip()
        Me.UseSty = New System.Windows.Forms.ToolStripButton()
        Me.SepOne = New System.Windows.Forms.ToolStripSeparator()
        Me.AddLin = New System.Windows.Forms.ToolStripButton()
        Me.AddBul = New System.Windows.Forms.ToolStripButton()
        Me.SepTwo = New System.Windows.Forms.ToolStripSeparator()
        Me.OrdMtp = New System.Windows.Forms.ToolStripButton()
        Me.OrdMup = New System.Windows.Forms.ToolStripButton()
        Me.OrdMdn = New System.Windows.Forms.ToolStripButton()
        Me.OrdMbt = New System.Windows.Forms.ToolStripButton()
        Me.RtfTbr = New System.Windows.Forms.ToolStrip()
        Me.CmdPrc = New System.Windows.Forms.ToolStripButton()
        Me.CmdLst = New System.Windows.Forms.ToolStripComboBox()
        Me.RtfBox = New System.Windows.Forms.RichTextBox()
        Me.FmtBar = New System.Windows.Forms.ToolStrip()
        Me.TbrNew = New System.Windows.Forms.ToolStripButton()
        Me.TbrOpn = New System.Windows.Forms.ToolStripButton()
        Me.TbrSav = New System.Windows.Forms.ToolStripButton()
        Me.TopOne = New System.Windows.Forms.ToolStripSeparator()
        Me.TbrUnd = New System.Windows.Forms.ToolStripButton()
        Me.TbrRed = New System.Windows.Forms.ToolStripButton()
        Me.TopFou = New System.Windows.Forms.ToolStripSeparator()
        Me.TbrSel = New System.Windows.Forms.ToolStripButton()
        Me.TbrPst = New System.Windows.Forms.ToolStripButton()
        Me.TbrCpy = New System.Windows.Forms.ToolStripButton()
        Me.TbrCut = New System.Windows.Forms.ToolStripButton()
        Me.BotTwo = New System.Windows.Forms.ToolStripSeparator()
        Me.TbrFnt = New System.Windows.Forms.ToolStripButton()
        Me.BotThr = New System.Windows.Forms.ToolStripSeparator()
        Me.FntBld = New System.Windows.Forms.ToolStripButton()
        Me.FntIta = New System.Windows.Forms.ToolStripButton()
        Me.FntUnd = New System.Windows.Forms.ToolStripButton()
        Me.TopFiv = New System.Windows.Forms.ToolStripSeparator()
        Me.RtfOut = New System.Windows.Forms.ToolStripButton()
        Me.RtfInd = New System.Windows.Forms.ToolStripButton()
        Me.RtfBul = New System.Windows.Forms.ToolStripButton()
        Me.RtfNum = New System.Windows.Forms.ToolStripButton()
        Me.HlpSho = New System.Windows.Forms.ToolStripButton()
        Me.PrtDia = New System.Windows.Forms.PrintDialog()
        Me.PrtDoc = New System.Drawing.Printing.PrintDocument()
        Me.PsuDia = New System.Windows.Forms.PageSetupDialog()
        Me.PreDia = New System.Windows.Forms.PrintPreviewDialog()
        Me.StaStr = New System.Windows.Forms.StatusStrip()
        Me.StaLab = New System.Windows.Forms.ToolStripStatusLabel()
        Me.EdtMnu.SuspendLayout()
        Me.SplCon.Panel1.SuspendLayout()
        Me.SplCon.Panel2.SuspendLayout()
        Me.SplCon.SuspendLayout()
        Me.RtfPan.SuspendLayout()
        Me.OptTbr.SuspendLayout()
        Me.RtfTbr.SuspendLayout()
        Me.FmtBar.SuspendLayout()
        Me.StaStr.SuspendLayout()
        Me.SuspendLayout()
        '
        'EdtMnu
        '
        Me.EdtMnu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EdtCut, Me.EdtCpy, Me.EdtPst, Me.EdtSep, Me.EdtSel})
        Me.EdtMnu.Name = "EditorMenu"
        Me.EdtMnu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.EdtMnu.Size = New System.Drawing.Size(123, 98)
        '
        'EdtCut
        '
        Me.EdtCut.Image = Global.ZalvaVio.My.Resources.Resources.HELP_DK
        Me.EdtCut.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.EdtCut.Name = "EdtCut"
        Me.EdtCut.Size = New System.Drawing.Size(122, 22)
        Me.EdtCut.Text = "Cut"
        '
        'EdtCpy
        '
        Me.EdtCpy.Image = Global.ZalvaVio.My.Resources.Resources.HELP_DK
        Me.EdtCpy.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.EdtCpy.Name = "EdtCpy"
        Me.EdtCpy.Size = New System.Drawing.Size(122, 22)
        Me.EdtCpy.Text = "Copy"
        '
        'EdtPst
        '
        Me.EdtPst.Image = Global.ZalvaVio.My.Resources.Resources.HELP_DK
        Me.EdtPst.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.EdtPst.Name = "EdtPst"
        Me.EdtPst.Size = New System.Drawing.Size(122, 22)
        Me.EdtPst.Text = "Paste"
        '
        'EdtSep
        '
        Me.EdtSep.Name = "EdtSep"
        Me.EdtSep.Size = New System.Drawing.Size(119, 6)
        '
        'EdtSel
        '
        Me.EdtSel.Image = Global.ZalvaVio.My.Resources.Resources.HELP_DK
        Me.EdtSel.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.EdtSel.Name = "EdtSel"
        Me.EdtSel.Size = New System.Drawing.Size(122, 22)
        Me.EdtSel.Text = "Select All"
        '
        'SplCon
        '
        Me.SplCon.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplCon.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplCon.Location = New System.Drawing.Point(3, 1)
        Me.SplCon.Name = "SplCon"
        '
        'SplCon.Panel1
        '
        Me.SplCon.Panel1.Controls.Add(Me.RtfPan)
        Me.SplCon.Panel1.Controls.Add(Me.RtfTbr)
        Me.SplCon.Panel1MinSize = 100
        '
        'SplCon.Panel2
        '
        Me.SplCon.Panel2.Controls.Add(Me.RtfBox)
        Me.SplCon.Panel2.Controls.Add(Me.FmtBar)
        Me.SplCon.Size = New System.Drawing.Size(626, 294)
        Me.SplCon.SplitterDistance = 134
        '
        'RtfPan
        '
        Me.RtfPan.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.RtfPan.Controls.Add(Me.RtfGrd)
        Me.RtfPan.Controls.Add(Me.OptTbr)
        Me.RtfPan.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RtfPan.Location = New System.Drawing.Point(0, 25)
        Me.RtfPan.Name = "RtfPan"
        Me.RtfPan.Size = New System.Drawing.Size(134, 269)
        '
        'RtfGrd
        '
        Me.RtfGrd.AllowUserToAddRows = False
        Me.RtfGrd.AllowUserToDeleteRows = False
        Me.RtfGrd.AllowUserToResizeColumns = False
        Me.RtfGrd.AllowUserToResizeRows = False
        Me.RtfGrd.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.RtfGrd.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.RtfGrd.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.RtfGrd.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.FilNam, Me.FilFul})
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.RtfGrd.DefaultCellStyle = DataGridViewCellStyle2
        Me.RtfGrd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RtfGrd.Location = New System.Drawing.Point(34, 0)
        Me.RtfGrd.Name = "RtfGrd"
        Me.RtfGrd.RowHeadersVisible = False
        Me.RtfGrd.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.RtfGrd.Size = New System.Drawing.Size(96, 265)
        '
        'FilNam
        '
        Me.FilNam.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.FilNam.HeaderText = "Item"
        Me.FilNam.Name = "FilNam"
        Me.FilNam.ReadOnly = True
        '
        'FilFul
        '
        Me.FilFul.HeaderText = "Hidden"
        Me.FilFul.Name = "FilFul"
        Me.FilFul.Visible = False
        '
        'OptTbr
        '
        Me.OptTbr.Dock = System.Windows.Forms.DockStyle.Left
        Me.OptTbr.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.OptTbr.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.UseSty, Me.SepOne, Me.AddLin, Me.AddBul, Me.SepTwo, Me.OrdMtp, Me.OrdMup, Me.OrdMdn, Me.OrdMbt})
        Me.OptTbr.Location = New System.Drawing.Point(0, 0)
        Me.OptTbr.Name = "OptTbr"
        Me.OptTbr.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.OptTbr.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.OptTbr.Size = New System.Drawing.Size(34, 265)
        '
        'UseSty
        '
        Me.UseSty.CheckOnClick = True
        Me.UseSty.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.UseSty.Image = Global.ZalvaVio.My.Resources.Resources.ETCETERA_DK
        Me.UseSty.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.UseSty.Name = "UseSty"
        Me.UseSty.Size = New System.Drawing.Size(27, 20)
        Me.UseSty.Tag = "ETCETERA"
        Me.UseSty.Text = "Use Editor Font Style"
        '
        'SepOne
        '
        Me.SepOne.Name = "SepOne"
        Me.SepOne.Size = New System.Drawing.Size(27, 6)
        '
        'AddLin
        '
        Me.AddLin.CheckOnClick = True
        Me.AddLin.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.AddLin.Image = Global.ZalvaVio.My.Resources.Resources.NUMBER_DK
        Me.AddLin.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.AddLin.Name = "AddLin"
        Me.AddLin.Size = New System.Drawing.Size(27, 20)
        Me.AddLin.Tag = "NUMBER"
        Me.AddLin.Text = "Add Line Numbers"
        '
        'AddBul
        '
        Me.AddBul.CheckOnClick = True
        Me.AddBul.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.AddBul.Image = Global.ZalvaVio.My.Resources.Resources.BULLETS_DK
        Me.AddBul.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.AddBul.Name = "AddBul"
        Me.AddBul.Size = New System.Drawing.Size(27, 20)
        Me.AddBul.Tag = "BULLETS"
        Me.AddBul.Text = "Add Bullets"
        '
        'SepTwo
        '
        Me.SepTwo.Name = "SepTwo"
        Me.SepTwo.Size = New System.Drawing.Size(27, 6)
        '
        'OrdMtp
        '
        Me.OrdMtp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.OrdMtp.Image = Global.ZalvaVio.My.Resources.Resources.ROWMOVTOP_DK
        Me.OrdMtp.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.OrdMtp.Name = "OrdMtp"
        Me.OrdMtp.Size = New System.Drawing.Size(27, 20)
        Me.OrdMtp.Tag = "ROWMOVTOP"
        Me.OrdMtp.Text = "Move To Top"
        '
        'OrdMup
        '
        Me.OrdMup.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.OrdMup.Image = Global.ZalvaVio.My.Resources.Resources.ROWMOVUPP_DK
        Me.OrdMup.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.OrdMup.Name = "OrdMup"
        Me.OrdMup.Size = New System.Drawing.Size(27, 20)
        Me.OrdMup.Tag = "ROWMOVUPP"
        Me.OrdMup.Text = "Move Up"
        '
        'OrdMdn
        '
        Me.OrdMdn.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.OrdMdn.Image = Global.ZalvaVio.My.Resources.Resources.ROWMOVDNN_DK
        Me.OrdMdn.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.OrdMdn.Name = "OrdMdn"
        Me.OrdMdn.Size = New System.Drawing.Size(27, 20)
        Me.OrdMdn.Tag = "ROWMOVDNN"
        Me.OrdMdn.Text = "Move Down"
        '
        'OrdMbt
        '
        Me.OrdMbt.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.OrdMbt.Image = Global.ZalvaVio.My.Resources.Resources.ROWMOVBOT_DK
        Me.OrdMbt.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.OrdMbt.Name = "OrdMbt"
        Me.OrdMbt.Size = New System.Drawing.Size(27, 20)
        Me.OrdMbt.Tag = "ROWMOVBOT"
        Me.OrdMbt.Text = "Move to bottom"
        '
        'RtfTbr
        '
        Me.RtfTbr.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.RtfTbr.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CmdPrc, Me.CmdLst})
        Me.RtfTbr.Location = New System.Drawing.Point(0, 0)
        Me.RtfTbr.Name = "RtfTbr"
        Me.RtfTbr.Padding = New System.Windows.Forms.Padding(5, 0, 1, 0)
        Me.RtfTbr.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.RtfTbr.Size = New System.Drawing.Size(134, 25)
        '
        'CmdPrc
        '
        Me.CmdPrc.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.CmdPrc.Image = Global.ZalvaVio.My.Resources.Resources.ACCEPT_DK
        Me.CmdPrc.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.CmdPrc.Name = "CmdPrc"
        Me.CmdPrc.Size = New System.Drawing.Size(23, 22)
        Me.CmdPrc.Tag = "ACCEPT"
        Me.CmdPrc.Text = "Process Command"
        '
        'CmdLst
        '
        Me.CmdLst.AutoSize = False
        Me.CmdLst.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmdLst.Items.AddRange(New Object() {"Place Leader", "Place Mleader", "Place Mtext", "Update Mtext"})
        Me.CmdLst.Name = "CmdLst"
        Me.CmdLst.Size = New System.Drawing.Size(99, 23)
        '
        'RtfBox
        '
        Me.RtfBox.ContextMenuStrip = Me.EdtMnu
        Me.RtfBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RtfBox.Location = New System.Drawing.Point(0, 25)
        Me.RtfBox.Name = "RtfBox"
        Me.RtfBox.Size = New System.Drawing.Size(488, 269)
        Me.RtfBox.Text = ""
        '
        'FmtBar
        '
        Me.FmtBar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.FmtBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TbrNew, Me.TbrOpn, Me.TbrSav, Me.TopOne, Me.TbrUnd, Me.TbrRed, Me.TopFou, Me.TbrSel, Me.TbrPst, Me.TbrCpy, Me.TbrCut, Me.BotTwo, Me.TbrFnt, Me.BotThr, Me.FntBld, Me.FntIta, Me.FntUnd, Me.TopFiv, Me.RtfOut, Me.RtfInd, Me.RtfBul, Me.RtfNum, Me.HlpSho})
        Me.FmtBar.Location = New System.Drawing.Point(0, 0)
        Me.FmtBar.Name = "FmtBar"
        Me.FmtBar.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.FmtBar.Size = New System.Drawing.Size(488, 25)
        '
        'TbrNew
        '
        Me.TbrNew.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TbrNew.Image = Global.ZalvaVio.My.Resources.Resources.NEW_DK
        Me.TbrNew.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TbrNew.Name = "TbrNew"
        Me.TbrNew.Size = New System.Drawing.Size(23, 22)
        Me.TbrNew.Tag = "NEW"
        Me.TbrNew.Text = "Clear Content"
        '
        'TbrOpn
        '
        Me.TbrOpn.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TbrOpn.Image = Global.ZalvaVio.My.Resources.Resources.OPEN_DK
        Me.TbrOpn.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TbrOpn.Name = "TbrOpn"
        Me.TbrOpn.Size = New System.Drawing.Size(23, 22)
        Me.TbrOpn.Tag = "OPEN"
        Me.TbrOpn.Text = "Open"
        '
        'TbrSav
        '
        Me.TbrSav.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TbrSav.Image = Global.ZalvaVio.My.Resources.Resources.SAVE_DK
        Me.TbrSav.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TbrSav.Name = "TbrSav"
        Me.TbrSav.Size = New System.Drawing.Size(23, 22)
        Me.TbrSav.Tag = "SAVE"
        Me.TbrSav.Text = "Save"
        '
        'TopOne
        '
        Me.TopOne.Name = "TopOne"
        Me.TopOne.Size = New System.Drawing.Size(6, 25)
        '
        'TbrUnd
        '
        Me.TbrUnd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TbrUnd.Image = Global.ZalvaVio.My.Resources.Resources.UNDO_DK
        Me.TbrUnd.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TbrUnd.Name = "TbrUnd"
        Me.TbrUnd.Size = New System.Drawing.Size(23, 22)
        Me.TbrUnd.Tag = "UNDO"
        Me.TbrUnd.Text = "Undo"
        '
        'TbrRed
        '
        Me.TbrRed.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TbrRed.Image = Global.ZalvaVio.My.Resources.Resources.REDO_DK
        Me.TbrRed.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TbrRed.Name = "TbrRed"
        Me.TbrRed.Size = New System.Drawing.Size(23, 22)
        Me.TbrRed.Tag = "REDO"
        Me.TbrRed.Text = "Redo"
        '
        'TopFou
        '
        Me.TopFou.Name = "TopFou"
        Me.TopFou.Size = New System.Drawing.Size(6, 25)
        '
        'TbrSel
        '
        Me.TbrSel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TbrSel.Image = Global.ZalvaVio.My.Resources.Resources.RECTDASH_DK
        Me.TbrSel.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TbrSel.Name = "TbrSel"
        Me.TbrSel.Size = New System.Drawing.Size(23, 22)
        Me.TbrSel.Tag = "RECTDASH"
        Me.TbrSel.Text = "Select All"
        '
        'TbrPst
        '
        Me.TbrPst.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TbrPst.Image = Global.ZalvaVio.My.Resources.Resources.PASTE_DK
        Me.TbrPst.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TbrPst.Name = "TbrPst"
        Me.TbrPst.Size = New System.Drawing.Size(23, 22)
        Me.TbrPst.Tag = "PASTE"
        Me.TbrPst.Text = "Paste"
        '
        'TbrCpy
        '
        Me.TbrCpy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TbrCpy.Image = Global.ZalvaVio.My.Resources.Resources.COPY_DK
        Me.TbrCpy.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TbrCpy.Name = "TbrCpy"
        Me.TbrCpy.Size = New System.Drawing.Size(23, 22)
        Me.TbrCpy.Tag = "COPY"
        Me.TbrCpy.Text = "Copy"
        '
        'TbrCut
        '
        Me.TbrCut.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TbrCut.Image = Global.ZalvaVio.My.Resources.Resources.CUT_DK
        Me.TbrCut.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TbrCut.Name = "TbrCut"
        Me.TbrCut.Size = New System.Drawing.Size(23, 22)
        Me.TbrCut.Tag = "CUT"
        Me.TbrCut.Text = "Cut"
        '
        'BotTwo
        '
        Me.BotTwo.Name = "BotTwo"
        Me.BotTwo.Size = New System.Drawing.Size(6, 25)
        '
        'TbrFnt
        '
        Me.TbrFnt.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TbrFnt.Image = Global.ZalvaVio.My.Resources.Resources.FONT_DK
        Me.TbrFnt.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TbrFnt.Name = "TbrFnt"
        Me.TbrFnt.Size = New System.Drawing.Size(23, 22)
        Me.TbrFnt.Tag = "FONT"
        Me.TbrFnt.Text = "Font ..."
        '
        'BotThr
        '
        Me.BotThr.Name = "BotThr"
        Me.BotThr.Size = New System.Drawing.Size(6, 25)
        '
        'FntBld
        '
        Me.FntBld.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.FntBld.Image = Global.ZalvaVio.My.Resources.Resources.FNTBLD_DK
        Me.FntBld.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.FntBld.Name = "FntBld"
        Me.FntBld.Size = New System.Drawing.Size(23, 22)
        Me.FntBld.Tag = "FNTBLD"
        Me.FntBld.Text = "Bold"
        '
        'FntIta
        '
        Me.FntIta.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.FntIta.Image = Global.ZalvaVio.My.Resources.Resources.FNTITA_DK
        Me.FntIta.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.FntIta.Name = "FntIta"
        Me.FntIta.Size = New System.Drawing.Size(23, 22)
        Me.FntIta.Tag = "FNTITA"
        Me.FntIta.Text = "Italic"
        '
        'FntUnd
        '
        Me.FntUnd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.FntUnd.Image = Global.ZalvaVio.My.Resources.Resources.FNTUND_DK
        Me.FntUnd.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.FntUnd.Name = "FntUnd"
        Me.FntUnd.Size = New System.Drawing.Size(23, 22)
        Me.FntUnd.Tag = "FNTUND"
        Me.FntUnd.Text = "Underline"
        '
        'TopFiv
        '
        Me.TopFiv.Name = "TopFiv"
        Me.TopFiv.Size = New System.Drawing.Size(6, 25)
        '
        'RtfOut
        '
        Me.RtfOut.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.RtfOut.Image = Global.ZalvaVio.My.Resources.Resources.OUTDENT_DK
        Me.RtfOut.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.RtfOut.Name = "RtfOut"
        Me.RtfOut.Size = New System.Drawing.Size(23, 22)
        Me.RtfOut.Tag = "OUTDENT"
        Me.RtfOut.Text = "Outdent"
        '
        'RtfInd
        '
        Me.RtfInd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.RtfInd.Image = Global.ZalvaVio.My.Resources.Resources.INDENT_DK
        Me.RtfInd.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.RtfInd.Name = "RtfInd"
        Me.RtfInd.Size = New System.Drawing.Size(23, 22)
        Me.RtfInd.Tag = "INDENT"
        Me.RtfInd.Text = "Indent"
        '
        'RtfBul
        '
        Me.RtfBul.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.RtfBul.Image = Global.ZalvaVio.My.Resources.Resources.BULLETS_DK
        Me.RtfBul.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.RtfBul.Name = "RtfBul"
        Me.RtfBul.Size = New System.Drawing.Size(23, 22)
        Me.RtfBul.Tag = "BULLETS"
        Me.RtfBul.Text = "Bullets"
        '
        'RtfNum
        '
        Me.RtfNum.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.RtfNum.Image = Global.ZalvaVio.My.Resources.Resources.NUMBER_DK
        Me.RtfNum.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.RtfNum.Name = "RtfNum"
        Me.RtfNum.Size = New System.Drawing.Size(23, 22)
        Me.RtfNum.Tag = "NUMBER"
        Me.RtfNum.Text = "Numbers"
        '
        'HlpSho
        '
        Me.HlpSho.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.HlpSho.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.HlpSho.Image = Global.ZalvaVio.My.Resources.Resources.HELP_DK
        Me.HlpSho.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.HlpSho.Name = "HlpSho"
        Me.HlpSho.Size = New System.Drawing.Size(23, 22)
        Me.HlpSho.Tag = "HELP"
        Me.HlpSho.Text = "Help"
        '
        'PrtDia
        '
        Me.PrtDia.Document = Me.PrtDoc
        Me.PrtDia.UseEXDialog = True
        '
        'PsuDia
        '
        Me.PsuDia.Document = Me.PrtDoc
        '
        'PreDia
        '
        Me.PreDia.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.PreDia.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.PreDia.ClientSize = New System.Drawing.Size(400, 300)
        Me.PreDia.Document = Me.PrtDoc
        Me.PreDia.Enabled = True
        Me.PreDia.Icon = CType(resources.GetObject("PreDia.Icon"), System.Drawing.Icon)
        Me.PreDia.Name = "PrintPreviewDialog1"
        Me.PreDia.Visible = False
        '
        'StaStr
        '
        Me.StaStr.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StaLab})
        Me.StaStr.Location = New System.Drawing.Point(3, 295)
        Me.StaStr.Name = "StaStr"
        Me.StaStr.Size = New System.Drawing.Size(626, 22)
        Me.StaStr.SizingGrip = False
        '
        'StaLab
        '
        Me.StaLab.Name = "StaLab"
        Me.StaLab.Size = New System.Drawing.Size(611, 17)
        Me.StaLab.Spring = True
        Me.StaLab.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'AnnGenNotes
        '
        Me.ClientSize = New System.Drawing.Size(632, 320)
        Me.Controls.Add(Me.SplCon)
        Me.Controls.Add(Me.StaStr)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(640, 275)
        Me.Name = "AnnGenNotes"
        Me.Padding = New System.Windows.Forms.Padding(3, 1, 3, 3)
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ZalvaVio General Notes"
        Me.EdtMnu.ResumeLayout(False)
        Me.SplCon.Panel1.ResumeLayout(False)
        Me.SplCon.Panel1.PerformLayout()
        Me.SplCon.Panel2.ResumeLayout(False)
        Me.SplCon.Panel2.PerformLayout()
        Me.SplCon.ResumeLayout(False)
        Me.RtfPan.ResumeLayout(False)
        Me.RtfPan.PerformLayout()
        Me.OptTbr.ResumeLayout(False)
        Me.OptTbr.PerformLayout()
        Me.RtfTbr.ResumeLayout(False)
        Me.RtfTbr.PerformLayout()
        Me.FmtBar.ResumeLayout(False)
        Me.FmtBar.PerformLayout()
        Me.StaStr.ResumeLayout(False)
        Me.StaStr.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents EdtMnu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents EdtCut As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EdtCpy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EdtPst As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EdtSep As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents EdtSel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SplCon As System.Windows.Forms.SplitContainer
    Friend WithEvents RtfTbr As System.Windows.Forms.ToolStrip
    Friend WithEvents RtfBox As System.Windows.Forms.RichTextBox
    Friend WithEvents FmtBar As System.Windows.Forms.ToolStrip
    Friend WithEvents BotTwo As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents FntBld As System.Windows.Forms.ToolStripButton
    Friend WithEvents FntIta As System.Windows.Forms.ToolStripButton
    Friend WithEvents FntUnd As System.Windows.Forms.ToolStripButton
    Friend WithEvents BotThr As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PrtDia As System.Windows.Forms.PrintDialog
    Friend WithEvents PrtDoc As System.Drawing.Printing.PrintDocument
    Friend WithEvents PsuDia As System.Windows.Forms.PageSetupDialog
    Friend WithEvents PreDia As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents RtfPan As System.Windows.Forms.Panel
    Friend WithEvents TbrNew As System.Windows.Forms.ToolStripButton
    Friend WithEvents TbrOpn As System.Windows.Forms.ToolStripButton
    Friend WithEvents TbrSav As System.Windows.Forms.ToolStripButton
    Friend WithEvents TopOne As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TbrUnd As System.Windows.Forms.ToolStripButton
    Friend WithEvents TbrRed As System.Windows.Forms.ToolStripButton
    Friend WithEvents TopFou As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TbrSel As System.Windows.Forms.ToolStripButton
    Friend WithEvents TbrCut As System.Windows.Forms.ToolStripButton
    Friend WithEvents TbrCpy As System.Windows.Forms.ToolStripButton
    Friend WithEvents TbrPst As System.Windows.Forms.ToolStripButton
    Friend WithEvents TopFiv As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents RtfOut As System.Windows.Forms.ToolStripButton
    Friend WithEvents RtfInd As System.Windows.Forms.ToolStripButton
    Friend WithEvents RtfBul As System.Windows.Forms.ToolStripButton
    Friend WithEvents TbrFnt As System.Windows.Forms.ToolStripButton
    Friend WithEvents HlpSho As System.Windows.Forms.ToolStripButton
    Friend WithEvents RtfGrd As System.Windows.Forms.DataGridView
    Friend WithEvents RtfNum As System.Windows.Forms.ToolStripButton
    Friend WithEvents CmdLst As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents CmdPrc As System.Windows.Forms.ToolStripButton
    Friend WithEvents FilNam As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FilFul As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents OptTbr As System.Windows.Forms.ToolStrip
    Friend WithEvents AddLin As System.Windows.Forms.ToolStripButton
    Friend WithEvents AddBul As System.Windows.Forms.ToolStripButton
    Friend WithEvents UseSty As System.Windows.Forms.ToolStripButton
    Friend WithEvents SepOne As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SepTwo As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents OrdMtp As System.Windows.Forms.ToolStripButton
    Friend WithEvents OrdMup As System.Windows.Forms.ToolStripButton
    Friend WithEvents OrdMdn As System.Windows.Forms.ToolStripButton
    Friend WithEvents OrdMbt As System.Windows.Forms.ToolStripButton
    Friend WithEvents StaStr As System.Windows.Forms.StatusStrip
    Friend WithEvents StaLab As System.Windows.Forms.ToolStripStatusLabel

End Class
