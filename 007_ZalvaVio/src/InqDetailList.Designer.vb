<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class InqDetailList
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
        Me.DetLst = New System.Windows.Forms.ListBox()
        Me.SelObj = New System.Windows.Forms.Button()
        Me.Cancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'DetLst
        '
        Me.DetLst.HorizontalScrollbar = True
        Me.DetLst.Location = New System.Drawing.Point(12, 12)
        Me.DetLst.Name = "DetLst"
        Me.DetLst.Size = New System.Drawing.Size(360, 290)
        '
        'SelObj
        '
        Me.SelObj.Location = New System.Drawing.Point(216, 310)
        Me.SelObj.Name = "SelObj"
        Me.SelObj.Size = New System.Drawing.Size(75, 23)
        Me.SelObj.Text = "Select <"
        '
        'Cancel
        '
        Me.Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel.Location = New System.Drawing.Point(297, 310)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(75, 23)
        Me.Cancel.Text = "Close"
        '
        'InqDetailList
        '
        Me.CancelButton = Me.Cancel
        Me.ClientSize = New System.Drawing.Size(384, 345)
        Me.Controls.Add(Me.DetLst)
        Me.Controls.Add(Me.SelObj)
        Me.Controls.Add(Me.Cancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "InqDetailList"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Object Details"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DetLst As System.Windows.Forms.ListBox
    Friend WithEvents SelObj As System.Windows.Forms.Button
    Friend WithEvents Cancel As System.Windows.Forms.Button

End Class
