<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AppIdDelete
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
        Me.AppLst = New System.Windows.Forms.CheckedListBox()
        Me.Accept = New System.Windows.Forms.Button()
        Me.Cancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'AppLst
        '
        Me.AppLst.CheckOnClick = True
        Me.AppLst.Location = New System.Drawing.Point(12, 12)
        Me.AppLst.Name = "AppLst"
        Me.AppLst.Size = New System.Drawing.Size(260, 214)
        Me.AppLst.Sorted = True
        '
        'Accept
        '
        Me.Accept.Location = New System.Drawing.Point(116, 236)
        Me.Accept.Name = "Accept"
        Me.Accept.Size = New System.Drawing.Size(75, 23)
        Me.Accept.Text = "Delete"
        '
        'Cancel
        '
        Me.Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel.Location = New System.Drawing.Point(197, 236)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(75, 23)
        Me.Cancel.Text = "Close"
        '
        'AppIdDelete
        '
        Me.AcceptButton = Me.Accept
        Me.CancelButton = Me.Cancel
        Me.ClientSize = New System.Drawing.Size(284, 271)
        Me.Controls.Add(Me.AppLst)
        Me.Controls.Add(Me.Accept)
        Me.Controls.Add(Me.Cancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AppIdDelete"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Delete Application Names"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents AppLst As System.Windows.Forms.CheckedListBox
    Friend WithEvents Accept As System.Windows.Forms.Button
    Friend WithEvents Cancel As System.Windows.Forms.Button

End Class
