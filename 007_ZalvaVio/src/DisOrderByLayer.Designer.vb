<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DisOrderByLayer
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
        Me.LayLst = New System.Windows.Forms.ListBox()
        Me.MovUp = New System.Windows.Forms.Button()
        Me.MovDwn = New System.Windows.Forms.Button()
        Me.Accept = New System.Windows.Forms.Button()
        Me.Cancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'LayLst
        '
        Me.LayLst.Location = New System.Drawing.Point(12, 12)
        Me.LayLst.Name = "LayLst"
        Me.LayLst.Size = New System.Drawing.Size(220, 238)
        '
        'MovUp
        '
        Me.MovUp.Location = New System.Drawing.Point(238, 12)
        Me.MovUp.Name = "MovUp"
        Me.MovUp.Size = New System.Drawing.Size(75, 23)
        Me.MovUp.Text = "Up"
        '
        'MovDwn
        '
        Me.MovDwn.Location = New System.Drawing.Point(238, 41)
        Me.MovDwn.Name = "MovDwn"
        Me.MovDwn.Size = New System.Drawing.Size(75, 23)
        Me.MovDwn.Text = "Down"
        '
        'Accept
        '
        Me.Accept.Location = New System.Drawing.Point(238, 198)
        Me.Accept.Name = "Accept"
        Me.Accept.Size = New System.Drawing.Size(75, 23)
        Me.Accept.Text = "OK"
        '
        'Cancel
        '
        Me.Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel.Location = New System.Drawing.Point(238, 227)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(75, 23)
        Me.Cancel.Text = "Cancel"
        '
        'DisOrderByLayer
        '
        Me.AcceptButton = Me.Accept
        Me.CancelButton = Me.Cancel
        Me.ClientSize = New System.Drawing.Size(325, 262)
        Me.Controls.Add(Me.LayLst)
        Me.Controls.Add(Me.MovUp)
        Me.Controls.Add(Me.MovDwn)
        Me.Controls.Add(Me.Accept)
        Me.Controls.Add(Me.Cancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DisOrderByLayer"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Draw Order by Layer"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LayLst As System.Windows.Forms.ListBox
    Friend WithEvents MovUp As System.Windows.Forms.Button
    Friend WithEvents MovDwn As System.Windows.Forms.Button
    Friend WithEvents Accept As System.Windows.Forms.Button
    Friend WithEvents Cancel As System.Windows.Forms.Button

End Class
