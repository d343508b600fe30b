<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DwgOpen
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.FrmSpl = New System.Windows.Forms.SplitContainer()
        Me.DirTre = New DotNetSupp.DirTreeX()
        Me.OptTab = New DotNetSupp.TabControlX()
        Me.List = New System.Windows.Forms.TabPage()
        Me.LstLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.PrpTab = New DotNetSupp.TabControlX()
        Me.SumPag = New System.Windows.Forms.TabPage()
        Me.SumLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.SumHyp = New System.Windows.Forms.TextBox()
        Me.SumCom = New System.Windows.Forms.TextBox()
        Me.SumKey = New System.Windows.Forms.TextBox()
        Me.SumAut = New System.Windows.Forms.TextBox()
        Me.SumSub = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.SumTit = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.FilVer = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.FilSiz = New System.Windows.Forms.Label()
        Me.FilRon = New System.Windows.Forms.CheckBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.FilDat = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.FilTim = New System.Windows.Forms.Label()
        Me.FilHid = New System.Windows.Forms.CheckBox()
        Me.StaPag = New System.Windows.Forms.TabPage()
        Me.StaLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.StaTot = New System.Windows.Forms.TextBox()
        Me.StaRev = New System.Windows.Forms.TextBox()
        Me.StaLas = New System.Windows.Forms.TextBox()
        Me.StaMod = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.StaCre = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.LstCus = New System.Windows.Forms.TabPage()
        Me.CusLst = New System.Windows.Forms.DataGridView()
        Me._CusNam = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me._CusVal = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LstVue = New System.Windows.Forms.ListView()
        Me.PreFrm = New System.Windows.Forms.GroupBox()
        Me.NopLbl = New System.Windows.Forms.Label()
        Me.PreImg = New System.Windows.Forms.PictureBox()
        Me.ConMnu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.PrvCpy = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrvOpn = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrvPrv = New System.Windows.Forms.ToolStripMenuItem()
        Me.Details = New System.Windows.Forms.TabPage()
        Me.FilGrd = New System.Windows.Forms.DataGridView()
        Me._Preview = New System.Windows.Forms.DataGridViewImageColumn()
        Me._Name = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me._Size = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me._Date = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me._Version = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me._Title = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me._Subject = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me._Author = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me._Keywords = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me._Comments = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me._Hyperlink = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me._Created = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me._Modified = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me._SavedBy = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me._Revision = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me._EditTime = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me._Custom = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.StaStr = New System.Windows.Forms.StatusStrip()
        Me.ProBar = New System.Windows.Forms.ToolStripProgressBar()
        Me.SysSet = New System.Windows.Forms.TabPage()
        Me.SetLst = New System.Windows.Forms.GroupBox()
        Me.VerIco = New System.Windows.Forms.CheckBox()
        Me.SetDet = New System.Windows.Forms.GroupBox()
        Me.PrvScl = New System.Windows.Forms.ComboBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.CusTog = New System.Windows.Forms.CheckBox()
        Me.EdtTog = New System.Windows.Forms.CheckBox()
        Me.RevTog = New System.Windows.Forms.CheckBox()
        Me.SavTog = New System.Windows.Forms.CheckBox()
        Me.ModTog = New System.Windows.Forms.CheckBox()
        Me.CreTog = New System.Windows.Forms.CheckBox()
        Me.HypTog = New System.Windows.Forms.CheckBox()
        Me.ComTog = New System.Windows.Forms.CheckBox()
        Me.KeyTog = New System.Windows.Forms.CheckBox()
        Me.AutTog = New System.Windows.Forms.CheckBox()
        Me.SubTog = New System.Windows.Forms.CheckBox()
        Me.TitTog = New System.Windows.Forms.CheckBox()
        Me.VerTog = New System.Windows.Forms.CheckBox()
        Me.DatTog = New System.Windows.Forms.CheckBox()
        Me.SizTog = New System.Windows.Forms.CheckBox()
        Me.PrvTog = New System.Windows.Forms.CheckBox()
        Me.FrmLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.BtnLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.Accept = New System.Windows.Forms.Button()
        Me.Cancel = New System.Windows.Forms.Button()
        Me.ShoHlp = New System.Windows.Forms.Button()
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
        Me.FrmSpl.Panel1.SuspendLayout()
        Me.FrmSpl.Panel2.SuspendLayout()
        Me.FrmSpl.SuspendLayout()
        Me.OptTab.SuspendLayout()
        Me.List.SuspendLayout()
        Me.LstLyo.SuspendLayout()
        Me.PrpTab.SuspendLayout()
        Me.SumPag.SuspendLayout()
        Me.SumLyo.SuspendLayout()
        Me.StaPag.SuspendLayout()
        Me.StaLyo.SuspendLayout()
        Me.LstCus.SuspendLayout()
        Me.PreFrm.SuspendLayout()
        Me.ConMnu.SuspendLayout()
        Me.Details.SuspendLayout()
        Me.StaStr.SuspendLayout()
        Me.SysSet.SuspendLayout()
        Me.SetLst.SuspendLayout()
        Me.SetDet.SuspendLayout()
        Me.FrmLyo.SuspendLayout()
        Me.BtnLyo.SuspendLayout()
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
        Me.FrmSpl.Panel1.Controls.Add(Me.DirTre)
        Me.FrmSpl.Panel1.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        '
        'FrmSpl.Panel2
        '
        Me.FrmSpl.Panel2.Controls.Add(Me.OptTab)
        Me.FrmSpl.Size = New System.Drawing.Size(782, 602)
        Me.FrmSpl.SplitterDistance = 187
        Me.FrmSpl.SplitterWidth = 6
        '
        'DirTre
        '
        Me.DirTre.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DirTre.Location = New System.Drawing.Point(3, 3)
        Me.DirTre.Name = "DirTre"
        Me.DirTre.Size = New System.Drawing.Size(184, 599)
        '
        'OptTab
        '
        Me.OptTab.Controls.Add(Me.List)
        Me.OptTab.Controls.Add(Me.Details)
        Me.OptTab.Controls.Add(Me.SysSet)
        Me.OptTab.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OptTab.Location = New System.Drawing.Point(0, 0)
        Me.OptTab.Name = "OptTab"
        Me.OptTab.SelectedIndex = 0
        Me.OptTab.Size = New System.Drawing.Size(589, 602)
        '
        'List
        '
        Me.List.BackColor = System.Drawing.SystemColors.Control
        Me.List.Controls.Add(Me.LstLyo)
        Me.List.Location = New System.Drawing.Point(4, 25)
        Me.List.Name = "List"
        Me.List.Size = New System.Drawing.Size(581, 573)
        Me.List.Text = "List"
        '
        'LstLyo
        '
        Me.LstLyo.ColumnCount = 2
        Me.LstLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.LstLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.LstLyo.Controls.Add(Me.PrpTab, 1, 1)
        Me.LstLyo.Controls.Add(Me.LstVue, 0, 0)
        Me.LstLyo.Controls.Add(Me.PreFrm, 1, 0)
        Me.LstLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LstLyo.Location = New System.Drawing.Point(0, 0)
        Me.LstLyo.Name = "LstLyo"
        Me.LstLyo.RowCount = 2
        Me.LstLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.LstLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.LstLyo.Size = New System.Drawing.Size(581, 573)
        '
        'PrpTab
        '
        Me.PrpTab.Controls.Add(Me.SumPag)
        Me.PrpTab.Controls.Add(Me.StaPag)
        Me.PrpTab.Controls.Add(Me.LstCus)
        Me.PrpTab.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PrpTab.Location = New System.Drawing.Point(227, 234)
        Me.PrpTab.Name = "PrpTab"
        Me.PrpTab.SelectedIndex = 0
        Me.PrpTab.Size = New System.Drawing.Size(351, 336)
        '
        'SumPag
        '
        Me.SumPag.BackColor = System.Drawing.SystemColors.Control
        Me.SumPag.Controls.Add(Me.SumLyo)
        Me.SumPag.Location = New System.Drawing.Point(4, 25)
        Me.SumPag.Name = "SumPag"
        Me.SumPag.Padding = New System.Windows.Forms.Padding(3)
        Me.SumPag.Size = New System.Drawing.Size(343, 307)
        Me.SumPag.Text = "Summary"
        '
        'SumLyo
        '
        Me.SumLyo.ColumnCount = 4
        Me.SumLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.SumLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.SumLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.SumLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.SumLyo.Controls.Add(Me.SumHyp, 1, 9)
        Me.SumLyo.Controls.Add(Me.SumCom, 1, 8)
        Me.SumLyo.Controls.Add(Me.SumKey, 1, 7)
        Me.SumLyo.Controls.Add(Me.SumAut, 1, 6)
        Me.SumLyo.Controls.Add(Me.SumSub, 1, 5)
        Me.SumLyo.Controls.Add(Me.Label7, 0, 5)
        Me.SumLyo.Controls.Add(Me.Label8, 0, 4)
        Me.SumLyo.Controls.Add(Me.SumTit, 1, 4)
        Me.SumLyo.Controls.Add(Me.Label9, 0, 6)
        Me.SumLyo.Controls.Add(Me.Label10, 0, 7)
        Me.SumLyo.Controls.Add(Me.Label16, 0, 8)
        Me.SumLyo.Controls.Add(Me.Label18, 0, 9)
        Me.SumLyo.Controls.Add(Me.Label17, 0, 0)
        Me.SumLyo.Controls.Add(Me.FilVer, 1, 0)
        Me.SumLyo.Controls.Add(Me.Label19, 2, 0)
        Me.SumLyo.Controls.Add(Me.FilSiz, 3, 0)
        Me.SumLyo.Controls.Add(Me.FilRon, 1, 2)
        Me.SumLyo.Controls.Add(Me.Label27, 0, 3)
        Me.SumLyo.Controls.Add(Me.Label20, 0, 1)
        Me.SumLyo.Controls.Add(Me.FilDat, 1, 1)
        Me.SumLyo.Controls.Add(Me.Label22, 2, 1)
        Me.SumLyo.Controls.Add(Me.FilTim, 3, 1)
        Me.SumLyo.Controls.Add(Me.FilHid, 3, 2)
        Me.SumLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SumLyo.Location = New System.Drawing.Point(3, 3)
        Me.SumLyo.Name = "SumLyo"
        Me.SumLyo.RowCount = 10
        Me.SumLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.SumLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.SumLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.SumLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.SumLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.SumLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.SumLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.SumLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.SumLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.SumLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.SumLyo.Size = New System.Drawing.Size(337, 301)
        '
        'SumHyp
        '
        Me.SumHyp.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SumLyo.SetColumnSpan(Me.SumHyp, 3)
        Me.SumHyp.Location = New System.Drawing.Point(68, 279)
        Me.SumHyp.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.SumHyp.Name = "SumHyp"
        Me.SumHyp.Size = New System.Drawing.Size(266, 20)
        '
        'SumCom
        '
        Me.SumCom.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SumLyo.SetColumnSpan(Me.SumCom, 3)
        Me.SumCom.Location = New System.Drawing.Point(68, 163)
        Me.SumCom.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.SumCom.Multiline = True
        Me.SumCom.Name = "SumCom"
        Me.SumCom.Size = New System.Drawing.Size(266, 112)
        '
        'SumKey
        '
        Me.SumKey.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SumLyo.SetColumnSpan(Me.SumKey, 3)
        Me.SumKey.Location = New System.Drawing.Point(68, 139)
        Me.SumKey.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.SumKey.Name = "SumKey"
        Me.SumKey.Size = New System.Drawing.Size(266, 20)
        '
        'SumAut
        '
        Me.SumAut.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SumLyo.SetColumnSpan(Me.SumAut, 3)
        Me.SumAut.Location = New System.Drawing.Point(68, 115)
        Me.SumAut.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.SumAut.Name = "SumAut"
        Me.SumAut.Size = New System.Drawing.Size(266, 20)
        '
        'SumSub
        '
        Me.SumSub.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SumLyo.SetColumnSpan(Me.SumSub, 3)
        Me.SumSub.Location = New System.Drawing.Point(68, 91)
        Me.SumSub.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.SumSub.Name = "SumSub"
        Me.SumSub.Size = New System.Drawing.Size(266, 20)
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label7.Location = New System.Drawing.Point(3, 95)
        Me.Label7.Margin = New System.Windows.Forms.Padding(3, 6, 3, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(59, 18)
        Me.Label7.Text = "Subject:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.SystemColors.Control
        Me.Label8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label8.Location = New System.Drawing.Point(3, 71)
        Me.Label8.Margin = New System.Windows.Forms.Padding(3, 6, 3, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(59, 18)
        Me.Label8.Text = "Title:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'SumTit
        '
        Me.SumTit.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SumLyo.SetColumnSpan(Me.SumTit, 3)
        Me.SumTit.Location = New System.Drawing.Point(68, 67)
        Me.SumTit.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.SumTit.Name = "SumTit"
        Me.SumTit.Size = New System.Drawing.Size(266, 20)
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.SystemColors.Control
        Me.Label9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label9.Location = New System.Drawing.Point(3, 119)
        Me.Label9.Margin = New System.Windows.Forms.Padding(3, 6, 3, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(59, 18)
        Me.Label9.Text = "Author:"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.SystemColors.Control
        Me.Label10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label10.Location = New System.Drawing.Point(3, 143)
        Me.Label10.Margin = New System.Windows.Forms.Padding(3, 6, 3, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(59, 18)
        Me.Label10.Text = "Keywords:"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.SystemColors.Control
        Me.Label16.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label16.Location = New System.Drawing.Point(3, 167)
        Me.Label16.Margin = New System.Windows.Forms.Padding(3, 6, 3, 0)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(59, 110)
        Me.Label16.Text = "Comments:"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.BackColor = System.Drawing.SystemColors.Control
        Me.Label18.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label18.Location = New System.Drawing.Point(3, 283)
        Me.Label18.Margin = New System.Windows.Forms.Padding(3, 6, 3, 0)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(59, 18)
        Me.Label18.Text = "Hyperlinks:"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label17
        '
        Me.Label17.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label17.AutoSize = True
        Me.Label17.BackColor = System.Drawing.SystemColors.Control
        Me.Label17.Location = New System.Drawing.Point(17, 3)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(45, 13)
        Me.Label17.Text = "Version:"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'FilVer
        '
        Me.FilVer.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FilVer.AutoSize = True
        Me.FilVer.BackColor = System.Drawing.SystemColors.Control
        Me.FilVer.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.FilVer.Location = New System.Drawing.Point(68, 2)
        Me.FilVer.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.FilVer.Name = "FilVer"
        Me.FilVer.Size = New System.Drawing.Size(110, 15)
        '
        'Label19
        '
        Me.Label19.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label19.AutoSize = True
        Me.Label19.BackColor = System.Drawing.SystemColors.Control
        Me.Label19.Location = New System.Drawing.Point(187, 3)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(30, 13)
        Me.Label19.Text = "Size:"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'FilSiz
        '
        Me.FilSiz.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FilSiz.AutoSize = True
        Me.FilSiz.BackColor = System.Drawing.SystemColors.Control
        Me.FilSiz.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.FilSiz.Location = New System.Drawing.Point(223, 2)
        Me.FilSiz.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.FilSiz.Name = "FilSiz"
        Me.FilSiz.Size = New System.Drawing.Size(111, 15)
        '
        'FilRon
        '
        Me.FilRon.AutoCheck = False
        Me.FilRon.AutoSize = True
        Me.FilRon.BackColor = System.Drawing.SystemColors.Control
        Me.FilRon.Cursor = System.Windows.Forms.Cursors.Default
        Me.FilRon.Location = New System.Drawing.Point(68, 40)
        Me.FilRon.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.FilRon.Name = "FilRon"
        Me.FilRon.Size = New System.Drawing.Size(73, 17)
        Me.FilRon.Text = "ReadOnly"
        '
        'Label27
        '
        Me.Label27.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label27.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SumLyo.SetColumnSpan(Me.Label27, 4)
        Me.Label27.Location = New System.Drawing.Point(3, 59)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(331, 6)
        '
        'Label20
        '
        Me.Label20.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label20.AutoSize = True
        Me.Label20.BackColor = System.Drawing.SystemColors.Control
        Me.Label20.Location = New System.Drawing.Point(29, 22)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(33, 13)
        Me.Label20.Text = "Date:"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'FilDat
        '
        Me.FilDat.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FilDat.AutoSize = True
        Me.FilDat.BackColor = System.Drawing.SystemColors.Control
        Me.FilDat.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.FilDat.Location = New System.Drawing.Point(68, 21)
        Me.FilDat.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.FilDat.Name = "FilDat"
        Me.FilDat.Size = New System.Drawing.Size(110, 15)
        '
        'Label22
        '
        Me.Label22.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label22.AutoSize = True
        Me.Label22.BackColor = System.Drawing.SystemColors.Control
        Me.Label22.Location = New System.Drawing.Point(184, 22)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(33, 13)
        Me.Label22.Text = "Time:"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'FilTim
        '
        Me.FilTim.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FilTim.AutoSize = True
        Me.FilTim.BackColor = System.Drawing.SystemColors.Control
        Me.FilTim.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.FilTim.Location = New System.Drawing.Point(223, 21)
        Me.FilTim.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.FilTim.Name = "FilTim"
        Me.FilTim.Size = New System.Drawing.Size(111, 15)
        '
        'FilHid
        '
        Me.FilHid.AutoCheck = False
        Me.FilHid.AutoSize = True
        Me.FilHid.BackColor = System.Drawing.SystemColors.Control
        Me.FilHid.Cursor = System.Windows.Forms.Cursors.Default
        Me.FilHid.Location = New System.Drawing.Point(223, 40)
        Me.FilHid.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.FilHid.Name = "FilHid"
        Me.FilHid.Size = New System.Drawing.Size(60, 17)
        Me.FilHid.Text = "Hidden"
        '
        'StaPag
        '
        Me.StaPag.BackColor = System.Drawing.SystemColors.Control
        Me.StaPag.Controls.Add(Me.StaLyo)
        Me.StaPag.Location = New System.Drawing.Point(4, 25)
        Me.StaPag.Name = "StaPag"
        Me.StaPag.Padding = New System.Windows.Forms.Padding(3)
        Me.StaPag.Size = New System.Drawing.Size(343, 307)
        Me.StaPag.Text = "Statistics"
        '
        'StaLyo
        '
        Me.StaLyo.ColumnCount = 2
        Me.StaLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 110.0!))
        Me.StaLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.StaLyo.Controls.Add(Me.StaTot, 1, 4)
        Me.StaLyo.Controls.Add(Me.StaRev, 1, 3)
        Me.StaLyo.Controls.Add(Me.StaLas, 1, 2)
        Me.StaLyo.Controls.Add(Me.StaMod, 1, 1)
        Me.StaLyo.Controls.Add(Me.Label21, 0, 1)
        Me.StaLyo.Controls.Add(Me.Label23, 0, 0)
        Me.StaLyo.Controls.Add(Me.StaCre, 1, 0)
        Me.StaLyo.Controls.Add(Me.Label24, 0, 2)
        Me.StaLyo.Controls.Add(Me.Label25, 0, 3)
        Me.StaLyo.Controls.Add(Me.Label26, 0, 4)
        Me.StaLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.StaLyo.Location = New System.Drawing.Point(3, 3)
        Me.StaLyo.Name = "StaLyo"
        Me.StaLyo.RowCount = 5
        Me.StaLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.StaLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.StaLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.StaLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.StaLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.StaLyo.Size = New System.Drawing.Size(337, 301)
        '
        'StaTot
        '
        Me.StaTot.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.StaTot.Location = New System.Drawing.Point(113, 99)
        Me.StaTot.Name = "StaTot"
        Me.StaTot.Size = New System.Drawing.Size(221, 20)
        '
        'StaRev
        '
        Me.StaRev.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.StaRev.Location = New System.Drawing.Point(113, 75)
        Me.StaRev.Name = "StaRev"
        Me.StaRev.Size = New System.Drawing.Size(221, 20)
        '
        'StaLas
        '
        Me.StaLas.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.StaLas.Location = New System.Drawing.Point(113, 51)
        Me.StaLas.Name = "StaLas"
        Me.StaLas.Size = New System.Drawing.Size(221, 20)
        '
        'StaMod
        '
        Me.StaMod.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.StaMod.Location = New System.Drawing.Point(113, 27)
        Me.StaMod.Name = "StaMod"
        Me.StaMod.Size = New System.Drawing.Size(221, 20)
        '
        'Label21
        '
        Me.Label21.BackColor = System.Drawing.SystemColors.Control
        Me.Label21.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label21.Location = New System.Drawing.Point(3, 30)
        Me.Label21.Margin = New System.Windows.Forms.Padding(3, 6, 3, 0)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(104, 18)
        Me.Label21.Text = "Modified:"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label23
        '
        Me.Label23.BackColor = System.Drawing.SystemColors.Control
        Me.Label23.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label23.Location = New System.Drawing.Point(3, 6)
        Me.Label23.Margin = New System.Windows.Forms.Padding(3, 6, 3, 0)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(104, 18)
        Me.Label23.Text = "Created:"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'StaCre
        '
        Me.StaCre.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.StaCre.Location = New System.Drawing.Point(113, 3)
        Me.StaCre.Name = "StaCre"
        Me.StaCre.Size = New System.Drawing.Size(221, 20)
        '
        'Label24
        '
        Me.Label24.BackColor = System.Drawing.SystemColors.Control
        Me.Label24.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label24.Location = New System.Drawing.Point(3, 54)
        Me.Label24.Margin = New System.Windows.Forms.Padding(3, 6, 3, 0)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(104, 18)
        Me.Label24.Text = "Last Saved By:"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label25
        '
        Me.Label25.BackColor = System.Drawing.SystemColors.Control
        Me.Label25.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label25.Location = New System.Drawing.Point(3, 78)
        Me.Label25.Margin = New System.Windows.Forms.Padding(3, 6, 3, 0)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(104, 18)
        Me.Label25.Text = "Revision Number"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label26
        '
        Me.Label26.BackColor = System.Drawing.SystemColors.Control
        Me.Label26.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label26.Location = New System.Drawing.Point(3, 102)
        Me.Label26.Margin = New System.Windows.Forms.Padding(3, 6, 3, 0)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(104, 199)
        Me.Label26.Text = "Total Editing Time:"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LstCus
        '
        Me.LstCus.BackColor = System.Drawing.SystemColors.Control
        Me.LstCus.Controls.Add(Me.CusLst)
        Me.LstCus.Location = New System.Drawing.Point(4, 25)
        Me.LstCus.Name = "LstCus"
        Me.LstCus.Padding = New System.Windows.Forms.Padding(3)
        Me.LstCus.Size = New System.Drawing.Size(343, 307)
        Me.LstCus.Text = "Custom"
        '
        'CusLst
        '
        Me.CusLst.AllowDrop = True
        Me.CusLst.AllowUserToAddRows = False
        Me.CusLst.AllowUserToDeleteRows = False
        Me.CusLst.AllowUserToResizeRows = False
        Me.CusLst.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.CusLst.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CusLst.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.CusLst.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me._CusNam, Me._CusVal})
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.CusLst.DefaultCellStyle = DataGridViewCellStyle1
        Me.CusLst.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CusLst.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.CusLst.Location = New System.Drawing.Point(3, 3)
        Me.CusLst.MultiSelect = False
        Me.CusLst.Name = "CusLst"
        Me.CusLst.ReadOnly = True
        Me.CusLst.RowHeadersVisible = False
        Me.CusLst.RowHeadersWidth = 18
        Me.CusLst.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.CusLst.Size = New System.Drawing.Size(337, 301)
        '
        '_CusNam
        '
        Me._CusNam.HeaderText = "Name"
        Me._CusNam.Name = "_CusNam"
        Me._CusNam.ReadOnly = True
        '
        '_CusVal
        '
        Me._CusVal.HeaderText = "Value"
        Me._CusVal.Name = "_CusVal"
        Me._CusVal.ReadOnly = True
        '
        'LstVue
        '
        Me.LstVue.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LstVue.LabelWrap = False
        Me.LstVue.Location = New System.Drawing.Point(3, 3)
        Me.LstVue.Name = "LstVue"
        Me.LstLyo.SetRowSpan(Me.LstVue, 2)
        Me.LstVue.Size = New System.Drawing.Size(218, 567)
        Me.LstVue.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.LstVue.UseCompatibleStateImageBehavior = False
        Me.LstVue.View = System.Windows.Forms.View.List
        '
        'PreFrm
        '
        Me.PreFrm.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PreFrm.BackColor = System.Drawing.SystemColors.Control
        Me.PreFrm.Controls.Add(Me.NopLbl)
        Me.PreFrm.Controls.Add(Me.PreImg)
        Me.PreFrm.Location = New System.Drawing.Point(227, 3)
        Me.PreFrm.Name = "PreFrm"
        Me.PreFrm.Size = New System.Drawing.Size(351, 225)
        Me.PreFrm.Text = "Preview"
        '
        'NopLbl
        '
        Me.NopLbl.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NopLbl.Location = New System.Drawing.Point(8, 109)
        Me.NopLbl.Name = "NopLbl"
        Me.NopLbl.Size = New System.Drawing.Size(335, 22)
        Me.NopLbl.Text = "No Preview Available"
        Me.NopLbl.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.NopLbl.Visible = False
        '
        'PreImg
        '
        Me.PreImg.BackColor = System.Drawing.Color.White
        Me.PreImg.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PreImg.ContextMenuStrip = Me.ConMnu
        Me.PreImg.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PreImg.Location = New System.Drawing.Point(3, 16)
        Me.PreImg.Name = "PreImg"
        Me.PreImg.Size = New System.Drawing.Size(345, 206)
        Me.PreImg.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        '
        'ConMnu
        '
        Me.ConMnu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PrvCpy, Me.PrvOpn, Me.PrvPrv})
        Me.ConMnu.Name = "ConMnu"
        Me.ConMnu.Size = New System.Drawing.Size(116, 70)
        '
        'PrvCpy
        '
        Me.PrvCpy.Name = "PrvCpy"
        Me.PrvCpy.Size = New System.Drawing.Size(115, 22)
        Me.PrvCpy.Text = "Copy"
        '
        'PrvOpn
        '
        Me.PrvOpn.Name = "PrvOpn"
        Me.PrvOpn.Size = New System.Drawing.Size(115, 22)
        Me.PrvOpn.Text = "Open..."
        '
        'PrvPrv
        '
        Me.PrvPrv.Name = "PrvPrv"
        Me.PrvPrv.Size = New System.Drawing.Size(115, 22)
        Me.PrvPrv.Text = "Preview"
        '
        'Details
        '
        Me.Details.BackColor = System.Drawing.SystemColors.Control
        Me.Details.Controls.Add(Me.FilGrd)
        Me.Details.Controls.Add(Me.StaStr)
        Me.Details.Location = New System.Drawing.Point(4, 25)
        Me.Details.Name = "Details"
        Me.Details.Size = New System.Drawing.Size(581, 573)
        Me.Details.Text = "Details"
        '
        'FilGrd
        '
        Me.FilGrd.AllowUserToAddRows = False
        Me.FilGrd.AllowUserToDeleteRows = False
        Me.FilGrd.AllowUserToOrderColumns = True
        Me.FilGrd.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.FilGrd.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.FilGrd.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FilGrd.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.FilGrd.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.FilGrd.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me._Preview, Me._Name, Me._Size, Me._Date, Me._Version, Me._Title, Me._Subject, Me._Author, Me._Keywords, Me._Comments, Me._Hyperlink, Me._Created, Me._Modified, Me._SavedBy, Me._Revision, Me._EditTime, Me._Custom})
        Me.FilGrd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FilGrd.Location = New System.Drawing.Point(0, 0)
        Me.FilGrd.Name = "FilGrd"
        Me.FilGrd.RowHeadersVisible = False
        Me.FilGrd.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.FilGrd.Size = New System.Drawing.Size(581, 557)
        '
        '_Preview
        '
        Me._Preview.HeaderText = "Preview"
        Me._Preview.Name = "_Preview"
        Me._Preview.Width = 51
        '
        '_Name
        '
        Me._Name.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me._Name.HeaderText = "Name"
        Me._Name.Name = "_Name"
        Me._Name.Width = 60
        '
        '_Size
        '
        Me._Size.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me._Size.DefaultCellStyle = DataGridViewCellStyle3
        Me._Size.HeaderText = "Size"
        Me._Size.Name = "_Size"
        Me._Size.Width = 52
        '
        '_Date
        '
        Me._Date.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me._Date.DefaultCellStyle = DataGridViewCellStyle4
        Me._Date.HeaderText = "Date"
        Me._Date.Name = "_Date"
        Me._Date.Width = 55
        '
        '_Version
        '
        Me._Version.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me._Version.DefaultCellStyle = DataGridViewCellStyle5
        Me._Version.HeaderText = "Vers"
        Me._Version.Name = "_Version"
        Me._Version.Width = 53
        '
        '_Title
        '
        Me._Title.HeaderText = "Title"
        Me._Title.Name = "_Title"
        Me._Title.Width = 52
        '
        '_Subject
        '
        Me._Subject.HeaderText = "Subject"
        Me._Subject.Name = "_Subject"
        Me._Subject.Width = 68
        '
        '_Author
        '
        Me._Author.HeaderText = "Author"
        Me._Author.Name = "_Author"
        Me._Author.Width = 63
        '
        '_Keywords
        '
        Me._Keywords.HeaderText = "Keywords"
        Me._Keywords.Name = "_Keywords"
        Me._Keywords.Width = 78
        '
        '_Comments
        '
        Me._Comments.HeaderText = "Comments"
        Me._Comments.Name = "_Comments"
        Me._Comments.Width = 81
        '
        '_Hyperlink
        '
        Me._Hyperlink.HeaderText = "Hyperlink"
        Me._Hyperlink.Name = "_Hyperlink"
        Me._Hyperlink.Width = 76
        '
        '_Created
        '
        Me._Created.HeaderText = "Created"
        Me._Created.Name = "_Created"
        Me._Created.Width = 69
        '
        '_Modified
        '
        Me._Modified.HeaderText = "Modified"
        Me._Modified.Name = "_Modified"
        Me._Modified.Width = 72
        '
        '_SavedBy
        '
        Me._SavedBy.HeaderText = "SavedBy"
        Me._SavedBy.Name = "_SavedBy"
        Me._SavedBy.Width = 75
        '
        '_Revision
        '
        Me._Revision.HeaderText = "Revision"
        Me._Revision.Name = "_Revision"
        Me._Revision.Width = 73
        '
        '_EditTime
        '
        Me._EditTime.HeaderText = "Edit Time"
        Me._EditTime.Name = "_EditTime"
        Me._EditTime.Width = 76
        '
        '_Custom
        '
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me._Custom.DefaultCellStyle = DataGridViewCellStyle6
        Me._Custom.HeaderText = "Custom"
        Me._Custom.Name = "_Custom"
        Me._Custom.Width = 67
        '
        'StaStr
        '
        Me.StaStr.AutoSize = False
        Me.StaStr.GripMargin = New System.Windows.Forms.Padding(0)
        Me.StaStr.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ProBar})
        Me.StaStr.Location = New System.Drawing.Point(0, 557)
        Me.StaStr.Name = "StaStr"
        Me.StaStr.Size = New System.Drawing.Size(581, 16)
        Me.StaStr.SizingGrip = False
        '
        'ProBar
        '
        Me.ProBar.AutoSize = False
        Me.ProBar.Name = "ProBar"
        Me.ProBar.Size = New System.Drawing.Size(100, 10)
        Me.ProBar.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        '
        'SysSet
        '
        Me.SysSet.BackColor = System.Drawing.SystemColors.Control
        Me.SysSet.Controls.Add(Me.SetLst)
        Me.SysSet.Controls.Add(Me.SetDet)
        Me.SysSet.Location = New System.Drawing.Point(4, 25)
        Me.SysSet.Name = "SysSet"
        Me.SysSet.Padding = New System.Windows.Forms.Padding(3)
        Me.SysSet.Size = New System.Drawing.Size(581, 573)
        Me.SysSet.Text = "Settings"
        '
        'SetLst
        '
        Me.SetLst.Controls.Add(Me.VerIco)
        Me.SetLst.Location = New System.Drawing.Point(179, 0)
        Me.SetLst.Name = "SetLst"
        Me.SetLst.Size = New System.Drawing.Size(132, 49)
        Me.SetLst.Text = "List"
        '
        'VerIco
        '
        Me.VerIco.AutoSize = True
        Me.VerIco.BackColor = System.Drawing.SystemColors.Control
        Me.VerIco.Location = New System.Drawing.Point(8, 20)
        Me.VerIco.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.VerIco.Name = "VerIco"
        Me.VerIco.Size = New System.Drawing.Size(112, 17)
        Me.VerIco.Text = "Use Version Icons"
        '
        'SetDet
        '
        Me.SetDet.Controls.Add(Me.PrvScl)
        Me.SetDet.Controls.Add(Me.Label32)
        Me.SetDet.Controls.Add(Me.CusTog)
        Me.SetDet.Controls.Add(Me.EdtTog)
        Me.SetDet.Controls.Add(Me.RevTog)
        Me.SetDet.Controls.Add(Me.SavTog)
        Me.SetDet.Controls.Add(Me.ModTog)
        Me.SetDet.Controls.Add(Me.CreTog)
        Me.SetDet.Controls.Add(Me.HypTog)
        Me.SetDet.Controls.Add(Me.ComTog)
        Me.SetDet.Controls.Add(Me.KeyTog)
        Me.SetDet.Controls.Add(Me.AutTog)
        Me.SetDet.Controls.Add(Me.SubTog)
        Me.SetDet.Controls.Add(Me.TitTog)
        Me.SetDet.Controls.Add(Me.VerTog)
        Me.SetDet.Controls.Add(Me.DatTog)
        Me.SetDet.Controls.Add(Me.SizTog)
        Me.SetDet.Controls.Add(Me.PrvTog)
        Me.SetDet.Location = New System.Drawing.Point(0, 0)
        Me.SetDet.Name = "SetDet"
        Me.SetDet.Size = New System.Drawing.Size(173, 217)
        Me.SetDet.Text = "Details"
        '
        'PrvScl
        '
        Me.PrvScl.FormattingEnabled = True
        Me.PrvScl.Items.AddRange(New Object() {"0.1", "0.2", "0.3", "0.4", "0.5", "0.6", "0.7", "0.8", "0.9", "1.0", "1.1", "1.2", "1.3", "1.4", "1.5", "1.6", "1.7", "1.8", "1.9", "2.0"})
        Me.PrvScl.Location = New System.Drawing.Point(86, 182)
        Me.PrvScl.Name = "PrvScl"
        Me.PrvScl.Size = New System.Drawing.Size(73, 21)
        Me.PrvScl.Text = "1.0"
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(8, 185)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(78, 13)
        Me.Label32.Text = "Preview Scale:"
        '
        'CusTog
        '
        Me.CusTog.AutoSize = True
        Me.CusTog.BackColor = System.Drawing.SystemColors.Control
        Me.CusTog.Location = New System.Drawing.Point(87, 160)
        Me.CusTog.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.CusTog.Name = "CusTog"
        Me.CusTog.Size = New System.Drawing.Size(61, 17)
        Me.CusTog.Text = "Custom"
        '
        'EdtTog
        '
        Me.EdtTog.AutoSize = True
        Me.EdtTog.BackColor = System.Drawing.SystemColors.Control
        Me.EdtTog.Location = New System.Drawing.Point(87, 140)
        Me.EdtTog.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.EdtTog.Name = "EdtTog"
        Me.EdtTog.Size = New System.Drawing.Size(70, 17)
        Me.EdtTog.Text = "Edit Time"
        '
        'RevTog
        '
        Me.RevTog.AutoSize = True
        Me.RevTog.BackColor = System.Drawing.SystemColors.Control
        Me.RevTog.Location = New System.Drawing.Point(87, 120)
        Me.RevTog.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.RevTog.Name = "RevTog"
        Me.RevTog.Size = New System.Drawing.Size(67, 17)
        Me.RevTog.Text = "Revision"
        '
        'SavTog
        '
        Me.SavTog.AutoSize = True
        Me.SavTog.BackColor = System.Drawing.SystemColors.Control
        Me.SavTog.Location = New System.Drawing.Point(87, 100)
        Me.SavTog.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.SavTog.Name = "SavTog"
        Me.SavTog.Size = New System.Drawing.Size(69, 17)
        Me.SavTog.Text = "SavedBy"
        '
        'ModTog
        '
        Me.ModTog.AutoSize = True
        Me.ModTog.BackColor = System.Drawing.SystemColors.Control
        Me.ModTog.Location = New System.Drawing.Point(87, 80)
        Me.ModTog.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.ModTog.Name = "ModTog"
        Me.ModTog.Size = New System.Drawing.Size(66, 17)
        Me.ModTog.Text = "Modified"
        '
        'CreTog
        '
        Me.CreTog.AutoSize = True
        Me.CreTog.BackColor = System.Drawing.SystemColors.Control
        Me.CreTog.Location = New System.Drawing.Point(87, 60)
        Me.CreTog.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.CreTog.Name = "CreTog"
        Me.CreTog.Size = New System.Drawing.Size(63, 17)
        Me.CreTog.Text = "Created"
        '
        'HypTog
        '
        Me.HypTog.AutoSize = True
        Me.HypTog.BackColor = System.Drawing.SystemColors.Control
        Me.HypTog.Location = New System.Drawing.Point(87, 40)
        Me.HypTog.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.HypTog.Name = "HypTog"
        Me.HypTog.Size = New System.Drawing.Size(70, 17)
        Me.HypTog.Text = "Hyperlink"
        '
        'ComTog
        '
        Me.ComTog.AutoSize = True
        Me.ComTog.BackColor = System.Drawing.SystemColors.Control
        Me.ComTog.Location = New System.Drawing.Point(87, 20)
        Me.ComTog.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.ComTog.Name = "ComTog"
        Me.ComTog.Size = New System.Drawing.Size(75, 17)
        Me.ComTog.Text = "Comments"
        '
        'KeyTog
        '
        Me.KeyTog.AutoSize = True
        Me.KeyTog.BackColor = System.Drawing.SystemColors.Control
        Me.KeyTog.Location = New System.Drawing.Point(9, 160)
        Me.KeyTog.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.KeyTog.Name = "KeyTog"
        Me.KeyTog.Size = New System.Drawing.Size(72, 17)
        Me.KeyTog.Text = "Keywords"
        '
        'AutTog
        '
        Me.AutTog.AutoSize = True
        Me.AutTog.BackColor = System.Drawing.SystemColors.Control
        Me.AutTog.Location = New System.Drawing.Point(9, 140)
        Me.AutTog.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.AutTog.Name = "AutTog"
        Me.AutTog.Size = New System.Drawing.Size(57, 17)
        Me.AutTog.Text = "Author"
        '
        'SubTog
        '
        Me.SubTog.AutoSize = True
        Me.SubTog.BackColor = System.Drawing.SystemColors.Control
        Me.SubTog.Location = New System.Drawing.Point(9, 120)
        Me.SubTog.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.SubTog.Name = "SubTog"
        Me.SubTog.Size = New System.Drawing.Size(62, 17)
        Me.SubTog.Text = "Subject"
        '
        'TitTog
        '
        Me.TitTog.AutoSize = True
        Me.TitTog.BackColor = System.Drawing.SystemColors.Control
        Me.TitTog.Location = New System.Drawing.Point(9, 100)
        Me.TitTog.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.TitTog.Name = "TitTog"
        Me.TitTog.Size = New System.Drawing.Size(46, 17)
        Me.TitTog.Text = "Title"
        '
        'VerTog
        '
        Me.VerTog.AutoSize = True
        Me.VerTog.BackColor = System.Drawing.SystemColors.Control
        Me.VerTog.Location = New System.Drawing.Point(9, 80)
        Me.VerTog.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.VerTog.Name = "VerTog"
        Me.VerTog.Size = New System.Drawing.Size(61, 17)
        Me.VerTog.Text = "Version"
        '
        'DatTog
        '
        Me.DatTog.AutoSize = True
        Me.DatTog.BackColor = System.Drawing.SystemColors.Control
        Me.DatTog.Location = New System.Drawing.Point(9, 60)
        Me.DatTog.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.DatTog.Name = "DatTog"
        Me.DatTog.Size = New System.Drawing.Size(77, 17)
        Me.DatTog.Text = "Date/Time"
        '
        'SizTog
        '
        Me.SizTog.AutoSize = True
        Me.SizTog.BackColor = System.Drawing.SystemColors.Control
        Me.SizTog.Location = New System.Drawing.Point(9, 40)
        Me.SizTog.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.SizTog.Name = "SizTog"
        Me.SizTog.Size = New System.Drawing.Size(46, 17)
        Me.SizTog.Text = "Size"
        '
        'PrvTog
        '
        Me.PrvTog.AutoSize = True
        Me.PrvTog.BackColor = System.Drawing.SystemColors.Control
        Me.PrvTog.Location = New System.Drawing.Point(9, 20)
        Me.PrvTog.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.PrvTog.Name = "PrvTog"
        Me.PrvTog.Size = New System.Drawing.Size(64, 17)
        Me.PrvTog.Text = "Preview"
        '
        'FrmLyo
        '
        Me.FrmLyo.ColumnCount = 1
        Me.FrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.FrmLyo.Controls.Add(Me.BtnLyo, 0, 1)
        Me.FrmLyo.Controls.Add(Me.FrmSpl, 0, 0)
        Me.FrmLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FrmLyo.Location = New System.Drawing.Point(0, 0)
        Me.FrmLyo.Name = "FrmLyo"
        Me.FrmLyo.RowCount = 2
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 38.0!))
        Me.FrmLyo.Size = New System.Drawing.Size(788, 646)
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
        Me.BtnLyo.Location = New System.Drawing.Point(264, 611)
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
        'DwgOpen
        '
        Me.AcceptButton = Me.Accept
        Me.CancelButton = Me.Cancel
        Me.ClientSize = New System.Drawing.Size(788, 646)
        Me.Controls.Add(Me.FrmLyo)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(600, 400)
        Me.Name = "DwgOpen"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ZalvaVio Drawing Open"
        Me.FrmSpl.Panel1.ResumeLayout(False)
        Me.FrmSpl.Panel2.ResumeLayout(False)
        Me.FrmSpl.ResumeLayout(False)
        Me.OptTab.ResumeLayout(False)
        Me.List.ResumeLayout(False)
        Me.LstLyo.ResumeLayout(False)
        Me.PrpTab.ResumeLayout(False)
        Me.SumPag.ResumeLayout(False)
        Me.SumLyo.ResumeLayout(False)
        Me.SumLyo.PerformLayout()
        Me.StaPag.ResumeLayout(False)
        Me.StaLyo.ResumeLayout(False)
        Me.StaLyo.PerformLayout()
        Me.LstCus.ResumeLayout(False)
        Me.PreFrm.ResumeLayout(False)
        Me.ConMnu.ResumeLayout(False)
        Me.Details.ResumeLayout(False)
        Me.StaStr.ResumeLayout(False)
        Me.StaStr.PerformLayout()
        Me.SysSet.ResumeLayout(False)
        Me.SetLst.ResumeLayout(False)
        Me.SetLst.PerformLayout()
        Me.SetDet.ResumeLayout(False)
        Me.SetDet.PerformLayout()
        Me.FrmLyo.ResumeLayout(False)
        Me.BtnLyo.ResumeLayout(False)
        Me.Frame3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FrmSpl As System.Windows.Forms.SplitContainer
    Friend WithEvents FrmLyo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents BtnLyo As System.Windows.Forms.TableLayoutPanel
    Public WithEvents Accept As System.Windows.Forms.Button
    Public WithEvents Cancel As System.Windows.Forms.Button
    Public WithEvents ShoHlp As System.Windows.Forms.Button
    Friend WithEvents OptTab As DotNetSupp.TabControlX
    Friend WithEvents List As System.Windows.Forms.TabPage
    Friend WithEvents Details As System.Windows.Forms.TabPage
    Friend WithEvents SysSet As System.Windows.Forms.TabPage
    Friend WithEvents LstLyo As System.Windows.Forms.TableLayoutPanel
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
    Friend WithEvents LstVue As System.Windows.Forms.ListView
    Friend WithEvents FilGrd As System.Windows.Forms.DataGridView
    Friend WithEvents SetLst As System.Windows.Forms.GroupBox
    Friend WithEvents SetDet As System.Windows.Forms.GroupBox
    Public WithEvents KeyTog As System.Windows.Forms.CheckBox
    Public WithEvents AutTog As System.Windows.Forms.CheckBox
    Public WithEvents SubTog As System.Windows.Forms.CheckBox
    Public WithEvents TitTog As System.Windows.Forms.CheckBox
    Public WithEvents VerTog As System.Windows.Forms.CheckBox
    Public WithEvents DatTog As System.Windows.Forms.CheckBox
    Public WithEvents SizTog As System.Windows.Forms.CheckBox
    Public WithEvents PrvTog As System.Windows.Forms.CheckBox
    Public WithEvents CusTog As System.Windows.Forms.CheckBox
    Public WithEvents EdtTog As System.Windows.Forms.CheckBox
    Public WithEvents RevTog As System.Windows.Forms.CheckBox
    Public WithEvents SavTog As System.Windows.Forms.CheckBox
    Public WithEvents ModTog As System.Windows.Forms.CheckBox
    Public WithEvents CreTog As System.Windows.Forms.CheckBox
    Public WithEvents HypTog As System.Windows.Forms.CheckBox
    Public WithEvents ComTog As System.Windows.Forms.CheckBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Public WithEvents VerIco As System.Windows.Forms.CheckBox
    Friend WithEvents PrvScl As System.Windows.Forms.ComboBox
    Friend WithEvents _Preview As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents _Name As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents _Size As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents _Date As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents _Version As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents _Title As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents _Subject As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents _Author As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents _Keywords As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents _Comments As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents _Hyperlink As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents _Created As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents _Modified As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents _SavedBy As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents _Revision As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents _EditTime As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents _Custom As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents StaStr As System.Windows.Forms.StatusStrip
    Friend WithEvents ProBar As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents DirTre As DotNetSupp.DirTreeX
    Friend WithEvents PrpTab As DotNetSupp.TabControlX
    Friend WithEvents SumPag As System.Windows.Forms.TabPage
    Friend WithEvents SumLyo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents SumHyp As System.Windows.Forms.TextBox
    Friend WithEvents SumCom As System.Windows.Forms.TextBox
    Friend WithEvents SumKey As System.Windows.Forms.TextBox
    Friend WithEvents SumAut As System.Windows.Forms.TextBox
    Friend WithEvents SumSub As System.Windows.Forms.TextBox
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents SumTit As System.Windows.Forms.TextBox
    Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents Label16 As System.Windows.Forms.Label
    Public WithEvents Label18 As System.Windows.Forms.Label
    Public WithEvents Label17 As System.Windows.Forms.Label
    Public WithEvents FilVer As System.Windows.Forms.Label
    Public WithEvents Label19 As System.Windows.Forms.Label
    Public WithEvents FilSiz As System.Windows.Forms.Label
    Public WithEvents FilDat As System.Windows.Forms.Label
    Public WithEvents Label20 As System.Windows.Forms.Label
    Public WithEvents FilTim As System.Windows.Forms.Label
    Public WithEvents Label22 As System.Windows.Forms.Label
    Public WithEvents FilRon As System.Windows.Forms.CheckBox
    Public WithEvents FilHid As System.Windows.Forms.CheckBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents StaPag As System.Windows.Forms.TabPage
    Friend WithEvents StaLyo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents StaTot As System.Windows.Forms.TextBox
    Friend WithEvents StaRev As System.Windows.Forms.TextBox
    Friend WithEvents StaLas As System.Windows.Forms.TextBox
    Friend WithEvents StaMod As System.Windows.Forms.TextBox
    Public WithEvents Label21 As System.Windows.Forms.Label
    Public WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents StaCre As System.Windows.Forms.TextBox
    Public WithEvents Label24 As System.Windows.Forms.Label
    Public WithEvents Label25 As System.Windows.Forms.Label
    Public WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents LstCus As System.Windows.Forms.TabPage
    Friend WithEvents CusLst As System.Windows.Forms.DataGridView
    Friend WithEvents _CusNam As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents _CusVal As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents PreFrm As System.Windows.Forms.GroupBox
    Friend WithEvents NopLbl As System.Windows.Forms.Label
    Friend WithEvents PreImg As System.Windows.Forms.PictureBox
    Friend WithEvents ConMnu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents PrvCpy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrvOpn As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrvPrv As System.Windows.Forms.ToolStripMenuItem
End Class
