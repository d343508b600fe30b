<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ObjDataEdit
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
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        DataGridViewCellStyle12 = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ObjDataEdit))
        Me.RecGrd = New System.Windows.Forms.DataGridView()
        Me.FldNam = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FldVal = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.RecOne = New System.Windows.Forms.ToolStripSeparator()
        Me.RecTbl = New System.Windows.Forms.ToolStripButton()
        Me.RecExl = New System.Windows.Forms.ToolStripButton()
        Me.RecWrd = New System.Windows.Forms.ToolStripButton()
        Me.RecBar = New System.Windows.Forms.ToolStrip()
        Me.RecSav = New System.Windows.Forms.ToolStripButton()
        Me.RecAdd = New System.Windows.Forms.ToolStripButton()
        Me.RecDel = New System.Windows.Forms.ToolStripButton()
        Me.RecSho = New System.Windows.Forms.ToolStripButton()
        Me.RecTwo = New System.Windows.Forms.ToolStripSeparator()
        Me.RecBro = New System.Windows.Forms.ToolStripButton()
        Me.StaStr = New System.Windows.Forms.StatusStrip()
        Me.StaLab = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ShtGrd = New System.Windows.Forms.DataGridView()
        Me.LftPan = New System.Windows.Forms.FlowLayoutPanel()
        Me.DimLab = New System.Windows.Forms.Label()
        Me.DimTxt = New System.Windows.Forms.CheckBox()
        Me.InsLab = New System.Windows.Forms.Label()
        Me.BlkAtt = New System.Windows.Forms.CheckBox()
        Me.MtxLab = New System.Windows.Forms.Label()
        Me.MtxCon = New System.Windows.Forms.CheckBox()
        Me.PlnLab = New System.Windows.Forms.Label()
        Me.PlnAre = New System.Windows.Forms.CheckBox()
        Me.PlnLen = New System.Windows.Forms.CheckBox()
        Me.TxtLab = New System.Windows.Forms.Label()
        Me.TxtCon = New System.Windows.Forms.CheckBox()
        Me.SndEml = New System.Windows.Forms.Button()
        Me.DatNew = New System.Windows.Forms.ToolStripButton()
        Me.DatLod = New System.Windows.Forms.ToolStripButton()
        Me.DatSav = New System.Windows.Forms.ToolStripButton()
        Me.TopOne = New System.Windows.Forms.ToolStripSeparator()
        Me.TopBar = New System.Windows.Forms.ToolStrip()
        Me.DatExp = New System.Windows.Forms.ToolStripButton()
        Me.DatImp = New System.Windows.Forms.ToolStripButton()
        Me.DatXml = New System.Windows.Forms.ToolStripButton()
        Me.ShoHlp = New System.Windows.Forms.ToolStripButton()
        Me.TabCon = New DotNetSupp.TabControlX()
        Me.TabEdt = New System.Windows.Forms.TabPage()
        Me.RecLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.RecLab = New System.Windows.Forms.Label()
        Me.TabTot = New System.Windows.Forms.TabPage()
        Me.DatLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.ShtSel = New System.Windows.Forms.ComboBox()
        Me.DatBar = New System.Windows.Forms.ToolStrip()
        Me.ShtSho = New System.Windows.Forms.ToolStripButton()
        Me.ShtOne = New System.Windows.Forms.ToolStripSeparator()
        Me.ShtBro = New System.Windows.Forms.ToolStripButton()
        Me.ShtTbl = New System.Windows.Forms.ToolStripButton()
        Me.ShtWrd = New System.Windows.Forms.ToolStripButton()
        Me.ShtExl = New System.Windows.Forms.ToolStripButton()
        Me.TabSet = New System.Windows.Forms.TabPage()
        Me.RecBar.SuspendLayout()
        Me.StaStr.SuspendLayout()
        Me.LftPan.SuspendLayout()
        Me.TopBar.SuspendLayout()
        Me.TabCon.SuspendLayout()
        Me.TabEdt.SuspendLayout()
        Me.RecLyo.SuspendLayout()
        Me.TabTot.SuspendLayout()
        Me.DatLyo.SuspendLayout()
        Me.DatBar.SuspendLayout()
        Me.TabSet.SuspendLayout()
        Me.SuspendLayout()
        '
        'RecGrd
        '
        Me.RecGrd.AllowUserToAddRows = False
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle10.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle10.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle10.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle10.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.RecGrd.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle10
        Me.RecGrd.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.RecGrd.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.FldNam, Me.FldVal})
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle11.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        DataGridViewCellStyle11.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle11.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle11.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle11.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.RecGrd.DefaultCellStyle = DataGridViewCellStyle11
        Me.RecGrd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RecGrd.Location = New System.Drawing.Point(3, 24)
        Me.RecGrd.MultiSelect = False
        Me.RecGrd.Name = "RecGrd"
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle13.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle13.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle13.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle13.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle13.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.RecGrd.RowHeadersDefaultCellStyle = DataGridViewCellStyle13
        Me.RecGrd.RowHeadersWidth = 24
        Me.RecGrd.Size = New System.Drawing.Size(225, 462)
        '
        'FldNam
        '
        Me.FldNam.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle12.BackColor = System.Drawing.SystemColors.Control
        Me.FldNam.DefaultCellStyle = DataGridViewCellStyle12
        Me.FldNam.HeaderText = "Field"
        Me.FldNam.Name = "FldNam"
        Me.FldNam.ReadOnly = True
        Me.FldNam.Width = 54
        '
        'FldVal
        '
        Me.FldVal.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.FldVal.HeaderText = "Value"
        Me.FldVal.Name = "FldVal"
        '
        'RecOne
        '
        Me.RecOne.Name = "RecOne"
        Me.RecOne.Size = New System.Drawing.Size(30, 6)
        '
        'RecTbl
        '
        Me.RecTbl.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.RecTbl.Image = My.Resources.Resources.CAD_DK
        Me.RecTbl.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.RecTbl.Name = "RecTbl"
        Me.RecTbl.Size = New System.Drawing.Size(30, 20)
        Me.RecTbl.Tag = "CAD"
        Me.RecTbl.Text = "Send to CAD"
        '
        'RecExl
        '
        Me.RecExl.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.RecExl.Image = My.Resources.Resources.EXCEL_DK
        Me.RecExl.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.RecExl.Name = "RecExl"
        Me.RecExl.Size = New System.Drawing.Size(30, 20)
        Me.RecExl.Tag = "EXCEL"
        Me.RecExl.Text = "Send to Excel"
        '
        'RecWrd
        '
        Me.RecWrd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.RecWrd.Image = My.Resources.Resources.WORD_DK
        Me.RecWrd.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.RecWrd.Name = "RecWrd"
        Me.RecWrd.Size = New System.Drawing.Size(30, 20)
        Me.RecWrd.Tag = "WORD"
        Me.RecWrd.Text = "Send to Word"
        '
        'RecBar
        '
        Me.RecBar.Dock = System.Windows.Forms.DockStyle.None
        Me.RecBar.GripMargin = New System.Windows.Forms.Padding(0)
        Me.RecBar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.RecBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RecSav, Me.RecOne, Me.RecAdd, Me.RecDel, Me.RecSho, Me.RecTwo, Me.RecBro, Me.RecTbl, Me.RecExl, Me.RecWrd})
        Me.RecBar.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.VerticalStackWithOverflow
        Me.RecBar.Location = New System.Drawing.Point(231, 0)
        Me.RecBar.Name = "RecBar"
        Me.RecBar.Padding = New System.Windows.Forms.Padding(2, 0, 0, 0)
        Me.RecBar.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.RecLyo.SetRowSpan(Me.RecBar, 2)
        Me.RecBar.Size = New System.Drawing.Size(33, 217)
        '
        'RecSav
        '
        Me.RecSav.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.RecSav.Image = My.Resources.Resources.SAVE_DK
        Me.RecSav.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.RecSav.Name = "RecSav"
        Me.RecSav.Size = New System.Drawing.Size(30, 20)
        Me.RecSav.Tag = "SAVE"
        Me.RecSav.Text = "Save Changes to Current Record"
        '
        'RecAdd
        '
        Me.RecAdd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.RecAdd.Image = My.Resources.Resources.PLUS_DK
        Me.RecAdd.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.RecAdd.Name = "RecAdd"
        Me.RecAdd.Size = New System.Drawing.Size(30, 20)
        Me.RecAdd.Tag = "PLUS"
        Me.RecAdd.Text = "Add Field to Table"
        '
        'RecDel
        '
        Me.RecDel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.RecDel.Image = My.Resources.Resources.CANCEL_DK
        Me.RecDel.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.RecDel.Name = "RecDel"
        Me.RecDel.Size = New System.Drawing.Size(30, 20)
        Me.RecDel.Tag = "CANCEL"
        Me.RecDel.Text = "Delete Field From Table"
        '
        'RecSho
        '
        Me.RecSho.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.RecSho.Image = My.Resources.Resources.ZOOMOBJ_DK
        Me.RecSho.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.RecSho.Name = "RecSho"
        Me.RecSho.Size = New System.Drawing.Size(30, 20)
        Me.RecSho.Tag = "ZOOMOBJ"
        Me.RecSho.Text = "Zoom & Show Object"
        '
        'RecTwo
        '
        Me.RecTwo.Name = "RecTwo"
        Me.RecTwo.Size = New System.Drawing.Size(30, 6)
        '
        'RecBro
        '
        Me.RecBro.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.RecBro.Image = My.Resources.Resources.PRINT_DK
        Me.RecBro.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.RecBro.Name = "RecBro"
        Me.RecBro.Size = New System.Drawing.Size(30, 20)
        Me.RecBro.Tag = "PRINT"
        Me.RecBro.Text = "Print"
        '
        'StaStr
        '
        Me.StaStr.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StaLab})
        Me.StaStr.Location = New System.Drawing.Point(0, 546)
        Me.StaStr.Name = "StaStr"
        Me.StaStr.Size = New System.Drawing.Size(278, 22)
        Me.StaStr.SizingGrip = False
        '
        'StaLab
        '
        Me.StaLab.Name = "StaLab"
        Me.StaLab.Size = New System.Drawing.Size(16, 17)
        Me.StaLab.Text = "..."
        '
        'ShtGrd
        '
        Me.ShtGrd.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ShtGrd.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.ShtGrd.Location = New System.Drawing.Point(3, 26)
        Me.ShtGrd.Name = "ShtGrd"
        Me.ShtGrd.RowHeadersWidth = 26
        Me.ShtGrd.Size = New System.Drawing.Size(233, 460)
        '
        'LftPan
        '
        Me.LftPan.Controls.Add(Me.DimLab)
        Me.LftPan.Controls.Add(Me.DimTxt)
        Me.LftPan.Controls.Add(Me.InsLab)
        Me.LftPan.Controls.Add(Me.BlkAtt)
        Me.LftPan.Controls.Add(Me.MtxLab)
        Me.LftPan.Controls.Add(Me.MtxCon)
        Me.LftPan.Controls.Add(Me.PlnLab)
        Me.LftPan.Controls.Add(Me.PlnAre)
        Me.LftPan.Controls.Add(Me.PlnLen)
        Me.LftPan.Controls.Add(Me.TxtLab)
        Me.LftPan.Controls.Add(Me.TxtCon)
        Me.LftPan.Controls.Add(Me.SndEml)
        Me.LftPan.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.LftPan.Location = New System.Drawing.Point(3, 3)
        Me.LftPan.Name = "LftPan"
        Me.LftPan.Size = New System.Drawing.Size(264, 486)
        '
        'DimLab
        '
        Me.DimLab.AutoSize = True
        Me.DimLab.Location = New System.Drawing.Point(3, 1)
        Me.DimLab.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.DimLab.Name = "DimLab"
        Me.DimLab.Size = New System.Drawing.Size(56, 13)
        Me.DimLab.Text = "Dimension"
        '
        'DimTxt
        '
        Me.DimTxt.AutoSize = True
        Me.DimTxt.Location = New System.Drawing.Point(16, 16)
        Me.DimTxt.Margin = New System.Windows.Forms.Padding(16, 1, 3, 1)
        Me.DimTxt.Name = "DimTxt"
        Me.DimTxt.Size = New System.Drawing.Size(74, 17)
        Me.DimTxt.Text = "TextString"
        '
        'InsLab
        '
        Me.InsLab.AutoSize = True
        Me.InsLab.Location = New System.Drawing.Point(3, 35)
        Me.InsLab.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.InsLab.Name = "InsLab"
        Me.InsLab.Size = New System.Drawing.Size(33, 13)
        Me.InsLab.Text = "Insert"
        '
        'BlkAtt
        '
        Me.BlkAtt.AutoSize = True
        Me.BlkAtt.Location = New System.Drawing.Point(16, 50)
        Me.BlkAtt.Margin = New System.Windows.Forms.Padding(16, 1, 3, 1)
        Me.BlkAtt.Name = "BlkAtt"
        Me.BlkAtt.Size = New System.Drawing.Size(70, 17)
        Me.BlkAtt.Text = "Attributes"
        '
        'MtxLab
        '
        Me.MtxLab.AutoSize = True
        Me.MtxLab.Location = New System.Drawing.Point(3, 69)
        Me.MtxLab.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.MtxLab.Name = "MtxLab"
        Me.MtxLab.Size = New System.Drawing.Size(33, 13)
        Me.MtxLab.Text = "Mtext"
        '
        'MtxCon
        '
        Me.MtxCon.AutoSize = True
        Me.MtxCon.Location = New System.Drawing.Point(16, 84)
        Me.MtxCon.Margin = New System.Windows.Forms.Padding(16, 1, 3, 1)
        Me.MtxCon.Name = "MtxCon"
        Me.MtxCon.Size = New System.Drawing.Size(74, 17)
        Me.MtxCon.Text = "TextString"
        '
        'PlnLab
        '
        Me.PlnLab.AutoSize = True
        Me.PlnLab.Location = New System.Drawing.Point(3, 103)
        Me.PlnLab.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.PlnLab.Name = "PlnLab"
        Me.PlnLab.Size = New System.Drawing.Size(43, 13)
        Me.PlnLab.Text = "Polyline"
        '
        'PlnAre
        '
        Me.PlnAre.AutoSize = True
        Me.PlnAre.Location = New System.Drawing.Point(16, 118)
        Me.PlnAre.Margin = New System.Windows.Forms.Padding(16, 1, 3, 1)
        Me.PlnAre.Name = "PlnAre"
        Me.PlnAre.Size = New System.Drawing.Size(48, 17)
        Me.PlnAre.Text = "Area"
        '
        'PlnLen
        '
        Me.PlnLen.AutoSize = True
        Me.PlnLen.Location = New System.Drawing.Point(16, 137)
        Me.PlnLen.Margin = New System.Windows.Forms.Padding(16, 1, 3, 1)
        Me.PlnLen.Name = "PlnLen"
        Me.PlnLen.Size = New System.Drawing.Size(59, 17)
        Me.PlnLen.Text = "Length"
        '
        'TxtLab
        '
        Me.TxtLab.AutoSize = True
        Me.TxtLab.Location = New System.Drawing.Point(3, 156)
        Me.TxtLab.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.TxtLab.Name = "TxtLab"
        Me.TxtLab.Size = New System.Drawing.Size(28, 13)
        Me.TxtLab.Text = "Text"
        '
        'TxtCon
        '
        Me.TxtCon.AutoSize = True
        Me.TxtCon.Location = New System.Drawing.Point(16, 171)
        Me.TxtCon.Margin = New System.Windows.Forms.Padding(16, 1, 3, 1)
        Me.TxtCon.Name = "TxtCon"
        Me.TxtCon.Size = New System.Drawing.Size(74, 17)
        Me.TxtCon.Text = "TextString"
        '
        'SndEml
        '
        Me.SndEml.AutoSize = True
        Me.SndEml.Location = New System.Drawing.Point(3, 192)
        Me.SndEml.Name = "SndEml"
        Me.SndEml.Size = New System.Drawing.Size(126, 23)
        Me.SndEml.Text = "Need More Properties?"
        '
        'DatNew
        '
        Me.DatNew.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.DatNew.Image = My.Resources.Resources.NEW_DK
        Me.DatNew.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.DatNew.Name = "DatNew"
        Me.DatNew.Size = New System.Drawing.Size(23, 22)
        Me.DatNew.Tag = "NEW"
        Me.DatNew.Text = "Create New Empty Data Connection"
        '
        'DatLod
        '
        Me.DatLod.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.DatLod.Image = My.Resources.Resources.OPEN_DK
        Me.DatLod.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.DatLod.Name = "DatLod"
        Me.DatLod.Size = New System.Drawing.Size(23, 22)
        Me.DatLod.Tag = "OPEN"
        Me.DatLod.Text = "Open Drawing Data Connection"
        '
        'DatSav
        '
        Me.DatSav.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.DatSav.Image = My.Resources.Resources.SAVE_DK
        Me.DatSav.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.DatSav.Name = "DatSav"
        Me.DatSav.Size = New System.Drawing.Size(23, 22)
        Me.DatSav.Tag = "SAVE"
        Me.DatSav.Text = "Save Drawing Connection Data"
        '
        'TopOne
        '
        Me.TopOne.Name = "TopOne"
        Me.TopOne.Size = New System.Drawing.Size(6, 25)
        '
        'TopBar
        '
        Me.TopBar.GripMargin = New System.Windows.Forms.Padding(0)
        Me.TopBar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.TopBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DatNew, Me.DatLod, Me.DatSav, Me.TopOne, Me.DatExp, Me.DatImp, Me.DatXml, Me.ShoHlp})
        Me.TopBar.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.TopBar.Location = New System.Drawing.Point(0, 0)
        Me.TopBar.Name = "TopBar"
        Me.TopBar.Padding = New System.Windows.Forms.Padding(2, 0, 0, 0)
        Me.TopBar.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.TopBar.Size = New System.Drawing.Size(278, 25)
        '
        'DatExp
        '
        Me.DatExp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.DatExp.Image = My.Resources.Resources.EXPORT_DK
        Me.DatExp.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.DatExp.Name = "DatExp"
        Me.DatExp.Size = New System.Drawing.Size(23, 22)
        Me.DatExp.Tag = "EXPORT"
        Me.DatExp.Text = "Export Handles && Properties"
        '
        'DatImp
        '
        Me.DatImp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.DatImp.Image = My.Resources.Resources.IMPORT_DK
        Me.DatImp.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.DatImp.Name = "DatImp"
        Me.DatImp.Size = New System.Drawing.Size(23, 22)
        Me.DatImp.Tag = "IMPORT"
        Me.DatImp.Text = "Import Selected Objects Properties"
        '
        'DatXml
        '
        Me.DatXml.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.DatXml.Image = My.Resources.Resources.HELP_DK
        Me.DatXml.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.DatXml.Name = "DatXml"
        Me.DatXml.Size = New System.Drawing.Size(23, 22)
        Me.DatXml.Text = "Export Data To XML"
        '
        'ShoHlp
        '
        Me.ShoHlp.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ShoHlp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ShoHlp.Image = My.Resources.Resources.HELP_DK
        Me.ShoHlp.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.ShoHlp.Name = "ShoHlp"
        Me.ShoHlp.Size = New System.Drawing.Size(23, 22)
        Me.ShoHlp.Tag = "HELP"
        Me.ShoHlp.Text = "Help"
        '
        'TabCon
        '
        Me.TabCon.Controls.Add(Me.TabEdt)
        Me.TabCon.Controls.Add(Me.TabTot)
        Me.TabCon.Controls.Add(Me.TabSet)
        Me.TabCon.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabCon.Location = New System.Drawing.Point(0, 25)
        Me.TabCon.Multiline = True
        Me.TabCon.Name = "TabCon"
        Me.TabCon.SelectedIndex = 0
        Me.TabCon.Size = New System.Drawing.Size(278, 521)
        '
        'TabEdt
        '
        Me.TabEdt.BackColor = System.Drawing.SystemColors.Control
        Me.TabEdt.Controls.Add(Me.RecLyo)
        Me.TabEdt.Location = New System.Drawing.Point(4, 22)
        Me.TabEdt.Name = "TabEdt"
        Me.TabEdt.Padding = New System.Windows.Forms.Padding(3)
        Me.TabEdt.Size = New System.Drawing.Size(270, 495)
        Me.TabEdt.Text = "RecordEdit"
        '
        'RecLyo
        '
        Me.RecLyo.ColumnCount = 2
        Me.RecLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.RecLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.RecLyo.Controls.Add(Me.RecBar, 1, 0)
        Me.RecLyo.Controls.Add(Me.RecGrd, 0, 1)
        Me.RecLyo.Controls.Add(Me.RecLab, 0, 0)
        Me.RecLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RecLyo.Location = New System.Drawing.Point(3, 3)
        Me.RecLyo.Name = "RecLyo"
        Me.RecLyo.RowCount = 2
        Me.RecLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.RecLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.RecLyo.Size = New System.Drawing.Size(264, 489)
        '
        'RecLab
        '
        Me.RecLab.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RecLab.Location = New System.Drawing.Point(3, 0)
        Me.RecLab.Name = "RecLab"
        Me.RecLab.Size = New System.Drawing.Size(225, 21)
        Me.RecLab.Text = "..."
        '
        'TabTot
        '
        Me.TabTot.BackColor = System.Drawing.SystemColors.Control
        Me.TabTot.Controls.Add(Me.DatLyo)
        Me.TabTot.Controls.Add(Me.DatBar)
        Me.TabTot.Location = New System.Drawing.Point(4, 22)
        Me.TabTot.Name = "TabTot"
        Me.TabTot.Padding = New System.Windows.Forms.Padding(3)
        Me.TabTot.Size = New System.Drawing.Size(270, 495)
        Me.TabTot.Text = "DataSheet"
        '
        'DatLyo
        '
        Me.DatLyo.ColumnCount = 1
        Me.DatLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.DatLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.DatLyo.Controls.Add(Me.ShtGrd, 0, 1)
        Me.DatLyo.Controls.Add(Me.ShtSel, 0, 0)
        Me.DatLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DatLyo.Location = New System.Drawing.Point(3, 3)
        Me.DatLyo.Name = "DatLyo"
        Me.DatLyo.RowCount = 2
        Me.DatLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.DatLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.DatLyo.Size = New System.Drawing.Size(239, 489)
        '
        'ShtSel
        '
        Me.ShtSel.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ShtSel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ShtSel.FormattingEnabled = True
        Me.ShtSel.Location = New System.Drawing.Point(3, 1)
        Me.ShtSel.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.ShtSel.Name = "ShtSel"
        Me.ShtSel.Size = New System.Drawing.Size(233, 21)
        '
        'DatBar
        '
        Me.DatBar.Dock = System.Windows.Forms.DockStyle.Right
        Me.DatBar.GripMargin = New System.Windows.Forms.Padding(0)
        Me.DatBar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.DatBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ShtSho, Me.ShtOne, Me.ShtBro, Me.ShtTbl, Me.ShtWrd, Me.ShtExl})
        Me.DatBar.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.VerticalStackWithOverflow
        Me.DatBar.Location = New System.Drawing.Point(242, 3)
        Me.DatBar.Name = "DatBar"
        Me.DatBar.Padding = New System.Windows.Forms.Padding(2, 0, 0, 0)
        Me.DatBar.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.DatBar.Size = New System.Drawing.Size(25, 489)
        '
        'ShtSho
        '
        Me.ShtSho.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ShtSho.Image = CType(resources.GetObject("ShtSho.Image"), System.Drawing.Image)
        Me.ShtSho.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.ShtSho.Name = "ShtSho"
        Me.ShtSho.Size = New System.Drawing.Size(20, 20)
        Me.ShtSho.Text = "Zoom & Show Object"
        '
        'ShtOne
        '
        Me.ShtOne.Name = "ShtOne"
        Me.ShtOne.Size = New System.Drawing.Size(20, 6)
        '
        'ShtBro
        '
        Me.ShtBro.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ShtBro.Image = CType(resources.GetObject("ShtBro.Image"), System.Drawing.Image)
        Me.ShtBro.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.ShtBro.Name = "ShtBro"
        Me.ShtBro.Size = New System.Drawing.Size(20, 20)
        Me.ShtBro.Text = "Send to Browser"
        '
        'ShtTbl
        '
        Me.ShtTbl.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ShtTbl.Image = CType(resources.GetObject("ShtTbl.Image"), System.Drawing.Image)
        Me.ShtTbl.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.ShtTbl.Name = "ShtTbl"
        Me.ShtTbl.Size = New System.Drawing.Size(20, 20)
        Me.ShtTbl.Text = "Send to CAD"
        '
        'ShtWrd
        '
        Me.ShtWrd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ShtWrd.Image = CType(resources.GetObject("ShtWrd.Image"), System.Drawing.Image)
        Me.ShtWrd.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.ShtWrd.Name = "ShtWrd"
        Me.ShtWrd.Size = New System.Drawing.Size(20, 20)
        Me.ShtWrd.Text = "Send to Word"
        '
        'ShtExl
        '
        Me.ShtExl.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ShtExl.Image = CType(resources.GetObject("ShtExl.Image"), System.Drawing.Image)
        Me.ShtExl.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.ShtExl.Name = "ShtExl"
        Me.ShtExl.Size = New System.Drawing.Size(20, 20)
        Me.ShtExl.Text = "Send to Excel"
        '
        'TabSet
        '
        Me.TabSet.BackColor = System.Drawing.SystemColors.Control
        Me.TabSet.Controls.Add(Me.LftPan)
        Me.TabSet.Location = New System.Drawing.Point(4, 22)
        Me.TabSet.Name = "TabSet"
        Me.TabSet.Padding = New System.Windows.Forms.Padding(3)
        Me.TabSet.Size = New System.Drawing.Size(270, 495)
        Me.TabSet.Text = "Settings"
        '
        'ObjDataEdit
        '
        Me.Controls.Add(Me.TabCon)
        Me.Controls.Add(Me.StaStr)
        Me.Controls.Add(Me.TopBar)
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "ObjDataEdit"
        Me.Size = New System.Drawing.Size(278, 568)
        Me.RecBar.ResumeLayout(False)
        Me.RecBar.PerformLayout()
        Me.StaStr.ResumeLayout(False)
        Me.StaStr.PerformLayout()
        Me.LftPan.ResumeLayout(False)
        Me.LftPan.PerformLayout()
        Me.TopBar.ResumeLayout(False)
        Me.TopBar.PerformLayout()
        Me.TabCon.ResumeLayout(False)
        Me.TabEdt.ResumeLayout(False)
        Me.RecLyo.ResumeLayout(False)
        Me.RecLyo.PerformLayout()
        Me.TabTot.ResumeLayout(False)
        Me.TabTot.PerformLayout()
        Me.DatLyo.ResumeLayout(False)
        Me.DatBar.ResumeLayout(False)
        Me.DatBar.PerformLayout()
        Me.TabSet.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents RecGrd As System.Windows.Forms.DataGridView
    Friend WithEvents RecOne As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents RecTbl As System.Windows.Forms.ToolStripButton
    Friend WithEvents RecExl As System.Windows.Forms.ToolStripButton
    Friend WithEvents RecWrd As System.Windows.Forms.ToolStripButton
    Friend WithEvents RecBar As System.Windows.Forms.ToolStrip
    Friend WithEvents RecBro As System.Windows.Forms.ToolStripButton
    Friend WithEvents StaStr As System.Windows.Forms.StatusStrip
    Friend WithEvents StaLab As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents FldNam As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FldVal As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents RecSho As System.Windows.Forms.ToolStripButton
    Friend WithEvents ShtGrd As System.Windows.Forms.DataGridView
    Friend WithEvents LftPan As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents DatNew As System.Windows.Forms.ToolStripButton
    Friend WithEvents DatLod As System.Windows.Forms.ToolStripButton
    Friend WithEvents DatSav As System.Windows.Forms.ToolStripButton
    Friend WithEvents TopOne As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TopBar As System.Windows.Forms.ToolStrip
    Friend WithEvents InsLab As System.Windows.Forms.Label
    Friend WithEvents BlkAtt As System.Windows.Forms.CheckBox
    Friend WithEvents TabCon As DotNetSupp.TabControlX
    Friend WithEvents TabEdt As System.Windows.Forms.TabPage
    Friend WithEvents TabTot As System.Windows.Forms.TabPage
    Friend WithEvents TabSet As System.Windows.Forms.TabPage
    Friend WithEvents DatLyo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ShtSel As System.Windows.Forms.ComboBox
    Friend WithEvents PlnLab As System.Windows.Forms.Label
    Friend WithEvents PlnAre As System.Windows.Forms.CheckBox
    Friend WithEvents PlnLen As System.Windows.Forms.CheckBox
    Friend WithEvents RecLyo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents MtxLab As System.Windows.Forms.Label
    Friend WithEvents MtxCon As System.Windows.Forms.CheckBox
    Friend WithEvents DatExp As System.Windows.Forms.ToolStripButton
    Friend WithEvents DatImp As System.Windows.Forms.ToolStripButton
    Friend WithEvents DimLab As System.Windows.Forms.Label
    Friend WithEvents DimTxt As System.Windows.Forms.CheckBox
    Friend WithEvents SndEml As System.Windows.Forms.Button
    Friend WithEvents TxtLab As System.Windows.Forms.Label
    Friend WithEvents TxtCon As System.Windows.Forms.CheckBox
    Friend WithEvents DatXml As System.Windows.Forms.ToolStripButton
    Friend WithEvents ShoHlp As System.Windows.Forms.ToolStripButton
    Friend WithEvents DatBar As System.Windows.Forms.ToolStrip
    Friend WithEvents ShtSho As System.Windows.Forms.ToolStripButton
    Friend WithEvents ShtOne As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ShtBro As System.Windows.Forms.ToolStripButton
    Friend WithEvents ShtTbl As System.Windows.Forms.ToolStripButton
    Friend WithEvents ShtWrd As System.Windows.Forms.ToolStripButton
    Friend WithEvents ShtExl As System.Windows.Forms.ToolStripButton
    Friend WithEvents RecAdd As System.Windows.Forms.ToolStripButton
    Friend WithEvents RecTwo As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents RecDel As System.Windows.Forms.ToolStripButton
    Friend WithEvents RecLab As System.Windows.Forms.Label
    Friend WithEvents RecSav As System.Windows.Forms.ToolStripButton

End Class
