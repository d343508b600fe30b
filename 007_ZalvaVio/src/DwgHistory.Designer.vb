<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class DwgHistory
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.HisLst = New System.Windows.Forms.ListBox()
        Me.SuspendLayout()
        '
        'HisLst
        '
        Me.HisLst.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HisLst.FormattingEnabled = True
        Me.HisLst.HorizontalScrollbar = True
        Me.HisLst.IntegralHeight = False
        Me.HisLst.Location = New System.Drawing.Point(0, 0)
        Me.HisLst.Name = "HisLst"
        Me.HisLst.Size = New System.Drawing.Size(180, 100)
        Me.HisLst.TabIndex = 0
        '
        'DwgHistory
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.HisLst)
        Me.Name = "DwgHistory"
        Me.Size = New System.Drawing.Size(180, 100)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents HisLst As System.Windows.Forms.ListBox

End Class
