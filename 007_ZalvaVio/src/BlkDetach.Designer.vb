<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BlkDetach
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.PrcGrd = New System.Windows.Forms.DataGridView()
        Me.FilNam = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FolNam = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PrcAdd = New System.Windows.Forms.Button()
        Me.PrcNew = New System.Windows.Forms.Button()
        Me.BlkLbl = New System.Windows.Forms.Label()
        Me.BlkNam = New System.Windows.Forms.TextBox()
        Me.ShoHlp = New System.Windows.Forms.Button()
        Me.Accept = New System.Windows.Forms.Button()
        Me.Cancel = New System.Windows.Forms.Button()
        CType(Me.PrcGrd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PrcGrd
        '
        Me.PrcGrd.AllowUserToAddRows = False
        Me.PrcGrd.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PrcGrd.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.FilNam, Me.FolNam})
        Me.PrcGrd.Location = New System.Drawing.Point(12, 12)
        Me.PrcGrd.Name = "PrcGrd"
        Me.PrcGrd.ReadOnly = True
        Me.PrcGrd.Size = New System.Drawing.Size(460, 200)
        Me.PrcGrd.TabIndex = 0
        '
        'FilNam
        '
        Me.FilNam.HeaderText = "Drawing"
        Me.FilNam.Name = "FilNam"
        Me.FilNam.Width = 160
        '
        'FolNam
        '
        Me.FolNam.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.FolNam.HeaderText = "Folder"
        Me.FolNam.Name = "FolNam"
        '
        'PrcAdd
        '
        Me.PrcAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PrcAdd.Location = New System.Drawing.Point(12, 218)
        Me.PrcAdd.Name = "PrcAdd"
        Me.PrcAdd.Size = New System.Drawing.Size(100, 23)
        Me.PrcAdd.TabIndex = 1
        Me.PrcAdd.Text = "Add Drawings"
        '
        'PrcNew
        '
        Me.PrcNew.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PrcNew.Location = New System.Drawing.Point(118, 218)
        Me.PrcNew.Name = "PrcNew"
        Me.PrcNew.Size = New System.Drawing.Size(100, 23)
        Me.PrcNew.TabIndex = 2
        Me.PrcNew.Text = "Clear List"
        '
        'BlkLbl
        '
        Me.BlkLbl.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BlkLbl.AutoSize = True
        Me.BlkLbl.Location = New System.Drawing.Point(12, 252)
        Me.BlkLbl.Name = "BlkLbl"
        Me.BlkLbl.Size = New System.Drawing.Size(160, 13)
        Me.BlkLbl.Text = "Block Names (comma separated):"
        '
        'BlkNam
        '
        Me.BlkNam.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BlkNam.Location = New System.Drawing.Point(12, 268)
        Me.BlkNam.Name = "BlkNam"
        Me.BlkNam.Size = New System.Drawing.Size(460, 20)
        Me.BlkNam.TabIndex = 3
        '
        'ShoHlp
        '
        Me.ShoHlp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ShoHlp.Location = New System.Drawing.Point(12, 300)
        Me.ShoHlp.Name = "ShoHlp"
        Me.ShoHlp.Size = New System.Drawing.Size(75, 23)
        Me.ShoHlp.TabIndex = 4
        Me.ShoHlp.Text = "Help"
        '
        'Accept
        '
        Me.Accept.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Accept.Location = New System.Drawing.Point(316, 300)
        Me.Accept.Name = "Accept"
        Me.Accept.Size = New System.Drawing.Size(75, 23)
        Me.Accept.TabIndex = 5
        Me.Accept.Text = "OK"
        '
        'Cancel
        '
        Me.Cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel.Location = New System.Drawing.Point(397, 300)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(75, 23)
        Me.Cancel.TabIndex = 6
        Me.Cancel.Text = "Cancel"
        '
        'BlkDetach
        '
        Me.AcceptButton = Me.Accept
        Me.CancelButton = Me.Cancel
        Me.ClientSize = New System.Drawing.Size(484, 335)
        Me.Controls.Add(Me.PrcGrd)
        Me.Controls.Add(Me.PrcAdd)
        Me.Controls.Add(Me.PrcNew)
        Me.Controls.Add(Me.BlkLbl)
        Me.Controls.Add(Me.BlkNam)
        Me.Controls.Add(Me.ShoHlp)
        Me.Controls.Add(Me.Accept)
        Me.Controls.Add(Me.Cancel)
        Me.MinimizeBox = False
        Me.Name = "BlkDetach"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Block Multiple Detach"
        CType(Me.PrcGrd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PrcGrd As System.Windows.Forms.DataGridView
    Friend WithEvents FilNam As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FolNam As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PrcAdd As System.Windows.Forms.Button
    Friend WithEvents PrcNew As System.Windows.Forms.Button
    Friend WithEvents BlkLbl As System.Windows.Forms.Label
    Friend WithEvents BlkNam As System.Windows.Forms.TextBox
    Friend WithEvents ShoHlp As System.Windows.Forms.Button
    Public WithEvents Accept As System.Windows.Forms.Button
    Public WithEvents Cancel As System.Windows.Forms.Button
End Class
