<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GenTextEdit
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TxtBox = New System.Windows.Forms.TextBox()
        Me.BtnLyo = New System.Windows.Forms.FlowLayoutPanel()
        Me.Accept = New System.Windows.Forms.Button()
        Me.Cancel = New System.Windows.Forms.Button()
        Me.BtnLyo.SuspendLayout()
        Me.SuspendLayout()
        '
        'TxtBox
        '
        Me.TxtBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TxtBox.Multiline = True
        Me.TxtBox.Name = "TxtBox"
        Me.TxtBox.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TxtBox.TabIndex = 0
        '
        'BtnLyo
        '
        Me.BtnLyo.Controls.Add(Me.Cancel)
        Me.BtnLyo.Controls.Add(Me.Accept)
        Me.BtnLyo.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BtnLyo.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
        Me.BtnLyo.Height = 34
        Me.BtnLyo.Name = "BtnLyo"
        '
        'Accept
        '
        Me.Accept.Name = "Accept"
        Me.Accept.TabIndex = 1
        Me.Accept.Text = "OK"
        '
        'Cancel
        '
        Me.Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel.Name = "Cancel"
        Me.Cancel.TabIndex = 2
        Me.Cancel.Text = "Cancel"
        '
        'GenTextEdit
        '
        Me.AcceptButton = Me.Accept
        Me.CancelButton = Me.Cancel
        Me.ClientSize = New System.Drawing.Size(400, 240)
        Me.Controls.Add(Me.TxtBox)
        Me.Controls.Add(Me.BtnLyo)
        Me.Name = "GenTextEdit"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Text Edit"
        Me.BtnLyo.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TxtBox As System.Windows.Forms.TextBox
    Friend WithEvents BtnLyo As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents Accept As System.Windows.Forms.Button
    Friend WithEvents Cancel As System.Windows.Forms.Button
End Class
