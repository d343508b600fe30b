<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LayReport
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LayReport))
        Me.MainSplit = New System.Windows.Forms.SplitContainer
        Me.LeftLayout = New System.Windows.Forms.TableLayoutPanel
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.StaLst = New System.Windows.Forms.ComboBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.SortLayout = New System.Windows.Forms.TableLayoutPanel
        Me.SrtPrc = New System.Windows.Forms.Button
        Me.Sp1Val = New System.Windows.Forms.ComboBox
        Me.Sp2Val = New System.Windows.Forms.ComboBox
        Me.Sp3Val = New System.Windows.Forms.ComboBox
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Sp1Des = New System.Windows.Forms.RadioButton
        Me.Sp1Asc = New System.Windows.Forms.RadioButton
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.Sp2Des = New System.Windows.Forms.RadioButton
        Me.Sp2Asc = New System.Windows.Forms.RadioButton
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.Sp3Des = New System.Windows.Forms.RadioButton
        Me.Sp3Asc = New System.Windows.Forms.RadioButton
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.FldGrd = New System.Windows.Forms.DataGridView
        Me._Field = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me._Toggle = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me._Header = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.WebFrm = New System.Windows.Forms.GroupBox
        Me.WebPan = New System.Windows.Forms.Panel
        Me.WebWin = New System.Windows.Forms.WebBrowser
        Me.TooStr = New System.Windows.Forms.ToolStrip
        Me.HtmFnt = New System.Windows.Forms.ToolStripComboBox
        Me.HtmSiz = New System.Windows.Forms.ToolStripComboBox
        Me.HtmPad = New System.Windows.Forms.ToolStripComboBox
        Me.HtmBrd = New System.Windows.Forms.ToolStripButton
        Me.SepOne = New System.Windows.Forms.ToolStripSeparator
        Me.TbrSav = New System.Windows.Forms.ToolStripButton
        Me.Print = New System.Windows.Forms.ToolStripButton
        Me.SepTwo = New System.Windows.Forms.ToolStripSeparator
        Me.TbrCpy = New System.Windows.Forms.ToolStripButton
        Me.TbrTbl = New System.Windows.Forms.ToolStripButton
        Me.TbrExl = New System.Windows.Forms.ToolStripButton
        Me.TbrWrd = New System.Windows.Forms.ToolStripButton
        Me.SepThr = New System.Windows.Forms.ToolStripSeparator
        Me.IncXrf = New System.Windows.Forms.ToolStripButton
        Me.IncVis = New System.Windows.Forms.ToolStripButton
        Me.UseTxt = New System.Windows.Forms.ToolStripButton
        Me.SepFou = New System.Windows.Forms.ToolStripSeparator
        Me.ShoHlp = New System.Windows.Forms.ToolStripButton
        Me.MainSplit.Panel1.SuspendLayout()
        Me.MainSplit.Panel2.SuspendLayout()
        Me.MainSplit.SuspendLayout()
        Me.LeftLayout.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SortLayout.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.WebFrm.SuspendLayout()
        Me.WebPan.SuspendLayout()
        Me.TooStr.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainSplit
        '
        Me.MainSplit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainSplit.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.MainSplit.Location = New System.Drawing.Point(6, 3)
        Me.MainSplit.Name = "MainSplit"
        '
        'MainSplit.Panel1
        '
        Me.MainSplit.Panel1.Controls.Add(Me.LeftLayout)
        Me.MainSplit.Panel1MinSize = 175
        '
        'MainSplit.Panel2
        '
        Me.MainSplit.Panel2.Controls.Add(Me.WebFrm)
        Me.MainSplit.Size = New System.Drawing.Size(848, 561)
        Me.MainSplit.SplitterDistance = 197
        '
        'LeftLayout
        '
        Me.LeftLayout.ColumnCount = 1
        Me.LeftLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.LeftLayout.Controls.Add(Me.GroupBox2, 0, 0)
        Me.LeftLayout.Controls.Add(Me.GroupBox3, 0, 2)
        Me.LeftLayout.Controls.Add(Me.GroupBox4, 0, 1)
        Me.LeftLayout.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LeftLayout.Location = New System.Drawing.Point(0, 0)
        Me.LeftLayout.Margin = New System.Windows.Forms.Padding(0)
        Me.LeftLayout.Name = "LeftLayout"
        Me.LeftLayout.RowCount = 3
        Me.LeftLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 52.0!))
        Me.LeftLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.LeftLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 167.0!))
        Me.LeftLayout.Size = New System.Drawing.Size(197, 561)
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.StaLst)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox2.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox2.Margin = New System.Windows.Forms.Padding(0, 0, 3, 3)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(9, 6, 9, 3)
        Me.GroupBox2.Size = New System.Drawing.Size(194, 49)
        Me.GroupBox2.Text = "Layer State"
        '
        'StaLst
        '
        Me.StaLst.Dock = System.Windows.Forms.DockStyle.Top
        Me.StaLst.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.StaLst.FormattingEnabled = True
        Me.StaLst.Location = New System.Drawing.Point(9, 19)
        Me.StaLst.Name = "StaLst"
        Me.StaLst.Size = New System.Drawing.Size(176, 21)
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.SortLayout)
        Me.GroupBox3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox3.Location = New System.Drawing.Point(0, 397)
        Me.GroupBox3.Margin = New System.Windows.Forms.Padding(0, 3, 3, 0)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Padding = New System.Windows.Forms.Padding(9, 3, 9, 9)
        Me.GroupBox3.Size = New System.Drawing.Size(194, 164)
        Me.GroupBox3.Text = "Sort Parameters"
        '
        'SortLayout
        '
        Me.SortLayout.ColumnCount = 2
        Me.SortLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.SortLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 90.0!))
        Me.SortLayout.Controls.Add(Me.SrtPrc, 0, 3)
        Me.SortLayout.Controls.Add(Me.Sp1Val, 0, 0)
        Me.SortLayout.Controls.Add(Me.Sp2Val, 0, 1)
        Me.SortLayout.Controls.Add(Me.Sp3Val, 0, 2)
        Me.SortLayout.Controls.Add(Me.Panel2, 1, 0)
        Me.SortLayout.Controls.Add(Me.Panel3, 1, 1)
        Me.SortLayout.Controls.Add(Me.Panel4, 1, 2)
        Me.SortLayout.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SortLayout.Location = New System.Drawing.Point(9, 16)
        Me.SortLayout.Name = "SortLayout"
        Me.SortLayout.RowCount = 4
        Me.SortLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.SortLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33334!))
        Me.SortLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33334!))
        Me.SortLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.SortLayout.Size = New System.Drawing.Size(176, 139)
        '
        'SrtPrc
        '
        Me.SortLayout.SetColumnSpan(Me.SrtPrc, 2)
        Me.SrtPrc.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SrtPrc.Location = New System.Drawing.Point(0, 110)
        Me.SrtPrc.Margin = New System.Windows.Forms.Padding(0)
        Me.SrtPrc.Name = "SrtPrc"
        Me.SrtPrc.Size = New System.Drawing.Size(176, 29)
        Me.SrtPrc.Text = "Process Sort"
        '
        'Sp1Val
        '
        Me.Sp1Val.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Sp1Val.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Sp1Val.FormattingEnabled = True
        Me.Sp1Val.Location = New System.Drawing.Point(3, 7)
        Me.Sp1Val.Name = "Sp1Val"
        Me.Sp1Val.Size = New System.Drawing.Size(80, 21)
        '
        'Sp2Val
        '
        Me.Sp2Val.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Sp2Val.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Sp2Val.FormattingEnabled = True
        Me.Sp2Val.Location = New System.Drawing.Point(3, 44)
        Me.Sp2Val.Name = "Sp2Val"
        Me.Sp2Val.Size = New System.Drawing.Size(80, 21)
        '
        'Sp3Val
        '
        Me.Sp3Val.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Sp3Val.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Sp3Val.FormattingEnabled = True
        Me.Sp3Val.Location = New System.Drawing.Point(3, 81)
        Me.Sp3Val.Name = "Sp3Val"
        Me.Sp3Val.Size = New System.Drawing.Size(80, 21)
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Sp1Des)
        Me.Panel2.Controls.Add(Me.Sp1Asc)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(86, 0)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(90, 36)
        '
        'Sp1Des
        '
        Me.Sp1Des.AutoSize = True
        Me.Sp1Des.Location = New System.Drawing.Point(3, 15)
        Me.Sp1Des.Name = "Sp1Des"
        Me.Sp1Des.Size = New System.Drawing.Size(82, 17)
        Me.Sp1Des.Text = "Descending"
        '
        'Sp1Asc
        '
        Me.Sp1Asc.AutoSize = True
        Me.Sp1Asc.Checked = True
        Me.Sp1Asc.Location = New System.Drawing.Point(3, 0)
        Me.Sp1Asc.Name = "Sp1Asc"
        Me.Sp1Asc.Size = New System.Drawing.Size(75, 17)
        Me.Sp1Asc.Text = "Ascending"
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.Sp2Des)
        Me.Panel3.Controls.Add(Me.Sp2Asc)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(86, 36)
        Me.Panel3.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(90, 37)
        '
        'Sp2Des
        '
        Me.Sp2Des.AutoSize = True
        Me.Sp2Des.Location = New System.Drawing.Point(3, 15)
        Me.Sp2Des.Name = "Sp2Des"
        Me.Sp2Des.Size = New System.Drawing.Size(82, 17)
        Me.Sp2Des.Text = "Descending"
        '
        'Sp2Asc
        '
        Me.Sp2Asc.AutoSize = True
        Me.Sp2Asc.Checked = True
        Me.Sp2Asc.Location = New System.Drawing.Point(3, 0)
        Me.Sp2Asc.Name = "Sp2Asc"
        Me.Sp2Asc.Size = New System.Drawing.Size(75, 17)
        Me.Sp2Asc.Text = "Ascending"
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.Sp3Des)
        Me.Panel4.Controls.Add(Me.Sp3Asc)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel4.Location = New System.Drawing.Point(86, 73)
        Me.Panel4.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(90, 37)
        '
        'Sp3Des
        '
        Me.Sp3Des.AutoSize = True
        Me.Sp3Des.Location = New System.Drawing.Point(3, 15)
        Me.Sp3Des.Name = "Sp3Des"
        Me.Sp3Des.Size = New System.Drawing.Size(82, 17)
        Me.Sp3Des.Text = "Descending"
        '
        'Sp3Asc
        '
        Me.Sp3Asc.AutoSize = True
        Me.Sp3Asc.Checked = True
        Me.Sp3Asc.Location = New System.Drawing.Point(3, 0)
        Me.Sp3Asc.Name = "Sp3Asc"
        Me.Sp3Asc.Size = New System.Drawing.Size(75, 17)
        Me.Sp3Asc.Text = "Ascending"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.FldGrd)
        Me.GroupBox4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox4.Location = New System.Drawing.Point(0, 55)
        Me.GroupBox4.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Padding = New System.Windows.Forms.Padding(9, 3, 9, 9)
        Me.GroupBox4.Size = New System.Drawing.Size(194, 336)
        Me.GroupBox4.Text = "Field Control"
        '
        'FldGrd
        '
        Me.FldGrd.AllowUserToAddRows = False
        Me.FldGrd.AllowUserToDeleteRows = False
        Me.FldGrd.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FldGrd.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.FldGrd.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.FldGrd.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me._Field, Me._Toggle, Me._Header})
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.FldGrd.DefaultCellStyle = DataGridViewCellStyle2
        Me.FldGrd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FldGrd.Location = New System.Drawing.Point(9, 16)
        Me.FldGrd.Name = "FldGrd"
        Me.FldGrd.RowHeadersVisible = False
        Me.FldGrd.Size = New System.Drawing.Size(176, 311)
        '
        '_Field
        '
        Me._Field.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        Me._Field.DefaultCellStyle = DataGridViewCellStyle3
        Me._Field.HeaderText = "Field"
        Me._Field.Name = "_Field"
        Me._Field.ReadOnly = True
        Me._Field.Width = 54
        '
        '_Toggle
        '
        Me._Toggle.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me._Toggle.HeaderText = "*"
        Me._Toggle.Name = "_Toggle"
        Me._Toggle.Width = 19
        '
        '_Header
        '
        Me._Header.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me._Header.HeaderText = "Header"
        Me._Header.Name = "_Header"
        '
        'WebFrm
        '
        Me.WebFrm.Controls.Add(Me.WebPan)
        Me.WebFrm.Controls.Add(Me.TooStr)
        Me.WebFrm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WebFrm.Location = New System.Drawing.Point(0, 0)
        Me.WebFrm.Name = "WebFrm"
        Me.WebFrm.Padding = New System.Windows.Forms.Padding(6, 3, 6, 6)
        Me.WebFrm.Size = New System.Drawing.Size(647, 561)
        Me.WebFrm.Text = "Layer Results"
        '
        'WebPan
        '
        Me.WebPan.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.WebPan.Controls.Add(Me.WebWin)
        Me.WebPan.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WebPan.Location = New System.Drawing.Point(6, 42)
        Me.WebPan.Name = "WebPan"
        Me.WebPan.Size = New System.Drawing.Size(635, 513)
        '
        'WebWin
        '
        Me.WebWin.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WebWin.IsWebBrowserContextMenuEnabled = False
        Me.WebWin.Location = New System.Drawing.Point(0, 0)
        Me.WebWin.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebWin.Name = "WebWin"
        Me.WebWin.Size = New System.Drawing.Size(631, 509)
        '
        'TooStr
        '
        Me.TooStr.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.TooStr.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HtmFnt, Me.HtmSiz, Me.HtmPad, Me.HtmBrd, Me.SepOne, Me.TbrSav, Me.Print, Me.SepTwo, Me.TbrCpy, Me.TbrTbl, Me.TbrExl, Me.TbrWrd, Me.SepThr, Me.IncXrf, Me.IncVis, Me.UseTxt, Me.SepFou, Me.ShoHlp})
        Me.TooStr.Location = New System.Drawing.Point(6, 16)
        Me.TooStr.Name = "TooStr"
        Me.TooStr.Padding = New System.Windows.Forms.Padding(0, 0, 1, 3)
        Me.TooStr.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.TooStr.Size = New System.Drawing.Size(635, 26)
        '
        'HtmFnt
        '
        Me.HtmFnt.AutoSize = False
        Me.HtmFnt.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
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
        Me.HtmBrd.Size = New System.Drawing.Size(23, 20)
        Me.HtmBrd.Tag = "GRID"
        Me.HtmBrd.Text = "Include Grid Lines"
        '
        'SepOne
        '
        Me.SepOne.Name = "SepOne"
        Me.SepOne.Size = New System.Drawing.Size(6, 23)
        '
        'TbrSav
        '
        Me.TbrSav.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TbrSav.Image = Global.ZalvaVio.My.Resources.Resources.SAVE_DK
        Me.TbrSav.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TbrSav.Name = "TbrSav"
        Me.TbrSav.Size = New System.Drawing.Size(23, 20)
        Me.TbrSav.Tag = "SAVE"
        Me.TbrSav.Text = "Save"
        '
        'Print
        '
        Me.Print.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Print.Image = Global.ZalvaVio.My.Resources.Resources.PRINT_DK
        Me.Print.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.Print.Name = "Print"
        Me.Print.Size = New System.Drawing.Size(23, 20)
        Me.Print.Tag = "PRINT"
        Me.Print.Text = "Print"
        '
        'SepTwo
        '
        Me.SepTwo.Name = "SepTwo"
        Me.SepTwo.Size = New System.Drawing.Size(6, 23)
        '
        'TbrCpy
        '
        Me.TbrCpy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TbrCpy.Image = Global.ZalvaVio.My.Resources.Resources.COPY_DK
        Me.TbrCpy.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TbrCpy.Name = "TbrCpy"
        Me.TbrCpy.Size = New System.Drawing.Size(23, 20)
        Me.TbrCpy.Tag = "COPY"
        Me.TbrCpy.Text = "Copy to Clipboard"
        '
        'TbrTbl
        '
        Me.TbrTbl.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TbrTbl.Image = Global.ZalvaVio.My.Resources.Resources.CAD_DK
        Me.TbrTbl.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TbrTbl.Name = "TbrTbl"
        Me.TbrTbl.Size = New System.Drawing.Size(23, 20)
        Me.TbrTbl.Tag = "CAD"
        Me.TbrTbl.Text = "Create Table in CAD"
        '
        'TbrExl
        '
        Me.TbrExl.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TbrExl.Image = Global.ZalvaVio.My.Resources.Resources.EXCEL_DK
        Me.TbrExl.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TbrExl.Name = "TbrExl"
        Me.TbrExl.Size = New System.Drawing.Size(23, 20)
        Me.TbrExl.Tag = "EXCEL"
        Me.TbrExl.Text = "Export To Excel"
        '
        'TbrWrd
        '
        Me.TbrWrd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TbrWrd.Image = Global.ZalvaVio.My.Resources.Resources.WORD_DK
        Me.TbrWrd.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TbrWrd.Name = "TbrWrd"
        Me.TbrWrd.Size = New System.Drawing.Size(23, 20)
        Me.TbrWrd.Tag = "WORD"
        Me.TbrWrd.Text = "Export to Word"
        '
        'SepThr
        '
        Me.SepThr.Name = "SepThr"
        Me.SepThr.Size = New System.Drawing.Size(6, 23)
        '
        'IncXrf
        '
        Me.IncXrf.CheckOnClick = True
        Me.IncXrf.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.IncXrf.Image = Global.ZalvaVio.My.Resources.Resources.HELP_DK
        Me.IncXrf.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.IncXrf.Name = "IncXrf"
        Me.IncXrf.Size = New System.Drawing.Size(23, 20)
        Me.IncXrf.Text = "Include Xrefs"
        '
        'IncVis
        '
        Me.IncVis.CheckOnClick = True
        Me.IncVis.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.IncVis.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.IncVis.Name = "IncVis"
        Me.IncVis.Size = New System.Drawing.Size(23, 20)
        Me.IncVis.Text = "V"
        Me.IncVis.ToolTipText = "Include Only Visible Layers"
        '
        'UseTxt
        '
        Me.UseTxt.CheckOnClick = True
        Me.UseTxt.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.UseTxt.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.UseTxt.Name = "UseTxt"
        Me.UseTxt.Size = New System.Drawing.Size(23, 20)
        Me.UseTxt.Text = "T"
        Me.UseTxt.ToolTipText = "Use Text Instead of Images"
        '
        'SepFou
        '
        Me.SepFou.Name = "SepFou"
        Me.SepFou.Size = New System.Drawing.Size(6, 23)
        '
        'ShoHlp
        '
        Me.ShoHlp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ShoHlp.Image = Global.ZalvaVio.My.Resources.Resources.HELP_DK
        Me.ShoHlp.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.ShoHlp.Name = "ShoHlp"
        Me.ShoHlp.Size = New System.Drawing.Size(23, 20)
        Me.ShoHlp.Tag = "HELP"
        Me.ShoHlp.Text = "Help"
        '
        'LayReport
        '
        Me.ClientSize = New System.Drawing.Size(860, 570)
        Me.Controls.Add(Me.MainSplit)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(640, 400)
        Me.Name = "LayReport"
        Me.Padding = New System.Windows.Forms.Padding(6, 3, 6, 6)
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ZalvaVio Layer Report"
        Me.MainSplit.Panel1.ResumeLayout(False)
        Me.MainSplit.Panel2.ResumeLayout(False)
        Me.MainSplit.ResumeLayout(False)
        Me.LeftLayout.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.SortLayout.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.WebFrm.ResumeLayout(False)
        Me.WebFrm.PerformLayout()
        Me.WebPan.ResumeLayout(False)
        Me.TooStr.ResumeLayout(False)
        Me.TooStr.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MainSplit As System.Windows.Forms.SplitContainer
    Friend WithEvents WebFrm As System.Windows.Forms.GroupBox
    Friend WithEvents WebPan As System.Windows.Forms.Panel
    Friend WithEvents WebWin As System.Windows.Forms.WebBrowser
    Friend WithEvents TooStr As System.Windows.Forms.ToolStrip
    Friend WithEvents Print As System.Windows.Forms.ToolStripButton
    Friend WithEvents SepTwo As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TbrExl As System.Windows.Forms.ToolStripButton
    Friend WithEvents TbrWrd As System.Windows.Forms.ToolStripButton
    Friend WithEvents SepThr As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ShoHlp As System.Windows.Forms.ToolStripButton
    Friend WithEvents TbrSav As System.Windows.Forms.ToolStripButton
    Friend WithEvents SepOne As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents HtmFnt As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents HtmSiz As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents LeftLayout As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents StaLst As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents SortLayout As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents SrtPrc As System.Windows.Forms.Button
    Friend WithEvents Sp1Val As System.Windows.Forms.ComboBox
    Friend WithEvents Sp2Val As System.Windows.Forms.ComboBox
    Friend WithEvents Sp3Val As System.Windows.Forms.ComboBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Sp1Des As System.Windows.Forms.RadioButton
    Friend WithEvents Sp1Asc As System.Windows.Forms.RadioButton
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Sp2Des As System.Windows.Forms.RadioButton
    Friend WithEvents Sp2Asc As System.Windows.Forms.RadioButton
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Sp3Des As System.Windows.Forms.RadioButton
    Friend WithEvents Sp3Asc As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents FldGrd As System.Windows.Forms.DataGridView
    Friend WithEvents _Field As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents _Toggle As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents _Header As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents IncXrf As System.Windows.Forms.ToolStripButton
    Friend WithEvents SepFou As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TbrTbl As System.Windows.Forms.ToolStripButton
    Friend WithEvents IncVis As System.Windows.Forms.ToolStripButton
    Friend WithEvents HtmPad As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents HtmBrd As System.Windows.Forms.ToolStripButton
    Friend WithEvents TbrCpy As System.Windows.Forms.ToolStripButton
    Friend WithEvents UseTxt As System.Windows.Forms.ToolStripButton

End Class
