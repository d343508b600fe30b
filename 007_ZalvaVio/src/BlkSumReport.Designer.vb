<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BlkSumReport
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
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.PrcGrd = New System.Windows.Forms.DataGridView()
        Me.BlkCnt = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BlkNam = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BlkPrp = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BlkDes = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TooStr = New System.Windows.Forms.ToolStrip()
        Me.SelObj = New System.Windows.Forms.ToolStripButton()
        Me.SepTwo = New System.Windows.Forms.ToolStripSeparator()
        Me.AddSym = New System.Windows.Forms.ToolStripButton()
        Me.SepThr = New System.Windows.Forms.ToolStripSeparator()
        Me.ClpCpy = New System.Windows.Forms.ToolStripButton()
        Me.FilSav = New System.Windows.Forms.ToolStripButton()
        Me.Print = New System.Windows.Forms.ToolStripButton()
        Me.DrwTbl = New System.Windows.Forms.ToolStripButton()
        Me.ExpExl = New System.Windows.Forms.ToolStripButton()
        Me.ExpWrd = New System.Windows.Forms.ToolStripButton()
        Me.SepOne = New System.Windows.Forms.ToolStripSeparator()
        Me.PrpMth = New System.Windows.Forms.ToolStripTextBox()
        Me.SepFou = New System.Windows.Forms.ToolStripSeparator()
        Me.Help = New System.Windows.Forms.ToolStripButton()
        Me.TooStr.SuspendLayout()
        Me.SuspendLayout()
        '
        'PrcGrd
        '
        Me.PrcGrd.AllowUserToAddRows = False
        Me.PrcGrd.AllowUserToDeleteRows = False
        Me.PrcGrd.AllowUserToResizeColumns = False
        Me.PrcGrd.AllowUserToResizeRows = False
        Me.PrcGrd.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle11.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle11.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle11.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle11.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle11.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.PrcGrd.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle11
        Me.PrcGrd.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.PrcGrd.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.BlkCnt, Me.BlkNam, Me.BlkPrp, Me.BlkDes})
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle12.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle12.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle12.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle12.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle12.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.PrcGrd.DefaultCellStyle = DataGridViewCellStyle12
        Me.PrcGrd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PrcGrd.Location = New System.Drawing.Point(3, 29)
        Me.PrcGrd.Name = "PrcGrd"
        Me.PrcGrd.RowHeadersVisible = False
        Me.PrcGrd.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.PrcGrd.Size = New System.Drawing.Size(553, 244)
        '
        'BlkCnt
        '
        Me.BlkCnt.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle13.Format = "N0"
        DataGridViewCellStyle13.NullValue = Nothing
        Me.BlkCnt.DefaultCellStyle = DataGridViewCellStyle13
        Me.BlkCnt.HeaderText = "Count"
        Me.BlkCnt.Name = "BlkCnt"
        Me.BlkCnt.ReadOnly = True
        Me.BlkCnt.Width = 61
        '
        'BlkNam
        '
        Me.BlkNam.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.BlkNam.HeaderText = "Block"
        Me.BlkNam.Name = "BlkNam"
        Me.BlkNam.ReadOnly = True
        Me.BlkNam.Width = 56
        '
        'BlkPrp
        '
        Me.BlkPrp.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.BlkPrp.HeaderText = "Property"
        Me.BlkPrp.Name = "BlkPrp"
        Me.BlkPrp.Width = 74
        '
        'BlkDes
        '
        Me.BlkDes.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.BlkDes.HeaderText = "Description"
        Me.BlkDes.Name = "BlkDes"
        Me.BlkDes.ReadOnly = True
        '
        'TooStr
        '
        Me.TooStr.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.TooStr.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SelObj, Me.SepTwo, Me.AddSym, Me.SepThr, Me.ClpCpy, Me.FilSav, Me.Print, Me.DrwTbl, Me.ExpExl, Me.ExpWrd, Me.SepOne, Me.PrpMth, Me.SepFou, Me.Help})
        Me.TooStr.Location = New System.Drawing.Point(3, 3)
        Me.TooStr.Name = "TooStr"
        Me.TooStr.Padding = New System.Windows.Forms.Padding(0, 0, 0, 3)
        Me.TooStr.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.TooStr.Size = New System.Drawing.Size(553, 26)
        '
        'SelObj
        '
        Me.SelObj.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SelObj.Image = My.Resources.Resources.PICKALL_DK
        Me.SelObj.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.SelObj.Name = "SelObj"
        Me.SelObj.Size = New System.Drawing.Size(23, 20)
        Me.SelObj.Tag = "PICK"
        Me.SelObj.Text = "Select Objects"
        '
        'SepTwo
        '
        Me.SepTwo.Name = "SepTwo"
        Me.SepTwo.Size = New System.Drawing.Size(6, 23)
        '
        'AddSym
        '
        Me.AddSym.Checked = True
        Me.AddSym.CheckOnClick = True
        Me.AddSym.CheckState = System.Windows.Forms.CheckState.Checked
        Me.AddSym.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.AddSym.Image = My.Resources.Resources.ADD_DK
        Me.AddSym.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.AddSym.Name = "AddSym"
        Me.AddSym.Size = New System.Drawing.Size(23, 20)
        Me.AddSym.Tag = "ADD"
        Me.AddSym.Text = "Add Symbol Column (on Table Place)"
        '
        'SepThr
        '
        Me.SepThr.Name = "SepThr"
        Me.SepThr.Size = New System.Drawing.Size(6, 23)
        '
        'ClpCpy
        '
        Me.ClpCpy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ClpCpy.Image = My.Resources.Resources.COPY_DK
        Me.ClpCpy.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.ClpCpy.Name = "ClpCpy"
        Me.ClpCpy.Size = New System.Drawing.Size(23, 20)
        Me.ClpCpy.Tag = "COPY"
        Me.ClpCpy.Text = "Copy to Clipboard"
        '
        'FilSav
        '
        Me.FilSav.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.FilSav.Image = My.Resources.Resources.SAVE_DK
        Me.FilSav.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.FilSav.Name = "FilSav"
        Me.FilSav.Size = New System.Drawing.Size(23, 20)
        Me.FilSav.Tag = "SAVE"
        Me.FilSav.Text = "Save"
        '
        'Print
        '
        Me.Print.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Print.Image = My.Resources.Resources.PRINT_DK
        Me.Print.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.Print.Name = "Print"
        Me.Print.Size = New System.Drawing.Size(23, 20)
        Me.Print.Tag = "PRINT"
        Me.Print.Text = "Print"
        '
        'DrwTbl
        '
        Me.DrwTbl.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.DrwTbl.Image = My.Resources.Resources.CAD_DK
        Me.DrwTbl.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.DrwTbl.Name = "DrwTbl"
        Me.DrwTbl.Size = New System.Drawing.Size(23, 20)
        Me.DrwTbl.Tag = "CAD"
        Me.DrwTbl.Text = "Place as CAD Table"
        '
        'ExpExl
        '
        Me.ExpExl.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ExpExl.Image = My.Resources.Resources.EXCEL_DK
        Me.ExpExl.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.ExpExl.Name = "ExpExl"
        Me.ExpExl.Size = New System.Drawing.Size(23, 20)
        Me.ExpExl.Tag = "EXCEL"
        Me.ExpExl.Text = "Export To Excel"
        '
        'ExpWrd
        '
        Me.ExpWrd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ExpWrd.Image = My.Resources.Resources.WORD_DK
        Me.ExpWrd.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.ExpWrd.Name = "ExpWrd"
        Me.ExpWrd.Size = New System.Drawing.Size(23, 20)
        Me.ExpWrd.Tag = "WORD"
        Me.ExpWrd.Text = "Export to Word"
        '
        'SepOne
        '
        Me.SepOne.Name = "SepOne"
        Me.SepOne.Size = New System.Drawing.Size(6, 23)
        '
        'PrpMth
        '
        Me.PrpMth.Name = "PrpMth"
        Me.PrpMth.Size = New System.Drawing.Size(180, 23)
        Me.PrpMth.ToolTipText = "Property Match"
        '
        'SepFou
        '
        Me.SepFou.Name = "SepFou"
        Me.SepFou.Size = New System.Drawing.Size(6, 23)
        '
        'Help
        '
        Me.Help.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Help.Image = My.Resources.Resources.HELP_DK
        Me.Help.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.Help.Name = "Help"
        Me.Help.Size = New System.Drawing.Size(23, 20)
        Me.Help.Tag = "HELP"
        Me.Help.Text = "Help"
        '
        'BlkSumReport
        '
        Me.ClientSize = New System.Drawing.Size(559, 276)
        Me.Controls.Add(Me.PrcGrd)
        Me.Controls.Add(Me.TooStr)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "BlkSumReport"
        Me.Padding = New System.Windows.Forms.Padding(3)
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ZalvaVio Block Summary"
        Me.TooStr.ResumeLayout(False)
        Me.TooStr.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TooStr As System.Windows.Forms.ToolStrip
    Friend WithEvents SelObj As System.Windows.Forms.ToolStripButton
    Friend WithEvents SepTwo As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents FilSav As System.Windows.Forms.ToolStripButton
    Friend WithEvents Print As System.Windows.Forms.ToolStripButton
    Friend WithEvents ExpExl As System.Windows.Forms.ToolStripButton
    Friend WithEvents ExpWrd As System.Windows.Forms.ToolStripButton
    Friend WithEvents SepOne As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Help As System.Windows.Forms.ToolStripButton
    Friend WithEvents PrcGrd As System.Windows.Forms.DataGridView
    Friend WithEvents ClpCpy As System.Windows.Forms.ToolStripButton
    Friend WithEvents DrwTbl As System.Windows.Forms.ToolStripButton
    Friend WithEvents AddSym As System.Windows.Forms.ToolStripButton
    Friend WithEvents SepThr As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BlkCnt As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BlkNam As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BlkPrp As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BlkDes As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SepFou As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PrpMth As System.Windows.Forms.ToolStripTextBox
End Class
