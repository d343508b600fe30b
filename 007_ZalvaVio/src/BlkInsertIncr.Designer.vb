<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BlkInsertIncr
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
        Me.Cancel = New System.Windows.Forms.Button()
        Me.Accept = New System.Windows.Forms.Button()
        Me.ShoHlp = New System.Windows.Forms.Button()
        Me.BtnLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.PreFrm = New System.Windows.Forms.GroupBox()
        Me.DetLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.PreImg = New System.Windows.Forms.PictureBox()
        Me.BlkDes = New System.Windows.Forms.Label()
        Me.BlkFrm = New System.Windows.Forms.GroupBox()
        Me.BlkLst = New System.Windows.Forms.ListBox()
        Me.AttGrp = New System.Windows.Forms.GroupBox()
        Me.AttLst = New System.Windows.Forms.ListBox()
        Me.PrmFrm = New System.Windows.Forms.GroupBox()
        Me.PrmLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.BegVal = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.IncVal = New System.Windows.Forms.TextBox()
        Me.SclHor = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.SclVer = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.SclElv = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.InsRot = New System.Windows.Forms.TextBox()
        Me.BtnLyo.SuspendLayout()
        Me.PreFrm.SuspendLayout()
        Me.DetLyo.SuspendLayout()
        Me.BlkFrm.SuspendLayout()
        Me.AttGrp.SuspendLayout()
        Me.PrmFrm.SuspendLayout()
        Me.PrmLyo.SuspendLayout()
        Me.SuspendLayout()
        '
        'Cancel
        '
        Me.Cancel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Cancel.BackColor = System.Drawing.SystemColors.Control
        Me.Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel.Location = New System.Drawing.Point(104, 3)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(95, 28)
        Me.Cancel.Text = "Cancel"
        '
        'Accept
        '
        Me.Accept.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Accept.BackColor = System.Drawing.SystemColors.Control
        Me.Accept.Location = New System.Drawing.Point(3, 3)
        Me.Accept.Name = "Accept"
        Me.Accept.Size = New System.Drawing.Size(95, 28)
        Me.Accept.Text = "OK"
        '
        'ShoHlp
        '
        Me.ShoHlp.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ShoHlp.BackColor = System.Drawing.SystemColors.Control
        Me.ShoHlp.Location = New System.Drawing.Point(205, 3)
        Me.ShoHlp.Name = "ShoHlp"
        Me.ShoHlp.Size = New System.Drawing.Size(95, 28)
        Me.ShoHlp.Text = "Help"
        '
        'BtnLyo
        '
        Me.BtnLyo.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.BtnLyo.ColumnCount = 3
        Me.BtnLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.BtnLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.BtnLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.BtnLyo.Controls.Add(Me.Accept, 0, 0)
        Me.BtnLyo.Controls.Add(Me.ShoHlp, 2, 0)
        Me.BtnLyo.Controls.Add(Me.Cancel, 1, 0)
        Me.BtnLyo.Location = New System.Drawing.Point(71, 336)
        Me.BtnLyo.Name = "BtnLyo"
        Me.BtnLyo.RowCount = 1
        Me.BtnLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.BtnLyo.Size = New System.Drawing.Size(303, 35)
        '
        'PreFrm
        '
        Me.PreFrm.Controls.Add(Me.DetLyo)
        Me.PreFrm.Location = New System.Drawing.Point(221, 6)
        Me.PreFrm.Name = "PreFrm"
        Me.PreFrm.Padding = New System.Windows.Forms.Padding(6, 3, 6, 6)
        Me.PreFrm.Size = New System.Drawing.Size(203, 85)
        Me.PreFrm.Text = "Details"
        '
        'DetLyo
        '
        Me.DetLyo.ColumnCount = 2
        Me.DetLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 75.0!))
        Me.DetLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.DetLyo.Controls.Add(Me.PreImg, 0, 0)
        Me.DetLyo.Controls.Add(Me.BlkDes, 1, 0)
        Me.DetLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DetLyo.Location = New System.Drawing.Point(6, 16)
        Me.DetLyo.Name = "DetLyo"
        Me.DetLyo.RowCount = 1
        Me.DetLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.DetLyo.Size = New System.Drawing.Size(191, 63)
        '
        'PreImg
        '
        Me.PreImg.BackColor = System.Drawing.Color.White
        Me.PreImg.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PreImg.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PreImg.Location = New System.Drawing.Point(3, 3)
        Me.PreImg.Name = "PreImg"
        Me.PreImg.Size = New System.Drawing.Size(69, 57)
        Me.PreImg.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        '
        'BlkDes
        '
        Me.BlkDes.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.BlkDes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BlkDes.Location = New System.Drawing.Point(78, 0)
        Me.BlkDes.Name = "BlkDes"
        Me.BlkDes.Size = New System.Drawing.Size(110, 63)
        Me.BlkDes.Text = "."
        '
        'BlkFrm
        '
        Me.BlkFrm.Controls.Add(Me.BlkLst)
        Me.BlkFrm.Location = New System.Drawing.Point(6, 6)
        Me.BlkFrm.Name = "BlkFrm"
        Me.BlkFrm.Padding = New System.Windows.Forms.Padding(9, 6, 9, 9)
        Me.BlkFrm.Size = New System.Drawing.Size(209, 320)
        Me.BlkFrm.Text = "Block"
        '
        'BlkLst
        '
        Me.BlkLst.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BlkLst.FormattingEnabled = True
        Me.BlkLst.Location = New System.Drawing.Point(9, 19)
        Me.BlkLst.Name = "BlkLst"
        Me.BlkLst.Size = New System.Drawing.Size(191, 290)
        Me.BlkLst.Sorted = True
        '
        'AttGrp
        '
        Me.AttGrp.Controls.Add(Me.AttLst)
        Me.AttGrp.Location = New System.Drawing.Point(221, 97)
        Me.AttGrp.Name = "AttGrp"
        Me.AttGrp.Padding = New System.Windows.Forms.Padding(9, 6, 9, 9)
        Me.AttGrp.Size = New System.Drawing.Size(203, 126)
        Me.AttGrp.Text = "Attribute"
        '
        'AttLst
        '
        Me.AttLst.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AttLst.FormattingEnabled = True
        Me.AttLst.Location = New System.Drawing.Point(9, 19)
        Me.AttLst.Name = "AttLst"
        Me.AttLst.Size = New System.Drawing.Size(185, 95)
        Me.AttLst.Sorted = True
        '
        'PrmFrm
        '
        Me.PrmFrm.AutoSize = True
        Me.PrmFrm.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.PrmFrm.Controls.Add(Me.PrmLyo)
        Me.PrmFrm.Location = New System.Drawing.Point(221, 229)
        Me.PrmFrm.Name = "PrmFrm"
        Me.PrmFrm.Size = New System.Drawing.Size(203, 97)
        Me.PrmFrm.Text = "Parameters"
        '
        'PrmLyo
        '
        Me.PrmLyo.AutoSize = True
        Me.PrmLyo.ColumnCount = 4
        Me.PrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.PrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.PrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.PrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.PrmLyo.Controls.Add(Me.Label1, 0, 0)
        Me.PrmLyo.Controls.Add(Me.Label4, 2, 1)
        Me.PrmLyo.Controls.Add(Me.BegVal, 1, 0)
        Me.PrmLyo.Controls.Add(Me.Label2, 2, 0)
        Me.PrmLyo.Controls.Add(Me.IncVal, 3, 0)
        Me.PrmLyo.Controls.Add(Me.SclHor, 1, 1)
        Me.PrmLyo.Controls.Add(Me.Label3, 0, 1)
        Me.PrmLyo.Controls.Add(Me.SclVer, 3, 1)
        Me.PrmLyo.Controls.Add(Me.Label5, 0, 2)
        Me.PrmLyo.Controls.Add(Me.SclElv, 1, 2)
        Me.PrmLyo.Controls.Add(Me.Label6, 2, 2)
        Me.PrmLyo.Controls.Add(Me.InsRot, 3, 2)
        Me.PrmLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PrmLyo.Location = New System.Drawing.Point(3, 16)
        Me.PrmLyo.Name = "PrmLyo"
        Me.PrmLyo.RowCount = 3
        Me.PrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.PrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.PrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.PrmLyo.Size = New System.Drawing.Size(197, 78)
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(15, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(32, 13)
        Me.Label1.Text = "Start:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(108, 32)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(44, 13)
        Me.Label4.Text = "ScaleY:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'BegVal
        '
        Me.BegVal.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BegVal.Location = New System.Drawing.Point(53, 3)
        Me.BegVal.Name = "BegVal"
        Me.BegVal.Size = New System.Drawing.Size(36, 20)
        '
        'Label2
        '
        Me.Label2.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(95, 6)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(57, 13)
        Me.Label2.Text = "Increment:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'IncVal
        '
        Me.IncVal.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IncVal.Location = New System.Drawing.Point(158, 3)
        Me.IncVal.Name = "IncVal"
        Me.IncVal.Size = New System.Drawing.Size(36, 20)
        '
        'SclHor
        '
        Me.SclHor.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SclHor.Location = New System.Drawing.Point(53, 29)
        Me.SclHor.Name = "SclHor"
        Me.SclHor.Size = New System.Drawing.Size(36, 20)
        '
        'Label3
        '
        Me.Label3.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(3, 32)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(44, 13)
        Me.Label3.Text = "ScaleX:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SclVer
        '
        Me.SclVer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SclVer.Location = New System.Drawing.Point(158, 29)
        Me.SclVer.Name = "SclVer"
        Me.SclVer.Size = New System.Drawing.Size(36, 20)
        '
        'Label5
        '
        Me.Label5.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(3, 58)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(44, 13)
        Me.Label5.Text = "ScaleZ:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SclElv
        '
        Me.SclElv.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SclElv.Location = New System.Drawing.Point(53, 55)
        Me.SclElv.Name = "SclElv"
        Me.SclElv.Size = New System.Drawing.Size(36, 20)
        '
        'Label6
        '
        Me.Label6.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(110, 58)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(42, 13)
        Me.Label6.Text = "Rotate:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'InsRot
        '
        Me.InsRot.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.InsRot.Location = New System.Drawing.Point(158, 55)
        Me.InsRot.Name = "InsRot"
        Me.InsRot.Size = New System.Drawing.Size(36, 20)
        '
        'BlkInsertIncr
        '
        Me.AcceptButton = Me.Accept
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel
        Me.ClientSize = New System.Drawing.Size(431, 376)
        Me.Controls.Add(Me.PrmFrm)
        Me.Controls.Add(Me.AttGrp)
        Me.Controls.Add(Me.BlkFrm)
        Me.Controls.Add(Me.PreFrm)
        Me.Controls.Add(Me.BtnLyo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "BlkInsertIncr"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ZalvaVio Block Insert Incrementing"
        Me.BtnLyo.ResumeLayout(False)
        Me.PreFrm.ResumeLayout(False)
        Me.DetLyo.ResumeLayout(False)
        Me.BlkFrm.ResumeLayout(False)
        Me.AttGrp.ResumeLayout(False)
        Me.PrmFrm.ResumeLayout(False)
        Me.PrmFrm.PerformLayout()
        Me.PrmLyo.ResumeLayout(False)
        Me.PrmLyo.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents Cancel As System.Windows.Forms.Button
    Public WithEvents Accept As System.Windows.Forms.Button
    Public WithEvents ShoHlp As System.Windows.Forms.Button
    Friend WithEvents BtnLyo As System.Windows.Forms.TableLayoutPanel
    Public WithEvents PreFrm As System.Windows.Forms.GroupBox
    Friend WithEvents PreImg As System.Windows.Forms.PictureBox
    Friend WithEvents BlkFrm As System.Windows.Forms.GroupBox
    Friend WithEvents BlkLst As System.Windows.Forms.ListBox
    Friend WithEvents AttGrp As System.Windows.Forms.GroupBox
    Friend WithEvents AttLst As System.Windows.Forms.ListBox
    Friend WithEvents BlkDes As System.Windows.Forms.Label
    Friend WithEvents DetLyo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents PrmFrm As System.Windows.Forms.GroupBox
    Friend WithEvents PrmLyo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents BegVal As System.Windows.Forms.TextBox
    Friend WithEvents IncVal As System.Windows.Forms.TextBox
    Friend WithEvents SclHor As System.Windows.Forms.TextBox
    Friend WithEvents SclVer As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents SclElv As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents InsRot As System.Windows.Forms.TextBox
End Class
