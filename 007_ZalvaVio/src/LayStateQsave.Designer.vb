<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class LayStateQsave
  Inherits System.Windows.Forms.Form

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

  Private components As System.ComponentModel.IContainer

  <System.Diagnostics.DebuggerStepThrough()>
  Private Sub InitializeComponent()
    Me.StaLbl = New System.Windows.Forms.Label()
    Me.StaNam = New System.Windows.Forms.TextBox()
    Me.Accept = New System.Windows.Forms.Button()
    Me.Cancel = New System.Windows.Forms.Button()
    Me.SuspendLayout()
    '
    'StaLbl
    '
    Me.StaLbl.AutoSize = True
    Me.StaLbl.Location = New System.Drawing.Point(12, 15)
    Me.StaLbl.Name = "StaLbl"
    Me.StaLbl.Text = "State Name:"
    '
    'StaNam
    '
    Me.StaNam.Location = New System.Drawing.Point(90, 12)
    Me.StaNam.Name = "StaNam"
    Me.StaNam.Size = New System.Drawing.Size(180, 20)
    Me.StaNam.TabIndex = 0
    '
    'Accept
    '
    Me.Accept.Location = New System.Drawing.Point(114, 45)
    Me.Accept.Name = "Accept"
    Me.Accept.Size = New System.Drawing.Size(75, 23)
    Me.Accept.TabIndex = 1
    Me.Accept.Text = "OK"
    '
    'Cancel
    '
    Me.Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.Cancel.Location = New System.Drawing.Point(195, 45)
    Me.Cancel.Name = "Cancel"
    Me.Cancel.Size = New System.Drawing.Size(75, 23)
    Me.Cancel.TabIndex = 2
    Me.Cancel.Text = "Cancel"
    '
    'LayStateQsave
    '
    Me.AcceptButton = Me.Accept
    Me.CancelButton = Me.Cancel
    Me.ClientSize = New System.Drawing.Size(284, 80)
    Me.Controls.Add(Me.StaLbl)
    Me.Controls.Add(Me.StaNam)
    Me.Controls.Add(Me.Accept)
    Me.Controls.Add(Me.Cancel)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "LayStateQsave"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
    Me.Text = "Layer State Quick Save"
    Me.ResumeLayout(False)
    Me.PerformLayout()
  End Sub

  Friend WithEvents StaLbl As System.Windows.Forms.Label
  Friend WithEvents StaNam As System.Windows.Forms.TextBox
  Friend WithEvents Accept As System.Windows.Forms.Button
  Friend WithEvents Cancel As System.Windows.Forms.Button
End Class
