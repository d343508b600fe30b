<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DrawTextOutline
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
    Me.BtnLyo = New System.Windows.Forms.TableLayoutPanel()
    Me.Accept = New System.Windows.Forms.Button()
    Me.Cancel = New System.Windows.Forms.Button()
    Me.ShoHlp = New System.Windows.Forms.Button()
    Me.FrmLyo = New System.Windows.Forms.TableLayoutPanel()
    Me.PrmFrm = New System.Windows.Forms.GroupBox()
    Me.PrmLyo = New System.Windows.Forms.TableLayoutPanel()
    Me.Label13 = New System.Windows.Forms.Label()
    Me.InsHor = New System.Windows.Forms.TextBox()
    Me.Label12 = New System.Windows.Forms.Label()
    Me.InsVer = New System.Windows.Forms.TextBox()
    Me.PntPik = New System.Windows.Forms.Button()
    Me.Label15 = New System.Windows.Forms.Label()
    Me.FntSiz = New System.Windows.Forms.TextBox()
    Me.Label5 = New System.Windows.Forms.Label()
    Me.FntTxt = New System.Windows.Forms.TextBox()
    Me.Label3 = New System.Windows.Forms.Label()
    Me.FntRes = New System.Windows.Forms.TextBox()
    Me.FntFrm = New System.Windows.Forms.GroupBox()
    Me.FntLyo = New System.Windows.Forms.TableLayoutPanel()
    Me.FntSty = New System.Windows.Forms.ComboBox()
    Me.Label1 = New System.Windows.Forms.Label()
    Me.Label2 = New System.Windows.Forms.Label()
    Me.FntNam = New System.Windows.Forms.ComboBox()
    Me.PrvFrm = New System.Windows.Forms.GroupBox()
    Me.PrvLyo = New System.Windows.Forms.TableLayoutPanel()
    Me.PreLbl = New System.Windows.Forms.Label()
    Me.PrvUpd = New System.Windows.Forms.Button()
    Me.OutFrm = New System.Windows.Forms.GroupBox()
    Me.OutLyo = New System.Windows.Forms.TableLayoutPanel()
    Me.OutPln = New System.Windows.Forms.RadioButton()
    Me.GrpRes = New System.Windows.Forms.CheckBox()
    Me.OutSol = New System.Windows.Forms.RadioButton()
    Me.Label4 = New System.Windows.Forms.Label()
    Me.SolHgt = New System.Windows.Forms.TextBox()
    Me.BtnLyo.SuspendLayout()
    Me.FrmLyo.SuspendLayout()
    Me.PrmFrm.SuspendLayout()
    Me.PrmLyo.SuspendLayout()
    Me.FntFrm.SuspendLayout()
    Me.FntLyo.SuspendLayout()
    Me.PrvFrm.SuspendLayout()
    Me.PrvLyo.SuspendLayout()
    Me.OutFrm.SuspendLayout()
    Me.OutLyo.SuspendLayout()
    Me.SuspendLayout()
    '
    'BtnLyo
    '
    Me.BtnLyo.Anchor = System.Windows.Forms.AnchorStyles.Bottom
    Me.BtnLyo.ColumnCount = 3
    Me.BtnLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
    Me.BtnLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
    Me.BtnLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
    Me.BtnLyo.Controls.Add(Me.Accept, 0, 0)
    Me.BtnLyo.Controls.Add(Me.Cancel, 1, 0)
    Me.BtnLyo.Controls.Add(Me.ShoHlp, 2, 0)
    Me.BtnLyo.Location = New System.Drawing.Point(15, 351)
    Me.BtnLyo.Name = "BtnLyo"
    Me.BtnLyo.Padding = New System.Windows.Forms.Padding(0, 0, 0, 3)
    Me.BtnLyo.RowCount = 1
    Me.BtnLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
    Me.BtnLyo.Size = New System.Drawing.Size(228, 35)
    '
    'Accept
    '
    Me.Accept.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.Accept.Location = New System.Drawing.Point(3, 3)
    Me.Accept.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
    Me.Accept.Name = "Accept"
    Me.Accept.Size = New System.Drawing.Size(70, 29)
    Me.Accept.Text = "OK"
    '
    'Cancel
    '
    Me.Cancel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.Cancel.Location = New System.Drawing.Point(79, 3)
    Me.Cancel.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
    Me.Cancel.Name = "Cancel"
    Me.Cancel.Size = New System.Drawing.Size(70, 29)
    Me.Cancel.Text = "Cancel"
    '
    'ShoHlp
    '
    Me.ShoHlp.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.ShoHlp.Location = New System.Drawing.Point(155, 3)
    Me.ShoHlp.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
    Me.ShoHlp.Name = "ShoHlp"
    Me.ShoHlp.Size = New System.Drawing.Size(70, 29)
    Me.ShoHlp.Text = "Help ..."
    '
    'FrmLyo
    '
    Me.FrmLyo.ColumnCount = 1
    Me.FrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
    Me.FrmLyo.Controls.Add(Me.PrmFrm, 0, 1)
    Me.FrmLyo.Controls.Add(Me.BtnLyo, 0, 4)
    Me.FrmLyo.Controls.Add(Me.FntFrm, 0, 0)
    Me.FrmLyo.Controls.Add(Me.PrvFrm, 0, 3)
    Me.FrmLyo.Controls.Add(Me.OutFrm, 0, 2)
    Me.FrmLyo.Dock = System.Windows.Forms.DockStyle.Fill
    Me.FrmLyo.Location = New System.Drawing.Point(3, 3)
    Me.FrmLyo.Name = "FrmLyo"
    Me.FrmLyo.RowCount = 5
    Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
    Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
    Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
    Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
    Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
    Me.FrmLyo.Size = New System.Drawing.Size(259, 389)
    '
    'PrmFrm
    '
    Me.PrmFrm.AutoSize = True
    Me.PrmFrm.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
    Me.PrmFrm.Controls.Add(Me.PrmLyo)
    Me.PrmFrm.Dock = System.Windows.Forms.DockStyle.Fill
    Me.PrmFrm.Location = New System.Drawing.Point(3, 82)
    Me.PrmFrm.Name = "PrmFrm"
    Me.PrmFrm.Size = New System.Drawing.Size(253, 93)
    Me.PrmFrm.Text = "Parameters"
    '
    'PrmLyo
    '
    Me.PrmLyo.AutoSize = True
    Me.PrmLyo.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
    Me.PrmLyo.ColumnCount = 5
    Me.PrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
    Me.PrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
    Me.PrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
    Me.PrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
    Me.PrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
    Me.PrmLyo.Controls.Add(Me.Label13, 0, 0)
    Me.PrmLyo.Controls.Add(Me.InsHor, 1, 0)
    Me.PrmLyo.Controls.Add(Me.Label12, 2, 0)
    Me.PrmLyo.Controls.Add(Me.InsVer, 3, 0)
    Me.PrmLyo.Controls.Add(Me.PntPik, 4, 0)
    Me.PrmLyo.Controls.Add(Me.Label15, 0, 1)
    Me.PrmLyo.Controls.Add(Me.FntSiz, 1, 1)
    Me.PrmLyo.Controls.Add(Me.Label5, 0, 2)
    Me.PrmLyo.Controls.Add(Me.FntTxt, 1, 2)
    Me.PrmLyo.Controls.Add(Me.Label3, 2, 1)
    Me.PrmLyo.Controls.Add(Me.FntRes, 3, 1)
    Me.PrmLyo.Dock = System.Windows.Forms.DockStyle.Fill
    Me.PrmLyo.Location = New System.Drawing.Point(3, 16)
    Me.PrmLyo.Name = "PrmLyo"
    Me.PrmLyo.RowCount = 3
    Me.PrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
    Me.PrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
    Me.PrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
    Me.PrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
    Me.PrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
    Me.PrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
    Me.PrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
    Me.PrmLyo.Size = New System.Drawing.Size(247, 74)
    '
    'Label13
    '
    Me.Label13.Anchor = System.Windows.Forms.AnchorStyles.Right
    Me.Label13.AutoSize = True
    Me.Label13.Location = New System.Drawing.Point(9, 6)
    Me.Label13.Name = "Label13"
    Me.Label13.Size = New System.Drawing.Size(38, 13)
    Me.Label13.Text = "X Pos:"
    Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'InsHor
    '
    Me.InsHor.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.InsHor.BackColor = System.Drawing.SystemColors.Window
    Me.InsHor.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.InsHor.Location = New System.Drawing.Point(53, 2)
    Me.InsHor.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
    Me.InsHor.MaxLength = 0
    Me.InsHor.Name = "InsHor"
    Me.InsHor.Size = New System.Drawing.Size(56, 20)
    Me.InsHor.Text = "0.00"
    Me.InsHor.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'Label12
    '
    Me.Label12.Anchor = System.Windows.Forms.AnchorStyles.Right
    Me.Label12.AutoSize = True
    Me.Label12.Location = New System.Drawing.Point(115, 6)
    Me.Label12.Name = "Label12"
    Me.Label12.Size = New System.Drawing.Size(38, 13)
    Me.Label12.Text = "Y Pos:"
    Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'InsVer
    '
    Me.InsVer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.InsVer.BackColor = System.Drawing.SystemColors.Window
    Me.InsVer.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.InsVer.Location = New System.Drawing.Point(159, 2)
    Me.InsVer.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
    Me.InsVer.MaxLength = 0
    Me.InsVer.Name = "InsVer"
    Me.InsVer.Size = New System.Drawing.Size(56, 20)
    Me.InsVer.Text = "0.00"
    Me.InsVer.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'PntPik
    '
    Me.PntPik.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.PntPik.Location = New System.Drawing.Point(221, 3)
    Me.PntPik.Name = "PntPik"
    Me.PntPik.Size = New System.Drawing.Size(23, 20)
    Me.PntPik.Text = "<"
    '
    'Label15
    '
    Me.Label15.Anchor = System.Windows.Forms.AnchorStyles.Right
    Me.Label15.AutoSize = True
    Me.Label15.Location = New System.Drawing.Point(17, 31)
    Me.Label15.Name = "Label15"
    Me.Label15.Size = New System.Drawing.Size(30, 13)
    Me.Label15.Text = "Size:"
    Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'FntSiz
    '
    Me.FntSiz.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.FntSiz.BackColor = System.Drawing.SystemColors.Window
    Me.FntSiz.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.FntSiz.Location = New System.Drawing.Point(53, 28)
    Me.FntSiz.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
    Me.FntSiz.MaxLength = 0
    Me.FntSiz.Name = "FntSiz"
    Me.FntSiz.Size = New System.Drawing.Size(56, 20)
    Me.FntSiz.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'Label5
    '
    Me.Label5.Anchor = System.Windows.Forms.AnchorStyles.Right
    Me.Label5.AutoSize = True
    Me.Label5.Location = New System.Drawing.Point(16, 55)
    Me.Label5.Name = "Label5"
    Me.Label5.Size = New System.Drawing.Size(31, 13)
    Me.Label5.Text = "Text:"
    Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'FntTxt
    '
    Me.FntTxt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.FntTxt.BackColor = System.Drawing.SystemColors.Window
    Me.PrmLyo.SetColumnSpan(Me.FntTxt, 4)
    Me.FntTxt.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.FntTxt.Location = New System.Drawing.Point(53, 52)
    Me.FntTxt.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
    Me.FntTxt.MaxLength = 0
    Me.FntTxt.Name = "FntTxt"
    Me.FntTxt.Size = New System.Drawing.Size(191, 20)
    '
    'Label3
    '
    Me.Label3.Anchor = System.Windows.Forms.AnchorStyles.Right
    Me.Label3.AutoSize = True
    Me.Label3.Location = New System.Drawing.Point(124, 31)
    Me.Label3.Name = "Label3"
    Me.Label3.Size = New System.Drawing.Size(29, 13)
    Me.Label3.Text = "Res:"
    Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'FntRes
    '
    Me.FntRes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.FntRes.BackColor = System.Drawing.SystemColors.Window
    Me.FntRes.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.FntRes.Location = New System.Drawing.Point(159, 28)
    Me.FntRes.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
    Me.FntRes.MaxLength = 0
    Me.FntRes.Name = "FntRes"
    Me.FntRes.Size = New System.Drawing.Size(56, 20)
    Me.FntRes.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'FntFrm
    '
    Me.FntFrm.AutoSize = True
    Me.FntFrm.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
    Me.FntFrm.Controls.Add(Me.FntLyo)
    Me.FntFrm.Dock = System.Windows.Forms.DockStyle.Fill
    Me.FntFrm.Location = New System.Drawing.Point(3, 3)
    Me.FntFrm.Name = "FntFrm"
    Me.FntFrm.Size = New System.Drawing.Size(253, 73)
    Me.FntFrm.Text = "Font"
    '
    'FntLyo
    '
    Me.FntLyo.AutoSize = True
    Me.FntLyo.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
    Me.FntLyo.ColumnCount = 2
    Me.FntLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
    Me.FntLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
    Me.FntLyo.Controls.Add(Me.FntSty, 1, 1)
    Me.FntLyo.Controls.Add(Me.Label1, 0, 0)
    Me.FntLyo.Controls.Add(Me.Label2, 0, 1)
    Me.FntLyo.Controls.Add(Me.FntNam, 1, 0)
    Me.FntLyo.Dock = System.Windows.Forms.DockStyle.Fill
    Me.FntLyo.Location = New System.Drawing.Point(3, 16)
    Me.FntLyo.Name = "FntLyo"
    Me.FntLyo.RowCount = 2
    Me.FntLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
    Me.FntLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
    Me.FntLyo.Size = New System.Drawing.Size(247, 54)
    '
    'FntSty
    '
    Me.FntSty.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.FntSty.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.FntSty.FormattingEnabled = True
    Me.FntSty.Items.AddRange(New Object() {"Bold", "Bold Italic", "Italic", "Regular"})
    Me.FntSty.Location = New System.Drawing.Point(53, 30)
    Me.FntSty.Name = "FntSty"
    Me.FntSty.Size = New System.Drawing.Size(191, 21)
    '
    'Label1
    '
    Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Right
    Me.Label1.AutoSize = True
    Me.Label1.Location = New System.Drawing.Point(16, 7)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(31, 13)
    Me.Label1.Text = "Font:"
    Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'Label2
    '
    Me.Label2.Anchor = System.Windows.Forms.AnchorStyles.Right
    Me.Label2.AutoSize = True
    Me.Label2.Location = New System.Drawing.Point(14, 34)
    Me.Label2.Name = "Label2"
    Me.Label2.Size = New System.Drawing.Size(33, 13)
    Me.Label2.Text = "Style:"
    Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'FntNam
    '
    Me.FntNam.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.FntNam.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.FntNam.FormattingEnabled = True
    Me.FntNam.Location = New System.Drawing.Point(53, 3)
    Me.FntNam.Name = "FntNam"
    Me.FntNam.Size = New System.Drawing.Size(191, 21)
    '
    'PrvFrm
    '
    Me.PrvFrm.Controls.Add(Me.PrvLyo)
    Me.PrvFrm.Dock = System.Windows.Forms.DockStyle.Fill
    Me.PrvFrm.Location = New System.Drawing.Point(3, 250)
    Me.PrvFrm.Name = "PrvFrm"
    Me.PrvFrm.Size = New System.Drawing.Size(253, 95)
    Me.PrvFrm.Text = "Preview"
    '
    'PrvLyo
    '
    Me.PrvLyo.ColumnCount = 1
    Me.PrvLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
    Me.PrvLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
    Me.PrvLyo.Controls.Add(Me.PreLbl, 0, 0)
    Me.PrvLyo.Controls.Add(Me.PrvUpd, 0, 1)
    Me.PrvLyo.Dock = System.Windows.Forms.DockStyle.Fill
    Me.PrvLyo.Location = New System.Drawing.Point(3, 16)
    Me.PrvLyo.Name = "PrvLyo"
    Me.PrvLyo.RowCount = 2
    Me.PrvLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
    Me.PrvLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
    Me.PrvLyo.Size = New System.Drawing.Size(247, 76)
    '
    'PreLbl
    '
    Me.PreLbl.AutoSize = True
    Me.PreLbl.BackColor = System.Drawing.Color.White
    Me.PreLbl.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.PreLbl.Dock = System.Windows.Forms.DockStyle.Fill
    Me.PreLbl.Location = New System.Drawing.Point(3, 0)
    Me.PreLbl.Name = "PreLbl"
    Me.PreLbl.Size = New System.Drawing.Size(241, 46)
    Me.PreLbl.Text = "..."
    Me.PreLbl.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'PrvUpd
    '
    Me.PrvUpd.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.PrvUpd.Location = New System.Drawing.Point(3, 49)
    Me.PrvUpd.Name = "PrvUpd"
    Me.PrvUpd.Size = New System.Drawing.Size(241, 24)
    Me.PrvUpd.Text = "Preview"
    '
    'OutFrm
    '
    Me.OutFrm.AutoSize = True
    Me.OutFrm.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
    Me.OutFrm.Controls.Add(Me.OutLyo)
    Me.OutFrm.Dock = System.Windows.Forms.DockStyle.Fill
    Me.OutFrm.Location = New System.Drawing.Point(3, 181)
    Me.OutFrm.Name = "OutFrm"
    Me.OutFrm.Size = New System.Drawing.Size(253, 63)
    Me.OutFrm.Text = "Output"
    '
    'OutLyo
    '
    Me.OutLyo.AutoSize = True
    Me.OutLyo.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
    Me.OutLyo.ColumnCount = 5
    Me.OutLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
    Me.OutLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
    Me.OutLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
    Me.OutLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
    Me.OutLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
    Me.OutLyo.Controls.Add(Me.OutPln, 0, 0)
    Me.OutLyo.Controls.Add(Me.GrpRes, 1, 1)
    Me.OutLyo.Controls.Add(Me.OutSol, 2, 0)
    Me.OutLyo.Controls.Add(Me.Label4, 3, 1)
    Me.OutLyo.Controls.Add(Me.SolHgt, 4, 1)
    Me.OutLyo.Dock = System.Windows.Forms.DockStyle.Fill
    Me.OutLyo.Location = New System.Drawing.Point(3, 16)
    Me.OutLyo.Name = "OutLyo"
    Me.OutLyo.RowCount = 2
    Me.OutLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
    Me.OutLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
    Me.OutLyo.Size = New System.Drawing.Size(247, 44)
    '
    'OutPln
    '
    Me.OutPln.AutoSize = True
    Me.OutLyo.SetColumnSpan(Me.OutPln, 2)
    Me.OutPln.Location = New System.Drawing.Point(3, 1)
    Me.OutPln.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
    Me.OutPln.Name = "OutPln"
    Me.OutPln.Size = New System.Drawing.Size(72, 18)
    Me.OutPln.Text = "Polylines"
    '
    'GrpRes
    '
    Me.GrpRes.Anchor = System.Windows.Forms.AnchorStyles.None
    Me.GrpRes.AutoSize = True
    Me.GrpRes.Location = New System.Drawing.Point(20, 23)
    Me.GrpRes.Margin = New System.Windows.Forms.Padding(0)
    Me.GrpRes.Name = "GrpRes"
    Me.GrpRes.Size = New System.Drawing.Size(99, 18)
    Me.GrpRes.Text = "Group Results"
    '
    'OutSol
    '
    Me.OutSol.AutoSize = True
    Me.OutLyo.SetColumnSpan(Me.OutSol, 3)
    Me.OutSol.Location = New System.Drawing.Point(122, 1)
    Me.OutSol.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
    Me.OutSol.Name = "OutSol"
    Me.OutSol.Size = New System.Drawing.Size(68, 18)
    Me.OutSol.Text = "Solid3D"
    '
    'Label4
    '
    Me.Label4.Anchor = System.Windows.Forms.AnchorStyles.Right
    Me.Label4.AutoSize = True
    Me.Label4.Location = New System.Drawing.Point(139, 25)
    Me.Label4.Margin = New System.Windows.Forms.Padding(0)
    Me.Label4.Name = "Label4"
    Me.Label4.Size = New System.Drawing.Size(41, 13)
    Me.Label4.Text = "Height:"
    Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'SolHgt
    '
    Me.SolHgt.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.SolHgt.BackColor = System.Drawing.SystemColors.Window
    Me.SolHgt.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.SolHgt.Location = New System.Drawing.Point(183, 22)
    Me.SolHgt.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
    Me.SolHgt.MaxLength = 0
    Me.SolHgt.Name = "SolHgt"
    Me.SolHgt.Size = New System.Drawing.Size(61, 20)
    Me.SolHgt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'DrawTextOutline
    '
    Me.AcceptButton = Me.Accept
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.CancelButton = Me.Cancel
    Me.ClientSize = New System.Drawing.Size(265, 395)
    Me.Controls.Add(Me.FrmLyo)
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.MinimumSize = New System.Drawing.Size(250, 425)
    Me.Name = "DrawTextOutline"
    Me.Padding = New System.Windows.Forms.Padding(3)
    Me.ShowIcon = False
    Me.ShowInTaskbar = False
    Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
    Me.Text = "ZalvaVio Draw Text Outline"
    Me.BtnLyo.ResumeLayout(False)
    Me.FrmLyo.ResumeLayout(False)
    Me.FrmLyo.PerformLayout()
    Me.PrmFrm.ResumeLayout(False)
    Me.PrmFrm.PerformLayout()
    Me.PrmLyo.ResumeLayout(False)
    Me.PrmLyo.PerformLayout()
    Me.FntFrm.ResumeLayout(False)
    Me.FntFrm.PerformLayout()
    Me.FntLyo.ResumeLayout(False)
    Me.FntLyo.PerformLayout()
    Me.PrvFrm.ResumeLayout(False)
    Me.PrvLyo.ResumeLayout(False)
    Me.PrvLyo.PerformLayout()
    Me.OutFrm.ResumeLayout(False)
    Me.OutFrm.PerformLayout()
    Me.OutLyo.ResumeLayout(False)
    Me.OutLyo.PerformLayout()
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents BtnLyo As TableLayoutPanel
  Public WithEvents Accept As Button
  Public WithEvents Cancel As Button
  Public WithEvents ShoHlp As Button
  Friend WithEvents FrmLyo As TableLayoutPanel
  Friend WithEvents FntFrm As GroupBox
  Friend WithEvents FntLyo As TableLayoutPanel
  Friend WithEvents FntSty As ComboBox
  Friend WithEvents Label1 As Label
  Friend WithEvents Label2 As Label
  Friend WithEvents FntNam As ComboBox
  Friend WithEvents PrvFrm As GroupBox
  Friend WithEvents PrvLyo As TableLayoutPanel
  Friend WithEvents PrvUpd As Button
  Friend WithEvents PrmFrm As GroupBox
  Friend WithEvents PrmLyo As TableLayoutPanel
  Public WithEvents Label13 As Label
  Public WithEvents InsHor As TextBox
  Public WithEvents Label12 As Label
  Public WithEvents InsVer As TextBox
  Public WithEvents PntPik As Button
  Public WithEvents Label15 As Label
  Public WithEvents FntSiz As TextBox
  Public WithEvents Label5 As Label
  Public WithEvents FntTxt As TextBox
  Public WithEvents Label3 As Label
  Public WithEvents FntRes As TextBox
  Friend WithEvents PreLbl As Label
  Friend WithEvents OutFrm As GroupBox
  Friend WithEvents OutLyo As TableLayoutPanel
  Friend WithEvents OutPln As RadioButton
  Public WithEvents Label4 As Label
  Friend WithEvents OutSol As RadioButton
  Public WithEvents SolHgt As TextBox
  Friend WithEvents GrpRes As CheckBox
End Class
