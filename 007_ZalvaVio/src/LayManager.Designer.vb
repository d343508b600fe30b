<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class LayManager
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
    Me.LayLst = New System.Windows.Forms.ListBox()
    Me.LayOnn = New System.Windows.Forms.CheckBox()
    Me.LayFrz = New System.Windows.Forms.CheckBox()
    Me.LayLok = New System.Windows.Forms.CheckBox()
    Me.Accept = New System.Windows.Forms.Button()
    Me.Cancel = New System.Windows.Forms.Button()
    Me.SuspendLayout()
    '
    'LayLst
    '
    Me.LayLst.Location = New System.Drawing.Point(12, 12)
    Me.LayLst.Name = "LayLst"
    Me.LayLst.Size = New System.Drawing.Size(180, 160)
    Me.LayLst.TabIndex = 0
    '
    'LayOnn
    '
    Me.LayOnn.AutoSize = True
    Me.LayOnn.Location = New System.Drawing.Point(204, 12)
    Me.LayOnn.Name = "LayOnn"
    Me.LayOnn.TabIndex = 1
    Me.LayOnn.Text = "On"
    '
    'LayFrz
    '
    Me.LayFrz.AutoSize = True
    Me.LayFrz.Location = New System.Drawing.Point(204, 36)
    Me.LayFrz.Name = "LayFrz"
    Me.LayFrz.TabIndex = 2
    Me.LayFrz.Text = "Frozen"
    '
    'LayLok
    '
    Me.LayLok.AutoSize = True
    Me.LayLok.Location = New System.Drawing.Point(204, 60)
    Me.LayLok.Name = "LayLok"
    Me.LayLok.TabIndex = 3
    Me.LayLok.Text = "Locked"
    '
    'Accept
    '
    Me.Accept.Location = New System.Drawing.Point(204, 120)
    Me.Accept.Name = "Accept"
    Me.Accept.Size = New System.Drawing.Size(75, 23)
    Me.Accept.TabIndex = 4
    Me.Accept.Text = "Apply"
    '
    'Cancel
    '
    Me.Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.Cancel.Location = New System.Drawing.Point(204, 149)
    Me.Cancel.Name = "Cancel"
    Me.Cancel.Size = New System.Drawing.Size(75, 23)
    Me.Cancel.TabIndex = 5
    Me.Cancel.Text = "Close"
    '
    'LayManager
    '
    Me.AcceptButton = Me.Accept
    Me.CancelButton = Me.Cancel
    Me.ClientSize = New System.Drawing.Size(291, 184)
    Me.Controls.Add(Me.LayLst)
    Me.Controls.Add(Me.LayOnn)
    Me.Controls.Add(Me.LayFrz)
    Me.Controls.Add(Me.LayLok)
    Me.Controls.Add(Me.Accept)
    Me.Controls.Add(Me.Cancel)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "LayManager"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
    Me.Text = "Layer Manager"
    Me.ResumeLayout(False)
    Me.PerformLayout()
  End Sub

  Friend WithEvents LayLst As System.Windows.Forms.ListBox
  Friend WithEvents LayOnn As System.Windows.Forms.CheckBox
  Friend WithEvents LayFrz As System.Windows.Forms.CheckBox
  Friend WithEvents LayLok As System.Windows.Forms.CheckBox
  Friend WithEvents Accept As System.Windows.Forms.Button
  Friend WithEvents Cancel As System.Windows.Forms.Button
End Class
