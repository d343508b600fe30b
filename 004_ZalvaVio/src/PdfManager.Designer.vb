Partial Class PdfManager
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PdfManager))
        Me.SplCon = New System.Windows.Forms.SplitContainer()
        Me.TabCon = New DotNetSupp.TabControlX()
        Me.TabIns = New System.Windows.Forms.TabPage()
        Me.LftLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.PagSta = New System.Windows.Forms.Label()
        Me.PrmFrm = New System.Windows.Forms.GroupBox()
        Me.PrmLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.ClsCom = New System.Windows.Forms.CheckBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.InsHor = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.InsVer = New System.Windows.Forms.TextBox()
        Me.PntPik = New System.Windows.Forms.Button()
        Me.InsScl = New System.Windows.Forms.TextBox()
        Me.SclLbl = New System.Windows.Forms.Label()
        Me.RotLbl = New System.Windows.Forms.Label()
        Me.InsRot = New System.Windows.Forms.TextBox()
        Me.ZomExt = New System.Windows.Forms.CheckBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.InsGap = New System.Windows.Forms.TextBox()
        Me.PagPan = New System.Windows.Forms.Panel()
        Me.PagLst = New System.Windows.Forms.ListBox()
        Me.Process = New System.Windows.Forms.Button()
        Me.FilLod = New System.Windows.Forms.Button()
        Me.TabToo = New System.Windows.Forms.TabPage()
        Me.PdfPan = New System.Windows.Forms.Panel()
        Me.PdfTre = New System.Windows.Forms.TreeView()
        Me.ImgLst = New System.Windows.Forms.ImageList(Me.components)
        Me.PdfSta = New System.Windows.Forms.StatusStrip()
        Me.ProLab = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ProBar = New System.Windows.Forms.ToolStripProgressBar()
        Me.PdfBar = New System.Windows.Forms.ToolStrip()
        Me.TooOpn = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.TooMup = New System.Windows.Forms.ToolStripButton()
        Me.TooMdn = New System.Windows.Forms.ToolStripButton()
        Me.TooSrt = New System.Windows.Forms.ToolStripButton()
        Me.TooOne = New System.Windows.Forms.ToolStripSeparator()
        Me.TooNon = New System.Windows.Forms.ToolStripButton()
        Me.TooAll = New System.Windows.Forms.ToolStripButton()
        Me.TooTwo = New System.Windows.Forms.ToolStripSeparator()
        Me.TooPagSrcTxt = New System.Windows.Forms.ToolStripButton()
        Me.TabSet = New System.Windows.Forms.TabPage()
        Me.SetFrm = New System.Windows.Forms.GroupBox()
        Me.SetLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.SetFou = New System.Windows.Forms.GroupBox()
        Me.SetThr = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ImpImg = New System.Windows.Forms.CheckBox()
        Me.ImpPth = New System.Windows.Forms.CheckBox()
        Me.ImpTxt = New System.Windows.Forms.CheckBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ImgExt = New System.Windows.Forms.ComboBox()
        Me.ImgVec = New System.Windows.Forms.CheckBox()
        Me.SetOne = New System.Windows.Forms.GroupBox()
        Me.SetTwo = New System.Windows.Forms.GroupBox()
        Me.ImpFil = New System.Windows.Forms.CheckBox()
        Me.ImgCon = New System.Windows.Forms.CheckBox()
        Me.DisLbl = New System.Windows.Forms.Label()
        Me.TotPix = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.SubFol = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.BakSol = New System.Windows.Forms.CheckBox()
        Me.CnvRnd = New System.Windows.Forms.CheckBox()
        Me.InsExp = New System.Windows.Forms.CheckBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.ImgOcr = New System.Windows.Forms.CheckBox()
        Me.UseWgt = New System.Windows.Forms.CheckBox()
        Me.TxtPar = New System.Windows.Forms.CheckBox()
        Me.WebLod = New System.Windows.Forms.Button()
        Me.RgtLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.VueWin = New O2S.Components.PDFView4NET.PDFPageView()
        Me.VueDoc = New O2S.Components.PDFView4NET.PDFDocument(Me.components)
        Me.TopBar = New System.Windows.Forms.ToolStrip()
        Me.PagLbl = New System.Windows.Forms.ToolStripLabel()
        Me.PagLab = New System.Windows.Forms.ToolStripTextBox()
        Me.SepFiv = New System.Windows.Forms.ToolStripSeparator()
        Me.ZomHdr = New System.Windows.Forms.ToolStripLabel()
        Me.ZomPer = New System.Windows.Forms.ToolStripComboBox()
        Me.RotHdr = New System.Windows.Forms.ToolStripLabel()
        Me.RotAng = New System.Windows.Forms.ToolStripComboBox()
        Me.SepTwo = New System.Windows.Forms.ToolStripSeparator()
        Me.ZomInn = New System.Windows.Forms.ToolStripButton()
        Me.ZomOut = New System.Windows.Forms.ToolStripButton()
        Me.ZomWin = New System.Windows.Forms.ToolStripButton()
        Me.ZomAct = New System.Windows.Forms.ToolStripButton()
        Me.ZomVis = New System.Windows.Forms.ToolStripButton()
        Me.ZomWid = New System.Windows.Forms.ToolStripButton()
        Me.ZomHgt = New System.Windows.Forms.ToolStripButton()
        Me.SepThr = New System.Windows.Forms.ToolStripSeparator()
        Me.ZomSng = New System.Windows.Forms.ToolStripButton()
        Me.ZomOne = New System.Windows.Forms.ToolStripButton()
        Me.ZomTwo = New System.Windows.Forms.ToolStripButton()
        Me.SepFou = New System.Windows.Forms.ToolStripSeparator()
        Me.ShoHlp = New System.Windows.Forms.ToolStripButton()
        Me.PdfTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.PdfMnu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.PagNon = New System.Windows.Forms.ToolStripMenuItem()
        Me.PagAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.Separator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExpFly = New System.Windows.Forms.ToolStripMenuItem()
        Me.PdfExpDwg = New System.Windows.Forms.ToolStripMenuItem()
        Me.PdfExpImg = New System.Windows.Forms.ToolStripMenuItem()
        Me.PdfExpLyo = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExtFly = New System.Windows.Forms.ToolStripMenuItem()
        Me.PdfExtImg = New System.Windows.Forms.ToolStripMenuItem()
        Me.PdfExtPag = New System.Windows.Forms.ToolStripMenuItem()
        Me.PdfExtTxt = New System.Windows.Forms.ToolStripMenuItem()
        Me.PagMnu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.DesStd = New System.Windows.Forms.ToolStripMenuItem()
        Me.DesAdd = New System.Windows.Forms.ToolStripMenuItem()
        Me.TopMnu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.TopPagClrAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.TopPagSelAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.TopSep1 = New System.Windows.Forms.ToolStripSeparator()
        Me.AssFly = New System.Windows.Forms.ToolStripMenuItem()
        Me.TopAssPdf = New System.Windows.Forms.ToolStripMenuItem()
        Me.TopAssImg = New System.Windows.Forms.ToolStripMenuItem()
        Me.TopAssTif = New System.Windows.Forms.ToolStripMenuItem()
        Me.TopExpFlyout = New System.Windows.Forms.ToolStripMenuItem()
        Me.TopExpDwg = New System.Windows.Forms.ToolStripMenuItem()
        Me.TopExpImg = New System.Windows.Forms.ToolStripMenuItem()
        Me.TopExtFlyout = New System.Windows.Forms.ToolStripMenuItem()
        Me.TopExtImg = New System.Windows.Forms.ToolStripMenuItem()
        Me.TopExtPag = New System.Windows.Forms.ToolStripMenuItem()
        Me.TopExtTxt = New System.Windows.Forms.ToolStripMenuItem()
        Me.TopSep2 = New System.Windows.Forms.ToolStripSeparator()
        Me.FmtFly = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImgGif = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImgJpg = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImgPng = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImgTif = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImgBmp = New System.Windows.Forms.ToolStripMenuItem()
        Me.ResFly = New System.Windows.Forms.ToolStripMenuItem()
        Me.Res010 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Res025 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Res050 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Res075 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Res100 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Res200 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Res400 = New System.Windows.Forms.ToolStripMenuItem()
        Me.SplCon.Panel1.SuspendLayout()
        Me.SplCon.Panel2.SuspendLayout()
        Me.SplCon.SuspendLayout()
        Me.TabCon.SuspendLayout()
        Me.TabIns.SuspendLayout()
        Me.LftLyo.SuspendLayout()
        Me.PrmFrm.SuspendLayout()
        Me.PrmLyo.SuspendLayout()
        Me.PagPan.SuspendLayout()
        Me.TabToo.SuspendLayout()
        Me.PdfPan.SuspendLayout()
        Me.PdfSta.SuspendLayout()
        Me.PdfBar.SuspendLayout()
        Me.TabSet.SuspendLayout()
        Me.SetFrm.SuspendLayout()
        Me.SetLyo.SuspendLayout()
        Me.RgtLyo.SuspendLayout()
        Me.TopBar.SuspendLayout()
        Me.PdfMnu.SuspendLayout()
        Me.PagMnu.SuspendLayout()
        Me.TopMnu.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplCon
        '
        Me.SplCon.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplCon.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplCon.Location = New System.Drawing.Point(3, 3)
        Me.SplCon.Name = "SplCon"
        '
        'SplCon.Panel1
        '
        Me.SplCon.Panel1.Controls.Add(Me.TabCon)
        Me.SplCon.Panel1MinSize = 150
        '
        'SplCon.Panel2
        '
        Me.SplCon.Panel2.Controls.Add(Me.RgtLyo)
        Me.SplCon.Size = New System.Drawing.Size(786, 435)
        Me.SplCon.SplitterDistance = 206
        '
        'TabCon
        '
        Me.TabCon.Controls.Add(Me.TabIns)
        Me.TabCon.Controls.Add(Me.TabToo)
        Me.TabCon.Controls.Add(Me.TabSet)
        Me.TabCon.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabCon.Location = New System.Drawing.Point(0, 0)
        Me.TabCon.Name = "TabCon"
        Me.TabCon.SelectedIndex = 0
        Me.TabCon.Size = New System.Drawing.Size(206, 435)
        '
        'TabIns
        '
        Me.TabIns.BackColor = System.Drawing.SystemColors.Control
        Me.TabIns.Controls.Add(Me.LftLyo)
        Me.TabIns.Location = New System.Drawing.Point(4, 25)
        Me.TabIns.Name = "TabIns"
        Me.TabIns.Padding = New System.Windows.Forms.Padding(3)
        Me.TabIns.Size = New System.Drawing.Size(198, 406)
        Me.TabIns.Text = "Insert"
        '
        'LftLyo
        '
        Me.LftLyo.ColumnCount = 1
        Me.LftLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.LftLyo.Controls.Add(Me.PagSta, 0, 3)
        Me.LftLyo.Controls.Add(Me.PrmFrm, 0, 4)
        Me.LftLyo.Controls.Add(Me.PagPan, 0, 2)
        Me.LftLyo.Controls.Add(Me.Process, 0, 1)
        Me.LftLyo.Controls.Add(Me.FilLod, 0, 0)
        Me.LftLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LftLyo.Location = New System.Drawing.Point(3, 3)
        Me.LftLyo.Name = "LftLyo"
        Me.LftLyo.RowCount = 5
        Me.LftLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.LftLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.LftLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.LftLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.LftLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.LftLyo.Size = New System.Drawing.Size(192, 400)
        '
        'PagSta
        '
        Me.PagSta.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PagSta.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PagSta.Location = New System.Drawing.Point(3, 204)
        Me.PagSta.Name = "PagSta"
        Me.PagSta.Size = New System.Drawing.Size(186, 23)
        Me.PagSta.Text = "..."
        Me.PagSta.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PrmFrm
        '
        Me.PrmFrm.AutoSize = True
        Me.PrmFrm.Controls.Add(Me.PrmLyo)
        Me.PrmFrm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PrmFrm.Location = New System.Drawing.Point(3, 230)
        Me.PrmFrm.Name = "PrmFrm"
        Me.PrmFrm.Size = New System.Drawing.Size(186, 167)
        Me.PrmFrm.Text = "Parameters"
        '
        'PrmLyo
        '
        Me.PrmLyo.AutoSize = True
        Me.PrmLyo.ColumnCount = 3
        Me.PrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.PrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.PrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.PrmLyo.Controls.Add(Me.ClsCom, 0, 6)
        Me.PrmLyo.Controls.Add(Me.Label13, 0, 0)
        Me.PrmLyo.Controls.Add(Me.InsHor, 1, 0)
        Me.PrmLyo.Controls.Add(Me.Label12, 0, 1)
        Me.PrmLyo.Controls.Add(Me.InsVer, 1, 1)
        Me.PrmLyo.Controls.Add(Me.PntPik, 2, 0)
        Me.PrmLyo.Controls.Add(Me.InsScl, 1, 2)
        Me.PrmLyo.Controls.Add(Me.SclLbl, 0, 2)
        Me.PrmLyo.Controls.Add(Me.RotLbl, 0, 3)
        Me.PrmLyo.Controls.Add(Me.InsRot, 1, 3)
        Me.PrmLyo.Controls.Add(Me.ZomExt, 0, 5)
        Me.PrmLyo.Controls.Add(Me.Label7, 0, 4)
        Me.PrmLyo.Controls.Add(Me.InsGap, 1, 4)
        Me.PrmLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PrmLyo.Location = New System.Drawing.Point(3, 16)
        Me.PrmLyo.Name = "PrmLyo"
        Me.PrmLyo.RowCount = 7
        Me.PrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.PrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.PrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.PrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.PrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.PrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.PrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.PrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.PrmLyo.Size = New System.Drawing.Size(180, 148)
        '
        'ClsCom
        '
        Me.ClsCom.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.ClsCom.AutoSize = True
        Me.PrmLyo.SetColumnSpan(Me.ClsCom, 3)
        Me.ClsCom.Location = New System.Drawing.Point(6, 130)
        Me.ClsCom.Margin = New System.Windows.Forms.Padding(6, 1, 3, 1)
        Me.ClsCom.Name = "ClsCom"
        Me.ClsCom.Size = New System.Drawing.Size(114, 17)
        Me.ClsCom.Text = "Close on Complete"
        '
        'Label13
        '
        Me.Label13.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(9, 4)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(38, 13)
        Me.Label13.Text = "X Pos:"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'InsHor
        '
        Me.InsHor.AcceptsReturn = True
        Me.InsHor.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.InsHor.BackColor = System.Drawing.SystemColors.Window
        Me.InsHor.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.InsHor.Location = New System.Drawing.Point(53, 1)
        Me.InsHor.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.InsHor.MaxLength = 0
        Me.InsHor.Name = "InsHor"
        Me.InsHor.Size = New System.Drawing.Size(98, 20)
        Me.InsHor.Text = "0.00"
        Me.InsHor.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label12
        '
        Me.Label12.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(9, 26)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(38, 13)
        Me.Label12.Text = "Y Pos:"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'InsVer
        '
        Me.InsVer.AcceptsReturn = True
        Me.InsVer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.InsVer.BackColor = System.Drawing.SystemColors.Window
        Me.InsVer.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.InsVer.Location = New System.Drawing.Point(53, 23)
        Me.InsVer.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.InsVer.MaxLength = 0
        Me.InsVer.Name = "InsVer"
        Me.InsVer.Size = New System.Drawing.Size(98, 20)
        Me.InsVer.Text = "0.00"
        Me.InsVer.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'PntPik
        '
        Me.PntPik.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PntPik.Location = New System.Drawing.Point(157, 3)
        Me.PntPik.Name = "PntPik"
        Me.PrmLyo.SetRowSpan(Me.PntPik, 2)
        Me.PntPik.Size = New System.Drawing.Size(20, 38)
        Me.PntPik.Text = "<"
        '
        'InsScl
        '
        Me.InsScl.AcceptsReturn = True
        Me.InsScl.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.InsScl.BackColor = System.Drawing.SystemColors.Window
        Me.InsScl.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.InsScl.Location = New System.Drawing.Point(53, 45)
        Me.InsScl.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.InsScl.MaxLength = 0
        Me.InsScl.Name = "InsScl"
        Me.InsScl.Size = New System.Drawing.Size(98, 20)
        Me.InsScl.Text = "1.00"
        Me.InsScl.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'SclLbl
        '
        Me.SclLbl.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.SclLbl.AutoSize = True
        Me.SclLbl.Location = New System.Drawing.Point(10, 48)
        Me.SclLbl.Name = "SclLbl"
        Me.SclLbl.Size = New System.Drawing.Size(37, 13)
        Me.SclLbl.Text = "Scale:"
        Me.SclLbl.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'RotLbl
        '
        Me.RotLbl.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.RotLbl.AutoSize = True
        Me.RotLbl.Location = New System.Drawing.Point(5, 70)
        Me.RotLbl.Name = "RotLbl"
        Me.RotLbl.Size = New System.Drawing.Size(42, 13)
        Me.RotLbl.Text = "Rotate:"
        Me.RotLbl.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'InsRot
        '
        Me.InsRot.AcceptsReturn = True
        Me.InsRot.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.InsRot.BackColor = System.Drawing.SystemColors.Window
        Me.InsRot.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.InsRot.Location = New System.Drawing.Point(53, 67)
        Me.InsRot.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.InsRot.MaxLength = 0
        Me.InsRot.Name = "InsRot"
        Me.InsRot.Size = New System.Drawing.Size(98, 20)
        Me.InsRot.Text = "0.00"
        Me.InsRot.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ZomExt
        '
        Me.ZomExt.AutoSize = True
        Me.ZomExt.Checked = True
        Me.ZomExt.CheckState = System.Windows.Forms.CheckState.Checked
        Me.PrmLyo.SetColumnSpan(Me.ZomExt, 3)
        Me.ZomExt.Location = New System.Drawing.Point(6, 111)
        Me.ZomExt.Margin = New System.Windows.Forms.Padding(6, 1, 3, 1)
        Me.ZomExt.Name = "ZomExt"
        Me.ZomExt.Size = New System.Drawing.Size(103, 17)
        Me.ZomExt.Text = "Zoom to Results"
        '
        'Label7
        '
        Me.Label7.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(7, 92)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(40, 13)
        Me.Label7.Text = "X Gap:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'InsGap
        '
        Me.InsGap.AcceptsReturn = True
        Me.InsGap.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.InsGap.BackColor = System.Drawing.SystemColors.Window
        Me.InsGap.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.InsGap.Location = New System.Drawing.Point(53, 89)
        Me.InsGap.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.InsGap.MaxLength = 0
        Me.InsGap.Name = "InsGap"
        Me.InsGap.Size = New System.Drawing.Size(98, 20)
        Me.InsGap.Text = "1.00"
        Me.InsGap.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'PagPan
        '
        Me.PagPan.BackColor = System.Drawing.SystemColors.Window
        Me.PagPan.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PagPan.Controls.Add(Me.PagLst)
        Me.PagPan.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PagPan.Location = New System.Drawing.Point(3, 65)
        Me.PagPan.Name = "PagPan"
        Me.PagPan.Padding = New System.Windows.Forms.Padding(3)
        Me.PagPan.Size = New System.Drawing.Size(186, 136)
        '
        'PagLst
        '
        Me.PagLst.BackColor = System.Drawing.SystemColors.Window
        Me.PagLst.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.PagLst.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PagLst.Location = New System.Drawing.Point(3, 3)
        Me.PagLst.Name = "PagLst"
        Me.PagLst.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.PagLst.Size = New System.Drawing.Size(176, 126)
        '
        'Process
        '
        Me.Process.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Process.Location = New System.Drawing.Point(3, 32)
        Me.Process.Margin = New System.Windows.Forms.Padding(3, 1, 3, 3)
        Me.Process.Name = "Process"
        Me.Process.Size = New System.Drawing.Size(186, 27)
        Me.Process.Text = "Process"
        '
        'FilLod
        '
        Me.FilLod.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FilLod.Location = New System.Drawing.Point(3, 3)
        Me.FilLod.Margin = New System.Windows.Forms.Padding(3, 3, 3, 1)
        Me.FilLod.Name = "FilLod"
        Me.FilLod.Size = New System.Drawing.Size(186, 27)
        Me.FilLod.Text = "Open ..."
        '
        'TabToo
        '
        Me.TabToo.BackColor = System.Drawing.SystemColors.Control
        Me.TabToo.Controls.Add(Me.PdfPan)
        Me.TabToo.Controls.Add(Me.PdfSta)
        Me.TabToo.Controls.Add(Me.PdfBar)
        Me.TabToo.Location = New System.Drawing.Point(4, 25)
        Me.TabToo.Name = "TabToo"
        Me.TabToo.Padding = New System.Windows.Forms.Padding(3)
        Me.TabToo.Size = New System.Drawing.Size(198, 406)
        Me.TabToo.Text = "Tools"
        '
        'PdfPan
        '
        Me.PdfPan.BackColor = System.Drawing.SystemColors.Window
        Me.PdfPan.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PdfPan.Controls.Add(Me.PdfTre)
        Me.PdfPan.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PdfPan.Location = New System.Drawing.Point(3, 28)
        Me.PdfPan.Name = "PdfPan"
        Me.PdfPan.Size = New System.Drawing.Size(192, 354)
        '
        'PdfTre
        '
        Me.PdfTre.AllowDrop = True
        Me.PdfTre.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.PdfTre.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PdfTre.HideSelection = False
        Me.PdfTre.ImageIndex = 0
        Me.PdfTre.ImageList = Me.ImgLst
        Me.PdfTre.Location = New System.Drawing.Point(0, 0)
        Me.PdfTre.Margin = New System.Windows.Forms.Padding(6)
        Me.PdfTre.Name = "PdfTre"
        Me.PdfTre.SelectedImageIndex = 0
        Me.PdfTre.ShowNodeToolTips = True
        Me.PdfTre.ShowRootLines = False
        Me.PdfTre.Size = New System.Drawing.Size(188, 350)
        '
        'ImgLst
        '
        Me.ImgLst.ImageStream = CType(resources.GetObject("ImgLst.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImgLst.TransparentColor = System.Drawing.Color.White
        Me.ImgLst.Images.SetKeyName(0, "TopNod")
        Me.ImgLst.Images.SetKeyName(1, "FolCls")
        Me.ImgLst.Images.SetKeyName(2, "FolOpn")
        Me.ImgLst.Images.SetKeyName(3, "FolAdd")
        Me.ImgLst.Images.SetKeyName(4, "PagStd")
        Me.ImgLst.Images.SetKeyName(5, "PagAdd")
        Me.ImgLst.Images.SetKeyName(6, "PagCog")
        Me.ImgLst.Images.SetKeyName(7, "PagFnd")
        Me.ImgLst.Images.SetKeyName(8, "WebFil")
        '
        'PdfSta
        '
        Me.PdfSta.AutoSize = False
        Me.PdfSta.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ProLab, Me.ProBar})
        Me.PdfSta.Location = New System.Drawing.Point(3, 382)
        Me.PdfSta.Name = "PdfSta"
        Me.PdfSta.Size = New System.Drawing.Size(192, 21)
        Me.PdfSta.SizingGrip = False
        '
        'ProLab
        '
        Me.ProLab.AutoSize = False
        Me.ProLab.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.ProLab.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me.ProLab.Name = "ProLab"
        Me.ProLab.Size = New System.Drawing.Size(42, 16)
        Me.ProLab.Text = "Status"
        '
        'ProBar
        '
        Me.ProBar.AutoSize = False
        Me.ProBar.Name = "ProBar"
        Me.ProBar.Size = New System.Drawing.Size(110, 15)
        '
        'PdfBar
        '
        Me.PdfBar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.PdfBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TooOpn, Me.ToolStripSeparator1, Me.TooMup, Me.TooMdn, Me.TooSrt, Me.TooOne, Me.TooNon, Me.TooAll, Me.TooTwo, Me.TooPagSrcTxt})
        Me.PdfBar.Location = New System.Drawing.Point(3, 3)
        Me.PdfBar.Name = "PdfBar"
        Me.PdfBar.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.PdfBar.Size = New System.Drawing.Size(192, 25)
        Me.PdfBar.Tag = ""
        '
        'TooOpn
        '
        Me.TooOpn.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TooOpn.Image = My.Resources.Resources.OPEN_DK
        Me.TooOpn.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TooOpn.Name = "TooOpn"
        Me.TooOpn.Size = New System.Drawing.Size(23, 22)
        Me.TooOpn.Tag = "OPEN"
        Me.TooOpn.Text = "Open PDF Files"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'TooMup
        '
        Me.TooMup.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TooMup.Image = My.Resources.Resources.ROWMOVUPP_DK
        Me.TooMup.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TooMup.Name = "TooMup"
        Me.TooMup.Size = New System.Drawing.Size(23, 22)
        Me.TooMup.Tag = "ROWMOVUPP"
        Me.TooMup.Text = "Move the file up on the list"
        '
        'TooMdn
        '
        Me.TooMdn.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TooMdn.Image = My.Resources.Resources.ROWMOVDNN_DK
        Me.TooMdn.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TooMdn.Name = "TooMdn"
        Me.TooMdn.Size = New System.Drawing.Size(23, 22)
        Me.TooMdn.Tag = "ROWMOVDNN"
        Me.TooMdn.Text = "Move the file down on the list"
        '
        'TooSrt
        '
        Me.TooSrt.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TooSrt.Image = My.Resources.Resources.SORTASC_DK
        Me.TooSrt.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TooSrt.Name = "TooSrt"
        Me.TooSrt.Size = New System.Drawing.Size(23, 22)
        Me.TooSrt.Tag = "SORTASC"
        Me.TooSrt.Text = "Sort Ascending"
        '
        'TooOne
        '
        Me.TooOne.Name = "TooOne"
        Me.TooOne.Size = New System.Drawing.Size(6, 25)
        '
        'TooNon
        '
        Me.TooNon.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TooNon.Image = My.Resources.Resources.PAGEONE_DK
        Me.TooNon.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TooNon.Name = "TooNon"
        Me.TooNon.Size = New System.Drawing.Size(23, 22)
        Me.TooNon.Tag = "PAGEONE"
        Me.TooNon.Text = "Clear All Pages"
        Me.TooNon.ToolTipText = "Clears the process toggle from all pages in all documents"
        '
        'TooAll
        '
        Me.TooAll.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TooAll.Image = My.Resources.Resources.PAGESEL_DK
        Me.TooAll.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TooAll.Name = "TooAll"
        Me.TooAll.Size = New System.Drawing.Size(23, 22)
        Me.TooAll.Tag = "PAGESEL"
        Me.TooAll.Text = "Select All Pages"
        Me.TooAll.ToolTipText = "Sets the process toggle from all pages in all documents"
        '
        'TooTwo
        '
        Me.TooTwo.Name = "TooTwo"
        Me.TooTwo.Size = New System.Drawing.Size(6, 25)
        '
        'TooPagSrcTxt
        '
        Me.TooPagSrcTxt.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TooPagSrcTxt.Image = My.Resources.Resources.PAGESEL_DK
        Me.TooPagSrcTxt.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TooPagSrcTxt.Name = "TooPagSrcTxt"
        Me.TooPagSrcTxt.Size = New System.Drawing.Size(23, 22)
        Me.TooPagSrcTxt.Text = "Search for text in loaded documents"
        '
        'TabSet
        '
        Me.TabSet.BackColor = System.Drawing.SystemColors.Control
        Me.TabSet.Controls.Add(Me.SetFrm)
        Me.TabSet.Location = New System.Drawing.Point(4, 25)
        Me.TabSet.Name = "TabSet"
        Me.TabSet.Size = New System.Drawing.Size(198, 406)
        Me.TabSet.Text = "Settings"
        '
        'SetFrm
        '
        Me.SetFrm.AutoSize = True
        Me.SetFrm.Controls.Add(Me.SetLyo)
        Me.SetFrm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SetFrm.Location = New System.Drawing.Point(0, 0)
        Me.SetFrm.Name = "SetFrm"
        Me.SetFrm.Size = New System.Drawing.Size(198, 406)
        Me.SetFrm.Text = "Parameters"
        '
        'SetLyo
        '
        Me.SetLyo.AutoSize = True
        Me.SetLyo.ColumnCount = 4
        Me.SetLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 16.0!))
        Me.SetLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.SetLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.SetLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 23.0!))
        Me.SetLyo.Controls.Add(Me.SetFou, 0, 22)
        Me.SetLyo.Controls.Add(Me.SetThr, 0, 5)
        Me.SetLyo.Controls.Add(Me.Label1, 0, 0)
        Me.SetLyo.Controls.Add(Me.ImpImg, 1, 2)
        Me.SetLyo.Controls.Add(Me.ImpPth, 1, 3)
        Me.SetLyo.Controls.Add(Me.ImpTxt, 1, 4)
        Me.SetLyo.Controls.Add(Me.Label3, 0, 6)
        Me.SetLyo.Controls.Add(Me.Label2, 1, 7)
        Me.SetLyo.Controls.Add(Me.ImgExt, 2, 7)
        Me.SetLyo.Controls.Add(Me.ImgVec, 1, 11)
        Me.SetLyo.Controls.Add(Me.SetOne, 0, 12)
        Me.SetLyo.Controls.Add(Me.SetTwo, 0, 15)
        Me.SetLyo.Controls.Add(Me.ImpFil, 1, 1)
        Me.SetLyo.Controls.Add(Me.ImgCon, 1, 10)
        Me.SetLyo.Controls.Add(Me.DisLbl, 1, 8)
        Me.SetLyo.Controls.Add(Me.TotPix, 2, 8)
        Me.SetLyo.Controls.Add(Me.Label5, 1, 9)
        Me.SetLyo.Controls.Add(Me.SubFol, 2, 9)
        Me.SetLyo.Controls.Add(Me.Label4, 0, 16)
        Me.SetLyo.Controls.Add(Me.BakSol, 1, 17)
        Me.SetLyo.Controls.Add(Me.CnvRnd, 1, 18)
        Me.SetLyo.Controls.Add(Me.InsExp, 1, 19)
        Me.SetLyo.Controls.Add(Me.Label6, 0, 13)
        Me.SetLyo.Controls.Add(Me.ImgOcr, 1, 14)
        Me.SetLyo.Controls.Add(Me.UseWgt, 1, 21)
        Me.SetLyo.Controls.Add(Me.TxtPar, 1, 20)
        Me.SetLyo.Controls.Add(Me.WebLod, 3, 14)
        Me.SetLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SetLyo.Location = New System.Drawing.Point(3, 16)
        Me.SetLyo.Name = "SetLyo"
        Me.SetLyo.RowCount = 24
        Me.SetLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.SetLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.SetLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.SetLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.SetLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.SetLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.SetLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.SetLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.SetLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.SetLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.SetLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.SetLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.SetLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.SetLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.SetLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.SetLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.SetLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.SetLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.SetLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.SetLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.SetLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.SetLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.SetLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.SetLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.SetLyo.Size = New System.Drawing.Size(192, 387)
        '
        'SetFou
        '
        Me.SetFou.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SetLyo.SetColumnSpan(Me.SetFou, 4)
        Me.SetFou.Location = New System.Drawing.Point(3, 404)
        Me.SetFou.Name = "SetFou"
        Me.SetFou.Size = New System.Drawing.Size(186, 9)
        '
        'SetThr
        '
        Me.SetThr.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SetLyo.SetColumnSpan(Me.SetThr, 4)
        Me.SetThr.Location = New System.Drawing.Point(3, 94)
        Me.SetThr.Name = "SetThr"
        Me.SetThr.Size = New System.Drawing.Size(186, 9)
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label1.AutoSize = True
        Me.SetLyo.SetColumnSpan(Me.Label1, 3)
        Me.Label1.Location = New System.Drawing.Point(1, 1)
        Me.Label1.Margin = New System.Windows.Forms.Padding(1)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(39, 13)
        Me.Label1.Text = "Import:"
        '
        'ImpImg
        '
        Me.ImpImg.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.ImpImg.AutoSize = True
        Me.SetLyo.SetColumnSpan(Me.ImpImg, 2)
        Me.ImpImg.Location = New System.Drawing.Point(22, 35)
        Me.ImpImg.Margin = New System.Windows.Forms.Padding(6, 1, 3, 1)
        Me.ImpImg.Name = "ImpImg"
        Me.ImpImg.Size = New System.Drawing.Size(94, 17)
        Me.ImpImg.Text = "Raster Images"
        '
        'ImpPth
        '
        Me.ImpPth.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.ImpPth.AutoSize = True
        Me.SetLyo.SetColumnSpan(Me.ImpPth, 2)
        Me.ImpPth.Location = New System.Drawing.Point(22, 54)
        Me.ImpPth.Margin = New System.Windows.Forms.Padding(6, 1, 3, 1)
        Me.ImpPth.Name = "ImpPth"
        Me.ImpPth.Size = New System.Drawing.Size(103, 17)
        Me.ImpPth.Text = "Paths (Polylines)"
        '
        'ImpTxt
        '
        Me.ImpTxt.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.ImpTxt.AutoSize = True
        Me.SetLyo.SetColumnSpan(Me.ImpTxt, 2)
        Me.ImpTxt.Location = New System.Drawing.Point(22, 73)
        Me.ImpTxt.Margin = New System.Windows.Forms.Padding(6, 1, 3, 1)
        Me.ImpTxt.Name = "ImpTxt"
        Me.ImpTxt.Size = New System.Drawing.Size(86, 17)
        Me.ImpTxt.Text = "Text Objects"
        '
        'Label3
        '
        Me.Label3.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label3.AutoSize = True
        Me.SetLyo.SetColumnSpan(Me.Label3, 3)
        Me.Label3.Location = New System.Drawing.Point(1, 107)
        Me.Label3.Margin = New System.Windows.Forms.Padding(1)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(39, 13)
        Me.Label3.Text = "Image:"
        '
        'Label2
        '
        Me.Label2.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(21, 126)
        Me.Label2.Margin = New System.Windows.Forms.Padding(1, 0, 1, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(42, 13)
        Me.Label2.Text = "Format:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ImgExt
        '
        Me.ImgExt.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SetLyo.SetColumnSpan(Me.ImgExt, 2)
        Me.ImgExt.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ImgExt.FormattingEnabled = True
        Me.ImgExt.Location = New System.Drawing.Point(67, 122)
        Me.ImgExt.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.ImgExt.Name = "ImgExt"
        Me.ImgExt.Size = New System.Drawing.Size(122, 21)
        '
        'ImgVec
        '
        Me.ImgVec.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.ImgVec.AutoSize = True
        Me.SetLyo.SetColumnSpan(Me.ImgVec, 2)
        Me.ImgVec.Location = New System.Drawing.Point(22, 208)
        Me.ImgVec.Margin = New System.Windows.Forms.Padding(6, 1, 3, 1)
        Me.ImgVec.Name = "ImgVec"
        Me.ImgVec.Size = New System.Drawing.Size(70, 17)
        Me.ImgVec.Text = "Vectorize"
        '
        'SetOne
        '
        Me.SetOne.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SetLyo.SetColumnSpan(Me.SetOne, 4)
        Me.SetOne.Location = New System.Drawing.Point(3, 229)
        Me.SetOne.Name = "SetOne"
        Me.SetOne.Size = New System.Drawing.Size(186, 9)
        '
        'SetTwo
        '
        Me.SetTwo.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SetLyo.SetColumnSpan(Me.SetTwo, 4)
        Me.SetTwo.Location = New System.Drawing.Point(3, 279)
        Me.SetTwo.Name = "SetTwo"
        Me.SetTwo.Size = New System.Drawing.Size(186, 9)
        '
        'ImpFil
        '
        Me.ImpFil.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.ImpFil.AutoSize = True
        Me.SetLyo.SetColumnSpan(Me.ImpFil, 2)
        Me.ImpFil.Location = New System.Drawing.Point(22, 16)
        Me.ImpFil.Margin = New System.Windows.Forms.Padding(6, 1, 3, 1)
        Me.ImpFil.Name = "ImpFil"
        Me.ImpFil.Size = New System.Drawing.Size(89, 17)
        Me.ImpFil.Text = "Fills && Hatchs"
        '
        'ImgCon
        '
        Me.ImgCon.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.ImgCon.AutoSize = True
        Me.SetLyo.SetColumnSpan(Me.ImgCon, 2)
        Me.ImgCon.Location = New System.Drawing.Point(22, 189)
        Me.ImgCon.Margin = New System.Windows.Forms.Padding(6, 1, 3, 1)
        Me.ImgCon.Name = "ImgCon"
        Me.ImgCon.Size = New System.Drawing.Size(81, 17)
        Me.ImgCon.Text = "Consolidate"
        '
        'DisLbl
        '
        Me.DisLbl.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.DisLbl.AutoSize = True
        Me.DisLbl.Location = New System.Drawing.Point(17, 148)
        Me.DisLbl.Margin = New System.Windows.Forms.Padding(1, 0, 1, 0)
        Me.DisLbl.Name = "DisLbl"
        Me.DisLbl.Size = New System.Drawing.Size(46, 13)
        Me.DisLbl.Text = "Discard:"
        Me.DisLbl.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TotPix
        '
        Me.TotPix.AcceptsReturn = True
        Me.TotPix.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TotPix.BackColor = System.Drawing.SystemColors.Window
        Me.SetLyo.SetColumnSpan(Me.TotPix, 2)
        Me.TotPix.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TotPix.Location = New System.Drawing.Point(67, 145)
        Me.TotPix.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.TotPix.MaxLength = 0
        Me.TotPix.Name = "TotPix"
        Me.TotPix.Size = New System.Drawing.Size(122, 20)
        Me.TotPix.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label5
        '
        Me.Label5.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(24, 170)
        Me.Label5.Margin = New System.Windows.Forms.Padding(1, 0, 1, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(39, 13)
        Me.Label5.Text = "Folder:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SubFol
        '
        Me.SubFol.AcceptsReturn = True
        Me.SubFol.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SubFol.BackColor = System.Drawing.SystemColors.Window
        Me.SetLyo.SetColumnSpan(Me.SubFol, 2)
        Me.SubFol.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.SubFol.Location = New System.Drawing.Point(67, 167)
        Me.SubFol.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.SubFol.MaxLength = 0
        Me.SubFol.Name = "SubFol"
        Me.SubFol.Size = New System.Drawing.Size(122, 20)
        '
        'Label4
        '
        Me.Label4.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label4.AutoSize = True
        Me.SetLyo.SetColumnSpan(Me.Label4, 3)
        Me.Label4.Location = New System.Drawing.Point(1, 292)
        Me.Label4.Margin = New System.Windows.Forms.Padding(1)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(36, 13)
        Me.Label4.Text = "Other:"
        '
        'BakSol
        '
        Me.BakSol.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.BakSol.AutoSize = True
        Me.SetLyo.SetColumnSpan(Me.BakSol, 2)
        Me.BakSol.Location = New System.Drawing.Point(22, 307)
        Me.BakSol.Margin = New System.Windows.Forms.Padding(6, 1, 3, 1)
        Me.BakSol.Name = "BakSol"
        Me.BakSol.Size = New System.Drawing.Size(115, 17)
        Me.BakSol.Text = "Background Solids"
        '
        'CnvRnd
        '
        Me.CnvRnd.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.CnvRnd.AutoSize = True
        Me.SetLyo.SetColumnSpan(Me.CnvRnd, 2)
        Me.CnvRnd.Location = New System.Drawing.Point(22, 326)
        Me.CnvRnd.Margin = New System.Windows.Forms.Padding(6, 1, 3, 1)
        Me.CnvRnd.Name = "CnvRnd"
        Me.CnvRnd.Size = New System.Drawing.Size(113, 17)
        Me.CnvRnd.Text = "Convert Arc/Circle"
        '
        'InsExp
        '
        Me.InsExp.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.InsExp.AutoSize = True
        Me.SetLyo.SetColumnSpan(Me.InsExp, 2)
        Me.InsExp.Location = New System.Drawing.Point(22, 345)
        Me.InsExp.Margin = New System.Windows.Forms.Padding(6, 1, 3, 1)
        Me.InsExp.Name = "InsExp"
        Me.InsExp.Size = New System.Drawing.Size(102, 17)
        Me.InsExp.Text = "Explode Results"
        '
        'Label6
        '
        Me.Label6.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label6.AutoSize = True
        Me.SetLyo.SetColumnSpan(Me.Label6, 3)
        Me.Label6.Location = New System.Drawing.Point(1, 242)
        Me.Label6.Margin = New System.Windows.Forms.Padding(1)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(56, 13)
        Me.Label6.Text = "Character:"
        '
        'ImgOcr
        '
        Me.ImgOcr.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.ImgOcr.AutoSize = True
        Me.SetLyo.SetColumnSpan(Me.ImgOcr, 2)
        Me.ImgOcr.Location = New System.Drawing.Point(22, 257)
        Me.ImgOcr.Margin = New System.Windows.Forms.Padding(6, 1, 3, 1)
        Me.ImgOcr.Name = "ImgOcr"
        Me.ImgOcr.Size = New System.Drawing.Size(109, 17)
        Me.ImgOcr.Text = "Image Recognize"
        '
        'UseWgt
        '
        Me.UseWgt.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.UseWgt.AutoSize = True
        Me.SetLyo.SetColumnSpan(Me.UseWgt, 2)
        Me.UseWgt.Location = New System.Drawing.Point(22, 383)
        Me.UseWgt.Margin = New System.Windows.Forms.Padding(6, 1, 3, 1)
        Me.UseWgt.Name = "UseWgt"
        Me.UseWgt.Size = New System.Drawing.Size(104, 17)
        Me.UseWgt.Text = "Use Lineweights"
        '
        'TxtPar
        '
        Me.TxtPar.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.TxtPar.AutoSize = True
        Me.SetLyo.SetColumnSpan(Me.TxtPar, 2)
        Me.TxtPar.Location = New System.Drawing.Point(22, 364)
        Me.TxtPar.Margin = New System.Windows.Forms.Padding(6, 1, 3, 1)
        Me.TxtPar.Name = "TxtPar"
        Me.TxtPar.Size = New System.Drawing.Size(104, 17)
        Me.TxtPar.Text = "Text Paragraphs"
        '
        'WebLod
        '
        Me.WebLod.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WebLod.Image = My.Resources.Resources.DOWNLOAD_DK
        Me.WebLod.Location = New System.Drawing.Point(169, 256)
        Me.WebLod.Margin = New System.Windows.Forms.Padding(0)
        Me.WebLod.Name = "WebLod"
        Me.WebLod.Size = New System.Drawing.Size(23, 20)
        Me.WebLod.Tag = "DOWNLOAD"
        Me.PdfTip.SetToolTip(Me.WebLod, "Download OCR Support")
        '
        'RgtLyo
        '
        Me.RgtLyo.ColumnCount = 1
        Me.RgtLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.RgtLyo.Controls.Add(Me.VueWin, 0, 1)
        Me.RgtLyo.Controls.Add(Me.TopBar, 0, 0)
        Me.RgtLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RgtLyo.Location = New System.Drawing.Point(0, 0)
        Me.RgtLyo.Name = "RgtLyo"
        Me.RgtLyo.RowCount = 3
        Me.RgtLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.RgtLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.RgtLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.RgtLyo.Size = New System.Drawing.Size(576, 435)
        '
        'VueWin
        '
        Me.VueWin.AllowDrop = True
        Me.VueWin.AutoScroll = True
        Me.VueWin.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.VueWin.DefaultEllipseAnnotationBorderWidth = 1.0R
        Me.VueWin.DefaultInkAnnotationWidth = 1.0R
        Me.VueWin.DefaultRectangleAnnotationBorderWidth = 1.0R
        Me.VueWin.Dock = System.Windows.Forms.DockStyle.Fill
        Me.VueWin.Document = Me.VueDoc
        Me.VueWin.DownscaleLargeImages = False
        Me.VueWin.EnableRepeatedKeys = False
        Me.VueWin.Location = New System.Drawing.Point(3, 28)
        Me.VueWin.Name = "VueWin"
        Me.VueWin.PageNumber = 0
        Me.VueWin.RenderingProgressColor = System.Drawing.Color.Empty
        Me.VueWin.RequiredFormFieldHighlightColor = System.Drawing.Color.Empty
        Me.VueWin.ScrollPosition = New System.Drawing.Point(0, 0)
        Me.VueWin.Size = New System.Drawing.Size(570, 404)
        Me.VueWin.SubstituteFonts = Nothing
        Me.VueWin.WorkMode = O2S.Components.PDFView4NET.UserInteractiveWorkMode.VIEW
        '
        'VueDoc
        '
        Me.VueDoc.Metadata = Nothing
        Me.VueDoc.PageLayout = O2S.Components.PDFView4NET.PDFPageLayout.SINGLE_PAGE
        Me.VueDoc.PageMode = O2S.Components.PDFView4NET.PDFPageMode.DOCUMENT
        '
        'TopBar
        '
        Me.TopBar.Dock = System.Windows.Forms.DockStyle.None
        Me.TopBar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.TopBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PagLbl, Me.PagLab, Me.SepFiv, Me.ZomHdr, Me.ZomPer, Me.RotHdr, Me.RotAng, Me.SepTwo, Me.ZomInn, Me.ZomOut, Me.ZomWin, Me.ZomAct, Me.ZomVis, Me.ZomWid, Me.ZomHgt, Me.SepThr, Me.ZomSng, Me.ZomOne, Me.ZomTwo, Me.SepFou, Me.ShoHlp})
        Me.TopBar.Location = New System.Drawing.Point(0, 0)
        Me.TopBar.Name = "TopBar"
        Me.TopBar.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.TopBar.Size = New System.Drawing.Size(558, 25)
        '
        'PagLbl
        '
        Me.PagLbl.Name = "PagLbl"
        Me.PagLbl.Size = New System.Drawing.Size(36, 22)
        Me.PagLbl.Text = "Page:"
        '
        'PagLab
        '
        Me.PagLab.AutoSize = False
        Me.PagLab.Name = "PagLab"
        Me.PagLab.ReadOnly = True
        Me.PagLab.Size = New System.Drawing.Size(30, 25)
        Me.PagLab.TextBoxTextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'SepFiv
        '
        Me.SepFiv.Name = "SepFiv"
        Me.SepFiv.Size = New System.Drawing.Size(6, 25)
        '
        'ZomHdr
        '
        Me.ZomHdr.Name = "ZomHdr"
        Me.ZomHdr.Size = New System.Drawing.Size(42, 22)
        Me.ZomHdr.Text = "Zoom:"
        '
        'ZomPer
        '
        Me.ZomPer.AutoSize = False
        Me.ZomPer.Items.AddRange(New Object() {"25", "50", "75", "100", "125", "150", "200", "300", "400", "500", "600", "700", "800", "900", "1000"})
        Me.ZomPer.Name = "ZomPer"
        Me.ZomPer.Size = New System.Drawing.Size(66, 23)
        '
        'RotHdr
        '
        Me.RotHdr.Margin = New System.Windows.Forms.Padding(3, 1, 0, 2)
        Me.RotHdr.Name = "RotHdr"
        Me.RotHdr.Size = New System.Drawing.Size(44, 22)
        Me.RotHdr.Text = "Rotate:"
        '
        'RotAng
        '
        Me.RotAng.AutoSize = False
        Me.RotAng.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.RotAng.Items.AddRange(New Object() {"0", "90", "180", "270"})
        Me.RotAng.Name = "RotAng"
        Me.RotAng.Size = New System.Drawing.Size(51, 23)
        '
        'SepTwo
        '
        Me.SepTwo.Name = "SepTwo"
        Me.SepTwo.Size = New System.Drawing.Size(6, 25)
        '
        'ZomInn
        '
        Me.ZomInn.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ZomInn.Image = My.Resources.Resources.ZOOMIN_DK
        Me.ZomInn.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.ZomInn.Name = "ZomInn"
        Me.ZomInn.Size = New System.Drawing.Size(23, 22)
        Me.ZomInn.Tag = "ZOOMIN"
        '
        'ZomOut
        '
        Me.ZomOut.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ZomOut.Image = My.Resources.Resources.ZOOMOUT_DK
        Me.ZomOut.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.ZomOut.Name = "ZomOut"
        Me.ZomOut.Size = New System.Drawing.Size(23, 22)
        Me.ZomOut.Tag = "ZOOMOUT"
        '
        'ZomWin
        '
        Me.ZomWin.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ZomWin.Image = My.Resources.Resources.ZOOMWIN_DK
        Me.ZomWin.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.ZomWin.Name = "ZomWin"
        Me.ZomWin.Size = New System.Drawing.Size(23, 22)
        Me.ZomWin.Tag = "ZOOMWIN"
        '
        'ZomAct
        '
        Me.ZomAct.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ZomAct.Image = My.Resources.Resources.ACTUAL_DK
        Me.ZomAct.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.ZomAct.Name = "ZomAct"
        Me.ZomAct.Size = New System.Drawing.Size(23, 22)
        Me.ZomAct.Tag = "ACTUAL"
        '
        'ZomVis
        '
        Me.ZomVis.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ZomVis.Image = My.Resources.Resources.RECTDASH_DK
        Me.ZomVis.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.ZomVis.Name = "ZomVis"
        Me.ZomVis.Size = New System.Drawing.Size(23, 22)
        Me.ZomVis.Tag = "RECTDASH"
        '
        'ZomWid
        '
        Me.ZomWid.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ZomWid.Image = My.Resources.Resources.WIDTH_DK
        Me.ZomWid.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.ZomWid.Name = "ZomWid"
        Me.ZomWid.Size = New System.Drawing.Size(23, 22)
        Me.ZomWid.Tag = "WIDTH"
        '
        'ZomHgt
        '
        Me.ZomHgt.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ZomHgt.Image = My.Resources.Resources.HEIGHT_DK
        Me.ZomHgt.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.ZomHgt.Name = "ZomHgt"
        Me.ZomHgt.Size = New System.Drawing.Size(23, 22)
        Me.ZomHgt.Tag = "HEIGHT"
        '
        'SepThr
        '
        Me.SepThr.Name = "SepThr"
        Me.SepThr.Size = New System.Drawing.Size(6, 25)
        '
        'ZomSng
        '
        Me.ZomSng.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ZomSng.Image = My.Resources.Resources.PAGEONE_DK
        Me.ZomSng.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.ZomSng.Name = "ZomSng"
        Me.ZomSng.Size = New System.Drawing.Size(23, 22)
        Me.ZomSng.Tag = "PAGEONE"
        '
        'ZomOne
        '
        Me.ZomOne.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ZomOne.Image = My.Resources.Resources.COLONE_DK
        Me.ZomOne.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.ZomOne.Name = "ZomOne"
        Me.ZomOne.Size = New System.Drawing.Size(23, 22)
        Me.ZomOne.Tag = "COLONE"
        Me.ZomOne.ToolTipText = "One Column"
        '
        'ZomTwo
        '
        Me.ZomTwo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ZomTwo.Image = My.Resources.Resources.COLTWO_DK
        Me.ZomTwo.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.ZomTwo.Name = "ZomTwo"
        Me.ZomTwo.Size = New System.Drawing.Size(23, 22)
        Me.ZomTwo.Tag = "COLTWO"
        '
        'SepFou
        '
        Me.SepFou.Name = "SepFou"
        Me.SepFou.Size = New System.Drawing.Size(6, 25)
        '
        'ShoHlp
        '
        Me.ShoHlp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ShoHlp.Image = My.Resources.Resources.HELP_DK
        Me.ShoHlp.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.ShoHlp.Name = "ShoHlp"
        Me.ShoHlp.Size = New System.Drawing.Size(23, 22)
        Me.ShoHlp.Tag = "HELP"
        '
        'PdfMnu
        '
        Me.PdfMnu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PagNon, Me.PagAll, Me.Separator1, Me.ExpFly, Me.ExtFly})
        Me.PdfMnu.Name = "PdfMnu"
        Me.PdfMnu.Size = New System.Drawing.Size(126, 98)
        '
        'PagNon
        '
        Me.PagNon.Image = My.Resources.Resources.PAGEONE_DK
        Me.PagNon.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.PagNon.Name = "PagNon"
        Me.PagNon.Size = New System.Drawing.Size(125, 22)
        Me.PagNon.Tag = "PAGEONE"
        Me.PagNon.Text = "Clear All"
        Me.PagNon.ToolTipText = "Clears the process toggle from all pages in this document"
        '
        'PagAll
        '
        Me.PagAll.Image = My.Resources.Resources.PAGESEL_DK
        Me.PagAll.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.PagAll.Name = "PagAll"
        Me.PagAll.Size = New System.Drawing.Size(125, 22)
        Me.PagAll.Tag = "PAGESEL"
        Me.PagAll.Text = "Select All"
        Me.PagAll.ToolTipText = "Sets the process toggle from all pages in this document"
        '
        'Separator1
        '
        Me.Separator1.Name = "Separator1"
        Me.Separator1.Size = New System.Drawing.Size(122, 6)
        '
        'ExpFly
        '
        Me.ExpFly.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PdfExpDwg, Me.PdfExpImg, Me.PdfExpLyo})
        Me.ExpFly.Name = "ExpFly"
        Me.ExpFly.Size = New System.Drawing.Size(125, 22)
        Me.ExpFly.Text = "Export To"
        '
        'PdfExpDwg
        '
        Me.PdfExpDwg.Name = "PdfExpDwg"
        Me.PdfExpDwg.Size = New System.Drawing.Size(152, 22)
        Me.PdfExpDwg.Text = "Drawings"
        Me.PdfExpDwg.ToolTipText = "Renders each selected page to a separate drawing file"
        '
        'PdfExpImg
        '
        Me.PdfExpImg.Name = "PdfExpImg"
        Me.PdfExpImg.Size = New System.Drawing.Size(152, 22)
        Me.PdfExpImg.Text = "Images"
        Me.PdfExpImg.ToolTipText = "Renders each selected page to a separate image file"
        '
        'PdfExpLyo
        '
        Me.PdfExpLyo.Name = "PdfExpLyo"
        Me.PdfExpLyo.Size = New System.Drawing.Size(152, 22)
        Me.PdfExpLyo.Text = "Layouts"
        Me.PdfExpLyo.ToolTipText = "Creates a layout for each selected page from a copy of 'Source' layout"
        '
        'ExtFly
        '
        Me.ExtFly.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PdfExtImg, Me.PdfExtPag, Me.PdfExtTxt})
        Me.ExtFly.Name = "ExtFly"
        Me.ExtFly.Size = New System.Drawing.Size(125, 22)
        Me.ExtFly.Text = "Extract To"
        '
        'PdfExtImg
        '
        Me.PdfExtImg.Name = "PdfExtImg"
        Me.PdfExtImg.Size = New System.Drawing.Size(152, 22)
        Me.PdfExtImg.Text = "Images"
        Me.PdfExtImg.ToolTipText = "Extracts the images contained in each selected page to separate files"
        '
        'PdfExtPag
        '
        Me.PdfExtPag.Name = "PdfExtPag"
        Me.PdfExtPag.Size = New System.Drawing.Size(152, 22)
        Me.PdfExtPag.Text = "Pages"
        Me.PdfExtPag.ToolTipText = "Extracts selected pages to separate portable document files"
        '
        'PdfExtTxt
        '
        Me.PdfExtTxt.Name = "PdfExtTxt"
        Me.PdfExtTxt.Size = New System.Drawing.Size(152, 22)
        Me.PdfExtTxt.Text = "Text"
        Me.PdfExtTxt.ToolTipText = "Extracts the text contained in each selected page to separate files"
        '
        'PagMnu
        '
        Me.PagMnu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DesStd, Me.DesAdd})
        Me.PagMnu.Name = "PdfMnu"
        Me.PagMnu.Size = New System.Drawing.Size(140, 48)
        '
        'DesStd
        '
        Me.DesStd.Image = CType(resources.GetObject("DesStd.Image"), System.Drawing.Image)
        Me.DesStd.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.DesStd.Name = "DesStd"
        Me.DesStd.Size = New System.Drawing.Size(139, 22)
        Me.DesStd.Text = "Flag Clear"
        '
        'DesAdd
        '
        Me.DesAdd.Image = CType(resources.GetObject("DesAdd.Image"), System.Drawing.Image)
        Me.DesAdd.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.DesAdd.Name = "DesAdd"
        Me.DesAdd.Size = New System.Drawing.Size(139, 22)
        Me.DesAdd.Text = "Flag Process"
        '
        'TopMnu
        '
        Me.TopMnu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TopPagClrAll, Me.TopPagSelAll, Me.TopSep1, Me.AssFly, Me.TopExpFlyout, Me.TopExtFlyout, Me.TopSep2, Me.FmtFly, Me.ResFly})
        Me.TopMnu.Name = "PdfMnu"
        Me.TopMnu.Size = New System.Drawing.Size(167, 170)
        '
        'TopPagClrAll
        '
        Me.TopPagClrAll.Image = CType(resources.GetObject("TopPagClrAll.Image"), System.Drawing.Image)
        Me.TopPagClrAll.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TopPagClrAll.Name = "TopPagClrAll"
        Me.TopPagClrAll.Size = New System.Drawing.Size(166, 22)
        Me.TopPagClrAll.Text = "Clear All"
        Me.TopPagClrAll.ToolTipText = "Clears the process toggle from all pages in all documents"
        '
        'TopPagSelAll
        '
        Me.TopPagSelAll.Image = CType(resources.GetObject("TopPagSelAll.Image"), System.Drawing.Image)
        Me.TopPagSelAll.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TopPagSelAll.Name = "TopPagSelAll"
        Me.TopPagSelAll.Size = New System.Drawing.Size(166, 22)
        Me.TopPagSelAll.Text = "Select All"
        Me.TopPagSelAll.ToolTipText = "Sets the process toggle from all pages in all documents"
        '
        'TopSep1
        '
        Me.TopSep1.Name = "TopSep1"
        Me.TopSep1.Size = New System.Drawing.Size(163, 6)
        '
        'AssFly
        '
        Me.AssFly.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TopAssPdf, Me.TopAssImg, Me.TopAssTif})
        Me.AssFly.Name = "AssFly"
        Me.AssFly.Size = New System.Drawing.Size(166, 22)
        Me.AssFly.Text = "Assemble From"
        '
        'TopAssPdf
        '
        Me.TopAssPdf.Name = "TopAssPdf"
        Me.TopAssPdf.Size = New System.Drawing.Size(161, 22)
        Me.TopAssPdf.Text = "Loaded Files ..."
        '
        'TopAssImg
        '
        Me.TopAssImg.Name = "TopAssImg"
        Me.TopAssImg.Size = New System.Drawing.Size(161, 22)
        Me.TopAssImg.Text = "Image Files ..."
        '
        'TopAssTif
        '
        Me.TopAssTif.Name = "TopAssTif"
        Me.TopAssTif.Size = New System.Drawing.Size(161, 22)
        Me.TopAssTif.Text = "MultPage TIFF ..."
        '
        'TopExpFlyout
        '
        Me.TopExpFlyout.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TopExpDwg, Me.TopExpImg})
        Me.TopExpFlyout.Name = "TopExpFlyout"
        Me.TopExpFlyout.Size = New System.Drawing.Size(166, 22)
        Me.TopExpFlyout.Text = "Export To"
        '
        'TopExpDwg
        '
        Me.TopExpDwg.Name = "TopExpDwg"
        Me.TopExpDwg.Size = New System.Drawing.Size(123, 22)
        Me.TopExpDwg.Text = "Drawings"
        '
        'TopExpImg
        '
        Me.TopExpImg.Name = "TopExpImg"
        Me.TopExpImg.Size = New System.Drawing.Size(123, 22)
        Me.TopExpImg.Text = "Images"
        '
        'TopExtFlyout
        '
        Me.TopExtFlyout.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TopExtImg, Me.TopExtPag, Me.TopExtTxt})
        Me.TopExtFlyout.Name = "TopExtFlyout"
        Me.TopExtFlyout.Size = New System.Drawing.Size(166, 22)
        Me.TopExtFlyout.Text = "Extract To"
        '
        'TopExtImg
        '
        Me.TopExtImg.Name = "TopExtImg"
        Me.TopExtImg.Size = New System.Drawing.Size(112, 22)
        Me.TopExtImg.Text = "Images"
        '
        'TopExtPag
        '
        Me.TopExtPag.Name = "TopExtPag"
        Me.TopExtPag.Size = New System.Drawing.Size(112, 22)
        Me.TopExtPag.Text = "Pages"
        '
        'TopExtTxt
        '
        Me.TopExtTxt.Name = "TopExtTxt"
        Me.TopExtTxt.Size = New System.Drawing.Size(112, 22)
        Me.TopExtTxt.Text = "Text"
        '
        'TopSep2
        '
        Me.TopSep2.Name = "TopSep2"
        Me.TopSep2.Size = New System.Drawing.Size(163, 6)
        '
        'FmtFly
        '
        Me.FmtFly.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ImgGif, Me.ImgJpg, Me.ImgPng, Me.ImgTif, Me.ImgBmp})
        Me.FmtFly.Name = "FmtFly"
        Me.FmtFly.Size = New System.Drawing.Size(166, 22)
        Me.FmtFly.Text = "Image Format"
        Me.FmtFly.ToolTipText = "Set image format for export and extraction"
        '
        'ImgGif
        '
        Me.ImgGif.Name = "ImgGif"
        Me.ImgGif.Size = New System.Drawing.Size(255, 22)
        Me.ImgGif.Text = "CompuServe Gif (*.gif)"
        '
        'ImgJpg
        '
        Me.ImgJpg.Name = "ImgJpg"
        Me.ImgJpg.Size = New System.Drawing.Size(255, 22)
        Me.ImgJpg.Text = "Joint Photographic Expers (*.jpg)"
        '
        'ImgPng
        '
        Me.ImgPng.Checked = True
        Me.ImgPng.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ImgPng.Name = "ImgPng"
        Me.ImgPng.Size = New System.Drawing.Size(255, 22)
        Me.ImgPng.Text = "Portable Network Graphics (*.png)"
        '
        'ImgTif
        '
        Me.ImgTif.Name = "ImgTif"
        Me.ImgTif.Size = New System.Drawing.Size(255, 22)
        Me.ImgTif.Text = "Tagged Image File (*.tif)"
        '
        'ImgBmp
        '
        Me.ImgBmp.CheckOnClick = True
        Me.ImgBmp.Name = "ImgBmp"
        Me.ImgBmp.Size = New System.Drawing.Size(255, 22)
        Me.ImgBmp.Text = "Windows Bitmap (*.bmp)"
        '
        'ResFly
        '
        Me.ResFly.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Res010, Me.Res025, Me.Res050, Me.Res075, Me.Res100, Me.Res200, Me.Res400})
        Me.ResFly.Name = "ResFly"
        Me.ResFly.Size = New System.Drawing.Size(166, 22)
        Me.ResFly.Text = "Image Resolution"
        Me.ResFly.ToolTipText = "Set resolution as factor times sheet size for export"
        '
        'Res010
        '
        Me.Res010.Name = "Res010"
        Me.Res010.Size = New System.Drawing.Size(102, 22)
        Me.Res010.Text = "10%"
        '
        'Res025
        '
        Me.Res025.Name = "Res025"
        Me.Res025.Size = New System.Drawing.Size(102, 22)
        Me.Res025.Text = "25%"
        '
        'Res050
        '
        Me.Res050.Name = "Res050"
        Me.Res050.Size = New System.Drawing.Size(102, 22)
        Me.Res050.Text = "50%"
        '
        'Res075
        '
        Me.Res075.Name = "Res075"
        Me.Res075.Size = New System.Drawing.Size(102, 22)
        Me.Res075.Text = "75%"
        '
        'Res100
        '
        Me.Res100.Name = "Res100"
        Me.Res100.Size = New System.Drawing.Size(102, 22)
        Me.Res100.Text = "100%"
        '
        'Res200
        '
        Me.Res200.Name = "Res200"
        Me.Res200.Size = New System.Drawing.Size(102, 22)
        Me.Res200.Text = "200%"
        '
        'Res400
        '
        Me.Res400.Name = "Res400"
        Me.Res400.Size = New System.Drawing.Size(102, 22)
        Me.Res400.Text = "400%"
        '
        'PdfManager
        '
        Me.ClientSize = New System.Drawing.Size(792, 441)
        Me.Controls.Add(Me.SplCon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(640, 480)
        Me.Name = "PdfManager"
        Me.Padding = New System.Windows.Forms.Padding(3)
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ZalvaVio PDF Manager"
        Me.SplCon.Panel1.ResumeLayout(False)
        Me.SplCon.Panel2.ResumeLayout(False)
        Me.SplCon.ResumeLayout(False)
        Me.TabCon.ResumeLayout(False)
        Me.TabIns.ResumeLayout(False)
        Me.LftLyo.ResumeLayout(False)
        Me.LftLyo.PerformLayout()
        Me.PrmFrm.ResumeLayout(False)
        Me.PrmFrm.PerformLayout()
        Me.PrmLyo.ResumeLayout(False)
        Me.PrmLyo.PerformLayout()
        Me.PagPan.ResumeLayout(False)
        Me.TabToo.ResumeLayout(False)
        Me.TabToo.PerformLayout()
        Me.PdfPan.ResumeLayout(False)
        Me.PdfSta.ResumeLayout(False)
        Me.PdfSta.PerformLayout()
        Me.PdfBar.ResumeLayout(False)
        Me.PdfBar.PerformLayout()
        Me.TabSet.ResumeLayout(False)
        Me.TabSet.PerformLayout()
        Me.SetFrm.ResumeLayout(False)
        Me.SetFrm.PerformLayout()
        Me.SetLyo.ResumeLayout(False)
        Me.SetLyo.PerformLayout()
        Me.RgtLyo.ResumeLayout(False)
        Me.RgtLyo.PerformLayout()
        Me.TopBar.ResumeLayout(False)
        Me.TopBar.PerformLayout()
        Me.PdfMnu.ResumeLayout(False)
        Me.PagMnu.ResumeLayout(False)
        Me.TopMnu.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
