<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class XrefLookup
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
    Me.FolNam = New System.Windows.Forms.TextBox()
    Me.FolSel = New System.Windows.Forms.Button()
    Me.SubFol = New System.Windows.Forms.CheckBox()
    Me.ResLst = New System.Windows.Forms.ListBox()
    Me.Search = New System.Windows.Forms.Button()
    Me.Cancel = New System.Windows.Forms.Button()
    Me.SuspendLayout()
    '
    'FolNam
    '
    Me.FolNam.Location = New System.Drawing.Point(12, 12)
    Me.FolNam.Name = "FolNam"
    Me.FolNam.Size = New System.Drawing.Size(324, 20)
    Me.FolNam.TabIndex = 0
    '
    'FolSel
    '
    Me.FolSel.Location = New System.Drawing.Point(342, 10)
    Me.FolSel.Name = "FolSel"
    Me.FolSel.Size = New System.Drawing.Size(30, 23)
    Me.FolSel.TabIndex = 1
    Me.FolSel.Text = "..."
    '
    'SubFol
    '
    Me.SubFol.AutoSize = True
    Me.SubFol.Location = New System.Drawing.Point(12, 38)
    Me.SubFol.Name = "SubFol"
    Me.SubFol.TabIndex = 2
    Me.SubFol.Text = "Include Subfolders"
    '
    'ResLst
    '
    Me.ResLst.Location = New System.Drawing.Point(12, 62)
    Me.ResLst.Name = "ResLst"
    Me.ResLst.Size = New System.Drawing.Size(360, 160)
    Me.ResLst.TabIndex = 3
    '
    'Search
    '
    Me.Search.Location = New System.Drawing.Point(216, 230)
    Me.Search.Name = "Search"
    Me.Search.Size = New System.Drawing.Size(75, 23)
    Me.Search.TabIndex = 4
    Me.Search.Text = "Search"
    '
    'Cancel
    '
    Me.Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.Cancel.Location = New System.Drawing.Point(297, 230)
    Me.Cancel.Name = "Cancel"
    Me.Cancel.Size = New System.Drawing.Size(75, 23)
    Me.Cancel.TabIndex = 5
    Me.Cancel.Text = "Close"
    '
    'XrefLookup
    '
    Me.AcceptButton = Me.Search
    Me.CancelButton = Me.Cancel
    Me.ClientSize = New System.Drawing.Size(384, 265)
    Me.Controls.Add(Me.FolNam)
    Me.Controls.Add(Me.FolSel)
    Me.Controls.Add(Me.SubFol)
    Me.Controls.Add(Me.ResLst)
    Me.Controls.Add(Me.Search)
    Me.Controls.Add(Me.Cancel)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "XrefLookup"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
    Me.Text = "Reverse Xref Lookup"
    Me.ResumeLayout(False)
    Me.PerformLayout()
  End Sub

  Friend WithEvents FolNam As System.Windows.Forms.TextBox
  Friend WithEvents FolSel As System.Windows.Forms.Button
  Friend WithEvents SubFol As System.Windows.Forms.CheckBox
  Friend WithEvents ResLst As System.Windows.Forms.ListBox
  Friend WithEvents Search As System.Windows.Forms.Button
  Friend WithEvents Cancel As System.Windows.Forms.Button
End Class
