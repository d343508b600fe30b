<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ObjUnErase
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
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

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.ResGrd = New System.Windows.Forms.DataGridView
        Me._Restore = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me._Handle = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me._Type = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me._Layout = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me._Layer = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me._Color = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me._Bounds = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TopBar = New System.Windows.Forms.ToolStrip
        Me.ObjScn = New System.Windows.Forms.ToolStripButton
        Me.ObjUne = New System.Windows.Forms.ToolStripButton
        Me.SelAll = New System.Windows.Forms.ToolStripButton
        Me.ClrAll = New System.Windows.Forms.ToolStripButton
        Me.ShoHlp = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel
        Me.ResLay = New System.Windows.Forms.ToolStripTextBox
        Me.TopBar.SuspendLayout()
        Me.SuspendLayout()
        '
        'ResGrd
        '
        Me.ResGrd.AllowUserToAddRows = False
        Me.ResGrd.AllowUserToDeleteRows = False
        Me.ResGrd.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.ResGrd.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.ResGrd.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.ResGrd.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me._Restore, Me._Handle, Me._Type, Me._Layout, Me._Layer, Me._Color, Me._Bounds})
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.ResGrd.DefaultCellStyle = DataGridViewCellStyle2
        Me.ResGrd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ResGrd.Location = New System.Drawing.Point(3, 25)
        Me.ResGrd.Name = "ResGrd"
        Me.ResGrd.RowHeadersVisible = False
        Me.ResGrd.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.ResGrd.Size = New System.Drawing.Size(600, 431)
        '
        '_Restore
        '
        Me._Restore.HeaderText = "*"
        Me._Restore.Name = "_Restore"
        Me._Restore.Width = 25
        '
        '_Handle
        '
        Me._Handle.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me._Handle.HeaderText = "Handle"
        Me._Handle.Name = "_Handle"
        Me._Handle.ReadOnly = True
        Me._Handle.Width = 66
        '
        '_Type
        '
        Me._Type.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me._Type.HeaderText = "Type"
        Me._Type.Name = "_Type"
        Me._Type.ReadOnly = True
        Me._Type.Width = 56
        '
        '_Layout
        '
        Me._Layout.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me._Layout.HeaderText = "Layout"
        Me._Layout.Name = "_Layout"
        Me._Layout.ReadOnly = True
        Me._Layout.Width = 64
        '
        '_Layer
        '
        Me._Layer.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me._Layer.HeaderText = "Layer"
        Me._Layer.Name = "_Layer"
        Me._Layer.ReadOnly = True
        Me._Layer.Width = 58
        '
        '_Color
        '
        Me._Color.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me._Color.HeaderText = "Color"
        Me._Color.Name = "_Color"
        Me._Color.ReadOnly = True
        Me._Color.Width = 56
        '
        '_Bounds
        '
        Me._Bounds.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me._Bounds.HeaderText = "Bounds"
        Me._Bounds.Name = "_Bounds"
        Me._Bounds.ReadOnly = True
        '
        'TopBar
        '
        Me.TopBar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.TopBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ObjScn, Me.ObjUne, Me.SelAll, Me.ClrAll, Me.ShoHlp, Me.ToolStripSeparator1, Me.ToolStripLabel1, Me.ResLay})
        Me.TopBar.Location = New System.Drawing.Point(3, 0)
        Me.TopBar.Name = "TopBar"
        Me.TopBar.Padding = New System.Windows.Forms.Padding(0)
        Me.TopBar.Size = New System.Drawing.Size(600, 25)
        '
        'ObjScn
        '
        Me.ObjScn.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ObjScn.Image = Global.ZalvaVio.My.Resources.Resources.REFRESH_DK
        Me.ObjScn.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.ObjScn.Name = "ObjScn"
        Me.ObjScn.Size = New System.Drawing.Size(23, 22)
        Me.ObjScn.Tag = "REFRESH"
        Me.ObjScn.Text = "Scan"
        Me.ObjScn.ToolTipText = "Scan Drawing Objects"
        '
        'ObjUne
        '
        Me.ObjUne.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ObjUne.Image = Global.ZalvaVio.My.Resources.Resources.ACCEPT_DK
        Me.ObjUne.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.ObjUne.Name = "ObjUne"
        Me.ObjUne.Size = New System.Drawing.Size(23, 22)
        Me.ObjUne.Tag = "ACCEPT"
        Me.ObjUne.Text = "UnErase"
        '
        'SelAll
        '
        Me.SelAll.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SelAll.Image = Global.ZalvaVio.My.Resources.Resources.PLUS_DK
        Me.SelAll.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.SelAll.Name = "SelAll"
        Me.SelAll.Size = New System.Drawing.Size(23, 22)
        Me.SelAll.Tag = "PLUS"
        Me.SelAll.Text = "Select All"
        Me.SelAll.ToolTipText = "Select All Records"
        '
        'ClrAll
        '
        Me.ClrAll.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ClrAll.Image = Global.ZalvaVio.My.Resources.Resources.MINUS_DK
        Me.ClrAll.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.ClrAll.Name = "ClrAll"
        Me.ClrAll.Size = New System.Drawing.Size(23, 22)
        Me.ClrAll.Tag = "MINUS"
        Me.ClrAll.Text = "Clear All"
        Me.ClrAll.ToolTipText = "Clear All Records"
        '
        'ShoHlp
        '
        Me.ShoHlp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ShoHlp.Image = Global.ZalvaVio.My.Resources.Resources.HELP_DK
        Me.ShoHlp.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.ShoHlp.Name = "ShoHlp"
        Me.ShoHlp.Size = New System.Drawing.Size(23, 22)
        Me.ShoHlp.Tag = "HELP"
        Me.ShoHlp.Text = "Help"
        Me.ShoHlp.ToolTipText = "Display Help"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(64, 22)
        Me.ToolStripLabel1.Text = "Restore To:"
        '
        'ResLay
        '
        Me.ResLay.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ResLay.Name = "ResLay"
        Me.ResLay.Size = New System.Drawing.Size(100, 25)
        Me.ResLay.Text = "<ObjectLayer>"
        '
        'ObjUnErase
        '
        Me.ClientSize = New System.Drawing.Size(606, 459)
        Me.Controls.Add(Me.ResGrd)
        Me.Controls.Add(Me.TopBar)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ObjUnErase"
        Me.Padding = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ZalvaVio Object UnErase"
        Me.TopBar.ResumeLayout(False)
        Me.TopBar.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ResGrd As System.Windows.Forms.DataGridView
    Friend WithEvents TopBar As System.Windows.Forms.ToolStrip
    Friend WithEvents ObjScn As System.Windows.Forms.ToolStripButton
    Friend WithEvents ObjUne As System.Windows.Forms.ToolStripButton
    Friend WithEvents SelAll As System.Windows.Forms.ToolStripButton
    Friend WithEvents ClrAll As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ResLay As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents _Restore As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents _Handle As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents _Type As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents _Layout As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents _Layer As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents _Color As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents _Bounds As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ShoHlp As System.Windows.Forms.ToolStripButton
End Class
