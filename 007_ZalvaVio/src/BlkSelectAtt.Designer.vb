<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BlkSelectAtt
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
    Me.FndVal = New System.Windows.Forms.TextBox()
    Me.MatFrm = New System.Windows.Forms.GroupBox()
    Me.MatLyo = New System.Windows.Forms.TableLayoutPanel()
    Me.OptLst = New System.Windows.Forms.ComboBox()
    Me.PrcClr = New System.Windows.Forms.Button()
    Me.PrcAdd = New System.Windows.Forms.Button()
    Me.PrcGrd = New System.Windows.Forms.DataGridView()
    Me._Blocks = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me._Tags = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me._Factor = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me._Value = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.MakGrp = New System.Windows.Forms.Button()
    Me.TagLst = New System.Windows.Forms.ListBox()
    Me.MakSel = New System.Windows.Forms.Button()
    Me.BlkLst = New System.Windows.Forms.ListBox()
    Me.BlkFrm = New System.Windows.Forms.GroupBox()
    Me.BlkBar = New System.Windows.Forms.ToolStrip()
    Me.BlkPik = New System.Windows.Forms.ToolStripButton()
    Me.BlkSel = New System.Windows.Forms.ToolStripButton()
    Me.BlkClr = New System.Windows.Forms.ToolStripButton()
    Me.TagFrm = New System.Windows.Forms.GroupBox()
    Me.TagBar = New System.Windows.Forms.ToolStrip()
    Me.TagSel = New System.Windows.Forms.ToolStripButton()
    Me.TagClr = New System.Windows.Forms.ToolStripButton()
    Me.Help = New System.Windows.Forms.Button()
    Me.FrmLyo = New System.Windows.Forms.TableLayoutPanel()
    Me.BtnLyo = New System.Windows.Forms.TableLayoutPanel()
    Me.MatFrm.SuspendLayout()
    Me.MatLyo.SuspendLayout()
    Me.BlkFrm.SuspendLayout()
    Me.BlkBar.SuspendLayout()
    Me.TagFrm.SuspendLayout()
    Me.TagBar.SuspendLayout()
    Me.FrmLyo.SuspendLayout()
    Me.BtnLyo.SuspendLayout()
    Me.SuspendLayout()
    '
    'FndVal
    '
    Me.FndVal.AcceptsReturn = True
    Me.FndVal.BackColor = System.Drawing.SystemColors.Window
    Me.FndVal.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.FndVal.Dock = System.Windows.Forms.DockStyle.Fill
    Me.FndVal.Location = New System.Drawing.Point(63, 141)
    Me.FndVal.MaxLength = 0
    Me.FndVal.Name = "FndVal"
    Me.FndVal.Size = New System.Drawing.Size(273, 20)
    '
    'MatFrm
    '
    Me.MatFrm.BackColor = System.Drawing.SystemColors.Control
    Me.FrmLyo.SetColumnSpan(Me.MatFrm, 2)
    Me.MatFrm.Controls.Add(Me.MatLyo)
    Me.MatFrm.Dock = System.Windows.Forms.DockStyle.Fill
    Me.MatFrm.Location = New System.Drawing.Point(3, 199)
    Me.MatFrm.Name = "MatFrm"
    Me.MatFrm.Padding = New System.Windows.Forms.Padding(6, 3, 6, 6)
    Me.MatFrm.Size = New System.Drawing.Size(481, 190)
    Me.MatFrm.Text = "Match List"
    '
    'MatLyo
    '
    Me.MatLyo.ColumnCount = 4
    Me.MatLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
    Me.MatLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
    Me.MatLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 65.0!))
    Me.MatLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 65.0!))
    Me.MatLyo.Controls.Add(Me.OptLst, 0, 1)
    Me.MatLyo.Controls.Add(Me.FndVal, 1, 1)
    Me.MatLyo.Controls.Add(Me.PrcClr, 3, 1)
    Me.MatLyo.Controls.Add(Me.PrcAdd, 2, 1)
    Me.MatLyo.Controls.Add(Me.PrcGrd, 0, 0)
    Me.MatLyo.Dock = System.Windows.Forms.DockStyle.Fill
    Me.MatLyo.Location = New System.Drawing.Point(6, 16)
    Me.MatLyo.Margin = New System.Windows.Forms.Padding(0)
    Me.MatLyo.Name = "MatLyo"
    Me.MatLyo.RowCount = 2
    Me.MatLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
    Me.MatLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
    Me.MatLyo.Size = New System.Drawing.Size(469, 168)
    '
    'OptLst
    '
    Me.OptLst.BackColor = System.Drawing.SystemColors.Window
    Me.OptLst.Dock = System.Windows.Forms.DockStyle.Fill
    Me.OptLst.Location = New System.Drawing.Point(3, 141)
    Me.OptLst.Name = "OptLst"
    Me.OptLst.Size = New System.Drawing.Size(54, 21)
    '
    'PrcClr
    '
    Me.PrcClr.BackColor = System.Drawing.SystemColors.Control
    Me.PrcClr.Dock = System.Windows.Forms.DockStyle.Fill
    Me.PrcClr.Location = New System.Drawing.Point(407, 141)
    Me.PrcClr.Name = "PrcClr"
    Me.PrcClr.Size = New System.Drawing.Size(59, 24)
    Me.PrcClr.Text = "Clear"
    '
    'PrcAdd
    '
    Me.PrcAdd.BackColor = System.Drawing.SystemColors.Control
    Me.PrcAdd.Dock = System.Windows.Forms.DockStyle.Fill
    Me.PrcAdd.Location = New System.Drawing.Point(342, 141)
    Me.PrcAdd.Name = "PrcAdd"
    Me.PrcAdd.Size = New System.Drawing.Size(59, 24)
    Me.PrcAdd.Text = "Add"
    '
    'PrcGrd
    '
    Me.PrcGrd.AllowUserToAddRows = False
    Me.PrcGrd.AllowUserToDeleteRows = False
    Me.PrcGrd.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.PrcGrd.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
    Me.PrcGrd.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me._Blocks, Me._Tags, Me._Factor, Me._Value})
    Me.MatLyo.SetColumnSpan(Me.PrcGrd, 4)
    Me.PrcGrd.Dock = System.Windows.Forms.DockStyle.Fill
    Me.PrcGrd.Location = New System.Drawing.Point(3, 3)
    Me.PrcGrd.Name = "PrcGrd"
    Me.PrcGrd.ReadOnly = True
    Me.PrcGrd.RowHeadersVisible = False
    Me.PrcGrd.RowTemplate.DefaultCellStyle.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.PrcGrd.Size = New System.Drawing.Size(463, 132)
    '
    '_Blocks
    '
    Me._Blocks.HeaderText = "Blocks"
    Me._Blocks.Name = "_Blocks"
    Me._Blocks.ReadOnly = True
    '
    '_Tags
    '
    Me._Tags.HeaderText = "Tags"
    Me._Tags.Name = "_Tags"
    Me._Tags.ReadOnly = True
    '
    '_Factor
    '
    Me._Factor.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
    Me._Factor.HeaderText = "Factor"
    Me._Factor.Name = "_Factor"
    Me._Factor.ReadOnly = True
    Me._Factor.Width = 62
    '
    '_Value
    '
    Me._Value.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
    Me._Value.HeaderText = "Value"
    Me._Value.Name = "_Value"
    Me._Value.ReadOnly = True
    '
    'MakGrp
    '
    Me.MakGrp.BackColor = System.Drawing.SystemColors.Control
    Me.MakGrp.Dock = System.Windows.Forms.DockStyle.Fill
    Me.MakGrp.Location = New System.Drawing.Point(108, 3)
    Me.MakGrp.Name = "MakGrp"
    Me.MakGrp.Size = New System.Drawing.Size(99, 26)
    Me.MakGrp.Text = "Group"
    '
    'TagLst
    '
    Me.TagLst.BackColor = System.Drawing.SystemColors.Window
    Me.TagLst.Dock = System.Windows.Forms.DockStyle.Fill
    Me.TagLst.Location = New System.Drawing.Point(9, 41)
    Me.TagLst.Name = "TagLst"
    Me.TagLst.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
    Me.TagLst.Size = New System.Drawing.Size(220, 143)
    Me.TagLst.Sorted = True
    '
    'MakSel
    '
    Me.MakSel.BackColor = System.Drawing.SystemColors.Control
    Me.MakSel.Dock = System.Windows.Forms.DockStyle.Fill
    Me.MakSel.Location = New System.Drawing.Point(3, 3)
    Me.MakSel.Name = "MakSel"
    Me.MakSel.Size = New System.Drawing.Size(99, 26)
    Me.MakSel.Text = "Select"
    '
    'BlkLst
    '
    Me.BlkLst.BackColor = System.Drawing.SystemColors.Window
    Me.BlkLst.Dock = System.Windows.Forms.DockStyle.Fill
    Me.BlkLst.Location = New System.Drawing.Point(9, 41)
    Me.BlkLst.Name = "BlkLst"
    Me.BlkLst.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
    Me.BlkLst.Size = New System.Drawing.Size(219, 143)
    Me.BlkLst.Sorted = True
    '
    'BlkFrm
    '
    Me.BlkFrm.BackColor = System.Drawing.SystemColors.Control
    Me.BlkFrm.Controls.Add(Me.BlkLst)
    Me.BlkFrm.Controls.Add(Me.BlkBar)
    Me.BlkFrm.Dock = System.Windows.Forms.DockStyle.Fill
    Me.BlkFrm.Location = New System.Drawing.Point(3, 3)
    Me.BlkFrm.Name = "BlkFrm"
    Me.BlkFrm.Padding = New System.Windows.Forms.Padding(9, 3, 9, 6)
    Me.BlkFrm.Size = New System.Drawing.Size(237, 190)
    Me.BlkFrm.Text = "Blocks"
    '
    'BlkBar
    '
    Me.BlkBar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
    Me.BlkBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BlkPik, Me.BlkSel, Me.BlkClr})
    Me.BlkBar.Location = New System.Drawing.Point(9, 16)
    Me.BlkBar.Name = "BlkBar"
    Me.BlkBar.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
    Me.BlkBar.Size = New System.Drawing.Size(219, 25)
    '
    'BlkPik
    '
    Me.BlkPik.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
    Me.BlkPik.Image = Global.ZalvaVio.My.Resources.Resources.PICKHOL_LT
    Me.BlkPik.ImageTransparentColor = System.Drawing.Color.Transparent
    Me.BlkPik.Name = "BlkPik"
    Me.BlkPik.Size = New System.Drawing.Size(23, 22)
    Me.BlkPik.Tag = "PICK"
    Me.BlkPik.Text = "Select in Drawing"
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
    'TagFrm
    '
    Me.TagFrm.BackColor = System.Drawing.SystemColors.Control
    Me.TagFrm.Controls.Add(Me.TagLst)
    Me.TagFrm.Controls.Add(Me.TagBar)
    Me.TagFrm.Dock = System.Windows.Forms.DockStyle.Fill
    Me.TagFrm.Location = New System.Drawing.Point(246, 3)
    Me.TagFrm.Name = "TagFrm"
    Me.TagFrm.Padding = New System.Windows.Forms.Padding(9, 3, 9, 6)
    Me.TagFrm.Size = New System.Drawing.Size(238, 190)
    Me.TagFrm.Text = "Tags"
    '
    'TagBar
    '
    Me.TagBar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
    Me.TagBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TagSel, Me.TagClr})
    Me.TagBar.Location = New System.Drawing.Point(9, 16)
    Me.TagBar.Name = "TagBar"
    Me.TagBar.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
    Me.TagBar.Size = New System.Drawing.Size(220, 25)
    '
    'TagSel
    '
    Me.TagSel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
    Me.TagSel.Image = Global.ZalvaVio.My.Resources.Resources.CHECK1_DK
    Me.TagSel.ImageTransparentColor = System.Drawing.Color.Transparent
    Me.TagSel.Name = "TagSel"
    Me.TagSel.Size = New System.Drawing.Size(23, 22)
    Me.TagSel.Tag = "CHECK1"
    Me.TagSel.Text = "Select All"
    '
    'TagClr
    '
    Me.TagClr.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
    Me.TagClr.Image = Global.ZalvaVio.My.Resources.Resources.CHECK0_DK
    Me.TagClr.ImageTransparentColor = System.Drawing.Color.Transparent
    Me.TagClr.Name = "TagClr"
    Me.TagClr.Size = New System.Drawing.Size(23, 22)
    Me.TagClr.Tag = "CHECK0"
    Me.TagClr.Text = "Clear All"
    '
    'Help
    '
    Me.Help.BackColor = System.Drawing.SystemColors.Control
    Me.Help.Dock = System.Windows.Forms.DockStyle.Fill
    Me.Help.Location = New System.Drawing.Point(213, 3)
    Me.Help.Name = "Help"
    Me.Help.Size = New System.Drawing.Size(101, 26)
    Me.Help.Text = "Help"
    '
    'FrmLyo
    '
    Me.FrmLyo.ColumnCount = 2
    Me.FrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
    Me.FrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
    Me.FrmLyo.Controls.Add(Me.BtnLyo, 0, 2)
    Me.FrmLyo.Controls.Add(Me.BlkFrm, 0, 0)
    Me.FrmLyo.Controls.Add(Me.MatFrm, 0, 1)
    Me.FrmLyo.Controls.Add(Me.TagFrm, 1, 0)
    Me.FrmLyo.Dock = System.Windows.Forms.DockStyle.Fill
    Me.FrmLyo.Location = New System.Drawing.Point(3, 3)
    Me.FrmLyo.Name = "FrmLyo"
    Me.FrmLyo.RowCount = 3
    Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
    Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
    Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 38.0!))
    Me.FrmLyo.Size = New System.Drawing.Size(487, 431)
    '
    'BtnLyo
    '
    Me.BtnLyo.Anchor = System.Windows.Forms.AnchorStyles.Top
    Me.BtnLyo.ColumnCount = 3
    Me.FrmLyo.SetColumnSpan(Me.BtnLyo, 2)
    Me.BtnLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
    Me.BtnLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
    Me.BtnLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
    Me.BtnLyo.Controls.Add(Me.MakSel, 0, 0)
    Me.BtnLyo.Controls.Add(Me.MakGrp, 1, 0)
    Me.BtnLyo.Controls.Add(Me.Help, 2, 0)
    Me.BtnLyo.Location = New System.Drawing.Point(85, 395)
    Me.BtnLyo.Name = "BtnLyo"
    Me.BtnLyo.RowCount = 1
    Me.BtnLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
    Me.BtnLyo.Size = New System.Drawing.Size(317, 32)
    '
    'BlkSelectAtt
    '
    Me.ClientSize = New System.Drawing.Size(493, 437)
    Me.Controls.Add(Me.FrmLyo)
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "BlkSelectAtt"
    Me.Padding = New System.Windows.Forms.Padding(3)
    Me.ShowIcon = False
    Me.ShowInTaskbar = False
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
    Me.Text = "ZalvaVio Block Select by Attributes"
    Me.MatFrm.ResumeLayout(False)
    Me.MatLyo.ResumeLayout(False)
    Me.MatLyo.PerformLayout()
    Me.BlkFrm.ResumeLayout(False)
    Me.BlkFrm.PerformLayout()
    Me.BlkBar.ResumeLayout(False)
    Me.BlkBar.PerformLayout()
    Me.TagFrm.ResumeLayout(False)
    Me.TagFrm.PerformLayout()
    Me.TagBar.ResumeLayout(False)
    Me.TagBar.PerformLayout()
    Me.FrmLyo.ResumeLayout(False)
    Me.BtnLyo.ResumeLayout(False)
    Me.ResumeLayout(False)

End Sub
  Public WithEvents FndVal As TextBox
  Public WithEvents MatFrm As GroupBox
  Friend WithEvents FrmLyo As TableLayoutPanel
  Friend WithEvents BtnLyo As TableLayoutPanel
  Public WithEvents MakSel As Button
  Public WithEvents MakGrp As Button
  Public WithEvents Help As Button
  Public WithEvents BlkFrm As GroupBox
  Public WithEvents BlkLst As ListBox
  Public WithEvents TagFrm As GroupBox
  Public WithEvents TagLst As ListBox
  Public WithEvents PrcAdd As Button
  Public WithEvents PrcClr As Button
  Public WithEvents OptLst As ComboBox
  Friend WithEvents MatLyo As TableLayoutPanel
  Friend WithEvents PrcGrd As DataGridView
  Friend WithEvents BlkBar As ToolStrip
  Friend WithEvents BlkSel As ToolStripButton
  Friend WithEvents BlkClr As ToolStripButton
  Friend WithEvents BlkPik As ToolStripButton
  Friend WithEvents TagBar As ToolStrip
  Friend WithEvents TagSel As ToolStripButton
  Friend WithEvents TagClr As ToolStripButton
  Friend WithEvents _Blocks As DataGridViewTextBoxColumn
  Friend WithEvents _Tags As DataGridViewTextBoxColumn
  Friend WithEvents _Factor As DataGridViewTextBoxColumn
  Friend WithEvents _Value As DataGridViewTextBoxColumn
End Class
