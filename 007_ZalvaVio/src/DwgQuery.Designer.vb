<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DwgQuery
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
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.ElevMaxLabel = New System.Windows.Forms.Label()
        Me.Frame3 = New System.Windows.Forms.GroupBox()
        Me.ObjLst = New System.Windows.Forms.CheckedListBox()
        Me.ObjAll = New System.Windows.Forms.Button()
        Me.ObjNon = New System.Windows.Forms.Button()
        Me.ObjRes = New System.Windows.Forms.CheckBox()
        Me.ElvMin = New System.Windows.Forms.TextBox()
        Me.ElvMax = New System.Windows.Forms.TextBox()
        Me.ElevMinLabel = New System.Windows.Forms.Label()
        Me.LimTyp = New System.Windows.Forms.ComboBox()
        Me.LayLst = New System.Windows.Forms.CheckedListBox()
        Me.LayScn = New System.Windows.Forms.Button()
        Me.LayRes = New System.Windows.Forms.CheckBox()
        Me.LayAll = New System.Windows.Forms.Button()
        Me.LayNon = New System.Windows.Forms.Button()
        Me.Frame6 = New System.Windows.Forms.GroupBox()
        Me.Frame5 = New System.Windows.Forms.GroupBox()
        Me.LimLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.FrmLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.BtnLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.ShoHlp = New System.Windows.Forms.Button()
        Me.Cancel = New System.Windows.Forms.Button()
        Me.Accept = New System.Windows.Forms.Button()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.PrcGrd = New System.Windows.Forms.DataGridView()
        Me.FilNam = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ProBar = New System.Windows.Forms.ToolStrip()
        Me.TbrNew = New System.Windows.Forms.ToolStripButton()
        Me.TbrAdd = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.TbrDel = New System.Windows.Forms.ToolStripButton()
        Me.TbrMup = New System.Windows.Forms.ToolStripButton()
        Me.TbrMdn = New System.Windows.Forms.ToolStripButton()
        Me.Frame3.SuspendLayout
        Me.Frame6.SuspendLayout
        Me.Frame5.SuspendLayout
        Me.LimLyo.SuspendLayout
        Me.FrmLyo.SuspendLayout
        Me.BtnLyo.SuspendLayout
        Me.Frame1.SuspendLayout
        Me.ProBar.SuspendLayout
        Me.SuspendLayout
        '
        'ElevMaxLabel
        '
        Me.ElevMaxLabel.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.ElevMaxLabel.AutoSize = true
        Me.ElevMaxLabel.BackColor = System.Drawing.SystemColors.Control
        Me.ElevMaxLabel.Location = New System.Drawing.Point(3, 60)
        Me.ElevMaxLabel.Name = "ElevMaxLabel"
        Me.ElevMaxLabel.Size = New System.Drawing.Size(48, 13)
        Me.ElevMaxLabel.Text = "Elv Max:"
        Me.ElevMaxLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3.Controls.Add(Me.ObjLst)
        Me.Frame3.Controls.Add(Me.ObjAll)
        Me.Frame3.Controls.Add(Me.ObjNon)
        Me.Frame3.Controls.Add(Me.ObjRes)
        Me.Frame3.Location = New System.Drawing.Point(3, 173)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Size = New System.Drawing.Size(140, 152)
        Me.Frame3.Text = "Object Types"
        '
        'ObjLst
        '
        Me.ObjLst.BackColor = System.Drawing.SystemColors.Window
        Me.ObjLst.Items.AddRange(New Object() {"Arc", "BlockReference", "Circle", "DBPoint", "DBText", "Dimension", "Ellipse", "Face", "Hatch", "Image", "Leader", "Line", "MLeader", "Mline", "MText", "PolyFaceMesh", "PolygonMesh", "Polyline", "Polyline2d", "Polyline3d", "Ray", "Region", "Solid", "Solid3d", "Spline", "Xline"})
        Me.ObjLst.Location = New System.Drawing.Point(9, 35)
        Me.ObjLst.Name = "ObjLst"
        Me.ObjLst.Size = New System.Drawing.Size(120, 79)
        Me.ObjLst.Sorted = true
        '
        'ObjAll
        '
        Me.ObjAll.BackColor = System.Drawing.SystemColors.Control
        Me.ObjAll.Location = New System.Drawing.Point(9, 120)
        Me.ObjAll.Name = "ObjAll"
        Me.ObjAll.Size = New System.Drawing.Size(60, 24)
        Me.ObjAll.Text = "Select All"
        '
        'ObjNon
        '
        Me.ObjNon.BackColor = System.Drawing.SystemColors.Control
        Me.ObjNon.Location = New System.Drawing.Point(69, 120)
        Me.ObjNon.Name = "ObjNon"
        Me.ObjNon.Size = New System.Drawing.Size(60, 24)
        Me.ObjNon.Text = "Clear All"
        '
        'ObjRes
        '
        Me.ObjRes.AutoSize = true
        Me.ObjRes.BackColor = System.Drawing.SystemColors.Control
        Me.ObjRes.Location = New System.Drawing.Point(9, 16)
        Me.ObjRes.Name = "ObjRes"
        Me.ObjRes.Size = New System.Drawing.Size(62, 17)
        Me.ObjRes.Text = "Restrict"
        '
        'ElvMin
        '
        Me.ElvMin.AcceptsReturn = true
        Me.ElvMin.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.ElvMin.BackColor = System.Drawing.SystemColors.Window
        Me.ElvMin.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.ElvMin.Location = New System.Drawing.Point(57, 30)
        Me.ElvMin.MaxLength = 0
        Me.ElvMin.Name = "ElvMin"
        Me.ElvMin.Size = New System.Drawing.Size(68, 20)
        '
        'ElvMax
        '
        Me.ElvMax.AcceptsReturn = true
        Me.ElvMax.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.ElvMax.BackColor = System.Drawing.SystemColors.Window
        Me.ElvMax.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.ElvMax.Location = New System.Drawing.Point(57, 56)
        Me.ElvMax.MaxLength = 0
        Me.ElvMax.Name = "ElvMax"
        Me.ElvMax.Size = New System.Drawing.Size(68, 20)
        '
        'ElevMinLabel
        '
        Me.ElevMinLabel.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.ElevMinLabel.AutoSize = true
        Me.ElevMinLabel.BackColor = System.Drawing.SystemColors.Control
        Me.ElevMinLabel.Location = New System.Drawing.Point(6, 33)
        Me.ElevMinLabel.Name = "ElevMinLabel"
        Me.ElevMinLabel.Size = New System.Drawing.Size(45, 13)
        Me.ElevMinLabel.Text = "Elv Min:"
        Me.ElevMinLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LimTyp
        '
        Me.LimTyp.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.LimTyp.BackColor = System.Drawing.SystemColors.Window
        Me.LimTyp.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.LimTyp.Location = New System.Drawing.Point(57, 3)
        Me.LimTyp.Name = "LimTyp"
        Me.LimTyp.Size = New System.Drawing.Size(68, 21)
        '
        'LayLst
        '
        Me.LayLst.BackColor = System.Drawing.SystemColors.Window
        Me.LayLst.Location = New System.Drawing.Point(9, 34)
        Me.LayLst.Name = "LayLst"
        Me.LayLst.Size = New System.Drawing.Size(306, 214)
        '
        'LayScn
        '
        Me.LayScn.BackColor = System.Drawing.SystemColors.Control
        Me.LayScn.Location = New System.Drawing.Point(77, 9)
        Me.LayScn.Name = "LayScn"
        Me.LayScn.Size = New System.Drawing.Size(68, 24)
        Me.LayScn.Text = "Scan Files"
        '
        'LayRes
        '
        Me.LayRes.AutoSize = true
        Me.LayRes.BackColor = System.Drawing.SystemColors.Control
        Me.LayRes.Location = New System.Drawing.Point(9, 16)
        Me.LayRes.Name = "LayRes"
        Me.LayRes.Size = New System.Drawing.Size(62, 17)
        Me.LayRes.Text = "Restrict"
        '
        'LayAll
        '
        Me.LayAll.BackColor = System.Drawing.SystemColors.Control
        Me.LayAll.Location = New System.Drawing.Point(184, 9)
        Me.LayAll.Name = "LayAll"
        Me.LayAll.Size = New System.Drawing.Size(62, 24)
        Me.LayAll.Text = "Select All"
        '
        'LayNon
        '
        Me.LayNon.BackColor = System.Drawing.SystemColors.Control
        Me.LayNon.Location = New System.Drawing.Point(248, 9)
        Me.LayNon.Name = "LayNon"
        Me.LayNon.Size = New System.Drawing.Size(67, 24)
        Me.LayNon.Text = "Clear All"
        '
        'Frame6
        '
        Me.Frame6.BackColor = System.Drawing.SystemColors.Control
        Me.Frame6.Controls.Add(Me.LayLst)
        Me.Frame6.Controls.Add(Me.LayScn)
        Me.Frame6.Controls.Add(Me.LayRes)
        Me.Frame6.Controls.Add(Me.LayAll)
        Me.Frame6.Controls.Add(Me.LayNon)
        Me.Frame6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Frame6.Location = New System.Drawing.Point(149, 173)
        Me.Frame6.Name = "Frame6"
        Me.FrmLyo.SetRowSpan(Me.Frame6, 2)
        Me.Frame6.Size = New System.Drawing.Size(325, 260)
        Me.Frame6.Text = "Layers"
        '
        'Frame5
        '
        Me.Frame5.BackColor = System.Drawing.SystemColors.Control
        Me.Frame5.Controls.Add(Me.LimLyo)
        Me.Frame5.Location = New System.Drawing.Point(3, 331)
        Me.Frame5.Name = "Frame5"
        Me.Frame5.Padding = New System.Windows.Forms.Padding(6, 3, 6, 6)
        Me.Frame5.Size = New System.Drawing.Size(140, 102)
        Me.Frame5.Text = "Limits"
        '
        'LimLyo
        '
        Me.LimLyo.ColumnCount = 2
        Me.LimLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.LimLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100!))
        Me.LimLyo.Controls.Add(Me.ElvMax, 1, 2)
        Me.LimLyo.Controls.Add(Me.ElevMaxLabel, 0, 2)
        Me.LimLyo.Controls.Add(Me.ElevMinLabel, 0, 1)
        Me.LimLyo.Controls.Add(Me.Label1, 0, 0)
        Me.LimLyo.Controls.Add(Me.ElvMin, 1, 1)
        Me.LimLyo.Controls.Add(Me.LimTyp, 1, 0)
        Me.LimLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LimLyo.Location = New System.Drawing.Point(6, 16)
        Me.LimLyo.Name = "LimLyo"
        Me.LimLyo.RowCount = 3
        Me.LimLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.LimLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.LimLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.LimLyo.Size = New System.Drawing.Size(128, 80)
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label1.AutoSize = true
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Location = New System.Drawing.Point(15, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(36, 13)
        Me.Label1.Text = "Apply:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'FrmLyo
        '
        Me.FrmLyo.ColumnCount = 2
        Me.FrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.FrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100!))
        Me.FrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.FrmLyo.Controls.Add(Me.BtnLyo, 0, 3)
        Me.FrmLyo.Controls.Add(Me.Frame6, 1, 1)
        Me.FrmLyo.Controls.Add(Me.Frame3, 0, 1)
        Me.FrmLyo.Controls.Add(Me.Frame1, 0, 0)
        Me.FrmLyo.Controls.Add(Me.Frame5, 0, 2)
        Me.FrmLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FrmLyo.Location = New System.Drawing.Point(3, 3)
        Me.FrmLyo.Name = "FrmLyo"
        Me.FrmLyo.RowCount = 4
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100!))
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20!))
        Me.FrmLyo.Size = New System.Drawing.Size(477, 474)
        '
        'BtnLyo
        '
        Me.BtnLyo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom),System.Windows.Forms.AnchorStyles)
        Me.BtnLyo.ColumnCount = 3
        Me.FrmLyo.SetColumnSpan(Me.BtnLyo, 3)
        Me.BtnLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.BtnLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.BtnLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.BtnLyo.Controls.Add(Me.ShoHlp, 2, 0)
        Me.BtnLyo.Controls.Add(Me.Cancel, 1, 0)
        Me.BtnLyo.Controls.Add(Me.Accept, 0, 0)
        Me.BtnLyo.Location = New System.Drawing.Point(81, 439)
        Me.BtnLyo.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.BtnLyo.Name = "BtnLyo"
        Me.BtnLyo.RowCount = 1
        Me.BtnLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100!))
        Me.BtnLyo.Size = New System.Drawing.Size(314, 35)
        '
        'ShoHlp
        '
        Me.ShoHlp.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ShoHlp.Location = New System.Drawing.Point(211, 3)
        Me.ShoHlp.Name = "ShoHlp"
        Me.ShoHlp.Size = New System.Drawing.Size(100, 29)
        Me.ShoHlp.Text = "Help ..."
        '
        'Cancel
        '
        Me.Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Cancel.Location = New System.Drawing.Point(107, 3)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(98, 29)
        Me.Cancel.Text = "Cancel"
        '
        'Accept
        '
        Me.Accept.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Accept.Location = New System.Drawing.Point(3, 3)
        Me.Accept.Name = "Accept"
        Me.Accept.Size = New System.Drawing.Size(98, 29)
        Me.Accept.Text = "OK"
        '
        'Frame1
        '
        Me.FrmLyo.SetColumnSpan(Me.Frame1, 2)
        Me.Frame1.Controls.Add(Me.PrcGrd)
        Me.Frame1.Controls.Add(Me.ProBar)
        Me.Frame1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Frame1.Location = New System.Drawing.Point(3, 3)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(6, 3, 6, 6)
        Me.Frame1.Size = New System.Drawing.Size(471, 164)
        Me.Frame1.Text = "Process Files"
        '
        'PrcGrd
        '
        Me.PrcGrd.AllowDrop = true
        Me.PrcGrd.AllowUserToAddRows = false
        Me.PrcGrd.AllowUserToDeleteRows = false
        Me.PrcGrd.AllowUserToResizeRows = false
        Me.PrcGrd.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PrcGrd.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.PrcGrd.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.FilNam})
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.PrcGrd.DefaultCellStyle = DataGridViewCellStyle2
        Me.PrcGrd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PrcGrd.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.PrcGrd.Location = New System.Drawing.Point(6, 42)
        Me.PrcGrd.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.PrcGrd.MultiSelect = false
        Me.PrcGrd.Name = "PrcGrd"
        Me.PrcGrd.ReadOnly = true
        Me.PrcGrd.RowHeadersVisible = false
        Me.PrcGrd.RowHeadersWidth = 18
        Me.PrcGrd.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.PrcGrd.Size = New System.Drawing.Size(459, 116)
        '
        'FilNam
        '
        Me.FilNam.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.FilNam.FillWeight = 199.2745!
        Me.FilNam.HeaderText = "File Name"
        Me.FilNam.Name = "FilNam"
        Me.FilNam.ReadOnly = true
        '
        'ProBar
        '
        Me.ProBar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ProBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TbrNew, Me.TbrAdd, Me.ToolStripSeparator1, Me.TbrDel, Me.TbrMup, Me.TbrMdn})
        Me.ProBar.Location = New System.Drawing.Point(6, 16)
        Me.ProBar.Name = "ProBar"
        Me.ProBar.Padding = New System.Windows.Forms.Padding(0, 0, 0, 3)
        Me.ProBar.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ProBar.Size = New System.Drawing.Size(459, 26)
        '
        'TbrNew
        '
        Me.TbrNew.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TbrNew.Image = Global.ZalvaVio.My.Resources.Resources.NEW_DK
        Me.TbrNew.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TbrNew.Name = "TbrNew"
        Me.TbrNew.Size = New System.Drawing.Size(23, 20)
        Me.TbrNew.Tag = "NEW"
        Me.TbrNew.Text = "Clear List"
        '
        'TbrAdd
        '
        Me.TbrAdd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TbrAdd.Image = Global.ZalvaVio.My.Resources.Resources.OPEN_DK
        Me.TbrAdd.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TbrAdd.Name = "TbrAdd"
        Me.TbrAdd.Size = New System.Drawing.Size(23, 20)
        Me.TbrAdd.Tag = "OPEN"
        Me.TbrAdd.Text = "Add Files ..."
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 23)
        '
        'TbrDel
        '
        Me.TbrDel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TbrDel.Image = Global.ZalvaVio.My.Resources.Resources.ROWDELMID_DK
        Me.TbrDel.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TbrDel.Name = "TbrDel"
        Me.TbrDel.Size = New System.Drawing.Size(23, 20)
        Me.TbrDel.Tag = "ROWDELMID"
        Me.TbrDel.Text = "Delete Row"
        '
        'TbrMup
        '
        Me.TbrMup.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TbrMup.Image = Global.ZalvaVio.My.Resources.Resources.ROWMOVUPP_DK
        Me.TbrMup.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TbrMup.Name = "TbrMup"
        Me.TbrMup.Size = New System.Drawing.Size(23, 20)
        Me.TbrMup.Tag = "ROWMOVUPP"
        Me.TbrMup.Text = "Move Up"
        '
        'TbrMdn
        '
        Me.TbrMdn.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TbrMdn.Image = Global.ZalvaVio.My.Resources.Resources.ROWMOVDNN_DK
        Me.TbrMdn.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TbrMdn.Name = "TbrMdn"
        Me.TbrMdn.Size = New System.Drawing.Size(23, 20)
        Me.TbrMdn.Tag = "ROWMOVDNN"
        Me.TbrMdn.Text = "Move Down"
        '
        'DwgQuery
        '
        Me.AcceptButton = Me.Accept
        Me.CancelButton = Me.Cancel
        Me.ClientSize = New System.Drawing.Size(483, 480)
        Me.Controls.Add(Me.FrmLyo)
        Me.MaximizeBox = false
        Me.MinimizeBox = false
        Me.Name = "DwgQuery"
        Me.Padding = New System.Windows.Forms.Padding(3)
        Me.ShowIcon = false
        Me.ShowInTaskbar = false
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ZalvaVio Drawing Query"
        Me.Frame3.ResumeLayout(false)
        Me.Frame3.PerformLayout
        Me.Frame6.ResumeLayout(false)
        Me.Frame6.PerformLayout
        Me.Frame5.ResumeLayout(false)
        Me.LimLyo.ResumeLayout(false)
        Me.LimLyo.PerformLayout
        Me.FrmLyo.ResumeLayout(false)
        Me.BtnLyo.ResumeLayout(false)
        Me.Frame1.ResumeLayout(false)
        Me.Frame1.PerformLayout
        Me.ProBar.ResumeLayout(false)
        Me.ProBar.PerformLayout
        Me.ResumeLayout(false)

End Sub
    Public WithEvents ElevMaxLabel As System.Windows.Forms.Label
    Public WithEvents Frame3 As System.Windows.Forms.GroupBox
    Public WithEvents ObjLst As System.Windows.Forms.CheckedListBox
    Public WithEvents ObjAll As System.Windows.Forms.Button
    Public WithEvents ObjNon As System.Windows.Forms.Button
    Public WithEvents ObjRes As System.Windows.Forms.CheckBox
    Public WithEvents ElvMin As System.Windows.Forms.TextBox
    Public WithEvents ElvMax As System.Windows.Forms.TextBox
    Public WithEvents ElevMinLabel As System.Windows.Forms.Label
    Public WithEvents LimTyp As System.Windows.Forms.ComboBox
    Public WithEvents LayLst As System.Windows.Forms.CheckedListBox
    Public WithEvents LayScn As System.Windows.Forms.Button
    Public WithEvents LayRes As System.Windows.Forms.CheckBox
    Public WithEvents LayAll As System.Windows.Forms.Button
    Public WithEvents LayNon As System.Windows.Forms.Button
    Public WithEvents Frame6 As System.Windows.Forms.GroupBox
    Public WithEvents Frame5 As System.Windows.Forms.GroupBox
    Friend WithEvents FrmLyo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents BtnLyo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ShoHlp As System.Windows.Forms.Button
    Friend WithEvents Cancel As System.Windows.Forms.Button
    Friend WithEvents Accept As System.Windows.Forms.Button
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Friend WithEvents PrcGrd As System.Windows.Forms.DataGridView
    Friend WithEvents ProBar As System.Windows.Forms.ToolStrip
    Friend WithEvents TbrNew As System.Windows.Forms.ToolStripButton
    Friend WithEvents TbrAdd As System.Windows.Forms.ToolStripButton
    Friend WithEvents FilNam As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TbrDel As System.Windows.Forms.ToolStripButton
    Friend WithEvents TbrMup As System.Windows.Forms.ToolStripButton
    Friend WithEvents TbrMdn As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents LimLyo As System.Windows.Forms.TableLayoutPanel
    Public WithEvents Label1 As System.Windows.Forms.Label

End Class
