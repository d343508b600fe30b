<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class LayStateComp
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
    Me.StaLst1 = New System.Windows.Forms.ComboBox()
    Me.StaLst2 = New System.Windows.Forms.ComboBox()
    Me.DifLst = New System.Windows.Forms.ListBox()
    Me.Accept = New System.Windows.Forms.Button()
    Me.Cancel = New System.Windows.Forms.Button()
    Me.SuspendLayout()
    '
    'StaLst1
    '
    Me.StaLst1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.StaLst1.Location = New System.Drawing.Point(12, 12)
    Me.StaLst1.Name = "StaLst1"
    Me.StaLst1.Size = New System.Drawing.Size(150, 21)
    Me.StaLst1.TabIndex = 0
    '
    'StaLst2
    '
    Me.StaLst2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.StaLst2.Location = New System.Drawing.Point(172, 12)
    Me.StaLst2.Name = "StaLst2"
    Me.StaLst2.Size = New System.Drawing.Size(150, 21)
    Me.StaLst2.TabIndex = 1
    '
    'DifLst
    '
    Me.DifLst.Location = New System.Drawing.Point(12, 42)
    Me.DifLst.Name = "DifLst"
    Me.DifLst.Size = New System.Drawing.Size(310, 160)
    Me.DifLst.TabIndex = 2
    '
    'Accept
    '
    Me.Accept.Location = New System.Drawing.Point(166, 212)
    Me.Accept.Name = "Accept"
    Me.Accept.Size = New System.Drawing.Size(75, 23)
    Me.Accept.TabIndex = 3
    Me.Accept.Text = "Compare"
    '
    'Cancel
    '
    Me.Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.Cancel.Location = New System.Drawing.Point(247, 212)
    Me.Cancel.Name = "Cancel"
    Me.Cancel.Size = New System.Drawing.Size(75, 23)
    Me.Cancel.TabIndex = 4
    Me.Cancel.Text = "Close"
    '
    'LayStateComp
    '
    Me.AcceptButton = Me.Accept
    Me.CancelButton = Me.Cancel
    Me.ClientSize = New System.Drawing.Size(334, 247)
    Me.Controls.Add(Me.StaLst1)
    Me.Controls.Add(Me.StaLst2)
    Me.Controls.Add(Me.DifLst)
    Me.Controls.Add(Me.Accept)
    Me.Controls.Add(Me.Cancel)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "LayStateComp"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
    Me.Text = "Layer State Compare"
    Me.ResumeLayout(False)
  End Sub

  Friend WithEvents StaLst1 As System.Windows.Forms.ComboBox
  Friend WithEvents StaLst2 As System.Windows.Forms.ComboBox
  Friend WithEvents DifLst As System.Windows.Forms.ListBox
  Friend WithEvents Accept As System.Windows.Forms.Button
  Friend WithEvents Cancel As System.Windows.Forms.Button
End Class
