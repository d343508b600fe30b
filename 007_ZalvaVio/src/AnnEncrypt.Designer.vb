<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AnnEncrypt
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
        Me.ObjRes = New System.Windows.Forms.Label()
        Me.PasLbl = New System.Windows.Forms.Label()
        Me.PasTxt = New System.Windows.Forms.TextBox()
        Me.ModEnc = New System.Windows.Forms.RadioButton()
        Me.ModDec = New System.Windows.Forms.RadioButton()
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
        'ObjRes
        '
        Me.ObjRes.AutoSize = True
        Me.ObjRes.Location = New System.Drawing.Point(108, 15)
        Me.ObjRes.Name = "ObjRes"
        '
        'PasLbl
        '
        Me.PasLbl.AutoSize = True
        Me.PasLbl.Location = New System.Drawing.Point(10, 48)
        Me.PasLbl.Name = "PasLbl"
        Me.PasLbl.Text = "Password:"
        '
        'PasTxt
        '
        Me.PasTxt.Location = New System.Drawing.Point(80, 45)
        Me.PasTxt.Name = "PasTxt"
        Me.PasTxt.Size = New System.Drawing.Size(170, 20)
        Me.PasTxt.TabIndex = 1
        Me.PasTxt.UseSystemPasswordChar = True
        '
        'ModEnc
        '
        Me.ModEnc.AutoSize = True
        Me.ModEnc.Checked = True
        Me.ModEnc.Location = New System.Drawing.Point(10, 76)
        Me.ModEnc.Name = "ModEnc"
        Me.ModEnc.TabIndex = 2
        Me.ModEnc.TabStop = True
        Me.ModEnc.Text = "Encrypt"
        '
        'ModDec
        '
        Me.ModDec.AutoSize = True
        Me.ModDec.Location = New System.Drawing.Point(100, 76)
        Me.ModDec.Name = "ModDec"
        Me.ModDec.TabIndex = 3
        Me.ModDec.Text = "Decrypt"
        '
        'Accept
        '
        Me.Accept.Enabled = False
        Me.Accept.Location = New System.Drawing.Point(94, 108)
        Me.Accept.Name = "Accept"
        Me.Accept.Size = New System.Drawing.Size(75, 24)
        Me.Accept.TabIndex = 4
        Me.Accept.Text = "OK"
        '
        'Cancel
        '
        Me.Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel.Location = New System.Drawing.Point(175, 108)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(75, 24)
        Me.Cancel.TabIndex = 5
        Me.Cancel.Text = "Cancel"
        '
        'AnnEncrypt
        '
        Me.AcceptButton = Me.Accept
        Me.CancelButton = Me.Cancel
        Me.ClientSize = New System.Drawing.Size(262, 142)
        Me.Controls.Add(Me.ObjSel)
        Me.Controls.Add(Me.ObjRes)
        Me.Controls.Add(Me.PasLbl)
        Me.Controls.Add(Me.PasTxt)
        Me.Controls.Add(Me.ModEnc)
        Me.Controls.Add(Me.ModDec)
        Me.Controls.Add(Me.Accept)
        Me.Controls.Add(Me.Cancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AnnEncrypt"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Encrypt Annotation"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ObjSel As System.Windows.Forms.Button
    Friend WithEvents ObjRes As System.Windows.Forms.Label
    Friend WithEvents PasLbl As System.Windows.Forms.Label
    Friend WithEvents PasTxt As System.Windows.Forms.TextBox
    Friend WithEvents ModEnc As System.Windows.Forms.RadioButton
    Friend WithEvents ModDec As System.Windows.Forms.RadioButton
    Friend WithEvents Accept As System.Windows.Forms.Button
    Friend WithEvents Cancel As System.Windows.Forms.Button
End Class
