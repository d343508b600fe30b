Imports Bricscad.ApplicationServices.Application
Imports BricscadApp = Bricscad.ApplicationServices.Application
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports Bricscad.EditorInput

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DimReport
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
        Me.FldBar = New System.Windows.Forms.ToolStrip()
        Me.SelAll = New System.Windows.Forms.ToolStripButton()
        Me.SelNon = New System.Windows.Forms.ToolStripButton()
        Me.StyGrd = New System.Windows.Forms.DataGridView()
        Me.TogFld = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.TxtFld = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SplCon = New System.Windows.Forms.SplitContainer()
        Me.DatRep = New ZalvaVio.CtlDataReport()
        Me.FldBar.SuspendLayout()
        Me.SplCon.Panel1.SuspendLayout()
        Me.SplCon.Panel2.SuspendLayout()
        Me.SplCon.SuspendLayout()
        Me.SuspendLayout()
        '
        'FldBar
        '
        Me.FldBar.AutoSize = False
        Me.FldBar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.FldBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SelAll, Me.SelNon})
        Me.FldBar.Location = New System.Drawing.Point(0, 0)
        Me.FldBar.Name = "FldBar"
        Me.FldBar.Padding = New System.Windows.Forms.Padding(3, 1, 1, 3)
        Me.FldBar.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.FldBar.Size = New System.Drawing.Size(188, 31)
        '
        'SelAll
        '
        Me.SelAll.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SelAll.Image = Global.ZalvaVio.My.Resources.Resources.CHECK1_DK
        Me.SelAll.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.SelAll.Name = "SelAll"
        Me.SelAll.Size = New System.Drawing.Size(23, 24)
        Me.SelAll.Tag = "CHECK1"
        Me.SelAll.Text = "Check All"
        '
        'SelNon
        '
        Me.SelNon.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SelNon.Image = Global.ZalvaVio.My.Resources.Resources.CHECK0_DK
        Me.SelNon.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.SelNon.Name = "SelNon"
        Me.SelNon.Size = New System.Drawing.Size(23, 24)
        Me.SelNon.Tag = "CHECK0"
        Me.SelNon.Text = "Check None"
        '
        'StyGrd
        '
        Me.StyGrd.AllowUserToAddRows = False
        Me.StyGrd.AllowUserToDeleteRows = False
        Me.StyGrd.AllowUserToResizeColumns = False
        Me.StyGrd.AllowUserToResizeRows = False
        Me.StyGrd.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.StyGrd.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.StyGrd.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.StyGrd.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.TogFld, Me.TxtFld})
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.StyGrd.DefaultCellStyle = DataGridViewCellStyle2
        Me.StyGrd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.StyGrd.Location = New System.Drawing.Point(0, 31)
        Me.StyGrd.Name = "StyGrd"
        Me.StyGrd.RowHeadersVisible = False
        Me.StyGrd.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.StyGrd.Size = New System.Drawing.Size(188, 532)
        '
        'TogFld
        '
        Me.TogFld.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.TogFld.HeaderText = "*"
        Me.TogFld.Name = "TogFld"
        Me.TogFld.Width = 19
        '
        'TxtFld
        '
        Me.TxtFld.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.TxtFld.HeaderText = "Style"
        Me.TxtFld.Name = "TxtFld"
        Me.TxtFld.ReadOnly = True
        '
        'SplCon
        '
        Me.SplCon.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplCon.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplCon.Location = New System.Drawing.Point(0, 0)
        Me.SplCon.Name = "SplCon"
        '
        'SplCon.Panel1
        '
        Me.SplCon.Panel1.Controls.Add(Me.StyGrd)
        Me.SplCon.Panel1.Controls.Add(Me.FldBar)
        Me.SplCon.Panel1.Padding = New System.Windows.Forms.Padding(0, 0, 0, 3)
        '
        'SplCon.Panel2
        '
        Me.SplCon.Panel2.Controls.Add(Me.DatRep)
        Me.SplCon.Panel2.Padding = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.SplCon.Size = New System.Drawing.Size(838, 566)
        Me.SplCon.SplitterDistance = 188
        '
        'DatRep
        '
        Me.DatRep.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DatRep.Location = New System.Drawing.Point(0, 3)
        Me.DatRep.Name = "DatRep"
        Me.DatRep.Size = New System.Drawing.Size(643, 560)
        '
        'DimReport
        '
        Me.ClientSize = New System.Drawing.Size(838, 566)
        Me.Controls.Add(Me.SplCon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(400, 200)
        Me.Name = "DimReport"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ZalvaVio Dimension Style Report"
        Me.FldBar.ResumeLayout(False)
        Me.FldBar.PerformLayout()
        Me.SplCon.Panel1.ResumeLayout(False)
        Me.SplCon.Panel2.ResumeLayout(False)
        Me.SplCon.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FldBar As System.Windows.Forms.ToolStrip
    Friend WithEvents SelAll As System.Windows.Forms.ToolStripButton
    Friend WithEvents SelNon As System.Windows.Forms.ToolStripButton
    Friend WithEvents StyGrd As System.Windows.Forms.DataGridView
    Friend WithEvents SplCon As System.Windows.Forms.SplitContainer
    Friend WithEvents DatRep As ZalvaVio.CtlDataReport
    Friend WithEvents TogFld As DataGridViewCheckBoxColumn
    Friend WithEvents TxtFld As DataGridViewTextBoxColumn
End Class
