<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class LtypeManager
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
    Me.LtpGrd = New System.Windows.Forms.DataGridView()
    Me.LtpChk = New System.Windows.Forms.DataGridViewCheckBoxColumn()
    Me.LtpNam = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.LtpDes = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.LtpUse = New System.Windows.Forms.DataGridViewCheckBoxColumn()
    Me.LtpCur = New System.Windows.Forms.Button()
    Me.LtpPur = New System.Windows.Forms.Button()
    Me.Cancel = New System.Windows.Forms.Button()
    CType(Me.LtpGrd, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'LtpGrd
    '
    Me.LtpGrd.AllowUserToAddRows = False
    Me.LtpGrd.AllowUserToDeleteRows = False
    Me.LtpGrd.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.LtpGrd.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.LtpChk, Me.LtpNam, Me.LtpDes, Me.LtpUse})
    Me.LtpGrd.Location = New System.Drawing.Point(12, 12)
    Me.LtpGrd.Name = "LtpGrd"
    Me.LtpGrd.RowHeadersVisible = False
    Me.LtpGrd.Size = New System.Drawing.Size(460, 250)
    Me.LtpGrd.TabIndex = 0
    '
    'LtpChk
    '
    Me.LtpChk.HeaderText = ""
    Me.LtpChk.Name = "LtpChk"
    Me.LtpChk.Width = 30
    '
    'LtpNam
    '
    Me.LtpNam.HeaderText = "Name"
    Me.LtpNam.Name = "LtpNam"
    Me.LtpNam.ReadOnly = True
    Me.LtpNam.Width = 120
    '
    'LtpDes
    '
    Me.LtpDes.HeaderText = "Description"
    Me.LtpDes.Name = "LtpDes"
    Me.LtpDes.ReadOnly = True
    Me.LtpDes.Width = 240
    '
    'LtpUse
    '
    Me.LtpUse.HeaderText = "Used"
    Me.LtpUse.Name = "LtpUse"
    Me.LtpUse.ReadOnly = True
    Me.LtpUse.Width = 50
    '
    'LtpCur
    '
    Me.LtpCur.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
    Me.LtpCur.Location = New System.Drawing.Point(12, 270)
    Me.LtpCur.Name = "LtpCur"
    Me.LtpCur.Size = New System.Drawing.Size(90, 23)
    Me.LtpCur.TabIndex = 1
    Me.LtpCur.Text = "Set Current"
    '
    'LtpPur
    '
    Me.LtpPur.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
    Me.LtpPur.Location = New System.Drawing.Point(108, 270)
    Me.LtpPur.Name = "LtpPur"
    Me.LtpPur.Size = New System.Drawing.Size(90, 23)
    Me.LtpPur.TabIndex = 2
    Me.LtpPur.Text = "Purge"
    '
    'Cancel
    '
    Me.Cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.Cancel.Location = New System.Drawing.Point(397, 270)
    Me.Cancel.Name = "Cancel"
    Me.Cancel.Size = New System.Drawing.Size(75, 23)
    Me.Cancel.TabIndex = 3
    Me.Cancel.Text = "Close"
    '
    'LtypeManager
    '
    Me.CancelButton = Me.Cancel
    Me.ClientSize = New System.Drawing.Size(484, 305)
    Me.Controls.Add(Me.LtpGrd)
    Me.Controls.Add(Me.LtpCur)
    Me.Controls.Add(Me.LtpPur)
    Me.Controls.Add(Me.Cancel)
    Me.MinimizeBox = False
    Me.Name = "LtypeManager"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
    Me.Text = "Linetype Manager"
    CType(Me.LtpGrd, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)
  End Sub

  Friend WithEvents LtpGrd As System.Windows.Forms.DataGridView
  Friend WithEvents LtpChk As System.Windows.Forms.DataGridViewCheckBoxColumn
  Friend WithEvents LtpNam As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents LtpDes As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents LtpUse As System.Windows.Forms.DataGridViewCheckBoxColumn
  Friend WithEvents LtpCur As System.Windows.Forms.Button
  Friend WithEvents LtpPur As System.Windows.Forms.Button
  Friend WithEvents Cancel As System.Windows.Forms.Button
End Class
