<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DisFltKeyboard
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
        Me.KeyPnl = New System.Windows.Forms.FlowLayoutPanel()
        Me.SuspendLayout()
        '
        'KeyPnl
        '
        Me.KeyPnl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KeyPnl.Name = "KeyPnl"
        '
        'DisFltKeyboard
        '
        Me.Controls.Add(Me.KeyPnl)
        Me.Name = "DisFltKeyboard"
        Me.Padding = New System.Windows.Forms.Padding(3)
        Me.Size = New System.Drawing.Size(415, 105)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents KeyPnl As System.Windows.Forms.FlowLayoutPanel

End Class
