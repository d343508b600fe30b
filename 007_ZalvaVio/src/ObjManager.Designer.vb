<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ObjManager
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
    Me.ResGrd = New System.Windows.Forms.DataGridView()
    Me.ObjSel = New System.Windows.Forms.Button()
    Me.ObjErs = New System.Windows.Forms.Button()
    Me.Cancel = New System.Windows.Forms.Button()
    CType(Me.ResGrd, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'ResGrd
    '
    Me.ResGrd.Location = New System.Drawing.Point(12, 12)
    Me.ResGrd.Name = "ResGrd"
    Me.ResGrd.Size = New System.Drawing.Size(260, 200)
    Me.ResGrd.TabIndex = 0
    '
    'ObjSel
    '
    Me.ObjSel.Location = New System.Drawing.Point(35, 218)
    Me.ObjSel.Name = "ObjSel"
    Me.ObjSel.Size = New System.Drawing.Size(75, 25)
    Me.ObjSel.TabIndex = 1
    Me.ObjSel.Text = "Select"
    '
    'ObjErs
    '
    Me.ObjErs.Location = New System.Drawing.Point(116, 218)
    Me.ObjErs.Name = "ObjErs"
    Me.ObjErs.Size = New System.Drawing.Size(75, 25)
    Me.ObjErs.TabIndex = 2
    Me.ObjErs.Text = "Erase"
    '
    'Cancel
    '
    Me.Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.Cancel.Location = New System.Drawing.Point(197, 218)
    Me.Cancel.Name = "Cancel"
    Me.Cancel.Size = New System.Drawing.Size(75, 25)
    Me.Cancel.TabIndex = 3
    Me.Cancel.Text = "Close"
    '
    'ObjManager
    '
    Me.CancelButton = Me.Cancel
    Me.ClientSize = New System.Drawing.Size(284, 255)
    Me.Controls.Add(Me.ResGrd)
    Me.Controls.Add(Me.ObjSel)
    Me.Controls.Add(Me.ObjErs)
    Me.Controls.Add(Me.Cancel)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "ObjManager"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Text = "Object Manager"
    CType(Me.ResGrd, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)
  End Sub

  Friend WithEvents ResGrd As System.Windows.Forms.DataGridView
  Friend WithEvents ObjSel As System.Windows.Forms.Button
  Friend WithEvents ObjErs As System.Windows.Forms.Button
  Friend WithEvents Cancel As System.Windows.Forms.Button
End Class
