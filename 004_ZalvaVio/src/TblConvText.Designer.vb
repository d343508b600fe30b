<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class TblConvText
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
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.MthLin = New System.Windows.Forms.RadioButton
        Me.MthFre = New System.Windows.Forms.RadioButton
        Me.Label1 = New System.Windows.Forms.Label
        Me.ObjSel = New System.Windows.Forms.Button
        Me.ObjRes = New System.Windows.Forms.Label
        Me.Accept = New System.Windows.Forms.Button
        Me.Cancel = New System.Windows.Forms.Button
        Me.Frame3 = New System.Windows.Forms.GroupBox
        Me.TblTit = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Help = New System.Windows.Forms.Button
        Me.AddRet = New System.Windows.Forms.CheckBox
        Me.Frame1.SuspendLayout()
        Me.Frame3.SuspendLayout()
        Me.SuspendLayout()
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.AddRet)
        Me.Frame1.Controls.Add(Me.MthLin)
        Me.Frame1.Controls.Add(Me.MthFre)
        Me.Frame1.Controls.Add(Me.Label1)
        Me.Frame1.Controls.Add(Me.ObjSel)
        Me.Frame1.Controls.Add(Me.ObjRes)
        Me.Frame1.Location = New System.Drawing.Point(6, 6)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Size = New System.Drawing.Size(473, 80)
        Me.Frame1.Text = "Object Selection"
        '
        'MthLin
        '
        Me.MthLin.AutoSize = True
        Me.MthLin.Location = New System.Drawing.Point(135, 21)
        Me.MthLin.Name = "MthLin"
        Me.MthLin.Size = New System.Drawing.Size(68, 17)
        Me.MthLin.Text = "Linework"
        '
        'MthFre
        '
        Me.MthFre.AutoSize = True
        Me.MthFre.Checked = True
        Me.MthFre.Location = New System.Drawing.Point(61, 21)
        Me.MthFre.Name = "MthFre"
        Me.MthFre.Size = New System.Drawing.Size(70, 17)
        Me.MthFre.Text = "Free Text"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(46, 13)
        Me.Label1.Text = "Method:"
        '
        'ObjSel
        '
        Me.ObjSel.BackColor = System.Drawing.SystemColors.Control
        Me.ObjSel.Location = New System.Drawing.Point(12, 44)
        Me.ObjSel.Name = "ObjSel"
        Me.ObjSel.Size = New System.Drawing.Size(87, 25)
        Me.ObjSel.Text = "< Select"
        '
        'ObjRes
        '
        Me.ObjRes.BackColor = System.Drawing.SystemColors.Control
        Me.ObjRes.Location = New System.Drawing.Point(105, 50)
        Me.ObjRes.Name = "ObjRes"
        Me.ObjRes.Size = New System.Drawing.Size(303, 16)
        Me.ObjRes.Text = "(0) Objects Selected"
        '
        'Accept
        '
        Me.Accept.BackColor = System.Drawing.SystemColors.Control
        Me.Accept.Location = New System.Drawing.Point(109, 147)
        Me.Accept.Name = "Accept"
        Me.Accept.Size = New System.Drawing.Size(87, 28)
        Me.Accept.Text = "OK"
        '
        'Cancel
        '
        Me.Cancel.BackColor = System.Drawing.SystemColors.Control
        Me.Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel.Location = New System.Drawing.Point(201, 147)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(87, 28)
        Me.Cancel.Text = "Cancel"
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3.Controls.Add(Me.TblTit)
        Me.Frame3.Controls.Add(Me.Label8)
        Me.Frame3.Location = New System.Drawing.Point(6, 92)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Size = New System.Drawing.Size(473, 49)
        Me.Frame3.Text = "Table Specifications"
        '
        'TblTit
        '
        Me.TblTit.AcceptsReturn = True
        Me.TblTit.BackColor = System.Drawing.SystemColors.Window
        Me.TblTit.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TblTit.Location = New System.Drawing.Point(83, 19)
        Me.TblTit.MaxLength = 0
        Me.TblTit.Name = "TblTit"
        Me.TblTit.Size = New System.Drawing.Size(384, 20)
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.SystemColors.Control
        Me.Label8.Location = New System.Drawing.Point(14, 24)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(65, 16)
        Me.Label8.Text = "Title Text:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Help
        '
        Me.Help.BackColor = System.Drawing.SystemColors.Control
        Me.Help.Location = New System.Drawing.Point(293, 147)
        Me.Help.Name = "Help"
        Me.Help.Size = New System.Drawing.Size(87, 28)
        Me.Help.Text = "Help"
        '
        'AddRet
        '
        Me.AddRet.AutoSize = True
        Me.AddRet.Location = New System.Drawing.Point(228, 21)
        Me.AddRet.Name = "AddRet"
        Me.AddRet.Size = New System.Drawing.Size(127, 17)
        Me.AddRet.Text = "Add Carriage Returns"
        '
        'TblConvText
        '
        Me.AcceptButton = Me.Accept
        Me.CancelButton = Me.Cancel
        Me.ClientSize = New System.Drawing.Size(486, 183)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.Accept)
        Me.Controls.Add(Me.Cancel)
        Me.Controls.Add(Me.Frame3)
        Me.Controls.Add(Me.Help)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "TblConvText"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ZalvaVio Text/Mtext to Table"
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        Me.Frame3.ResumeLayout(False)
        Me.Frame3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents ObjSel As System.Windows.Forms.Button
    Public WithEvents ObjRes As System.Windows.Forms.Label
    Public WithEvents Accept As System.Windows.Forms.Button
    Public WithEvents Cancel As System.Windows.Forms.Button
    Public WithEvents Frame3 As System.Windows.Forms.GroupBox
    Public WithEvents TblTit As System.Windows.Forms.TextBox
    Public WithEvents Help As System.Windows.Forms.Button
    Public WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents MthLin As System.Windows.Forms.RadioButton
    Friend WithEvents MthFre As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents AddRet As System.Windows.Forms.CheckBox

End Class
