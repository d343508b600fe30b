<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ObjHyperEdit
    Inherits System.Windows.Forms.Form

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.HypGrd = New System.Windows.Forms.DataGridView
        Me._Name = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me._Description = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me._SubLocation = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TopBar = New System.Windows.Forms.ToolStrip
        Me.ObjSel = New System.Windows.Forms.ToolStripButton
        Me.HypSav = New System.Windows.Forms.ToolStripButton
        Me.ShoHlp = New System.Windows.Forms.ToolStripButton
        Me.TopBar.SuspendLayout()
        CType(Me.HypGrd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'HypGrd
        '
        Me.HypGrd.AllowUserToAddRows = True
        Me.HypGrd.AllowUserToDeleteRows = True
        Me.HypGrd.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me._Name, Me._Description, Me._SubLocation})
        Me.HypGrd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HypGrd.Enabled = False
        Me.HypGrd.Name = "HypGrd"
        Me.HypGrd.TabIndex = 1
        '
        '_Name
        '
        Me._Name.HeaderText = "Link"
        Me._Name.Name = "_Name"
        Me._Name.Width = 240
        '
        '_Description
        '
        Me._Description.HeaderText = "Description"
        Me._Description.Name = "_Description"
        Me._Description.Width = 160
        '
        '_SubLocation
        '
        Me._SubLocation.HeaderText = "Sub Location"
        Me._SubLocation.Name = "_SubLocation"
        Me._SubLocation.Width = 100
        '
        'TopBar
        '
        Me.TopBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ObjSel, Me.HypSav, Me.ShoHlp})
        Me.TopBar.Name = "TopBar"
        Me.TopBar.TabIndex = 0
        '
        'ObjSel
        '
        Me.ObjSel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ObjSel.Name = "ObjSel"
        Me.ObjSel.Text = "Select Object"
        '
        'HypSav
        '
        Me.HypSav.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.HypSav.Enabled = False
        Me.HypSav.Name = "HypSav"
        Me.HypSav.Text = "Save Links"
        '
        'ShoHlp
        '
        Me.ShoHlp.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ShoHlp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ShoHlp.Name = "ShoHlp"
        Me.ShoHlp.Text = "Help"
        '
        'ObjHyperEdit
        '
        Me.ClientSize = New System.Drawing.Size(560, 260)
        Me.Controls.Add(Me.HypGrd)
        Me.Controls.Add(Me.TopBar)
        Me.MinimizeBox = False
        Me.Name = "ObjHyperEdit"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Object Hyperlinks"
        Me.TopBar.ResumeLayout(False)
        Me.TopBar.PerformLayout()
        CType(Me.HypGrd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents HypGrd As System.Windows.Forms.DataGridView
    Friend WithEvents _Name As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents _Description As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents _SubLocation As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TopBar As System.Windows.Forms.ToolStrip
    Friend WithEvents ObjSel As System.Windows.Forms.ToolStripButton
    Friend WithEvents HypSav As System.Windows.Forms.ToolStripButton
    Friend WithEvents ShoHlp As System.Windows.Forms.ToolStripButton
End Class
