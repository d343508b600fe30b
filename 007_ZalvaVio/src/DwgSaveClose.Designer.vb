<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DwgSaveClose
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
        Me.DwgLst = New System.Windows.Forms.CheckedListBox()
        Me.SavChg = New System.Windows.Forms.CheckBox()
        Me.BtnLyo = New System.Windows.Forms.FlowLayoutPanel()
        Me.Cancel = New System.Windows.Forms.Button()
        Me.Accept = New System.Windows.Forms.Button()
        Me.BtnLyo.SuspendLayout()
        Me.SuspendLayout()
        '
        'DwgLst
        '
        Me.DwgLst.CheckOnClick = True
        Me.DwgLst.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DwgLst.Name = "DwgLst"
        '
        'SavChg
        '
        Me.SavChg.Checked = True
        Me.SavChg.CheckState = System.Windows.Forms.CheckState.Checked
        Me.SavChg.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.SavChg.Name = "SavChg"
        Me.SavChg.Text = "Save Changes"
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
        Me.Accept.Text = "OK"
        '
        'DwgSaveClose
        '
        Me.AcceptButton = Me.Accept
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel
        Me.ClientSize = New System.Drawing.Size(420, 300)
        Me.Controls.Add(Me.DwgLst)
        Me.Controls.Add(Me.SavChg)
        Me.Controls.Add(Me.BtnLyo)
        Me.MinimizeBox = False
        Me.Name = "DwgSaveClose"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ZalvaVio Save Multiple Drawings"
        Me.BtnLyo.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DwgLst As System.Windows.Forms.CheckedListBox
    Friend WithEvents SavChg As System.Windows.Forms.CheckBox
    Friend WithEvents BtnLyo As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents Cancel As System.Windows.Forms.Button
    Friend WithEvents Accept As System.Windows.Forms.Button
End Class
