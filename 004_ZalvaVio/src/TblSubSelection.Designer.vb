<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TblSubSelection
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.StaStr = New System.Windows.Forms.StatusStrip
        Me.StaLab = New System.Windows.Forms.ToolStripStatusLabel
        Me.FrmLyo = New System.Windows.Forms.TableLayoutPanel
        Me.TooStr = New System.Windows.Forms.ToolStrip
        Me.LblOne = New System.Windows.Forms.ToolStripLabel
        Me.CmdLst = New System.Windows.Forms.ToolStripComboBox
        Me.AppPrc = New System.Windows.Forms.ToolStripButton
        Me.ShoHlp = New System.Windows.Forms.ToolStripButton
        Me.UseFrm = New System.Windows.Forms.GroupBox
        Me.UseLyo = New System.Windows.Forms.TableLayoutPanel
        Me.UniLyo = New System.Windows.Forms.TableLayoutPanel
        Me.Label9 = New System.Windows.Forms.Label
        Me.Uni001 = New System.Windows.Forms.RadioButton
        Me.Uni004 = New System.Windows.Forms.RadioButton
        Me.Uni002 = New System.Windows.Forms.RadioButton
        Me.Uni003 = New System.Windows.Forms.RadioButton
        Me.Uni005 = New System.Windows.Forms.RadioButton
        Me.Uni006 = New System.Windows.Forms.RadioButton
        Me.UniPrc = New System.Windows.Forms.ComboBox
        Me.PreLyo = New System.Windows.Forms.TableLayoutPanel
        Me.SimSuf = New System.Windows.Forms.TextBox
        Me.SimPre = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.FilLyo = New System.Windows.Forms.TableLayoutPanel
        Me.FilSuf = New System.Windows.Forms.TextBox
        Me.FilPre = New System.Windows.Forms.TextBox
        Me.FilInc = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.FilBeg = New System.Windows.Forms.TextBox
        Me.FacLyo = New System.Windows.Forms.TableLayoutPanel
        Me.FacVal = New System.Windows.Forms.NumericUpDown
        Me.FacOpt = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.FacDec = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.DecLyo = New System.Windows.Forms.TableLayoutPanel
        Me.DecLb1 = New System.Windows.Forms.Label
        Me.DecLst = New System.Windows.Forms.ComboBox
        Me.CasLyo = New System.Windows.Forms.TableLayoutPanel
        Me.CasUpp = New System.Windows.Forms.RadioButton
        Me.CasTit = New System.Windows.Forms.RadioButton
        Me.CasLow = New System.Windows.Forms.RadioButton
        Me.CasSen = New System.Windows.Forms.RadioButton
        Me.AutLyo = New System.Windows.Forms.TableLayoutPanel
        Me.FitPik = New System.Windows.Forms.Button
        Me.FitMax = New System.Windows.Forms.NumericUpDown
        Me.FitRow = New System.Windows.Forms.CheckBox
        Me.FitLb1 = New System.Windows.Forms.Label
        Me.FitCol = New System.Windows.Forms.CheckBox
        Me.StaStr.SuspendLayout()
        Me.FrmLyo.SuspendLayout()
        Me.TooStr.SuspendLayout()
        Me.UseFrm.SuspendLayout()
        Me.UseLyo.SuspendLayout()
        Me.UniLyo.SuspendLayout()
        Me.PreLyo.SuspendLayout()
        Me.FilLyo.SuspendLayout()
        Me.FacLyo.SuspendLayout()
        Me.DecLyo.SuspendLayout()
        Me.CasLyo.SuspendLayout()
        Me.AutLyo.SuspendLayout()
        Me.SuspendLayout()
        '
        'StaStr
        '
        Me.StaStr.Dock = System.Windows.Forms.DockStyle.Fill
        Me.StaStr.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StaLab})
        Me.StaStr.Location = New System.Drawing.Point(0, 851)
        Me.StaStr.Name = "StaStr"
        Me.StaStr.Size = New System.Drawing.Size(221, 22)
        Me.StaStr.SizingGrip = False
        '
        'StaLab
        '
        Me.StaLab.Name = "StaLab"
        Me.StaLab.Size = New System.Drawing.Size(16, 17)
        Me.StaLab.Text = "..."
        '
        'FrmLyo
        '
        Me.FrmLyo.ColumnCount = 1
        Me.FrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.FrmLyo.Controls.Add(Me.StaStr, 0, 3)
        Me.FrmLyo.Controls.Add(Me.TooStr, 0, 1)
        Me.FrmLyo.Controls.Add(Me.UseFrm, 0, 2)
        Me.FrmLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FrmLyo.Location = New System.Drawing.Point(0, 0)
        Me.FrmLyo.Margin = New System.Windows.Forms.Padding(0)
        Me.FrmLyo.Name = "FrmLyo"
        Me.FrmLyo.RowCount = 4
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 5.0!))
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.FrmLyo.Size = New System.Drawing.Size(221, 873)
        '
        'TooStr
        '
        Me.TooStr.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TooStr.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.TooStr.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LblOne, Me.CmdLst, Me.AppPrc, Me.ShoHlp})
        Me.TooStr.Location = New System.Drawing.Point(0, 5)
        Me.TooStr.Name = "TooStr"
        Me.TooStr.Size = New System.Drawing.Size(221, 25)
        '
        'LblOne
        '
        Me.LblOne.Name = "LblOne"
        Me.LblOne.Size = New System.Drawing.Size(50, 22)
        Me.LblOne.Text = "Process:"
        '
        'CmdLst
        '
        Me.CmdLst.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmdLst.Items.AddRange(New Object() {"AutoFit Contents", "Change Text Case", "Change Decimals", "Factor Contents", "Fill Contents", "Add Prefix/Suffix", "Format Units"})
        Me.CmdLst.Name = "CmdLst"
        Me.CmdLst.Size = New System.Drawing.Size(121, 25)
        '
        'AppPrc
        '
        Me.AppPrc.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.AppPrc.Image = Global.ZalvaVio.My.Resources.Resources.COG_DK
        Me.AppPrc.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.AppPrc.Name = "AppPrc"
        Me.AppPrc.Size = New System.Drawing.Size(23, 22)
        Me.AppPrc.Tag = "COG"
        Me.AppPrc.Text = "Apply"
        '
        'ShoHlp
        '
        Me.ShoHlp.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ShoHlp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ShoHlp.Image = Global.ZalvaVio.My.Resources.Resources.HELP_DK
        Me.ShoHlp.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.ShoHlp.Name = "ShoHlp"
        Me.ShoHlp.Size = New System.Drawing.Size(23, 22)
        Me.ShoHlp.Tag = "HELP"
        Me.ShoHlp.Text = "Help"
        '
        'UseFrm
        '
        Me.UseFrm.AutoSize = True
        Me.UseFrm.Controls.Add(Me.UseLyo)
        Me.UseFrm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UseFrm.Location = New System.Drawing.Point(3, 33)
        Me.UseFrm.Name = "UseFrm"
        Me.UseFrm.Padding = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.UseFrm.Size = New System.Drawing.Size(215, 815)
        '
        'UseLyo
        '
        Me.UseLyo.AutoSize = True
        Me.UseLyo.ColumnCount = 1
        Me.UseLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.UseLyo.Controls.Add(Me.UniLyo, 0, 7)
        Me.UseLyo.Controls.Add(Me.PreLyo, 0, 6)
        Me.UseLyo.Controls.Add(Me.FilLyo, 0, 5)
        Me.UseLyo.Controls.Add(Me.FacLyo, 0, 4)
        Me.UseLyo.Controls.Add(Me.DecLyo, 0, 3)
        Me.UseLyo.Controls.Add(Me.CasLyo, 0, 2)
        Me.UseLyo.Controls.Add(Me.AutLyo, 0, 1)
        Me.UseLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UseLyo.Location = New System.Drawing.Point(3, 13)
        Me.UseLyo.Name = "UseLyo"
        Me.UseLyo.RowCount = 9
        Me.UseLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 5.0!))
        Me.UseLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.UseLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.UseLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.UseLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.UseLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.UseLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.UseLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.UseLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.UseLyo.Size = New System.Drawing.Size(209, 799)
        '
        'UniLyo
        '
        Me.UniLyo.AutoSize = True
        Me.UniLyo.ColumnCount = 2
        Me.UniLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.UniLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.UniLyo.Controls.Add(Me.Label9, 0, 6)
        Me.UniLyo.Controls.Add(Me.Uni001, 0, 0)
        Me.UniLyo.Controls.Add(Me.Uni004, 0, 3)
        Me.UniLyo.Controls.Add(Me.Uni002, 0, 1)
        Me.UniLyo.Controls.Add(Me.Uni003, 0, 2)
        Me.UniLyo.Controls.Add(Me.Uni005, 0, 4)
        Me.UniLyo.Controls.Add(Me.Uni006, 0, 5)
        Me.UniLyo.Controls.Add(Me.UniPrc, 1, 6)
        Me.UniLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UniLyo.Location = New System.Drawing.Point(3, 440)
        Me.UniLyo.Name = "UniLyo"
        Me.UniLyo.RowCount = 7
        Me.UniLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.UniLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.UniLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.UniLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.UniLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.UniLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.UniLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.UniLyo.Size = New System.Drawing.Size(203, 151)
        '
        'Label9
        '
        Me.Label9.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(3, 132)
        Me.Label9.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(83, 13)
        Me.Label9.Text = "Decimal Places:"
        '
        'Uni001
        '
        Me.Uni001.AutoSize = True
        Me.UniLyo.SetColumnSpan(Me.Uni001, 2)
        Me.Uni001.Location = New System.Drawing.Point(3, 2)
        Me.Uni001.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Uni001.Name = "Uni001"
        Me.Uni001.Size = New System.Drawing.Size(124, 17)
        Me.Uni001.Text = "Decimal to Fractional"
        '
        'Uni004
        '
        Me.Uni004.AutoSize = True
        Me.UniLyo.SetColumnSpan(Me.Uni004, 2)
        Me.Uni004.Location = New System.Drawing.Point(3, 65)
        Me.Uni004.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Uni004.Name = "Uni004"
        Me.Uni004.Size = New System.Drawing.Size(124, 17)
        Me.Uni004.Text = "Fractional to Decimal"
        '
        'Uni002
        '
        Me.Uni002.AutoSize = True
        Me.UniLyo.SetColumnSpan(Me.Uni002, 2)
        Me.Uni002.Location = New System.Drawing.Point(3, 23)
        Me.Uni002.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Uni002.Name = "Uni002"
        Me.Uni002.Size = New System.Drawing.Size(172, 17)
        Me.Uni002.Text = "Decimal Inches to Architectural"
        '
        'Uni003
        '
        Me.Uni003.AutoSize = True
        Me.UniLyo.SetColumnSpan(Me.Uni003, 2)
        Me.Uni003.Location = New System.Drawing.Point(3, 44)
        Me.Uni003.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Uni003.Name = "Uni003"
        Me.Uni003.Size = New System.Drawing.Size(161, 17)
        Me.Uni003.Text = "Decimal Feet to Architectural"
        '
        'Uni005
        '
        Me.Uni005.AutoSize = True
        Me.UniLyo.SetColumnSpan(Me.Uni005, 2)
        Me.Uni005.Location = New System.Drawing.Point(3, 86)
        Me.Uni005.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Uni005.Name = "Uni005"
        Me.Uni005.Size = New System.Drawing.Size(172, 17)
        Me.Uni005.Text = "Architectural to Decimal Inches"
        '
        'Uni006
        '
        Me.Uni006.AutoSize = True
        Me.UniLyo.SetColumnSpan(Me.Uni006, 2)
        Me.Uni006.Location = New System.Drawing.Point(3, 107)
        Me.Uni006.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Uni006.Name = "Uni006"
        Me.Uni006.Size = New System.Drawing.Size(161, 17)
        Me.Uni006.Text = "Architectural to Decimal Feet"
        '
        'UniPrc
        '
        Me.UniPrc.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.UniPrc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.UniPrc.FormattingEnabled = True
        Me.UniPrc.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5", "6", "7", "8"})
        Me.UniPrc.Location = New System.Drawing.Point(92, 128)
        Me.UniPrc.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.UniPrc.Name = "UniPrc"
        Me.UniPrc.Size = New System.Drawing.Size(45, 21)
        '
        'PreLyo
        '
        Me.PreLyo.AutoSize = True
        Me.PreLyo.ColumnCount = 2
        Me.PreLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.PreLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.PreLyo.Controls.Add(Me.SimSuf, 1, 1)
        Me.PreLyo.Controls.Add(Me.SimPre, 1, 0)
        Me.PreLyo.Controls.Add(Me.Label8, 0, 1)
        Me.PreLyo.Controls.Add(Me.Label11, 0, 0)
        Me.PreLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PreLyo.Location = New System.Drawing.Point(3, 386)
        Me.PreLyo.Name = "PreLyo"
        Me.PreLyo.RowCount = 2
        Me.PreLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.PreLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.PreLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.PreLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.PreLyo.Size = New System.Drawing.Size(203, 48)
        '
        'SimSuf
        '
        Me.SimSuf.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SimSuf.Location = New System.Drawing.Point(45, 26)
        Me.SimSuf.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.SimSuf.Name = "SimSuf"
        Me.SimSuf.Size = New System.Drawing.Size(155, 20)
        '
        'SimPre
        '
        Me.SimPre.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SimPre.Location = New System.Drawing.Point(45, 2)
        Me.SimPre.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.SimPre.Name = "SimPre"
        Me.SimPre.Size = New System.Drawing.Size(155, 20)
        '
        'Label8
        '
        Me.Label8.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(3, 29)
        Me.Label8.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(36, 13)
        Me.Label8.Text = "Suffix:"
        '
        'Label11
        '
        Me.Label11.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(3, 5)
        Me.Label11.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(36, 13)
        Me.Label11.Text = "Prefix:"
        '
        'FilLyo
        '
        Me.FilLyo.AutoSize = True
        Me.FilLyo.ColumnCount = 2
        Me.FilLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.FilLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.FilLyo.Controls.Add(Me.FilSuf, 1, 3)
        Me.FilLyo.Controls.Add(Me.FilPre, 1, 2)
        Me.FilLyo.Controls.Add(Me.FilInc, 1, 1)
        Me.FilLyo.Controls.Add(Me.Label7, 0, 3)
        Me.FilLyo.Controls.Add(Me.Label4, 0, 0)
        Me.FilLyo.Controls.Add(Me.Label5, 0, 1)
        Me.FilLyo.Controls.Add(Me.Label6, 0, 2)
        Me.FilLyo.Controls.Add(Me.FilBeg, 1, 0)
        Me.FilLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FilLyo.Location = New System.Drawing.Point(3, 284)
        Me.FilLyo.Name = "FilLyo"
        Me.FilLyo.RowCount = 4
        Me.FilLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.FilLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.FilLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.FilLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.FilLyo.Size = New System.Drawing.Size(203, 96)
        '
        'FilSuf
        '
        Me.FilSuf.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FilSuf.Location = New System.Drawing.Point(96, 74)
        Me.FilSuf.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.FilSuf.Name = "FilSuf"
        Me.FilSuf.Size = New System.Drawing.Size(104, 20)
        '
        'FilPre
        '
        Me.FilPre.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FilPre.Location = New System.Drawing.Point(96, 50)
        Me.FilPre.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.FilPre.Name = "FilPre"
        Me.FilPre.Size = New System.Drawing.Size(104, 20)
        '
        'FilInc
        '
        Me.FilInc.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FilInc.Location = New System.Drawing.Point(96, 26)
        Me.FilInc.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.FilInc.Name = "FilInc"
        Me.FilInc.Size = New System.Drawing.Size(104, 20)
        '
        'Label7
        '
        Me.Label7.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(54, 77)
        Me.Label7.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(36, 13)
        Me.Label7.Text = "Suffix:"
        '
        'Label4
        '
        Me.Label4.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(14, 5)
        Me.Label4.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(76, 13)
        Me.Label4.Text = "Starting Value:"
        '
        'Label5
        '
        Me.Label5.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(3, 29)
        Me.Label5.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(87, 13)
        Me.Label5.Text = "Increment Value:"
        '
        'Label6
        '
        Me.Label6.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(54, 53)
        Me.Label6.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(36, 13)
        Me.Label6.Text = "Prefix:"
        '
        'FilBeg
        '
        Me.FilBeg.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FilBeg.Location = New System.Drawing.Point(96, 2)
        Me.FilBeg.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.FilBeg.Name = "FilBeg"
        Me.FilBeg.Size = New System.Drawing.Size(104, 20)
        '
        'FacLyo
        '
        Me.FacLyo.AutoSize = True
        Me.FacLyo.ColumnCount = 2
        Me.FacLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.FacLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.FacLyo.Controls.Add(Me.FacVal, 1, 1)
        Me.FacLyo.Controls.Add(Me.FacOpt, 1, 0)
        Me.FacLyo.Controls.Add(Me.Label3, 0, 1)
        Me.FacLyo.Controls.Add(Me.Label2, 0, 0)
        Me.FacLyo.Controls.Add(Me.FacDec, 1, 2)
        Me.FacLyo.Controls.Add(Me.Label1, 0, 2)
        Me.FacLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FacLyo.Location = New System.Drawing.Point(3, 204)
        Me.FacLyo.Name = "FacLyo"
        Me.FacLyo.RowCount = 3
        Me.FacLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.FacLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.FacLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.FacLyo.Size = New System.Drawing.Size(203, 74)
        '
        'FacVal
        '
        Me.FacVal.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.FacVal.DecimalPlaces = 2
        Me.FacVal.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.FacVal.Location = New System.Drawing.Point(92, 27)
        Me.FacVal.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.FacVal.Name = "FacVal"
        Me.FacVal.Size = New System.Drawing.Size(91, 20)
        Me.FacVal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.FacVal.Value = New Decimal(New Integer() {1, 0, 0, 65536})
        '
        'FacOpt
        '
        Me.FacOpt.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.FacOpt.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FacOpt.FormattingEnabled = True
        Me.FacOpt.Items.AddRange(New Object() {"+", "-", "*", "/"})
        Me.FacOpt.Location = New System.Drawing.Point(92, 2)
        Me.FacOpt.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.FacOpt.Name = "FacOpt"
        Me.FacOpt.Size = New System.Drawing.Size(45, 21)
        '
        'Label3
        '
        Me.Label3.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(16, 30)
        Me.Label3.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(70, 13)
        Me.Label3.Text = "Value Factor:"
        '
        'Label2
        '
        Me.Label2.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(5, 6)
        Me.Label2.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(81, 13)
        Me.Label2.Text = "Value Operator:"
        '
        'FacDec
        '
        Me.FacDec.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.FacDec.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FacDec.FormattingEnabled = True
        Me.FacDec.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5", "6", "7", "8"})
        Me.FacDec.Location = New System.Drawing.Point(92, 51)
        Me.FacDec.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.FacDec.Name = "FacDec"
        Me.FacDec.Size = New System.Drawing.Size(45, 21)
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 55)
        Me.Label1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(83, 13)
        Me.Label1.Text = "Decimal Places:"
        '
        'DecLyo
        '
        Me.DecLyo.AutoSize = True
        Me.DecLyo.ColumnCount = 2
        Me.DecLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.DecLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.DecLyo.Controls.Add(Me.DecLb1, 0, 0)
        Me.DecLyo.Controls.Add(Me.DecLst, 1, 0)
        Me.DecLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DecLyo.Location = New System.Drawing.Point(3, 173)
        Me.DecLyo.Name = "DecLyo"
        Me.DecLyo.RowCount = 1
        Me.DecLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.DecLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.DecLyo.Size = New System.Drawing.Size(203, 25)
        '
        'DecLb1
        '
        Me.DecLb1.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.DecLb1.AutoSize = True
        Me.DecLb1.Location = New System.Drawing.Point(3, 6)
        Me.DecLb1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.DecLb1.Name = "DecLb1"
        Me.DecLb1.Size = New System.Drawing.Size(83, 13)
        Me.DecLb1.Text = "Decimal Places:"
        '
        'DecLst
        '
        Me.DecLst.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.DecLst.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.DecLst.FormattingEnabled = True
        Me.DecLst.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5", "6", "7", "8"})
        Me.DecLst.Location = New System.Drawing.Point(92, 2)
        Me.DecLst.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.DecLst.Name = "DecLst"
        Me.DecLst.Size = New System.Drawing.Size(45, 21)
        '
        'CasLyo
        '
        Me.CasLyo.AutoSize = True
        Me.CasLyo.ColumnCount = 1
        Me.CasLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.CasLyo.Controls.Add(Me.CasUpp, 0, 0)
        Me.CasLyo.Controls.Add(Me.CasTit, 0, 3)
        Me.CasLyo.Controls.Add(Me.CasLow, 0, 1)
        Me.CasLyo.Controls.Add(Me.CasSen, 0, 2)
        Me.CasLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CasLyo.Location = New System.Drawing.Point(3, 83)
        Me.CasLyo.Name = "CasLyo"
        Me.CasLyo.RowCount = 4
        Me.CasLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.CasLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.CasLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.CasLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.CasLyo.Size = New System.Drawing.Size(203, 84)
        '
        'CasUpp
        '
        Me.CasUpp.AutoSize = True
        Me.CasUpp.Location = New System.Drawing.Point(3, 2)
        Me.CasUpp.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.CasUpp.Name = "CasUpp"
        Me.CasUpp.Size = New System.Drawing.Size(81, 17)
        Me.CasUpp.Text = "Upper Case"
        '
        'CasTit
        '
        Me.CasTit.AutoSize = True
        Me.CasTit.Location = New System.Drawing.Point(3, 65)
        Me.CasTit.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.CasTit.Name = "CasTit"
        Me.CasTit.Size = New System.Drawing.Size(72, 17)
        Me.CasTit.Text = "Title Case"
        '
        'CasLow
        '
        Me.CasLow.AutoSize = True
        Me.CasLow.Location = New System.Drawing.Point(3, 23)
        Me.CasLow.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.CasLow.Name = "CasLow"
        Me.CasLow.Size = New System.Drawing.Size(81, 17)
        Me.CasLow.Text = "Lower Case"
        '
        'CasSen
        '
        Me.CasSen.AutoSize = True
        Me.CasSen.Location = New System.Drawing.Point(3, 44)
        Me.CasSen.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.CasSen.Name = "CasSen"
        Me.CasSen.Size = New System.Drawing.Size(98, 17)
        Me.CasSen.Text = "Sentence Case"
        '
        'AutLyo
        '
        Me.AutLyo.AutoSize = True
        Me.AutLyo.ColumnCount = 3
        Me.AutLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.AutLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.AutLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.AutLyo.Controls.Add(Me.FitPik, 2, 2)
        Me.AutLyo.Controls.Add(Me.FitMax, 1, 2)
        Me.AutLyo.Controls.Add(Me.FitRow, 0, 0)
        Me.AutLyo.Controls.Add(Me.FitLb1, 0, 2)
        Me.AutLyo.Controls.Add(Me.FitCol, 0, 1)
        Me.AutLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AutLyo.Location = New System.Drawing.Point(3, 8)
        Me.AutLyo.Name = "AutLyo"
        Me.AutLyo.RowCount = 3
        Me.AutLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.AutLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.AutLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.AutLyo.Size = New System.Drawing.Size(203, 69)
        '
        'FitPik
        '
        Me.FitPik.Image = Global.ZalvaVio.My.Resources.Resources.PICKHOL_DK
        Me.FitPik.Location = New System.Drawing.Point(131, 44)
        Me.FitPik.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.FitPik.Name = "FitPik"
        Me.FitPik.Size = New System.Drawing.Size(23, 23)
        '
        'FitMax
        '
        Me.FitMax.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.FitMax.DecimalPlaces = 2
        Me.FitMax.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.FitMax.Location = New System.Drawing.Point(70, 45)
        Me.FitMax.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.FitMax.Name = "FitMax"
        Me.FitMax.Size = New System.Drawing.Size(55, 20)
        Me.FitMax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.FitMax.Value = New Decimal(New Integer() {1, 0, 0, 65536})
        '
        'FitRow
        '
        Me.FitRow.AutoSize = True
        Me.AutLyo.SetColumnSpan(Me.FitRow, 3)
        Me.FitRow.Location = New System.Drawing.Point(3, 2)
        Me.FitRow.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.FitRow.Name = "FitRow"
        Me.FitRow.Size = New System.Drawing.Size(139, 17)
        Me.FitRow.Text = "Process Selected Rows"
        '
        'FitLb1
        '
        Me.FitLb1.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.FitLb1.AutoSize = True
        Me.FitLb1.Location = New System.Drawing.Point(3, 49)
        Me.FitLb1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.FitLb1.Name = "FitLb1"
        Me.FitLb1.Size = New System.Drawing.Size(61, 13)
        Me.FitLb1.Text = "Max Width:"
        '
        'FitCol
        '
        Me.FitCol.AutoSize = True
        Me.AutLyo.SetColumnSpan(Me.FitCol, 3)
        Me.FitCol.Location = New System.Drawing.Point(3, 23)
        Me.FitCol.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.FitCol.Name = "FitCol"
        Me.FitCol.Size = New System.Drawing.Size(152, 17)
        Me.FitCol.Text = "Process Selected Columns"
        '
        'TblSubSelection
        '
        Me.Controls.Add(Me.FrmLyo)
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "TblSubSelection"
        Me.Size = New System.Drawing.Size(221, 873)
        Me.StaStr.ResumeLayout(False)
        Me.StaStr.PerformLayout()
        Me.FrmLyo.ResumeLayout(False)
        Me.FrmLyo.PerformLayout()
        Me.TooStr.ResumeLayout(False)
        Me.TooStr.PerformLayout()
        Me.UseFrm.ResumeLayout(False)
        Me.UseFrm.PerformLayout()
        Me.UseLyo.ResumeLayout(False)
        Me.UseLyo.PerformLayout()
        Me.UniLyo.ResumeLayout(False)
        Me.UniLyo.PerformLayout()
        Me.PreLyo.ResumeLayout(False)
        Me.PreLyo.PerformLayout()
        Me.FilLyo.ResumeLayout(False)
        Me.FilLyo.PerformLayout()
        Me.FacLyo.ResumeLayout(False)
        Me.FacLyo.PerformLayout()
        Me.DecLyo.ResumeLayout(False)
        Me.DecLyo.PerformLayout()
        Me.CasLyo.ResumeLayout(False)
        Me.CasLyo.PerformLayout()
        Me.AutLyo.ResumeLayout(False)
        Me.AutLyo.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents StaStr As System.Windows.Forms.StatusStrip
    Friend WithEvents StaLab As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents FitMax As System.Windows.Forms.NumericUpDown
    Friend WithEvents FitCol As System.Windows.Forms.CheckBox
    Friend WithEvents FitRow As System.Windows.Forms.CheckBox
    Friend WithEvents FitLb1 As System.Windows.Forms.Label
    Friend WithEvents FitPik As System.Windows.Forms.Button
    Friend WithEvents FrmLyo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents CasTit As System.Windows.Forms.RadioButton
    Friend WithEvents CasSen As System.Windows.Forms.RadioButton
    Friend WithEvents CasLow As System.Windows.Forms.RadioButton
    Friend WithEvents CasUpp As System.Windows.Forms.RadioButton
    Friend WithEvents DecLst As System.Windows.Forms.ComboBox
    Friend WithEvents DecLb1 As System.Windows.Forms.Label
    Friend WithEvents FacLyo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents DecLyo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents FilLyo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents CasLyo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents AutLyo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents FacVal As System.Windows.Forms.NumericUpDown
    Friend WithEvents FacOpt As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents FacDec As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents FilSuf As System.Windows.Forms.TextBox
    Friend WithEvents FilPre As System.Windows.Forms.TextBox
    Friend WithEvents FilInc As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents FilBeg As System.Windows.Forms.TextBox
    Friend WithEvents PreLyo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents SimSuf As System.Windows.Forms.TextBox
    Friend WithEvents SimPre As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents UniLyo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Uni001 As System.Windows.Forms.RadioButton
    Friend WithEvents Uni004 As System.Windows.Forms.RadioButton
    Friend WithEvents Uni002 As System.Windows.Forms.RadioButton
    Friend WithEvents Uni003 As System.Windows.Forms.RadioButton
    Friend WithEvents Uni005 As System.Windows.Forms.RadioButton
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Uni006 As System.Windows.Forms.RadioButton
    Friend WithEvents UniPrc As System.Windows.Forms.ComboBox
    Friend WithEvents TooStr As System.Windows.Forms.ToolStrip
    Friend WithEvents LblOne As System.Windows.Forms.ToolStripLabel
    Friend WithEvents CmdLst As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents AppPrc As System.Windows.Forms.ToolStripButton
    Friend WithEvents ShoHlp As System.Windows.Forms.ToolStripButton
    Friend WithEvents UseFrm As System.Windows.Forms.GroupBox
    Friend WithEvents UseLyo As System.Windows.Forms.TableLayoutPanel

End Class
