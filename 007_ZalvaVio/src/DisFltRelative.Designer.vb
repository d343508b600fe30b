<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DisFltRelative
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
        Me.DisTxt = New System.Windows.Forms.TextBox()
        Me.DirPnl = New System.Windows.Forms.FlowLayoutPanel()
        Me.SuspendLayout()
        '
        'DisTxt
        '
        Me.DisTxt.Dock = System.Windows.Forms.DockStyle.Top
        Me.DisTxt.Name = "DisTxt"
        '
        'DirPnl
        '
        Me.DirPnl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DirPnl.Name = "DirPnl"
        '
        'DisFltRelative
        '
        Me.Controls.Add(Me.DirPnl)
        Me.Controls.Add(Me.DisTxt)
        Me.Name = "DisFltRelative"
        Me.Padding = New System.Windows.Forms.Padding(3)
        Me.Size = New System.Drawing.Size(75, 185)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DisTxt As System.Windows.Forms.TextBox
    Friend WithEvents DirPnl As System.Windows.Forms.FlowLayoutPanel

End Class
