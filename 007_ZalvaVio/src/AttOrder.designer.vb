<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AttOrder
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
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.AttGrd = New System.Windows.Forms.DataGridView()
        Me.TagCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TxtCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PmtCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FrmLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.BlkFrm = New System.Windows.Forms.GroupBox()
        Me.BlkLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.DesLbl = New System.Windows.Forms.Label()
        Me.BlkLbl = New System.Windows.Forms.Label()
        Me.BlkLst = New System.Windows.Forms.ComboBox()
        Me.BlkDes = New System.Windows.Forms.Label()
        Me.BlkPik = New System.Windows.Forms.Button()
        Me.BtnLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.Accept = New System.Windows.Forms.Button()
        Me.ShoHlp = New System.Windows.Forms.Button()
        Me.Cancel = New System.Windows.Forms.Button()
        Me.AttFrm = New System.Windows.Forms.GroupBox()
        Me.AttBar = New System.Windows.Forms.ToolStrip()
        Me.TbrTop = New System.Windows.Forms.ToolStripButton()
        Me.TbrUpp = New System.Windows.Forms.ToolStripButton()
        Me.TbrDnn = New System.Windows.Forms.ToolStripButton()
        Me.TbrBot = New System.Windows.Forms.ToolStripButton()
        Me.TbrSrt = New System.Windows.Forms.ToolStripButton()
        Me.TbrRev = New System.Windows.Forms.ToolStripButton()
        Me.OptFrm = New System.Windows.Forms.GroupBox()
        Me.OptLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.RedBlk = New System.Windows.Forms.CheckBox()
        Me.AttAll = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.AttSel = New System.Windows.Forms.RadioButton()
        Me.InsSel = New System.Windows.Forms.Button()
        Me.FrmLyo.SuspendLayout()
        Me.BlkFrm.SuspendLayout()
        Me.BlkLyo.SuspendLayout()
        Me.BtnLyo.SuspendLayout()
        Me.AttFrm.SuspendLayout()
        Me.AttBar.SuspendLayout()
        Me.OptFrm.SuspendLayout()
        Me.OptLyo.SuspendLayout()
        Me.SuspendLayout()
        '
        'AttGrd
        '
        Me.AttGrd.AllowUserToAddRows = False
        Me.AttGrd.AllowUserToDeleteRows = False
        Me.AttGrd.AllowUserToResizeColumns = False
        Me.AttGrd.AllowUserToResizeRows = False
        Me.AttGrd.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.AttGrd.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.AttGrd.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.AttGrd.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.TagCol, Me.TxtCol, Me.PmtCol})
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.AttGrd.DefaultCellStyle = DataGridViewCellStyle2
        Me.AttGrd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AttGrd.Location = New System.Drawing.Point(29, 16)
        Me.AttGrd.Name = "AttGrd"
        Me.AttGrd.RowHeadersVisible = False
        Me.AttGrd.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.AttGrd.Size = New System.Drawing.Size(244, 209)
        '
        'TagCol
        '
        Me.TagCol.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.TagCol.HeaderText = "Tag"
        Me.TagCol.Name = "TagCol"
        Me.TagCol.ReadOnly = True
        Me.TagCol.Width = 50
        '
        'TxtCol
        '
        Me.TxtCol.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.TxtCol.HeaderText = "Text"
        Me.TxtCol.Name = "TxtCol"
        Me.TxtCol.ReadOnly = True
        Me.TxtCol.Width = 54
        '
        'PmtCol
        '
        Me.PmtCol.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.PmtCol.HeaderText = "Prompt"
        Me.PmtCol.Name = "PmtCol"
        Me.PmtCol.ReadOnly = True
        '
        'FrmLyo
        '
        Me.FrmLyo.ColumnCount = 1
        Me.FrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.FrmLyo.Controls.Add(Me.BlkFrm, 0, 0)
        Me.FrmLyo.Controls.Add(Me.BtnLyo, 0, 3)
        Me.FrmLyo.Controls.Add(Me.AttFrm, 0, 1)
        Me.FrmLyo.Controls.Add(Me.OptFrm, 0, 2)
        Me.FrmLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FrmLyo.Location = New System.Drawing.Point(3, 1)
        Me.FrmLyo.Name = "FrmLyo"
        Me.FrmLyo.RowCount = 4
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.FrmLyo.Size = New System.Drawing.Size(282, 437)
        '
        'BlkFrm
        '
        Me.BlkFrm.AutoSize = True
        Me.BlkFrm.Controls.Add(Me.BlkLyo)
        Me.BlkFrm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BlkFrm.Location = New System.Drawing.Point(3, 3)
        Me.BlkFrm.Name = "BlkFrm"
        Me.BlkFrm.Size = New System.Drawing.Size(276, 69)
        Me.BlkFrm.Text = "Block"
        '
        'BlkLyo
        '
        Me.BlkLyo.AutoSize = True
        Me.BlkLyo.ColumnCount = 3
        Me.BlkLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.BlkLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.BlkLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.BlkLyo.Controls.Add(Me.DesLbl, 0, 1)
        Me.BlkLyo.Controls.Add(Me.BlkLbl, 0, 0)
        Me.BlkLyo.Controls.Add(Me.BlkLst, 1, 0)
        Me.BlkLyo.Controls.Add(Me.BlkDes, 1, 1)
        Me.BlkLyo.Controls.Add(Me.BlkPik, 2, 0)
        Me.BlkLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BlkLyo.Location = New System.Drawing.Point(3, 16)
        Me.BlkLyo.Name = "BlkLyo"
        Me.BlkLyo.RowCount = 2
        Me.BlkLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.BlkLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.BlkLyo.Size = New System.Drawing.Size(270, 50)
        '
        'DesLbl
        '
        Me.DesLbl.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.DesLbl.AutoSize = True
        Me.DesLbl.Location = New System.Drawing.Point(5, 31)
        Me.DesLbl.Margin = New System.Windows.Forms.Padding(2)
        Me.DesLbl.Name = "DesLbl"
        Me.DesLbl.Size = New System.Drawing.Size(35, 13)
        Me.DesLbl.Text = "Desc:"
        '
        'BlkLbl
        '
        Me.BlkLbl.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.BlkLbl.AutoSize = True
        Me.BlkLbl.Location = New System.Drawing.Point(2, 6)
        Me.BlkLbl.Margin = New System.Windows.Forms.Padding(2)
        Me.BlkLbl.Name = "BlkLbl"
        Me.BlkLbl.Size = New System.Drawing.Size(38, 13)
        Me.BlkLbl.Text = "Name:"
        '
        'BlkLst
        '
        Me.BlkLst.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BlkLst.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.BlkLst.FormattingEnabled = True
        Me.BlkLst.Location = New System.Drawing.Point(45, 2)
        Me.BlkLst.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.BlkLst.Name = "BlkLst"
        Me.BlkLst.Size = New System.Drawing.Size(198, 21)
        '
        'BlkDes
        '
        Me.BlkDes.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BlkDes.AutoSize = True
        Me.BlkDes.Location = New System.Drawing.Point(45, 31)
        Me.BlkDes.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.BlkDes.Name = "BlkDes"
        Me.BlkDes.Size = New System.Drawing.Size(198, 13)
        Me.BlkDes.Text = "..."
        '
        'BlkPik
        '
        Me.BlkPik.Location = New System.Drawing.Point(248, 2)
        Me.BlkPik.Margin = New System.Windows.Forms.Padding(2)
        Me.BlkPik.Name = "BlkPik"
        Me.BlkPik.Size = New System.Drawing.Size(20, 21)
        Me.BlkPik.Text = "<"
        '
        'BtnLyo
        '
        Me.BtnLyo.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.BtnLyo.ColumnCount = 3
        Me.BtnLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.BtnLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.BtnLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.BtnLyo.Controls.Add(Me.Accept, 0, 0)
        Me.BtnLyo.Controls.Add(Me.ShoHlp, 2, 0)
        Me.BtnLyo.Controls.Add(Me.Cancel, 1, 0)
        Me.BtnLyo.Location = New System.Drawing.Point(46, 402)
        Me.BtnLyo.Name = "BtnLyo"
        Me.BtnLyo.RowCount = 1
        Me.BtnLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.BtnLyo.Size = New System.Drawing.Size(189, 32)
        '
        'Accept
        '
        Me.Accept.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Accept.BackColor = System.Drawing.SystemColors.Control
        Me.Accept.Location = New System.Drawing.Point(3, 3)
        Me.Accept.Name = "Accept"
        Me.Accept.Size = New System.Drawing.Size(57, 26)
        Me.Accept.Text = "OK"
        '
        'ShoHlp
        '
        Me.ShoHlp.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ShoHlp.BackColor = System.Drawing.SystemColors.Control
        Me.ShoHlp.Location = New System.Drawing.Point(129, 3)
        Me.ShoHlp.Name = "ShoHlp"
        Me.ShoHlp.Size = New System.Drawing.Size(57, 26)
        Me.ShoHlp.Text = "Help"
        '
        'Cancel
        '
        Me.Cancel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Cancel.BackColor = System.Drawing.SystemColors.Control
        Me.Cancel.Location = New System.Drawing.Point(66, 3)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(57, 26)
        Me.Cancel.Text = "Cancel"
        '
        'AttFrm
        '
        Me.AttFrm.Controls.Add(Me.AttGrd)
        Me.AttFrm.Controls.Add(Me.AttBar)
        Me.AttFrm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AttFrm.Location = New System.Drawing.Point(3, 78)
        Me.AttFrm.Name = "AttFrm"
        Me.AttFrm.Size = New System.Drawing.Size(276, 228)
        Me.AttFrm.Text = "Attributes"
        '
        'AttBar
        '
        Me.AttBar.Dock = System.Windows.Forms.DockStyle.Left
        Me.AttBar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.AttBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TbrTop, Me.TbrUpp, Me.TbrDnn, Me.TbrBot, Me.TbrSrt, Me.TbrRev})
        Me.AttBar.Location = New System.Drawing.Point(3, 16)
        Me.AttBar.Name = "AttBar"
        Me.AttBar.Padding = New System.Windows.Forms.Padding(3, 24, 0, 0)
        Me.AttBar.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.AttBar.Size = New System.Drawing.Size(26, 209)
        '
        'TbrTop
        '
        Me.TbrTop.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TbrTop.Image = Global.ZalvaVio.My.Resources.Resources.ROWMOVTOP_DK
        Me.TbrTop.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TbrTop.Name = "TbrTop"
        Me.TbrTop.Size = New System.Drawing.Size(19, 20)
        Me.TbrTop.Tag = "ROWMOVTOP"
        Me.TbrTop.Text = "Move To Top"
        '
        'TbrUpp
        '
        Me.TbrUpp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TbrUpp.Image = Global.ZalvaVio.My.Resources.Resources.ROWMOVUPP_DK
        Me.TbrUpp.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TbrUpp.Name = "TbrUpp"
        Me.TbrUpp.Size = New System.Drawing.Size(19, 20)
        Me.TbrUpp.Tag = "ROWMOVUPP"
        Me.TbrUpp.Text = "Move Up"
        '
        'TbrDnn
        '
        Me.TbrDnn.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TbrDnn.Image = Global.ZalvaVio.My.Resources.Resources.ROWMOVDNN_DK
        Me.TbrDnn.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TbrDnn.Name = "TbrDnn"
        Me.TbrDnn.Size = New System.Drawing.Size(19, 20)
        Me.TbrDnn.Tag = "ROWMOVDNN"
        Me.TbrDnn.Text = "Move Down"
        '
        'TbrBot
        '
        Me.TbrBot.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TbrBot.Image = Global.ZalvaVio.My.Resources.Resources.ROWMOVBOT_DK
        Me.TbrBot.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TbrBot.Name = "TbrBot"
        Me.TbrBot.Size = New System.Drawing.Size(19, 20)
        Me.TbrBot.Tag = "ROWMOVBOT"
        Me.TbrBot.Text = "Move to bottom"
        '
        'TbrSrt
        '
        Me.TbrSrt.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TbrSrt.Image = Global.ZalvaVio.My.Resources.Resources.SORTASC_DK
        Me.TbrSrt.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TbrSrt.Name = "TbrSrt"
        Me.TbrSrt.Size = New System.Drawing.Size(19, 20)
        Me.TbrSrt.Tag = "SORTASC"
        Me.TbrSrt.Text = "Sort Ascending"
        '
        'TbrRev
        '
        Me.TbrRev.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TbrRev.Image = Global.ZalvaVio.My.Resources.Resources.REVERSE_DK
        Me.TbrRev.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TbrRev.Name = "TbrRev"
        Me.TbrRev.Size = New System.Drawing.Size(19, 20)
        Me.TbrRev.Tag = "REVERSE"
        Me.TbrRev.Text = "Reverse"
        '
        'OptFrm
        '
        Me.OptFrm.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OptFrm.AutoSize = True
        Me.OptFrm.Controls.Add(Me.OptLyo)
        Me.OptFrm.Location = New System.Drawing.Point(3, 312)
        Me.OptFrm.Name = "OptFrm"
        Me.OptFrm.Size = New System.Drawing.Size(276, 84)
        Me.OptFrm.Text = "Options"
        '
        'OptLyo
        '
        Me.OptLyo.AutoSize = True
        Me.OptLyo.ColumnCount = 5
        Me.OptLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 21.0!))
        Me.OptLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.OptLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.OptLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.OptLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.OptLyo.Controls.Add(Me.RedBlk, 0, 0)
        Me.OptLyo.Controls.Add(Me.AttAll, 1, 2)
        Me.OptLyo.Controls.Add(Me.Label1, 0, 1)
        Me.OptLyo.Controls.Add(Me.AttSel, 2, 2)
        Me.OptLyo.Controls.Add(Me.InsSel, 3, 2)
        Me.OptLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OptLyo.Location = New System.Drawing.Point(3, 16)
        Me.OptLyo.Name = "OptLyo"
        Me.OptLyo.RowCount = 3
        Me.OptLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.OptLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.OptLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.OptLyo.Size = New System.Drawing.Size(270, 65)
        '
        'RedBlk
        '
        Me.RedBlk.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.RedBlk.AutoSize = True
        Me.OptLyo.SetColumnSpan(Me.RedBlk, 5)
        Me.RedBlk.Location = New System.Drawing.Point(3, 2)
        Me.RedBlk.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.RedBlk.Name = "RedBlk"
        Me.RedBlk.Size = New System.Drawing.Size(146, 17)
        Me.RedBlk.Text = "Redefine Block Definition"
        '
        'AttAll
        '
        Me.AttAll.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.AttAll.AutoSize = True
        Me.AttAll.Location = New System.Drawing.Point(24, 43)
        Me.AttAll.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.AttAll.Name = "AttAll"
        Me.AttAll.Size = New System.Drawing.Size(36, 17)
        Me.AttAll.Text = "All"
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label1.AutoSize = True
        Me.OptLyo.SetColumnSpan(Me.Label1, 5)
        Me.Label1.Location = New System.Drawing.Point(3, 23)
        Me.Label1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(84, 13)
        Me.Label1.Text = "Replace Inserts:"
        '
        'AttSel
        '
        Me.AttSel.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.AttSel.AutoSize = True
        Me.AttSel.Location = New System.Drawing.Point(66, 43)
        Me.AttSel.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.AttSel.Name = "AttSel"
        Me.AttSel.Size = New System.Drawing.Size(67, 17)
        Me.AttSel.Text = "Selected"
        '
        'InsSel
        '
        Me.InsSel.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.InsSel.AutoSize = True
        Me.InsSel.Location = New System.Drawing.Point(139, 40)
        Me.InsSel.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.InsSel.Name = "InsSel"
        Me.InsSel.Size = New System.Drawing.Size(60, 23)
        Me.InsSel.Text = "< Select"
        '
        'AttOrder
        '
        Me.ClientSize = New System.Drawing.Size(288, 441)
        Me.Controls.Add(Me.FrmLyo)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(240, 340)
        Me.Name = "AttOrder"
        Me.Padding = New System.Windows.Forms.Padding(3, 1, 3, 3)
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ZalvaVio Attribute Order"
        Me.FrmLyo.ResumeLayout(False)
        Me.FrmLyo.PerformLayout()
        Me.BlkFrm.ResumeLayout(False)
        Me.BlkFrm.PerformLayout()
        Me.BlkLyo.ResumeLayout(False)
        Me.BlkLyo.PerformLayout()
        Me.BtnLyo.ResumeLayout(False)
        Me.AttFrm.ResumeLayout(False)
        Me.AttFrm.PerformLayout()
        Me.AttBar.ResumeLayout(False)
        Me.AttBar.PerformLayout()
        Me.OptFrm.ResumeLayout(False)
        Me.OptFrm.PerformLayout()
        Me.OptLyo.ResumeLayout(False)
        Me.OptLyo.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents AttGrd As System.Windows.Forms.DataGridView
    Friend WithEvents FrmLyo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents BlkLst As System.Windows.Forms.ComboBox
    Friend WithEvents BtnLyo As System.Windows.Forms.TableLayoutPanel
    Public WithEvents Accept As System.Windows.Forms.Button
    Public WithEvents ShoHlp As System.Windows.Forms.Button
    Public WithEvents Cancel As System.Windows.Forms.Button
    Friend WithEvents BlkFrm As System.Windows.Forms.GroupBox
    Friend WithEvents BlkLyo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents DesLbl As System.Windows.Forms.Label
    Friend WithEvents BlkLbl As System.Windows.Forms.Label
    Friend WithEvents BlkDes As System.Windows.Forms.Label
    Friend WithEvents AttBar As System.Windows.Forms.ToolStrip
    Friend WithEvents TbrTop As System.Windows.Forms.ToolStripButton
    Friend WithEvents TbrUpp As System.Windows.Forms.ToolStripButton
    Friend WithEvents TbrDnn As System.Windows.Forms.ToolStripButton
    Friend WithEvents TbrBot As System.Windows.Forms.ToolStripButton
    Friend WithEvents AttFrm As System.Windows.Forms.GroupBox
    Friend WithEvents OptFrm As System.Windows.Forms.GroupBox
    Friend WithEvents OptLyo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents RedBlk As System.Windows.Forms.CheckBox
    Friend WithEvents AttAll As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents AttSel As System.Windows.Forms.RadioButton
    Friend WithEvents InsSel As System.Windows.Forms.Button
    Friend WithEvents TagCol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TxtCol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PmtCol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BlkPik As System.Windows.Forms.Button
    Friend WithEvents TbrSrt As System.Windows.Forms.ToolStripButton
    Friend WithEvents TbrRev As System.Windows.Forms.ToolStripButton
End Class
