<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ImgFax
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
        Me.InsHor = New System.Windows.Forms.TextBox()
        Me.InsPik = New System.Windows.Forms.Button()
        Me.InsVer = New System.Windows.Forms.TextBox()
        Me.InsScl = New System.Windows.Forms.TextBox()
        Me.InsSelected = New System.Windows.Forms.Button()
        Me.InsRot = New System.Windows.Forms.TextBox()
        Me.Transparent = New System.Windows.Forms.CheckBox()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.ArrDwn = New System.Windows.Forms.RadioButton()
        Me.ArrAcr = New System.Windows.Forms.RadioButton()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.ImgFrm = New System.Windows.Forms.GroupBox()
        Me.PreImg = New System.Windows.Forms.PictureBox()
        Me.FilLod = New System.Windows.Forms.Button()
        Me.PagLst = New System.Windows.Forms.ListBox()
        Me.PagFrm = New System.Windows.Forms.GroupBox()
        Me.Help = New System.Windows.Forms.Button()
        Me.Frame2.SuspendLayout()
        Me.ImgFrm.SuspendLayout()
        Me.PagFrm.SuspendLayout()
        Me.SuspendLayout()
        '
        'InsHor
        '
        Me.InsHor.AcceptsReturn = True
        Me.InsHor.BackColor = System.Drawing.SystemColors.Window
        Me.InsHor.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.InsHor.Location = New System.Drawing.Point(50, 52)
        Me.InsHor.MaxLength = 0
        Me.InsHor.Name = "InsHor"
        Me.InsHor.Size = New System.Drawing.Size(112, 20)
        Me.InsHor.Text = "0.00"
        '
        'InsPik
        '
        Me.InsPik.Location = New System.Drawing.Point(10, 20)
        Me.InsPik.Name = "InsPik"
        Me.InsPik.Size = New System.Drawing.Size(88, 25)
        Me.InsPik.Text = "Initial Point <"
        '
        'InsVer
        '
        Me.InsVer.AcceptsReturn = True
        Me.InsVer.BackColor = System.Drawing.SystemColors.Window
        Me.InsVer.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.InsVer.Location = New System.Drawing.Point(50, 76)
        Me.InsVer.MaxLength = 0
        Me.InsVer.Name = "InsVer"
        Me.InsVer.Size = New System.Drawing.Size(112, 20)
        Me.InsVer.Text = "0.00"
        '
        'InsScl
        '
        Me.InsScl.AcceptsReturn = True
        Me.InsScl.BackColor = System.Drawing.SystemColors.Window
        Me.InsScl.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.InsScl.Location = New System.Drawing.Point(50, 100)
        Me.InsScl.MaxLength = 0
        Me.InsScl.Name = "InsScl"
        Me.InsScl.Size = New System.Drawing.Size(112, 20)
        Me.InsScl.Text = "1.00"
        '
        'InsSelected
        '
        Me.InsSelected.Location = New System.Drawing.Point(428, 44)
        Me.InsSelected.Name = "InsSelected"
        Me.InsSelected.Size = New System.Drawing.Size(172, 28)
        Me.InsSelected.Text = "Insert Selected Images"
        '
        'InsRot
        '
        Me.InsRot.AcceptsReturn = True
        Me.InsRot.BackColor = System.Drawing.SystemColors.Window
        Me.InsRot.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.InsRot.Location = New System.Drawing.Point(50, 125)
        Me.InsRot.MaxLength = 0
        Me.InsRot.Name = "InsRot"
        Me.InsRot.Size = New System.Drawing.Size(112, 20)
        Me.InsRot.Text = "0.00"
        '
        'Transparent
        '
        Me.Transparent.AutoSize = True
        Me.Transparent.Location = New System.Drawing.Point(50, 172)
        Me.Transparent.Name = "Transparent"
        Me.Transparent.Size = New System.Drawing.Size(89, 18)
        Me.Transparent.Text = "Transparent"
        '
        'Frame2
        '
        Me.Frame2.Controls.Add(Me.ArrDwn)
        Me.Frame2.Controls.Add(Me.ArrAcr)
        Me.Frame2.Controls.Add(Me.InsHor)
        Me.Frame2.Controls.Add(Me.InsPik)
        Me.Frame2.Controls.Add(Me.InsVer)
        Me.Frame2.Controls.Add(Me.InsScl)
        Me.Frame2.Controls.Add(Me.InsRot)
        Me.Frame2.Controls.Add(Me.Transparent)
        Me.Frame2.Controls.Add(Me.Label11)
        Me.Frame2.Controls.Add(Me.Label12)
        Me.Frame2.Controls.Add(Me.Label13)
        Me.Frame2.Controls.Add(Me.Label14)
        Me.Frame2.Controls.Add(Me.Label15)
        Me.Frame2.Location = New System.Drawing.Point(428, 112)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Size = New System.Drawing.Size(172, 200)
        Me.Frame2.Text = "Parameters"
        '
        'ArrDwn
        '
        Me.ArrDwn.AutoSize = True
        Me.ArrDwn.Location = New System.Drawing.Point(107, 152)
        Me.ArrDwn.Name = "ArrDwn"
        Me.ArrDwn.Size = New System.Drawing.Size(59, 18)
        Me.ArrDwn.Text = "Down"
        '
        'ArrAcr
        '
        Me.ArrAcr.AutoSize = True
        Me.ArrAcr.Checked = True
        Me.ArrAcr.Location = New System.Drawing.Point(50, 152)
        Me.ArrAcr.Name = "ArrAcr"
        Me.ArrAcr.Size = New System.Drawing.Size(63, 18)
        Me.ArrAcr.Text = "Across"
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(6, 104)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(40, 16)
        Me.Label11.Text = "Scale:"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(6, 80)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(40, 16)
        Me.Label12.Text = "Y Pos:"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(6, 56)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(40, 16)
        Me.Label13.Text = "X Pos:"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(6, 154)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(40, 16)
        Me.Label14.Text = "Array:"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(6, 128)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(40, 16)
        Me.Label15.Text = "Rotate:"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ImgFrm
        '
        Me.ImgFrm.Controls.Add(Me.PreImg)
        Me.ImgFrm.Location = New System.Drawing.Point(6, 6)
        Me.ImgFrm.Name = "ImgFrm"
        Me.ImgFrm.Padding = New System.Windows.Forms.Padding(9)
        Me.ImgFrm.Size = New System.Drawing.Size(416, 532)
        Me.ImgFrm.Text = "Images"
        '
        'PreImg
        '
        Me.PreImg.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PreImg.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PreImg.Location = New System.Drawing.Point(9, 22)
        Me.PreImg.Name = "PreImg"
        Me.PreImg.Size = New System.Drawing.Size(398, 501)
        Me.PreImg.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        '
        'FilLod
        '
        Me.FilLod.Location = New System.Drawing.Point(428, 12)
        Me.FilLod.Name = "FilLod"
        Me.FilLod.Size = New System.Drawing.Size(172, 28)
        Me.FilLod.Text = "Open Fax File ..."
        '
        'PagLst
        '
        Me.PagLst.Location = New System.Drawing.Point(10, 20)
        Me.PagLst.Name = "PagLst"
        Me.PagLst.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.PagLst.Size = New System.Drawing.Size(154, 186)
        '
        'PagFrm
        '
        Me.PagFrm.Controls.Add(Me.PagLst)
        Me.PagFrm.Location = New System.Drawing.Point(428, 318)
        Me.PagFrm.Name = "PagFrm"
        Me.PagFrm.Size = New System.Drawing.Size(172, 220)
        Me.PagFrm.Text = "Pages"
        '
        'Help
        '
        Me.Help.Location = New System.Drawing.Point(428, 78)
        Me.Help.Name = "Help"
        Me.Help.Size = New System.Drawing.Size(172, 28)
        Me.Help.Text = "Help ..."
        '
        'ImgFax
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(608, 546)
        Me.Controls.Add(Me.InsSelected)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.ImgFrm)
        Me.Controls.Add(Me.FilLod)
        Me.Controls.Add(Me.PagFrm)
        Me.Controls.Add(Me.Help)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ImgFax"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ZalvaVio Image Fax Insert"
        Me.Frame2.ResumeLayout(False)
        Me.Frame2.PerformLayout()
        Me.ImgFrm.ResumeLayout(False)
        Me.PagFrm.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents InsHor As System.Windows.Forms.TextBox
    Public WithEvents InsPik As System.Windows.Forms.Button
    Public WithEvents InsVer As System.Windows.Forms.TextBox
    Public WithEvents InsScl As System.Windows.Forms.TextBox
    Public WithEvents InsSelected As System.Windows.Forms.Button
    Public WithEvents InsRot As System.Windows.Forms.TextBox
    Public WithEvents Transparent As System.Windows.Forms.CheckBox
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents Label11 As System.Windows.Forms.Label
    Public WithEvents Label12 As System.Windows.Forms.Label
    Public WithEvents Label13 As System.Windows.Forms.Label
    Public WithEvents Label14 As System.Windows.Forms.Label
    Public WithEvents Label15 As System.Windows.Forms.Label
    Public WithEvents ImgFrm As System.Windows.Forms.GroupBox
    Public WithEvents FilLod As System.Windows.Forms.Button
    Public WithEvents PagLst As System.Windows.Forms.ListBox
    Public WithEvents PagFrm As System.Windows.Forms.GroupBox
    Public WithEvents Help As System.Windows.Forms.Button
    Friend WithEvents PreImg As System.Windows.Forms.PictureBox
    Friend WithEvents ArrDwn As System.Windows.Forms.RadioButton
    Friend WithEvents ArrAcr As System.Windows.Forms.RadioButton
End Class
