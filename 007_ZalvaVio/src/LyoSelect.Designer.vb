<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class LyoSelect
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
    Me.LyoLst = New System.Windows.Forms.ListBox()
    Me.Accept = New System.Windows.Forms.Button()
    Me.Cancel = New System.Windows.Forms.Button()
    Me.SuspendLayout()
    '
    'LyoLst
    '
    Me.LyoLst.Location = New System.Drawing.Point(12, 12)
    Me.LyoLst.Name = "LyoLst"
    Me.LyoLst.Size = New System.Drawing.Size(200, 212)
    Me.LyoLst.TabIndex = 0
    '
    'Accept
    '
    Me.Accept.Location = New System.Drawing.Point(56, 232)
    Me.Accept.Name = "Accept"
    Me.Accept.Size = New System.Drawing.Size(75, 23)
    Me.Accept.TabIndex = 1
    Me.Accept.Text = "OK"
    '
    'Cancel
    '
    Me.Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.Cancel.Location = New System.Drawing.Point(137, 232)
    Me.Cancel.Name = "Cancel"
    Me.Cancel.Size = New System.Drawing.Size(75, 23)
    Me.Cancel.TabIndex = 2
    Me.Cancel.Text = "Cancel"
    '
    'LyoSelect
    '
    Me.AcceptButton = Me.Accept
    Me.CancelButton = Me.Cancel
    Me.ClientSize = New System.Drawing.Size(224, 267)
    Me.Controls.Add(Me.LyoLst)
    Me.Controls.Add(Me.Accept)
    Me.Controls.Add(Me.Cancel)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "LyoSelect"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
    Me.Text = "Layout Quick Select"
    Me.ResumeLayout(False)
  End Sub

  Friend WithEvents LyoLst As System.Windows.Forms.ListBox
  Friend WithEvents Accept As System.Windows.Forms.Button
  Friend WithEvents Cancel As System.Windows.Forms.Button
End Class
