<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BlkRedefine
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BlkRedefine))
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.TopBar = New System.Windows.Forms.ToolStrip()
        Me.TbrNew = New System.Windows.Forms.ToolStripButton()
        Me.TbrLod = New System.Windows.Forms.ToolStripButton()
        Me.TbrSav = New System.Windows.Forms.ToolStripButton()
        Me.SepOne = New System.Windows.Forms.ToolStripSeparator()
        Me.TbrBlk = New System.Windows.Forms.ToolStripButton()
        Me.TbrDwg = New System.Windows.Forms.ToolStripButton()
        Me.SepTwo = New System.Windows.Forms.ToolStripSeparator()
        Me.RedAtt = New System.Windows.Forms.ToolStripButton()
        Me.RedPos = New System.Windows.Forms.ToolStripButton()
        Me.RedWid = New System.Windows.Forms.ToolStripButton()
        Me.SepFiv = New System.Windows.Forms.ToolStripSeparator()
        Me.TbrCut = New System.Windows.Forms.ToolStripButton()
        Me.TbrCpy = New System.Windows.Forms.ToolStripButton()
        Me.TbrPst = New System.Windows.Forms.ToolStripButton()
        Me.SepThr = New System.Windows.Forms.ToolStripSeparator()
        Me.RowAdd = New System.Windows.Forms.ToolStripButton()
        Me.RowIns = New System.Windows.Forms.ToolStripButton()
        Me.RowDel = New System.Windows.Forms.ToolStripButton()
        Me.RowUpp = New System.Windows.Forms.ToolStripButton()
        Me.RowDnn = New System.Windows.Forms.ToolStripButton()
        Me.TbrSrt = New System.Windows.Forms.ToolStripButton()
        Me.SepFou = New System.Windows.Forms.ToolStripSeparator()
        Me.TbrPrt = New System.Windows.Forms.ToolStripButton()
        Me.TbrTbl = New System.Windows.Forms.ToolStripButton()
        Me.TbrExl = New System.Windows.Forms.ToolStripButton()
        Me.TbrWrd = New System.Windows.Forms.ToolStripButton()
        Me.PrcGrd = New System.Windows.Forms.DataGridView()
        Me.BlkCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DwgCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FrmLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.BtnLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.Accept = New System.Windows.Forms.Button()
        Me.Cancel = New System.Windows.Forms.Button()
        Me.ShoHlp = New System.Windows.Forms.Button()
        Me.TopBar.SuspendLayout()
        Me.FrmLyo.SuspendLayout()
        Me.BtnLyo.SuspendLayout()
        Me.SuspendLayout()
        '
        'TopBar
        '
        Me.TopBar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.TopBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TbrNew, Me.TbrLod, Me.TbrSav, Me.SepOne, Me.TbrBlk, Me.TbrDwg, Me.SepTwo, Me.RedAtt, Me.RedPos, Me.RedWid, Me.SepFiv, Me.TbrCut, Me.TbrCpy, Me.TbrPst, Me.SepThr, Me.RowAdd, Me.RowIns, Me.RowDel, Me.RowUpp, Me.RowDnn, Me.TbrSrt, Me.SepFou, Me.TbrPrt, Me.TbrTbl, Me.TbrExl, Me.TbrWrd})
        Me.TopBar.Location = New System.Drawing.Point(0, 0)
        Me.TopBar.Name = "TopBar"
        Me.TopBar.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.TopBar.Size = New System.Drawing.Size(630, 25)
        '
        'TbrNew
        '
        Me.TbrNew.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TbrNew.Image = Global.ZalvaVio.My.Resources.Resources.NEW_DK
        Me.TbrNew.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TbrNew.Name = "TbrNew"
        Me.TbrNew.Size = New System.Drawing.Size(23, 22)
        Me.TbrNew.Tag = "NEW"
        Me.TbrNew.Text = "Clear List"
        '
        'TbrLod
        '
        Me.TbrLod.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TbrLod.Image = Global.ZalvaVio.My.Resources.Resources.NEW_DK
        Me.TbrLod.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TbrLod.Name = "TbrLod"
        Me.TbrLod.Size = New System.Drawing.Size(23, 22)
        Me.TbrLod.Tag = "OPEN"
        Me.TbrLod.Text = "Open List"
        '
        'TbrSav
        '
        Me.TbrSav.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TbrSav.Image = Global.ZalvaVio.My.Resources.Resources.SAVE_DK
        Me.TbrSav.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TbrSav.Name = "TbrSav"
        Me.TbrSav.Size = New System.Drawing.Size(23, 22)
        Me.TbrSav.Tag = "SAVE"
        Me.TbrSav.Text = "Save List"
        '
        'SepOne
        '
        Me.SepOne.Name = "SepOne"
        Me.SepOne.Size = New System.Drawing.Size(6, 25)
        '
        'TbrBlk
        '
        Me.TbrBlk.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TbrBlk.Image = Global.ZalvaVio.My.Resources.Resources.REFRESH_DK
        Me.TbrBlk.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TbrBlk.Name = "TbrBlk"
        Me.TbrBlk.Size = New System.Drawing.Size(23, 22)
        Me.TbrBlk.Text = "Select Block"
        '
        'TbrDwg
        '
        Me.TbrDwg.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TbrDwg.Image = Global.ZalvaVio.My.Resources.Resources.REFRESH_DK
        Me.TbrDwg.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TbrDwg.Name = "TbrDwg"
        Me.TbrDwg.Size = New System.Drawing.Size(23, 22)
        Me.TbrDwg.Text = "Select DWG File"
        '
        'SepTwo
        '
        Me.SepTwo.Name = "SepTwo"
        Me.SepTwo.Size = New System.Drawing.Size(6, 25)
        '
        'RedAtt
        '
        Me.RedAtt.CheckOnClick = True
        Me.RedAtt.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.RedAtt.Image = Global.ZalvaVio.My.Resources.Resources.REFRESH_DK
        Me.RedAtt.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.RedAtt.Name = "RedAtt"
        Me.RedAtt.Size = New System.Drawing.Size(23, 22)
        Me.RedAtt.Tag = "REFRESH"
        Me.RedAtt.Text = "Reinsert / Sync Attributes"
        '
        'RedPos
        '
        Me.RedPos.CheckOnClick = True
        Me.RedPos.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.RedPos.Image = Global.ZalvaVio.My.Resources.Resources.WORD_DK
        Me.RedPos.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.RedPos.Name = "RedPos"
        Me.RedPos.Size = New System.Drawing.Size(23, 22)
        Me.RedPos.Text = "Preserve Positions"
        '
        'RedWid
        '
        Me.RedWid.CheckOnClick = True
        Me.RedWid.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.RedWid.Image = Global.ZalvaVio.My.Resources.Resources.ROWDELMID_LT
        Me.RedWid.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.RedWid.Name = "RedWid"
        Me.RedWid.Size = New System.Drawing.Size(23, 22)
        Me.RedWid.Text = "Preserve Widths"
        '
        'SepFiv
        '
        Me.SepFiv.Name = "SepFiv"
        Me.SepFiv.Size = New System.Drawing.Size(6, 25)
        '
        'TbrCut
        '
        Me.TbrCut.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TbrCut.Image = Global.ZalvaVio.My.Resources.Resources.CUT_DK
        Me.TbrCut.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TbrCut.Name = "TbrCut"
        Me.TbrCut.Size = New System.Drawing.Size(23, 22)
        Me.TbrCut.Tag = "CUT"
        Me.TbrCut.Text = "Cut"
        '
        'TbrCpy
        '
        Me.TbrCpy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TbrCpy.Image = Global.ZalvaVio.My.Resources.Resources.COPY_DK
        Me.TbrCpy.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TbrCpy.Name = "TbrCpy"
        Me.TbrCpy.Size = New System.Drawing.Size(23, 22)
        Me.TbrCpy.Tag = "COPY"
        Me.TbrCpy.Text = "Copy"
        '
        'TbrPst
        '
        Me.TbrPst.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TbrPst.Image = Global.ZalvaVio.My.Resources.Resources.PASTE_DK
        Me.TbrPst.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TbrPst.Name = "TbrPst"
        Me.TbrPst.Size = New System.Drawing.Size(23, 22)
        Me.TbrPst.Tag = "PASTE"
        Me.TbrPst.Text = "Paste"
        '
        'SepThr
        '
        Me.SepThr.Name = "SepThr"
        Me.SepThr.Size = New System.Drawing.Size(6, 25)
        '
        'RowAdd
        '
        Me.RowAdd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.RowAdd.Image = Global.ZalvaVio.My.Resources.Resources.ROWADDBOT_DK
        Me.RowAdd.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.RowAdd.Name = "RowAdd"
        Me.RowAdd.Size = New System.Drawing.Size(23, 22)
        Me.RowAdd.Tag = "ROWADDBOT"
        Me.RowAdd.Text = "Add Row"
        '
        'RowIns
        '
        Me.RowIns.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.RowIns.Image = Global.ZalvaVio.My.Resources.Resources.ROWINSMID_DK
        Me.RowIns.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.RowIns.Name = "RowIns"
        Me.RowIns.Size = New System.Drawing.Size(23, 22)
        Me.RowIns.Tag = "ROWINSMID"
        Me.RowIns.Text = "Insert Row"
        '
        'RowDel
        '
        Me.RowDel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.RowDel.Image = Global.ZalvaVio.My.Resources.Resources.ROWDELMID_DK
        Me.RowDel.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.RowDel.Name = "RowDel"
        Me.RowDel.Size = New System.Drawing.Size(23, 22)
        Me.RowDel.Tag = "ROWDELMID"
        Me.RowDel.Text = "Delete Row"
        '
        'RowUpp
        '
        Me.RowUpp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.RowUpp.Image = Global.ZalvaVio.My.Resources.Resources.ROWMOVUPP_DK
        Me.RowUpp.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.RowUpp.Name = "RowUpp"
        Me.RowUpp.Size = New System.Drawing.Size(23, 22)
        Me.RowUpp.Tag = "ROWMOVUPP"
        Me.RowUpp.Text = "Move Row Up"
        '
        'RowDnn
        '
        Me.RowDnn.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.RowDnn.Image = Global.ZalvaVio.My.Resources.Resources.ROWMOVDNN_DK
        Me.RowDnn.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.RowDnn.Name = "RowDnn"
        Me.RowDnn.Size = New System.Drawing.Size(23, 22)
        Me.RowDnn.Tag = "ROWMOVDNN"
        Me.RowDnn.Text = "Move Row Down"
        '
        'TbrSrt
        '
        Me.TbrSrt.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TbrSrt.Image = Global.ZalvaVio.My.Resources.Resources.SORTASC_DK
        Me.TbrSrt.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TbrSrt.Name = "TbrSrt"
        Me.TbrSrt.Size = New System.Drawing.Size(23, 22)
        Me.TbrSrt.Tag = "SORTASC"
        Me.TbrSrt.Text = "Sort Rows"
        '
        'SepFou
        '
        Me.SepFou.Name = "SepFou"
        Me.SepFou.Size = New System.Drawing.Size(6, 25)
        '
        'TbrPrt
        '
        Me.TbrPrt.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TbrPrt.Image = Global.ZalvaVio.My.Resources.Resources.PRINT_DK
        Me.TbrPrt.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TbrPrt.Name = "TbrPrt"
        Me.TbrPrt.Size = New System.Drawing.Size(23, 22)
        Me.TbrPrt.Tag = "PRINT"
        Me.TbrPrt.Text = "Print"
        '
        'TbrTbl
        '
        Me.TbrTbl.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TbrTbl.Image = Global.ZalvaVio.My.Resources.Resources.CAD_DK
        Me.TbrTbl.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TbrTbl.Name = "TbrTbl"
        Me.TbrTbl.Size = New System.Drawing.Size(23, 22)
        Me.TbrTbl.Tag = "CAD"
        Me.TbrTbl.Text = "Create CAD Table"
        '
        'TbrExl
        '
        Me.TbrExl.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TbrExl.Image = Global.ZalvaVio.My.Resources.Resources.EXCEL_DK
        Me.TbrExl.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TbrExl.Name = "TbrExl"
        Me.TbrExl.Size = New System.Drawing.Size(23, 22)
        Me.TbrExl.Tag = "EXCEL"
        Me.TbrExl.Text = "Export to Excel"
        '
        'TbrWrd
        '
        Me.TbrWrd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TbrWrd.Image = Global.ZalvaVio.My.Resources.Resources.WORD_DK
        Me.TbrWrd.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TbrWrd.Name = "TbrWrd"
        Me.TbrWrd.Size = New System.Drawing.Size(23, 22)
        Me.TbrWrd.Tag = "WORD"
        Me.TbrWrd.Text = "Send to Word"
        '
        'PrcGrd
        '
        Me.PrcGrd.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.PrcGrd.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.PrcGrd.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.PrcGrd.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.BlkCol, Me.DwgCol})
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.PrcGrd.DefaultCellStyle = DataGridViewCellStyle5
        Me.PrcGrd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PrcGrd.Location = New System.Drawing.Point(3, 3)
        Me.PrcGrd.Name = "PrcGrd"
        Me.PrcGrd.RowHeadersWidth = 28
        Me.PrcGrd.Size = New System.Drawing.Size(624, 381)
        '
        'BlkCol
        '
        Me.BlkCol.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.BlkCol.HeaderText = "Block"
        Me.BlkCol.Name = "BlkCol"
        Me.BlkCol.Width = 56
        '
        'DwgCol
        '
        Me.DwgCol.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DwgCol.HeaderText = "Drawing"
        Me.DwgCol.Name = "DwgCol"
        '
        'FrmLyo
        '
        Me.FrmLyo.ColumnCount = 1
        Me.FrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.FrmLyo.Controls.Add(Me.BtnLyo, 0, 1)
        Me.FrmLyo.Controls.Add(Me.PrcGrd, 0, 0)
        Me.FrmLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FrmLyo.Location = New System.Drawing.Point(0, 25)
        Me.FrmLyo.Name = "FrmLyo"
        Me.FrmLyo.RowCount = 2
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 38.0!))
        Me.FrmLyo.Size = New System.Drawing.Size(630, 425)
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
        Me.BtnLyo.Location = New System.Drawing.Point(163, 390)
        Me.BtnLyo.Name = "BtnLyo"
        Me.BtnLyo.RowCount = 1
        Me.BtnLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.BtnLyo.Size = New System.Drawing.Size(304, 32)
        '
        'Accept
        '
        Me.Accept.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Accept.Location = New System.Drawing.Point(3, 3)
        Me.Accept.Name = "Accept"
        Me.Accept.Size = New System.Drawing.Size(95, 26)
        Me.Accept.Text = "OK"
        '
        'Cancel
        '
        Me.Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Cancel.Location = New System.Drawing.Point(104, 3)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(95, 26)
        Me.Cancel.Text = "Cancel"
        '
        'ShoHlp
        '
        Me.ShoHlp.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ShoHlp.Location = New System.Drawing.Point(205, 3)
        Me.ShoHlp.Name = "ShoHlp"
        Me.ShoHlp.Size = New System.Drawing.Size(96, 26)
        Me.ShoHlp.Text = "Help"
        '
        'BlkRedefine
        '
        Me.AcceptButton = Me.Accept
        Me.CancelButton = Me.Cancel
        Me.ClientSize = New System.Drawing.Size(630, 450)
        Me.Controls.Add(Me.FrmLyo)
        Me.Controls.Add(Me.TopBar)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(400, 200)
        Me.Name = "BlkRedefine"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ZalvaVio Redefine Blocks"
        Me.TopBar.ResumeLayout(False)
        Me.TopBar.PerformLayout()
        Me.FrmLyo.ResumeLayout(False)
        Me.BtnLyo.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TopBar As System.Windows.Forms.ToolStrip
    Friend WithEvents TbrNew As System.Windows.Forms.ToolStripButton
    Friend WithEvents PrcGrd As System.Windows.Forms.DataGridView
    Friend WithEvents SepOne As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TbrCut As System.Windows.Forms.ToolStripButton
    Friend WithEvents TbrCpy As System.Windows.Forms.ToolStripButton
    Friend WithEvents TbrPst As System.Windows.Forms.ToolStripButton
    Friend WithEvents RowDel As System.Windows.Forms.ToolStripButton
    Friend WithEvents RowIns As System.Windows.Forms.ToolStripButton
    Friend WithEvents RowAdd As System.Windows.Forms.ToolStripButton
    Friend WithEvents RowUpp As System.Windows.Forms.ToolStripButton
    Friend WithEvents RowDnn As System.Windows.Forms.ToolStripButton
    Friend WithEvents TbrSrt As System.Windows.Forms.ToolStripButton
    Friend WithEvents SepFou As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TbrPrt As System.Windows.Forms.ToolStripButton
    Friend WithEvents FrmLyo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents BtnLyo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Accept As System.Windows.Forms.Button
    Friend WithEvents Cancel As System.Windows.Forms.Button
    Friend WithEvents ShoHlp As System.Windows.Forms.Button
    Friend WithEvents TbrExl As System.Windows.Forms.ToolStripButton
    Friend WithEvents TbrWrd As System.Windows.Forms.ToolStripButton
    Friend WithEvents TbrTbl As System.Windows.Forms.ToolStripButton
    Friend WithEvents SepThr As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TbrLod As System.Windows.Forms.ToolStripButton
    Friend WithEvents TbrSav As System.Windows.Forms.ToolStripButton
    Friend WithEvents SepTwo As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TbrBlk As System.Windows.Forms.ToolStripButton
    Friend WithEvents TbrDwg As System.Windows.Forms.ToolStripButton
    Friend WithEvents BlkCol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DwgCol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents RedAtt As System.Windows.Forms.ToolStripButton
    Friend WithEvents RedPos As System.Windows.Forms.ToolStripButton
    Friend WithEvents RedWid As System.Windows.Forms.ToolStripButton
    Friend WithEvents SepFiv As System.Windows.Forms.ToolStripSeparator
End Class
