<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AppIdRename
    Inherits System.Windows.Forms.Form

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.OldNam = New System.Windows.Forms.ComboBox()
        Me.NewNam = New System.Windows.Forms.TextBox()
        Me.Accept = New System.Windows.Forms.Button()
        Me.Cancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'OldNam
        '
        Me.OldNam.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.OldNam.Location = New System.Drawing.Point(12, 12)
        Me.OldNam.Name = "OldNam"
        Me.OldNam.Size = New System.Drawing.Size(260, 21)
        Me.OldNam.Sorted = True
        '
        'NewNam
        '
        Me.NewNam.Location = New System.Drawing.Point(12, 42)
        Me.NewNam.Name = "NewNam"
        Me.NewNam.Size = New System.Drawing.Size(260, 20)
        '
        'Accept
        '
        Me.Accept.Location = New System.Drawing.Point(116, 72)
        Me.Accept.Name = "Accept"
        Me.Accept.Size = New System.Drawing.Size(75, 23)
        Me.Accept.Text = "Rename"
        '
        'Cancel
        '
        Me.Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel.Location = New System.Drawing.Point(197, 72)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(75, 23)
        Me.Cancel.Text = "Close"
        '
        'AppIdRename
        '
        Me.AcceptButton = Me.Accept
        Me.CancelButton = Me.Cancel
        Me.ClientSize = New System.Drawing.Size(284, 107)
        Me.Controls.Add(Me.OldNam)
        Me.Controls.Add(Me.NewNam)
        Me.Controls.Add(Me.Accept)
        Me.Controls.Add(Me.Cancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AppIdRename"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Rename Application Name"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents OldNam As System.Windows.Forms.ComboBox
    Friend WithEvents NewNam As System.Windows.Forms.TextBox
    Friend WithEvents Accept As System.Windows.Forms.Button
    Friend WithEvents Cancel As System.Windows.Forms.Button

End Class
