<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BlkDefManager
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.TooBar = New System.Windows.Forms.ToolStrip()
        Me.TbrCln = New System.Windows.Forms.ToolStripButton()
        Me.TbrSet = New System.Windows.Forms.ToolStripDropDownButton()
        Me.ClnLay = New System.Windows.Forms.ToolStripMenuItem()
        Me.ClnCol = New System.Windows.Forms.ToolStripComboBox()
        Me.ClnLtp = New System.Windows.Forms.ToolStripComboBox()
        Me.ClnWgt = New System.Windows.Forms.ToolStripComboBox()
        Me.TbrClo = New System.Windows.Forms.ToolStripButton()
        Me.TbrDel = New System.Windows.Forms.ToolStripButton()
        Me.SepOne = New System.Windows.Forms.ToolStripSeparator()
        Me.TbrImp = New System.Windows.Forms.ToolStripButton()
        Me.TbrExp = New System.Windows.Forms.ToolStripButton()
        Me.SepTwo = New System.Windows.Forms.ToolStripSeparator()
        Me.TbrDim = New System.Windows.Forms.ToolStripButton()
        Me.TbrDex = New System.Windows.Forms.ToolStripButton()
        Me.SepThr = New System.Windows.Forms.ToolStripSeparator()
        Me.TbrScl = New System.Windows.Forms.ToolStripSplitButton()
        Me.TbrSc1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TbrSc0 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TbrAst = New System.Windows.Forms.ToolStripSplitButton()
        Me.TbrEx1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TbrEx0 = New System.Windows.Forms.ToolStripMenuItem()
        Me.SepFou = New System.Windows.Forms.ToolStripSeparator()
        Me.TbrPrt = New System.Windows.Forms.ToolStripButton()
        Me.PrcGrd = New System.Windows.Forms.DataGridView()
        Me.BlkNam = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BlkOrg = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BlkUni = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.BlkExp = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.BlkScl = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.BlkDes = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Accept = New System.Windows.Forms.Button()
        Me.Cancel = New System.Windows.Forms.Button()
        Me.BtnLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.ShoHlp = New System.Windows.Forms.Button()
        Me.FrmLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.PrvFrm = New System.Windows.Forms.GroupBox()
        Me.PrvImg = New System.Windows.Forms.PictureBox()
        Me.AttFrm = New System.Windows.Forms.GroupBox()
        Me.AttPan = New System.Windows.Forms.Panel()
        Me.AttLst = New System.Windows.Forms.ListBox()
        Me.TooBar.SuspendLayout()
        Me.BtnLyo.SuspendLayout()
        Me.FrmLyo.SuspendLayout()
        Me.PrvFrm.SuspendLayout()
        Me.AttFrm.SuspendLayout()
        Me.AttPan.SuspendLayout()
        Me.SuspendLayout()
        '
        'TooBar
        '
        Me.TooBar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.TooBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TbrCln, Me.TbrSet, Me.TbrClo, Me.TbrDel, Me.SepOne, Me.TbrImp, Me.TbrExp, Me.SepTwo, Me.TbrDim, Me.TbrDex, Me.SepThr, Me.TbrScl, Me.TbrAst, Me.SepFou, Me.TbrPrt})
        Me.TooBar.Location = New System.Drawing.Point(3, 0)
        Me.TooBar.Name = "TooBar"
        Me.TooBar.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.TooBar.Size = New System.Drawing.Size(704, 25)
        '
        'TbrCln
        '
        Me.TbrCln.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TbrCln.Image = Global.ZalvaVio.My.Resources.Resources.CLEAN_DK
        Me.TbrCln.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TbrCln.Name = "TbrCln"
        Me.TbrCln.Size = New System.Drawing.Size(23, 22)
        Me.TbrCln.Tag = "CLEAN"
        Me.TbrCln.Text = "Clean"
        '
        'TbrSet
        '
        Me.TbrSet.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.None
        Me.TbrSet.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ClnLay, Me.ClnCol, Me.ClnLtp, Me.ClnWgt})
        Me.TbrSet.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TbrSet.Name = "TbrSet"
        Me.TbrSet.Size = New System.Drawing.Size(13, 22)
        Me.TbrSet.Text = "Clean Settings"
        '
        'ClnLay
        '
        Me.ClnLay.Checked = True
        Me.ClnLay.CheckOnClick = True
        Me.ClnLay.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ClnLay.Name = "ClnLay"
        Me.ClnLay.Size = New System.Drawing.Size(181, 22)
        Me.ClnLay.Text = "Layers to 0"
        '
        'ClnCol
        '
        Me.ClnCol.Items.AddRange(New Object() {"ColorIgnore", "ColorByBlock", "ColorByLayer"})
        Me.ClnCol.Name = "ClnCol"
        Me.ClnCol.Size = New System.Drawing.Size(121, 23)
        Me.ClnCol.Text = "ColorIgnore"
        '
        'ClnLtp
        '
        Me.ClnLtp.Items.AddRange(New Object() {"LinetypeIgnore", "LinetypeByBlock", "LinetypeByLayer"})
        Me.ClnLtp.Name = "ClnLtp"
        Me.ClnLtp.Size = New System.Drawing.Size(121, 23)
        Me.ClnLtp.Text = "LinetypeIgnore"
        '
        'ClnWgt
        '
        Me.ClnWgt.Items.AddRange(New Object() {"LineweightIgnore", "LineweightDefault", "LineweightByBlock", "LineweightByLayer"})
        Me.ClnWgt.Name = "ClnWgt"
        Me.ClnWgt.Size = New System.Drawing.Size(121, 23)
        Me.ClnWgt.Text = "LineweightIgnore"
        '
        'TbrClo
        '
        Me.TbrClo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TbrClo.Image = Global.ZalvaVio.My.Resources.Resources.COPY_DK
        Me.TbrClo.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TbrClo.Name = "TbrClo"
        Me.TbrClo.Size = New System.Drawing.Size(23, 22)
        Me.TbrClo.Tag = "COPY"
        Me.TbrClo.Text = "Clone"
        '
        'TbrDel
        '
        Me.TbrDel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TbrDel.Image = Global.ZalvaVio.My.Resources.Resources.DELETE_DK
        Me.TbrDel.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TbrDel.Name = "TbrDel"
        Me.TbrDel.Size = New System.Drawing.Size(23, 22)
        Me.TbrDel.Tag = "DELETE"
        Me.TbrDel.Text = "Delete"
        '
        'SepOne
        '
        Me.SepOne.Name = "SepOne"
        Me.SepOne.Size = New System.Drawing.Size(6, 25)
        '
        'TbrImp
        '
        Me.TbrImp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TbrImp.Image = Global.ZalvaVio.My.Resources.Resources.IMPORT_DK
        Me.TbrImp.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TbrImp.Name = "TbrImp"
        Me.TbrImp.Size = New System.Drawing.Size(23, 22)
        Me.TbrImp.Tag = "IMPORT"
        Me.TbrImp.Text = "Import Block"
        '
        'TbrExp
        '
        Me.TbrExp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TbrExp.Image = Global.ZalvaVio.My.Resources.Resources.EXPORT_DK
        Me.TbrExp.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TbrExp.Name = "TbrExp"
        Me.TbrExp.Size = New System.Drawing.Size(23, 22)
        Me.TbrExp.Tag = "EXPORT"
        Me.TbrExp.Text = "Export Block"
        '
        'SepTwo
        '
        Me.SepTwo.Name = "SepTwo"
        Me.SepTwo.Size = New System.Drawing.Size(6, 25)
        '
        'TbrDim
        '
        Me.TbrDim.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TbrDim.Image = Global.ZalvaVio.My.Resources.Resources.FILEIMP_DK
        Me.TbrDim.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TbrDim.Name = "TbrDim"
        Me.TbrDim.Size = New System.Drawing.Size(23, 22)
        Me.TbrDim.Tag = "FILEIMP"
        Me.TbrDim.Text = "Import Descriptions"
        '
        'TbrDex
        '
        Me.TbrDex.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TbrDex.Image = Global.ZalvaVio.My.Resources.Resources.FILEEXP_DK
        Me.TbrDex.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TbrDex.Name = "TbrDex"
        Me.TbrDex.Size = New System.Drawing.Size(23, 22)
        Me.TbrDex.Tag = "FILEEXP"
        Me.TbrDex.Text = "Export Descriptions"
        '
        'SepThr
        '
        Me.SepThr.Name = "SepThr"
        Me.SepThr.Size = New System.Drawing.Size(6, 25)
        '
        'TbrScl
        '
        Me.TbrScl.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TbrScl.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TbrSc1, Me.TbrSc0})
        Me.TbrScl.Image = Global.ZalvaVio.My.Resources.Resources.SCALE_DK
        Me.TbrScl.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TbrScl.Name = "TbrScl"
        Me.TbrScl.Size = New System.Drawing.Size(32, 22)
        Me.TbrScl.Tag = "SCALE"
        Me.TbrScl.Text = "Uniform Scaling"
        '
        'TbrSc1
        '
        Me.TbrSc1.Name = "TbrSc1"
        Me.TbrSc1.Size = New System.Drawing.Size(108, 22)
        Me.TbrSc1.Text = "All On"
        '
        'TbrSc0
        '
        Me.TbrSc0.Name = "TbrSc0"
        Me.TbrSc0.Size = New System.Drawing.Size(108, 22)
        Me.TbrSc0.Text = "All Off"
        '
        'TbrAst
        '
        Me.TbrAst.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TbrAst.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TbrEx1, Me.TbrEx0})
        Me.TbrAst.Image = Global.ZalvaVio.My.Resources.Resources.COG_DK
        Me.TbrAst.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TbrAst.Name = "TbrAst"
        Me.TbrAst.Size = New System.Drawing.Size(32, 22)
        Me.TbrAst.Tag = "COG"
        Me.TbrAst.Text = "Explodable"
        '
        'TbrEx1
        '
        Me.TbrEx1.Name = "TbrEx1"
        Me.TbrEx1.Size = New System.Drawing.Size(108, 22)
        Me.TbrEx1.Text = "All On"
        '
        'TbrEx0
        '
        Me.TbrEx0.Name = "TbrEx0"
        Me.TbrEx0.Size = New System.Drawing.Size(108, 22)
        Me.TbrEx0.Text = "All Off"
        '
        'SepFou
        '
        Me.SepFou.Name = "SepFou"
        Me.SepFou.Size = New System.Drawing.Size(6, 25)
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
        'PrcGrd
        '
        Me.PrcGrd.AllowUserToAddRows = False
        Me.PrcGrd.AllowUserToResizeRows = False
        Me.PrcGrd.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.PrcGrd.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.PrcGrd.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.PrcGrd.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.BlkNam, Me.BlkOrg, Me.BlkUni, Me.BlkExp, Me.BlkScl, Me.BlkDes})
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.PrcGrd.DefaultCellStyle = DataGridViewCellStyle5
        Me.PrcGrd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PrcGrd.Location = New System.Drawing.Point(3, 3)
        Me.PrcGrd.Name = "PrcGrd"
        Me.PrcGrd.RowHeadersVisible = False
        Me.PrcGrd.RowHeadersWidth = 26
        Me.FrmLyo.SetRowSpan(Me.PrcGrd, 2)
        Me.PrcGrd.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.PrcGrd.Size = New System.Drawing.Size(529, 344)
        '
        'BlkNam
        '
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.BlkNam.DefaultCellStyle = DataGridViewCellStyle2
        Me.BlkNam.HeaderText = "Name"
        Me.BlkNam.Name = "BlkNam"
        Me.BlkNam.Width = 60
        '
        'BlkOrg
        '
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.BlkOrg.DefaultCellStyle = DataGridViewCellStyle3
        Me.BlkOrg.HeaderText = "Origin"
        Me.BlkOrg.Name = "BlkOrg"
        Me.BlkOrg.Width = 59
        '
        'BlkUni
        '
        Me.BlkUni.HeaderText = "Units"
        Me.BlkUni.Items.AddRange(New Object() {"Unitless", "Inches", "Feet", "Miles", "Millimeters", "Centimeters", "Meters", "Kilometers", "Microinches", "Mils", "Yards", "Angstroms", "Nanometers", "Microns", "Decimeters", "Decameters", "Hectometers", "Gigameters", "Astronomical", "Light Years", "Parsecs"})
        Me.BlkUni.Name = "BlkUni"
        Me.BlkUni.Width = 37
        '
        'BlkExp
        '
        Me.BlkExp.HeaderText = "Explode"
        Me.BlkExp.Name = "BlkExp"
        Me.BlkExp.Width = 51
        '
        'BlkScl
        '
        Me.BlkScl.HeaderText = "Uniform"
        Me.BlkScl.Name = "BlkScl"
        Me.BlkScl.Width = 49
        '
        'BlkDes
        '
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.BlkDes.DefaultCellStyle = DataGridViewCellStyle4
        Me.BlkDes.HeaderText = "Description"
        Me.BlkDes.Name = "BlkDes"
        Me.BlkDes.Width = 266
        '
        'Accept
        '
        Me.Accept.AutoSize = True
        Me.Accept.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Accept.Location = New System.Drawing.Point(1, 1)
        Me.Accept.Margin = New System.Windows.Forms.Padding(1)
        Me.Accept.Name = "Accept"
        Me.Accept.Size = New System.Drawing.Size(61, 27)
        Me.Accept.Text = "OK"
        '
        'Cancel
        '
        Me.Cancel.AutoSize = True
        Me.Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Cancel.Location = New System.Drawing.Point(64, 1)
        Me.Cancel.Margin = New System.Windows.Forms.Padding(1)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(61, 27)
        Me.Cancel.Text = "Cancel"
        '
        'BtnLyo
        '
        Me.BtnLyo.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.BtnLyo.AutoSize = True
        Me.BtnLyo.ColumnCount = 3
        Me.FrmLyo.SetColumnSpan(Me.BtnLyo, 2)
        Me.BtnLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.BtnLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.BtnLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.BtnLyo.Controls.Add(Me.Accept, 0, 0)
        Me.BtnLyo.Controls.Add(Me.Cancel, 1, 0)
        Me.BtnLyo.Controls.Add(Me.ShoHlp, 2, 0)
        Me.BtnLyo.Location = New System.Drawing.Point(257, 353)
        Me.BtnLyo.Name = "BtnLyo"
        Me.BtnLyo.RowCount = 1
        Me.BtnLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.BtnLyo.Size = New System.Drawing.Size(189, 29)
        '
        'ShoHlp
        '
        Me.ShoHlp.AutoSize = True
        Me.ShoHlp.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ShoHlp.Location = New System.Drawing.Point(127, 1)
        Me.ShoHlp.Margin = New System.Windows.Forms.Padding(1)
        Me.ShoHlp.Name = "ShoHlp"
        Me.ShoHlp.Size = New System.Drawing.Size(61, 27)
        Me.ShoHlp.Text = "Help"
        '
        'FrmLyo
        '
        Me.FrmLyo.AutoSize = True
        Me.FrmLyo.ColumnCount = 2
        Me.FrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 76.1218!))
        Me.FrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 23.8782!))
        Me.FrmLyo.Controls.Add(Me.PrvFrm, 1, 0)
        Me.FrmLyo.Controls.Add(Me.BtnLyo, 0, 2)
        Me.FrmLyo.Controls.Add(Me.PrcGrd, 0, 0)
        Me.FrmLyo.Controls.Add(Me.AttFrm, 1, 1)
        Me.FrmLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FrmLyo.Location = New System.Drawing.Point(3, 25)
        Me.FrmLyo.Name = "FrmLyo"
        Me.FrmLyo.RowCount = 3
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 120.0!))
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.FrmLyo.Size = New System.Drawing.Size(704, 385)
        '
        'PrvFrm
        '
        Me.PrvFrm.AutoSize = True
        Me.PrvFrm.Controls.Add(Me.PrvImg)
        Me.PrvFrm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PrvFrm.Location = New System.Drawing.Point(538, 3)
        Me.PrvFrm.Name = "PrvFrm"
        Me.PrvFrm.Padding = New System.Windows.Forms.Padding(6, 3, 6, 6)
        Me.PrvFrm.Size = New System.Drawing.Size(163, 114)
        Me.PrvFrm.Text = "Preview"
        '
        'PrvImg
        '
        Me.PrvImg.BackColor = System.Drawing.Color.White
        Me.PrvImg.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PrvImg.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PrvImg.Location = New System.Drawing.Point(6, 16)
        Me.PrvImg.Name = "PrvImg"
        Me.PrvImg.Size = New System.Drawing.Size(151, 92)
        Me.PrvImg.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        '
        'AttFrm
        '
        Me.AttFrm.AutoSize = True
        Me.AttFrm.Controls.Add(Me.AttPan)
        Me.AttFrm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AttFrm.Location = New System.Drawing.Point(538, 123)
        Me.AttFrm.Name = "AttFrm"
        Me.AttFrm.Size = New System.Drawing.Size(163, 224)
        Me.AttFrm.Text = "Attributes"
        '
        'AttPan
        '
        Me.AttPan.AutoSize = True
        Me.AttPan.BackColor = System.Drawing.SystemColors.Window
        Me.AttPan.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.AttPan.Controls.Add(Me.AttLst)
        Me.AttPan.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AttPan.Location = New System.Drawing.Point(3, 16)
        Me.AttPan.Name = "AttPan"
        Me.AttPan.Size = New System.Drawing.Size(157, 205)
        '
        'AttLst
        '
        Me.AttLst.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.AttLst.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AttLst.FormattingEnabled = True
        Me.AttLst.Location = New System.Drawing.Point(0, 0)
        Me.AttLst.Name = "AttLst"
        Me.AttLst.Size = New System.Drawing.Size(153, 201)
        Me.AttLst.Sorted = True
        '
        'BlkDefManager
        '
        Me.AcceptButton = Me.Accept
        Me.CancelButton = Me.Cancel
        Me.ClientSize = New System.Drawing.Size(710, 410)
        Me.Controls.Add(Me.FrmLyo)
        Me.Controls.Add(Me.TooBar)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(475, 250)
        Me.Name = "BlkDefManager"
        Me.Padding = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Block Definition Manager"
        Me.TooBar.ResumeLayout(False)
        Me.TooBar.PerformLayout()
        Me.BtnLyo.ResumeLayout(False)
        Me.BtnLyo.PerformLayout()
        Me.FrmLyo.ResumeLayout(False)
        Me.FrmLyo.PerformLayout()
        Me.PrvFrm.ResumeLayout(False)
        Me.AttFrm.ResumeLayout(False)
        Me.AttFrm.PerformLayout()
        Me.AttPan.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents TooBar As System.Windows.Forms.ToolStrip
    Friend WithEvents TbrImp As System.Windows.Forms.ToolStripButton
    Friend WithEvents SepThr As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SepOne As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TbrPrt As System.Windows.Forms.ToolStripButton
    Friend WithEvents PrcGrd As System.Windows.Forms.DataGridView
    Friend WithEvents Accept As System.Windows.Forms.Button
    Friend WithEvents Cancel As System.Windows.Forms.Button
    Friend WithEvents BtnLyo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ShoHlp As System.Windows.Forms.Button
    Friend WithEvents FrmLyo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TbrExp As System.Windows.Forms.ToolStripButton
    Friend WithEvents PrvFrm As System.Windows.Forms.GroupBox
    Friend WithEvents PrvImg As System.Windows.Forms.PictureBox
    Friend WithEvents AttFrm As System.Windows.Forms.GroupBox
    Friend WithEvents AttPan As System.Windows.Forms.Panel
    Friend WithEvents AttLst As System.Windows.Forms.ListBox
    Friend WithEvents TbrDel As System.Windows.Forms.ToolStripButton
    Friend WithEvents TbrScl As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents TbrSc1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TbrSc0 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TbrAst As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents TbrEx1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TbrEx0 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TbrClo As System.Windows.Forms.ToolStripButton
    Friend WithEvents SepFou As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TbrSet As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents ClnLay As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ClnCol As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ClnLtp As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ClnWgt As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents TbrCln As System.Windows.Forms.ToolStripButton
    Friend WithEvents BlkNam As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BlkOrg As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BlkUni As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents BlkExp As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents BlkScl As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents BlkDes As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SepTwo As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TbrDim As System.Windows.Forms.ToolStripButton
    Friend WithEvents TbrDex As System.Windows.Forms.ToolStripButton
End Class
