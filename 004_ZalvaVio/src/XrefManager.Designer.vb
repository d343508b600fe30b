<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class XrefManager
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
	Me.components = New System.ComponentModel.Container
	Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(XrefManager))
	Me.TopBar = New System.Windows.Forms.ToolStrip
	Me.XrfAll = New System.Windows.Forms.ToolStripButton
	Me.XrfNon = New System.Windows.Forms.ToolStripButton
	Me.SepOne = New System.Windows.Forms.ToolStripSeparator
	Me.XrfBnd = New System.Windows.Forms.ToolStripButton
	Me.XrfRel = New System.Windows.Forms.ToolStripButton
	Me.XrfUnl = New System.Windows.Forms.ToolStripButton
	Me.SepTwo = New System.Windows.Forms.ToolStripSeparator
	Me.RepGen = New System.Windows.Forms.ToolStripButton
	Me.ShoHlp = New System.Windows.Forms.ToolStripButton
	Me.FrmLyo = New System.Windows.Forms.TableLayoutPanel
	Me.XrfTre = New System.Windows.Forms.TreeView
	Me.ImgDrk = New System.Windows.Forms.ImageList(Me.components)
	Me.InfLyo = New System.Windows.Forms.TableLayoutPanel
	Me.DatOne = New System.Windows.Forms.Label
	Me.StoNam = New System.Windows.Forms.Label
	Me.FilLbl = New System.Windows.Forms.Label
	Me.DatLb1 = New System.Windows.Forms.Label
	Me.DatLb2 = New System.Windows.Forms.Label
	Me.DatTwo = New System.Windows.Forms.Label
	Me.DatDif = New System.Windows.Forms.Label
	Me.ImgLgt = New System.Windows.Forms.ImageList(Me.components)
	Me.XrfRes = New System.Windows.Forms.ToolStripButton
	Me.TopBar.SuspendLayout()
	Me.FrmLyo.SuspendLayout()
	Me.InfLyo.SuspendLayout()
	Me.SuspendLayout()
	'
	'TopBar
	'
	Me.TopBar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
	Me.TopBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.XrfAll, Me.XrfNon, Me.SepOne, Me.XrfBnd, Me.XrfRel, Me.XrfUnl, Me.XrfRes, Me.SepTwo, Me.RepGen, Me.ShoHlp})
	Me.TopBar.Location = New System.Drawing.Point(3, 0)
	Me.TopBar.Name = "TopBar"
	Me.TopBar.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
	Me.TopBar.Size = New System.Drawing.Size(307, 25)
	'
	'XrfAll
	'
	Me.XrfAll.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
	Me.XrfAll.Image = Global.ZalvaVio.My.Resources.Resources.CHECK1_DK
	Me.XrfAll.ImageTransparentColor = System.Drawing.Color.Transparent
	Me.XrfAll.Name = "XrfAll"
	Me.XrfAll.Size = New System.Drawing.Size(23, 22)
	Me.XrfAll.Tag = "CHECK1"
	Me.XrfAll.ToolTipText = "Select All"
	'
	'XrfNon
	'
	Me.XrfNon.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
	Me.XrfNon.Image = Global.ZalvaVio.My.Resources.Resources.CHECK0_DK
	Me.XrfNon.ImageTransparentColor = System.Drawing.Color.Transparent
	Me.XrfNon.Name = "XrfNon"
	Me.XrfNon.Size = New System.Drawing.Size(23, 22)
	Me.XrfNon.Tag = "CHECK0"
	Me.XrfNon.ToolTipText = "Clear All"
	'
	'SepOne
	'
	Me.SepOne.Name = "SepOne"
	Me.SepOne.Size = New System.Drawing.Size(6, 25)
	'
	'XrfBnd
	'
	Me.XrfBnd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
	Me.XrfBnd.Image = Global.ZalvaVio.My.Resources.Resources.BIND_DK
	Me.XrfBnd.ImageTransparentColor = System.Drawing.Color.Transparent
	Me.XrfBnd.Name = "XrfBnd"
	Me.XrfBnd.Size = New System.Drawing.Size(23, 22)
	Me.XrfBnd.Tag = "BIND"
	Me.XrfBnd.ToolTipText = "Bind Xrefs"
	'
	'XrfRel
	'
	Me.XrfRel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
	Me.XrfRel.Image = Global.ZalvaVio.My.Resources.Resources.REDO_DK
	Me.XrfRel.ImageTransparentColor = System.Drawing.Color.Transparent
	Me.XrfRel.Name = "XrfRel"
	Me.XrfRel.Size = New System.Drawing.Size(23, 22)
	Me.XrfRel.Tag = "REDO"
	Me.XrfRel.ToolTipText = "Reload Xrefs"
	'
	'XrfUnl
	'
	Me.XrfUnl.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
	Me.XrfUnl.Image = Global.ZalvaVio.My.Resources.Resources.UNDO_DK
	Me.XrfUnl.ImageTransparentColor = System.Drawing.Color.Transparent
	Me.XrfUnl.Name = "XrfUnl"
	Me.XrfUnl.Size = New System.Drawing.Size(23, 22)
	Me.XrfUnl.Tag = "UNDO"
	Me.XrfUnl.ToolTipText = "Unload Xrefs"
	'
	'SepTwo
	'
	Me.SepTwo.Name = "SepTwo"
	Me.SepTwo.Size = New System.Drawing.Size(6, 25)
	'
	'RepGen
	'
	Me.RepGen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
	Me.RepGen.Image = Global.ZalvaVio.My.Resources.Resources.BROWSER_DK
	Me.RepGen.ImageTransparentColor = System.Drawing.Color.Transparent
	Me.RepGen.Name = "RepGen"
	Me.RepGen.Size = New System.Drawing.Size(23, 22)
	Me.RepGen.Tag = "BROWSER"
	Me.RepGen.Text = "Generate Report"
	'
	'ShoHlp
	'
	Me.ShoHlp.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
	Me.ShoHlp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
	Me.ShoHlp.Image = Global.ZalvaVio.My.Resources.Resources.HELP_DK
	Me.ShoHlp.ImageTransparentColor = System.Drawing.Color.Transparent
	Me.ShoHlp.Name = "ShoHlp"
	Me.ShoHlp.Size = New System.Drawing.Size(23, 22)
	Me.ShoHlp.Tag = "HELP"
	Me.ShoHlp.Text = "Help"
	'
	'FrmLyo
	'
	Me.FrmLyo.AutoSize = True
	Me.FrmLyo.ColumnCount = 1
	Me.FrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
	Me.FrmLyo.Controls.Add(Me.XrfTre, 0, 0)
	Me.FrmLyo.Controls.Add(Me.InfLyo, 0, 1)
	Me.FrmLyo.Dock = System.Windows.Forms.DockStyle.Fill
	Me.FrmLyo.Location = New System.Drawing.Point(3, 25)
	Me.FrmLyo.Name = "FrmLyo"
	Me.FrmLyo.RowCount = 2
	Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
	Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle)
	Me.FrmLyo.Size = New System.Drawing.Size(307, 414)
	'
	'XrfTre
	'
	Me.XrfTre.CheckBoxes = True
	Me.XrfTre.Dock = System.Windows.Forms.DockStyle.Fill
	Me.XrfTre.ImageIndex = 0
	Me.XrfTre.ImageList = Me.ImgDrk
	Me.XrfTre.ItemHeight = 18
	Me.XrfTre.Location = New System.Drawing.Point(3, 3)
	Me.XrfTre.Name = "XrfTre"
	Me.XrfTre.SelectedImageIndex = 0
	Me.XrfTre.Size = New System.Drawing.Size(301, 344)
	'
	'ImgDrk
	'
	Me.ImgDrk.ImageStream = CType(resources.GetObject("ImgDrk.ImageStream"), System.Windows.Forms.ImageListStreamer)
	Me.ImgDrk.TransparentColor = System.Drawing.Color.Transparent
	Me.ImgDrk.Images.SetKeyName(0, "CAD_DK.png")
	Me.ImgDrk.Images.SetKeyName(1, "CADDWG_DK.png")
	Me.ImgDrk.Images.SetKeyName(2, "CADXREF_DK.png")
	Me.ImgDrk.Images.SetKeyName(3, "CADXREFS_DK.png")
	'
	'InfLyo
	'
	Me.InfLyo.AutoSize = True
	Me.InfLyo.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
	Me.InfLyo.ColumnCount = 3
	Me.InfLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
	Me.InfLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
	Me.InfLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
	Me.InfLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
	Me.InfLyo.Controls.Add(Me.DatOne, 1, 1)
	Me.InfLyo.Controls.Add(Me.StoNam, 1, 0)
	Me.InfLyo.Controls.Add(Me.FilLbl, 0, 0)
	Me.InfLyo.Controls.Add(Me.DatLb1, 0, 1)
	Me.InfLyo.Controls.Add(Me.DatLb2, 0, 2)
	Me.InfLyo.Controls.Add(Me.DatTwo, 1, 2)
	Me.InfLyo.Controls.Add(Me.DatDif, 2, 1)
	Me.InfLyo.Dock = System.Windows.Forms.DockStyle.Fill
	Me.InfLyo.Location = New System.Drawing.Point(3, 353)
	Me.InfLyo.Name = "InfLyo"
	Me.InfLyo.RowCount = 3
	Me.InfLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
	Me.InfLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
	Me.InfLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
	Me.InfLyo.Size = New System.Drawing.Size(301, 58)
	'
	'DatOne
	'
	Me.DatOne.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
	Me.DatOne.AutoSize = True
	Me.DatOne.Location = New System.Drawing.Point(41, 21)
	Me.DatOne.Margin = New System.Windows.Forms.Padding(2)
	Me.DatOne.Name = "DatOne"
	Me.DatOne.Size = New System.Drawing.Size(236, 13)
	Me.DatOne.Text = "..."
	Me.DatOne.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
	'
	'StoNam
	'
	Me.StoNam.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
	Me.StoNam.AutoSize = True
	Me.InfLyo.SetColumnSpan(Me.StoNam, 2)
	Me.StoNam.Location = New System.Drawing.Point(41, 3)
	Me.StoNam.Margin = New System.Windows.Forms.Padding(2)
	Me.StoNam.Name = "StoNam"
	Me.StoNam.Size = New System.Drawing.Size(257, 13)
	Me.StoNam.Text = "..."
	Me.StoNam.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
	'
	'FilLbl
	'
	Me.FilLbl.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
	Me.FilLbl.AutoSize = True
	Me.FilLbl.Location = New System.Drawing.Point(3, 3)
	Me.FilLbl.Margin = New System.Windows.Forms.Padding(2)
	Me.FilLbl.Name = "FilLbl"
	Me.FilLbl.Size = New System.Drawing.Size(33, 13)
	Me.FilLbl.Text = "File:"
	Me.FilLbl.TextAlign = System.Drawing.ContentAlignment.MiddleRight
	'
	'DatLb1
	'
	Me.DatLb1.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
	Me.DatLb1.AutoSize = True
	Me.DatLb1.Location = New System.Drawing.Point(3, 21)
	Me.DatLb1.Margin = New System.Windows.Forms.Padding(2)
	Me.DatLb1.Name = "DatLb1"
	Me.DatLb1.Size = New System.Drawing.Size(33, 13)
	Me.DatLb1.Text = "Date:"
	Me.DatLb1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
	'
	'DatLb2
	'
	Me.DatLb2.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
	Me.DatLb2.AutoSize = True
	Me.DatLb2.Location = New System.Drawing.Point(3, 40)
	Me.DatLb2.Margin = New System.Windows.Forms.Padding(2)
	Me.DatLb2.Name = "DatLb2"
	Me.DatLb2.Size = New System.Drawing.Size(33, 13)
	Me.DatLb2.Text = "Disk:"
	Me.DatLb2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
	'
	'DatTwo
	'
	Me.DatTwo.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
	Me.DatTwo.AutoSize = True
	Me.DatTwo.Location = New System.Drawing.Point(41, 40)
	Me.DatTwo.Margin = New System.Windows.Forms.Padding(2)
	Me.DatTwo.Name = "DatTwo"
	Me.DatTwo.Size = New System.Drawing.Size(236, 13)
	Me.DatTwo.Text = "..."
	Me.DatTwo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
	'
	'DatDif
	'
	Me.DatDif.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
	Me.DatDif.AutoSize = True
	Me.DatDif.Location = New System.Drawing.Point(282, 31)
	Me.DatDif.Margin = New System.Windows.Forms.Padding(2)
	Me.DatDif.Name = "DatDif"
	Me.InfLyo.SetRowSpan(Me.DatDif, 2)
	Me.DatDif.Size = New System.Drawing.Size(16, 13)
	Me.DatDif.Text = "..."
	Me.DatDif.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
	'
	'ImgLgt
	'
	Me.ImgLgt.ImageStream = CType(resources.GetObject("ImgLgt.ImageStream"), System.Windows.Forms.ImageListStreamer)
	Me.ImgLgt.TransparentColor = System.Drawing.Color.Transparent
	Me.ImgLgt.Images.SetKeyName(0, "CAD_LT.png")
	Me.ImgLgt.Images.SetKeyName(1, "CADDWG_LT.png")
	Me.ImgLgt.Images.SetKeyName(2, "CADXREF_LT.png")
	Me.ImgLgt.Images.SetKeyName(3, "CADXREFS_LT.png")
	'
	'XrfRes
	'
	Me.XrfRes.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
	Me.XrfRes.Image = Global.ZalvaVio.My.Resources.Resources.RESOLVE_DK
	Me.XrfRes.ImageTransparentColor = System.Drawing.Color.Transparent
	Me.XrfRes.Name = "XrfRes"
	Me.XrfRes.Size = New System.Drawing.Size(23, 22)
	Me.XrfRes.Tag = "RESOLVE"
	Me.XrfRes.ToolTipText = "Bind Xrefs"
	'
	'XrefManager
	'
	Me.ClientSize = New System.Drawing.Size(313, 442)
	Me.Controls.Add(Me.FrmLyo)
	Me.Controls.Add(Me.TopBar)
	Me.MaximizeBox = False
	Me.MinimizeBox = False
	Me.Name = "XrefManager"
	Me.Padding = New System.Windows.Forms.Padding(3, 0, 3, 3)
	Me.ShowIcon = False
	Me.ShowInTaskbar = False
	Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
	Me.Text = "ZalvaVio Xref Manager"
	Me.TopBar.ResumeLayout(False)
	Me.TopBar.PerformLayout()
	Me.FrmLyo.ResumeLayout(False)
	Me.FrmLyo.PerformLayout()
	Me.InfLyo.ResumeLayout(False)
	Me.InfLyo.PerformLayout()
	Me.ResumeLayout(False)
	Me.PerformLayout()

End Sub
    Friend WithEvents TopBar As System.Windows.Forms.ToolStrip
    Friend WithEvents ShoHlp As System.Windows.Forms.ToolStripButton
    Friend WithEvents FrmLyo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents XrfTre As System.Windows.Forms.TreeView
    Friend WithEvents ImgDrk As System.Windows.Forms.ImageList
    Friend WithEvents ImgLgt As System.Windows.Forms.ImageList
    Friend WithEvents RepGen As System.Windows.Forms.ToolStripButton
    Friend WithEvents SepOne As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents XrfRel As System.Windows.Forms.ToolStripButton
    Friend WithEvents XrfUnl As System.Windows.Forms.ToolStripButton
    Friend WithEvents InfLyo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents DatOne As System.Windows.Forms.Label
    Friend WithEvents StoNam As System.Windows.Forms.Label
    Friend WithEvents FilLbl As System.Windows.Forms.Label
    Friend WithEvents DatLb1 As System.Windows.Forms.Label
    Friend WithEvents DatLb2 As System.Windows.Forms.Label
    Friend WithEvents DatTwo As System.Windows.Forms.Label
    Friend WithEvents DatDif As System.Windows.Forms.Label
    Friend WithEvents XrfAll As System.Windows.Forms.ToolStripButton
    Friend WithEvents XrfNon As System.Windows.Forms.ToolStripButton
    Friend WithEvents SepTwo As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents XrfBnd As System.Windows.Forms.ToolStripButton
    Friend WithEvents XrfRes As System.Windows.Forms.ToolStripButton
End Class
