<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ImgPdfImport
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
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        DataGridViewCellStyle3 = New System.Windows.Forms.DataGridViewCellStyle()
        DataGridViewCellStyle4 = New System.Windows.Forms.DataGridViewCellStyle()
        Me.PrmFrm = New System.Windows.Forms.GroupBox()
        Me.PrmLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PreSiz = New System.Windows.Forms.TextBox()
        Me.FilLbl = New System.Windows.Forms.Label()
        Me.FilNam = New System.Windows.Forms.TextBox()
        Me.FilSel = New System.Windows.Forms.Button()
        Me.MinLbl = New System.Windows.Forms.Label()
        Me.MinSiz = New System.Windows.Forms.TextBox()
        Me.Cancel = New System.Windows.Forms.Button()
        Me.Accept = New System.Windows.Forms.Button()
        Me.ShoHlp = New System.Windows.Forms.Button()
        Me.ResFrm = New System.Windows.Forms.GroupBox()
        Me.WrkGrd = New System.Windows.Forms.DataGridView()
        Me.ImgPag = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ImgPre = New System.Windows.Forms.DataGridViewImageColumn()
        Me.ImgNam = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ImgSiz = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.RepTbr = New System.Windows.Forms.ToolStrip()
        Me.TbrCpy = New System.Windows.Forms.ToolStripButton()
        Me.SepOne = New System.Windows.Forms.ToolStripSeparator()
        Me.TbrPrt = New System.Windows.Forms.ToolStripButton()
        Me.TbrTbl = New System.Windows.Forms.ToolStripButton()
        Me.TbrExl = New System.Windows.Forms.ToolStripButton()
        Me.TbrWrd = New System.Windows.Forms.ToolStripButton()
        Me.FrmLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.BtnLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.PrmFrm.SuspendLayout()
        Me.PrmLyo.SuspendLayout()
        Me.ResFrm.SuspendLayout()
        Me.RepTbr.SuspendLayout()
        Me.FrmLyo.SuspendLayout()
        Me.BtnLyo.SuspendLayout()
        Me.SuspendLayout()
        '
        'PrmFrm
        '
        Me.PrmFrm.BackColor = System.Drawing.SystemColors.Control
        Me.PrmFrm.Controls.Add(Me.PrmLyo)
        Me.PrmFrm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PrmFrm.Location = New System.Drawing.Point(3, 3)
        Me.PrmFrm.Name = "PrmFrm"
        Me.PrmFrm.Padding = New System.Windows.Forms.Padding(6, 3, 6, 6)
        Me.PrmFrm.Size = New System.Drawing.Size(351, 76)
        Me.PrmFrm.Text = "Parameters"
        '
        'PrmLyo
        '
        Me.PrmLyo.ColumnCount = 5
        Me.PrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.PrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.PrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.PrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.PrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.PrmLyo.Controls.Add(Me.Label1, 0, 1)
        Me.PrmLyo.Controls.Add(Me.PreSiz, 1, 1)
        Me.PrmLyo.Controls.Add(Me.FilLbl, 0, 0)
        Me.PrmLyo.Controls.Add(Me.FilNam, 1, 0)
        Me.PrmLyo.Controls.Add(Me.FilSel, 4, 0)
        Me.PrmLyo.Controls.Add(Me.MinLbl, 2, 1)
        Me.PrmLyo.Controls.Add(Me.MinSiz, 3, 1)
        Me.PrmLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PrmLyo.Location = New System.Drawing.Point(6, 16)
        Me.PrmLyo.Name = "PrmLyo"
        Me.PrmLyo.RowCount = 2
        Me.PrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.PrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.PrmLyo.Size = New System.Drawing.Size(339, 54)
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Location = New System.Drawing.Point(5, 34)
        Me.Label1.Margin = New System.Windows.Forms.Padding(3, 0, 1, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(48, 13)
        Me.Label1.Text = "Preview:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PreSiz
        '
        Me.PreSiz.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PreSiz.Location = New System.Drawing.Point(57, 30)
        Me.PreSiz.Name = "PreSiz"
        Me.PreSiz.Size = New System.Drawing.Size(77, 20)
        '
        'FilLbl
        '
        Me.FilLbl.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.FilLbl.AutoSize = True
        Me.FilLbl.BackColor = System.Drawing.SystemColors.Control
        Me.FilLbl.Location = New System.Drawing.Point(3, 7)
        Me.FilLbl.Margin = New System.Windows.Forms.Padding(3, 0, 1, 0)
        Me.FilLbl.Name = "FilLbl"
        Me.FilLbl.Size = New System.Drawing.Size(50, 13)
        Me.FilLbl.Text = "PDF File:"
        Me.FilLbl.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'FilNam
        '
        Me.FilNam.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PrmLyo.SetColumnSpan(Me.FilNam, 3)
        Me.FilNam.Location = New System.Drawing.Point(57, 3)
        Me.FilNam.Name = "FilNam"
        Me.FilNam.Size = New System.Drawing.Size(215, 20)
        '
        'FilSel
        '
        Me.FilSel.BackColor = System.Drawing.SystemColors.Control
        Me.FilSel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FilSel.Location = New System.Drawing.Point(277, 2)
        Me.FilSel.Margin = New System.Windows.Forms.Padding(2)
        Me.FilSel.Name = "FilSel"
        Me.FilSel.Size = New System.Drawing.Size(60, 23)
        Me.FilSel.Text = "Select ..."
        '
        'MinLbl
        '
        Me.MinLbl.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.MinLbl.AutoSize = True
        Me.MinLbl.BackColor = System.Drawing.SystemColors.Control
        Me.MinLbl.Location = New System.Drawing.Point(140, 34)
        Me.MinLbl.Margin = New System.Windows.Forms.Padding(3, 0, 1, 0)
        Me.MinLbl.Name = "MinLbl"
        Me.MinLbl.Size = New System.Drawing.Size(51, 13)
        Me.MinLbl.Text = "Minimum:"
        Me.MinLbl.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'MinSiz
        '
        Me.MinSiz.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MinSiz.Location = New System.Drawing.Point(195, 30)
        Me.MinSiz.Name = "MinSiz"
        Me.MinSiz.Size = New System.Drawing.Size(77, 20)
        '
        'Cancel
        '
        Me.Cancel.BackColor = System.Drawing.SystemColors.Control
        Me.Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Cancel.Location = New System.Drawing.Point(104, 2)
        Me.Cancel.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(95, 28)
        Me.Cancel.Text = "Cancel"
        '
        'Accept
        '
        Me.Accept.BackColor = System.Drawing.SystemColors.Control
        Me.Accept.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Accept.Location = New System.Drawing.Point(3, 2)
        Me.Accept.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Accept.Name = "Accept"
        Me.Accept.Size = New System.Drawing.Size(95, 28)
        Me.Accept.Text = "OK"
        '
        'ShoHlp
        '
        Me.ShoHlp.BackColor = System.Drawing.SystemColors.Control
        Me.ShoHlp.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ShoHlp.Location = New System.Drawing.Point(205, 2)
        Me.ShoHlp.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.ShoHlp.Name = "ShoHlp"
        Me.ShoHlp.Size = New System.Drawing.Size(95, 28)
        Me.ShoHlp.Text = "Help"
        '
        'ResFrm
        '
        Me.ResFrm.BackColor = System.Drawing.SystemColors.Control
        Me.ResFrm.Controls.Add(Me.WrkGrd)
        Me.ResFrm.Controls.Add(Me.RepTbr)
        Me.ResFrm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ResFrm.Location = New System.Drawing.Point(3, 85)
        Me.ResFrm.Name = "ResFrm"
        Me.ResFrm.Size = New System.Drawing.Size(351, 409)
        Me.ResFrm.Text = "Results"
        '
        'WrkGrd
        '
        Me.WrkGrd.AllowUserToAddRows = False
        Me.WrkGrd.AllowUserToDeleteRows = False
        Me.WrkGrd.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.WrkGrd.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.WrkGrd.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.WrkGrd.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.WrkGrd.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ImgPag, Me.ImgPre, Me.ImgNam, Me.ImgSiz})
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.WrkGrd.DefaultCellStyle = DataGridViewCellStyle2
        Me.WrkGrd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WrkGrd.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.WrkGrd.Location = New System.Drawing.Point(3, 41)
        Me.WrkGrd.MultiSelect = False
        Me.WrkGrd.Name = "WrkGrd"
        Me.WrkGrd.RowHeadersWidth = 28
        Me.WrkGrd.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.WrkGrd.Size = New System.Drawing.Size(345, 365)
        '
        'ImgPag
        '
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopCenter
        Me.ImgPag.DefaultCellStyle = DataGridViewCellStyle3
        Me.ImgPag.HeaderText = "Page"
        Me.ImgPag.Name = "ImgPag"
        Me.ImgPag.ReadOnly = True
        '
        'ImgPre
        '
        Me.ImgPre.HeaderText = "Preview"
        Me.ImgPre.Name = "ImgPre"
        Me.ImgPre.ReadOnly = True
        Me.ImgPre.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.ImgPre.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'ImgNam
        '
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        Me.ImgNam.DefaultCellStyle = DataGridViewCellStyle4
        Me.ImgNam.HeaderText = "Name"
        Me.ImgNam.Name = "ImgNam"
        Me.ImgNam.ReadOnly = True
        '
        'ImgSiz
        '
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopCenter
        Me.ImgSiz.DefaultCellStyle = DataGridViewCellStyle5
        Me.ImgSiz.HeaderText = "Size"
        Me.ImgSiz.Name = "ImgSiz"
        Me.ImgSiz.ReadOnly = True
        '
        'RepTbr
        '
        Me.RepTbr.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.RepTbr.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TbrCpy, Me.SepOne, Me.TbrPrt, Me.TbrTbl, Me.TbrExl, Me.TbrWrd})
        Me.RepTbr.Location = New System.Drawing.Point(3, 16)
        Me.RepTbr.Name = "RepTbr"
        Me.RepTbr.Padding = New System.Windows.Forms.Padding(0, 0, 0, 2)
        Me.RepTbr.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.RepTbr.Size = New System.Drawing.Size(345, 25)
        '
        'TbrCpy
        '
        Me.TbrCpy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TbrCpy.Image = Global.ZalvaVio.My.Resources.Resources.COPY_DK
        Me.TbrCpy.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TbrCpy.Name = "TbrCpy"
        Me.TbrCpy.Size = New System.Drawing.Size(23, 20)
        Me.TbrCpy.Tag = "COPY"
        Me.TbrCpy.Text = "Copy"
        '
        'SepOne
        '
        Me.SepOne.Name = "SepOne"
        Me.SepOne.Size = New System.Drawing.Size(6, 23)
        '
        'TbrPrt
        '
        Me.TbrPrt.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TbrPrt.Image = Global.ZalvaVio.My.Resources.Resources.PRINT_DK
        Me.TbrPrt.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TbrPrt.Name = "TbrPrt"
        Me.TbrPrt.Size = New System.Drawing.Size(23, 20)
        Me.TbrPrt.Tag = "PRINT"
        Me.TbrPrt.Text = "Print ..."
        '
        'TbrTbl
        '
        Me.TbrTbl.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TbrTbl.Image = Global.ZalvaVio.My.Resources.Resources.CAD_DK
        Me.TbrTbl.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TbrTbl.Name = "TbrTbl"
        Me.TbrTbl.Size = New System.Drawing.Size(23, 20)
        Me.TbrTbl.Tag = "CAD"
        Me.TbrTbl.Text = "Create CAD Table"
        '
        'TbrExl
        '
        Me.TbrExl.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TbrExl.Image = Global.ZalvaVio.My.Resources.Resources.EXCEL_DK
        Me.TbrExl.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TbrExl.Name = "TbrExl"
        Me.TbrExl.Size = New System.Drawing.Size(23, 20)
        Me.TbrExl.Tag = "EXCEL"
        Me.TbrExl.Text = "Export to Excel"
        '
        'TbrWrd
        '
        Me.TbrWrd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TbrWrd.Image = Global.ZalvaVio.My.Resources.Resources.WORD_DK
        Me.TbrWrd.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TbrWrd.Name = "TbrWrd"
        Me.TbrWrd.Size = New System.Drawing.Size(23, 20)
        Me.TbrWrd.Tag = "WORD"
        Me.TbrWrd.Text = "Send to Word"
        '
        'FrmLyo
        '
        Me.FrmLyo.ColumnCount = 1
        Me.FrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.FrmLyo.Controls.Add(Me.BtnLyo, 0, 2)
        Me.FrmLyo.Controls.Add(Me.ResFrm, 0, 1)
        Me.FrmLyo.Controls.Add(Me.PrmFrm, 0, 0)
        Me.FrmLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FrmLyo.Location = New System.Drawing.Point(3, 3)
        Me.FrmLyo.Name = "FrmLyo"
        Me.FrmLyo.RowCount = 3
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.FrmLyo.Size = New System.Drawing.Size(357, 535)
        '
        'BtnLyo
        '
        Me.BtnLyo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.BtnLyo.ColumnCount = 3
        Me.BtnLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.BtnLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.BtnLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.BtnLyo.Controls.Add(Me.Accept, 0, 0)
        Me.BtnLyo.Controls.Add(Me.Cancel, 1, 0)
        Me.BtnLyo.Controls.Add(Me.ShoHlp, 2, 0)
        Me.BtnLyo.Location = New System.Drawing.Point(27, 500)
        Me.BtnLyo.Name = "BtnLyo"
        Me.BtnLyo.RowCount = 1
        Me.BtnLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.BtnLyo.Size = New System.Drawing.Size(303, 32)
        '
        'ImgPdfImport
        '
        Me.AcceptButton = Me.Accept
        Me.CancelButton = Me.Cancel
        Me.ClientSize = New System.Drawing.Size(363, 541)
        Me.Controls.Add(Me.FrmLyo)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(325, 375)
        Me.Name = "ImgPdfImport"
        Me.Padding = New System.Windows.Forms.Padding(3)
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "PDF Import Images"
        Me.PrmFrm.ResumeLayout(False)
        Me.PrmLyo.ResumeLayout(False)
        Me.PrmLyo.PerformLayout()
        Me.ResFrm.ResumeLayout(False)
        Me.ResFrm.PerformLayout()
        Me.RepTbr.ResumeLayout(False)
        Me.RepTbr.PerformLayout()
        Me.FrmLyo.ResumeLayout(False)
        Me.BtnLyo.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
	Public WithEvents PrmFrm As System.Windows.Forms.GroupBox
	Public WithEvents FilLbl As System.Windows.Forms.Label
	Public WithEvents Cancel As System.Windows.Forms.Button
	Public WithEvents Accept As System.Windows.Forms.Button
	Public WithEvents ShoHlp As System.Windows.Forms.Button
	Public WithEvents ResFrm As System.Windows.Forms.GroupBox
	Friend WithEvents FrmLyo As System.Windows.Forms.TableLayoutPanel
	Friend WithEvents PrmLyo As System.Windows.Forms.TableLayoutPanel
	Friend WithEvents BtnLyo As System.Windows.Forms.TableLayoutPanel
	Friend WithEvents RepTbr As System.Windows.Forms.ToolStrip
	Friend WithEvents TbrCpy As System.Windows.Forms.ToolStripButton
	Friend WithEvents SepOne As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents TbrPrt As System.Windows.Forms.ToolStripButton
	Friend WithEvents TbrExl As System.Windows.Forms.ToolStripButton
	Friend WithEvents TbrWrd As System.Windows.Forms.ToolStripButton
	Friend WithEvents WrkGrd As System.Windows.Forms.DataGridView
	Friend WithEvents FilNam As System.Windows.Forms.TextBox
	Public WithEvents FilSel As System.Windows.Forms.Button
	Friend WithEvents ImgPag As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents ImgPre As System.Windows.Forms.DataGridViewImageColumn
	Friend WithEvents ImgNam As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents ImgSiz As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents PreSiz As System.Windows.Forms.TextBox
	Public WithEvents MinLbl As System.Windows.Forms.Label
	Friend WithEvents TbrTbl As System.Windows.Forms.ToolStripButton
	Public WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents MinSiz As System.Windows.Forms.TextBox
End Class
