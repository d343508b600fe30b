<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DwgCatalog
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DwgCatalog))
        Me.RepTbr = New System.Windows.Forms.ToolStrip()
        Me.ColCnt = New System.Windows.Forms.ToolStripComboBox()
        Me.SclFac = New System.Windows.Forms.ToolStripComboBox()
        Me.HtmFnt = New System.Windows.Forms.ToolStripComboBox()
        Me.HtmSiz = New System.Windows.Forms.ToolStripComboBox()
        Me.HtmPad = New System.Windows.Forms.ToolStripComboBox()
        Me.HtmBrd = New System.Windows.Forms.ToolStripButton()
        Me.OptMnu = New System.Windows.Forms.ToolStripDropDownButton()
        Me.ShoBmp = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShoVer = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShoDat = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShoTim = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShoSiz = New System.Windows.Forms.ToolStripMenuItem()
        Me.SepOne = New System.Windows.Forms.ToolStripSeparator()
        Me.ShoTit = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShoSub = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShoAut = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShoKey = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShoCom = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShoLsb = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShoRev = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShoEdt = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShoCre = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShoMod = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShoHyp = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShoCus = New System.Windows.Forms.ToolStripMenuItem()
        Me.SepTwo = New System.Windows.Forms.ToolStripSeparator()
        Me.RetBmp = New System.Windows.Forms.ToolStripMenuItem()
        Me.InvBmp = New System.Windows.Forms.ToolStripMenuItem()
        Me.SpeOne = New System.Windows.Forms.ToolStripSeparator()
        Me.TbrSav = New System.Windows.Forms.ToolStripButton()
        Me.TbrPrt = New System.Windows.Forms.ToolStripButton()
        Me.TbrCpy = New System.Windows.Forms.ToolStripButton()
        Me.TbrExl = New System.Windows.Forms.ToolStripButton()
        Me.TbrWrd = New System.Windows.Forms.ToolStripButton()
        Me.ShoHlp = New System.Windows.Forms.ToolStripButton()
        Me.WebWin = New System.Windows.Forms.WebBrowser()
        Me.WebPan = New System.Windows.Forms.Panel()
        Me.VerSpl = New System.Windows.Forms.SplitContainer()
        Me.HorSpl = New System.Windows.Forms.SplitContainer()
        Me.DirPan = New System.Windows.Forms.Panel()
        Me.DirTre = New DotNetSupp.DirTreeX()
        Me.FilPan = New System.Windows.Forms.Panel()
        Me.FilLst = New System.Windows.Forms.ListBox()
        Me.FilBar = New System.Windows.Forms.ToolStrip()
        Me.FilAll = New System.Windows.Forms.ToolStripButton()
        Me.FilNon = New System.Windows.Forms.ToolStripButton()
        Me.FilInv = New System.Windows.Forms.ToolStripButton()
        Me.TreTbr = New System.Windows.Forms.ToolStrip()
        Me.StaLab = New System.Windows.Forms.ToolStripLabel()
        Me.StaStr = New System.Windows.Forms.StatusStrip()
        Me.SelFol = New System.Windows.Forms.ToolStripStatusLabel()
        Me.RepTbr.SuspendLayout()
        Me.WebPan.SuspendLayout()
        Me.VerSpl.Panel1.SuspendLayout()
        Me.VerSpl.Panel2.SuspendLayout()
        Me.VerSpl.SuspendLayout()
        Me.HorSpl.Panel1.SuspendLayout()
        Me.HorSpl.Panel2.SuspendLayout()
        Me.HorSpl.SuspendLayout()
        Me.DirPan.SuspendLayout()
        Me.FilPan.SuspendLayout()
        Me.FilBar.SuspendLayout()
        Me.TreTbr.SuspendLayout()
        Me.StaStr.SuspendLayout()
        Me.SuspendLayout()
        '
        'RepTbr
        '
        Me.RepTbr.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.RepTbr.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ColCnt, Me.SclFac, Me.HtmFnt, Me.HtmSiz, Me.HtmPad, Me.HtmBrd, Me.OptMnu, Me.SpeOne, Me.TbrSav, Me.TbrPrt, Me.TbrCpy, Me.TbrExl, Me.TbrWrd, Me.ShoHlp})
        Me.RepTbr.Location = New System.Drawing.Point(0, 0)
        Me.RepTbr.Name = "RepTbr"
        Me.RepTbr.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.RepTbr.Size = New System.Drawing.Size(612, 25)
        '
        'ColCnt
        '
        Me.ColCnt.AutoSize = False
        Me.ColCnt.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ColCnt.Name = "ColCnt"
        Me.ColCnt.Size = New System.Drawing.Size(39, 23)
        Me.ColCnt.ToolTipText = "Columns Per Row"
        '
        'SclFac
        '
        Me.SclFac.AutoSize = False
        Me.SclFac.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SclFac.Items.AddRange(New Object() {"0.1", "0.2", "0.3", "0.4", "0.5", "0.6", "0.7", "0.8", "0.9", "1.0", "1.1", "1.2", "1.3", "1.4", "1.5", "1.6", "1.7", "1.8", "1.9", "2.0"})
        Me.SclFac.Name = "SclFac"
        Me.SclFac.Size = New System.Drawing.Size(42, 23)
        Me.SclFac.ToolTipText = "Bitmap Scale Factor"
        '
        'HtmFnt
        '
        Me.HtmFnt.AutoSize = False
        Me.HtmFnt.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.HtmFnt.DropDownWidth = 225
        Me.HtmFnt.Name = "HtmFnt"
        Me.HtmFnt.Size = New System.Drawing.Size(150, 23)
        Me.HtmFnt.ToolTipText = "Font Name"
        '
        'HtmSiz
        '
        Me.HtmSiz.AutoSize = False
        Me.HtmSiz.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.HtmSiz.Items.AddRange(New Object() {"1 (8 pt)", "2 (10 pt)", "3 (12 pt)", "4 (14 pt)", "5 (18 pt)", "6 (24 pt)", "7 (36 pt)"})
        Me.HtmSiz.Name = "HtmSiz"
        Me.HtmSiz.Size = New System.Drawing.Size(69, 23)
        Me.HtmSiz.ToolTipText = "Font Size"
        '
        'HtmPad
        '
        Me.HtmPad.AutoSize = False
        Me.HtmPad.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.HtmPad.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20"})
        Me.HtmPad.Name = "HtmPad"
        Me.HtmPad.Size = New System.Drawing.Size(39, 23)
        Me.HtmPad.ToolTipText = "Cell Padding"
        '
        'HtmBrd
        '
        Me.HtmBrd.CheckOnClick = True
        Me.HtmBrd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.HtmBrd.Image = Global.ZalvaVio.My.Resources.Resources.GRID_DK
        Me.HtmBrd.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.HtmBrd.Name = "HtmBrd"
        Me.HtmBrd.Size = New System.Drawing.Size(23, 22)
        Me.HtmBrd.Tag = "GRID"
        Me.HtmBrd.Text = "Include Grid Lines"
        '
        'OptMnu
        '
        Me.OptMnu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.OptMnu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ShoBmp, Me.ShoVer, Me.ShoDat, Me.ShoTim, Me.ShoSiz, Me.SepOne, Me.ShoTit, Me.ShoSub, Me.ShoAut, Me.ShoKey, Me.ShoCom, Me.ShoLsb, Me.ShoRev, Me.ShoEdt, Me.ShoCre, Me.ShoMod, Me.ShoHyp, Me.ShoCus, Me.SepTwo, Me.RetBmp, Me.InvBmp})
        Me.OptMnu.Image = Global.ZalvaVio.My.Resources.Resources.CHECK1_DK
        Me.OptMnu.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.OptMnu.Name = "OptMnu"
        Me.OptMnu.Size = New System.Drawing.Size(29, 22)
        Me.OptMnu.Tag = "CHECK1"
        Me.OptMnu.Text = "Options"
        '
        'ShoBmp
        '
        Me.ShoBmp.Checked = True
        Me.ShoBmp.CheckOnClick = True
        Me.ShoBmp.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ShoBmp.Name = "ShoBmp"
        Me.ShoBmp.Size = New System.Drawing.Size(153, 22)
        Me.ShoBmp.Text = "Preview"
        '
        'ShoVer
        '
        Me.ShoVer.Checked = True
        Me.ShoVer.CheckOnClick = True
        Me.ShoVer.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ShoVer.Name = "ShoVer"
        Me.ShoVer.Size = New System.Drawing.Size(153, 22)
        Me.ShoVer.Text = "Version"
        '
        'ShoDat
        '
        Me.ShoDat.Checked = True
        Me.ShoDat.CheckOnClick = True
        Me.ShoDat.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ShoDat.Name = "ShoDat"
        Me.ShoDat.Size = New System.Drawing.Size(153, 22)
        Me.ShoDat.Text = "Date"
        '
        'ShoTim
        '
        Me.ShoTim.Checked = True
        Me.ShoTim.CheckOnClick = True
        Me.ShoTim.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ShoTim.Name = "ShoTim"
        Me.ShoTim.Size = New System.Drawing.Size(153, 22)
        Me.ShoTim.Text = "Time"
        '
        'ShoSiz
        '
        Me.ShoSiz.Checked = True
        Me.ShoSiz.CheckOnClick = True
        Me.ShoSiz.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ShoSiz.Name = "ShoSiz"
        Me.ShoSiz.Size = New System.Drawing.Size(153, 22)
        Me.ShoSiz.Text = "Size"
        '
        'SepOne
        '
        Me.SepOne.Name = "SepOne"
        Me.SepOne.Size = New System.Drawing.Size(150, 6)
        '
        'ShoTit
        '
        Me.ShoTit.CheckOnClick = True
        Me.ShoTit.Name = "ShoTit"
        Me.ShoTit.Size = New System.Drawing.Size(153, 22)
        Me.ShoTit.Text = "Title"
        '
        'ShoSub
        '
        Me.ShoSub.CheckOnClick = True
        Me.ShoSub.Name = "ShoSub"
        Me.ShoSub.Size = New System.Drawing.Size(153, 22)
        Me.ShoSub.Text = "Subject"
        '
        'ShoAut
        '
        Me.ShoAut.CheckOnClick = True
        Me.ShoAut.Name = "ShoAut"
        Me.ShoAut.Size = New System.Drawing.Size(153, 22)
        Me.ShoAut.Text = "Author"
        '
        'ShoKey
        '
        Me.ShoKey.CheckOnClick = True
        Me.ShoKey.Name = "ShoKey"
        Me.ShoKey.Size = New System.Drawing.Size(153, 22)
        Me.ShoKey.Text = "Keywords"
        '
        'ShoCom
        '
        Me.ShoCom.CheckOnClick = True
        Me.ShoCom.Name = "ShoCom"
        Me.ShoCom.Size = New System.Drawing.Size(153, 22)
        Me.ShoCom.Text = "Comments"
        '
        'ShoLsb
        '
        Me.ShoLsb.CheckOnClick = True
        Me.ShoLsb.Name = "ShoLsb"
        Me.ShoLsb.Size = New System.Drawing.Size(153, 22)
        Me.ShoLsb.Text = "Saved By"
        '
        'ShoRev
        '
        Me.ShoRev.CheckOnClick = True
        Me.ShoRev.Name = "ShoRev"
        Me.ShoRev.Size = New System.Drawing.Size(153, 22)
        Me.ShoRev.Text = "Revision"
        '
        'ShoEdt
        '
        Me.ShoEdt.CheckOnClick = True
        Me.ShoEdt.Name = "ShoEdt"
        Me.ShoEdt.Size = New System.Drawing.Size(153, 22)
        Me.ShoEdt.Text = "Edit Time"
        '
        'ShoCre
        '
        Me.ShoCre.CheckOnClick = True
        Me.ShoCre.Name = "ShoCre"
        Me.ShoCre.Size = New System.Drawing.Size(153, 22)
        Me.ShoCre.Text = "Created Time"
        '
        'ShoMod
        '
        Me.ShoMod.CheckOnClick = True
        Me.ShoMod.Name = "ShoMod"
        Me.ShoMod.Size = New System.Drawing.Size(153, 22)
        Me.ShoMod.Text = "Modified Time"
        '
        'ShoHyp
        '
        Me.ShoHyp.CheckOnClick = True
        Me.ShoHyp.Name = "ShoHyp"
        Me.ShoHyp.Size = New System.Drawing.Size(153, 22)
        Me.ShoHyp.Text = "Hyperlink Base"
        '
        'ShoCus
        '
        Me.ShoCus.CheckOnClick = True
        Me.ShoCus.Name = "ShoCus"
        Me.ShoCus.Size = New System.Drawing.Size(153, 22)
        Me.ShoCus.Text = "Custom"
        '
        'SepTwo
        '
        Me.SepTwo.Name = "SepTwo"
        Me.SepTwo.Size = New System.Drawing.Size(150, 6)
        '
        'RetBmp
        '
        Me.RetBmp.CheckOnClick = True
        Me.RetBmp.Name = "RetBmp"
        Me.RetBmp.Size = New System.Drawing.Size(153, 22)
        Me.RetBmp.Text = "Retain Bitmaps"
        '
        'InvBmp
        '
        Me.InvBmp.CheckOnClick = True
        Me.InvBmp.Name = "InvBmp"
        Me.InvBmp.Size = New System.Drawing.Size(153, 22)
        Me.InvBmp.Text = "Invert Bitmaps"
        '
        'SpeOne
        '
        Me.SpeOne.Name = "SpeOne"
        Me.SpeOne.Size = New System.Drawing.Size(6, 25)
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
        'TbrPrt
        '
        Me.TbrPrt.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TbrPrt.Image = Global.ZalvaVio.My.Resources.Resources.PRINT_DK
        Me.TbrPrt.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TbrPrt.Name = "TbrPrt"
        Me.TbrPrt.Size = New System.Drawing.Size(23, 22)
        Me.TbrPrt.Tag = "PRINT"
        Me.TbrPrt.Text = "Print"
        '
        'TbrCpy
        '
        Me.TbrCpy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TbrCpy.Image = Global.ZalvaVio.My.Resources.Resources.COPY_DK
        Me.TbrCpy.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TbrCpy.Name = "TbrCpy"
        Me.TbrCpy.Size = New System.Drawing.Size(23, 22)
        Me.TbrCpy.Tag = "COPY"
        Me.TbrCpy.Text = "Copy to Clipboard"
        '
        'TbrExl
        '
        Me.TbrExl.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TbrExl.Image = Global.ZalvaVio.My.Resources.Resources.EXCEL_DK
        Me.TbrExl.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TbrExl.Name = "TbrExl"
        Me.TbrExl.Size = New System.Drawing.Size(23, 22)
        Me.TbrExl.Tag = "EXCEL"
        Me.TbrExl.Text = "Export to Excel"
        '
        'TbrWrd
        '
        Me.TbrWrd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TbrWrd.Image = Global.ZalvaVio.My.Resources.Resources.WORD_DK
        Me.TbrWrd.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TbrWrd.Name = "TbrWrd"
        Me.TbrWrd.Size = New System.Drawing.Size(23, 22)
        Me.TbrWrd.Tag = "WORD"
        Me.TbrWrd.Text = "Export to Word"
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
        'WebWin
        '
        Me.WebWin.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WebWin.Location = New System.Drawing.Point(0, 0)
        Me.WebWin.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebWin.Name = "WebWin"
        Me.WebWin.Size = New System.Drawing.Size(608, 515)
        '
        'WebPan
        '
        Me.WebPan.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.WebPan.Controls.Add(Me.WebWin)
        Me.WebPan.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WebPan.Location = New System.Drawing.Point(0, 25)
        Me.WebPan.Name = "WebPan"
        Me.WebPan.Size = New System.Drawing.Size(612, 519)
        '
        'VerSpl
        '
        Me.VerSpl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.VerSpl.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.VerSpl.Location = New System.Drawing.Point(0, 0)
        Me.VerSpl.Name = "VerSpl"
        '
        'VerSpl.Panel1
        '
        Me.VerSpl.Panel1.Controls.Add(Me.HorSpl)
        Me.VerSpl.Panel1.Controls.Add(Me.TreTbr)
        '
        'VerSpl.Panel2
        '
        Me.VerSpl.Panel2.Controls.Add(Me.WebPan)
        Me.VerSpl.Panel2.Controls.Add(Me.RepTbr)
        Me.VerSpl.Size = New System.Drawing.Size(813, 544)
        Me.VerSpl.SplitterDistance = 197
        '
        'HorSpl
        '
        Me.HorSpl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HorSpl.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.HorSpl.Location = New System.Drawing.Point(0, 25)
        Me.HorSpl.Name = "HorSpl"
        Me.HorSpl.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'HorSpl.Panel1
        '
        Me.HorSpl.Panel1.Controls.Add(Me.DirPan)
        '
        'HorSpl.Panel2
        '
        Me.HorSpl.Panel2.Controls.Add(Me.FilPan)
        Me.HorSpl.Panel2.Controls.Add(Me.FilBar)
        Me.HorSpl.Size = New System.Drawing.Size(197, 519)
        Me.HorSpl.SplitterDistance = 284
        '
        'DirPan
        '
        Me.DirPan.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DirPan.Controls.Add(Me.DirTre)
        Me.DirPan.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DirPan.Location = New System.Drawing.Point(0, 0)
        Me.DirPan.Name = "DirPan"
        Me.DirPan.Size = New System.Drawing.Size(197, 284)
        '
        'DirTre
        '
        Me.DirTre.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DirTre.Location = New System.Drawing.Point(0, 0)
        Me.DirTre.Name = "DirTre"
        Me.DirTre.Size = New System.Drawing.Size(193, 280)
        '
        'FilPan
        '
        Me.FilPan.BackColor = System.Drawing.SystemColors.Window
        Me.FilPan.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.FilPan.Controls.Add(Me.FilLst)
        Me.FilPan.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FilPan.Location = New System.Drawing.Point(0, 25)
        Me.FilPan.Name = "FilPan"
        Me.FilPan.Padding = New System.Windows.Forms.Padding(3)
        Me.FilPan.Size = New System.Drawing.Size(197, 206)
        '
        'FilLst
        '
        Me.FilLst.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.FilLst.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FilLst.FormattingEnabled = True
        Me.FilLst.Location = New System.Drawing.Point(3, 3)
        Me.FilLst.Name = "FilLst"
        Me.FilLst.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.FilLst.Size = New System.Drawing.Size(187, 196)
        '
        'FilBar
        '
        Me.FilBar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.FilBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FilAll, Me.FilNon, Me.FilInv})
        Me.FilBar.Location = New System.Drawing.Point(0, 0)
        Me.FilBar.Name = "FilBar"
        Me.FilBar.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.FilBar.Size = New System.Drawing.Size(197, 25)
        '
        'FilAll
        '
        Me.FilAll.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.FilAll.Image = CType(resources.GetObject("FilAll.Image"), System.Drawing.Image)
        Me.FilAll.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.FilAll.Name = "FilAll"
        Me.FilAll.Size = New System.Drawing.Size(23, 22)
        Me.FilAll.Text = "Select All"
        '
        'FilNon
        '
        Me.FilNon.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.FilNon.Image = CType(resources.GetObject("FilNon.Image"), System.Drawing.Image)
        Me.FilNon.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.FilNon.Name = "FilNon"
        Me.FilNon.Size = New System.Drawing.Size(23, 22)
        Me.FilNon.Text = "Clear All"
        '
        'FilInv
        '
        Me.FilInv.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.FilInv.Image = CType(resources.GetObject("FilInv.Image"), System.Drawing.Image)
        Me.FilInv.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.FilInv.Name = "FilInv"
        Me.FilInv.Size = New System.Drawing.Size(23, 22)
        Me.FilInv.Text = "Invert Selection"
        '
        'TreTbr
        '
        Me.TreTbr.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.TreTbr.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StaLab})
        Me.TreTbr.Location = New System.Drawing.Point(0, 0)
        Me.TreTbr.Name = "TreTbr"
        Me.TreTbr.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.TreTbr.Size = New System.Drawing.Size(197, 25)
        '
        'StaLab
        '
        Me.StaLab.Name = "StaLab"
        Me.StaLab.Size = New System.Drawing.Size(73, 22)
        Me.StaLab.Text = "(0) Drawings"
        '
        'StaStr
        '
        Me.StaStr.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SelFol})
        Me.StaStr.Location = New System.Drawing.Point(0, 544)
        Me.StaStr.Name = "StaStr"
        Me.StaStr.Size = New System.Drawing.Size(813, 22)
        Me.StaStr.Text = "StatusStrip1"
        '
        'SelFol
        '
        Me.SelFol.Name = "SelFol"
        Me.SelFol.Size = New System.Drawing.Size(39, 17)
        Me.SelFol.Text = "Status"
        '
        'DwgCatalog
        '
        Me.ClientSize = New System.Drawing.Size(813, 566)
        Me.Controls.Add(Me.VerSpl)
        Me.Controls.Add(Me.StaStr)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(500, 250)
        Me.Name = "DwgCatalog"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ZalvaVio Drawing Catalog"
        Me.RepTbr.ResumeLayout(False)
        Me.RepTbr.PerformLayout()
        Me.WebPan.ResumeLayout(False)
        Me.VerSpl.Panel1.ResumeLayout(False)
        Me.VerSpl.Panel1.PerformLayout()
        Me.VerSpl.Panel2.ResumeLayout(False)
        Me.VerSpl.Panel2.PerformLayout()
        Me.VerSpl.ResumeLayout(False)
        Me.HorSpl.Panel1.ResumeLayout(False)
        Me.HorSpl.Panel2.ResumeLayout(False)
        Me.HorSpl.Panel2.PerformLayout()
        Me.HorSpl.ResumeLayout(False)
        Me.DirPan.ResumeLayout(False)
        Me.FilPan.ResumeLayout(False)
        Me.FilBar.ResumeLayout(False)
        Me.FilBar.PerformLayout()
        Me.TreTbr.ResumeLayout(False)
        Me.TreTbr.PerformLayout()
        Me.StaStr.ResumeLayout(False)
        Me.StaStr.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents RepTbr As ToolStrip
    Friend WithEvents TbrPrt As ToolStripButton
    Friend WithEvents WebWin As WebBrowser
    Friend WithEvents WebPan As Panel
    Friend WithEvents TbrSav As ToolStripButton
    Friend WithEvents HtmFnt As ToolStripComboBox
    Friend WithEvents HtmSiz As ToolStripComboBox
    Friend WithEvents OptMnu As ToolStripDropDownButton
    Friend WithEvents ShoBmp As ToolStripMenuItem
    Friend WithEvents ShoDat As ToolStripMenuItem
    Friend WithEvents ShoTim As ToolStripMenuItem
    Friend WithEvents ShoVer As ToolStripMenuItem
    Friend WithEvents ShoSiz As ToolStripMenuItem
    Friend WithEvents ShoHlp As ToolStripButton
    Friend WithEvents VerSpl As SplitContainer
    Friend WithEvents SclFac As ToolStripComboBox
    Friend WithEvents ColCnt As ToolStripComboBox
    Friend WithEvents SepOne As ToolStripSeparator
    Friend WithEvents RetBmp As ToolStripMenuItem
    Friend WithEvents TreTbr As ToolStrip
    Friend WithEvents HtmBrd As ToolStripButton
    Friend WithEvents HtmPad As ToolStripComboBox
    Friend WithEvents SpeOne As ToolStripSeparator
    Friend WithEvents TbrWrd As ToolStripButton
    Friend WithEvents TbrCpy As ToolStripButton
    Friend WithEvents TbrExl As ToolStripButton
    Friend WithEvents ShoTit As ToolStripMenuItem
    Friend WithEvents SepTwo As ToolStripSeparator
    Friend WithEvents ShoSub As ToolStripMenuItem
    Friend WithEvents ShoAut As ToolStripMenuItem
    Friend WithEvents ShoKey As ToolStripMenuItem
    Friend WithEvents ShoCom As ToolStripMenuItem
    Friend WithEvents ShoLsb As ToolStripMenuItem
    Friend WithEvents ShoRev As ToolStripMenuItem
    Friend WithEvents ShoEdt As ToolStripMenuItem
    Friend WithEvents ShoCre As ToolStripMenuItem
    Friend WithEvents ShoMod As ToolStripMenuItem
    Friend WithEvents ShoHyp As ToolStripMenuItem
    Friend WithEvents ShoCus As ToolStripMenuItem
    Friend WithEvents DirPan As Panel
    Friend WithEvents StaStr As StatusStrip
    Friend WithEvents StaLab As ToolStripLabel
    Friend WithEvents SelFol As ToolStripStatusLabel
    Friend WithEvents HorSpl As SplitContainer
    Friend WithEvents FilPan As Panel
    Friend WithEvents FilBar As ToolStrip
    Friend WithEvents FilAll As ToolStripButton
    Friend WithEvents FilNon As ToolStripButton
    Friend WithEvents FilInv As ToolStripButton
    Friend WithEvents FilLst As ListBox
    Friend WithEvents InvBmp As ToolStripMenuItem
    Friend WithEvents DirTre As DotNetSupp.DirTreeX
End Class
