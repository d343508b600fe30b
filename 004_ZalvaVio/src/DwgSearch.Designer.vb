<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DwgSearch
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DwgSearch))
        Me.SrcApp = New System.Windows.Forms.CheckBox()
        Me.SrcFrm = New System.Windows.Forms.GroupBox()
        Me.CriLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.PatMat = New System.Windows.Forms.CheckBox()
        Me.HolOnl = New System.Windows.Forms.CheckBox()
        Me.MatCas = New System.Windows.Forms.CheckBox()
        Me.SrcAll = New System.Windows.Forms.RadioButton()
        Me.SrcLbl = New System.Windows.Forms.Label()
        Me.SrcAny = New System.Windows.Forms.RadioButton()
        Me.SrcStr = New System.Windows.Forms.TextBox()
        Me.ResFrm = New System.Windows.Forms.GroupBox()
        Me.ResLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.ShoDet = New System.Windows.Forms.Button()
        Me.OpnExi = New System.Windows.Forms.CheckBox()
        Me.SrcRes = New System.Windows.Forms.ListBox()
        Me.CpyClp = New System.Windows.Forms.Button()
        Me.ObjFrm = New System.Windows.Forms.GroupBox()
        Me.ObjLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.SrcAtt = New System.Windows.Forms.CheckBox()
        Me.SrcDim = New System.Windows.Forms.CheckBox()
        Me.SrcImg = New System.Windows.Forms.CheckBox()
        Me.SrcLea = New System.Windows.Forms.CheckBox()
        Me.SrcMle = New System.Windows.Forms.CheckBox()
        Me.SrcMtx = New System.Windows.Forms.CheckBox()
        Me.SrcTxt = New System.Windows.Forms.CheckBox()
        Me.SrcTbl = New System.Windows.Forms.CheckBox()
        Me.SrcTol = New System.Windows.Forms.CheckBox()
        Me.TblFrm = New System.Windows.Forms.GroupBox()
        Me.TblLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.SrcXrf = New System.Windows.Forms.CheckBox()
        Me.SrcVue = New System.Windows.Forms.CheckBox()
        Me.SrcBlk = New System.Windows.Forms.CheckBox()
        Me.SrcUcs = New System.Windows.Forms.CheckBox()
        Me.SrcTst = New System.Windows.Forms.CheckBox()
        Me.SrcLtp = New System.Windows.Forms.CheckBox()
        Me.SrcLay = New System.Windows.Forms.CheckBox()
        Me.SrcDst = New System.Windows.Forms.CheckBox()
        Me.SrcGrp = New System.Windows.Forms.CheckBox()
        Me.SrcLyo = New System.Windows.Forms.CheckBox()
        Me.PrpFrm = New System.Windows.Forms.GroupBox()
        Me.PrpLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.SrcTit = New System.Windows.Forms.CheckBox()
        Me.SrcCus = New System.Windows.Forms.CheckBox()
        Me.SrcSub = New System.Windows.Forms.CheckBox()
        Me.SrcRev = New System.Windows.Forms.CheckBox()
        Me.SrcLsb = New System.Windows.Forms.CheckBox()
        Me.SrcCom = New System.Windows.Forms.CheckBox()
        Me.SrcKey = New System.Windows.Forms.CheckBox()
        Me.SrcAut = New System.Windows.Forms.CheckBox()
        Me.AddClr = New System.Windows.Forms.Button()
        Me.SavLst = New System.Windows.Forms.Button()
        Me.TopFrm = New System.Windows.Forms.GroupBox()
        Me.PrcGrd = New System.Windows.Forms.DataGridView()
        Me.FilCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ResCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AddLst = New System.Windows.Forms.Button()
        Me.IncSub = New System.Windows.Forms.CheckBox()
        Me.AddFil = New System.Windows.Forms.Button()
        Me.AddFol = New System.Windows.Forms.Button()
        Me.ProLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.StartStop = New System.Windows.Forms.Button()
        Me.Help = New System.Windows.Forms.Button()
        Me.Cancel = New System.Windows.Forms.Button()
        Me.FrmLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.DotBar = New System.Windows.Forms.ToolStrip()
        Me.TooDot = New System.Windows.Forms.ToolStripButton()
        Me.ConLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.SrcVpt = New System.Windows.Forms.CheckBox()
        Me.SrcFrm.SuspendLayout()
        Me.CriLyo.SuspendLayout()
        Me.ResFrm.SuspendLayout()
        Me.ResLyo.SuspendLayout()
        Me.ObjFrm.SuspendLayout()
        Me.ObjLyo.SuspendLayout()
        Me.TblFrm.SuspendLayout()
        Me.TblLyo.SuspendLayout()
        Me.PrpFrm.SuspendLayout()
        Me.PrpLyo.SuspendLayout()
        Me.TopFrm.SuspendLayout()
        Me.ProLyo.SuspendLayout()
        Me.FrmLyo.SuspendLayout()
        Me.DotBar.SuspendLayout()
        Me.ConLyo.SuspendLayout()
        Me.SuspendLayout()
        '
        'SrcApp
        '
        Me.SrcApp.AutoSize = True
        Me.SrcApp.BackColor = System.Drawing.SystemColors.Control
        Me.SrcApp.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SrcApp.Location = New System.Drawing.Point(0, 0)
        Me.SrcApp.Margin = New System.Windows.Forms.Padding(0)
        Me.SrcApp.Name = "SrcApp"
        Me.SrcApp.Size = New System.Drawing.Size(65, 17)
        Me.SrcApp.Text = "AppId"
        '
        'SrcFrm
        '
        Me.SrcFrm.AutoSize = True
        Me.SrcFrm.BackColor = System.Drawing.SystemColors.Control
        Me.FrmLyo.SetColumnSpan(Me.SrcFrm, 3)
        Me.SrcFrm.Controls.Add(Me.CriLyo)
        Me.SrcFrm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SrcFrm.Location = New System.Drawing.Point(3, 149)
        Me.SrcFrm.Name = "SrcFrm"
        Me.SrcFrm.Padding = New System.Windows.Forms.Padding(3, 3, 3, 6)
        Me.SrcFrm.Size = New System.Drawing.Size(690, 73)
        Me.SrcFrm.Text = "Search Criteria"
        '
        'CriLyo
        '
        Me.CriLyo.ColumnCount = 4
        Me.CriLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.CriLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.CriLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.CriLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.CriLyo.Controls.Add(Me.PatMat, 3, 4)
        Me.CriLyo.Controls.Add(Me.HolOnl, 3, 2)
        Me.CriLyo.Controls.Add(Me.MatCas, 3, 0)
        Me.CriLyo.Controls.Add(Me.SrcAll, 2, 3)
        Me.CriLyo.Controls.Add(Me.SrcLbl, 0, 0)
        Me.CriLyo.Controls.Add(Me.SrcAny, 2, 0)
        Me.CriLyo.Controls.Add(Me.SrcStr, 1, 0)
        Me.CriLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CriLyo.Location = New System.Drawing.Point(3, 16)
        Me.CriLyo.Name = "CriLyo"
        Me.CriLyo.RowCount = 6
        Me.CriLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.CriLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.CriLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.CriLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.CriLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.CriLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.CriLyo.Size = New System.Drawing.Size(684, 51)
        '
        'PatMat
        '
        Me.PatMat.AutoSize = True
        Me.PatMat.BackColor = System.Drawing.SystemColors.Control
        Me.PatMat.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PatMat.Location = New System.Drawing.Point(569, 32)
        Me.PatMat.Margin = New System.Windows.Forms.Padding(0)
        Me.PatMat.Name = "PatMat"
        Me.CriLyo.SetRowSpan(Me.PatMat, 2)
        Me.PatMat.Size = New System.Drawing.Size(115, 19)
        Me.PatMat.Text = "Pattern Matching"
        '
        'HolOnl
        '
        Me.HolOnl.AutoSize = True
        Me.HolOnl.BackColor = System.Drawing.SystemColors.Control
        Me.HolOnl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HolOnl.Location = New System.Drawing.Point(569, 16)
        Me.HolOnl.Margin = New System.Windows.Forms.Padding(0)
        Me.HolOnl.Name = "HolOnl"
        Me.CriLyo.SetRowSpan(Me.HolOnl, 2)
        Me.HolOnl.Size = New System.Drawing.Size(115, 16)
        Me.HolOnl.Text = "Whole Words Only"
        '
        'MatCas
        '
        Me.MatCas.AutoSize = True
        Me.MatCas.BackColor = System.Drawing.SystemColors.Control
        Me.MatCas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MatCas.Location = New System.Drawing.Point(569, 0)
        Me.MatCas.Margin = New System.Windows.Forms.Padding(0)
        Me.MatCas.Name = "MatCas"
        Me.CriLyo.SetRowSpan(Me.MatCas, 2)
        Me.MatCas.Size = New System.Drawing.Size(115, 16)
        Me.MatCas.Text = "Match Case"
        '
        'SrcAll
        '
        Me.SrcAll.AutoSize = True
        Me.SrcAll.Dock = System.Windows.Forms.DockStyle.Top
        Me.SrcAll.Location = New System.Drawing.Point(494, 27)
        Me.SrcAll.Name = "SrcAll"
        Me.CriLyo.SetRowSpan(Me.SrcAll, 3)
        Me.SrcAll.Size = New System.Drawing.Size(72, 17)
        Me.SrcAll.Text = "All Words"
        '
        'SrcLbl
        '
        Me.SrcLbl.AutoSize = True
        Me.SrcLbl.BackColor = System.Drawing.SystemColors.Control
        Me.SrcLbl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SrcLbl.Location = New System.Drawing.Point(3, 0)
        Me.SrcLbl.Name = "SrcLbl"
        Me.CriLyo.SetRowSpan(Me.SrcLbl, 6)
        Me.SrcLbl.Size = New System.Drawing.Size(48, 51)
        Me.SrcLbl.Text = "String(s):"
        Me.SrcLbl.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'SrcAny
        '
        Me.SrcAny.AutoSize = True
        Me.SrcAny.Checked = True
        Me.SrcAny.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.SrcAny.Location = New System.Drawing.Point(494, 4)
        Me.SrcAny.Name = "SrcAny"
        Me.CriLyo.SetRowSpan(Me.SrcAny, 3)
        Me.SrcAny.Size = New System.Drawing.Size(72, 17)
        Me.SrcAny.Text = "Any Word"
        '
        'SrcStr
        '
        Me.SrcStr.AcceptsReturn = True
        Me.SrcStr.BackColor = System.Drawing.SystemColors.Window
        Me.SrcStr.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.SrcStr.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SrcStr.Location = New System.Drawing.Point(57, 3)
        Me.SrcStr.MaxLength = 0
        Me.SrcStr.Multiline = True
        Me.SrcStr.Name = "SrcStr"
        Me.CriLyo.SetRowSpan(Me.SrcStr, 6)
        Me.SrcStr.Size = New System.Drawing.Size(431, 45)
        '
        'ResFrm
        '
        Me.ResFrm.BackColor = System.Drawing.SystemColors.Control
        Me.FrmLyo.SetColumnSpan(Me.ResFrm, 3)
        Me.ResFrm.Controls.Add(Me.ResLyo)
        Me.ResFrm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ResFrm.Location = New System.Drawing.Point(3, 324)
        Me.ResFrm.Name = "ResFrm"
        Me.ResFrm.Size = New System.Drawing.Size(690, 239)
        Me.ResFrm.Text = "Results List"
        '
        'ResLyo
        '
        Me.ResLyo.ColumnCount = 2
        Me.ResLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.ResLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.ResLyo.Controls.Add(Me.ShoDet, 1, 1)
        Me.ResLyo.Controls.Add(Me.OpnExi, 1, 2)
        Me.ResLyo.Controls.Add(Me.SrcRes, 0, 0)
        Me.ResLyo.Controls.Add(Me.CpyClp, 1, 0)
        Me.ResLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ResLyo.Location = New System.Drawing.Point(3, 16)
        Me.ResLyo.Name = "ResLyo"
        Me.ResLyo.RowCount = 4
        Me.ResLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.ResLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.ResLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.ResLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.ResLyo.Size = New System.Drawing.Size(684, 220)
        '
        'ShoDet
        '
        Me.ShoDet.AutoSize = True
        Me.ShoDet.BackColor = System.Drawing.SystemColors.Control
        Me.ShoDet.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ShoDet.Location = New System.Drawing.Point(551, 27)
        Me.ShoDet.Margin = New System.Windows.Forms.Padding(3, 2, 3, 1)
        Me.ShoDet.Name = "ShoDet"
        Me.ShoDet.Size = New System.Drawing.Size(130, 23)
        Me.ShoDet.Text = "Details ..."
        '
        'OpnExi
        '
        Me.OpnExi.AutoSize = True
        Me.OpnExi.BackColor = System.Drawing.SystemColors.Control
        Me.OpnExi.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OpnExi.Location = New System.Drawing.Point(551, 54)
        Me.OpnExi.Name = "OpnExi"
        Me.OpnExi.Size = New System.Drawing.Size(130, 17)
        Me.OpnExi.Text = "Open on Dialog Exit"
        Me.OpnExi.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'SrcRes
        '
        Me.SrcRes.BackColor = System.Drawing.SystemColors.Window
        Me.SrcRes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SrcRes.Location = New System.Drawing.Point(3, 3)
        Me.SrcRes.Name = "SrcRes"
        Me.ResLyo.SetRowSpan(Me.SrcRes, 4)
        Me.SrcRes.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.SrcRes.Size = New System.Drawing.Size(542, 214)
        '
        'CpyClp
        '
        Me.CpyClp.AutoSize = True
        Me.CpyClp.BackColor = System.Drawing.SystemColors.Control
        Me.CpyClp.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CpyClp.Location = New System.Drawing.Point(551, 0)
        Me.CpyClp.Margin = New System.Windows.Forms.Padding(3, 0, 3, 2)
        Me.CpyClp.Name = "CpyClp"
        Me.CpyClp.Size = New System.Drawing.Size(130, 23)
        Me.CpyClp.Text = "Copy to Clipboard"
        '
        'ObjFrm
        '
        Me.ObjFrm.AutoSize = True
        Me.ObjFrm.BackColor = System.Drawing.SystemColors.Control
        Me.ObjFrm.Controls.Add(Me.ObjLyo)
        Me.ObjFrm.Location = New System.Drawing.Point(3, 228)
        Me.ObjFrm.Name = "ObjFrm"
        Me.ObjFrm.Padding = New System.Windows.Forms.Padding(9, 3, 6, 6)
        Me.ObjFrm.Size = New System.Drawing.Size(232, 90)
        Me.ObjFrm.Text = "Search Objects"
        '
        'ObjLyo
        '
        Me.ObjLyo.AutoSize = True
        Me.ObjLyo.ColumnCount = 3
        Me.ObjLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.ObjLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.ObjLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.ObjLyo.Controls.Add(Me.SrcAtt, 0, 0)
        Me.ObjLyo.Controls.Add(Me.SrcDim, 0, 1)
        Me.ObjLyo.Controls.Add(Me.SrcImg, 0, 2)
        Me.ObjLyo.Controls.Add(Me.SrcLea, 0, 3)
        Me.ObjLyo.Controls.Add(Me.SrcMle, 1, 0)
        Me.ObjLyo.Controls.Add(Me.SrcMtx, 1, 1)
        Me.ObjLyo.Controls.Add(Me.SrcTxt, 1, 2)
        Me.ObjLyo.Controls.Add(Me.SrcTbl, 1, 3)
        Me.ObjLyo.Controls.Add(Me.SrcTol, 2, 0)
        Me.ObjLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ObjLyo.Location = New System.Drawing.Point(9, 16)
        Me.ObjLyo.Name = "ObjLyo"
        Me.ObjLyo.RowCount = 4
        Me.ObjLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.ObjLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.ObjLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.ObjLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.ObjLyo.Size = New System.Drawing.Size(217, 68)
        '
        'SrcAtt
        '
        Me.SrcAtt.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.SrcAtt.AutoSize = True
        Me.SrcAtt.BackColor = System.Drawing.SystemColors.Control
        Me.SrcAtt.Location = New System.Drawing.Point(0, 0)
        Me.SrcAtt.Margin = New System.Windows.Forms.Padding(0)
        Me.SrcAtt.Name = "SrcAtt"
        Me.SrcAtt.Size = New System.Drawing.Size(65, 17)
        Me.SrcAtt.Text = "Attribute"
        '
        'SrcDim
        '
        Me.SrcDim.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.SrcDim.AutoSize = True
        Me.SrcDim.BackColor = System.Drawing.SystemColors.Control
        Me.SrcDim.Location = New System.Drawing.Point(0, 17)
        Me.SrcDim.Margin = New System.Windows.Forms.Padding(0)
        Me.SrcDim.Name = "SrcDim"
        Me.SrcDim.Size = New System.Drawing.Size(75, 17)
        Me.SrcDim.Text = "Dimension"
        '
        'SrcImg
        '
        Me.SrcImg.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.SrcImg.AutoSize = True
        Me.SrcImg.BackColor = System.Drawing.SystemColors.Control
        Me.SrcImg.Location = New System.Drawing.Point(0, 34)
        Me.SrcImg.Margin = New System.Windows.Forms.Padding(0)
        Me.SrcImg.Name = "SrcImg"
        Me.SrcImg.Size = New System.Drawing.Size(55, 17)
        Me.SrcImg.Text = "Image"
        '
        'SrcLea
        '
        Me.SrcLea.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.SrcLea.AutoSize = True
        Me.SrcLea.BackColor = System.Drawing.SystemColors.Control
        Me.SrcLea.Location = New System.Drawing.Point(0, 51)
        Me.SrcLea.Margin = New System.Windows.Forms.Padding(0)
        Me.SrcLea.Name = "SrcLea"
        Me.SrcLea.Size = New System.Drawing.Size(59, 17)
        Me.SrcLea.Text = "Leader"
        '
        'SrcMle
        '
        Me.SrcMle.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.SrcMle.AutoSize = True
        Me.SrcMle.BackColor = System.Drawing.SystemColors.Control
        Me.SrcMle.Location = New System.Drawing.Point(75, 0)
        Me.SrcMle.Margin = New System.Windows.Forms.Padding(0)
        Me.SrcMle.Name = "SrcMle"
        Me.SrcMle.Size = New System.Drawing.Size(68, 17)
        Me.SrcMle.Text = "MLeader"
        '
        'SrcMtx
        '
        Me.SrcMtx.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.SrcMtx.AutoSize = True
        Me.SrcMtx.BackColor = System.Drawing.SystemColors.Control
        Me.SrcMtx.Location = New System.Drawing.Point(75, 17)
        Me.SrcMtx.Margin = New System.Windows.Forms.Padding(0)
        Me.SrcMtx.Name = "SrcMtx"
        Me.SrcMtx.Size = New System.Drawing.Size(52, 17)
        Me.SrcMtx.Text = "Mtext"
        '
        'SrcTxt
        '
        Me.SrcTxt.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.SrcTxt.AutoSize = True
        Me.SrcTxt.BackColor = System.Drawing.SystemColors.Control
        Me.SrcTxt.Location = New System.Drawing.Point(75, 34)
        Me.SrcTxt.Margin = New System.Windows.Forms.Padding(0)
        Me.SrcTxt.Name = "SrcTxt"
        Me.SrcTxt.Size = New System.Drawing.Size(47, 17)
        Me.SrcTxt.Text = "Text"
        '
        'SrcTbl
        '
        Me.SrcTbl.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.SrcTbl.AutoSize = True
        Me.SrcTbl.BackColor = System.Drawing.SystemColors.Control
        Me.SrcTbl.Location = New System.Drawing.Point(75, 51)
        Me.SrcTbl.Margin = New System.Windows.Forms.Padding(0)
        Me.SrcTbl.Name = "SrcTbl"
        Me.SrcTbl.Size = New System.Drawing.Size(53, 17)
        Me.SrcTbl.Text = "Table"
        '
        'SrcTol
        '
        Me.SrcTol.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.SrcTol.AutoSize = True
        Me.SrcTol.BackColor = System.Drawing.SystemColors.Control
        Me.SrcTol.Location = New System.Drawing.Point(143, 0)
        Me.SrcTol.Margin = New System.Windows.Forms.Padding(0)
        Me.SrcTol.Name = "SrcTol"
        Me.SrcTol.Size = New System.Drawing.Size(74, 17)
        Me.SrcTol.Text = "Tolerance"
        '
        'TblFrm
        '
        Me.TblFrm.AutoSize = True
        Me.TblFrm.BackColor = System.Drawing.SystemColors.Control
        Me.TblFrm.Controls.Add(Me.TblLyo)
        Me.TblFrm.Location = New System.Drawing.Point(241, 228)
        Me.TblFrm.Name = "TblFrm"
        Me.TblFrm.Padding = New System.Windows.Forms.Padding(9, 3, 6, 6)
        Me.TblFrm.Size = New System.Drawing.Size(217, 90)
        Me.TblFrm.Text = "Search Tables"
        '
        'TblLyo
        '
        Me.TblLyo.AutoSize = True
        Me.TblLyo.ColumnCount = 3
        Me.TblLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TblLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TblLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TblLyo.Controls.Add(Me.SrcVpt, 2, 2)
        Me.TblLyo.Controls.Add(Me.SrcApp, 0, 0)
        Me.TblLyo.Controls.Add(Me.SrcXrf, 2, 3)
        Me.TblLyo.Controls.Add(Me.SrcVue, 2, 1)
        Me.TblLyo.Controls.Add(Me.SrcBlk, 0, 1)
        Me.TblLyo.Controls.Add(Me.SrcUcs, 2, 0)
        Me.TblLyo.Controls.Add(Me.SrcTst, 1, 3)
        Me.TblLyo.Controls.Add(Me.SrcLtp, 1, 2)
        Me.TblLyo.Controls.Add(Me.SrcLay, 1, 0)
        Me.TblLyo.Controls.Add(Me.SrcDst, 0, 2)
        Me.TblLyo.Controls.Add(Me.SrcGrp, 0, 3)
        Me.TblLyo.Controls.Add(Me.SrcLyo, 1, 1)
        Me.TblLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TblLyo.Location = New System.Drawing.Point(9, 16)
        Me.TblLyo.Name = "TblLyo"
        Me.TblLyo.RowCount = 4
        Me.TblLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TblLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TblLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TblLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TblLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TblLyo.Size = New System.Drawing.Size(202, 68)
        '
        'SrcXrf
        '
        Me.SrcXrf.AutoSize = True
        Me.SrcXrf.BackColor = System.Drawing.SystemColors.Control
        Me.SrcXrf.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SrcXrf.Location = New System.Drawing.Point(135, 51)
        Me.SrcXrf.Margin = New System.Windows.Forms.Padding(0)
        Me.SrcXrf.Name = "SrcXrf"
        Me.SrcXrf.Size = New System.Drawing.Size(67, 17)
        Me.SrcXrf.Text = "Xref"
        '
        'SrcVue
        '
        Me.SrcVue.AutoSize = True
        Me.SrcVue.BackColor = System.Drawing.SystemColors.Control
        Me.SrcVue.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SrcVue.Location = New System.Drawing.Point(135, 17)
        Me.SrcVue.Margin = New System.Windows.Forms.Padding(0)
        Me.SrcVue.Name = "SrcVue"
        Me.SrcVue.Size = New System.Drawing.Size(67, 17)
        Me.SrcVue.Text = "View"
        '
        'SrcBlk
        '
        Me.SrcBlk.AutoSize = True
        Me.SrcBlk.BackColor = System.Drawing.SystemColors.Control
        Me.SrcBlk.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SrcBlk.Location = New System.Drawing.Point(0, 17)
        Me.SrcBlk.Margin = New System.Windows.Forms.Padding(0)
        Me.SrcBlk.Name = "SrcBlk"
        Me.SrcBlk.Size = New System.Drawing.Size(65, 17)
        Me.SrcBlk.Text = "Block"
        '
        'SrcUcs
        '
        Me.SrcUcs.AutoSize = True
        Me.SrcUcs.BackColor = System.Drawing.SystemColors.Control
        Me.SrcUcs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SrcUcs.Location = New System.Drawing.Point(135, 0)
        Me.SrcUcs.Margin = New System.Windows.Forms.Padding(0)
        Me.SrcUcs.Name = "SrcUcs"
        Me.SrcUcs.Size = New System.Drawing.Size(67, 17)
        Me.SrcUcs.Text = "UCS"
        '
        'SrcTst
        '
        Me.SrcTst.AutoSize = True
        Me.SrcTst.BackColor = System.Drawing.SystemColors.Control
        Me.SrcTst.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SrcTst.Location = New System.Drawing.Point(65, 51)
        Me.SrcTst.Margin = New System.Windows.Forms.Padding(0)
        Me.SrcTst.Name = "SrcTst"
        Me.SrcTst.Size = New System.Drawing.Size(70, 17)
        Me.SrcTst.Text = "TextStyle"
        '
        'SrcLtp
        '
        Me.SrcLtp.AutoSize = True
        Me.SrcLtp.BackColor = System.Drawing.SystemColors.Control
        Me.SrcLtp.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SrcLtp.Location = New System.Drawing.Point(65, 34)
        Me.SrcLtp.Margin = New System.Windows.Forms.Padding(0)
        Me.SrcLtp.Name = "SrcLtp"
        Me.SrcLtp.Size = New System.Drawing.Size(70, 17)
        Me.SrcLtp.Text = "Linetype"
        '
        'SrcLay
        '
        Me.SrcLay.AutoSize = True
        Me.SrcLay.BackColor = System.Drawing.SystemColors.Control
        Me.SrcLay.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SrcLay.Location = New System.Drawing.Point(65, 0)
        Me.SrcLay.Margin = New System.Windows.Forms.Padding(0)
        Me.SrcLay.Name = "SrcLay"
        Me.SrcLay.Size = New System.Drawing.Size(70, 17)
        Me.SrcLay.Text = "Layer"
        '
        'SrcDst
        '
        Me.SrcDst.AutoSize = True
        Me.SrcDst.BackColor = System.Drawing.SystemColors.Control
        Me.SrcDst.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SrcDst.Location = New System.Drawing.Point(0, 34)
        Me.SrcDst.Margin = New System.Windows.Forms.Padding(0)
        Me.SrcDst.Name = "SrcDst"
        Me.SrcDst.Size = New System.Drawing.Size(65, 17)
        Me.SrcDst.Text = "Dimstyle"
        '
        'SrcGrp
        '
        Me.SrcGrp.AutoSize = True
        Me.SrcGrp.BackColor = System.Drawing.SystemColors.Control
        Me.SrcGrp.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SrcGrp.Location = New System.Drawing.Point(0, 51)
        Me.SrcGrp.Margin = New System.Windows.Forms.Padding(0)
        Me.SrcGrp.Name = "SrcGrp"
        Me.SrcGrp.Size = New System.Drawing.Size(65, 17)
        Me.SrcGrp.Text = "Group"
        '
        'SrcLyo
        '
        Me.SrcLyo.AutoSize = True
        Me.SrcLyo.BackColor = System.Drawing.SystemColors.Control
        Me.SrcLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SrcLyo.Location = New System.Drawing.Point(65, 17)
        Me.SrcLyo.Margin = New System.Windows.Forms.Padding(0)
        Me.SrcLyo.Name = "SrcLyo"
        Me.SrcLyo.Size = New System.Drawing.Size(70, 17)
        Me.SrcLyo.Text = "Layout"
        '
        'PrpFrm
        '
        Me.PrpFrm.AutoSize = True
        Me.PrpFrm.BackColor = System.Drawing.SystemColors.Control
        Me.PrpFrm.Controls.Add(Me.PrpLyo)
        Me.PrpFrm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PrpFrm.Location = New System.Drawing.Point(464, 228)
        Me.PrpFrm.Name = "PrpFrm"
        Me.PrpFrm.Padding = New System.Windows.Forms.Padding(9, 3, 6, 6)
        Me.PrpFrm.Size = New System.Drawing.Size(229, 90)
        Me.PrpFrm.Text = "Search Properties"
        '
        'PrpLyo
        '
        Me.PrpLyo.AutoSize = True
        Me.PrpLyo.ColumnCount = 2
        Me.PrpLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.PrpLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.PrpLyo.Controls.Add(Me.SrcTit, 0, 0)
        Me.PrpLyo.Controls.Add(Me.SrcCus, 1, 3)
        Me.PrpLyo.Controls.Add(Me.SrcSub, 0, 1)
        Me.PrpLyo.Controls.Add(Me.SrcRev, 1, 2)
        Me.PrpLyo.Controls.Add(Me.SrcLsb, 1, 1)
        Me.PrpLyo.Controls.Add(Me.SrcCom, 1, 0)
        Me.PrpLyo.Controls.Add(Me.SrcKey, 0, 3)
        Me.PrpLyo.Controls.Add(Me.SrcAut, 0, 2)
        Me.PrpLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PrpLyo.Location = New System.Drawing.Point(9, 16)
        Me.PrpLyo.Name = "PrpLyo"
        Me.PrpLyo.RowCount = 4
        Me.PrpLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.PrpLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.PrpLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.PrpLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.PrpLyo.Size = New System.Drawing.Size(214, 68)
        '
        'SrcTit
        '
        Me.SrcTit.AutoSize = True
        Me.SrcTit.BackColor = System.Drawing.SystemColors.Control
        Me.SrcTit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SrcTit.Location = New System.Drawing.Point(0, 0)
        Me.SrcTit.Margin = New System.Windows.Forms.Padding(0)
        Me.SrcTit.Name = "SrcTit"
        Me.SrcTit.Size = New System.Drawing.Size(67, 17)
        Me.SrcTit.Text = "Title"
        '
        'SrcCus
        '
        Me.SrcCus.AutoSize = True
        Me.SrcCus.BackColor = System.Drawing.SystemColors.Control
        Me.SrcCus.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SrcCus.Location = New System.Drawing.Point(67, 51)
        Me.SrcCus.Margin = New System.Windows.Forms.Padding(0)
        Me.SrcCus.Name = "SrcCus"
        Me.SrcCus.Size = New System.Drawing.Size(147, 17)
        Me.SrcCus.Text = "Custom"
        '
        'SrcSub
        '
        Me.SrcSub.AutoSize = True
        Me.SrcSub.BackColor = System.Drawing.SystemColors.Control
        Me.SrcSub.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SrcSub.Location = New System.Drawing.Point(0, 17)
        Me.SrcSub.Margin = New System.Windows.Forms.Padding(0)
        Me.SrcSub.Name = "SrcSub"
        Me.SrcSub.Size = New System.Drawing.Size(67, 17)
        Me.SrcSub.Text = "Subject"
        '
        'SrcRev
        '
        Me.SrcRev.AutoSize = True
        Me.SrcRev.BackColor = System.Drawing.SystemColors.Control
        Me.SrcRev.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SrcRev.Location = New System.Drawing.Point(67, 34)
        Me.SrcRev.Margin = New System.Windows.Forms.Padding(0)
        Me.SrcRev.Name = "SrcRev"
        Me.SrcRev.Size = New System.Drawing.Size(147, 17)
        Me.SrcRev.Text = "Revision"
        '
        'SrcLsb
        '
        Me.SrcLsb.AutoSize = True
        Me.SrcLsb.BackColor = System.Drawing.SystemColors.Control
        Me.SrcLsb.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SrcLsb.Location = New System.Drawing.Point(67, 17)
        Me.SrcLsb.Margin = New System.Windows.Forms.Padding(0)
        Me.SrcLsb.Name = "SrcLsb"
        Me.SrcLsb.Size = New System.Drawing.Size(147, 17)
        Me.SrcLsb.Text = "LastSaveBy"
        '
        'SrcCom
        '
        Me.SrcCom.AutoSize = True
        Me.SrcCom.BackColor = System.Drawing.SystemColors.Control
        Me.SrcCom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SrcCom.Location = New System.Drawing.Point(67, 0)
        Me.SrcCom.Margin = New System.Windows.Forms.Padding(0)
        Me.SrcCom.Name = "SrcCom"
        Me.SrcCom.Size = New System.Drawing.Size(147, 17)
        Me.SrcCom.Text = "Comments"
        '
        'SrcKey
        '
        Me.SrcKey.AutoSize = True
        Me.SrcKey.BackColor = System.Drawing.SystemColors.Control
        Me.SrcKey.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SrcKey.Location = New System.Drawing.Point(0, 51)
        Me.SrcKey.Margin = New System.Windows.Forms.Padding(0)
        Me.SrcKey.Name = "SrcKey"
        Me.SrcKey.Size = New System.Drawing.Size(67, 17)
        Me.SrcKey.Text = "Keyword"
        '
        'SrcAut
        '
        Me.SrcAut.AutoSize = True
        Me.SrcAut.BackColor = System.Drawing.SystemColors.Control
        Me.SrcAut.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SrcAut.Location = New System.Drawing.Point(0, 34)
        Me.SrcAut.Margin = New System.Windows.Forms.Padding(0)
        Me.SrcAut.Name = "SrcAut"
        Me.SrcAut.Size = New System.Drawing.Size(67, 17)
        Me.SrcAut.Text = "Author"
        '
        'AddClr
        '
        Me.AddClr.AutoSize = True
        Me.AddClr.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AddClr.Location = New System.Drawing.Point(3, 0)
        Me.AddClr.Margin = New System.Windows.Forms.Padding(3, 0, 3, 1)
        Me.AddClr.Name = "AddClr"
        Me.AddClr.Size = New System.Drawing.Size(84, 23)
        Me.AddClr.Text = "Clear"
        '
        'SavLst
        '
        Me.SavLst.AutoSize = True
        Me.SavLst.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SavLst.Location = New System.Drawing.Point(3, 119)
        Me.SavLst.Margin = New System.Windows.Forms.Padding(3, 1, 3, 3)
        Me.SavLst.Name = "SavLst"
        Me.SavLst.Size = New System.Drawing.Size(84, 24)
        Me.SavLst.Text = "Save List ..."
        '
        'TopFrm
        '
        Me.TopFrm.AutoSize = True
        Me.FrmLyo.SetColumnSpan(Me.TopFrm, 3)
        Me.TopFrm.Controls.Add(Me.PrcGrd)
        Me.TopFrm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TopFrm.Location = New System.Drawing.Point(3, 3)
        Me.TopFrm.Name = "TopFrm"
        Me.TopFrm.Padding = New System.Windows.Forms.Padding(6)
        Me.TopFrm.Size = New System.Drawing.Size(690, 140)
        Me.TopFrm.Text = "Process Files"
        '
        'PrcGrd
        '
        Me.PrcGrd.AllowDrop = True
        Me.PrcGrd.AllowUserToAddRows = False
        Me.PrcGrd.AllowUserToDeleteRows = False
        Me.PrcGrd.AllowUserToResizeRows = False
        Me.PrcGrd.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.PrcGrd.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PrcGrd.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.PrcGrd.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.FilCol, Me.ResCol})
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.PrcGrd.DefaultCellStyle = DataGridViewCellStyle1
        Me.PrcGrd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PrcGrd.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.PrcGrd.Location = New System.Drawing.Point(6, 19)
        Me.PrcGrd.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.PrcGrd.MultiSelect = False
        Me.PrcGrd.Name = "PrcGrd"
        Me.PrcGrd.ReadOnly = True
        Me.PrcGrd.RowHeadersVisible = False
        Me.PrcGrd.RowHeadersWidth = 18
        Me.PrcGrd.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.PrcGrd.Size = New System.Drawing.Size(678, 115)
        '
        'FilCol
        '
        Me.FilCol.FillWeight = 199.2745!
        Me.FilCol.HeaderText = "File Name"
        Me.FilCol.Name = "FilCol"
        Me.FilCol.ReadOnly = True
        '
        'ResCol
        '
        Me.ResCol.FillWeight = 116.0657!
        Me.ResCol.HeaderText = "Results"
        Me.ResCol.Name = "ResCol"
        Me.ResCol.ReadOnly = True
        '
        'AddLst
        '
        Me.AddLst.AutoSize = True
        Me.AddLst.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AddLst.Location = New System.Drawing.Point(3, 50)
        Me.AddLst.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.AddLst.Name = "AddLst"
        Me.AddLst.Size = New System.Drawing.Size(84, 23)
        Me.AddLst.Text = "Add List ..."
        '
        'IncSub
        '
        Me.IncSub.AutoSize = True
        Me.IncSub.Dock = System.Windows.Forms.DockStyle.Fill
        Me.IncSub.Location = New System.Drawing.Point(3, 100)
        Me.IncSub.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.IncSub.Name = "IncSub"
        Me.IncSub.Size = New System.Drawing.Size(84, 17)
        Me.IncSub.Text = "Subfolders"
        '
        'AddFil
        '
        Me.AddFil.AutoSize = True
        Me.AddFil.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AddFil.Location = New System.Drawing.Point(3, 25)
        Me.AddFil.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.AddFil.Name = "AddFil"
        Me.AddFil.Size = New System.Drawing.Size(84, 23)
        Me.AddFil.Text = "Add Files ..."
        '
        'AddFol
        '
        Me.AddFol.AutoSize = True
        Me.AddFol.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AddFol.Location = New System.Drawing.Point(3, 75)
        Me.AddFol.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.AddFol.Name = "AddFol"
        Me.AddFol.Size = New System.Drawing.Size(84, 23)
        Me.AddFol.Text = "Add Folder ..."
        '
        'ProLyo
        '
        Me.ProLyo.AutoSize = True
        Me.ProLyo.ColumnCount = 1
        Me.ProLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.ProLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 9.0!))
        Me.ProLyo.Controls.Add(Me.StartStop, 0, 0)
        Me.ProLyo.Controls.Add(Me.Help, 0, 1)
        Me.ProLyo.Controls.Add(Me.Cancel, 0, 2)
        Me.ProLyo.Location = New System.Drawing.Point(696, 146)
        Me.ProLyo.Margin = New System.Windows.Forms.Padding(0)
        Me.ProLyo.Name = "ProLyo"
        Me.ProLyo.RowCount = 4
        Me.FrmLyo.SetRowSpan(Me.ProLyo, 2)
        Me.ProLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.ProLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.ProLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.ProLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.ProLyo.Size = New System.Drawing.Size(84, 78)
        '
        'StartStop
        '
        Me.StartStop.AutoSize = True
        Me.StartStop.Dock = System.Windows.Forms.DockStyle.Fill
        Me.StartStop.Location = New System.Drawing.Point(3, 2)
        Me.StartStop.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.StartStop.Name = "StartStop"
        Me.StartStop.Size = New System.Drawing.Size(78, 23)
        Me.StartStop.Text = "Start"
        '
        'Help
        '
        Me.Help.AutoSize = True
        Me.Help.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Help.Location = New System.Drawing.Point(3, 29)
        Me.Help.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Help.Name = "Help"
        Me.Help.Size = New System.Drawing.Size(78, 23)
        Me.Help.Text = "Help"
        '
        'Cancel
        '
        Me.Cancel.AutoSize = True
        Me.Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Cancel.Location = New System.Drawing.Point(3, 55)
        Me.Cancel.Margin = New System.Windows.Forms.Padding(3, 1, 3, 0)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(78, 23)
        Me.Cancel.Text = "Exit"
        '
        'FrmLyo
        '
        Me.FrmLyo.AutoSize = True
        Me.FrmLyo.ColumnCount = 4
        Me.FrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.FrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.FrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.FrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.FrmLyo.Controls.Add(Me.DotBar, 3, 3)
        Me.FrmLyo.Controls.Add(Me.ConLyo, 3, 0)
        Me.FrmLyo.Controls.Add(Me.ProLyo, 3, 1)
        Me.FrmLyo.Controls.Add(Me.ResFrm, 0, 3)
        Me.FrmLyo.Controls.Add(Me.PrpFrm, 2, 2)
        Me.FrmLyo.Controls.Add(Me.TblFrm, 1, 2)
        Me.FrmLyo.Controls.Add(Me.ObjFrm, 0, 2)
        Me.FrmLyo.Controls.Add(Me.SrcFrm, 0, 1)
        Me.FrmLyo.Controls.Add(Me.TopFrm, 0, 0)
        Me.FrmLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FrmLyo.Location = New System.Drawing.Point(2, 2)
        Me.FrmLyo.Name = "FrmLyo"
        Me.FrmLyo.RowCount = 4
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 79.0!))
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.FrmLyo.Size = New System.Drawing.Size(786, 566)
        '
        'DotBar
        '
        Me.DotBar.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.DotBar.Dock = System.Windows.Forms.DockStyle.None
        Me.DotBar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.DotBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TooDot})
        Me.DotBar.Location = New System.Drawing.Point(706, 321)
        Me.DotBar.Name = "DotBar"
        Me.DotBar.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.DotBar.Size = New System.Drawing.Size(70, 25)
        '
        'TooDot
        '
        Me.TooDot.Image = CType(resources.GetObject("TooDot.Image"), System.Drawing.Image)
        Me.TooDot.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TooDot.Margin = New System.Windows.Forms.Padding(0)
        Me.TooDot.Name = "TooDot"
        Me.TooDot.Size = New System.Drawing.Size(67, 25)
        Me.TooDot.Text = "AlreMex"
        Me.TooDot.ToolTipText = "Redefining AutoCAD Productivity"
        '
        'ConLyo
        '
        Me.ConLyo.AutoSize = True
        Me.ConLyo.ColumnCount = 1
        Me.ConLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.ConLyo.Controls.Add(Me.SavLst, 0, 5)
        Me.ConLyo.Controls.Add(Me.AddClr, 0, 0)
        Me.ConLyo.Controls.Add(Me.IncSub, 0, 4)
        Me.ConLyo.Controls.Add(Me.AddLst, 0, 2)
        Me.ConLyo.Controls.Add(Me.AddFol, 0, 3)
        Me.ConLyo.Controls.Add(Me.AddFil, 0, 1)
        Me.ConLyo.Location = New System.Drawing.Point(696, 0)
        Me.ConLyo.Margin = New System.Windows.Forms.Padding(0)
        Me.ConLyo.Name = "ConLyo"
        Me.ConLyo.RowCount = 6
        Me.ConLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.ConLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.ConLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.ConLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.ConLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.ConLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.ConLyo.Size = New System.Drawing.Size(90, 146)
        '
        'SrcVpt
        '
        Me.SrcVpt.AutoSize = True
        Me.SrcVpt.BackColor = System.Drawing.SystemColors.Control
        Me.SrcVpt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SrcVpt.Location = New System.Drawing.Point(135, 34)
        Me.SrcVpt.Margin = New System.Windows.Forms.Padding(0)
        Me.SrcVpt.Name = "SrcVpt"
        Me.SrcVpt.Size = New System.Drawing.Size(67, 17)
        Me.SrcVpt.Text = "Viewport"
        '
        'DwgSearch
        '
        Me.AcceptButton = Me.StartStop
        Me.AutoSize = True
        Me.CancelButton = Me.Cancel
        Me.ClientSize = New System.Drawing.Size(790, 570)
        Me.Controls.Add(Me.FrmLyo)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(640, 480)
        Me.Name = "DwgSearch"
        Me.Padding = New System.Windows.Forms.Padding(2)
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ZalvaVio Drawing Search"
        Me.SrcFrm.ResumeLayout(False)
        Me.CriLyo.ResumeLayout(False)
        Me.CriLyo.PerformLayout()
        Me.ResFrm.ResumeLayout(False)
        Me.ResLyo.ResumeLayout(False)
        Me.ResLyo.PerformLayout()
        Me.ObjFrm.ResumeLayout(False)
        Me.ObjFrm.PerformLayout()
        Me.ObjLyo.ResumeLayout(False)
        Me.ObjLyo.PerformLayout()
        Me.TblFrm.ResumeLayout(False)
        Me.TblFrm.PerformLayout()
        Me.TblLyo.ResumeLayout(False)
        Me.TblLyo.PerformLayout()
        Me.PrpFrm.ResumeLayout(False)
        Me.PrpFrm.PerformLayout()
        Me.PrpLyo.ResumeLayout(False)
        Me.PrpLyo.PerformLayout()
        Me.TopFrm.ResumeLayout(False)
        Me.ProLyo.ResumeLayout(False)
        Me.ProLyo.PerformLayout()
        Me.FrmLyo.ResumeLayout(False)
        Me.FrmLyo.PerformLayout()
        Me.DotBar.ResumeLayout(False)
        Me.DotBar.PerformLayout()
        Me.ConLyo.ResumeLayout(False)
        Me.ConLyo.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents SrcApp As System.Windows.Forms.CheckBox
    Public WithEvents SrcFrm As System.Windows.Forms.GroupBox
    Public WithEvents ResFrm As System.Windows.Forms.GroupBox
    Public WithEvents CpyClp As System.Windows.Forms.Button
    Public WithEvents OpnExi As System.Windows.Forms.CheckBox
    Public WithEvents ShoDet As System.Windows.Forms.Button
    Public WithEvents SrcRes As System.Windows.Forms.ListBox
    Public WithEvents ObjFrm As System.Windows.Forms.GroupBox
    Friend WithEvents ObjLyo As System.Windows.Forms.TableLayoutPanel
    Public WithEvents SrcTxt As System.Windows.Forms.CheckBox
    Public WithEvents SrcImg As System.Windows.Forms.CheckBox
    Public WithEvents SrcTbl As System.Windows.Forms.CheckBox
    Public WithEvents SrcTol As System.Windows.Forms.CheckBox
    Public WithEvents SrcMtx As System.Windows.Forms.CheckBox
    Public WithEvents SrcLea As System.Windows.Forms.CheckBox
    Public WithEvents SrcDim As System.Windows.Forms.CheckBox
    Public WithEvents SrcAtt As System.Windows.Forms.CheckBox
    Public WithEvents TblFrm As System.Windows.Forms.GroupBox
    Friend WithEvents TblLyo As System.Windows.Forms.TableLayoutPanel
    Public WithEvents SrcXrf As System.Windows.Forms.CheckBox
    Public WithEvents SrcVue As System.Windows.Forms.CheckBox
    Public WithEvents SrcBlk As System.Windows.Forms.CheckBox
    Public WithEvents SrcUcs As System.Windows.Forms.CheckBox
    Public WithEvents SrcTst As System.Windows.Forms.CheckBox
    Public WithEvents SrcLtp As System.Windows.Forms.CheckBox
    Public WithEvents SrcLay As System.Windows.Forms.CheckBox
    Public WithEvents SrcDst As System.Windows.Forms.CheckBox
    Public WithEvents SrcGrp As System.Windows.Forms.CheckBox
    Public WithEvents SrcLyo As System.Windows.Forms.CheckBox
    Public WithEvents PrpFrm As System.Windows.Forms.GroupBox
    Friend WithEvents PrpLyo As System.Windows.Forms.TableLayoutPanel
    Public WithEvents SrcTit As System.Windows.Forms.CheckBox
    Public WithEvents SrcCus As System.Windows.Forms.CheckBox
    Public WithEvents SrcSub As System.Windows.Forms.CheckBox
    Public WithEvents SrcRev As System.Windows.Forms.CheckBox
    Public WithEvents SrcLsb As System.Windows.Forms.CheckBox
    Public WithEvents SrcCom As System.Windows.Forms.CheckBox
    Public WithEvents SrcKey As System.Windows.Forms.CheckBox
    Public WithEvents SrcAut As System.Windows.Forms.CheckBox
    Friend WithEvents AddClr As System.Windows.Forms.Button
    Friend WithEvents SavLst As System.Windows.Forms.Button
    Friend WithEvents AddLst As System.Windows.Forms.Button
    Friend WithEvents IncSub As System.Windows.Forms.CheckBox
    Friend WithEvents AddFil As System.Windows.Forms.Button
    Friend WithEvents AddFol As System.Windows.Forms.Button
    Friend WithEvents TopFrm As System.Windows.Forms.GroupBox
    Friend WithEvents FrmLyo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ProLyo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents StartStop As System.Windows.Forms.Button
    Friend WithEvents Help As System.Windows.Forms.Button
    Friend WithEvents Cancel As System.Windows.Forms.Button
    Friend WithEvents ResLyo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents PrcGrd As System.Windows.Forms.DataGridView
    Friend WithEvents ConLyo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents CriLyo As System.Windows.Forms.TableLayoutPanel
    Public WithEvents PatMat As System.Windows.Forms.CheckBox
    Public WithEvents HolOnl As System.Windows.Forms.CheckBox
    Public WithEvents MatCas As System.Windows.Forms.CheckBox
    Friend WithEvents SrcAll As System.Windows.Forms.RadioButton
    Public WithEvents SrcLbl As System.Windows.Forms.Label
    Friend WithEvents SrcAny As System.Windows.Forms.RadioButton
    Public WithEvents SrcStr As System.Windows.Forms.TextBox
    Public WithEvents SrcMle As System.Windows.Forms.CheckBox
    Friend WithEvents FilCol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ResCol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DotBar As System.Windows.Forms.ToolStrip
    Friend WithEvents TooDot As System.Windows.Forms.ToolStripButton
    Public WithEvents SrcVpt As System.Windows.Forms.CheckBox

End Class
