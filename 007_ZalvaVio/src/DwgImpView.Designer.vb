<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DwgImpView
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
        Me.Label17 = New System.Windows.Forms.Label()
        Me.DirHor = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.DirVer = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.DirFrm = New System.Windows.Forms.GroupBox()
        Me.DirLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.DirElv = New System.Windows.Forms.Label()
        Me.TarFrm = New System.Windows.Forms.GroupBox()
        Me.TarLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.TarElv = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.TarVer = New System.Windows.Forms.Label()
        Me.TarHor = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.CenHor = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.CenVer = New System.Windows.Forms.Label()
        Me.Frame11 = New System.Windows.Forms.GroupBox()
        Me.VueLst = New System.Windows.Forms.ListBox()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.PrcFil = New System.Windows.Forms.Label()
        Me.FilSel = New System.Windows.Forms.Button()
        Me.Frame12 = New System.Windows.Forms.GroupBox()
        Me.SizLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.VueWid = New System.Windows.Forms.Label()
        Me.VueHgt = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Accept = New System.Windows.Forms.Button()
        Me.CenFrm = New System.Windows.Forms.GroupBox()
        Me.CenLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Cancel = New System.Windows.Forms.Button()
        Me.Help = New System.Windows.Forms.Button()
        Me.PrvImg = New System.Windows.Forms.PictureBox()
        Me.PrvFrm = New System.Windows.Forms.GroupBox()
        Me.DirFrm.SuspendLayout()
        Me.DirLyo.SuspendLayout()
        Me.TarFrm.SuspendLayout()
        Me.TarLyo.SuspendLayout()
        Me.Frame11.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.Frame12.SuspendLayout()
        Me.SizLyo.SuspendLayout()
        Me.CenFrm.SuspendLayout()
        Me.CenLyo.SuspendLayout()
        Me.PrvFrm.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.SystemColors.Control
        Me.Label17.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label17.Location = New System.Drawing.Point(3, 0)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(42, 16)
        Me.Label17.Text = "X:"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'DirHor
        '
        Me.DirHor.BackColor = System.Drawing.SystemColors.Control
        Me.DirHor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DirHor.Location = New System.Drawing.Point(51, 0)
        Me.DirHor.Name = "DirHor"
        Me.DirHor.Size = New System.Drawing.Size(139, 16)
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.SystemColors.Control
        Me.Label20.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label20.Location = New System.Drawing.Point(3, 16)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(42, 16)
        Me.Label20.Text = "Y:"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'DirVer
        '
        Me.DirVer.BackColor = System.Drawing.SystemColors.Control
        Me.DirVer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DirVer.Location = New System.Drawing.Point(51, 16)
        Me.DirVer.Name = "DirVer"
        Me.DirVer.Size = New System.Drawing.Size(139, 16)
        '
        'Label21
        '
        Me.Label21.BackColor = System.Drawing.SystemColors.Control
        Me.Label21.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label21.Location = New System.Drawing.Point(3, 32)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(42, 16)
        Me.Label21.Text = "Z:"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'DirFrm
        '
        Me.DirFrm.AutoSize = True
        Me.DirFrm.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.DirFrm.BackColor = System.Drawing.SystemColors.Control
        Me.DirFrm.Controls.Add(Me.DirLyo)
        Me.DirFrm.Location = New System.Drawing.Point(281, 330)
        Me.DirFrm.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.DirFrm.Name = "DirFrm"
        Me.DirFrm.Size = New System.Drawing.Size(199, 67)
        Me.DirFrm.Text = "Direction"
        '
        'DirLyo
        '
        Me.DirLyo.AutoSize = True
        Me.DirLyo.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.DirLyo.ColumnCount = 2
        Me.DirLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 48.0!))
        Me.DirLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.DirLyo.Controls.Add(Me.Label17, 0, 0)
        Me.DirLyo.Controls.Add(Me.DirElv, 1, 2)
        Me.DirLyo.Controls.Add(Me.DirVer, 1, 1)
        Me.DirLyo.Controls.Add(Me.DirHor, 1, 0)
        Me.DirLyo.Controls.Add(Me.Label20, 0, 1)
        Me.DirLyo.Controls.Add(Me.Label21, 0, 2)
        Me.DirLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DirLyo.Location = New System.Drawing.Point(3, 16)
        Me.DirLyo.Name = "DirLyo"
        Me.DirLyo.RowCount = 3
        Me.DirLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.DirLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.DirLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.DirLyo.Size = New System.Drawing.Size(193, 48)
        '
        'DirElv
        '
        Me.DirElv.BackColor = System.Drawing.SystemColors.Control
        Me.DirElv.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DirElv.Location = New System.Drawing.Point(51, 32)
        Me.DirElv.Name = "DirElv"
        Me.DirElv.Size = New System.Drawing.Size(139, 16)
        '
        'TarFrm
        '
        Me.TarFrm.AutoSize = True
        Me.TarFrm.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TarFrm.BackColor = System.Drawing.SystemColors.Control
        Me.TarFrm.Controls.Add(Me.TarLyo)
        Me.TarFrm.Location = New System.Drawing.Point(281, 401)
        Me.TarFrm.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.TarFrm.Name = "TarFrm"
        Me.TarFrm.Size = New System.Drawing.Size(199, 67)
        Me.TarFrm.Text = "Target"
        '
        'TarLyo
        '
        Me.TarLyo.AutoSize = True
        Me.TarLyo.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TarLyo.ColumnCount = 2
        Me.TarLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 48.0!))
        Me.TarLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TarLyo.Controls.Add(Me.TarElv, 1, 2)
        Me.TarLyo.Controls.Add(Me.Label26, 0, 2)
        Me.TarLyo.Controls.Add(Me.TarVer, 1, 1)
        Me.TarLyo.Controls.Add(Me.TarHor, 1, 0)
        Me.TarLyo.Controls.Add(Me.Label25, 0, 1)
        Me.TarLyo.Controls.Add(Me.Label22, 0, 0)
        Me.TarLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TarLyo.Location = New System.Drawing.Point(3, 16)
        Me.TarLyo.Name = "TarLyo"
        Me.TarLyo.RowCount = 3
        Me.TarLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TarLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TarLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TarLyo.Size = New System.Drawing.Size(193, 48)
        '
        'TarElv
        '
        Me.TarElv.BackColor = System.Drawing.SystemColors.Control
        Me.TarElv.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TarElv.Location = New System.Drawing.Point(51, 32)
        Me.TarElv.Name = "TarElv"
        Me.TarElv.Size = New System.Drawing.Size(139, 16)
        '
        'Label26
        '
        Me.Label26.BackColor = System.Drawing.SystemColors.Control
        Me.Label26.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label26.Location = New System.Drawing.Point(3, 32)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(42, 16)
        Me.Label26.Text = "Z:"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TarVer
        '
        Me.TarVer.BackColor = System.Drawing.SystemColors.Control
        Me.TarVer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TarVer.Location = New System.Drawing.Point(51, 16)
        Me.TarVer.Name = "TarVer"
        Me.TarVer.Size = New System.Drawing.Size(139, 16)
        '
        'TarHor
        '
        Me.TarHor.BackColor = System.Drawing.SystemColors.Control
        Me.TarHor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TarHor.Location = New System.Drawing.Point(51, 0)
        Me.TarHor.Name = "TarHor"
        Me.TarHor.Size = New System.Drawing.Size(139, 16)
        '
        'Label25
        '
        Me.Label25.BackColor = System.Drawing.SystemColors.Control
        Me.Label25.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label25.Location = New System.Drawing.Point(3, 16)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(42, 16)
        Me.Label25.Text = "Y:"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label22
        '
        Me.Label22.BackColor = System.Drawing.SystemColors.Control
        Me.Label22.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label22.Location = New System.Drawing.Point(3, 0)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(42, 16)
        Me.Label22.Text = "X:"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.SystemColors.Control
        Me.Label13.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label13.Location = New System.Drawing.Point(3, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(42, 16)
        Me.Label13.Text = "X:"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CenHor
        '
        Me.CenHor.BackColor = System.Drawing.SystemColors.Control
        Me.CenHor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CenHor.Location = New System.Drawing.Point(51, 0)
        Me.CenHor.Name = "CenHor"
        Me.CenHor.Size = New System.Drawing.Size(139, 16)
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.SystemColors.Control
        Me.Label9.Location = New System.Drawing.Point(10, 24)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(26, 13)
        Me.Label9.Text = "File:"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CenVer
        '
        Me.CenVer.BackColor = System.Drawing.SystemColors.Control
        Me.CenVer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CenVer.Location = New System.Drawing.Point(51, 16)
        Me.CenVer.Name = "CenVer"
        Me.CenVer.Size = New System.Drawing.Size(139, 16)
        '
        'Frame11
        '
        Me.Frame11.BackColor = System.Drawing.SystemColors.Control
        Me.Frame11.Controls.Add(Me.VueLst)
        Me.Frame11.Location = New System.Drawing.Point(6, 64)
        Me.Frame11.Name = "Frame11"
        Me.Frame11.Size = New System.Drawing.Size(264, 404)
        Me.Frame11.Text = "Views Found"
        '
        'VueLst
        '
        Me.VueLst.BackColor = System.Drawing.SystemColors.Window
        Me.VueLst.Location = New System.Drawing.Point(10, 20)
        Me.VueLst.Name = "VueLst"
        Me.VueLst.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.VueLst.Size = New System.Drawing.Size(245, 368)
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.Label9)
        Me.Frame1.Controls.Add(Me.PrcFil)
        Me.Frame1.Controls.Add(Me.FilSel)
        Me.Frame1.Location = New System.Drawing.Point(6, 6)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Size = New System.Drawing.Size(472, 52)
        Me.Frame1.Text = "Source Drawing"
        '
        'PrcFil
        '
        Me.PrcFil.BackColor = System.Drawing.SystemColors.Control
        Me.PrcFil.Location = New System.Drawing.Point(38, 24)
        Me.PrcFil.Name = "PrcFil"
        Me.PrcFil.Size = New System.Drawing.Size(356, 16)
        '
        'FilSel
        '
        Me.FilSel.BackColor = System.Drawing.SystemColors.Control
        Me.FilSel.Location = New System.Drawing.Point(398, 16)
        Me.FilSel.Name = "FilSel"
        Me.FilSel.Size = New System.Drawing.Size(64, 25)
        Me.FilSel.Text = "Select ..."
        '
        'Frame12
        '
        Me.Frame12.AutoSize = True
        Me.Frame12.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Frame12.BackColor = System.Drawing.SystemColors.Control
        Me.Frame12.Controls.Add(Me.SizLyo)
        Me.Frame12.Location = New System.Drawing.Point(278, 220)
        Me.Frame12.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Frame12.Name = "Frame12"
        Me.Frame12.Size = New System.Drawing.Size(199, 51)
        Me.Frame12.Text = "Size"
        '
        'SizLyo
        '
        Me.SizLyo.AutoSize = True
        Me.SizLyo.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.SizLyo.ColumnCount = 2
        Me.SizLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 48.0!))
        Me.SizLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.SizLyo.Controls.Add(Me.Label10, 0, 0)
        Me.SizLyo.Controls.Add(Me.VueWid, 1, 1)
        Me.SizLyo.Controls.Add(Me.VueHgt, 1, 0)
        Me.SizLyo.Controls.Add(Me.Label12, 0, 1)
        Me.SizLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SizLyo.Location = New System.Drawing.Point(3, 16)
        Me.SizLyo.Name = "SizLyo"
        Me.SizLyo.RowCount = 2
        Me.SizLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.SizLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.SizLyo.Size = New System.Drawing.Size(193, 32)
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.SystemColors.Control
        Me.Label10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label10.Location = New System.Drawing.Point(3, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(42, 16)
        Me.Label10.Text = "Height:"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'VueWid
        '
        Me.VueWid.BackColor = System.Drawing.SystemColors.Control
        Me.VueWid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.VueWid.Location = New System.Drawing.Point(51, 16)
        Me.VueWid.Name = "VueWid"
        Me.VueWid.Size = New System.Drawing.Size(139, 16)
        '
        'VueHgt
        '
        Me.VueHgt.BackColor = System.Drawing.SystemColors.Control
        Me.VueHgt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.VueHgt.Location = New System.Drawing.Point(51, 0)
        Me.VueHgt.Name = "VueHgt"
        Me.VueHgt.Size = New System.Drawing.Size(139, 16)
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.SystemColors.Control
        Me.Label12.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label12.Location = New System.Drawing.Point(3, 16)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(42, 16)
        Me.Label12.Text = "Width:"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Accept
        '
        Me.Accept.BackColor = System.Drawing.SystemColors.Control
        Me.Accept.Location = New System.Drawing.Point(106, 474)
        Me.Accept.Name = "Accept"
        Me.Accept.Size = New System.Drawing.Size(88, 28)
        Me.Accept.Text = "OK"
        '
        'CenFrm
        '
        Me.CenFrm.AutoSize = True
        Me.CenFrm.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CenFrm.BackColor = System.Drawing.SystemColors.Control
        Me.CenFrm.Controls.Add(Me.CenLyo)
        Me.CenFrm.Location = New System.Drawing.Point(281, 275)
        Me.CenFrm.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.CenFrm.Name = "CenFrm"
        Me.CenFrm.Size = New System.Drawing.Size(199, 51)
        Me.CenFrm.Text = "Center"
        '
        'CenLyo
        '
        Me.CenLyo.AutoSize = True
        Me.CenLyo.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CenLyo.ColumnCount = 2
        Me.CenLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 48.0!))
        Me.CenLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.CenLyo.Controls.Add(Me.Label13, 0, 0)
        Me.CenLyo.Controls.Add(Me.CenVer, 1, 1)
        Me.CenLyo.Controls.Add(Me.CenHor, 1, 0)
        Me.CenLyo.Controls.Add(Me.Label16, 0, 1)
        Me.CenLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CenLyo.Location = New System.Drawing.Point(3, 16)
        Me.CenLyo.Name = "CenLyo"
        Me.CenLyo.RowCount = 2
        Me.CenLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.CenLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.CenLyo.Size = New System.Drawing.Size(193, 32)
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.SystemColors.Control
        Me.Label16.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label16.Location = New System.Drawing.Point(3, 16)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(42, 16)
        Me.Label16.Text = "Y:"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Cancel
        '
        Me.Cancel.BackColor = System.Drawing.SystemColors.Control
        Me.Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel.Location = New System.Drawing.Point(200, 474)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(88, 28)
        Me.Cancel.Text = "Cancel"
        '
        'Help
        '
        Me.Help.BackColor = System.Drawing.SystemColors.Control
        Me.Help.Location = New System.Drawing.Point(293, 474)
        Me.Help.Name = "Help"
        Me.Help.Size = New System.Drawing.Size(88, 28)
        Me.Help.Text = "Help"
        '
        'PrvImg
        '
        Me.PrvImg.BackColor = System.Drawing.Color.White
        Me.PrvImg.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PrvImg.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PrvImg.Location = New System.Drawing.Point(9, 19)
        Me.PrvImg.Name = "PrvImg"
        Me.PrvImg.Size = New System.Drawing.Size(182, 123)
        Me.PrvImg.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        '
        'PrvFrm
        '
        Me.PrvFrm.Controls.Add(Me.PrvImg)
        Me.PrvFrm.Location = New System.Drawing.Point(278, 64)
        Me.PrvFrm.Name = "PrvFrm"
        Me.PrvFrm.Padding = New System.Windows.Forms.Padding(9, 6, 9, 9)
        Me.PrvFrm.Size = New System.Drawing.Size(200, 151)
        Me.PrvFrm.Text = "Preview"
        '
        'DwgImpView
        '
        Me.AcceptButton = Me.Accept
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel
        Me.ClientSize = New System.Drawing.Size(487, 511)
        Me.Controls.Add(Me.PrvFrm)
        Me.Controls.Add(Me.DirFrm)
        Me.Controls.Add(Me.TarFrm)
        Me.Controls.Add(Me.Frame11)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.Frame12)
        Me.Controls.Add(Me.Accept)
        Me.Controls.Add(Me.CenFrm)
        Me.Controls.Add(Me.Cancel)
        Me.Controls.Add(Me.Help)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DwgImpView"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ZalvaVio View Import"
        Me.DirFrm.ResumeLayout(false)
        Me.DirFrm.PerformLayout
        Me.DirLyo.ResumeLayout(false)
        Me.TarFrm.ResumeLayout(false)
        Me.TarFrm.PerformLayout
        Me.TarLyo.ResumeLayout(false)
        Me.Frame11.ResumeLayout(false)
        Me.Frame1.ResumeLayout(false)
        Me.Frame1.PerformLayout
        Me.Frame12.ResumeLayout(false)
        Me.Frame12.PerformLayout
        Me.SizLyo.ResumeLayout(false)
        Me.CenFrm.ResumeLayout(false)
        Me.CenFrm.PerformLayout
        Me.CenLyo.ResumeLayout(false)
        Me.PrvFrm.ResumeLayout(false)
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub
    Public WithEvents Label17 As System.Windows.Forms.Label
    Public WithEvents DirHor As System.Windows.Forms.Label
    Public WithEvents Label20 As System.Windows.Forms.Label
    Public WithEvents DirVer As System.Windows.Forms.Label
    Public WithEvents Label21 As System.Windows.Forms.Label
    Public WithEvents DirFrm As System.Windows.Forms.GroupBox
    Public WithEvents DirElv As System.Windows.Forms.Label
    Public WithEvents TarFrm As System.Windows.Forms.GroupBox
    Public WithEvents Label22 As System.Windows.Forms.Label
    Public WithEvents TarHor As System.Windows.Forms.Label
    Public WithEvents TarVer As System.Windows.Forms.Label
    Public WithEvents Label25 As System.Windows.Forms.Label
    Public WithEvents Label26 As System.Windows.Forms.Label
    Public WithEvents TarElv As System.Windows.Forms.Label
    Public WithEvents Label13 As System.Windows.Forms.Label
    Public WithEvents CenHor As System.Windows.Forms.Label
    Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents CenVer As System.Windows.Forms.Label
    Public WithEvents Frame11 As System.Windows.Forms.GroupBox
    Public WithEvents VueLst As System.Windows.Forms.ListBox
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents PrcFil As System.Windows.Forms.Label
    Public WithEvents FilSel As System.Windows.Forms.Button
    Public WithEvents Frame12 As System.Windows.Forms.GroupBox
    Public WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents VueHgt As System.Windows.Forms.Label
    Public WithEvents VueWid As System.Windows.Forms.Label
    Public WithEvents Label12 As System.Windows.Forms.Label
    Public WithEvents Accept As System.Windows.Forms.Button
    Public WithEvents CenFrm As System.Windows.Forms.GroupBox
    Public WithEvents Label16 As System.Windows.Forms.Label
    Public WithEvents Cancel As System.Windows.Forms.Button
    Public WithEvents Help As System.Windows.Forms.Button
    Friend WithEvents PrvImg As System.Windows.Forms.PictureBox
    Friend WithEvents PrvFrm As System.Windows.Forms.GroupBox
    Friend WithEvents TarLyo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents DirLyo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents CenLyo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents SizLyo As System.Windows.Forms.TableLayoutPanel
End Class
