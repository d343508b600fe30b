<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class XrefExtract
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
        Me.XrfFrm = New System.Windows.Forms.GroupBox()
        Me.XrfPan = New System.Windows.Forms.Panel()
        Me.XrfLst = New System.Windows.Forms.CheckedListBox()
        Me.XrfBar = New System.Windows.Forms.ToolStrip()
        Me.XrfSel = New System.Windows.Forms.ToolStripButton()
        Me.XrfAll = New System.Windows.Forms.ToolStripButton()
        Me.XrfNon = New System.Windows.Forms.ToolStripButton()
        Me.LayFrm = New System.Windows.Forms.GroupBox()
        Me.LayPan = New System.Windows.Forms.Panel()
        Me.LayLst = New System.Windows.Forms.CheckedListBox()
        Me.LayBar = New System.Windows.Forms.ToolStrip()
        Me.LayAll = New System.Windows.Forms.ToolStripButton()
        Me.LayNon = New System.Windows.Forms.ToolStripButton()
        Me.FrmLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.BtnLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.Accept = New System.Windows.Forms.Button()
        Me.Cancel = New System.Windows.Forms.Button()
        Me.ShoHlp = New System.Windows.Forms.Button()
        Me.ObjFrm = New System.Windows.Forms.GroupBox()
        Me.ObjLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.ObjNon = New System.Windows.Forms.Button()
        Me.ObjAll = New System.Windows.Forms.Button()
        Me.ObjLst = New System.Windows.Forms.CheckedListBox()
        Me.ObjRes = New System.Windows.Forms.CheckBox()
        Me.LimFrm = New System.Windows.Forms.GroupBox()
        Me.LimLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.ElvMax = New System.Windows.Forms.TextBox()
        Me.ElevMaxLabel = New System.Windows.Forms.Label()
        Me.ElevMinLabel = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ElvMin = New System.Windows.Forms.TextBox()
        Me.LimTyp = New System.Windows.Forms.ComboBox()
        Me.OptFrm = New System.Windows.Forms.GroupBox()
        Me.OptLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.DetXrf = New System.Windows.Forms.CheckBox()
        Me.XrfFrm.SuspendLayout()
        Me.XrfPan.SuspendLayout()
        Me.XrfBar.SuspendLayout()
        Me.LayFrm.SuspendLayout()
        Me.LayPan.SuspendLayout()
        Me.LayBar.SuspendLayout()
        Me.FrmLyo.SuspendLayout()
        Me.BtnLyo.SuspendLayout()
        Me.ObjFrm.SuspendLayout()
        Me.ObjLyo.SuspendLayout()
        Me.LimFrm.SuspendLayout()
        Me.LimLyo.SuspendLayout()
        Me.OptFrm.SuspendLayout()
        Me.OptLyo.SuspendLayout()
        Me.SuspendLayout()
        '
        'XrfFrm
        '
        Me.XrfFrm.AutoSize = True
        Me.XrfFrm.Controls.Add(Me.XrfPan)
        Me.XrfFrm.Controls.Add(Me.XrfBar)
        Me.XrfFrm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.XrfFrm.Location = New System.Drawing.Point(3, 3)
        Me.XrfFrm.Name = "XrfFrm"
        Me.XrfFrm.Padding = New System.Windows.Forms.Padding(9, 3, 9, 6)
        Me.FrmLyo.SetRowSpan(Me.XrfFrm, 3)
        Me.XrfFrm.Size = New System.Drawing.Size(167, 370)
        Me.XrfFrm.Text = "Xrefs"
        '
        'XrfPan
        '
        Me.XrfPan.BackColor = System.Drawing.SystemColors.Window
        Me.XrfPan.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.XrfPan.Controls.Add(Me.XrfLst)
        Me.XrfPan.Dock = System.Windows.Forms.DockStyle.Fill
        Me.XrfPan.Location = New System.Drawing.Point(9, 41)
        Me.XrfPan.Name = "XrfPan"
        Me.XrfPan.Size = New System.Drawing.Size(149, 323)
        '
        'XrfLst
        '
        Me.XrfLst.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.XrfLst.Dock = System.Windows.Forms.DockStyle.Fill
        Me.XrfLst.FormattingEnabled = True
        Me.XrfLst.Location = New System.Drawing.Point(0, 0)
        Me.XrfLst.Name = "XrfLst"
        Me.XrfLst.Size = New System.Drawing.Size(145, 319)
        Me.XrfLst.Sorted = True
        '
        'XrfBar
        '
        Me.XrfBar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.XrfBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.XrfSel, Me.XrfAll, Me.XrfNon})
        Me.XrfBar.Location = New System.Drawing.Point(9, 16)
        Me.XrfBar.Name = "XrfBar"
        Me.XrfBar.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.XrfBar.Size = New System.Drawing.Size(149, 25)
        '
        'XrfSel
        '
        Me.XrfSel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.XrfSel.Image = Global.ZalvaVio.My.Resources.Resources.PICKOBJ_DK
        Me.XrfSel.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.XrfSel.Name = "XrfSel"
        Me.XrfSel.Size = New System.Drawing.Size(23, 22)
        Me.XrfSel.Tag = "PICKOBJ"
        Me.XrfSel.Text = "Select in Drawing"
        '
        'XrfAll
        '
        Me.XrfAll.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.XrfAll.Image = Global.ZalvaVio.My.Resources.Resources.CHECK1_DK
        Me.XrfAll.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.XrfAll.Name = "XrfAll"
        Me.XrfAll.Size = New System.Drawing.Size(23, 22)
        Me.XrfAll.Tag = "CHECK1"
        Me.XrfAll.Text = "Select All"
        '
        'XrfNon
        '
        Me.XrfNon.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.XrfNon.Image = Global.ZalvaVio.My.Resources.Resources.CHECK0_DK
        Me.XrfNon.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.XrfNon.Name = "XrfNon"
        Me.XrfNon.Size = New System.Drawing.Size(23, 22)
        Me.XrfNon.Tag = "CHECK0"
        Me.XrfNon.Text = "Clear All"
        '
        'LayFrm
        '
        Me.LayFrm.AutoSize = True
        Me.LayFrm.Controls.Add(Me.LayPan)
        Me.LayFrm.Controls.Add(Me.LayBar)
        Me.LayFrm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayFrm.Location = New System.Drawing.Point(176, 3)
        Me.LayFrm.Name = "LayFrm"
        Me.LayFrm.Padding = New System.Windows.Forms.Padding(9, 3, 9, 6)
        Me.FrmLyo.SetRowSpan(Me.LayFrm, 3)
        Me.LayFrm.Size = New System.Drawing.Size(167, 370)
        Me.LayFrm.Text = "Layers"
        '
        'LayPan
        '
        Me.LayPan.BackColor = System.Drawing.SystemColors.Window
        Me.LayPan.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LayPan.Controls.Add(Me.LayLst)
        Me.LayPan.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayPan.Location = New System.Drawing.Point(9, 41)
        Me.LayPan.Name = "LayPan"
        Me.LayPan.Size = New System.Drawing.Size(149, 323)
        '
        'LayLst
        '
        Me.LayLst.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.LayLst.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayLst.FormattingEnabled = True
        Me.LayLst.Location = New System.Drawing.Point(0, 0)
        Me.LayLst.Name = "LayLst"
        Me.LayLst.Size = New System.Drawing.Size(145, 319)
        Me.LayLst.Sorted = True
        '
        'LayBar
        '
        Me.LayBar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.LayBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LayAll, Me.LayNon})
        Me.LayBar.Location = New System.Drawing.Point(9, 16)
        Me.LayBar.Name = "LayBar"
        Me.LayBar.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.LayBar.Size = New System.Drawing.Size(149, 25)
        '
        'LayAll
        '
        Me.LayAll.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.LayAll.Image = Global.ZalvaVio.My.Resources.Resources.CHECK1_DK
        Me.LayAll.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.LayAll.Name = "LayAll"
        Me.LayAll.Size = New System.Drawing.Size(23, 22)
        Me.LayAll.Tag = "CHECK1"
        Me.LayAll.Text = "Select All"
        '
        'LayNon
        '
        Me.LayNon.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.LayNon.Image = Global.ZalvaVio.My.Resources.Resources.CHECK0_DK
        Me.LayNon.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.LayNon.Name = "LayNon"
        Me.LayNon.Size = New System.Drawing.Size(23, 22)
        Me.LayNon.Tag = "CHECK0"
        Me.LayNon.Text = "Clear All"
        '
        'FrmLyo
        '
        Me.FrmLyo.AutoSize = True
        Me.FrmLyo.ColumnCount = 3
        Me.FrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.FrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.FrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 162.0!))
        Me.FrmLyo.Controls.Add(Me.BtnLyo, 0, 3)
        Me.FrmLyo.Controls.Add(Me.LayFrm, 1, 0)
        Me.FrmLyo.Controls.Add(Me.XrfFrm, 0, 0)
        Me.FrmLyo.Controls.Add(Me.ObjFrm, 2, 0)
        Me.FrmLyo.Controls.Add(Me.LimFrm, 2, 1)
        Me.FrmLyo.Controls.Add(Me.OptFrm, 2, 2)
        Me.FrmLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FrmLyo.Location = New System.Drawing.Point(3, 3)
        Me.FrmLyo.Name = "FrmLyo"
        Me.FrmLyo.RowCount = 4
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.FrmLyo.Size = New System.Drawing.Size(509, 414)
        '
        'BtnLyo
        '
        Me.BtnLyo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.BtnLyo.AutoSize = True
        Me.BtnLyo.ColumnCount = 3
        Me.FrmLyo.SetColumnSpan(Me.BtnLyo, 3)
        Me.BtnLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.BtnLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.BtnLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.BtnLyo.Controls.Add(Me.Accept, 0, 0)
        Me.BtnLyo.Controls.Add(Me.Cancel, 1, 0)
        Me.BtnLyo.Controls.Add(Me.ShoHlp, 2, 0)
        Me.BtnLyo.Location = New System.Drawing.Point(119, 379)
        Me.BtnLyo.Name = "BtnLyo"
        Me.BtnLyo.RowCount = 1
        Me.BtnLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.BtnLyo.Size = New System.Drawing.Size(270, 32)
        '
        'Accept
        '
        Me.Accept.AutoSize = True
        Me.Accept.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Accept.Location = New System.Drawing.Point(3, 3)
        Me.Accept.Name = "Accept"
        Me.Accept.Size = New System.Drawing.Size(84, 26)
        Me.Accept.Text = "OK"
        '
        'Cancel
        '
        Me.Cancel.AutoSize = True
        Me.Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Cancel.Location = New System.Drawing.Point(93, 3)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(84, 26)
        Me.Cancel.Text = "Cancel"
        '
        'ShoHlp
        '
        Me.ShoHlp.AutoSize = True
        Me.ShoHlp.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ShoHlp.Location = New System.Drawing.Point(183, 3)
        Me.ShoHlp.Name = "ShoHlp"
        Me.ShoHlp.Size = New System.Drawing.Size(84, 26)
        Me.ShoHlp.Text = "Help"
        '
        'ObjFrm
        '
        Me.ObjFrm.AutoSize = True
        Me.ObjFrm.BackColor = System.Drawing.SystemColors.Control
        Me.ObjFrm.Controls.Add(Me.ObjLyo)
        Me.ObjFrm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ObjFrm.Location = New System.Drawing.Point(349, 3)
        Me.ObjFrm.Name = "ObjFrm"
        Me.ObjFrm.Padding = New System.Windows.Forms.Padding(6, 3, 6, 3)
        Me.ObjFrm.Size = New System.Drawing.Size(157, 215)
        Me.ObjFrm.Text = "Object Types"
        '
        'ObjLyo
        '
        Me.ObjLyo.AutoSize = True
        Me.ObjLyo.ColumnCount = 2
        Me.ObjLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.ObjLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.ObjLyo.Controls.Add(Me.ObjNon, 1, 2)
        Me.ObjLyo.Controls.Add(Me.ObjAll, 0, 2)
        Me.ObjLyo.Controls.Add(Me.ObjLst, 0, 1)
        Me.ObjLyo.Controls.Add(Me.ObjRes, 0, 0)
        Me.ObjLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ObjLyo.Location = New System.Drawing.Point(6, 16)
        Me.ObjLyo.Name = "ObjLyo"
        Me.ObjLyo.RowCount = 3
        Me.ObjLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.ObjLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.ObjLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.ObjLyo.Size = New System.Drawing.Size(145, 196)
        '
        'ObjNon
        '
        Me.ObjNon.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ObjNon.AutoSize = True
        Me.ObjNon.BackColor = System.Drawing.SystemColors.Control
        Me.ObjNon.Location = New System.Drawing.Point(75, 169)
        Me.ObjNon.Name = "ObjNon"
        Me.ObjNon.Size = New System.Drawing.Size(67, 24)
        Me.ObjNon.Text = "Clear All"
        '
        'ObjAll
        '
        Me.ObjAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ObjAll.AutoSize = True
        Me.ObjAll.BackColor = System.Drawing.SystemColors.Control
        Me.ObjAll.Location = New System.Drawing.Point(3, 169)
        Me.ObjAll.Name = "ObjAll"
        Me.ObjAll.Size = New System.Drawing.Size(66, 24)
        Me.ObjAll.Text = "Select All"
        '
        'ObjLst
        '
        Me.ObjLst.BackColor = System.Drawing.SystemColors.Window
        Me.ObjLyo.SetColumnSpan(Me.ObjLst, 2)
        Me.ObjLst.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ObjLst.Items.AddRange(New Object() {"Arc", "BlockReference", "Circle", "DBPoint", "DBText", "Dimension", "Ellipse", "Face", "Hatch", "Image", "Leader", "Line", "MLeader", "Mline", "MText", "PolyFaceMesh", "PolygonMesh", "Polyline", "Polyline2d", "Polyline3d", "Ray", "Region", "Solid", "Solid3d", "Spline", "Xline"})
        Me.ObjLst.Location = New System.Drawing.Point(3, 26)
        Me.ObjLst.Name = "ObjLst"
        Me.ObjLst.Size = New System.Drawing.Size(139, 137)
        Me.ObjLst.Sorted = True
        '
        'ObjRes
        '
        Me.ObjRes.AutoSize = True
        Me.ObjRes.BackColor = System.Drawing.SystemColors.Control
        Me.ObjLyo.SetColumnSpan(Me.ObjRes, 2)
        Me.ObjRes.Location = New System.Drawing.Point(3, 3)
        Me.ObjRes.Name = "ObjRes"
        Me.ObjRes.Size = New System.Drawing.Size(62, 17)
        Me.ObjRes.Text = "Restrict"
        '
        'LimFrm
        '
        Me.LimFrm.AutoSize = True
        Me.LimFrm.BackColor = System.Drawing.SystemColors.Control
        Me.LimFrm.Controls.Add(Me.LimLyo)
        Me.LimFrm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LimFrm.Location = New System.Drawing.Point(349, 224)
        Me.LimFrm.Name = "LimFrm"
        Me.LimFrm.Padding = New System.Windows.Forms.Padding(6, 3, 6, 6)
        Me.LimFrm.Size = New System.Drawing.Size(157, 101)
        Me.LimFrm.Text = "Limits"
        '
        'LimLyo
        '
        Me.LimLyo.AutoSize = True
        Me.LimLyo.ColumnCount = 2
        Me.LimLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.LimLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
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
        Me.LimLyo.Size = New System.Drawing.Size(145, 79)
        '
        'ElvMax
        '
        Me.ElvMax.AcceptsReturn = True
        Me.ElvMax.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ElvMax.BackColor = System.Drawing.SystemColors.Window
        Me.ElvMax.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.ElvMax.Location = New System.Drawing.Point(57, 56)
        Me.ElvMax.MaxLength = 0
        Me.ElvMax.Name = "ElvMax"
        Me.ElvMax.Size = New System.Drawing.Size(85, 20)
        '
        'ElevMaxLabel
        '
        Me.ElevMaxLabel.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.ElevMaxLabel.AutoSize = True
        Me.ElevMaxLabel.BackColor = System.Drawing.SystemColors.Control
        Me.ElevMaxLabel.Location = New System.Drawing.Point(3, 59)
        Me.ElevMaxLabel.Name = "ElevMaxLabel"
        Me.ElevMaxLabel.Size = New System.Drawing.Size(48, 13)
        Me.ElevMaxLabel.Text = "Elv Max:"
        Me.ElevMaxLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ElevMinLabel
        '
        Me.ElevMinLabel.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.ElevMinLabel.AutoSize = True
        Me.ElevMinLabel.BackColor = System.Drawing.SystemColors.Control
        Me.ElevMinLabel.Location = New System.Drawing.Point(6, 33)
        Me.ElevMinLabel.Name = "ElevMinLabel"
        Me.ElevMinLabel.Size = New System.Drawing.Size(45, 13)
        Me.ElevMinLabel.Text = "Elv Min:"
        Me.ElevMinLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Location = New System.Drawing.Point(15, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(36, 13)
        Me.Label1.Text = "Apply:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ElvMin
        '
        Me.ElvMin.AcceptsReturn = True
        Me.ElvMin.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ElvMin.BackColor = System.Drawing.SystemColors.Window
        Me.ElvMin.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.ElvMin.Location = New System.Drawing.Point(57, 30)
        Me.ElvMin.MaxLength = 0
        Me.ElvMin.Name = "ElvMin"
        Me.ElvMin.Size = New System.Drawing.Size(85, 20)
        '
        'LimTyp
        '
        Me.LimTyp.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LimTyp.BackColor = System.Drawing.SystemColors.Window
        Me.LimTyp.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.LimTyp.Location = New System.Drawing.Point(57, 3)
        Me.LimTyp.Name = "LimTyp"
        Me.LimTyp.Size = New System.Drawing.Size(85, 21)
        '
        'OptFrm
        '
        Me.OptFrm.Controls.Add(Me.OptLyo)
        Me.OptFrm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OptFrm.Location = New System.Drawing.Point(349, 331)
        Me.OptFrm.Name = "OptFrm"
        Me.OptFrm.Size = New System.Drawing.Size(157, 42)
        Me.OptFrm.Text = "Options"
        '
        'OptLyo
        '
        Me.OptLyo.AutoSize = True
        Me.OptLyo.ColumnCount = 1
        Me.OptLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.OptLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.OptLyo.Controls.Add(Me.DetXrf, 0, 0)
        Me.OptLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OptLyo.Location = New System.Drawing.Point(3, 16)
        Me.OptLyo.Name = "OptLyo"
        Me.OptLyo.RowCount = 1
        Me.OptLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.OptLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.OptLyo.Size = New System.Drawing.Size(151, 23)
        '
        'DetXrf
        '
        Me.DetXrf.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.DetXrf.AutoSize = True
        Me.DetXrf.Location = New System.Drawing.Point(3, 3)
        Me.DetXrf.Name = "DetXrf"
        Me.DetXrf.Size = New System.Drawing.Size(133, 17)
        Me.DetXrf.Text = "Detach Selected Xrefs"
        '
        'XrefExtract
        '
        Me.AcceptButton = Me.Accept
        Me.AutoSize = True
        Me.CancelButton = Me.Cancel
        Me.ClientSize = New System.Drawing.Size(515, 420)
        Me.Controls.Add(Me.FrmLyo)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(450, 375)
        Me.Name = "XrefExtract"
        Me.Padding = New System.Windows.Forms.Padding(3)
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ZalvaVio Xref Extract Objects"
        Me.XrfFrm.ResumeLayout(False)
        Me.XrfFrm.PerformLayout()
        Me.XrfPan.ResumeLayout(False)
        Me.XrfBar.ResumeLayout(False)
        Me.XrfBar.PerformLayout()
        Me.LayFrm.ResumeLayout(False)
        Me.LayFrm.PerformLayout()
        Me.LayPan.ResumeLayout(False)
        Me.LayBar.ResumeLayout(False)
        Me.LayBar.PerformLayout()
        Me.FrmLyo.ResumeLayout(False)
        Me.FrmLyo.PerformLayout()
        Me.BtnLyo.ResumeLayout(False)
        Me.BtnLyo.PerformLayout()
        Me.ObjFrm.ResumeLayout(False)
        Me.ObjFrm.PerformLayout()
        Me.ObjLyo.ResumeLayout(False)
        Me.ObjLyo.PerformLayout()
        Me.LimFrm.ResumeLayout(False)
        Me.LimFrm.PerformLayout()
        Me.LimLyo.ResumeLayout(False)
        Me.LimLyo.PerformLayout()
        Me.OptFrm.ResumeLayout(False)
        Me.OptFrm.PerformLayout()
        Me.OptLyo.ResumeLayout(False)
        Me.OptLyo.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents XrfFrm As System.Windows.Forms.GroupBox
    Friend WithEvents XrfLst As System.Windows.Forms.CheckedListBox
    Friend WithEvents XrfBar As System.Windows.Forms.ToolStrip
    Friend WithEvents XrfSel As System.Windows.Forms.ToolStripButton
    Friend WithEvents XrfPan As System.Windows.Forms.Panel
    Friend WithEvents XrfAll As System.Windows.Forms.ToolStripButton
    Friend WithEvents XrfNon As System.Windows.Forms.ToolStripButton
    Friend WithEvents LayFrm As System.Windows.Forms.GroupBox
    Friend WithEvents LayPan As System.Windows.Forms.Panel
    Friend WithEvents LayLst As System.Windows.Forms.CheckedListBox
    Friend WithEvents LayBar As System.Windows.Forms.ToolStrip
    Friend WithEvents LayAll As System.Windows.Forms.ToolStripButton
    Friend WithEvents LayNon As System.Windows.Forms.ToolStripButton
    Friend WithEvents FrmLyo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OptFrm As System.Windows.Forms.GroupBox
    Friend WithEvents DetXrf As System.Windows.Forms.CheckBox
    Friend WithEvents BtnLyo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Accept As System.Windows.Forms.Button
    Friend WithEvents Cancel As System.Windows.Forms.Button
    Friend WithEvents ShoHlp As System.Windows.Forms.Button
    Public WithEvents ObjFrm As System.Windows.Forms.GroupBox
    Public WithEvents ObjLst As System.Windows.Forms.CheckedListBox
    Public WithEvents ObjAll As System.Windows.Forms.Button
    Public WithEvents ObjNon As System.Windows.Forms.Button
    Public WithEvents ObjRes As System.Windows.Forms.CheckBox
    Public WithEvents LimFrm As System.Windows.Forms.GroupBox
    Friend WithEvents LimLyo As System.Windows.Forms.TableLayoutPanel
    Public WithEvents ElvMax As System.Windows.Forms.TextBox
    Public WithEvents ElevMaxLabel As System.Windows.Forms.Label
    Public WithEvents ElevMinLabel As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents ElvMin As System.Windows.Forms.TextBox
    Public WithEvents LimTyp As System.Windows.Forms.ComboBox
    Friend WithEvents ObjLyo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OptLyo As System.Windows.Forms.TableLayoutPanel
End Class
