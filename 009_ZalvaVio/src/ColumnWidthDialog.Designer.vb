<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ColumnWidthDialog
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.NewWidthLabel = New System.Windows.Forms.Label()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.SuspendLayout()
        '
        'NewWidthLabel
        '
        Me.NewWidthLabel.AutoSize = True
        Me.NewWidthLabel.Location = New System.Drawing.Point(12, 20)
        Me.NewWidthLabel.Name = "NewWidthLabel"
        Me.NewWidthLabel.Size = New System.Drawing.Size(60, 13)
        Me.NewWidthLabel.TabIndex = 0
        Me.NewWidthLabel.Text = "New Width"
        '
        'OK_Button
        '
        Me.OK_Button.Location = New System.Drawing.Point(12, 54)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(75, 23)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        Me.ToolTip1.SetToolTip(Me.OK_Button, "Press OK to Accept the Changes")
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Location = New System.Drawing.Point(219, 54)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(75, 23)
        Me.Cancel_Button.TabIndex = 3
        Me.Cancel_Button.Text = "Cancel"
        Me.ToolTip1.SetToolTip(Me.Cancel_Button, "Press Cancel to Cancel Any Changes and Exit")
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(120, 20)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(44, 20)
        Me.TextBox1.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.TextBox1, "View or Change the Selected Column width")
        '
        'ColumnWidthDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(318, 101)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.Cancel_Button)
        Me.Controls.Add(Me.OK_Button)
        Me.Controls.Add(Me.NewWidthLabel)
        Me.Name = "ColumnWidthDialog"
        Me.Text = "Set Column Width"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents NewWidthLabel As System.Windows.Forms.Label
    Private WithEvents OK_Button As System.Windows.Forms.Button
    Private WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents TextBox1 As TextBox
    Private WithEvents ToolTip1 As ToolTip
End Class
