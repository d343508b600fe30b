<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class LyoMgrFndRep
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
    Me.FndStrLbl = New System.Windows.Forms.Label()
    Me.FndStr = New System.Windows.Forms.TextBox()
    Me.RepStrLbl = New System.Windows.Forms.Label()
    Me.RepStr = New System.Windows.Forms.TextBox()
    Me.Accept = New System.Windows.Forms.Button()
    Me.Cancel = New System.Windows.Forms.Button()
    Me.SuspendLayout()
    '
    'FndStrLbl
    '
    Me.FndStrLbl.AutoSize = True
    Me.FndStrLbl.Location = New System.Drawing.Point(12, 15)
    Me.FndStrLbl.Name = "FndStrLbl"
    Me.FndStrLbl.Text = "Find:"
    '
    'FndStr
    '
    Me.FndStr.Location = New System.Drawing.Point(90, 12)
    Me.FndStr.Name = "FndStr"
    Me.FndStr.Size = New System.Drawing.Size(180, 20)
    Me.FndStr.TabIndex = 0
    '
    'RepStrLbl
    '
    Me.RepStrLbl.AutoSize = True
    Me.RepStrLbl.Location = New System.Drawing.Point(12, 43)
    Me.RepStrLbl.Name = "RepStrLbl"
    Me.RepStrLbl.Text = "Replace:"
    '
    'RepStr
    '
    Me.RepStr.Location = New System.Drawing.Point(90, 40)
    Me.RepStr.Name = "RepStr"
    Me.RepStr.Size = New System.Drawing.Size(180, 20)
    Me.RepStr.TabIndex = 1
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
    'LyoMgrFndRep
    '
    Me.AcceptButton = Me.Accept
    Me.CancelButton = Me.Cancel
    Me.ClientSize = New System.Drawing.Size(284, 108)
    Me.Controls.Add(Me.FndStrLbl)
    Me.Controls.Add(Me.FndStr)
    Me.Controls.Add(Me.RepStrLbl)
    Me.Controls.Add(Me.RepStr)
    Me.Controls.Add(Me.Accept)
    Me.Controls.Add(Me.Cancel)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "LyoMgrFndRep"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
    Me.Text = "Layout Find / Replace"
    Me.ResumeLayout(False)
    Me.PerformLayout()
  End Sub

  Friend WithEvents FndStrLbl As System.Windows.Forms.Label
  Friend WithEvents FndStr As System.Windows.Forms.TextBox
  Friend WithEvents RepStrLbl As System.Windows.Forms.Label
  Friend WithEvents RepStr As System.Windows.Forms.TextBox
  Friend WithEvents Accept As System.Windows.Forms.Button
  Friend WithEvents Cancel As System.Windows.Forms.Button
End Class
