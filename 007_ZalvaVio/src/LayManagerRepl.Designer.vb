<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LayManagerRepl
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LayManagerRepl))
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.NamLab = New System.Windows.Forms.Label
        Me.SepOne = New System.Windows.Forms.ToolStripSeparator
        Me.CmdClr = New System.Windows.Forms.ToolStripButton
        Me.MulBar = New System.Windows.Forms.ToolStrip
        Me.CmdAdd = New System.Windows.Forms.ToolStripButton
        Me.CmdDel = New System.Windows.Forms.ToolStripButton
        Me.OffLab = New System.Windows.Forms.Label
        Me.MulLyo = New System.Windows.Forms.TableLayoutPanel
        Me.MulGrd = New System.Windows.Forms.DataGridView
        Me.TypCol = New System.Windows.Forms.DataGridViewComboBoxColumn
        Me.FndCol = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.RepCol = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.SngPag = New System.Windows.Forms.TabPage
        Me.SngFrm = New System.Windows.Forms.GroupBox
        Me.SngLyo = New System.Windows.Forms.TableLayoutPanel
        Me.NamFnd = New System.Windows.Forms.TextBox
        Me.TopFnd = New System.Windows.Forms.Label
        Me.TopRep = New System.Windows.Forms.Label
        Me.OffFnd = New System.Windows.Forms.ComboBox
        Me.FrzFnd = New System.Windows.Forms.ComboBox
        Me.FrzLab = New System.Windows.Forms.Label
        Me.LokLab = New System.Windows.Forms.Label
        Me.LokFnd = New System.Windows.Forms.ComboBox
        Me.ColLab = New System.Windows.Forms.Label
        Me.LtpLab = New System.Windows.Forms.Label
        Me.LwtLab = New System.Windows.Forms.Label
        Me.TrnLab = New System.Windows.Forms.Label
        Me.PstLab = New System.Windows.Forms.Label
        Me.PltLab = New System.Windows.Forms.Label
        Me.NamRep = New System.Windows.Forms.TextBox
        Me.OffRep = New System.Windows.Forms.ComboBox
        Me.FrzRep = New System.Windows.Forms.ComboBox
        Me.LokRep = New System.Windows.Forms.ComboBox
        Me.ColSef = New System.Windows.Forms.Button
        Me.ColSer = New System.Windows.Forms.Button
        Me.ColFnd = New System.Windows.Forms.TextBox
        Me.ColRep = New System.Windows.Forms.TextBox
        Me.LtpFnd = New System.Windows.Forms.TextBox
        Me.LtpRep = New System.Windows.Forms.TextBox
        Me.LtpSef = New System.Windows.Forms.Button
        Me.LtpSer = New System.Windows.Forms.Button
        Me.LwtFnd = New System.Windows.Forms.TextBox
        Me.LwtRep = New System.Windows.Forms.TextBox
        Me.LwtSef = New System.Windows.Forms.Button
        Me.LwtSer = New System.Windows.Forms.Button
        Me.TrnFnd = New System.Windows.Forms.TextBox
        Me.TrnRep = New System.Windows.Forms.TextBox
        Me.NvfLab = New System.Windows.Forms.Label
        Me.DesLab = New System.Windows.Forms.Label
        Me.PltFnd = New System.Windows.Forms.ComboBox
        Me.PltRep = New System.Windows.Forms.ComboBox
        Me.PstFnd = New System.Windows.Forms.TextBox
        Me.PstRep = New System.Windows.Forms.TextBox
        Me.Button5 = New System.Windows.Forms.Button
        Me.Button6 = New System.Windows.Forms.Button
        Me.NvfFnd = New System.Windows.Forms.ComboBox
        Me.NvfRep = New System.Windows.Forms.ComboBox
        Me.DesFnd = New System.Windows.Forms.TextBox
        Me.DesRep = New System.Windows.Forms.TextBox
        Me.BtnLyo = New System.Windows.Forms.TableLayoutPanel
        Me.Accept = New System.Windows.Forms.Button
        Me.Cancel = New System.Windows.Forms.Button
        Me.ShoHlp = New System.Windows.Forms.Button
        Me.TabCon = New DotNetSupp.TabControlX
        Me.MulPag = New System.Windows.Forms.TabPage
        Me.FrmLyo = New System.Windows.Forms.TableLayoutPanel
        Me.MulBar.SuspendLayout()
        Me.MulLyo.SuspendLayout()
        Me.SngPag.SuspendLayout()
        Me.SngFrm.SuspendLayout()
        Me.SngLyo.SuspendLayout()
        Me.BtnLyo.SuspendLayout()
        Me.TabCon.SuspendLayout()
        Me.MulPag.SuspendLayout()
        Me.FrmLyo.SuspendLayout()
        Me.SuspendLayout()
        '
        'NamLab
        '
        Me.NamLab.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.NamLab.AutoSize = True
        Me.NamLab.Location = New System.Drawing.Point(32, 19)
        Me.NamLab.Name = "NamLab"
        Me.NamLab.Size = New System.Drawing.Size(38, 13)
        Me.NamLab.Text = "Name:"
        Me.NamLab.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SepOne
        '
        Me.SepOne.Name = "SepOne"
        Me.SepOne.Size = New System.Drawing.Size(21, 6)
        '
        'CmdClr
        '
        Me.CmdClr.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.CmdClr.Image = Global.ZalvaVio.My.Resources.Resources.NEW_DK
        Me.CmdClr.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.CmdClr.Name = "CmdClr"
        Me.CmdClr.Size = New System.Drawing.Size(21, 20)
        Me.CmdClr.Tag = "NEW"
        Me.CmdClr.Text = "Clear Grid"
        '
        'MulBar
        '
        Me.MulBar.Dock = System.Windows.Forms.DockStyle.Right
        Me.MulBar.GripMargin = New System.Windows.Forms.Padding(0)
        Me.MulBar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.MulBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CmdClr, Me.SepOne, Me.CmdAdd, Me.CmdDel})
        Me.MulBar.Location = New System.Drawing.Point(204, 0)
        Me.MulBar.Name = "MulBar"
        Me.MulBar.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.MulBar.Size = New System.Drawing.Size(24, 365)
        '
        'CmdAdd
        '
        Me.CmdAdd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.CmdAdd.Image = Global.ZalvaVio.My.Resources.Resources.ROWADDBOT_DK
        Me.CmdAdd.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.CmdAdd.Name = "CmdAdd"
        Me.CmdAdd.Size = New System.Drawing.Size(21, 20)
        Me.CmdAdd.Tag = "ROWADDBOT"
        Me.CmdAdd.Text = "Add Row"
        '
        'CmdDel
        '
        Me.CmdDel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.CmdDel.Image = Global.ZalvaVio.My.Resources.Resources.ROWDELMID_DK
        Me.CmdDel.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.CmdDel.Name = "CmdDel"
        Me.CmdDel.Size = New System.Drawing.Size(21, 20)
        Me.CmdDel.Tag = "ROWDELMID"
        Me.CmdDel.Text = "Delete Row"
        '
        'OffLab
        '
        Me.OffLab.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.OffLab.AutoSize = True
        Me.OffLab.Location = New System.Drawing.Point(46, 46)
        Me.OffLab.Name = "OffLab"
        Me.OffLab.Size = New System.Drawing.Size(24, 13)
        Me.OffLab.Text = "Off:"
        Me.OffLab.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'MulLyo
        '
        Me.MulLyo.ColumnCount = 2
        Me.MulLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.MulLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.MulLyo.Controls.Add(Me.MulBar, 1, 0)
        Me.MulLyo.Controls.Add(Me.MulGrd, 0, 0)
        Me.MulLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MulLyo.Location = New System.Drawing.Point(0, 0)
        Me.MulLyo.Name = "MulLyo"
        Me.MulLyo.RowCount = 1
        Me.MulLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.MulLyo.Size = New System.Drawing.Size(228, 365)
        '
        'MulGrd
        '
        Me.MulGrd.AllowUserToResizeRows = False
        Me.MulGrd.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.MulGrd.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.MulGrd.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.MulGrd.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.TypCol, Me.FndCol, Me.RepCol})
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.MulGrd.DefaultCellStyle = DataGridViewCellStyle5
        Me.MulGrd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MulGrd.Location = New System.Drawing.Point(0, 3)
        Me.MulGrd.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.MulGrd.Name = "MulGrd"
        Me.MulGrd.RowHeadersWidth = 24
        Me.MulGrd.Size = New System.Drawing.Size(201, 359)
        '
        'TypCol
        '
        Me.TypCol.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.TypCol.HeaderText = "Type"
        Me.TypCol.Items.AddRange(New Object() {"Name", "Color", "Linetype"})
        Me.TypCol.Name = "TypCol"
        Me.TypCol.Width = 37
        '
        'FndCol
        '
        Me.FndCol.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.FndCol.HeaderText = "Find"
        Me.FndCol.Name = "FndCol"
        '
        'RepCol
        '
        Me.RepCol.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.RepCol.HeaderText = "Replace"
        Me.RepCol.Name = "RepCol"
        '
        'SngPag
        '
        Me.SngPag.BackColor = System.Drawing.SystemColors.Control
        Me.SngPag.Controls.Add(Me.SngFrm)
        Me.SngPag.Location = New System.Drawing.Point(4, 22)
        Me.SngPag.Name = "SngPag"
        Me.SngPag.Size = New System.Drawing.Size(228, 365)
        Me.SngPag.Text = "Single"
        '
        'SngFrm
        '
        Me.SngFrm.Controls.Add(Me.SngLyo)
        Me.SngFrm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SngFrm.Location = New System.Drawing.Point(0, 0)
        Me.SngFrm.Name = "SngFrm"
        Me.SngFrm.Padding = New System.Windows.Forms.Padding(3, 3, 6, 6)
        Me.SngFrm.Size = New System.Drawing.Size(228, 365)
        Me.SngFrm.Text = "Parameters"
        '
        'SngLyo
        '
        Me.SngLyo.ColumnCount = 5
        Me.SngLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.SngLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.SngLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.SngLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.SngLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.SngLyo.Controls.Add(Me.NamLab, 0, 1)
        Me.SngLyo.Controls.Add(Me.OffLab, 0, 2)
        Me.SngLyo.Controls.Add(Me.NamFnd, 1, 1)
        Me.SngLyo.Controls.Add(Me.TopFnd, 1, 0)
        Me.SngLyo.Controls.Add(Me.TopRep, 3, 0)
        Me.SngLyo.Controls.Add(Me.OffFnd, 1, 2)
        Me.SngLyo.Controls.Add(Me.FrzFnd, 1, 3)
        Me.SngLyo.Controls.Add(Me.FrzLab, 0, 3)
        Me.SngLyo.Controls.Add(Me.LokLab, 0, 4)
        Me.SngLyo.Controls.Add(Me.LokFnd, 1, 4)
        Me.SngLyo.Controls.Add(Me.ColLab, 0, 5)
        Me.SngLyo.Controls.Add(Me.LtpLab, 0, 6)
        Me.SngLyo.Controls.Add(Me.LwtLab, 0, 7)
        Me.SngLyo.Controls.Add(Me.TrnLab, 0, 8)
        Me.SngLyo.Controls.Add(Me.PstLab, 0, 9)
        Me.SngLyo.Controls.Add(Me.PltLab, 0, 10)
        Me.SngLyo.Controls.Add(Me.NamRep, 3, 1)
        Me.SngLyo.Controls.Add(Me.OffRep, 3, 2)
        Me.SngLyo.Controls.Add(Me.FrzRep, 3, 3)
        Me.SngLyo.Controls.Add(Me.LokRep, 3, 4)
        Me.SngLyo.Controls.Add(Me.ColSef, 2, 5)
        Me.SngLyo.Controls.Add(Me.ColSer, 4, 5)
        Me.SngLyo.Controls.Add(Me.ColFnd, 1, 5)
        Me.SngLyo.Controls.Add(Me.ColRep, 3, 5)
        Me.SngLyo.Controls.Add(Me.LtpFnd, 1, 6)
        Me.SngLyo.Controls.Add(Me.LtpRep, 3, 6)
        Me.SngLyo.Controls.Add(Me.LtpSef, 2, 6)
        Me.SngLyo.Controls.Add(Me.LtpSer, 4, 6)
        Me.SngLyo.Controls.Add(Me.LwtFnd, 1, 7)
        Me.SngLyo.Controls.Add(Me.LwtRep, 3, 7)
        Me.SngLyo.Controls.Add(Me.LwtSef, 2, 7)
        Me.SngLyo.Controls.Add(Me.LwtSer, 4, 7)
        Me.SngLyo.Controls.Add(Me.TrnFnd, 1, 8)
        Me.SngLyo.Controls.Add(Me.TrnRep, 3, 8)
        Me.SngLyo.Controls.Add(Me.NvfLab, 0, 11)
        Me.SngLyo.Controls.Add(Me.DesLab, 0, 12)
        Me.SngLyo.Controls.Add(Me.PltFnd, 1, 10)
        Me.SngLyo.Controls.Add(Me.PltRep, 3, 10)
        Me.SngLyo.Controls.Add(Me.PstFnd, 1, 9)
        Me.SngLyo.Controls.Add(Me.PstRep, 3, 9)
        Me.SngLyo.Controls.Add(Me.Button5, 2, 9)
        Me.SngLyo.Controls.Add(Me.Button6, 4, 9)
        Me.SngLyo.Controls.Add(Me.NvfFnd, 1, 11)
        Me.SngLyo.Controls.Add(Me.NvfRep, 3, 11)
        Me.SngLyo.Controls.Add(Me.DesFnd, 1, 12)
        Me.SngLyo.Controls.Add(Me.DesRep, 3, 12)
        Me.SngLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SngLyo.Location = New System.Drawing.Point(3, 16)
        Me.SngLyo.Name = "SngLyo"
        Me.SngLyo.RowCount = 14
        Me.SngLyo.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.SngLyo.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.SngLyo.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.SngLyo.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.SngLyo.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.SngLyo.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.SngLyo.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.SngLyo.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.SngLyo.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.SngLyo.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.SngLyo.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.SngLyo.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.SngLyo.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.SngLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.SngLyo.Size = New System.Drawing.Size(219, 343)
        '
        'NamFnd
        '
        Me.NamFnd.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SngLyo.SetColumnSpan(Me.NamFnd, 2)
        Me.NamFnd.Location = New System.Drawing.Point(76, 16)
        Me.NamFnd.Name = "NamFnd"
        Me.NamFnd.Size = New System.Drawing.Size(67, 20)
        '
        'TopFnd
        '
        Me.TopFnd.AutoSize = True
        Me.SngLyo.SetColumnSpan(Me.TopFnd, 2)
        Me.TopFnd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TopFnd.Location = New System.Drawing.Point(76, 0)
        Me.TopFnd.Name = "TopFnd"
        Me.TopFnd.Size = New System.Drawing.Size(67, 13)
        Me.TopFnd.Text = "Find"
        Me.TopFnd.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TopRep
        '
        Me.TopRep.AutoSize = True
        Me.SngLyo.SetColumnSpan(Me.TopRep, 2)
        Me.TopRep.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TopRep.Location = New System.Drawing.Point(149, 0)
        Me.TopRep.Name = "TopRep"
        Me.TopRep.Size = New System.Drawing.Size(67, 13)
        Me.TopRep.Text = "Replace"
        Me.TopRep.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'OffFnd
        '
        Me.OffFnd.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SngLyo.SetColumnSpan(Me.OffFnd, 2)
        Me.OffFnd.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.OffFnd.FormattingEnabled = True
        Me.OffFnd.Items.AddRange(New Object() {"True", "False"})
        Me.OffFnd.Location = New System.Drawing.Point(76, 42)
        Me.OffFnd.Name = "OffFnd"
        Me.OffFnd.Size = New System.Drawing.Size(67, 21)
        '
        'FrzFnd
        '
        Me.FrzFnd.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SngLyo.SetColumnSpan(Me.FrzFnd, 2)
        Me.FrzFnd.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FrzFnd.FormattingEnabled = True
        Me.FrzFnd.Items.AddRange(New Object() {"True", "False"})
        Me.FrzFnd.Location = New System.Drawing.Point(76, 69)
        Me.FrzFnd.Name = "FrzFnd"
        Me.FrzFnd.Size = New System.Drawing.Size(67, 21)
        '
        'FrzLab
        '
        Me.FrzLab.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.FrzLab.AutoSize = True
        Me.FrzLab.Location = New System.Drawing.Point(28, 73)
        Me.FrzLab.Name = "FrzLab"
        Me.FrzLab.Size = New System.Drawing.Size(42, 13)
        Me.FrzLab.Text = "Freeze:"
        Me.FrzLab.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LokLab
        '
        Me.LokLab.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.LokLab.AutoSize = True
        Me.LokLab.Location = New System.Drawing.Point(36, 100)
        Me.LokLab.Name = "LokLab"
        Me.LokLab.Size = New System.Drawing.Size(34, 13)
        Me.LokLab.Text = "Lock:"
        Me.LokLab.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LokFnd
        '
        Me.LokFnd.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SngLyo.SetColumnSpan(Me.LokFnd, 2)
        Me.LokFnd.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.LokFnd.FormattingEnabled = True
        Me.LokFnd.Items.AddRange(New Object() {"True", "False"})
        Me.LokFnd.Location = New System.Drawing.Point(76, 96)
        Me.LokFnd.Name = "LokFnd"
        Me.LokFnd.Size = New System.Drawing.Size(67, 21)
        '
        'ColLab
        '
        Me.ColLab.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.ColLab.AutoSize = True
        Me.ColLab.Location = New System.Drawing.Point(36, 127)
        Me.ColLab.Name = "ColLab"
        Me.ColLab.Size = New System.Drawing.Size(34, 13)
        Me.ColLab.Text = "Color:"
        Me.ColLab.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LtpLab
        '
        Me.LtpLab.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.LtpLab.AutoSize = True
        Me.LtpLab.Location = New System.Drawing.Point(20, 154)
        Me.LtpLab.Name = "LtpLab"
        Me.LtpLab.Size = New System.Drawing.Size(50, 13)
        Me.LtpLab.Text = "Linetype:"
        Me.LtpLab.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LwtLab
        '
        Me.LwtLab.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.LwtLab.AutoSize = True
        Me.LwtLab.Location = New System.Drawing.Point(9, 181)
        Me.LwtLab.Name = "LwtLab"
        Me.LwtLab.Size = New System.Drawing.Size(61, 13)
        Me.LwtLab.Text = "Lineweight:"
        Me.LwtLab.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TrnLab
        '
        Me.TrnLab.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.TrnLab.AutoSize = True
        Me.TrnLab.Location = New System.Drawing.Point(3, 207)
        Me.TrnLab.Name = "TrnLab"
        Me.TrnLab.Size = New System.Drawing.Size(67, 13)
        Me.TrnLab.Text = "Transparent:"
        Me.TrnLab.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PstLab
        '
        Me.PstLab.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.PstLab.AutoSize = True
        Me.PstLab.Location = New System.Drawing.Point(19, 234)
        Me.PstLab.Name = "PstLab"
        Me.PstLab.Size = New System.Drawing.Size(51, 13)
        Me.PstLab.Text = "PlotStyle:"
        Me.PstLab.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PltLab
        '
        Me.PltLab.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.PltLab.AutoSize = True
        Me.PltLab.Location = New System.Drawing.Point(42, 261)
        Me.PltLab.Name = "PltLab"
        Me.PltLab.Size = New System.Drawing.Size(28, 13)
        Me.PltLab.Text = "Plot:"
        Me.PltLab.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'NamRep
        '
        Me.NamRep.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SngLyo.SetColumnSpan(Me.NamRep, 2)
        Me.NamRep.Location = New System.Drawing.Point(149, 16)
        Me.NamRep.Name = "NamRep"
        Me.NamRep.Size = New System.Drawing.Size(67, 20)
        '
        'OffRep
        '
        Me.OffRep.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SngLyo.SetColumnSpan(Me.OffRep, 2)
        Me.OffRep.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.OffRep.FormattingEnabled = True
        Me.OffRep.Items.AddRange(New Object() {"True", "False"})
        Me.OffRep.Location = New System.Drawing.Point(149, 42)
        Me.OffRep.Name = "OffRep"
        Me.OffRep.Size = New System.Drawing.Size(67, 21)
        '
        'FrzRep
        '
        Me.FrzRep.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SngLyo.SetColumnSpan(Me.FrzRep, 2)
        Me.FrzRep.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FrzRep.FormattingEnabled = True
        Me.FrzRep.Items.AddRange(New Object() {"True", "False"})
        Me.FrzRep.Location = New System.Drawing.Point(149, 69)
        Me.FrzRep.Name = "FrzRep"
        Me.FrzRep.Size = New System.Drawing.Size(67, 21)
        '
        'LokRep
        '
        Me.LokRep.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SngLyo.SetColumnSpan(Me.LokRep, 2)
        Me.LokRep.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.LokRep.FormattingEnabled = True
        Me.LokRep.Items.AddRange(New Object() {"True", "False"})
        Me.LokRep.Location = New System.Drawing.Point(149, 96)
        Me.LokRep.Name = "LokRep"
        Me.LokRep.Size = New System.Drawing.Size(67, 21)
        '
        'ColSef
        '
        Me.ColSef.Location = New System.Drawing.Point(122, 123)
        Me.ColSef.Name = "ColSef"
        Me.ColSef.Size = New System.Drawing.Size(21, 21)
        Me.ColSef.Text = "..."
        '
        'ColSer
        '
        Me.ColSer.Location = New System.Drawing.Point(195, 123)
        Me.ColSer.Name = "ColSer"
        Me.ColSer.Size = New System.Drawing.Size(21, 21)
        Me.ColSer.Text = "..."
        '
        'ColFnd
        '
        Me.ColFnd.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ColFnd.Location = New System.Drawing.Point(76, 123)
        Me.ColFnd.Name = "ColFnd"
        Me.ColFnd.ReadOnly = True
        Me.ColFnd.Size = New System.Drawing.Size(40, 20)
        '
        'ColRep
        '
        Me.ColRep.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ColRep.Location = New System.Drawing.Point(149, 123)
        Me.ColRep.Name = "ColRep"
        Me.ColRep.ReadOnly = True
        Me.ColRep.Size = New System.Drawing.Size(40, 20)
        '
        'LtpFnd
        '
        Me.LtpFnd.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LtpFnd.Location = New System.Drawing.Point(76, 150)
        Me.LtpFnd.Name = "LtpFnd"
        Me.LtpFnd.ReadOnly = True
        Me.LtpFnd.Size = New System.Drawing.Size(40, 20)
        '
        'LtpRep
        '
        Me.LtpRep.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LtpRep.Location = New System.Drawing.Point(149, 150)
        Me.LtpRep.Name = "LtpRep"
        Me.LtpRep.ReadOnly = True
        Me.LtpRep.Size = New System.Drawing.Size(40, 20)
        '
        'LtpSef
        '
        Me.LtpSef.Location = New System.Drawing.Point(122, 150)
        Me.LtpSef.Name = "LtpSef"
        Me.LtpSef.Size = New System.Drawing.Size(21, 21)
        Me.LtpSef.Text = "..."
        '
        'LtpSer
        '
        Me.LtpSer.Location = New System.Drawing.Point(195, 150)
        Me.LtpSer.Name = "LtpSer"
        Me.LtpSer.Size = New System.Drawing.Size(21, 21)
        Me.LtpSer.Text = "..."
        '
        'LwtFnd
        '
        Me.LwtFnd.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LwtFnd.Location = New System.Drawing.Point(76, 177)
        Me.LwtFnd.Name = "LwtFnd"
        Me.LwtFnd.ReadOnly = True
        Me.LwtFnd.Size = New System.Drawing.Size(40, 20)
        Me.LwtFnd.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LwtRep
        '
        Me.LwtRep.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LwtRep.Location = New System.Drawing.Point(149, 177)
        Me.LwtRep.Name = "LwtRep"
        Me.LwtRep.ReadOnly = True
        Me.LwtRep.Size = New System.Drawing.Size(40, 20)
        Me.LwtRep.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LwtSef
        '
        Me.LwtSef.Location = New System.Drawing.Point(122, 177)
        Me.LwtSef.Name = "LwtSef"
        Me.LwtSef.Size = New System.Drawing.Size(21, 21)
        Me.LwtSef.Text = "..."
        '
        'LwtSer
        '
        Me.LwtSer.Location = New System.Drawing.Point(195, 177)
        Me.LwtSer.Name = "LwtSer"
        Me.LwtSer.Size = New System.Drawing.Size(21, 21)
        Me.LwtSer.Text = "..."
        '
        'TrnFnd
        '
        Me.TrnFnd.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SngLyo.SetColumnSpan(Me.TrnFnd, 2)
        Me.TrnFnd.Location = New System.Drawing.Point(76, 204)
        Me.TrnFnd.Name = "TrnFnd"
        Me.TrnFnd.Size = New System.Drawing.Size(67, 20)
        '
        'TrnRep
        '
        Me.TrnRep.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SngLyo.SetColumnSpan(Me.TrnRep, 2)
        Me.TrnRep.Location = New System.Drawing.Point(149, 204)
        Me.TrnRep.Name = "TrnRep"
        Me.TrnRep.Size = New System.Drawing.Size(67, 20)
        '
        'NvfLab
        '
        Me.NvfLab.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.NvfLab.AutoSize = True
        Me.NvfLab.Location = New System.Drawing.Point(19, 288)
        Me.NvfLab.Name = "NvfLab"
        Me.NvfLab.Size = New System.Drawing.Size(51, 13)
        Me.NvfLab.Text = "Viewport:"
        Me.NvfLab.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'DesLab
        '
        Me.DesLab.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.DesLab.AutoSize = True
        Me.DesLab.Location = New System.Drawing.Point(7, 314)
        Me.DesLab.Name = "DesLab"
        Me.DesLab.Size = New System.Drawing.Size(63, 13)
        Me.DesLab.Text = "Description:"
        Me.DesLab.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PltFnd
        '
        Me.PltFnd.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SngLyo.SetColumnSpan(Me.PltFnd, 2)
        Me.PltFnd.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.PltFnd.FormattingEnabled = True
        Me.PltFnd.Items.AddRange(New Object() {"True", "False"})
        Me.PltFnd.Location = New System.Drawing.Point(76, 257)
        Me.PltFnd.Name = "PltFnd"
        Me.PltFnd.Size = New System.Drawing.Size(67, 21)
        '
        'PltRep
        '
        Me.PltRep.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SngLyo.SetColumnSpan(Me.PltRep, 2)
        Me.PltRep.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.PltRep.FormattingEnabled = True
        Me.PltRep.Items.AddRange(New Object() {"True", "False"})
        Me.PltRep.Location = New System.Drawing.Point(149, 257)
        Me.PltRep.Name = "PltRep"
        Me.PltRep.Size = New System.Drawing.Size(67, 21)
        '
        'PstFnd
        '
        Me.PstFnd.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PstFnd.Location = New System.Drawing.Point(76, 230)
        Me.PstFnd.Name = "PstFnd"
        Me.PstFnd.ReadOnly = True
        Me.PstFnd.Size = New System.Drawing.Size(40, 20)
        Me.PstFnd.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'PstRep
        '
        Me.PstRep.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PstRep.Location = New System.Drawing.Point(149, 230)
        Me.PstRep.Name = "PstRep"
        Me.PstRep.ReadOnly = True
        Me.PstRep.Size = New System.Drawing.Size(40, 20)
        Me.PstRep.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(122, 230)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(21, 21)
        Me.Button5.Text = "..."
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(195, 230)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(21, 21)
        Me.Button6.Text = "..."
        '
        'NvfFnd
        '
        Me.NvfFnd.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SngLyo.SetColumnSpan(Me.NvfFnd, 2)
        Me.NvfFnd.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.NvfFnd.FormattingEnabled = True
        Me.NvfFnd.Items.AddRange(New Object() {"True", "False"})
        Me.NvfFnd.Location = New System.Drawing.Point(76, 284)
        Me.NvfFnd.Name = "NvfFnd"
        Me.NvfFnd.Size = New System.Drawing.Size(67, 21)
        '
        'NvfRep
        '
        Me.NvfRep.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SngLyo.SetColumnSpan(Me.NvfRep, 2)
        Me.NvfRep.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.NvfRep.FormattingEnabled = True
        Me.NvfRep.Items.AddRange(New Object() {"True", "False"})
        Me.NvfRep.Location = New System.Drawing.Point(149, 284)
        Me.NvfRep.Name = "NvfRep"
        Me.NvfRep.Size = New System.Drawing.Size(67, 21)
        '
        'DesFnd
        '
        Me.DesFnd.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SngLyo.SetColumnSpan(Me.DesFnd, 2)
        Me.DesFnd.Location = New System.Drawing.Point(76, 311)
        Me.DesFnd.Name = "DesFnd"
        Me.DesFnd.Size = New System.Drawing.Size(67, 20)
        '
        'DesRep
        '
        Me.DesRep.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SngLyo.SetColumnSpan(Me.DesRep, 2)
        Me.DesRep.Location = New System.Drawing.Point(149, 311)
        Me.DesRep.Name = "DesRep"
        Me.DesRep.Size = New System.Drawing.Size(67, 20)
        '
        'BtnLyo
        '
        Me.BtnLyo.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.BtnLyo.ColumnCount = 3
        Me.BtnLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.BtnLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.BtnLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.BtnLyo.Controls.Add(Me.Accept, 0, 0)
        Me.BtnLyo.Controls.Add(Me.Cancel, 1, 0)
        Me.BtnLyo.Controls.Add(Me.ShoHlp, 2, 0)
        Me.BtnLyo.Location = New System.Drawing.Point(4, 400)
        Me.BtnLyo.Name = "BtnLyo"
        Me.BtnLyo.RowCount = 1
        Me.BtnLyo.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.BtnLyo.Size = New System.Drawing.Size(234, 34)
        '
        'Accept
        '
        Me.Accept.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Accept.Location = New System.Drawing.Point(3, 3)
        Me.Accept.Name = "Accept"
        Me.Accept.Size = New System.Drawing.Size(72, 28)
        Me.Accept.Text = "OK"
        '
        'Cancel
        '
        Me.Cancel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Cancel.Location = New System.Drawing.Point(81, 3)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(72, 28)
        Me.Cancel.Text = "Cancel"
        '
        'ShoHlp
        '
        Me.ShoHlp.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ShoHlp.Location = New System.Drawing.Point(159, 3)
        Me.ShoHlp.Name = "ShoHlp"
        Me.ShoHlp.Size = New System.Drawing.Size(72, 28)
        Me.ShoHlp.Text = "Help ..."
        '
        'TabCon
        '
        Me.TabCon.Controls.Add(Me.SngPag)
        Me.TabCon.Controls.Add(Me.MulPag)
        Me.TabCon.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabCon.Location = New System.Drawing.Point(3, 3)
        Me.TabCon.Name = "TabCon"
        Me.TabCon.SelectedIndex = 0
        Me.TabCon.Size = New System.Drawing.Size(236, 391)
        '
        'MulPag
        '
        Me.MulPag.BackColor = System.Drawing.SystemColors.Control
        Me.MulPag.Controls.Add(Me.MulLyo)
        Me.MulPag.Location = New System.Drawing.Point(4, 22)
        Me.MulPag.Name = "MulPag"
        Me.MulPag.Size = New System.Drawing.Size(228, 365)
        Me.MulPag.Text = "Multiple"
        '
        'FrmLyo
        '
        Me.FrmLyo.ColumnCount = 1
        Me.FrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.FrmLyo.Controls.Add(Me.TabCon, 0, 0)
        Me.FrmLyo.Controls.Add(Me.BtnLyo, 0, 1)
        Me.FrmLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FrmLyo.Location = New System.Drawing.Point(0, 3)
        Me.FrmLyo.Name = "FrmLyo"
        Me.FrmLyo.RowCount = 2
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.FrmLyo.Size = New System.Drawing.Size(242, 437)
        '
        'LayManagerRepl
        '
        Me.ClientSize = New System.Drawing.Size(242, 440)
        Me.Controls.Add(Me.FrmLyo)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(250, 470)
        Me.Name = "LayManagerRepl"
        Me.Padding = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Layer Table Find/Replace"
        Me.MulBar.ResumeLayout(False)
        Me.MulBar.PerformLayout()
        Me.MulLyo.ResumeLayout(False)
        Me.MulLyo.PerformLayout()
        Me.SngPag.ResumeLayout(False)
        Me.SngFrm.ResumeLayout(False)
        Me.SngLyo.ResumeLayout(False)
        Me.SngLyo.PerformLayout()
        Me.BtnLyo.ResumeLayout(False)
        Me.TabCon.ResumeLayout(False)
        Me.MulPag.ResumeLayout(False)
        Me.FrmLyo.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents NamLab As System.Windows.Forms.Label
    Friend WithEvents SepOne As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CmdClr As System.Windows.Forms.ToolStripButton
    Friend WithEvents MulBar As System.Windows.Forms.ToolStrip
    Friend WithEvents CmdAdd As System.Windows.Forms.ToolStripButton
    Friend WithEvents CmdDel As System.Windows.Forms.ToolStripButton
    Friend WithEvents OffLab As System.Windows.Forms.Label
    Friend WithEvents MulLyo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents MulGrd As System.Windows.Forms.DataGridView
    Friend WithEvents SngPag As System.Windows.Forms.TabPage
    Friend WithEvents SngLyo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents NamFnd As System.Windows.Forms.TextBox
    Friend WithEvents BtnLyo As System.Windows.Forms.TableLayoutPanel
    Public WithEvents Accept As System.Windows.Forms.Button
    Public WithEvents Cancel As System.Windows.Forms.Button
    Public WithEvents ShoHlp As System.Windows.Forms.Button
    Friend WithEvents TabCon As DotNetSupp.TabControlX
    Friend WithEvents MulPag As System.Windows.Forms.TabPage
    Friend WithEvents FrmLyo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TypCol As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents FndCol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents RepCol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TopFnd As System.Windows.Forms.Label
    Friend WithEvents TopRep As System.Windows.Forms.Label
    Friend WithEvents NamRep As System.Windows.Forms.TextBox
    Friend WithEvents OffRep As System.Windows.Forms.ComboBox
    Friend WithEvents OffFnd As System.Windows.Forms.ComboBox
    Friend WithEvents FrzRep As System.Windows.Forms.ComboBox
    Friend WithEvents FrzFnd As System.Windows.Forms.ComboBox
    Friend WithEvents FrzLab As System.Windows.Forms.Label
    Friend WithEvents LokLab As System.Windows.Forms.Label
    Friend WithEvents LokFnd As System.Windows.Forms.ComboBox
    Friend WithEvents LokRep As System.Windows.Forms.ComboBox
    Friend WithEvents ColLab As System.Windows.Forms.Label
    Friend WithEvents LtpLab As System.Windows.Forms.Label
    Friend WithEvents LwtLab As System.Windows.Forms.Label
    Friend WithEvents TrnLab As System.Windows.Forms.Label
    Friend WithEvents PstLab As System.Windows.Forms.Label
    Friend WithEvents PltLab As System.Windows.Forms.Label
    Friend WithEvents ColSef As System.Windows.Forms.Button
    Friend WithEvents ColSer As System.Windows.Forms.Button
    Friend WithEvents ColFnd As System.Windows.Forms.TextBox
    Friend WithEvents ColRep As System.Windows.Forms.TextBox
    Friend WithEvents LtpFnd As System.Windows.Forms.TextBox
    Friend WithEvents LtpRep As System.Windows.Forms.TextBox
    Friend WithEvents LtpSef As System.Windows.Forms.Button
    Friend WithEvents LtpSer As System.Windows.Forms.Button
    Friend WithEvents LwtFnd As System.Windows.Forms.TextBox
    Friend WithEvents LwtRep As System.Windows.Forms.TextBox
    Friend WithEvents LwtSef As System.Windows.Forms.Button
    Friend WithEvents LwtSer As System.Windows.Forms.Button
    Friend WithEvents TrnFnd As System.Windows.Forms.TextBox
    Friend WithEvents TrnRep As System.Windows.Forms.TextBox
    Friend WithEvents NvfLab As System.Windows.Forms.Label
    Friend WithEvents DesLab As System.Windows.Forms.Label
    Friend WithEvents PltFnd As System.Windows.Forms.ComboBox
    Friend WithEvents PltRep As System.Windows.Forms.ComboBox
    Friend WithEvents PstFnd As System.Windows.Forms.TextBox
    Friend WithEvents PstRep As System.Windows.Forms.TextBox
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents NvfFnd As System.Windows.Forms.ComboBox
    Friend WithEvents NvfRep As System.Windows.Forms.ComboBox
    Friend WithEvents DesFnd As System.Windows.Forms.TextBox
    Friend WithEvents DesRep As System.Windows.Forms.TextBox
    Friend WithEvents SngFrm As System.Windows.Forms.GroupBox
End Class
