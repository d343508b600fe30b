<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ImgVecSng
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
        Me.PrmGrp = New System.Windows.Forms.GroupBox()
        Me.TopLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.InsVer = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.InsScl = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.InsHor = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.FilTxt = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.FilLod = New System.Windows.Forms.Button()
        Me.InsPik = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.InsRot = New System.Windows.Forms.TextBox()
        Me.BtnLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.Help = New System.Windows.Forms.Button()
        Me.Cancel = New System.Windows.Forms.Button()
        Me.Accept = New System.Windows.Forms.Button()
        Me.FrmLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.BotLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.StyLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.TypCen = New System.Windows.Forms.RadioButton()
        Me.TypOut = New System.Windows.Forms.RadioButton()
        Me.VecFrm = New System.Windows.Forms.GroupBox()
        Me.StrVal = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.DetCrv = New System.Windows.Forms.CheckBox()
        Me.CenFrm = New System.Windows.Forms.GroupBox()
        Me.ConAdj = New System.Windows.Forms.CheckBox()
        Me.ConDis = New System.Windows.Forms.TextBox()
        Me.ShtDel = New System.Windows.Forms.CheckBox()
        Me.ShtLen = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.OutFrm = New System.Windows.Forms.GroupBox()
        Me.FilScl = New System.Windows.Forms.TextBox()
        Me.FilPat = New System.Windows.Forms.ComboBox()
        Me.FilTog = New System.Windows.Forms.CheckBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.SavLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.SetSav = New System.Windows.Forms.Button()
        Me.SetLod = New System.Windows.Forms.Button()
        Me.PreGrp = New System.Windows.Forms.GroupBox()
        Me.PrePan = New System.Windows.Forms.Panel()
        Me.PreImg = New System.Windows.Forms.PictureBox()
        Me.PrmGrp.SuspendLayout()
        Me.TopLyo.SuspendLayout()
        Me.BtnLyo.SuspendLayout()
        Me.FrmLyo.SuspendLayout()
        Me.BotLyo.SuspendLayout()
        Me.StyLyo.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.VecFrm.SuspendLayout()
        Me.CenFrm.SuspendLayout()
        Me.OutFrm.SuspendLayout()
        Me.SavLyo.SuspendLayout()
        Me.PreGrp.SuspendLayout()
        Me.PrePan.SuspendLayout()
        Me.SuspendLayout()
        '
        'PrmGrp
        '
        Me.PrmGrp.Controls.Add(Me.TopLyo)
        Me.PrmGrp.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PrmGrp.Location = New System.Drawing.Point(3, 3)
        Me.PrmGrp.Name = "PrmGrp"
        Me.PrmGrp.Padding = New System.Windows.Forms.Padding(6, 3, 6, 6)
        Me.PrmGrp.Size = New System.Drawing.Size(550, 74)
        Me.PrmGrp.Text = "Parameters"
        '
        'TopLyo
        '
        Me.TopLyo.ColumnCount = 9
        Me.TopLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 65.0!))
        Me.TopLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TopLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TopLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TopLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 41.0!))
        Me.TopLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TopLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 55.0!))
        Me.TopLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TopLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 70.0!))
        Me.TopLyo.Controls.Add(Me.InsVer, 0, 1)
        Me.TopLyo.Controls.Add(Me.Label7, 0, 1)
        Me.TopLyo.Controls.Add(Me.InsScl, 0, 1)
        Me.TopLyo.Controls.Add(Me.Label4, 0, 1)
        Me.TopLyo.Controls.Add(Me.InsHor, 0, 1)
        Me.TopLyo.Controls.Add(Me.Label2, 0, 1)
        Me.TopLyo.Controls.Add(Me.FilTxt, 1, 0)
        Me.TopLyo.Controls.Add(Me.Label1, 0, 0)
        Me.TopLyo.Controls.Add(Me.FilLod, 8, 0)
        Me.TopLyo.Controls.Add(Me.InsPik, 8, 1)
        Me.TopLyo.Controls.Add(Me.Label8, 6, 1)
        Me.TopLyo.Controls.Add(Me.InsRot, 7, 1)
        Me.TopLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TopLyo.Location = New System.Drawing.Point(6, 16)
        Me.TopLyo.Name = "TopLyo"
        Me.TopLyo.RowCount = 2
        Me.TopLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TopLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TopLyo.Size = New System.Drawing.Size(538, 52)
        '
        'InsVer
        '
        Me.InsVer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.InsVer.Location = New System.Drawing.Point(165, 29)
        Me.InsVer.Name = "InsVer"
        Me.InsVer.Size = New System.Drawing.Size(64, 20)
        Me.InsVer.Text = "0.0"
        '
        'Label7
        '
        Me.Label7.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(142, 32)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(17, 13)
        Me.Label7.Text = "Y:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'InsScl
        '
        Me.InsScl.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.InsScl.Location = New System.Drawing.Point(276, 29)
        Me.InsScl.Name = "InsScl"
        Me.InsScl.Size = New System.Drawing.Size(64, 20)
        Me.InsScl.Text = "1.0"
        '
        'Label4
        '
        Me.Label4.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(235, 32)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(35, 13)
        Me.Label4.Text = "Scale:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'InsHor
        '
        Me.InsHor.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.InsHor.Location = New System.Drawing.Point(68, 29)
        Me.InsHor.Name = "InsHor"
        Me.InsHor.Size = New System.Drawing.Size(64, 20)
        Me.InsHor.Text = "0.0"
        '
        'Label2
        '
        Me.Label2.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(16, 32)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(46, 13)
        Me.Label2.Text = "Insert X:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'FilTxt
        '
        Me.FilTxt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TopLyo.SetColumnSpan(Me.FilTxt, 7)
        Me.FilTxt.Location = New System.Drawing.Point(68, 3)
        Me.FilTxt.Name = "FilTxt"
        Me.FilTxt.Size = New System.Drawing.Size(397, 20)
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(4, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(58, 13)
        Me.Label1.Text = "Image File:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'FilLod
        '
        Me.FilLod.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FilLod.Location = New System.Drawing.Point(471, 3)
        Me.FilLod.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.FilLod.Name = "FilLod"
        Me.FilLod.Size = New System.Drawing.Size(64, 23)
        Me.FilLod.Text = "Select ..."
        '
        'InsPik
        '
        Me.InsPik.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.InsPik.Location = New System.Drawing.Point(471, 29)
        Me.InsPik.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.InsPik.Name = "InsPik"
        Me.InsPik.Size = New System.Drawing.Size(64, 23)
        Me.InsPik.Text = "< Pick"
        '
        'Label8
        '
        Me.Label8.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(346, 32)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(49, 13)
        Me.Label8.Text = "Rotation:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'InsRot
        '
        Me.InsRot.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.InsRot.Location = New System.Drawing.Point(401, 29)
        Me.InsRot.Name = "InsRot"
        Me.InsRot.Size = New System.Drawing.Size(64, 20)
        Me.InsRot.Text = "0.0"
        '
        'BtnLyo
        '
        Me.BtnLyo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.BtnLyo.ColumnCount = 3
        Me.BtnLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.BtnLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.BtnLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.BtnLyo.Controls.Add(Me.Help, 2, 0)
        Me.BtnLyo.Controls.Add(Me.Cancel, 1, 0)
        Me.BtnLyo.Controls.Add(Me.Accept, 0, 0)
        Me.BtnLyo.Location = New System.Drawing.Point(121, 456)
        Me.BtnLyo.Name = "BtnLyo"
        Me.BtnLyo.RowCount = 1
        Me.BtnLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.BtnLyo.Size = New System.Drawing.Size(314, 36)
        '
        'Help
        '
        Me.Help.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Help.Location = New System.Drawing.Point(211, 3)
        Me.Help.Name = "Help"
        Me.Help.Size = New System.Drawing.Size(100, 30)
        Me.Help.Text = "Help ..."
        '
        'Cancel
        '
        Me.Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Cancel.Location = New System.Drawing.Point(107, 3)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(98, 30)
        Me.Cancel.Text = "Cancel"
        '
        'Accept
        '
        Me.Accept.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Accept.Location = New System.Drawing.Point(3, 3)
        Me.Accept.Name = "Accept"
        Me.Accept.Size = New System.Drawing.Size(98, 30)
        Me.Accept.Text = "OK"
        '
        'FrmLyo
        '
        Me.FrmLyo.ColumnCount = 1
        Me.FrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.FrmLyo.Controls.Add(Me.PrmGrp, 0, 0)
        Me.FrmLyo.Controls.Add(Me.BotLyo, 0, 1)
        Me.FrmLyo.Controls.Add(Me.BtnLyo, 0, 2)
        Me.FrmLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FrmLyo.Location = New System.Drawing.Point(3, 0)
        Me.FrmLyo.Name = "FrmLyo"
        Me.FrmLyo.RowCount = 3
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 80.0!))
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 42.0!))
        Me.FrmLyo.Size = New System.Drawing.Size(556, 495)
        '
        'BotLyo
        '
        Me.BotLyo.ColumnCount = 2
        Me.BotLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 163.0!))
        Me.BotLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.BotLyo.Controls.Add(Me.StyLyo, 0, 0)
        Me.BotLyo.Controls.Add(Me.PreGrp, 1, 0)
        Me.BotLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BotLyo.Location = New System.Drawing.Point(0, 80)
        Me.BotLyo.Margin = New System.Windows.Forms.Padding(0)
        Me.BotLyo.Name = "BotLyo"
        Me.BotLyo.RowCount = 1
        Me.BotLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.BotLyo.Size = New System.Drawing.Size(556, 373)
        '
        'StyLyo
        '
        Me.StyLyo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.StyLyo.ColumnCount = 1
        Me.StyLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.StyLyo.Controls.Add(Me.Frame1, 0, 0)
        Me.StyLyo.Controls.Add(Me.VecFrm, 0, 1)
        Me.StyLyo.Controls.Add(Me.CenFrm, 0, 2)
        Me.StyLyo.Controls.Add(Me.OutFrm, 0, 3)
        Me.StyLyo.Controls.Add(Me.SavLyo, 0, 4)
        Me.StyLyo.Location = New System.Drawing.Point(0, 0)
        Me.StyLyo.Margin = New System.Windows.Forms.Padding(0)
        Me.StyLyo.Name = "StyLyo"
        Me.StyLyo.RowCount = 5
        Me.StyLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 45.0!))
        Me.StyLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 69.0!))
        Me.StyLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 119.0!))
        Me.StyLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 99.0!))
        Me.StyLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.StyLyo.Size = New System.Drawing.Size(163, 373)
        '
        'Frame1
        '
        Me.Frame1.Controls.Add(Me.TypCen)
        Me.Frame1.Controls.Add(Me.TypOut)
        Me.Frame1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Frame1.Location = New System.Drawing.Point(3, 2)
        Me.Frame1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Frame1.Size = New System.Drawing.Size(157, 41)
        Me.Frame1.Text = "Trace"
        '
        'TypCen
        '
        Me.TypCen.AutoSize = True
        Me.TypCen.Checked = True
        Me.TypCen.Location = New System.Drawing.Point(9, 17)
        Me.TypCen.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.TypCen.Name = "TypCen"
        Me.TypCen.Size = New System.Drawing.Size(78, 18)
        Me.TypCen.Text = "Centerline"
        '
        'TypOut
        '
        Me.TypOut.AutoSize = True
        Me.TypOut.Location = New System.Drawing.Point(87, 17)
        Me.TypOut.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.TypOut.Name = "TypOut"
        Me.TypOut.Size = New System.Drawing.Size(64, 18)
        Me.TypOut.Text = "Outline"
        '
        'VecFrm
        '
        Me.VecFrm.Controls.Add(Me.StrVal)
        Me.VecFrm.Controls.Add(Me.Label3)
        Me.VecFrm.Controls.Add(Me.DetCrv)
        Me.VecFrm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.VecFrm.Location = New System.Drawing.Point(3, 48)
        Me.VecFrm.Name = "VecFrm"
        Me.VecFrm.Size = New System.Drawing.Size(157, 63)
        Me.VecFrm.Text = "Vectors"
        '
        'StrVal
        '
        Me.StrVal.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.StrVal.FormattingEnabled = True
        Me.StrVal.Items.AddRange(New Object() {"0.0", "0.1", "0.2", "0.3", "0.4", "0.5", "0.6", "0.7", "0.8", "0.9", "1.0", "1.1", "1.2", "1.3", "1.4", "1.5", "1.6", "1.7", "1.8", "1.9", "2.0", "2.1", "2.2", "2.3", "2.4", "2.5", "2.6", "2.7", "2.8", "2.9", "3.0", "3.1", "3.2", "3.3", "3.4", "3.5", "3.6", "3.7", "3.8", "3.9", "4.0"})
        Me.StrVal.Location = New System.Drawing.Point(71, 14)
        Me.StrVal.Name = "StrVal"
        Me.StrVal.Size = New System.Drawing.Size(80, 21)
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(13, 17)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(58, 13)
        Me.Label3.Text = "Straighten:"
        '
        'DetCrv
        '
        Me.DetCrv.AutoSize = True
        Me.DetCrv.Location = New System.Drawing.Point(9, 39)
        Me.DetCrv.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.DetCrv.Name = "DetCrv"
        Me.DetCrv.Size = New System.Drawing.Size(114, 18)
        Me.DetCrv.Text = "Detect Arc/Circle"
        '
        'CenFrm
        '
        Me.CenFrm.Controls.Add(Me.ConAdj)
        Me.CenFrm.Controls.Add(Me.ConDis)
        Me.CenFrm.Controls.Add(Me.ShtDel)
        Me.CenFrm.Controls.Add(Me.ShtLen)
        Me.CenFrm.Controls.Add(Me.Label5)
        Me.CenFrm.Controls.Add(Me.Label6)
        Me.CenFrm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CenFrm.Location = New System.Drawing.Point(3, 116)
        Me.CenFrm.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.CenFrm.Name = "CenFrm"
        Me.CenFrm.Padding = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.CenFrm.Size = New System.Drawing.Size(157, 115)
        Me.CenFrm.Text = "Centerline Parameters"
        '
        'ConAdj
        '
        Me.ConAdj.AutoSize = True
        Me.ConAdj.Location = New System.Drawing.Point(9, 17)
        Me.ConAdj.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.ConAdj.Name = "ConAdj"
        Me.ConAdj.Size = New System.Drawing.Size(145, 18)
        Me.ConAdj.Text = "Connect Adjacent Lines"
        '
        'ConDis
        '
        Me.ConDis.AcceptsReturn = True
        Me.ConDis.BackColor = System.Drawing.SystemColors.Window
        Me.ConDis.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.ConDis.Location = New System.Drawing.Point(71, 38)
        Me.ConDis.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.ConDis.MaxLength = 0
        Me.ConDis.Name = "ConDis"
        Me.ConDis.Size = New System.Drawing.Size(80, 20)
        Me.ConDis.Text = "5"
        '
        'ShtDel
        '
        Me.ShtDel.AutoSize = True
        Me.ShtDel.Location = New System.Drawing.Point(9, 62)
        Me.ShtDel.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.ShtDel.Name = "ShtDel"
        Me.ShtDel.Size = New System.Drawing.Size(130, 18)
        Me.ShtDel.Text = "Delete Short Vectors"
        '
        'ShtLen
        '
        Me.ShtLen.AcceptsReturn = True
        Me.ShtLen.BackColor = System.Drawing.SystemColors.Window
        Me.ShtLen.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.ShtLen.Location = New System.Drawing.Point(71, 83)
        Me.ShtLen.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.ShtLen.MaxLength = 0
        Me.ShtLen.Name = "ShtLen"
        Me.ShtLen.Size = New System.Drawing.Size(80, 20)
        Me.ShtLen.Text = "5"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(13, 41)
        Me.Label5.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(55, 13)
        Me.Label5.Text = "Distance:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(16, 86)
        Me.Label6.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(52, 13)
        Me.Label6.Text = "Length:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'OutFrm
        '
        Me.OutFrm.Controls.Add(Me.FilScl)
        Me.OutFrm.Controls.Add(Me.FilPat)
        Me.OutFrm.Controls.Add(Me.FilTog)
        Me.OutFrm.Controls.Add(Me.Label10)
        Me.OutFrm.Controls.Add(Me.Label9)
        Me.OutFrm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OutFrm.Location = New System.Drawing.Point(3, 235)
        Me.OutFrm.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.OutFrm.Name = "OutFrm"
        Me.OutFrm.Padding = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.OutFrm.Size = New System.Drawing.Size(157, 95)
        Me.OutFrm.Text = "Outline Parameters"
        '
        'FilScl
        '
        Me.FilScl.AcceptsReturn = True
        Me.FilScl.BackColor = System.Drawing.SystemColors.Window
        Me.FilScl.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.FilScl.Location = New System.Drawing.Point(71, 64)
        Me.FilScl.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.FilScl.MaxLength = 0
        Me.FilScl.Name = "FilScl"
        Me.FilScl.Size = New System.Drawing.Size(80, 20)
        Me.FilScl.Text = "5.0"
        '
        'FilPat
        '
        Me.FilPat.BackColor = System.Drawing.SystemColors.Window
        Me.FilPat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FilPat.Items.AddRange(New Object() {"horizontal", "vertical", "cross"})
        Me.FilPat.Location = New System.Drawing.Point(71, 39)
        Me.FilPat.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.FilPat.Name = "FilPat"
        Me.FilPat.Size = New System.Drawing.Size(80, 21)
        '
        'FilTog
        '
        Me.FilTog.AutoSize = True
        Me.FilTog.Location = New System.Drawing.Point(9, 18)
        Me.FilTog.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.FilTog.Name = "FilTog"
        Me.FilTog.Size = New System.Drawing.Size(44, 18)
        Me.FilTog.Text = "Fill"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(29, 67)
        Me.Label10.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(41, 13)
        Me.Label10.Text = "Space:"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(23, 42)
        Me.Label9.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(44, 13)
        Me.Label9.Text = "Pattern:"
        '
        'SavLyo
        '
        Me.SavLyo.ColumnCount = 2
        Me.SavLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.SavLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.SavLyo.Controls.Add(Me.SetSav, 0, 0)
        Me.SavLyo.Controls.Add(Me.SetLod, 0, 0)
        Me.SavLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SavLyo.Location = New System.Drawing.Point(3, 335)
        Me.SavLyo.Name = "SavLyo"
        Me.SavLyo.RowCount = 1
        Me.SavLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 115.0!))
        Me.SavLyo.Size = New System.Drawing.Size(157, 35)
        '
        'SetSav
        '
        Me.SetSav.Location = New System.Drawing.Point(81, 3)
        Me.SetSav.Name = "SetSav"
        Me.SetSav.Size = New System.Drawing.Size(73, 30)
        Me.SetSav.Text = "Save ..."
        '
        'SetLod
        '
        Me.SetLod.Location = New System.Drawing.Point(3, 3)
        Me.SetLod.Name = "SetLod"
        Me.SetLod.Size = New System.Drawing.Size(72, 30)
        Me.SetLod.Text = "Load ..."
        '
        'PreGrp
        '
        Me.PreGrp.Controls.Add(Me.PrePan)
        Me.PreGrp.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PreGrp.Location = New System.Drawing.Point(166, 3)
        Me.PreGrp.Name = "PreGrp"
        Me.PreGrp.Padding = New System.Windows.Forms.Padding(9, 6, 9, 9)
        Me.PreGrp.Size = New System.Drawing.Size(387, 367)
        Me.PreGrp.Text = "Preview"
        '
        'PrePan
        '
        Me.PrePan.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PrePan.Controls.Add(Me.PreImg)
        Me.PrePan.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PrePan.Location = New System.Drawing.Point(9, 19)
        Me.PrePan.Name = "PrePan"
        Me.PrePan.Size = New System.Drawing.Size(369, 339)
        '
        'PreImg
        '
        Me.PreImg.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PreImg.Location = New System.Drawing.Point(0, 0)
        Me.PreImg.Name = "PreImg"
        Me.PreImg.Size = New System.Drawing.Size(365, 335)
        Me.PreImg.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        '
        'ImgVecSng
        '
        Me.AcceptButton = Me.Accept
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel
        Me.ClientSize = New System.Drawing.Size(562, 498)
        Me.Controls.Add(Me.FrmLyo)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(570, 525)
        Me.Name = "ImgVecSng"
        Me.Padding = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ZalvaVio Image Vectorize"
        Me.PrmGrp.ResumeLayout(False)
        Me.TopLyo.ResumeLayout(False)
        Me.TopLyo.PerformLayout()
        Me.BtnLyo.ResumeLayout(False)
        Me.FrmLyo.ResumeLayout(False)
        Me.BotLyo.ResumeLayout(False)
        Me.StyLyo.ResumeLayout(False)
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        Me.VecFrm.ResumeLayout(False)
        Me.VecFrm.PerformLayout()
        Me.CenFrm.ResumeLayout(False)
        Me.CenFrm.PerformLayout()
        Me.OutFrm.ResumeLayout(False)
        Me.OutFrm.PerformLayout()
        Me.SavLyo.ResumeLayout(False)
        Me.PreGrp.ResumeLayout(False)
        Me.PrePan.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PrmGrp As System.Windows.Forms.GroupBox
    Friend WithEvents TopLyo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents FilLod As System.Windows.Forms.Button
    Friend WithEvents FilTxt As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents BtnLyo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Accept As System.Windows.Forms.Button
    Friend WithEvents Cancel As System.Windows.Forms.Button
    Friend WithEvents Help As System.Windows.Forms.Button
    Friend WithEvents FrmLyo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents BotLyo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents PreGrp As System.Windows.Forms.GroupBox
    Friend WithEvents PrePan As System.Windows.Forms.Panel
    Private WithEvents PreImg As System.Windows.Forms.PictureBox
    Friend WithEvents StyLyo As System.Windows.Forms.TableLayoutPanel
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents TypCen As System.Windows.Forms.RadioButton
    Public WithEvents TypOut As System.Windows.Forms.RadioButton
    Public WithEvents OutFrm As System.Windows.Forms.GroupBox
    Public WithEvents FilScl As System.Windows.Forms.TextBox
    Public WithEvents FilPat As System.Windows.Forms.ComboBox
    Public WithEvents FilTog As System.Windows.Forms.CheckBox
    Public WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents VecFrm As System.Windows.Forms.GroupBox
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents DetCrv As System.Windows.Forms.CheckBox
    Public WithEvents CenFrm As System.Windows.Forms.GroupBox
    Public WithEvents ConAdj As System.Windows.Forms.CheckBox
    Public WithEvents ConDis As System.Windows.Forms.TextBox
    Public WithEvents ShtDel As System.Windows.Forms.CheckBox
    Public WithEvents ShtLen As System.Windows.Forms.TextBox
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents StrVal As System.Windows.Forms.ComboBox
    Friend WithEvents SavLyo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents SetSav As System.Windows.Forms.Button
    Friend WithEvents SetLod As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents InsPik As System.Windows.Forms.Button
    Friend WithEvents InsScl As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents InsHor As System.Windows.Forms.TextBox
    Friend WithEvents InsVer As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents InsRot As System.Windows.Forms.TextBox

End Class
