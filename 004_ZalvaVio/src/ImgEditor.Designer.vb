<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ImgEditor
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ImgEditor))
        Me.PicPan = New System.Windows.Forms.Panel()
        Me.PicBox = New System.Windows.Forms.PictureBox()
        Me.ImgMnu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.MnuCrp = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuGra = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuRot = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuClk = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuCcw = New System.Windows.Forms.ToolStripMenuItem()
        Me.RotSep = New System.Windows.Forms.ToolStripSeparator()
        Me.MnuAng = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuScl = New System.Windows.Forms.ToolStripMenuItem()
        Me.SepOne = New System.Windows.Forms.ToolStripSeparator()
        Me.MnuInv = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuFil = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuTrn = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImgSta = New System.Windows.Forms.StatusStrip()
        Me.StaCrd = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StaCol = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StaRgb = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StaDim = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StaTot = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StaBpp = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ImgBar = New System.Windows.Forms.ToolStrip()
        Me.ImgOpn = New System.Windows.Forms.ToolStripButton()
        Me.ImgPik = New System.Windows.Forms.ToolStripButton()
        Me.ClpPst = New System.Windows.Forms.ToolStripButton()
        Me.ImgSav = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.TbrUnd = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.DrwCol = New System.Windows.Forms.ToolStripButton()
        Me.DrwWid = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ModPan = New System.Windows.Forms.ToolStripButton()
        Me.ModPnt = New System.Windows.Forms.ToolStripButton()
        Me.ModLin = New System.Windows.Forms.ToolStripButton()
        Me.ModRec = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.DisMod = New System.Windows.Forms.ToolStripButton()
        Me.TbrClk = New System.Windows.Forms.ToolStripButton()
        Me.FrmLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.BtnLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.ShoHlp = New System.Windows.Forms.Button()
        Me.Cancel = New System.Windows.Forms.Button()
        Me.TopPan = New System.Windows.Forms.Panel()
        Me.PicPan.SuspendLayout()
        Me.ImgMnu.SuspendLayout()
        Me.ImgSta.SuspendLayout()
        Me.ImgBar.SuspendLayout()
        Me.FrmLyo.SuspendLayout()
        Me.BtnLyo.SuspendLayout()
        Me.TopPan.SuspendLayout()
        Me.SuspendLayout()
        '
        'PicPan
        '
        Me.PicPan.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PicPan.Controls.Add(Me.PicBox)
        Me.PicPan.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PicPan.Location = New System.Drawing.Point(0, 25)
        Me.PicPan.Name = "PicPan"
        Me.PicPan.Size = New System.Drawing.Size(624, 357)
        '
        'PicBox
        '
        Me.PicBox.ContextMenuStrip = Me.ImgMnu
        Me.PicBox.Cursor = System.Windows.Forms.Cursors.Cross
        Me.PicBox.Location = New System.Drawing.Point(0, 0)
        Me.PicBox.Name = "PicBox"
        Me.PicBox.Size = New System.Drawing.Size(194, 137)
        '
        'ImgMnu
        '
        Me.ImgMnu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MnuCrp, Me.MnuGra, Me.MnuRot, Me.MnuScl, Me.SepOne, Me.MnuInv, Me.MnuFil, Me.MnuTrn})
        Me.ImgMnu.Name = "ImgMnu"
        Me.ImgMnu.Size = New System.Drawing.Size(167, 164)
        '
        'MnuCrp
        '
        Me.MnuCrp.Name = "MnuCrp"
        Me.MnuCrp.Size = New System.Drawing.Size(166, 22)
        Me.MnuCrp.Text = "AutoCrop"
        '
        'MnuGra
        '
        Me.MnuGra.Name = "MnuGra"
        Me.MnuGra.Size = New System.Drawing.Size(166, 22)
        Me.MnuGra.Text = "GrayScale"
        '
        'MnuRot
        '
        Me.MnuRot.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MnuClk, Me.MnuCcw, Me.RotSep, Me.MnuAng})
        Me.MnuRot.Name = "MnuRot"
        Me.MnuRot.Size = New System.Drawing.Size(166, 22)
        Me.MnuRot.Text = "Rotate"
        '
        'MnuClk
        '
        Me.MnuClk.Name = "MnuClk"
        Me.MnuClk.Size = New System.Drawing.Size(170, 22)
        Me.MnuClk.Text = "Clockwise"
        '
        'MnuCcw
        '
        Me.MnuCcw.Name = "MnuCcw"
        Me.MnuCcw.Size = New System.Drawing.Size(170, 22)
        Me.MnuCcw.Text = "CounterClockwise"
        '
        'RotSep
        '
        Me.RotSep.Name = "RotSep"
        Me.RotSep.Size = New System.Drawing.Size(167, 6)
        '
        'MnuAng
        '
        Me.MnuAng.Name = "MnuAng"
        Me.MnuAng.Size = New System.Drawing.Size(170, 22)
        Me.MnuAng.Text = "Specific Angle ..."
        '
        'MnuScl
        '
        Me.MnuScl.Name = "MnuScl"
        Me.MnuScl.Size = New System.Drawing.Size(166, 22)
        Me.MnuScl.Text = "Scale ..."
        '
        'SepOne
        '
        Me.SepOne.Name = "SepOne"
        Me.SepOne.Size = New System.Drawing.Size(163, 6)
        '
        'MnuInv
        '
        Me.MnuInv.Name = "MnuInv"
        Me.MnuInv.Size = New System.Drawing.Size(166, 22)
        Me.MnuInv.Text = "Invert Colors"
        '
        'MnuFil
        '
        Me.MnuFil.Name = "MnuFil"
        Me.MnuFil.Size = New System.Drawing.Size(166, 22)
        Me.MnuFil.Text = "Fill With Color ..."
        '
        'MnuTrn
        '
        Me.MnuTrn.Name = "MnuTrn"
        Me.MnuTrn.Size = New System.Drawing.Size(166, 22)
        Me.MnuTrn.Text = "Set Transparent ..."
        '
        'ImgSta
        '
        Me.ImgSta.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StaCrd, Me.StaCol, Me.StaRgb, Me.StaDim, Me.StaTot, Me.StaBpp})
        Me.ImgSta.Location = New System.Drawing.Point(0, 382)
        Me.ImgSta.Name = "ImgSta"
        Me.ImgSta.ShowItemToolTips = True
        Me.ImgSta.Size = New System.Drawing.Size(624, 24)
        Me.ImgSta.SizingGrip = False
        '
        'StaCrd
        '
        Me.StaCrd.AutoSize = False
        Me.StaCrd.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.StaCrd.BorderStyle = System.Windows.Forms.Border3DStyle.Sunken
        Me.StaCrd.Name = "StaCrd"
        Me.StaCrd.Size = New System.Drawing.Size(66, 19)
        Me.StaCrd.Text = "0,0"
        Me.StaCrd.ToolTipText = "Coordinate Position"
        '
        'StaCol
        '
        Me.StaCol.AutoSize = False
        Me.StaCol.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.StaCol.BorderStyle = System.Windows.Forms.Border3DStyle.Sunken
        Me.StaCol.Name = "StaCol"
        Me.StaCol.Size = New System.Drawing.Size(19, 19)
        Me.StaCol.ToolTipText = "Color at Cursor (Swatch)"
        '
        'StaRgb
        '
        Me.StaRgb.AutoSize = False
        Me.StaRgb.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.StaRgb.BorderStyle = System.Windows.Forms.Border3DStyle.Sunken
        Me.StaRgb.Name = "StaRgb"
        Me.StaRgb.Size = New System.Drawing.Size(75, 19)
        Me.StaRgb.Text = "255,255,255"
        Me.StaRgb.ToolTipText = "Color at Cursor (RGB Values)"
        '
        'StaDim
        '
        Me.StaDim.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.StaDim.BorderStyle = System.Windows.Forms.Border3DStyle.Sunken
        Me.StaDim.Name = "StaDim"
        Me.StaDim.Size = New System.Drawing.Size(29, 19)
        Me.StaDim.Text = "0x0"
        Me.StaDim.ToolTipText = "Bitmap Dimensions"
        '
        'StaTot
        '
        Me.StaTot.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.StaTot.BorderStyle = System.Windows.Forms.Border3DStyle.Sunken
        Me.StaTot.Name = "StaTot"
        Me.StaTot.Size = New System.Drawing.Size(17, 19)
        Me.StaTot.Text = "0"
        Me.StaTot.ToolTipText = "Total Pixels"
        '
        'StaBpp
        '
        Me.StaBpp.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.StaBpp.BorderStyle = System.Windows.Forms.Border3DStyle.Sunken
        Me.StaBpp.Name = "StaBpp"
        Me.StaBpp.Size = New System.Drawing.Size(17, 19)
        Me.StaBpp.Text = "0"
        Me.StaBpp.ToolTipText = "Bits Per Pixel"
        '
        'ImgBar
        '
        Me.ImgBar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ImgBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ImgOpn, Me.ImgPik, Me.ClpPst, Me.ImgSav, Me.ToolStripSeparator2, Me.TbrUnd, Me.ToolStripSeparator3, Me.DrwCol, Me.DrwWid, Me.ToolStripSeparator5, Me.ModPan, Me.ModPnt, Me.ModLin, Me.ModRec, Me.ToolStripSeparator4, Me.DisMod, Me.TbrClk})
        Me.ImgBar.Location = New System.Drawing.Point(0, 0)
        Me.ImgBar.Name = "ImgBar"
        Me.ImgBar.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ImgBar.Size = New System.Drawing.Size(624, 25)
        '
        'ImgOpn
        '
        Me.ImgOpn.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ImgOpn.Image = Global.ZalvaVio.My.Resources.Resources.OPEN_DK
        Me.ImgOpn.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.ImgOpn.Name = "ImgOpn"
        Me.ImgOpn.Size = New System.Drawing.Size(23, 22)
        Me.ImgOpn.Tag = "OPEN"
        Me.ImgOpn.Text = "Open File ..."
        '
        'ImgPik
        '
        Me.ImgPik.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ImgPik.Image = Global.ZalvaVio.My.Resources.Resources.PASTE_DK
        Me.ImgPik.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.ImgPik.Name = "ImgPik"
        Me.ImgPik.Size = New System.Drawing.Size(23, 22)
        Me.ImgPik.Text = "Open Image in Drawing"
        '
        'ClpPst
        '
        Me.ClpPst.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ClpPst.Image = Global.ZalvaVio.My.Resources.Resources.PASTE_DK
        Me.ClpPst.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.ClpPst.Name = "ClpPst"
        Me.ClpPst.Size = New System.Drawing.Size(23, 22)
        Me.ClpPst.Tag = "PASTE"
        Me.ClpPst.Text = "Paste From Clipboard"
        '
        'ImgSav
        '
        Me.ImgSav.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ImgSav.Enabled = False
        Me.ImgSav.Image = Global.ZalvaVio.My.Resources.Resources.SAVE_DK
        Me.ImgSav.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.ImgSav.Name = "ImgSav"
        Me.ImgSav.Size = New System.Drawing.Size(23, 22)
        Me.ImgSav.Tag = "SAVE"
        Me.ImgSav.Text = "Save File ..."
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'TbrUnd
        '
        Me.TbrUnd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TbrUnd.Image = Global.ZalvaVio.My.Resources.Resources.UNDO_DK
        Me.TbrUnd.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TbrUnd.Name = "TbrUnd"
        Me.TbrUnd.Size = New System.Drawing.Size(23, 22)
        Me.TbrUnd.Tag = "UNDO"
        Me.TbrUnd.Text = "Undo"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'DrwCol
        '
        Me.DrwCol.AutoSize = False
        Me.DrwCol.BackColor = System.Drawing.Color.Black
        Me.DrwCol.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.DrwCol.Image = CType(resources.GetObject("DrwCol.Image"), System.Drawing.Image)
        Me.DrwCol.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.DrwCol.Name = "DrwCol"
        Me.DrwCol.Size = New System.Drawing.Size(19, 19)
        Me.DrwCol.ToolTipText = "Current Draw Color"
        '
        'DrwWid
        '
        Me.DrwWid.AutoSize = False
        Me.DrwWid.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.DrwWid.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15"})
        Me.DrwWid.Name = "DrwWid"
        Me.DrwWid.Size = New System.Drawing.Size(36, 23)
        Me.DrwWid.ToolTipText = "Current Line Width"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 25)
        '
        'ModPan
        '
        Me.ModPan.Checked = True
        Me.ModPan.CheckOnClick = True
        Me.ModPan.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ModPan.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ModPan.Image = CType(resources.GetObject("ModPan.Image"), System.Drawing.Image)
        Me.ModPan.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.ModPan.Name = "ModPan"
        Me.ModPan.Size = New System.Drawing.Size(23, 22)
        Me.ModPan.Text = "Pan Bitmap Mode"
        '
        'ModPnt
        '
        Me.ModPnt.CheckOnClick = True
        Me.ModPnt.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ModPnt.Image = CType(resources.GetObject("ModPnt.Image"), System.Drawing.Image)
        Me.ModPnt.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.ModPnt.Name = "ModPnt"
        Me.ModPnt.Size = New System.Drawing.Size(23, 22)
        Me.ModPnt.Text = "Point Mode"
        '
        'ModLin
        '
        Me.ModLin.CheckOnClick = True
        Me.ModLin.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ModLin.Image = CType(resources.GetObject("ModLin.Image"), System.Drawing.Image)
        Me.ModLin.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.ModLin.Name = "ModLin"
        Me.ModLin.Size = New System.Drawing.Size(23, 22)
        Me.ModLin.Text = "Line Mode"
        '
        'ModRec
        '
        Me.ModRec.CheckOnClick = True
        Me.ModRec.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ModRec.Image = CType(resources.GetObject("ModRec.Image"), System.Drawing.Image)
        Me.ModRec.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.ModRec.Name = "ModRec"
        Me.ModRec.Size = New System.Drawing.Size(23, 22)
        Me.ModRec.Text = "Rectangle Mode"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 25)
        '
        'DisMod
        '
        Me.DisMod.Checked = True
        Me.DisMod.CheckOnClick = True
        Me.DisMod.CheckState = System.Windows.Forms.CheckState.Checked
        Me.DisMod.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.DisMod.Image = CType(resources.GetObject("DisMod.Image"), System.Drawing.Image)
        Me.DisMod.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.DisMod.Name = "DisMod"
        Me.DisMod.Size = New System.Drawing.Size(23, 22)
        Me.DisMod.Text = "Change Zoom Mode"
        '
        'TbrClk
        '
        Me.TbrClk.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TbrClk.Image = CType(resources.GetObject("TbrClk.Image"), System.Drawing.Image)
        Me.TbrClk.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TbrClk.Name = "TbrClk"
        Me.TbrClk.Size = New System.Drawing.Size(23, 22)
        Me.TbrClk.Text = "Mouse Right+Click Information"
        '
        'FrmLyo
        '
        Me.FrmLyo.ColumnCount = 1
        Me.FrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.FrmLyo.Controls.Add(Me.BtnLyo, 0, 1)
        Me.FrmLyo.Controls.Add(Me.TopPan, 0, 0)
        Me.FrmLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FrmLyo.Location = New System.Drawing.Point(3, 3)
        Me.FrmLyo.Name = "FrmLyo"
        Me.FrmLyo.RowCount = 2
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 38.0!))
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.FrmLyo.Size = New System.Drawing.Size(624, 444)
        '
        'BtnLyo
        '
        Me.BtnLyo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.BtnLyo.ColumnCount = 2
        Me.BtnLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.BtnLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.BtnLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.BtnLyo.Controls.Add(Me.ShoHlp, 1, 0)
        Me.BtnLyo.Controls.Add(Me.Cancel, 0, 0)
        Me.BtnLyo.Location = New System.Drawing.Point(228, 409)
        Me.BtnLyo.Name = "BtnLyo"
        Me.BtnLyo.RowCount = 1
        Me.BtnLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.BtnLyo.Size = New System.Drawing.Size(167, 32)
        '
        'ShoHlp
        '
        Me.ShoHlp.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ShoHlp.Location = New System.Drawing.Point(86, 3)
        Me.ShoHlp.Name = "ShoHlp"
        Me.ShoHlp.Size = New System.Drawing.Size(78, 26)
        Me.ShoHlp.Text = "Help ..."
        '
        'Cancel
        '
        Me.Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Cancel.Location = New System.Drawing.Point(3, 3)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(77, 26)
        Me.Cancel.Text = "Exit"
        '
        'TopPan
        '
        Me.TopPan.Controls.Add(Me.PicPan)
        Me.TopPan.Controls.Add(Me.ImgBar)
        Me.TopPan.Controls.Add(Me.ImgSta)
        Me.TopPan.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TopPan.Location = New System.Drawing.Point(0, 0)
        Me.TopPan.Margin = New System.Windows.Forms.Padding(0)
        Me.TopPan.Name = "TopPan"
        Me.TopPan.Size = New System.Drawing.Size(624, 406)
        '
        'ImgEditor
        '
        Me.CancelButton = Me.Cancel
        Me.ClientSize = New System.Drawing.Size(630, 450)
        Me.Controls.Add(Me.FrmLyo)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(350, 350)
        Me.Name = "ImgEditor"
        Me.Padding = New System.Windows.Forms.Padding(3)
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ZalvaVio Image Editor"
        Me.PicPan.ResumeLayout(False)
        Me.ImgMnu.ResumeLayout(False)
        Me.ImgSta.ResumeLayout(False)
        Me.ImgSta.PerformLayout()
        Me.ImgBar.ResumeLayout(False)
        Me.ImgBar.PerformLayout()
        Me.FrmLyo.ResumeLayout(False)
        Me.BtnLyo.ResumeLayout(False)
        Me.TopPan.ResumeLayout(False)
        Me.TopPan.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PicPan As System.Windows.Forms.Panel
    Friend WithEvents PicBox As System.Windows.Forms.PictureBox
    Friend WithEvents ImgBar As System.Windows.Forms.ToolStrip
    Friend WithEvents ImgSta As System.Windows.Forms.StatusStrip
    Friend WithEvents FrmLyo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents BtnLyo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ShoHlp As System.Windows.Forms.Button
    Friend WithEvents Cancel As System.Windows.Forms.Button
    Friend WithEvents DisMod As System.Windows.Forms.ToolStripButton
    Friend WithEvents TopPan As System.Windows.Forms.Panel
    Friend WithEvents StaCrd As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StaCol As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StaRgb As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StaDim As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents TbrClk As System.Windows.Forms.ToolStripButton
    Friend WithEvents TbrUnd As System.Windows.Forms.ToolStripButton
    Friend WithEvents ImgOpn As System.Windows.Forms.ToolStripButton
    Friend WithEvents ImgSav As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ImgMnu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents MnuFil As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuTrn As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImgPik As System.Windows.Forms.ToolStripButton
    Friend WithEvents StaTot As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StaBpp As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents SepOne As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MnuRot As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuClk As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuCcw As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuAng As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RotSep As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MnuCrp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuGra As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuInv As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ModPnt As System.Windows.Forms.ToolStripButton
    Friend WithEvents ModLin As System.Windows.Forms.ToolStripButton
    Friend WithEvents ModRec As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents DrwCol As System.Windows.Forms.ToolStripButton
    Friend WithEvents ClpPst As System.Windows.Forms.ToolStripButton
    Friend WithEvents DrwWid As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ModPan As System.Windows.Forms.ToolStripButton
    Friend WithEvents MnuScl As System.Windows.Forms.ToolStripMenuItem
End Class
