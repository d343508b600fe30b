<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DwgPurgeBak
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.FolNam = New System.Windows.Forms.TextBox()
        Me.FolBrw = New System.Windows.Forms.Button()
        Me.SubDir = New System.Windows.Forms.CheckBox()
        Me.BakFil = New System.Windows.Forms.CheckBox()
        Me.SavFil = New System.Windows.Forms.CheckBox()
        Me.BtnLyo = New System.Windows.Forms.FlowLayoutPanel()
        Me.Cancel = New System.Windows.Forms.Button()
        Me.Accept = New System.Windows.Forms.Button()
        Me.BtnLyo.SuspendLayout()
        Me.SuspendLayout()
        '
        'FolNam
        '
        Me.FolNam.Location = New System.Drawing.Point(12, 12)
        Me.FolNam.Name = "FolNam"
        Me.FolNam.Size = New System.Drawing.Size(300, 20)
        '
        'FolBrw
        '
        Me.FolBrw.Location = New System.Drawing.Point(318, 10)
        Me.FolBrw.Name = "FolBrw"
        Me.FolBrw.Size = New System.Drawing.Size(30, 23)
        Me.FolBrw.Text = "..."
        '
        'SubDir
        '
        Me.SubDir.Location = New System.Drawing.Point(12, 40)
        Me.SubDir.Name = "SubDir"
        Me.SubDir.Size = New System.Drawing.Size(200, 20)
        Me.SubDir.Text = "Include Subfolders"
        '
        'BakFil
        '
        Me.BakFil.Checked = True
        Me.BakFil.CheckState = System.Windows.Forms.CheckState.Checked
        Me.BakFil.Location = New System.Drawing.Point(12, 64)
        Me.BakFil.Name = "BakFil"
        Me.BakFil.Size = New System.Drawing.Size(200, 20)
        Me.BakFil.Text = "Backup Files (*.bak)"
        '
        'SavFil
        '
        Me.SavFil.Location = New System.Drawing.Point(12, 88)
        Me.SavFil.Name = "SavFil"
        Me.SavFil.Size = New System.Drawing.Size(200, 20)
        Me.SavFil.Text = "Auto Save Files (*.sv$)"
        '
        'BtnLyo
        '
        Me.BtnLyo.AutoSize = True
        Me.BtnLyo.Controls.Add(Me.Cancel)
        Me.BtnLyo.Controls.Add(Me.Accept)
        Me.BtnLyo.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BtnLyo.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
        Me.BtnLyo.Name = "BtnLyo"
        '
        'Cancel
        '
        Me.Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(80, 26)
        Me.Cancel.Text = "Cancel"
        '
        'Accept
        '
        Me.Accept.Name = "Accept"
        Me.Accept.Size = New System.Drawing.Size(80, 26)
        Me.Accept.Text = "Purge"
        '
        'DwgPurgeBak
        '
        Me.AcceptButton = Me.Accept
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel
        Me.ClientSize = New System.Drawing.Size(360, 150)
        Me.Controls.Add(Me.FolNam)
        Me.Controls.Add(Me.FolBrw)
        Me.Controls.Add(Me.SubDir)
        Me.Controls.Add(Me.BakFil)
        Me.Controls.Add(Me.SavFil)
        Me.Controls.Add(Me.BtnLyo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DwgPurgeBak"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ZalvaVio Purge Backup Files"
        Me.BtnLyo.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents FolNam As System.Windows.Forms.TextBox
    Friend WithEvents FolBrw As System.Windows.Forms.Button
    Friend WithEvents SubDir As System.Windows.Forms.CheckBox
    Friend WithEvents BakFil As System.Windows.Forms.CheckBox
    Friend WithEvents SavFil As System.Windows.Forms.CheckBox
    Friend WithEvents BtnLyo As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents Cancel As System.Windows.Forms.Button
    Friend WithEvents Accept As System.Windows.Forms.Button
End Class
