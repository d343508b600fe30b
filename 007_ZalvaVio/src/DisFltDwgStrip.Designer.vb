<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DisFltDwgStrip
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
        Me.DwgPnl = New System.Windows.Forms.FlowLayoutPanel()
        Me.SuspendLayout()
        '
        'DwgPnl
        '
        Me.DwgPnl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DwgPnl.Name = "DwgPnl"
        Me.DwgPnl.WrapContents = False
        '
        'DisFltDwgStrip
        '
        Me.Controls.Add(Me.DwgPnl)
        Me.Name = "DisFltDwgStrip"
        Me.Size = New System.Drawing.Size(400, 27)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DwgPnl As System.Windows.Forms.FlowLayoutPanel

End Class
