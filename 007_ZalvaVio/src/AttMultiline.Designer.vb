<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AttMultiline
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
        Me.BlkPik = New System.Windows.Forms.ToolStripButton()
        Me.BlkBar = New System.Windows.Forms.ToolStrip()
        Me.BlkSel = New System.Windows.Forms.ToolStripButton()
        Me.BlkClr = New System.Windows.Forms.ToolStripButton()
        Me.BlkFrm = New System.Windows.Forms.GroupBox()
        Me.BlkPan = New System.Windows.Forms.Panel()
        Me.BlkLst = New System.Windows.Forms.ListBox()
        Me.SngFrm = New System.Windows.Forms.GroupBox()
        Me.SngPan = New System.Windows.Forms.Panel()
        Me.SngLst = New System.Windows.Forms.ListBox()
        Me.MtxPan = New System.Windows.Forms.Panel()
        Me.MtxLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.WidVal = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.WidPik = New System.Windows.Forms.Button()
        Me.SngBar = New System.Windows.Forms.ToolStrip()
        Me.SngSel = New System.Windows.Forms.ToolStripButton()
        Me.SngClr = New System.Windows.Forms.ToolStripButton()
        Me.FrmLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.MulFrm = New System.Windows.Forms.GroupBox()
        Me.MulPan = New System.Windows.Forms.Panel()
        Me.MulLst = New System.Windows.Forms.ListBox()
        Me.MulBar = New System.Windows.Forms.ToolStrip()
        Me.MulSel = New System.Windows.Forms.ToolStripButton()
        Me.MulClr = New System.Windows.Forms.ToolStripButton()
        Me.BtnLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.Accept = New System.Windows.Forms.Button()
        Me.ShoHlp = New System.Windows.Forms.Button()
        Me.Cancel = New System.Windows.Forms.Button()
        Me.BlkBar.SuspendLayout()
        Me.BlkFrm.SuspendLayout()
        Me.BlkPan.SuspendLayout()
        Me.SngFrm.SuspendLayout()
        Me.SngPan.SuspendLayout()
        Me.MtxPan.SuspendLayout()
        Me.MtxLyo.SuspendLayout()
        Me.SngBar.SuspendLayout()
        Me.FrmLyo.SuspendLayout()
        Me.MulFrm.SuspendLayout()
        Me.MulPan.SuspendLayout()
        Me.MulBar.SuspendLayout()
        Me.BtnLyo.SuspendLayout()
        Me.SuspendLayout()
        '
        'BlkPik
        '
        Me.BlkPik.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BlkPik.Image = Global.ZalvaVio.My.Resources.Resources.PICKHOL_DK
        Me.BlkPik.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.BlkPik.Name = "BlkPik"
        Me.BlkPik.Size = New System.Drawing.Size(23, 22)
        Me.BlkPik.Tag = "PICKHOL"
        Me.BlkPik.Text = "Select in Drawing"
        '
        'BlkBar
        '
        Me.BlkBar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.BlkBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BlkPik, Me.BlkSel, Me.BlkClr})
        Me.BlkBar.Location = New System.Drawing.Point(9, 16)
        Me.BlkBar.Name = "BlkBar"
        Me.BlkBar.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.BlkBar.Size = New System.Drawing.Size(155, 25)
        '
        'BlkSel
        '
        Me.BlkSel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BlkSel.Image = Global.ZalvaVio.My.Resources.Resources.CHECK1_DK
        Me.BlkSel.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.BlkSel.Name = "BlkSel"
        Me.BlkSel.Size = New System.Drawing.Size(23, 22)
        Me.BlkSel.Tag = "CHECK1"
        Me.BlkSel.Text = "Select All"
        '
        'BlkClr
        '
        Me.BlkClr.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BlkClr.Image = Global.ZalvaVio.My.Resources.Resources.CHECK0_DK
        Me.BlkClr.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.BlkClr.Name = "BlkClr"
        Me.BlkClr.Size = New System.Drawing.Size(23, 22)
        Me.BlkClr.Tag = "CHECK0"
        Me.BlkClr.Text = "Clear All"
        '
        'BlkFrm
        '
        Me.BlkFrm.BackColor = System.Drawing.SystemColors.Control
        Me.BlkFrm.Controls.Add(Me.BlkPan)
        Me.BlkFrm.Controls.Add(Me.BlkBar)
        Me.BlkFrm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BlkFrm.Location = New System.Drawing.Point(3, 3)
        Me.BlkFrm.Name = "BlkFrm"
        Me.BlkFrm.Padding = New System.Windows.Forms.Padding(9, 3, 9, 6)
        Me.FrmLyo.SetRowSpan(Me.BlkFrm, 2)
        Me.BlkFrm.Size = New System.Drawing.Size(173, 370)
        Me.BlkFrm.Text = "Blocks"
        '
        'BlkPan
        '
        Me.BlkPan.BackColor = System.Drawing.SystemColors.Window
        Me.BlkPan.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.BlkPan.Controls.Add(Me.BlkLst)
        Me.BlkPan.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BlkPan.Location = New System.Drawing.Point(9, 41)
        Me.BlkPan.Name = "BlkPan"
        Me.BlkPan.Size = New System.Drawing.Size(155, 323)
        '
        'BlkLst
        '
        Me.BlkLst.BackColor = System.Drawing.SystemColors.Window
        Me.BlkLst.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.BlkLst.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BlkLst.Location = New System.Drawing.Point(0, 0)
        Me.BlkLst.Name = "BlkLst"
        Me.BlkLst.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.BlkLst.Size = New System.Drawing.Size(151, 319)
        Me.BlkLst.Sorted = True
        '
        'SngFrm
        '
        Me.SngFrm.BackColor = System.Drawing.SystemColors.Control
        Me.SngFrm.Controls.Add(Me.SngPan)
        Me.SngFrm.Controls.Add(Me.MtxPan)
        Me.SngFrm.Controls.Add(Me.SngBar)
        Me.SngFrm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SngFrm.Location = New System.Drawing.Point(182, 3)
        Me.SngFrm.Name = "SngFrm"
        Me.SngFrm.Padding = New System.Windows.Forms.Padding(9, 3, 9, 6)
        Me.SngFrm.Size = New System.Drawing.Size(174, 182)
        Me.SngFrm.Text = "Single Line Tags"
        '
        'SngPan
        '
        Me.SngPan.BackColor = System.Drawing.SystemColors.Window
        Me.SngPan.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SngPan.Controls.Add(Me.SngLst)
        Me.SngPan.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SngPan.Location = New System.Drawing.Point(9, 41)
        Me.SngPan.Name = "SngPan"
        Me.SngPan.Size = New System.Drawing.Size(156, 109)
        '
        'SngLst
        '
        Me.SngLst.BackColor = System.Drawing.SystemColors.Window
        Me.SngLst.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.SngLst.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SngLst.Location = New System.Drawing.Point(0, 0)
        Me.SngLst.Name = "SngLst"
        Me.SngLst.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.SngLst.Size = New System.Drawing.Size(152, 105)
        Me.SngLst.Sorted = True
        '
        'MtxPan
        '
        Me.MtxPan.AutoSize = True
        Me.MtxPan.Controls.Add(Me.MtxLyo)
        Me.MtxPan.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.MtxPan.Location = New System.Drawing.Point(9, 150)
        Me.MtxPan.Name = "MtxPan"
        Me.MtxPan.Size = New System.Drawing.Size(156, 26)
        '
        'MtxLyo
        '
        Me.MtxLyo.AutoSize = True
        Me.MtxLyo.ColumnCount = 3
        Me.MtxLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.MtxLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.MtxLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.MtxLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.MtxLyo.Controls.Add(Me.WidVal, 1, 0)
        Me.MtxLyo.Controls.Add(Me.Label1, 0, 0)
        Me.MtxLyo.Controls.Add(Me.WidPik, 2, 0)
        Me.MtxLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MtxLyo.Location = New System.Drawing.Point(0, 0)
        Me.MtxLyo.Name = "MtxLyo"
        Me.MtxLyo.RowCount = 1
        Me.MtxLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.MtxLyo.Size = New System.Drawing.Size(156, 26)
        '
        'WidVal
        '
        Me.WidVal.AcceptsReturn = True
        Me.WidVal.BackColor = System.Drawing.SystemColors.Window
        Me.WidVal.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.WidVal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WidVal.Location = New System.Drawing.Point(47, 3)
        Me.WidVal.MaxLength = 0
        Me.WidVal.Name = "WidVal"
        Me.WidVal.Size = New System.Drawing.Size(75, 20)
        Me.WidVal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(38, 13)
        Me.Label1.Text = "Width:"
        '
        'WidPik
        '
        Me.WidPik.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.WidPik.BackColor = System.Drawing.SystemColors.Control
        Me.WidPik.Location = New System.Drawing.Point(128, 3)
        Me.WidPik.Name = "WidPik"
        Me.WidPik.Size = New System.Drawing.Size(25, 20)
        Me.WidPik.Text = "<"
        '
        'SngBar
        '
        Me.SngBar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.SngBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SngSel, Me.SngClr})
        Me.SngBar.Location = New System.Drawing.Point(9, 16)
        Me.SngBar.Name = "SngBar"
        Me.SngBar.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.SngBar.Size = New System.Drawing.Size(156, 25)
        '
        'SngSel
        '
        Me.SngSel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SngSel.Image = Global.ZalvaVio.My.Resources.Resources.CHECK1_DK
        Me.SngSel.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.SngSel.Name = "SngSel"
        Me.SngSel.Size = New System.Drawing.Size(23, 22)
        Me.SngSel.Tag = "CHECK1"
        Me.SngSel.Text = "Select All"
        '
        'SngClr
        '
        Me.SngClr.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SngClr.Image = Global.ZalvaVio.My.Resources.Resources.CHECK0_DK
        Me.SngClr.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.SngClr.Name = "SngClr"
        Me.SngClr.Size = New System.Drawing.Size(23, 22)
        Me.SngClr.Tag = "CHECK0"
        Me.SngClr.Text = "Clear All"
        '
        'FrmLyo
        '
        Me.FrmLyo.ColumnCount = 2
        Me.FrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.FrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.FrmLyo.Controls.Add(Me.MulFrm, 1, 1)
        Me.FrmLyo.Controls.Add(Me.BtnLyo, 0, 2)
        Me.FrmLyo.Controls.Add(Me.BlkFrm, 0, 0)
        Me.FrmLyo.Controls.Add(Me.SngFrm, 1, 0)
        Me.FrmLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FrmLyo.Location = New System.Drawing.Point(3, 3)
        Me.FrmLyo.Name = "FrmLyo"
        Me.FrmLyo.RowCount = 3
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.FrmLyo.Size = New System.Drawing.Size(359, 414)
        '
        'MulFrm
        '
        Me.MulFrm.BackColor = System.Drawing.SystemColors.Control
        Me.MulFrm.Controls.Add(Me.MulPan)
        Me.MulFrm.Controls.Add(Me.MulBar)
        Me.MulFrm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MulFrm.Location = New System.Drawing.Point(182, 191)
        Me.MulFrm.Name = "MulFrm"
        Me.MulFrm.Padding = New System.Windows.Forms.Padding(9, 3, 9, 6)
        Me.MulFrm.Size = New System.Drawing.Size(174, 182)
        Me.MulFrm.Text = "Multi Line Tags"
        '
        'MulPan
        '
        Me.MulPan.BackColor = System.Drawing.SystemColors.Window
        Me.MulPan.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.MulPan.Controls.Add(Me.MulLst)
        Me.MulPan.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MulPan.Location = New System.Drawing.Point(9, 41)
        Me.MulPan.Name = "MulPan"
        Me.MulPan.Size = New System.Drawing.Size(156, 135)
        '
        'MulLst
        '
        Me.MulLst.BackColor = System.Drawing.SystemColors.Window
        Me.MulLst.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.MulLst.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MulLst.Location = New System.Drawing.Point(0, 0)
        Me.MulLst.Name = "MulLst"
        Me.MulLst.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.MulLst.Size = New System.Drawing.Size(152, 131)
        Me.MulLst.Sorted = True
        '
        'MulBar
        '
        Me.MulBar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.MulBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MulSel, Me.MulClr})
        Me.MulBar.Location = New System.Drawing.Point(9, 16)
        Me.MulBar.Name = "MulBar"
        Me.MulBar.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.MulBar.Size = New System.Drawing.Size(156, 25)
        '
        'MulSel
        '
        Me.MulSel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.MulSel.Image = Global.ZalvaVio.My.Resources.Resources.CHECK1_DK
        Me.MulSel.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.MulSel.Name = "MulSel"
        Me.MulSel.Size = New System.Drawing.Size(23, 22)
        Me.MulSel.Tag = "CHECK1"
        Me.MulSel.Text = "Select All"
        '
        'MulClr
        '
        Me.MulClr.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.MulClr.Image = Global.ZalvaVio.My.Resources.Resources.CHECK0_DK
        Me.MulClr.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.MulClr.Name = "MulClr"
        Me.MulClr.Size = New System.Drawing.Size(23, 22)
        Me.MulClr.Tag = "CHECK0"
        Me.MulClr.Text = "Clear All"
        '
        'BtnLyo
        '
        Me.BtnLyo.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.BtnLyo.ColumnCount = 3
        Me.FrmLyo.SetColumnSpan(Me.BtnLyo, 2)
        Me.BtnLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.BtnLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.BtnLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.BtnLyo.Controls.Add(Me.Accept, 0, 0)
        Me.BtnLyo.Controls.Add(Me.ShoHlp, 2, 0)
        Me.BtnLyo.Controls.Add(Me.Cancel, 1, 0)
        Me.BtnLyo.Location = New System.Drawing.Point(55, 379)
        Me.BtnLyo.Name = "BtnLyo"
        Me.BtnLyo.RowCount = 1
        Me.BtnLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.BtnLyo.Size = New System.Drawing.Size(249, 32)
        '
        'Accept
        '
        Me.Accept.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Accept.BackColor = System.Drawing.SystemColors.Control
        Me.Accept.Location = New System.Drawing.Point(3, 3)
        Me.Accept.Name = "Accept"
        Me.Accept.Size = New System.Drawing.Size(77, 26)
        Me.Accept.Text = "OK"
        '
        'ShoHlp
        '
        Me.ShoHlp.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ShoHlp.BackColor = System.Drawing.SystemColors.Control
        Me.ShoHlp.Location = New System.Drawing.Point(169, 3)
        Me.ShoHlp.Name = "ShoHlp"
        Me.ShoHlp.Size = New System.Drawing.Size(77, 26)
        Me.ShoHlp.Text = "Help"
        '
        'Cancel
        '
        Me.Cancel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Cancel.BackColor = System.Drawing.SystemColors.Control
        Me.Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel.Location = New System.Drawing.Point(86, 3)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(77, 26)
        Me.Cancel.Text = "Cancel"
        '
        'AttMultiline
        '
        Me.AcceptButton = Me.Accept
        Me.CancelButton = Me.Cancel
        Me.ClientSize = New System.Drawing.Size(365, 420)
        Me.Controls.Add(Me.FrmLyo)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(250, 300)
        Me.Name = "AttMultiline"
        Me.Padding = New System.Windows.Forms.Padding(3)
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ZalvaVio Attribute Multiline"
        Me.BlkBar.ResumeLayout(False)
        Me.BlkBar.PerformLayout()
        Me.BlkFrm.ResumeLayout(False)
        Me.BlkFrm.PerformLayout()
        Me.BlkPan.ResumeLayout(False)
        Me.SngFrm.ResumeLayout(False)
        Me.SngFrm.PerformLayout()
        Me.SngPan.ResumeLayout(False)
        Me.MtxPan.ResumeLayout(False)
        Me.MtxPan.PerformLayout()
        Me.MtxLyo.ResumeLayout(False)
        Me.MtxLyo.PerformLayout()
        Me.SngBar.ResumeLayout(False)
        Me.SngBar.PerformLayout()
        Me.FrmLyo.ResumeLayout(False)
        Me.MulFrm.ResumeLayout(False)
        Me.MulFrm.PerformLayout()
        Me.MulPan.ResumeLayout(False)
        Me.MulBar.ResumeLayout(False)
        Me.MulBar.PerformLayout()
        Me.BtnLyo.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BlkPik As System.Windows.Forms.ToolStripButton
    Friend WithEvents BlkBar As System.Windows.Forms.ToolStrip
    Friend WithEvents BlkSel As System.Windows.Forms.ToolStripButton
    Friend WithEvents BlkClr As System.Windows.Forms.ToolStripButton
    Public WithEvents BlkFrm As System.Windows.Forms.GroupBox
    Public WithEvents BlkLst As System.Windows.Forms.ListBox
    Public WithEvents SngFrm As System.Windows.Forms.GroupBox
    Public WithEvents SngLst As System.Windows.Forms.ListBox
    Friend WithEvents SngBar As System.Windows.Forms.ToolStrip
    Friend WithEvents SngSel As System.Windows.Forms.ToolStripButton
    Friend WithEvents SngClr As System.Windows.Forms.ToolStripButton
    Friend WithEvents FrmLyo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents BtnLyo As System.Windows.Forms.TableLayoutPanel
    Public WithEvents Accept As System.Windows.Forms.Button
    Public WithEvents ShoHlp As System.Windows.Forms.Button
    Public WithEvents Cancel As System.Windows.Forms.Button
    Public WithEvents MulFrm As System.Windows.Forms.GroupBox
    Public WithEvents MulLst As System.Windows.Forms.ListBox
    Friend WithEvents MulBar As System.Windows.Forms.ToolStrip
    Friend WithEvents MulSel As System.Windows.Forms.ToolStripButton
    Friend WithEvents MulClr As System.Windows.Forms.ToolStripButton
    Friend WithEvents MtxPan As System.Windows.Forms.Panel
    Friend WithEvents MtxLyo As System.Windows.Forms.TableLayoutPanel
    Public WithEvents WidVal As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents WidPik As System.Windows.Forms.Button
    Friend WithEvents SngPan As System.Windows.Forms.Panel
    Friend WithEvents MulPan As System.Windows.Forms.Panel
    Friend WithEvents BlkPan As System.Windows.Forms.Panel
End Class
