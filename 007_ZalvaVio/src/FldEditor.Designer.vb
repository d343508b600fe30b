<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FldEditor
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
        Me.ObjSel = New System.Windows.Forms.Button()
        Me.FldLbl = New System.Windows.Forms.Label()
        Me.FldTxt = New System.Windows.Forms.TextBox()
        Me.ValLbl = New System.Windows.Forms.Label()
        Me.ValTxt = New System.Windows.Forms.TextBox()
        Me.Accept = New System.Windows.Forms.Button()
        Me.Cancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'ObjSel
        '
        Me.ObjSel.Location = New System.Drawing.Point(10, 10)
        Me.ObjSel.Name = "ObjSel"
        Me.ObjSel.Size = New System.Drawing.Size(90, 24)
        Me.ObjSel.TabIndex = 0
        Me.ObjSel.Text = "Select <"
        '
        'FldLbl
        '
        Me.FldLbl.AutoSize = True
        Me.FldLbl.Location = New System.Drawing.Point(10, 44)
        Me.FldLbl.Name = "FldLbl"
        Me.FldLbl.Text = "Field Code:"
        '
        'FldTxt
        '
        Me.FldTxt.Location = New System.Drawing.Point(10, 62)
        Me.FldTxt.Multiline = True
        Me.FldTxt.Name = "FldTxt"
        Me.FldTxt.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.FldTxt.Size = New System.Drawing.Size(380, 90)
        Me.FldTxt.TabIndex = 1
        '
        'ValLbl
        '
        Me.ValLbl.AutoSize = True
        Me.ValLbl.Location = New System.Drawing.Point(10, 160)
        Me.ValLbl.Name = "ValLbl"
        Me.ValLbl.Text = "Value:"
        '
        'ValTxt
        '
        Me.ValTxt.Location = New System.Drawing.Point(10, 178)
        Me.ValTxt.Name = "ValTxt"
        Me.ValTxt.ReadOnly = True
        Me.ValTxt.Size = New System.Drawing.Size(380, 20)
        Me.ValTxt.TabIndex = 2
        '
        'Accept
        '
        Me.Accept.Enabled = False
        Me.Accept.Location = New System.Drawing.Point(234, 210)
        Me.Accept.Name = "Accept"
        Me.Accept.Size = New System.Drawing.Size(75, 24)
        Me.Accept.TabIndex = 3
        Me.Accept.Text = "OK"
        '
        'Cancel
        '
        Me.Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel.Location = New System.Drawing.Point(315, 210)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(75, 24)
        Me.Cancel.TabIndex = 4
        Me.Cancel.Text = "Cancel"
        '
        'FldEditor
        '
        Me.AcceptButton = Me.Accept
        Me.CancelButton = Me.Cancel
        Me.ClientSize = New System.Drawing.Size(400, 244)
        Me.Controls.Add(Me.ObjSel)
        Me.Controls.Add(Me.FldLbl)
        Me.Controls.Add(Me.FldTxt)
        Me.Controls.Add(Me.ValLbl)
        Me.Controls.Add(Me.ValTxt)
        Me.Controls.Add(Me.Accept)
        Me.Controls.Add(Me.Cancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FldEditor"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Field Editor"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ObjSel As System.Windows.Forms.Button
    Friend WithEvents FldLbl As System.Windows.Forms.Label
    Friend WithEvents FldTxt As System.Windows.Forms.TextBox
    Friend WithEvents ValLbl As System.Windows.Forms.Label
    Friend WithEvents ValTxt As System.Windows.Forms.TextBox
    Friend WithEvents Accept As System.Windows.Forms.Button
    Friend WithEvents Cancel As System.Windows.Forms.Button
End Class
