<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LayLibrarian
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.LayLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.BtnLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.ShoHlp = New System.Windows.Forms.Button()
        Me.Cancel = New System.Windows.Forms.Button()
        Me.Accept = New System.Windows.Forms.Button()
        Me.GrpFrm = New System.Windows.Forms.GroupBox()
        Me.PrcGrd = New System.Windows.Forms.DataGridView()
        Me.LayNam = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LayOnn = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.LayFrz = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.LayLok = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.LayCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LayLtp = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LayLwt = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LayTrn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LayPlt = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.LayDes = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LayGrp = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TooStr = New System.Windows.Forms.ToolStrip()
        Me.PopGrp = New System.Windows.Forms.ToolStripComboBox()
        Me.SetGrp = New System.Windows.Forms.ToolStripButton()
        Me.RgtLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.PrpFrm = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.PrpTrn = New System.Windows.Forms.Button()
        Me.PrpLwt = New System.Windows.Forms.Button()
        Me.PrpLtp = New System.Windows.Forms.Button()
        Me.PrpCol = New System.Windows.Forms.Button()
        Me.PrpOnn = New System.Windows.Forms.Button()
        Me.PrpNop = New System.Windows.Forms.Button()
        Me.PrpPlt = New System.Windows.Forms.Button()
        Me.PrpOff = New System.Windows.Forms.Button()
        Me.PrpFrz = New System.Windows.Forms.Button()
        Me.PrpThw = New System.Windows.Forms.Button()
        Me.PrpLok = New System.Windows.Forms.Button()
        Me.PrpUnl = New System.Windows.Forms.Button()
        Me.CmdFrm = New System.Windows.Forms.GroupBox()
        Me.CmdLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.FilSav = New System.Windows.Forms.Button()
        Me.GrdClr = New System.Windows.Forms.Button()
        Me.FilLod = New System.Windows.Forms.Button()
        Me.CreSel = New System.Windows.Forms.Button()
        Me.RecFrm = New System.Windows.Forms.GroupBox()
        Me.RecLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.RecAdd = New System.Windows.Forms.Button()
        Me.RecFnd = New System.Windows.Forms.Button()
        Me.RecSrt = New System.Windows.Forms.Button()
        Me.TogMnu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ColOff = New System.Windows.Forms.ToolStripMenuItem()
        Me.ColFrz = New System.Windows.Forms.ToolStripMenuItem()
        Me.ColLok = New System.Windows.Forms.ToolStripMenuItem()
        Me.ColCol = New System.Windows.Forms.ToolStripMenuItem()
        Me.ColLtp = New System.Windows.Forms.ToolStripMenuItem()
        Me.ColLwt = New System.Windows.Forms.ToolStripMenuItem()
        Me.ColTrn = New System.Windows.Forms.ToolStripMenuItem()
        Me.ColPlt = New System.Windows.Forms.ToolStripMenuItem()
        Me.ColDes = New System.Windows.Forms.ToolStripMenuItem()
        Me.ColGrp = New System.Windows.Forms.ToolStripMenuItem()
        Me.LayLyo.SuspendLayout()
        Me.BtnLyo.SuspendLayout()
        Me.GrpFrm.SuspendLayout()
        Me.TooStr.SuspendLayout()
        Me.RgtLyo.SuspendLayout()
        Me.PrpFrm.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.CmdFrm.SuspendLayout()
        Me.CmdLyo.SuspendLayout()
        Me.RecFrm.SuspendLayout()
        Me.RecLyo.SuspendLayout()
        Me.TogMnu.SuspendLayout()
        Me.SuspendLayout()
        '
        'LayLyo
        '
        Me.LayLyo.AutoSize = True
        Me.LayLyo.ColumnCount = 2
        Me.LayLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.LayLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.LayLyo.Controls.Add(Me.BtnLyo, 0, 1)
        Me.LayLyo.Controls.Add(Me.GrpFrm, 0, 0)
        Me.LayLyo.Controls.Add(Me.RgtLyo, 1, 0)
        Me.LayLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayLyo.Location = New System.Drawing.Point(3, 0)
        Me.LayLyo.Name = "LayLyo"
        Me.LayLyo.RowCount = 2
        Me.LayLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.LayLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.LayLyo.Size = New System.Drawing.Size(861, 501)
        '
        'BtnLyo
        '
        Me.BtnLyo.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.BtnLyo.AutoSize = True
        Me.BtnLyo.ColumnCount = 3
        Me.LayLyo.SetColumnSpan(Me.BtnLyo, 2)
        Me.BtnLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.BtnLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.BtnLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.BtnLyo.Controls.Add(Me.ShoHlp, 2, 0)
        Me.BtnLyo.Controls.Add(Me.Cancel, 1, 0)
        Me.BtnLyo.Controls.Add(Me.Accept, 0, 0)
        Me.BtnLyo.Location = New System.Drawing.Point(354, 475)
        Me.BtnLyo.Name = "BtnLyo"
        Me.BtnLyo.RowCount = 1
        Me.BtnLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.BtnLyo.Size = New System.Drawing.Size(153, 23)
        '
        'ShoHlp
        '
        Me.ShoHlp.AutoSize = True
        Me.ShoHlp.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ShoHlp.Location = New System.Drawing.Point(102, 0)
        Me.ShoHlp.Margin = New System.Windows.Forms.Padding(0)
        Me.ShoHlp.Name = "ShoHlp"
        Me.ShoHlp.Size = New System.Drawing.Size(51, 23)
        Me.ShoHlp.Text = "Help ..."
        '
        'Cancel
        '
        Me.Cancel.AutoSize = True
        Me.Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Cancel.Location = New System.Drawing.Point(51, 0)
        Me.Cancel.Margin = New System.Windows.Forms.Padding(0)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(51, 23)
        Me.Cancel.Text = "Cancel"
        '
        'Accept
        '
        Me.Accept.AutoSize = True
        Me.Accept.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Accept.Location = New System.Drawing.Point(0, 0)
        Me.Accept.Margin = New System.Windows.Forms.Padding(0)
        Me.Accept.Name = "Accept"
        Me.Accept.Size = New System.Drawing.Size(51, 23)
        Me.Accept.Text = "OK"
        '
        'GrpFrm
        '
        Me.GrpFrm.AutoSize = True
        Me.GrpFrm.Controls.Add(Me.PrcGrd)
        Me.GrpFrm.Controls.Add(Me.TooStr)
        Me.GrpFrm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GrpFrm.Location = New System.Drawing.Point(3, 3)
        Me.GrpFrm.Name = "GrpFrm"
        Me.GrpFrm.Padding = New System.Windows.Forms.Padding(6)
        Me.GrpFrm.Size = New System.Drawing.Size(697, 466)
        Me.GrpFrm.Text = "Layer Group (*)"
        '
        'PrcGrd
        '
        Me.PrcGrd.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.PrcGrd.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.PrcGrd.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.PrcGrd.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.LayNam, Me.LayOnn, Me.LayFrz, Me.LayLok, Me.LayCol, Me.LayLtp, Me.LayLwt, Me.LayTrn, Me.LayPlt, Me.LayDes, Me.LayGrp})
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.PrcGrd.DefaultCellStyle = DataGridViewCellStyle2
        Me.PrcGrd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PrcGrd.Location = New System.Drawing.Point(6, 45)
        Me.PrcGrd.Name = "PrcGrd"
        Me.PrcGrd.RowHeadersWidth = 25
        Me.PrcGrd.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.PrcGrd.Size = New System.Drawing.Size(685, 415)
        '
        'LayNam
        '
        Me.LayNam.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.LayNam.HeaderText = "Name"
        Me.LayNam.Name = "LayNam"
        Me.LayNam.Width = 59
        '
        'LayOnn
        '
        Me.LayOnn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.LayOnn.HeaderText = "On"
        Me.LayOnn.Name = "LayOnn"
        Me.LayOnn.Width = 27
        '
        'LayFrz
        '
        Me.LayFrz.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.LayFrz.HeaderText = "Freeze"
        Me.LayFrz.Name = "LayFrz"
        Me.LayFrz.Width = 46
        '
        'LayLok
        '
        Me.LayLok.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.LayLok.HeaderText = "Lock"
        Me.LayLok.Name = "LayLok"
        Me.LayLok.Width = 34
        '
        'LayCol
        '
        Me.LayCol.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.LayCol.HeaderText = "Color"
        Me.LayCol.Name = "LayCol"
        Me.LayCol.Width = 57
        '
        'LayLtp
        '
        Me.LayLtp.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.LayLtp.HeaderText = "Linetype"
        Me.LayLtp.Name = "LayLtp"
        Me.LayLtp.Width = 73
        '
        'LayLwt
        '
        Me.LayLwt.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.LayLwt.HeaderText = "Lineweight"
        Me.LayLwt.Name = "LayLwt"
        Me.LayLwt.Width = 83
        '
        'LayTrn
        '
        Me.LayTrn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.LayTrn.HeaderText = "Trans"
        Me.LayTrn.Name = "LayTrn"
        Me.LayTrn.Width = 59
        '
        'LayPlt
        '
        Me.LayPlt.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.LayPlt.HeaderText = "Plot"
        Me.LayPlt.Name = "LayPlt"
        Me.LayPlt.Width = 31
        '
        'LayDes
        '
        Me.LayDes.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.LayDes.HeaderText = "Description"
        Me.LayDes.Name = "LayDes"
        '
        'LayGrp
        '
        Me.LayGrp.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.LayGrp.HeaderText = "Group"
        Me.LayGrp.Name = "LayGrp"
        Me.LayGrp.Width = 61
        '
        'TooStr
        '
        Me.TooStr.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.TooStr.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PopGrp, Me.SetGrp})
        Me.TooStr.Location = New System.Drawing.Point(6, 19)
        Me.TooStr.Name = "TooStr"
        Me.TooStr.Padding = New System.Windows.Forms.Padding(0, 0, 0, 3)
        Me.TooStr.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.TooStr.Size = New System.Drawing.Size(685, 26)
        '
        'PopGrp
        '
        Me.PopGrp.AutoSize = False
        Me.PopGrp.Name = "PopGrp"
        Me.PopGrp.Size = New System.Drawing.Size(255, 23)
        '
        'SetGrp
        '
        Me.SetGrp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SetGrp.Image = Global.ZalvaVio.My.Resources.Resources.APPLY_DK
        Me.SetGrp.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.SetGrp.Name = "SetGrp"
        Me.SetGrp.Size = New System.Drawing.Size(23, 20)
        Me.SetGrp.Tag = "APPLY"
        Me.SetGrp.Text = "Filter Results"
        '
        'RgtLyo
        '
        Me.RgtLyo.AutoSize = True
        Me.RgtLyo.ColumnCount = 1
        Me.RgtLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.RgtLyo.Controls.Add(Me.PrpFrm, 0, 2)
        Me.RgtLyo.Controls.Add(Me.CmdFrm, 0, 0)
        Me.RgtLyo.Controls.Add(Me.RecFrm, 0, 1)
        Me.RgtLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RgtLyo.Location = New System.Drawing.Point(706, 3)
        Me.RgtLyo.Name = "RgtLyo"
        Me.RgtLyo.RowCount = 4
        Me.RgtLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.RgtLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.RgtLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.RgtLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.RgtLyo.Size = New System.Drawing.Size(152, 466)
        '
        'PrpFrm
        '
        Me.PrpFrm.AutoSize = True
        Me.PrpFrm.Controls.Add(Me.TableLayoutPanel1)
        Me.PrpFrm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PrpFrm.Location = New System.Drawing.Point(3, 157)
        Me.PrpFrm.Name = "PrpFrm"
        Me.PrpFrm.Padding = New System.Windows.Forms.Padding(6)
        Me.PrpFrm.Size = New System.Drawing.Size(146, 209)
        Me.PrpFrm.Text = "Properties"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.AutoSize = True
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.PrpOnn, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.PrpNop, 1, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.PrpTrn, 0, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.PrpPlt, 0, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.PrpOff, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.PrpFrz, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.PrpThw, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.PrpLwt, 0, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.PrpLok, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.PrpLtp, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.PrpUnl, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.PrpCol, 0, 3)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(6, 19)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 8
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 12.5!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 12.5!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 12.5!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 12.5!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 12.5!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 12.5!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 12.5!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 12.5!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(134, 184)
        '
        'PrpTrn
        '
        Me.PrpTrn.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.PrpTrn, 2)
        Me.PrpTrn.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PrpTrn.Location = New System.Drawing.Point(0, 138)
        Me.PrpTrn.Margin = New System.Windows.Forms.Padding(0)
        Me.PrpTrn.Name = "PrpTrn"
        Me.PrpTrn.Size = New System.Drawing.Size(134, 23)
        Me.PrpTrn.Text = "Transparency ..."
        '
        'PrpLwt
        '
        Me.PrpLwt.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.PrpLwt, 2)
        Me.PrpLwt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PrpLwt.Location = New System.Drawing.Point(0, 115)
        Me.PrpLwt.Margin = New System.Windows.Forms.Padding(0)
        Me.PrpLwt.Name = "PrpLwt"
        Me.PrpLwt.Size = New System.Drawing.Size(134, 23)
        Me.PrpLwt.Text = "Lineweight ..."
        '
        'PrpLtp
        '
        Me.PrpLtp.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.PrpLtp, 2)
        Me.PrpLtp.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PrpLtp.Location = New System.Drawing.Point(0, 92)
        Me.PrpLtp.Margin = New System.Windows.Forms.Padding(0)
        Me.PrpLtp.Name = "PrpLtp"
        Me.PrpLtp.Size = New System.Drawing.Size(134, 23)
        Me.PrpLtp.Text = "Linetype ..."
        '
        'PrpCol
        '
        Me.PrpCol.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.PrpCol, 2)
        Me.PrpCol.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PrpCol.Location = New System.Drawing.Point(0, 69)
        Me.PrpCol.Margin = New System.Windows.Forms.Padding(0)
        Me.PrpCol.Name = "PrpCol"
        Me.PrpCol.Size = New System.Drawing.Size(134, 23)
        Me.PrpCol.Text = "Color ..."
        '
        'PrpOnn
        '
        Me.PrpOnn.AutoSize = True
        Me.PrpOnn.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PrpOnn.Location = New System.Drawing.Point(0, 0)
        Me.PrpOnn.Margin = New System.Windows.Forms.Padding(0)
        Me.PrpOnn.Name = "PrpOnn"
        Me.PrpOnn.Size = New System.Drawing.Size(67, 23)
        Me.PrpOnn.Text = "On"
        '
        'PrpNop
        '
        Me.PrpNop.AutoSize = True
        Me.PrpNop.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PrpNop.Location = New System.Drawing.Point(67, 161)
        Me.PrpNop.Margin = New System.Windows.Forms.Padding(0)
        Me.PrpNop.Name = "PrpNop"
        Me.PrpNop.Size = New System.Drawing.Size(67, 23)
        Me.PrpNop.Text = "NoPlot"
        '
        'PrpPlt
        '
        Me.PrpPlt.AutoSize = True
        Me.PrpPlt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PrpPlt.Location = New System.Drawing.Point(0, 161)
        Me.PrpPlt.Margin = New System.Windows.Forms.Padding(0)
        Me.PrpPlt.Name = "PrpPlt"
        Me.PrpPlt.Size = New System.Drawing.Size(67, 23)
        Me.PrpPlt.Text = "Plot"
        '
        'PrpOff
        '
        Me.PrpOff.AutoSize = True
        Me.PrpOff.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PrpOff.Location = New System.Drawing.Point(67, 0)
        Me.PrpOff.Margin = New System.Windows.Forms.Padding(0)
        Me.PrpOff.Name = "PrpOff"
        Me.PrpOff.Size = New System.Drawing.Size(67, 23)
        Me.PrpOff.Text = "Off"
        '
        'PrpFrz
        '
        Me.PrpFrz.AutoSize = True
        Me.PrpFrz.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PrpFrz.Location = New System.Drawing.Point(0, 23)
        Me.PrpFrz.Margin = New System.Windows.Forms.Padding(0)
        Me.PrpFrz.Name = "PrpFrz"
        Me.PrpFrz.Size = New System.Drawing.Size(67, 23)
        Me.PrpFrz.Text = "Freeze"
        '
        'PrpThw
        '
        Me.PrpThw.AutoSize = True
        Me.PrpThw.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PrpThw.Location = New System.Drawing.Point(67, 23)
        Me.PrpThw.Margin = New System.Windows.Forms.Padding(0)
        Me.PrpThw.Name = "PrpThw"
        Me.PrpThw.Size = New System.Drawing.Size(67, 23)
        Me.PrpThw.Text = "Thaw"
        '
        'PrpLok
        '
        Me.PrpLok.AutoSize = True
        Me.PrpLok.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PrpLok.Location = New System.Drawing.Point(0, 46)
        Me.PrpLok.Margin = New System.Windows.Forms.Padding(0)
        Me.PrpLok.Name = "PrpLok"
        Me.PrpLok.Size = New System.Drawing.Size(67, 23)
        Me.PrpLok.Text = "Lock"
        '
        'PrpUnl
        '
        Me.PrpUnl.AutoSize = True
        Me.PrpUnl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PrpUnl.Location = New System.Drawing.Point(67, 46)
        Me.PrpUnl.Margin = New System.Windows.Forms.Padding(0)
        Me.PrpUnl.Name = "PrpUnl"
        Me.PrpUnl.Size = New System.Drawing.Size(67, 23)
        Me.PrpUnl.Text = "Unlock"
        '
        'CmdFrm
        '
        Me.CmdFrm.AutoSize = True
        Me.CmdFrm.Controls.Add(Me.CmdLyo)
        Me.CmdFrm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CmdFrm.Location = New System.Drawing.Point(3, 3)
        Me.CmdFrm.Name = "CmdFrm"
        Me.CmdFrm.Padding = New System.Windows.Forms.Padding(6)
        Me.CmdFrm.Size = New System.Drawing.Size(146, 71)
        Me.CmdFrm.Text = "Commands"
        '
        'CmdLyo
        '
        Me.CmdLyo.AutoSize = True
        Me.CmdLyo.ColumnCount = 2
        Me.CmdLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.CmdLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.CmdLyo.Controls.Add(Me.FilSav, 1, 1)
        Me.CmdLyo.Controls.Add(Me.GrdClr, 1, 0)
        Me.CmdLyo.Controls.Add(Me.FilLod, 0, 1)
        Me.CmdLyo.Controls.Add(Me.CreSel, 0, 0)
        Me.CmdLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CmdLyo.Location = New System.Drawing.Point(6, 19)
        Me.CmdLyo.Name = "CmdLyo"
        Me.CmdLyo.RowCount = 2
        Me.CmdLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.CmdLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.CmdLyo.Size = New System.Drawing.Size(134, 46)
        '
        'FilSav
        '
        Me.FilSav.AutoSize = True
        Me.FilSav.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FilSav.Location = New System.Drawing.Point(67, 23)
        Me.FilSav.Margin = New System.Windows.Forms.Padding(0)
        Me.FilSav.Name = "FilSav"
        Me.FilSav.Size = New System.Drawing.Size(67, 23)
        Me.FilSav.Text = "Save"
        '
        'GrdClr
        '
        Me.GrdClr.AutoSize = True
        Me.GrdClr.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GrdClr.Location = New System.Drawing.Point(67, 0)
        Me.GrdClr.Margin = New System.Windows.Forms.Padding(0)
        Me.GrdClr.Name = "GrdClr"
        Me.GrdClr.Size = New System.Drawing.Size(67, 23)
        Me.GrdClr.Text = "Clear"
        '
        'FilLod
        '
        Me.FilLod.AutoSize = True
        Me.FilLod.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FilLod.Location = New System.Drawing.Point(0, 23)
        Me.FilLod.Margin = New System.Windows.Forms.Padding(0)
        Me.FilLod.Name = "FilLod"
        Me.FilLod.Size = New System.Drawing.Size(67, 23)
        Me.FilLod.Text = "Open"
        '
        'CreSel
        '
        Me.CreSel.AutoSize = True
        Me.CreSel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CreSel.Location = New System.Drawing.Point(0, 0)
        Me.CreSel.Margin = New System.Windows.Forms.Padding(0)
        Me.CreSel.Name = "CreSel"
        Me.CreSel.Size = New System.Drawing.Size(67, 23)
        Me.CreSel.Text = "Create"
        '
        'RecFrm
        '
        Me.RecFrm.AutoSize = True
        Me.RecFrm.Controls.Add(Me.RecLyo)
        Me.RecFrm.Location = New System.Drawing.Point(3, 80)
        Me.RecFrm.Name = "RecFrm"
        Me.RecFrm.Padding = New System.Windows.Forms.Padding(6)
        Me.RecFrm.Size = New System.Drawing.Size(146, 71)
        Me.RecFrm.Text = "Record"
        '
        'RecLyo
        '
        Me.RecLyo.AutoSize = True
        Me.RecLyo.ColumnCount = 2
        Me.RecLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.RecLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.RecLyo.Controls.Add(Me.RecFnd, 0, 0)
        Me.RecLyo.Controls.Add(Me.RecAdd, 0, 1)
        Me.RecLyo.Controls.Add(Me.RecSrt, 1, 0)
        Me.RecLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RecLyo.Location = New System.Drawing.Point(6, 19)
        Me.RecLyo.Name = "RecLyo"
        Me.RecLyo.RowCount = 2
        Me.RecLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.RecLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.RecLyo.Size = New System.Drawing.Size(134, 46)
        '
        'RecAdd
        '
        Me.RecAdd.AutoSize = True
        Me.RecLyo.SetColumnSpan(Me.RecAdd, 2)
        Me.RecAdd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RecAdd.Location = New System.Drawing.Point(0, 23)
        Me.RecAdd.Margin = New System.Windows.Forms.Padding(0)
        Me.RecAdd.Name = "RecAdd"
        Me.RecAdd.Size = New System.Drawing.Size(134, 23)
        Me.RecAdd.Text = "Add From Drawing"
        '
        'RecFnd
        '
        Me.RecFnd.AutoSize = True
        Me.RecFnd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RecFnd.Location = New System.Drawing.Point(0, 0)
        Me.RecFnd.Margin = New System.Windows.Forms.Padding(0)
        Me.RecFnd.Name = "RecFnd"
        Me.RecFnd.Size = New System.Drawing.Size(67, 23)
        Me.RecFnd.Text = "Find"
        '
        'RecSrt
        '
        Me.RecSrt.AutoSize = True
        Me.RecSrt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RecSrt.Location = New System.Drawing.Point(67, 0)
        Me.RecSrt.Margin = New System.Windows.Forms.Padding(0)
        Me.RecSrt.Name = "RecSrt"
        Me.RecSrt.Size = New System.Drawing.Size(67, 23)
        Me.RecSrt.Text = "Sort"
        '
        'TogMnu
        '
        Me.TogMnu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ColOff, Me.ColFrz, Me.ColLok, Me.ColCol, Me.ColLtp, Me.ColLwt, Me.ColTrn, Me.ColPlt, Me.ColDes, Me.ColGrp})
        Me.TogMnu.Name = "TogMnu"
        Me.TogMnu.Size = New System.Drawing.Size(144, 224)
        '
        'ColOff
        '
        Me.ColOff.Checked = True
        Me.ColOff.CheckOnClick = True
        Me.ColOff.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ColOff.Name = "ColOff"
        Me.ColOff.Size = New System.Drawing.Size(143, 22)
        Me.ColOff.Text = "On/Off"
        '
        'ColFrz
        '
        Me.ColFrz.Checked = True
        Me.ColFrz.CheckOnClick = True
        Me.ColFrz.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ColFrz.Name = "ColFrz"
        Me.ColFrz.Size = New System.Drawing.Size(143, 22)
        Me.ColFrz.Text = "Freeze/Thaw"
        '
        'ColLok
        '
        Me.ColLok.Checked = True
        Me.ColLok.CheckOnClick = True
        Me.ColLok.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ColLok.Name = "ColLok"
        Me.ColLok.Size = New System.Drawing.Size(143, 22)
        Me.ColLok.Text = "Lock/Unlock"
        '
        'ColCol
        '
        Me.ColCol.Checked = True
        Me.ColCol.CheckOnClick = True
        Me.ColCol.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ColCol.Name = "ColCol"
        Me.ColCol.Size = New System.Drawing.Size(143, 22)
        Me.ColCol.Text = "Color"
        '
        'ColLtp
        '
        Me.ColLtp.Checked = True
        Me.ColLtp.CheckOnClick = True
        Me.ColLtp.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ColLtp.Name = "ColLtp"
        Me.ColLtp.Size = New System.Drawing.Size(143, 22)
        Me.ColLtp.Text = "Linetype"
        '
        'ColLwt
        '
        Me.ColLwt.Checked = True
        Me.ColLwt.CheckOnClick = True
        Me.ColLwt.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ColLwt.Name = "ColLwt"
        Me.ColLwt.Size = New System.Drawing.Size(143, 22)
        Me.ColLwt.Text = "Lineweight"
        '
        'ColTrn
        '
        Me.ColTrn.Checked = True
        Me.ColTrn.CheckOnClick = True
        Me.ColTrn.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ColTrn.Name = "ColTrn"
        Me.ColTrn.Size = New System.Drawing.Size(143, 22)
        Me.ColTrn.Text = "Transparency"
        '
        'ColPlt
        '
        Me.ColPlt.Checked = True
        Me.ColPlt.CheckOnClick = True
        Me.ColPlt.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ColPlt.Name = "ColPlt"
        Me.ColPlt.Size = New System.Drawing.Size(143, 22)
        Me.ColPlt.Text = "Plot"
        '
        'ColDes
        '
        Me.ColDes.Checked = True
        Me.ColDes.CheckOnClick = True
        Me.ColDes.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ColDes.Name = "ColDes"
        Me.ColDes.Size = New System.Drawing.Size(143, 22)
        Me.ColDes.Text = "Description"
        '
        'ColGrp
        '
        Me.ColGrp.Checked = True
        Me.ColGrp.CheckOnClick = True
        Me.ColGrp.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ColGrp.Name = "ColGrp"
        Me.ColGrp.Size = New System.Drawing.Size(143, 22)
        Me.ColGrp.Text = "Group"
        '
        'LayLibrarian
        '
        Me.AcceptButton = Me.Accept
        Me.CancelButton = Me.Cancel
        Me.ClientSize = New System.Drawing.Size(867, 504)
        Me.Controls.Add(Me.LayLyo)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(475, 475)
        Me.Name = "LayLibrarian"
        Me.Padding = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ZalvaVio Layer Librarian"
        Me.LayLyo.ResumeLayout(False)
        Me.LayLyo.PerformLayout()
        Me.BtnLyo.ResumeLayout(False)
        Me.BtnLyo.PerformLayout()
        Me.GrpFrm.ResumeLayout(False)
        Me.GrpFrm.PerformLayout()
        Me.TooStr.ResumeLayout(False)
        Me.TooStr.PerformLayout()
        Me.RgtLyo.ResumeLayout(False)
        Me.RgtLyo.PerformLayout()
        Me.PrpFrm.ResumeLayout(False)
        Me.PrpFrm.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.CmdFrm.ResumeLayout(False)
        Me.CmdFrm.PerformLayout()
        Me.CmdLyo.ResumeLayout(False)
        Me.CmdLyo.PerformLayout()
        Me.RecFrm.ResumeLayout(False)
        Me.RecFrm.PerformLayout()
        Me.RecLyo.ResumeLayout(False)
        Me.RecLyo.PerformLayout()
        Me.TogMnu.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LayLyo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents BtnLyo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ShoHlp As System.Windows.Forms.Button
    Friend WithEvents Cancel As System.Windows.Forms.Button
    Friend WithEvents Accept As System.Windows.Forms.Button
    Friend WithEvents CmdFrm As System.Windows.Forms.GroupBox
    Friend WithEvents FilLod As System.Windows.Forms.Button
    Friend WithEvents CreSel As System.Windows.Forms.Button
    Friend WithEvents GrpFrm As System.Windows.Forms.GroupBox
    Friend WithEvents PrpFrm As System.Windows.Forms.GroupBox
    Friend WithEvents PrpUnl As System.Windows.Forms.Button
    Friend WithEvents PrpLok As System.Windows.Forms.Button
    Friend WithEvents PrpOff As System.Windows.Forms.Button
    Friend WithEvents PrpOnn As System.Windows.Forms.Button
    Friend WithEvents PrpCol As System.Windows.Forms.Button
    Friend WithEvents PrpThw As System.Windows.Forms.Button
    Friend WithEvents PrpFrz As System.Windows.Forms.Button
    Friend WithEvents RecFrm As System.Windows.Forms.GroupBox
    Friend WithEvents RecSrt As System.Windows.Forms.Button
    Friend WithEvents RecFnd As System.Windows.Forms.Button
    Friend WithEvents RecAdd As System.Windows.Forms.Button
    Friend WithEvents FilSav As System.Windows.Forms.Button
    Friend WithEvents PrpNop As System.Windows.Forms.Button
    Friend WithEvents PrpPlt As System.Windows.Forms.Button
    Friend WithEvents PrpLwt As System.Windows.Forms.Button
    Friend WithEvents PrpLtp As System.Windows.Forms.Button
    Friend WithEvents PrcGrd As System.Windows.Forms.DataGridView
    Friend WithEvents TooStr As System.Windows.Forms.ToolStrip
    Friend WithEvents PopGrp As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents SetGrp As System.Windows.Forms.ToolStripButton
    Friend WithEvents GrdClr As System.Windows.Forms.Button
    Friend WithEvents TogMnu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ColOff As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ColFrz As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ColLok As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ColCol As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ColLtp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ColLwt As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ColPlt As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ColDes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ColGrp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ColTrn As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrpTrn As System.Windows.Forms.Button
    Friend WithEvents LayNam As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LayOnn As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents LayFrz As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents LayLok As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents LayCol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LayLtp As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LayLwt As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LayTrn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LayPlt As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents LayDes As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LayGrp As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents RgtLyo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents CmdLyo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents RecLyo As System.Windows.Forms.TableLayoutPanel
End Class
