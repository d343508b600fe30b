<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DwgPropsPaste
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
        Me.ButtonLayout = New System.Windows.Forms.TableLayoutPanel
        Me.Accept = New System.Windows.Forms.Button
        Me.Cancel = New System.Windows.Forms.Button
        Me.Help = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.PstCus = New System.Windows.Forms.CheckBox
        Me.PstHlb = New System.Windows.Forms.CheckBox
        Me.PstRev = New System.Windows.Forms.CheckBox
        Me.PstLsb = New System.Windows.Forms.CheckBox
        Me.PstCom = New System.Windows.Forms.CheckBox
        Me.PstKey = New System.Windows.Forms.CheckBox
        Me.PstSub = New System.Windows.Forms.CheckBox
        Me.PstTit = New System.Windows.Forms.CheckBox
        Me.PstAut = New System.Windows.Forms.CheckBox
        Me.ButtonLayout.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ButtonLayout
        '
        Me.ButtonLayout.ColumnCount = 3
        Me.ButtonLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.ButtonLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.ButtonLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.ButtonLayout.Controls.Add(Me.Accept, 0, 0)
        Me.ButtonLayout.Controls.Add(Me.Cancel, 1, 0)
        Me.ButtonLayout.Controls.Add(Me.Help, 2, 0)
        Me.ButtonLayout.Location = New System.Drawing.Point(12, 226)
        Me.ButtonLayout.Name = "ButtonLayout"
        Me.ButtonLayout.RowCount = 1
        Me.ButtonLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.ButtonLayout.Size = New System.Drawing.Size(181, 32)
        '
        'Accept
        '
        Me.Accept.BackColor = System.Drawing.SystemColors.Control
        Me.Accept.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Accept.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Accept.Enabled = False
        Me.Accept.Location = New System.Drawing.Point(3, 3)
        Me.Accept.Name = "Accept"
        Me.Accept.Size = New System.Drawing.Size(54, 26)
        Me.Accept.Text = "OK"
        '
        'Cancel
        '
        Me.Cancel.BackColor = System.Drawing.SystemColors.Control
        Me.Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Cancel.Location = New System.Drawing.Point(63, 3)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(54, 26)
        Me.Cancel.Text = "Cancel"
        '
        'Help
        '
        Me.Help.BackColor = System.Drawing.SystemColors.Control
        Me.Help.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Help.Location = New System.Drawing.Point(123, 3)
        Me.Help.Name = "Help"
        Me.Help.Size = New System.Drawing.Size(55, 26)
        Me.Help.Text = "Help"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.PstCus)
        Me.GroupBox1.Controls.Add(Me.PstHlb)
        Me.GroupBox1.Controls.Add(Me.PstRev)
        Me.GroupBox1.Controls.Add(Me.PstLsb)
        Me.GroupBox1.Controls.Add(Me.PstCom)
        Me.GroupBox1.Controls.Add(Me.PstKey)
        Me.GroupBox1.Controls.Add(Me.PstSub)
        Me.GroupBox1.Controls.Add(Me.PstTit)
        Me.GroupBox1.Controls.Add(Me.PstAut)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(191, 214)
        Me.GroupBox1.Text = "Paste Options"
        '
        'PstCus
        '
        Me.PstCus.AutoSize = True
        Me.PstCus.Checked = True
        Me.PstCus.CheckState = System.Windows.Forms.CheckState.Checked
        Me.PstCus.Location = New System.Drawing.Point(10, 61)
        Me.PstCus.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.PstCus.Name = "PstCus"
        Me.PstCus.Size = New System.Drawing.Size(67, 18)
        Me.PstCus.Text = "Custom"
        '
        'PstHlb
        '
        Me.PstHlb.AutoSize = True
        Me.PstHlb.Checked = True
        Me.PstHlb.CheckState = System.Windows.Forms.CheckState.Checked
        Me.PstHlb.Location = New System.Drawing.Point(9, 82)
        Me.PstHlb.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.PstHlb.Name = "PstHlb"
        Me.PstHlb.Size = New System.Drawing.Size(103, 18)
        Me.PstHlb.Text = "Hyperlink Base"
        '
        'PstRev
        '
        Me.PstRev.AutoSize = True
        Me.PstRev.Checked = True
        Me.PstRev.CheckState = System.Windows.Forms.CheckState.Checked
        Me.PstRev.Location = New System.Drawing.Point(9, 145)
        Me.PstRev.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.PstRev.Name = "PstRev"
        Me.PstRev.Size = New System.Drawing.Size(73, 18)
        Me.PstRev.Text = "Revision"
        '
        'PstLsb
        '
        Me.PstLsb.AutoSize = True
        Me.PstLsb.Location = New System.Drawing.Point(10, 124)
        Me.PstLsb.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.PstLsb.Name = "PstLsb"
        Me.PstLsb.Size = New System.Drawing.Size(101, 18)
        Me.PstLsb.Text = "Last Saved By"
        '
        'PstCom
        '
        Me.PstCom.AutoSize = True
        Me.PstCom.Checked = True
        Me.PstCom.CheckState = System.Windows.Forms.CheckState.Checked
        Me.PstCom.Location = New System.Drawing.Point(9, 40)
        Me.PstCom.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.PstCom.Name = "PstCom"
        Me.PstCom.Size = New System.Drawing.Size(81, 18)
        Me.PstCom.Text = "Comments"
        '
        'PstKey
        '
        Me.PstKey.AutoSize = True
        Me.PstKey.Checked = True
        Me.PstKey.CheckState = System.Windows.Forms.CheckState.Checked
        Me.PstKey.Location = New System.Drawing.Point(9, 103)
        Me.PstKey.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.PstKey.Name = "PstKey"
        Me.PstKey.Size = New System.Drawing.Size(78, 18)
        Me.PstKey.Text = "Keywords"
        '
        'PstSub
        '
        Me.PstSub.AutoSize = True
        Me.PstSub.Checked = True
        Me.PstSub.CheckState = System.Windows.Forms.CheckState.Checked
        Me.PstSub.Location = New System.Drawing.Point(9, 166)
        Me.PstSub.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.PstSub.Name = "PstSub"
        Me.PstSub.Size = New System.Drawing.Size(68, 18)
        Me.PstSub.Text = "Subject"
        '
        'PstTit
        '
        Me.PstTit.AutoSize = True
        Me.PstTit.Checked = True
        Me.PstTit.CheckState = System.Windows.Forms.CheckState.Checked
        Me.PstTit.Location = New System.Drawing.Point(9, 187)
        Me.PstTit.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.PstTit.Name = "PstTit"
        Me.PstTit.Size = New System.Drawing.Size(52, 18)
        Me.PstTit.Text = "Title"
        '
        'PstAut
        '
        Me.PstAut.AutoSize = True
        Me.PstAut.Checked = True
        Me.PstAut.CheckState = System.Windows.Forms.CheckState.Checked
        Me.PstAut.Location = New System.Drawing.Point(9, 19)
        Me.PstAut.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.PstAut.Name = "PstAut"
        Me.PstAut.Size = New System.Drawing.Size(63, 18)
        Me.PstAut.Text = "Author"
        '
        'DwgPropsPaste
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(202, 261)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.ButtonLayout)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DwgPropsPaste"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ZalvaVio DwgProps Paste"
        Me.ButtonLayout.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ButtonLayout As System.Windows.Forms.TableLayoutPanel
    Public WithEvents Accept As System.Windows.Forms.Button
    Public WithEvents Cancel As System.Windows.Forms.Button
    Public WithEvents Help As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents PstAut As System.Windows.Forms.CheckBox
    Friend WithEvents PstTit As System.Windows.Forms.CheckBox
    Friend WithEvents PstCus As System.Windows.Forms.CheckBox
    Friend WithEvents PstHlb As System.Windows.Forms.CheckBox
    Friend WithEvents PstRev As System.Windows.Forms.CheckBox
    Friend WithEvents PstLsb As System.Windows.Forms.CheckBox
    Friend WithEvents PstCom As System.Windows.Forms.CheckBox
    Friend WithEvents PstKey As System.Windows.Forms.CheckBox
    Friend WithEvents PstSub As System.Windows.Forms.CheckBox
End Class
