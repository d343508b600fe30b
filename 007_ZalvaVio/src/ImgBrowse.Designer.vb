<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ImgBrowse
    Inherits System.Windows.Forms.UserControl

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
        Me.LnkBar = New System.Windows.Forms.ToolStrip()
        Me.LnkRef = New System.Windows.Forms.ToolStripButton()
        Me.LnkSet = New System.Windows.Forms.ToolStripButton()
        Me.ShoHlp = New System.Windows.Forms.ToolStripButton()
        Me.LnkLst = New System.Windows.Forms.ListView()
        Me.ColNam = New System.Windows.Forms.ColumnHeader()
        Me.ColSta = New System.Windows.Forms.ColumnHeader()
        Me.ColFil = New System.Windows.Forms.ColumnHeader()
        Me.LnkBar.SuspendLayout()
        Me.SuspendLayout()
        '
        'LnkBar
        '
        Me.LnkBar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.LnkBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LnkRef, Me.LnkSet, Me.ShoHlp})
        Me.LnkBar.Location = New System.Drawing.Point(0, 0)
        Me.LnkBar.Name = "LnkBar"
        Me.LnkBar.Size = New System.Drawing.Size(300, 25)
        '
        'LnkRef
        '
        Me.LnkRef.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.LnkRef.Name = "LnkRef"
        Me.LnkRef.Text = "Refresh"
        '
        'LnkSet
        '
        Me.LnkSet.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.LnkSet.Name = "LnkSet"
        Me.LnkSet.Text = "Relink ..."
        '
        'ShoHlp
        '
        Me.ShoHlp.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ShoHlp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ShoHlp.Name = "ShoHlp"
        Me.ShoHlp.Text = "Help"
        '
        'LnkLst
        '
        Me.LnkLst.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColNam, Me.ColSta, Me.ColFil})
        Me.LnkLst.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LnkLst.FullRowSelect = True
        Me.LnkLst.HideSelection = False
        Me.LnkLst.MultiSelect = False
        Me.LnkLst.Name = "LnkLst"
        Me.LnkLst.View = System.Windows.Forms.View.Details
        '
        'ColNam
        '
        Me.ColNam.Text = "Name"
        Me.ColNam.Width = 100
        '
        'ColSta
        '
        Me.ColSta.Text = "Status"
        Me.ColSta.Width = 60
        '
        'ColFil
        '
        Me.ColFil.Text = "File"
        Me.ColFil.Width = 300
        '
        'ImgBrowse
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.LnkLst)
        Me.Controls.Add(Me.LnkBar)
        Me.Name = "ImgBrowse"
        Me.Size = New System.Drawing.Size(300, 400)
        Me.LnkBar.ResumeLayout(False)
        Me.LnkBar.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LnkBar As System.Windows.Forms.ToolStrip
    Friend WithEvents LnkRef As System.Windows.Forms.ToolStripButton
    Friend WithEvents LnkSet As System.Windows.Forms.ToolStripButton
    Friend WithEvents ShoHlp As System.Windows.Forms.ToolStripButton
    Friend WithEvents LnkLst As System.Windows.Forms.ListView
    Friend WithEvents ColNam As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColSta As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColFil As System.Windows.Forms.ColumnHeader

End Class
