<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class LyoUnderlay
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
    Me.FilTxt = New System.Windows.Forms.TextBox()
    Me.Browse = New System.Windows.Forms.Button()
    Me.LyoLst = New System.Windows.Forms.CheckedListBox()
    Me.Accept = New System.Windows.Forms.Button()
    Me.Cancel = New System.Windows.Forms.Button()
    Me.SuspendLayout()
    '
    'FilTxt
    '
    Me.FilTxt.Location = New System.Drawing.Point(12, 12)
    Me.FilTxt.Name = "FilTxt"
    Me.FilTxt.Size = New System.Drawing.Size(200, 20)
    Me.FilTxt.TabIndex = 0
    '
    'Browse
    '
    Me.Browse.Location = New System.Drawing.Point(218, 10)
    Me.Browse.Name = "Browse"
    Me.Browse.Size = New System.Drawing.Size(54, 23)
    Me.Browse.TabIndex = 1
    Me.Browse.Text = "..."
    '
    'LyoLst
    '
    Me.LyoLst.CheckOnClick = True
    Me.LyoLst.Location = New System.Drawing.Point(12, 40)
    Me.LyoLst.Name = "LyoLst"
    Me.LyoLst.Size = New System.Drawing.Size(260, 154)
    Me.LyoLst.TabIndex = 2
    '
    'Accept
    '
    Me.Accept.Location = New System.Drawing.Point(116, 204)
    Me.Accept.Name = "Accept"
    Me.Accept.Size = New System.Drawing.Size(75, 23)
    Me.Accept.TabIndex = 3
    Me.Accept.Text = "OK"
    '
    'Cancel
    '
    Me.Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.Cancel.Location = New System.Drawing.Point(197, 204)
    Me.Cancel.Name = "Cancel"
    Me.Cancel.Size = New System.Drawing.Size(75, 23)
    Me.Cancel.TabIndex = 4
    Me.Cancel.Text = "Cancel"
    '
    'LyoUnderlay
    '
    Me.AcceptButton = Me.Accept
    Me.CancelButton = Me.Cancel
    Me.ClientSize = New System.Drawing.Size(284, 239)
    Me.Controls.Add(Me.FilTxt)
    Me.Controls.Add(Me.Browse)
    Me.Controls.Add(Me.LyoLst)
    Me.Controls.Add(Me.Accept)
    Me.Controls.Add(Me.Cancel)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "LyoUnderlay"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
    Me.Text = "Layout Frame Underlay"
    Me.ResumeLayout(False)
    Me.PerformLayout()
  End Sub

  Friend WithEvents FilTxt As System.Windows.Forms.TextBox
  Friend WithEvents Browse As System.Windows.Forms.Button
  Friend WithEvents LyoLst As System.Windows.Forms.CheckedListBox
  Friend WithEvents Accept As System.Windows.Forms.Button
  Friend WithEvents Cancel As System.Windows.Forms.Button
End Class
