<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ImgAttach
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
        Me.components = New System.ComponentModel.Container()
        Me.FrmSpl = New System.Windows.Forms.SplitContainer()
        Me.FolFrm = New System.Windows.Forms.GroupBox()
        Me.RgtLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.InfFrm = New System.Windows.Forms.GroupBox()
        Me.InfLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.ImgWid = New System.Windows.Forms.Label()
        Me.ImgHgt = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.ImgBit = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.FilSiz = New System.Windows.Forms.Label()
        Me.FilDat = New System.Windows.Forms.Label()
        Me.FilTim = New System.Windows.Forms.Label()
        Me.PreFrm = New System.Windows.Forms.GroupBox()
        Me.PreImg = New System.Windows.Forms.PictureBox()
        Me.FilFrm = New System.Windows.Forms.GroupBox()
        Me.LstVue = New System.Windows.Forms.ListView()
        Me.FrmLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.BtnLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.Accept = New System.Windows.Forms.Button()
        Me.Cancel = New System.Windows.Forms.Button()
        Me.ShoHlp = New System.Windows.Forms.Button()
        Me.PrmFrm = New System.Windows.Forms.GroupBox()
        Me.PrmLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.ImgNam = New System.Windows.Forms.TextBox()
        Me.PthTyp = New System.Windows.Forms.ComboBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.InsHor = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.InsVer = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.SclFac = New System.Windows.Forms.TextBox()
        Me.RotAng = New System.Windows.Forms.TextBox()
        Me.ImgTrn = New System.Windows.Forms.CheckBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.FilNam = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PrcRes = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Frame3 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SummaryLayout = New System.Windows.Forms.TableLayoutPanel()
        Me.DirTre = New DotNetSupp.DirTreeX()
        Me.FrmSpl.Panel1.SuspendLayout()
        Me.FrmSpl.Panel2.SuspendLayout()
        Me.FrmSpl.SuspendLayout()
        Me.FolFrm.SuspendLayout()
        Me.RgtLyo.SuspendLayout()
        Me.InfFrm.SuspendLayout()
        Me.InfLyo.SuspendLayout()
        Me.PreFrm.SuspendLayout()
        Me.FilFrm.SuspendLayout()
        Me.FrmLyo.SuspendLayout()
        Me.BtnLyo.SuspendLayout()
        Me.PrmFrm.SuspendLayout()
        Me.PrmLyo.SuspendLayout()
        Me.Frame3.SuspendLayout()
        Me.SuspendLayout()
        '
        'FrmSpl
        '
        Me.FrmSpl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FrmSpl.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.FrmSpl.Location = New System.Drawing.Point(3, 3)
        Me.FrmSpl.Name = "FrmSpl"
        '
        'FrmSpl.Panel1
        '
        Me.FrmSpl.Panel1.Controls.Add(Me.FolFrm)
        Me.FrmSpl.Panel1.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        '
        'FrmSpl.Panel2
        '
        Me.FrmSpl.Panel2.Controls.Add(Me.RgtLyo)
        Me.FrmSpl.Size = New System.Drawing.Size(782, 488)
        Me.FrmSpl.SplitterDistance = 187
        Me.FrmSpl.SplitterWidth = 6
        '
        'FolFrm
        '
        Me.FolFrm.Controls.Add(Me.DirTre)
        Me.FolFrm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FolFrm.Location = New System.Drawing.Point(3, 3)
        Me.FolFrm.Name = "FolFrm"
        Me.FolFrm.Padding = New System.Windows.Forms.Padding(6, 3, 6, 6)
        Me.FolFrm.Size = New System.Drawing.Size(184, 485)
        Me.FolFrm.Text = "Folder"
        '
        'RgtLyo
        '
        Me.RgtLyo.ColumnCount = 3
        Me.RgtLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.RgtLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.RgtLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.RgtLyo.Controls.Add(Me.InfFrm, 1, 1)
        Me.RgtLyo.Controls.Add(Me.PreFrm, 0, 1)
        Me.RgtLyo.Controls.Add(Me.FilFrm, 0, 0)
        Me.RgtLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RgtLyo.Location = New System.Drawing.Point(0, 0)
        Me.RgtLyo.Name = "RgtLyo"
        Me.RgtLyo.RowCount = 2
        Me.RgtLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 35.0!))
        Me.RgtLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 65.0!))
        Me.RgtLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.RgtLyo.Size = New System.Drawing.Size(589, 488)
        '
        'InfFrm
        '
        Me.InfFrm.AutoSize = True
        Me.InfFrm.BackColor = System.Drawing.SystemColors.Control
        Me.InfFrm.Controls.Add(Me.InfLyo)
        Me.InfFrm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.InfFrm.Location = New System.Drawing.Point(461, 173)
        Me.InfFrm.Name = "InfFrm"
        Me.InfFrm.Size = New System.Drawing.Size(125, 312)
        Me.InfFrm.Text = "File Information"
        '
        'InfLyo
        '
        Me.InfLyo.AutoSize = True
        Me.InfLyo.ColumnCount = 2
        Me.InfLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.InfLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 72.0!))
        Me.InfLyo.Controls.Add(Me.Label7, 0, 1)
        Me.InfLyo.Controls.Add(Me.ImgWid, 1, 1)
        Me.InfLyo.Controls.Add(Me.ImgHgt, 1, 2)
        Me.InfLyo.Controls.Add(Me.Label9, 0, 2)
        Me.InfLyo.Controls.Add(Me.Label8, 0, 0)
        Me.InfLyo.Controls.Add(Me.ImgBit, 1, 0)
        Me.InfLyo.Controls.Add(Me.Label19, 0, 3)
        Me.InfLyo.Controls.Add(Me.Label20, 0, 4)
        Me.InfLyo.Controls.Add(Me.Label22, 0, 5)
        Me.InfLyo.Controls.Add(Me.FilSiz, 1, 3)
        Me.InfLyo.Controls.Add(Me.FilDat, 1, 4)
        Me.InfLyo.Controls.Add(Me.FilTim, 1, 5)
        Me.InfLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.InfLyo.Location = New System.Drawing.Point(3, 16)
        Me.InfLyo.Name = "InfLyo"
        Me.InfLyo.RowCount = 9
        Me.InfLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.InfLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.InfLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.InfLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.InfLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.InfLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.InfLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.InfLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.InfLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.InfLyo.Size = New System.Drawing.Size(119, 293)
        '
        'Label7
        '
        Me.Label7.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.Location = New System.Drawing.Point(6, 19)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(38, 13)
        Me.Label7.Text = "Width:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ImgWid
        '
        Me.ImgWid.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ImgWid.AutoSize = True
        Me.ImgWid.BackColor = System.Drawing.SystemColors.Control
        Me.ImgWid.Location = New System.Drawing.Point(50, 19)
        Me.ImgWid.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.ImgWid.Name = "ImgWid"
        Me.ImgWid.Size = New System.Drawing.Size(66, 13)
        Me.ImgWid.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ImgHgt
        '
        Me.ImgHgt.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ImgHgt.AutoSize = True
        Me.ImgHgt.BackColor = System.Drawing.SystemColors.Control
        Me.ImgHgt.Location = New System.Drawing.Point(50, 36)
        Me.ImgHgt.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.ImgHgt.Name = "ImgHgt"
        Me.ImgHgt.Size = New System.Drawing.Size(66, 13)
        Me.ImgHgt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label9
        '
        Me.Label9.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.SystemColors.Control
        Me.Label9.Location = New System.Drawing.Point(3, 36)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(41, 13)
        Me.Label9.Text = "Height:"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label8
        '
        Me.Label8.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.SystemColors.Control
        Me.Label8.Location = New System.Drawing.Point(17, 2)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(27, 13)
        Me.Label8.Text = "Bits:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ImgBit
        '
        Me.ImgBit.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ImgBit.AutoSize = True
        Me.ImgBit.BackColor = System.Drawing.SystemColors.Control
        Me.ImgBit.Location = New System.Drawing.Point(50, 2)
        Me.ImgBit.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.ImgBit.Name = "ImgBit"
        Me.ImgBit.Size = New System.Drawing.Size(66, 13)
        Me.ImgBit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label19
        '
        Me.Label19.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label19.AutoSize = True
        Me.Label19.BackColor = System.Drawing.SystemColors.Control
        Me.Label19.Location = New System.Drawing.Point(14, 53)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(30, 13)
        Me.Label19.Text = "Size:"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label20
        '
        Me.Label20.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label20.AutoSize = True
        Me.Label20.BackColor = System.Drawing.SystemColors.Control
        Me.Label20.Location = New System.Drawing.Point(11, 70)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(33, 13)
        Me.Label20.Text = "Date:"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label22
        '
        Me.Label22.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label22.AutoSize = True
        Me.Label22.BackColor = System.Drawing.SystemColors.Control
        Me.Label22.Location = New System.Drawing.Point(11, 87)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(33, 13)
        Me.Label22.Text = "Time:"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'FilSiz
        '
        Me.FilSiz.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FilSiz.AutoSize = True
        Me.FilSiz.BackColor = System.Drawing.SystemColors.Control
        Me.FilSiz.Location = New System.Drawing.Point(50, 53)
        Me.FilSiz.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.FilSiz.Name = "FilSiz"
        Me.FilSiz.Size = New System.Drawing.Size(66, 13)
        '
        'FilDat
        '
        Me.FilDat.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FilDat.AutoSize = True
        Me.FilDat.BackColor = System.Drawing.SystemColors.Control
        Me.FilDat.Location = New System.Drawing.Point(50, 70)
        Me.FilDat.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.FilDat.Name = "FilDat"
        Me.FilDat.Size = New System.Drawing.Size(66, 13)
        '
        'FilTim
        '
        Me.FilTim.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FilTim.AutoSize = True
        Me.FilTim.BackColor = System.Drawing.SystemColors.Control
        Me.FilTim.Location = New System.Drawing.Point(50, 87)
        Me.FilTim.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.FilTim.Name = "FilTim"
        Me.FilTim.Size = New System.Drawing.Size(66, 13)
        '
        'PreFrm
        '
        Me.PreFrm.BackColor = System.Drawing.SystemColors.Control
        Me.PreFrm.Controls.Add(Me.PreImg)
        Me.PreFrm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PreFrm.Location = New System.Drawing.Point(3, 173)
        Me.PreFrm.Name = "PreFrm"
        Me.PreFrm.Padding = New System.Windows.Forms.Padding(6, 3, 6, 6)
        Me.PreFrm.Size = New System.Drawing.Size(452, 312)
        Me.PreFrm.Text = "Preview"
        '
        'PreImg
        '
        Me.PreImg.BackColor = System.Drawing.Color.White
        Me.PreImg.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PreImg.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PreImg.Location = New System.Drawing.Point(6, 16)
        Me.PreImg.Name = "PreImg"
        Me.PreImg.Size = New System.Drawing.Size(440, 290)
        Me.PreImg.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        '
        'FilFrm
        '
        Me.RgtLyo.SetColumnSpan(Me.FilFrm, 2)
        Me.FilFrm.Controls.Add(Me.LstVue)
        Me.FilFrm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FilFrm.Location = New System.Drawing.Point(3, 3)
        Me.FilFrm.Name = "FilFrm"
        Me.FilFrm.Padding = New System.Windows.Forms.Padding(6, 3, 6, 6)
        Me.FilFrm.Size = New System.Drawing.Size(583, 164)
        Me.FilFrm.Text = "Files"
        '
        'LstVue
        '
        Me.LstVue.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LstVue.LabelWrap = False
        Me.LstVue.Location = New System.Drawing.Point(6, 16)
        Me.LstVue.Name = "LstVue"
        Me.LstVue.Size = New System.Drawing.Size(571, 142)
        Me.LstVue.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.LstVue.UseCompatibleStateImageBehavior = False
        Me.LstVue.View = System.Windows.Forms.View.List
        '
        'FrmLyo
        '
        Me.FrmLyo.ColumnCount = 1
        Me.FrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.FrmLyo.Controls.Add(Me.BtnLyo, 0, 2)
        Me.FrmLyo.Controls.Add(Me.FrmSpl, 0, 0)
        Me.FrmLyo.Controls.Add(Me.PrmFrm, 0, 1)
        Me.FrmLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FrmLyo.Location = New System.Drawing.Point(0, 0)
        Me.FrmLyo.Name = "FrmLyo"
        Me.FrmLyo.RowCount = 3
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 38.0!))
        Me.FrmLyo.Size = New System.Drawing.Size(788, 606)
        '
        'BtnLyo
        '
        Me.BtnLyo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.BtnLyo.ColumnCount = 3
        Me.BtnLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.BtnLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.BtnLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.BtnLyo.Controls.Add(Me.Accept, 0, 0)
        Me.BtnLyo.Controls.Add(Me.Cancel, 1, 0)
        Me.BtnLyo.Controls.Add(Me.ShoHlp, 2, 0)
        Me.BtnLyo.Location = New System.Drawing.Point(264, 571)
        Me.BtnLyo.Name = "BtnLyo"
        Me.BtnLyo.RowCount = 1
        Me.BtnLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.BtnLyo.Size = New System.Drawing.Size(260, 32)
        '
        'Accept
        '
        Me.Accept.BackColor = System.Drawing.SystemColors.Control
        Me.Accept.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Accept.Location = New System.Drawing.Point(3, 3)
        Me.Accept.Name = "Accept"
        Me.Accept.Size = New System.Drawing.Size(80, 26)
        Me.Accept.Text = "OK"
        '
        'Cancel
        '
        Me.Cancel.BackColor = System.Drawing.SystemColors.Control
        Me.Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Cancel.Location = New System.Drawing.Point(89, 3)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(80, 26)
        Me.Cancel.Text = "Cancel"
        '
        'ShoHlp
        '
        Me.ShoHlp.BackColor = System.Drawing.SystemColors.Control
        Me.ShoHlp.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ShoHlp.Location = New System.Drawing.Point(175, 3)
        Me.ShoHlp.Name = "ShoHlp"
        Me.ShoHlp.Size = New System.Drawing.Size(82, 26)
        Me.ShoHlp.Text = "Help"
        '
        'PrmFrm
        '
        Me.PrmFrm.AutoSize = True
        Me.PrmFrm.Controls.Add(Me.PrmLyo)
        Me.PrmFrm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PrmFrm.Location = New System.Drawing.Point(3, 497)
        Me.PrmFrm.Name = "PrmFrm"
        Me.PrmFrm.Size = New System.Drawing.Size(782, 68)
        Me.PrmFrm.Text = "Parameters"
        '
        'PrmLyo
        '
        Me.PrmLyo.AutoSize = True
        Me.PrmLyo.ColumnCount = 8
        Me.PrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.PrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.PrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.PrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.PrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.PrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.PrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.PrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.PrmLyo.Controls.Add(Me.Label10, 0, 0)
        Me.PrmLyo.Controls.Add(Me.ImgNam, 1, 0)
        Me.PrmLyo.Controls.Add(Me.PthTyp, 1, 1)
        Me.PrmLyo.Controls.Add(Me.Label16, 0, 1)
        Me.PrmLyo.Controls.Add(Me.Label17, 3, 0)
        Me.PrmLyo.Controls.Add(Me.InsHor, 4, 0)
        Me.PrmLyo.Controls.Add(Me.Label18, 3, 1)
        Me.PrmLyo.Controls.Add(Me.InsVer, 4, 1)
        Me.PrmLyo.Controls.Add(Me.Label23, 5, 0)
        Me.PrmLyo.Controls.Add(Me.Label24, 5, 1)
        Me.PrmLyo.Controls.Add(Me.SclFac, 6, 0)
        Me.PrmLyo.Controls.Add(Me.RotAng, 6, 1)
        Me.PrmLyo.Controls.Add(Me.ImgTrn, 2, 1)
        Me.PrmLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PrmLyo.Location = New System.Drawing.Point(3, 16)
        Me.PrmLyo.Name = "PrmLyo"
        Me.PrmLyo.RowCount = 2
        Me.PrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.PrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.PrmLyo.Size = New System.Drawing.Size(776, 49)
        '
        'Label10
        '
        Me.Label10.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.SystemColors.Control
        Me.Label10.Location = New System.Drawing.Point(3, 5)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(38, 13)
        Me.Label10.Text = "Name:"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ImgNam
        '
        Me.ImgNam.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PrmLyo.SetColumnSpan(Me.ImgNam, 2)
        Me.ImgNam.Location = New System.Drawing.Point(47, 2)
        Me.ImgNam.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.ImgNam.Name = "ImgNam"
        Me.ImgNam.Size = New System.Drawing.Size(462, 20)
        '
        'PthTyp
        '
        Me.PthTyp.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.PthTyp.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.PthTyp.FormattingEnabled = True
        Me.PthTyp.Location = New System.Drawing.Point(47, 26)
        Me.PthTyp.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.PthTyp.Name = "PthTyp"
        Me.PthTyp.Size = New System.Drawing.Size(85, 21)
        '
        'Label16
        '
        Me.Label16.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.SystemColors.Control
        Me.Label16.Location = New System.Drawing.Point(9, 30)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(32, 13)
        Me.Label16.Text = "Path:"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label17
        '
        Me.Label17.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label17.AutoSize = True
        Me.Label17.BackColor = System.Drawing.SystemColors.Control
        Me.Label17.Location = New System.Drawing.Point(515, 5)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(46, 13)
        Me.Label17.Text = "Insert X:"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'InsHor
        '
        Me.InsHor.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.InsHor.Location = New System.Drawing.Point(567, 2)
        Me.InsHor.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.InsHor.Name = "InsHor"
        Me.InsHor.Size = New System.Drawing.Size(99, 20)
        Me.InsHor.Text = "0.00"
        Me.InsHor.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label18
        '
        Me.Label18.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label18.AutoSize = True
        Me.Label18.BackColor = System.Drawing.SystemColors.Control
        Me.Label18.Location = New System.Drawing.Point(544, 30)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(17, 13)
        Me.Label18.Text = "Y:"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'InsVer
        '
        Me.InsVer.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.InsVer.Location = New System.Drawing.Point(567, 26)
        Me.InsVer.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.InsVer.Name = "InsVer"
        Me.InsVer.Size = New System.Drawing.Size(99, 20)
        Me.InsVer.Text = "0.00"
        Me.InsVer.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label23
        '
        Me.Label23.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label23.AutoSize = True
        Me.Label23.BackColor = System.Drawing.SystemColors.Control
        Me.Label23.Location = New System.Drawing.Point(685, 5)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(37, 13)
        Me.Label23.Text = "Scale:"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label24
        '
        Me.Label24.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label24.AutoSize = True
        Me.Label24.BackColor = System.Drawing.SystemColors.Control
        Me.Label24.Location = New System.Drawing.Point(672, 30)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(50, 13)
        Me.Label24.Text = "Rotation:"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'SclFac
        '
        Me.SclFac.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SclFac.Location = New System.Drawing.Point(728, 2)
        Me.SclFac.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.SclFac.Name = "SclFac"
        Me.SclFac.Size = New System.Drawing.Size(45, 20)
        Me.SclFac.Text = "1.00"
        Me.SclFac.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'RotAng
        '
        Me.RotAng.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RotAng.Location = New System.Drawing.Point(728, 26)
        Me.RotAng.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.RotAng.Name = "RotAng"
        Me.RotAng.Size = New System.Drawing.Size(45, 20)
        Me.RotAng.Text = "0.00"
        Me.RotAng.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ImgTrn
        '
        Me.ImgTrn.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.ImgTrn.AutoSize = True
        Me.ImgTrn.Location = New System.Drawing.Point(138, 28)
        Me.ImgTrn.Name = "ImgTrn"
        Me.ImgTrn.Size = New System.Drawing.Size(83, 17)
        Me.ImgTrn.Text = "Transparent"
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.SystemColors.Control
        Me.Label11.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label11.Location = New System.Drawing.Point(3, 30)
        Me.Label11.Margin = New System.Windows.Forms.Padding(3, 6, 3, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(96, 18)
        Me.Label11.Text = "Modified:"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.SystemColors.Control
        Me.Label12.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label12.Location = New System.Drawing.Point(3, 6)
        Me.Label12.Margin = New System.Windows.Forms.Padding(3, 6, 3, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(96, 18)
        Me.Label12.Text = "Created:"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.SystemColors.Control
        Me.Label13.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label13.Location = New System.Drawing.Point(3, 54)
        Me.Label13.Margin = New System.Windows.Forms.Padding(3, 6, 3, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(96, 18)
        Me.Label13.Text = "Last Saved By:"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.SystemColors.Control
        Me.Label14.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label14.Location = New System.Drawing.Point(3, 78)
        Me.Label14.Margin = New System.Windows.Forms.Padding(3, 6, 3, 0)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(96, 18)
        Me.Label14.Text = "Revision Number"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.SystemColors.Control
        Me.Label15.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label15.Location = New System.Drawing.Point(3, 102)
        Me.Label15.Margin = New System.Windows.Forms.Padding(3, 6, 3, 0)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(96, 1)
        Me.Label15.Text = "Total Editing Time:"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Location = New System.Drawing.Point(10, 20)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(52, 16)
        Me.Label2.Text = "Version:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
        Me.Label6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label6.Location = New System.Drawing.Point(3, 30)
        Me.Label6.Margin = New System.Windows.Forms.Padding(3, 6, 3, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(96, 18)
        Me.Label6.Text = "Subject:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TabPage3
        '
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(317, 274)
        Me.TabPage3.Text = "Custom"
        '
        'FilNam
        '
        Me.FilNam.HeaderText = "Name"
        Me.FilNam.Name = "FilNam"
        Me.FilNam.ReadOnly = True
        '
        'PrcRes
        '
        Me.PrcRes.HeaderText = "Value"
        Me.PrcRes.Name = "PrcRes"
        Me.PrcRes.ReadOnly = True
        '
        'TabPage2
        '
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(137, 0)
        Me.TabPage2.Text = "Statistics"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Location = New System.Drawing.Point(10, 40)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(52, 16)
        Me.Label3.Text = "Size:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Location = New System.Drawing.Point(10, 60)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(52, 16)
        Me.Label4.Text = "Date:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Location = New System.Drawing.Point(154, 3)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Size = New System.Drawing.Size(259, 190)
        Me.Frame1.Text = "Preview"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Location = New System.Drawing.Point(10, 80)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(52, 16)
        Me.Label5.Text = "Time:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3.Controls.Add(Me.Label2)
        Me.Frame3.Controls.Add(Me.Label3)
        Me.Frame3.Controls.Add(Me.Label4)
        Me.Frame3.Controls.Add(Me.Label5)
        Me.Frame3.Location = New System.Drawing.Point(3, 3)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Size = New System.Drawing.Size(145, 104)
        Me.Frame3.Text = "File Information"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label1.Location = New System.Drawing.Point(3, 6)
        Me.Label1.Margin = New System.Windows.Forms.Padding(3, 6, 3, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(96, 18)
        Me.Label1.Text = "Title:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'SummaryLayout
        '
        Me.SummaryLayout.Location = New System.Drawing.Point(0, 0)
        Me.SummaryLayout.Name = "SummaryLayout"
        Me.SummaryLayout.Size = New System.Drawing.Size(200, 100)
        '
        'DirTre
        '
        Me.DirTre.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DirTre.Location = New System.Drawing.Point(6, 16)
        Me.DirTre.Name = "DirTre"
        Me.DirTre.Size = New System.Drawing.Size(172, 463)
        '
        'ImgAttach
        '
        Me.AcceptButton = Me.Accept
        Me.CancelButton = Me.Cancel
        Me.ClientSize = New System.Drawing.Size(788, 606)
        Me.Controls.Add(Me.FrmLyo)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(600, 400)
        Me.Name = "ImgAttach"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Image Insert"
        Me.FrmSpl.Panel1.ResumeLayout(False)
        Me.FrmSpl.Panel2.ResumeLayout(False)
        Me.FrmSpl.ResumeLayout(False)
        Me.FolFrm.ResumeLayout(False)
        Me.RgtLyo.ResumeLayout(False)
        Me.RgtLyo.PerformLayout()
        Me.InfFrm.ResumeLayout(False)
        Me.InfFrm.PerformLayout()
        Me.InfLyo.ResumeLayout(False)
        Me.InfLyo.PerformLayout()
        Me.PreFrm.ResumeLayout(False)
        Me.FilFrm.ResumeLayout(False)
        Me.FrmLyo.ResumeLayout(False)
        Me.FrmLyo.PerformLayout()
        Me.BtnLyo.ResumeLayout(False)
        Me.PrmFrm.ResumeLayout(False)
        Me.PrmFrm.PerformLayout()
        Me.PrmLyo.ResumeLayout(False)
        Me.PrmLyo.PerformLayout()
        Me.Frame3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FrmSpl As System.Windows.Forms.SplitContainer
    Friend WithEvents FrmLyo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents BtnLyo As System.Windows.Forms.TableLayoutPanel
    Public WithEvents Accept As System.Windows.Forms.Button
    Public WithEvents Cancel As System.Windows.Forms.Button
    Public WithEvents ShoHlp As System.Windows.Forms.Button
    Public WithEvents Label11 As System.Windows.Forms.Label
    Public WithEvents Label12 As System.Windows.Forms.Label
    Public WithEvents Label13 As System.Windows.Forms.Label
    Public WithEvents Label14 As System.Windows.Forms.Label
    Public WithEvents Label15 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents FilNam As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PrcRes As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Frame3 As System.Windows.Forms.GroupBox
    Public WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents SummaryLayout As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents RgtLyo As System.Windows.Forms.TableLayoutPanel
    Public WithEvents InfFrm As System.Windows.Forms.GroupBox
    Public WithEvents Label19 As System.Windows.Forms.Label
    Public WithEvents Label20 As System.Windows.Forms.Label
    Public WithEvents Label22 As System.Windows.Forms.Label
    Public WithEvents FilTim As System.Windows.Forms.Label
    Public WithEvents FilSiz As System.Windows.Forms.Label
    Public WithEvents FilDat As System.Windows.Forms.Label
    Friend WithEvents LstVue As System.Windows.Forms.ListView
    Public WithEvents PreFrm As System.Windows.Forms.GroupBox
    Friend WithEvents PreImg As System.Windows.Forms.PictureBox
    Friend WithEvents FolFrm As System.Windows.Forms.GroupBox
    Friend WithEvents FilFrm As System.Windows.Forms.GroupBox
    Friend WithEvents InfLyo As System.Windows.Forms.TableLayoutPanel
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents ImgWid As System.Windows.Forms.Label
    Public WithEvents ImgHgt As System.Windows.Forms.Label
    Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents ImgBit As System.Windows.Forms.Label
    Friend WithEvents PrmFrm As System.Windows.Forms.GroupBox
    Friend WithEvents PrmLyo As System.Windows.Forms.TableLayoutPanel
    Public WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents PthTyp As System.Windows.Forms.ComboBox
    Friend WithEvents ImgNam As System.Windows.Forms.TextBox
    Public WithEvents Label17 As System.Windows.Forms.Label
    Public WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents InsHor As System.Windows.Forms.TextBox
    Friend WithEvents InsVer As System.Windows.Forms.TextBox
    Public WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents SclFac As System.Windows.Forms.TextBox
    Public WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents RotAng As System.Windows.Forms.TextBox
    Friend WithEvents ImgTrn As System.Windows.Forms.CheckBox
    Friend WithEvents DirTre As DotNetSupp.DirTreeX
End Class
