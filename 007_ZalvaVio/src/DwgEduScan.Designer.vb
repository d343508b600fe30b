<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DwgEduScan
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
        Me.FolNam = New System.Windows.Forms.TextBox()
        Me.FolSel = New System.Windows.Forms.Button()
        Me.ResLst = New System.Windows.Forms.ListBox()
        Me.Accept = New System.Windows.Forms.Button()
        Me.Cancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'FolNam
        '
        Me.FolNam.Location = New System.Drawing.Point(12, 12)
        Me.FolNam.Name = "FolNam"
        Me.FolNam.Size = New System.Drawing.Size(300, 20)
        Me.FolNam.TabIndex = 0
        '
        'FolSel
        '
        Me.FolSel.Location = New System.Drawing.Point(318, 10)
        Me.FolSel.Name = "FolSel"
        Me.FolSel.Size = New System.Drawing.Size(75, 23)
        Me.FolSel.TabIndex = 1
        Me.FolSel.Text = "Folder..."
        '
        'ResLst
        '
        Me.ResLst.Location = New System.Drawing.Point(12, 40)
        Me.ResLst.Name = "ResLst"
        Me.ResLst.Size = New System.Drawing.Size(381, 160)
        Me.ResLst.TabIndex = 2
        '
        'Accept
        '
        Me.Accept.Location = New System.Drawing.Point(237, 208)
        Me.Accept.Name = "Accept"
        Me.Accept.Size = New System.Drawing.Size(75, 23)
        Me.Accept.TabIndex = 3
        Me.Accept.Text = "Scan"
        '
        'Cancel
        '
        Me.Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel.Location = New System.Drawing.Point(318, 208)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(75, 23)
        Me.Cancel.TabIndex = 4
        Me.Cancel.Text = "Close"
        '
        'DwgEduScan
        '
        Me.AcceptButton = Me.Accept
        Me.CancelButton = Me.Cancel
        Me.ClientSize = New System.Drawing.Size(405, 243)
        Me.Controls.Add(Me.FolNam)
        Me.Controls.Add(Me.FolSel)
        Me.Controls.Add(Me.ResLst)
        Me.Controls.Add(Me.Accept)
        Me.Controls.Add(Me.Cancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DwgEduScan"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Educational Flag Scan"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents FolNam As System.Windows.Forms.TextBox
    Friend WithEvents FolSel As System.Windows.Forms.Button
    Friend WithEvents ResLst As System.Windows.Forms.ListBox
    Friend WithEvents Accept As System.Windows.Forms.Button
    Friend WithEvents Cancel As System.Windows.Forms.Button
End Class
