<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DisVueSetLayout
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
        Me.VueLst = New System.Windows.Forms.ListBox()
        Me.LyoLst = New System.Windows.Forms.ListBox()
        Me.Accept = New System.Windows.Forms.Button()
        Me.Cancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'VueLst
        '
        Me.VueLst.Location = New System.Drawing.Point(12, 12)
        Me.VueLst.Name = "VueLst"
        Me.VueLst.Size = New System.Drawing.Size(170, 212)
        Me.VueLst.Sorted = True
        '
        'LyoLst
        '
        Me.LyoLst.Location = New System.Drawing.Point(188, 12)
        Me.LyoLst.Name = "LyoLst"
        Me.LyoLst.Size = New System.Drawing.Size(170, 212)
        '
        'Accept
        '
        Me.Accept.Location = New System.Drawing.Point(202, 232)
        Me.Accept.Name = "Accept"
        Me.Accept.Size = New System.Drawing.Size(75, 23)
        Me.Accept.Text = "OK"
        '
        'Cancel
        '
        Me.Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel.Location = New System.Drawing.Point(283, 232)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(75, 23)
        Me.Cancel.Text = "Cancel"
        '
        'DisVueSetLayout
        '
        Me.AcceptButton = Me.Accept
        Me.CancelButton = Me.Cancel
        Me.ClientSize = New System.Drawing.Size(370, 267)
        Me.Controls.Add(Me.VueLst)
        Me.Controls.Add(Me.LyoLst)
        Me.Controls.Add(Me.Accept)
        Me.Controls.Add(Me.Cancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DisVueSetLayout"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Set View in Layout"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents VueLst As System.Windows.Forms.ListBox
    Friend WithEvents LyoLst As System.Windows.Forms.ListBox
    Friend WithEvents Accept As System.Windows.Forms.Button
    Friend WithEvents Cancel As System.Windows.Forms.Button

End Class
