<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class InqColorsUsed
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
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.ResFrm = New System.Windows.Forms.GroupBox()
        Me.PrcGrd = New System.Windows.Forms.DataGridView()
        Me._Color = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me._Layers = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TooStr = New System.Windows.Forms.ToolStrip()
        Me.ClpCpy = New System.Windows.Forms.ToolStripButton()
        Me.FilSav = New System.Windows.Forms.ToolStripButton()
        Me.Print = New System.Windows.Forms.ToolStripButton()
        Me.DrwTbl = New System.Windows.Forms.ToolStripButton()
        Me.ExpExl = New System.Windows.Forms.ToolStripButton()
        Me.ExpWrd = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.Help = New System.Windows.Forms.ToolStripButton()
        Me.ResFrm.SuspendLayout()
        Me.TooStr.SuspendLayout()
        Me.SuspendLayout()
        '
        'ResFrm
        '
        Me.ResFrm.Controls.Add(Me.PrcGrd)
        Me.ResFrm.Controls.Add(Me.TooStr)
        Me.ResFrm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ResFrm.Location = New System.Drawing.Point(6, 3)
        Me.ResFrm.Name = "ResFrm"
        Me.ResFrm.Padding = New System.Windows.Forms.Padding(6)
        Me.ResFrm.Size = New System.Drawing.Size(528, 311)
        Me.ResFrm.Text = "Results"
        '
        'PrcGrd
        '
        Me.PrcGrd.AllowUserToAddRows = False
        Me.PrcGrd.AllowUserToDeleteRows = False
        Me.PrcGrd.AllowUserToResizeColumns = False
        Me.PrcGrd.AllowUserToResizeRows = False
        Me.PrcGrd.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle19.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle19.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle19.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle19.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle19.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle19.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.PrcGrd.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle19
        Me.PrcGrd.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.PrcGrd.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me._Color, Me._Layers})
        DataGridViewCellStyle20.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle20.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle20.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle20.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle20.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle20.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle20.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.PrcGrd.DefaultCellStyle = DataGridViewCellStyle20
        Me.PrcGrd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PrcGrd.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.PrcGrd.Location = New System.Drawing.Point(6, 45)
        Me.PrcGrd.Name = "PrcGrd"
        Me.PrcGrd.RowHeadersVisible = False
        Me.PrcGrd.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.PrcGrd.Size = New System.Drawing.Size(516, 260)
        '
        '_Color
        '
        Me._Color.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me._Color.HeaderText = "Color"
        Me._Color.Name = "_Color"
        Me._Color.Width = 57
        '
        '_Layers
        '
        Me._Layers.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me._Layers.HeaderText = "Layers Used"
        Me._Layers.Name = "_Layers"
        '
        'TooStr
        '
        Me.TooStr.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.TooStr.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ClpCpy, Me.FilSav, Me.Print, Me.DrwTbl, Me.ExpExl, Me.ExpWrd, Me.ToolStripSeparator1, Me.Help})
        Me.TooStr.Location = New System.Drawing.Point(6, 19)
        Me.TooStr.Name = "TooStr"
        Me.TooStr.Padding = New System.Windows.Forms.Padding(0, 0, 0, 3)
        Me.TooStr.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.TooStr.Size = New System.Drawing.Size(516, 26)
        '
        'ClpCpy
        '
        Me.ClpCpy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ClpCpy.Image = Global.ZalvaVio.My.Resources.Resources.COPY_DK
        Me.ClpCpy.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.ClpCpy.Name = "ClpCpy"
        Me.ClpCpy.Size = New System.Drawing.Size(23, 20)
        Me.ClpCpy.Tag = "COPY"
        Me.ClpCpy.Text = "Copy to Clipboard"
        '
        'FilSav
        '
        Me.FilSav.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.FilSav.Image = Global.ZalvaVio.My.Resources.Resources.SAVE_DK
        Me.FilSav.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.FilSav.Name = "FilSav"
        Me.FilSav.Size = New System.Drawing.Size(23, 20)
        Me.FilSav.Tag = "SAVE"
        Me.FilSav.Text = "Save"
        '
        'Print
        '
        Me.Print.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Print.Image = Global.ZalvaVio.My.Resources.Resources.PRINT_DK
        Me.Print.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.Print.Name = "Print"
        Me.Print.Size = New System.Drawing.Size(23, 20)
        Me.Print.Tag = "PRINT"
        Me.Print.Text = "Print"
        '
        'DrwTbl
        '
        Me.DrwTbl.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.DrwTbl.Image = Global.ZalvaVio.My.Resources.Resources.CAD_DK
        Me.DrwTbl.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.DrwTbl.Name = "DrwTbl"
        Me.DrwTbl.Size = New System.Drawing.Size(23, 20)
        Me.DrwTbl.Tag = "CAD"
        Me.DrwTbl.Text = "Place as Table"
        '
        'ExpExl
        '
        Me.ExpExl.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ExpExl.Image = Global.ZalvaVio.My.Resources.Resources.EXCEL_DK
        Me.ExpExl.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.ExpExl.Name = "ExpExl"
        Me.ExpExl.Size = New System.Drawing.Size(23, 20)
        Me.ExpExl.Tag = "EXCEL"
        Me.ExpExl.Text = "Export To Excel"
        '
        'ExpWrd
        '
        Me.ExpWrd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ExpWrd.Image = Global.ZalvaVio.My.Resources.Resources.WORD_DK
        Me.ExpWrd.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.ExpWrd.Name = "ExpWrd"
        Me.ExpWrd.Size = New System.Drawing.Size(23, 20)
        Me.ExpWrd.Tag = "WORD"
        Me.ExpWrd.Text = "Export to Word"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 23)
        '
        'Help
        '
        Me.Help.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Help.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Help.Image = Global.ZalvaVio.My.Resources.Resources.HELP_DK
        Me.Help.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.Help.Name = "Help"
        Me.Help.Size = New System.Drawing.Size(23, 20)
        Me.Help.Tag = "HELP"
        Me.Help.Text = "Help"
        '
        'InqColorsUsed
        '
        Me.ClientSize = New System.Drawing.Size(540, 320)
        Me.Controls.Add(Me.ResFrm)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(200, 200)
        Me.Name = "InqColorsUsed"
        Me.Padding = New System.Windows.Forms.Padding(6, 3, 6, 6)
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ZalvaVio Colors Used"
        Me.ResFrm.ResumeLayout(False)
        Me.ResFrm.PerformLayout()
        Me.TooStr.ResumeLayout(False)
        Me.TooStr.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ResFrm As System.Windows.Forms.GroupBox
    Friend WithEvents TooStr As System.Windows.Forms.ToolStrip
    Friend WithEvents FilSav As System.Windows.Forms.ToolStripButton
    Friend WithEvents Print As System.Windows.Forms.ToolStripButton
    Friend WithEvents ExpExl As System.Windows.Forms.ToolStripButton
    Friend WithEvents ExpWrd As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Help As System.Windows.Forms.ToolStripButton
    Friend WithEvents PrcGrd As System.Windows.Forms.DataGridView
    Friend WithEvents ClpCpy As System.Windows.Forms.ToolStripButton
    Friend WithEvents DrwTbl As System.Windows.Forms.ToolStripButton
    Friend WithEvents _Color As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents _Layers As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
