<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class LyoMgrPreSuf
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
    Me.PreStrLbl = New System.Windows.Forms.Label()
    Me.PreStr = New System.Windows.Forms.TextBox()
    Me.SufStrLbl = New System.Windows.Forms.Label()
    Me.SufStr = New System.Windows.Forms.TextBox()
    Me.Accept = New System.Windows.Forms.Button()
    Me.Cancel = New System.Windows.Forms.Button()
    Me.SuspendLayout()
    '
    'PreStrLbl
    '
    Me.PreStrLbl.AutoSize = True
    Me.PreStrLbl.Location = New System.Drawing.Point(12, 15)
    Me.PreStrLbl.Name = "PreStrLbl"
    Me.PreStrLbl.Text = "Prefix:"
    '
    'PreStr
    '
    Me.PreStr.Location = New System.Drawing.Point(90, 12)
    Me.PreStr.Name = "PreStr"
    Me.PreStr.Size = New System.Drawing.Size(180, 20)
    Me.PreStr.TabIndex = 0
    '
    'SufStrLbl
    '
    Me.SufStrLbl.AutoSize = True
    Me.SufStrLbl.Location = New System.Drawing.Point(12, 43)
    Me.SufStrLbl.Name = "SufStrLbl"
    Me.SufStrLbl.Text = "Suffix:"
    '
    'SufStr
    '
    Me.SufStr.Location = New System.Drawing.Point(90, 40)
    Me.SufStr.Name = "SufStr"
    Me.SufStr.Size = New System.Drawing.Size(180, 20)
    Me.SufStr.TabIndex = 1
    '
    'Accept
    '
    Me.Accept.Location = New System.Drawing.Point(114, 72)
    Me.Accept.Name = "Accept"
    Me.Accept.Size = New System.Drawing.Size(75, 23)
    Me.Accept.Text = "OK"
    '
    'Cancel
    '
    Me.Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.Cancel.Location = New System.Drawing.Point(195, 72)
    Me.Cancel.Name = "Cancel"
    Me.Cancel.Size = New System.Drawing.Size(75, 23)
    Me.Cancel.Text = "Cancel"
    '
    'LyoMgrPreSuf
    '
    Me.AcceptButton = Me.Accept
    Me.CancelButton = Me.Cancel
    Me.ClientSize = New System.Drawing.Size(284, 108)
    Me.Controls.Add(Me.PreStrLbl)
    Me.Controls.Add(Me.PreStr)
    Me.Controls.Add(Me.SufStrLbl)
    Me.Controls.Add(Me.SufStr)
    Me.Controls.Add(Me.Accept)
    Me.Controls.Add(Me.Cancel)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "LyoMgrPreSuf"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
    Me.Text = "Layout Prefix / Suffix"
    Me.ResumeLayout(False)
    Me.PerformLayout()
  End Sub

  Friend WithEvents PreStrLbl As System.Windows.Forms.Label
  Friend WithEvents PreStr As System.Windows.Forms.TextBox
  Friend WithEvents SufStrLbl As System.Windows.Forms.Label
  Friend WithEvents SufStr As System.Windows.Forms.TextBox
  Friend WithEvents Accept As System.Windows.Forms.Button
  Friend WithEvents Cancel As System.Windows.Forms.Button
End Class
