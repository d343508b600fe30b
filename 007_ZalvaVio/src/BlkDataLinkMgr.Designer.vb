Imports Microsoft.VisualBasic.CompilerServices

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BlkDataLinkMgr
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim dataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim dataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BlkDataLinkMgr))
        Me.MainLayout = New System.Windows.Forms.TableLayoutPanel()
        Me.PrcGrd = New System.Windows.Forms.DataGridView()
        Me.LnkNam = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BlkNam = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TagNam = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TblNam = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ConStr = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TooBar = New System.Windows.Forms.ToolStrip()
        Me.TblNew = New System.Windows.Forms.ToolStripButton()
        Me.RowAdd = New System.Windows.Forms.ToolStripButton()
        Me.SelCon = New System.Windows.Forms.ToolStripButton()
        Me.ExpLnk = New System.Windows.Forms.ToolStripButton()
        Me.SepOne = New System.Windows.Forms.ToolStripSeparator()
        Me.TblLod = New System.Windows.Forms.ToolStripButton()
        Me.TblSav = New System.Windows.Forms.ToolStripButton()
        Me.SepTwo = New System.Windows.Forms.ToolStripSeparator()
        Me.TbrCpy = New System.Windows.Forms.ToolStripButton()
        Me.TbrPrt = New System.Windows.Forms.ToolStripButton()
        Me.TbrTbl = New System.Windows.Forms.ToolStripButton()
        Me.TbrExl = New System.Windows.Forms.ToolStripButton()
        Me.TbrWrd = New System.Windows.Forms.ToolStripButton()
        Me.SepThr = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.BtnLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.Accept = New System.Windows.Forms.Button()
        Me.Cancel = New System.Windows.Forms.Button()
        Me.ShoHlp = New System.Windows.Forms.Button()
        Me.MainLayout.SuspendLayout()
        Me.TooBar.SuspendLayout()
        Me.BtnLyo.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainLayout
        '
        Me.MainLayout.ColumnCount = 1
        Me.MainLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.MainLayout.Controls.Add(Me.PrcGrd, 0, 1)
        Me.MainLayout.Controls.Add(Me.TooBar, 0, 0)
        Me.MainLayout.Controls.Add(Me.BtnLyo, 0, 2)
        Me.MainLayout.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainLayout.Location = New System.Drawing.Point(3, 3)
        Me.MainLayout.Name = "MainLayout"
        Me.MainLayout.RowCount = 3
        Me.MainLayout.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.MainLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.MainLayout.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.MainLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.MainLayout.Size = New System.Drawing.Size(748, 382)
        '
        'PrcGrd
        '
        Me.PrcGrd.AllowUserToResizeColumns = False
        Me.PrcGrd.AllowUserToResizeRows = False
        Me.PrcGrd.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        dataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        dataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        dataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        dataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        dataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        dataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        dataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.PrcGrd.ColumnHeadersDefaultCellStyle = dataGridViewCellStyle1
        Me.PrcGrd.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.PrcGrd.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.LnkNam, Me.BlkNam, Me.TagNam, Me.TblNam, Me.ConStr})
        dataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        dataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        dataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        dataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        dataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        dataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        dataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.PrcGrd.DefaultCellStyle = dataGridViewCellStyle2
        Me.PrcGrd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PrcGrd.Location = New System.Drawing.Point(3, 29)
        Me.PrcGrd.Name = "PrcGrd"
        Me.PrcGrd.RowHeadersWidth = 24
        Me.PrcGrd.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.PrcGrd.Size = New System.Drawing.Size(742, 312)
        '
        'LnkNam
        '
        Me.LnkNam.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.LnkNam.HeaderText = "Name"
        Me.LnkNam.Name = "LnkNam"
        Me.LnkNam.Width = 59
        '
        'BlkNam
        '
        Me.BlkNam.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.BlkNam.HeaderText = "Block"
        Me.BlkNam.Name = "BlkNam"
        Me.BlkNam.Width = 56
        '
        'TagNam
        '
        Me.TagNam.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.TagNam.HeaderText = "Tag"
        Me.TagNam.Name = "TagNam"
        Me.TagNam.Width = 50
        '
        'TblNam
        '
        Me.TblNam.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.TblNam.HeaderText = "Table"
        Me.TblNam.Name = "TblNam"
        Me.TblNam.Width = 58
        '
        'ConStr
        '
        Me.ConStr.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.ConStr.HeaderText = "Connection String"
        Me.ConStr.Name = "ConStr"
        '
        'TooBar
        '
        Me.TooBar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TooBar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.TooBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TblNew, Me.RowAdd, Me.SelCon, Me.ExpLnk, Me.SepOne, Me.TblLod, Me.TblSav, Me.SepTwo, Me.TbrCpy, Me.TbrPrt, Me.TbrTbl, Me.TbrExl, Me.TbrWrd, Me.SepThr, Me.ToolStripButton1})
        Me.TooBar.Location = New System.Drawing.Point(0, 0)
        Me.TooBar.Name = "TooBar"
        Me.TooBar.Padding = New System.Windows.Forms.Padding(0, 0, 0, 3)
        Me.TooBar.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.TooBar.Size = New System.Drawing.Size(748, 26)
        '
        'TblNew
        '
        Me.TblNew.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TblNew.Image = CType(resources.GetObject("TblNew.Image"), System.Drawing.Image)
        Me.TblNew.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TblNew.Name = "TblNew"
        Me.TblNew.Size = New System.Drawing.Size(23, 20)
        Me.TblNew.Text = "Clear List"
        '
        'RowAdd
        '
        Me.RowAdd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.RowAdd.Image = Global.ZalvaVio.My.Resources.Resources.ROWADDBOT_DK
        Me.RowAdd.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.RowAdd.Name = "RowAdd"
        Me.RowAdd.Size = New System.Drawing.Size(23, 20)
        Me.RowAdd.Text = "Add Selected File ..."
        '
        'SelCon
        '
        Me.SelCon.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SelCon.Image = CType(resources.GetObject("SelCon.Image"), System.Drawing.Image)
        Me.SelCon.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.SelCon.Name = "SelCon"
        Me.SelCon.Size = New System.Drawing.Size(23, 20)
        Me.SelCon.Text = "Select Content ..."
        '
        'ExpLnk
        '
        Me.ExpLnk.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ExpLnk.Image = CType(resources.GetObject("ExpLnk.Image"), System.Drawing.Image)
        Me.ExpLnk.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.ExpLnk.Name = "ExpLnk"
        Me.ExpLnk.Size = New System.Drawing.Size(23, 20)
        Me.ExpLnk.Text = "Export & Link ..."
        '
        'SepOne
        '
        Me.SepOne.Name = "SepOne"
        Me.SepOne.Size = New System.Drawing.Size(6, 23)
        '
        'TblLod
        '
        Me.TblLod.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TblLod.Image = CType(resources.GetObject("TblLod.Image"), System.Drawing.Image)
        Me.TblLod.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TblLod.Name = "TblLod"
        Me.TblLod.Size = New System.Drawing.Size(23, 20)
        Me.TblLod.Text = "Load File ..."
        '
        'TblSav
        '
        Me.TblSav.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TblSav.Image = CType(resources.GetObject("TblSav.Image"), System.Drawing.Image)
        Me.TblSav.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TblSav.Name = "TblSav"
        Me.TblSav.Size = New System.Drawing.Size(23, 20)
        Me.TblSav.Text = "Save"
        '
        'SepTwo
        '
        Me.SepTwo.Name = "SepTwo"
        Me.SepTwo.Size = New System.Drawing.Size(6, 23)
        '
        'TbrCpy
        '
        Me.TbrCpy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TbrCpy.Image = Global.ZalvaVio.My.Resources.Resources.COPY_DK
        Me.TbrCpy.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TbrCpy.Name = "TbrCpy"
        Me.TbrCpy.Size = New System.Drawing.Size(23, 20)
        Me.TbrCpy.Text = "Copy to Clipboard"
        '
        'TbrPrt
        '
        Me.TbrPrt.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TbrPrt.Image = Global.ZalvaVio.My.Resources.Resources.PRINT_DK
        Me.TbrPrt.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TbrPrt.Name = "TbrPrt"
        Me.TbrPrt.Size = New System.Drawing.Size(23, 20)
        Me.TbrPrt.Text = "Print ..."
        '
        'TbrTbl
        '
        Me.TbrTbl.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TbrTbl.Image = Global.ZalvaVio.My.Resources.Resources.CAD_DK
        Me.TbrTbl.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TbrTbl.Name = "TbrTbl"
        Me.TbrTbl.Size = New System.Drawing.Size(23, 20)
        Me.TbrTbl.Text = "Place as Table"
        '
        'TbrExl
        '
        Me.TbrExl.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TbrExl.Image = Global.ZalvaVio.My.Resources.Resources.EXCEL_DK
        Me.TbrExl.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TbrExl.Name = "TbrExl"
        Me.TbrExl.Size = New System.Drawing.Size(23, 20)
        Me.TbrExl.Text = "Export To Excel"
        '
        'TbrWrd
        '
        Me.TbrWrd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TbrWrd.Image = Global.ZalvaVio.My.Resources.Resources.WORD_DK
        Me.TbrWrd.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TbrWrd.Name = "TbrWrd"
        Me.TbrWrd.Size = New System.Drawing.Size(23, 20)
        Me.TbrWrd.Text = "Export to Word"
        '
        'SepThr
        '
        Me.SepThr.Name = "SepThr"
        Me.SepThr.Size = New System.Drawing.Size(6, 23)
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton1.Image = CType(resources.GetObject("ToolStripButton1.Image"), System.Drawing.Image)
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(23, 20)
        Me.ToolStripButton1.Text = "Help"
        '
        'BtnLyo
        '
        Me.BtnLyo.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.BtnLyo.ColumnCount = 3
        Me.BtnLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.BtnLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.BtnLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.BtnLyo.Controls.Add(Me.Accept, 0, 0)
        Me.BtnLyo.Controls.Add(Me.Cancel, 1, 0)
        Me.BtnLyo.Controls.Add(Me.ShoHlp, 2, 0)
        Me.BtnLyo.Location = New System.Drawing.Point(215, 347)
        Me.BtnLyo.Name = "BtnLyo"
        Me.BtnLyo.RowCount = 1
        Me.BtnLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.BtnLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.BtnLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.BtnLyo.Size = New System.Drawing.Size(317, 32)
        '
        'Accept
        '
        Me.Accept.BackColor = System.Drawing.SystemColors.Control
        Me.Accept.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Accept.Location = New System.Drawing.Point(3, 3)
        Me.Accept.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.Accept.Name = "Accept"
        Me.Accept.Size = New System.Drawing.Size(99, 29)
        Me.Accept.Text = "OK"
        '
        'Cancel
        '
        Me.Cancel.BackColor = System.Drawing.SystemColors.Control
        Me.Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Cancel.Location = New System.Drawing.Point(108, 3)
        Me.Cancel.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(99, 29)
        Me.Cancel.Text = "Cancel"
        '
        'ShoHlp
        '
        Me.ShoHlp.BackColor = System.Drawing.SystemColors.Control
        Me.ShoHlp.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ShoHlp.Location = New System.Drawing.Point(213, 3)
        Me.ShoHlp.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.ShoHlp.Name = "ShoHlp"
        Me.ShoHlp.Size = New System.Drawing.Size(101, 29)
        Me.ShoHlp.Text = "Help"
        '
        'BlkDataLinkMgr
        '
        Me.AcceptButton = Me.Accept
        Me.CancelButton = Me.Cancel
        Me.ClientSize = New System.Drawing.Size(754, 388)
        Me.Controls.Add(Me.MainLayout)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "BlkDataLinkMgr"
        Me.Padding = New System.Windows.Forms.Padding(3)
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ZalvaVio DataBlocks Link Manager"
        Me.MainLayout.ResumeLayout(False)
        Me.MainLayout.PerformLayout()
        Me.TooBar.ResumeLayout(False)
        Me.TooBar.PerformLayout()
        Me.BtnLyo.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MainLayout As TableLayoutPanel
    Friend WithEvents BtnLyo As TableLayoutPanel
    Public WithEvents Accept As Button
    Public WithEvents Cancel As Button
    Public WithEvents ShoHlp As Button
    Friend WithEvents PrcGrd As DataGridView
    Friend WithEvents TooBar As ToolStrip
    Friend WithEvents TbrCpy As ToolStripButton
    Friend WithEvents TblSav As ToolStripButton
    Friend WithEvents TbrPrt As ToolStripButton
    Friend WithEvents TbrTbl As ToolStripButton
    Friend WithEvents TbrExl As ToolStripButton
    Friend WithEvents TbrWrd As ToolStripButton
    Friend WithEvents SepTwo As ToolStripSeparator
    Friend WithEvents ToolStripButton1 As ToolStripButton
    Friend WithEvents TblLod As ToolStripButton
    Friend WithEvents SepOne As ToolStripSeparator
    Friend WithEvents TblNew As ToolStripButton
    Friend WithEvents RowAdd As ToolStripButton
    Friend WithEvents SepThr As ToolStripSeparator
    Friend WithEvents SelCon As ToolStripButton
    Friend WithEvents LnkNam As DataGridViewTextBoxColumn
    Friend WithEvents BlkNam As DataGridViewTextBoxColumn
    Friend WithEvents TagNam As DataGridViewTextBoxColumn
    Friend WithEvents TblNam As DataGridViewTextBoxColumn
    Friend WithEvents ConStr As DataGridViewTextBoxColumn
    Friend WithEvents ExpLnk As ToolStripButton
End Class
