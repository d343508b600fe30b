<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FldLabelObj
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FldLabelObj))
        Me.BtnLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.Accept = New System.Windows.Forms.Button()
        Me.Cancel = New System.Windows.Forms.Button()
        Me.ShoHlp = New System.Windows.Forms.Button()
        Me.TplFrm = New System.Windows.Forms.GroupBox()
        Me.TplTxt = New System.Windows.Forms.TextBox()
        Me.FmtBar = New System.Windows.Forms.ToolStrip()
        Me.TbrNew = New System.Windows.Forms.ToolStripButton()
        Me.TbrOpn = New System.Windows.Forms.ToolStripButton()
        Me.TbrSav = New System.Windows.Forms.ToolStripButton()
        Me.FrmLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.ExpFrm = New System.Windows.Forms.GroupBox()
        Me.ExpTxt = New System.Windows.Forms.TextBox()
        Me.FldFrm = New System.Windows.Forms.GroupBox()
        Me.FldLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.PntLbl = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.FldPrp = New System.Windows.Forms.ComboBox()
        Me.FldIns = New System.Windows.Forms.Button()
        Me.SufStr = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.PreStr = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.CnvFac = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.FldDec = New System.Windows.Forms.ComboBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.FldFmt = New System.Windows.Forms.ComboBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.PntFmt = New System.Windows.Forms.ComboBox()
        Me.TabCon = New DotNetSupp.TabControlX()
        Me.TabOne = New System.Windows.Forms.TabPage()
        Me.LyoOne = New System.Windows.Forms.TableLayoutPanel()
        Me.ObjFrm = New System.Windows.Forms.GroupBox()
        Me.ObjLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.TypLst = New System.Windows.Forms.ListBox()
        Me.ObjRes = New System.Windows.Forms.Label()
        Me.ObjSel = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TabTwo = New System.Windows.Forms.TabPage()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TooTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.BtnLyo.SuspendLayout()
        Me.TplFrm.SuspendLayout()
        Me.FmtBar.SuspendLayout()
        Me.FrmLyo.SuspendLayout()
        Me.ExpFrm.SuspendLayout()
        Me.FldFrm.SuspendLayout()
        Me.FldLyo.SuspendLayout()
        Me.TabCon.SuspendLayout()
        Me.TabOne.SuspendLayout()
        Me.LyoOne.SuspendLayout()
        Me.ObjFrm.SuspendLayout()
        Me.ObjLyo.SuspendLayout()
        Me.TabTwo.SuspendLayout()
        Me.SuspendLayout()
        '
        'BtnLyo
        '
        Me.BtnLyo.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.BtnLyo.ColumnCount = 3
        Me.FrmLyo.SetColumnSpan(Me.BtnLyo, 2)
        Me.BtnLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.BtnLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.BtnLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.BtnLyo.Controls.Add(Me.Accept, 0, 0)
        Me.BtnLyo.Controls.Add(Me.Cancel, 1, 0)
        Me.BtnLyo.Controls.Add(Me.ShoHlp, 2, 0)
        Me.BtnLyo.Location = New System.Drawing.Point(155, 331)
        Me.BtnLyo.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.BtnLyo.Name = "BtnLyo"
        Me.BtnLyo.RowCount = 1
        Me.BtnLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.BtnLyo.Size = New System.Drawing.Size(236, 34)
        '
        'Accept
        '
        Me.Accept.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Accept.Location = New System.Drawing.Point(3, 3)
        Me.Accept.Name = "Accept"
        Me.Accept.Size = New System.Drawing.Size(72, 28)
        Me.Accept.Text = "OK"
        '
        'Cancel
        '
        Me.Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Cancel.Location = New System.Drawing.Point(81, 3)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(72, 28)
        Me.Cancel.Text = "Cancel"
        '
        'ShoHlp
        '
        Me.ShoHlp.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ShoHlp.Location = New System.Drawing.Point(159, 3)
        Me.ShoHlp.Name = "ShoHlp"
        Me.ShoHlp.Size = New System.Drawing.Size(74, 28)
        Me.ShoHlp.Text = "Help ..."
        '
        'TplFrm
        '
        Me.TplFrm.Controls.Add(Me.TplTxt)
        Me.TplFrm.Controls.Add(Me.FmtBar)
        Me.TplFrm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TplFrm.Location = New System.Drawing.Point(3, 113)
        Me.TplFrm.Name = "TplFrm"
        Me.TplFrm.Padding = New System.Windows.Forms.Padding(6)
        Me.TplFrm.Size = New System.Drawing.Size(340, 104)
        Me.TplFrm.Text = "Template"
        '
        'TplTxt
        '
        Me.TplTxt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TplTxt.Location = New System.Drawing.Point(6, 44)
        Me.TplTxt.Multiline = True
        Me.TplTxt.Name = "TplTxt"
        Me.TplTxt.Size = New System.Drawing.Size(328, 54)
        '
        'FmtBar
        '
        Me.FmtBar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.FmtBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TbrNew, Me.TbrOpn, Me.TbrSav})
        Me.FmtBar.Location = New System.Drawing.Point(6, 19)
        Me.FmtBar.Name = "FmtBar"
        Me.FmtBar.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.FmtBar.Size = New System.Drawing.Size(328, 25)
        '
        'TbrNew
        '
        Me.TbrNew.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TbrNew.Image = Global.ZalvaVio.My.Resources.Resources.NEW_DK
        Me.TbrNew.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TbrNew.Name = "TbrNew"
        Me.TbrNew.Size = New System.Drawing.Size(23, 22)
        Me.TbrNew.Tag = "NEW"
        Me.TbrNew.Text = "Clear Content"
        '
        'TbrOpn
        '
        Me.TbrOpn.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TbrOpn.Image = Global.ZalvaVio.My.Resources.Resources.OPEN_DK
        Me.TbrOpn.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TbrOpn.Name = "TbrOpn"
        Me.TbrOpn.Size = New System.Drawing.Size(23, 22)
        Me.TbrOpn.Tag = "OPEN"
        Me.TbrOpn.Text = "Open"
        '
        'TbrSav
        '
        Me.TbrSav.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TbrSav.Image = Global.ZalvaVio.My.Resources.Resources.SAVE_DK
        Me.TbrSav.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TbrSav.Name = "TbrSav"
        Me.TbrSav.Size = New System.Drawing.Size(23, 22)
        Me.TbrSav.Tag = "SAVE"
        Me.TbrSav.Text = "Save"
        '
        'FrmLyo
        '
        Me.FrmLyo.ColumnCount = 2
        Me.FrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.FrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 180.0!))
        Me.FrmLyo.Controls.Add(Me.ExpFrm, 0, 1)
        Me.FrmLyo.Controls.Add(Me.BtnLyo, 0, 2)
        Me.FrmLyo.Controls.Add(Me.FldFrm, 1, 0)
        Me.FrmLyo.Controls.Add(Me.TabCon, 0, 0)
        Me.FrmLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FrmLyo.Location = New System.Drawing.Point(3, 3)
        Me.FrmLyo.Name = "FrmLyo"
        Me.FrmLyo.RowCount = 3
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 70.0!))
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.FrmLyo.Size = New System.Drawing.Size(546, 365)
        '
        'ExpFrm
        '
        Me.FrmLyo.SetColumnSpan(Me.ExpFrm, 2)
        Me.ExpFrm.Controls.Add(Me.ExpTxt)
        Me.ExpFrm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ExpFrm.Location = New System.Drawing.Point(3, 261)
        Me.ExpFrm.Name = "ExpFrm"
        Me.ExpFrm.Padding = New System.Windows.Forms.Padding(6)
        Me.ExpFrm.Size = New System.Drawing.Size(540, 64)
        Me.ExpFrm.Text = "Current Expression"
        '
        'ExpTxt
        '
        Me.ExpTxt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ExpTxt.Location = New System.Drawing.Point(6, 19)
        Me.ExpTxt.Multiline = True
        Me.ExpTxt.Name = "ExpTxt"
        Me.ExpTxt.ReadOnly = True
        Me.ExpTxt.Size = New System.Drawing.Size(528, 39)
        '
        'FldFrm
        '
        Me.FldFrm.AutoSize = True
        Me.FldFrm.Controls.Add(Me.FldLyo)
        Me.FldFrm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FldFrm.Location = New System.Drawing.Point(369, 3)
        Me.FldFrm.Name = "FldFrm"
        Me.FldFrm.Size = New System.Drawing.Size(174, 252)
        Me.FldFrm.Text = "Field"
        '
        'FldLyo
        '
        Me.FldLyo.AutoSize = True
        Me.FldLyo.ColumnCount = 2
        Me.FldLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.FldLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.FldLyo.Controls.Add(Me.PntLbl, 0, 8)
        Me.FldLyo.Controls.Add(Me.Label12, 0, 1)
        Me.FldLyo.Controls.Add(Me.FldPrp, 1, 1)
        Me.FldLyo.Controls.Add(Me.FldIns, 0, 0)
        Me.FldLyo.Controls.Add(Me.SufStr, 1, 6)
        Me.FldLyo.Controls.Add(Me.Label18, 0, 6)
        Me.FldLyo.Controls.Add(Me.PreStr, 1, 5)
        Me.FldLyo.Controls.Add(Me.Label17, 0, 5)
        Me.FldLyo.Controls.Add(Me.CnvFac, 1, 4)
        Me.FldLyo.Controls.Add(Me.Label13, 0, 4)
        Me.FldLyo.Controls.Add(Me.FldDec, 1, 3)
        Me.FldLyo.Controls.Add(Me.Label16, 0, 3)
        Me.FldLyo.Controls.Add(Me.FldFmt, 1, 2)
        Me.FldLyo.Controls.Add(Me.Label15, 0, 2)
        Me.FldLyo.Controls.Add(Me.PntFmt, 1, 8)
        Me.FldLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FldLyo.Location = New System.Drawing.Point(3, 16)
        Me.FldLyo.Name = "FldLyo"
        Me.FldLyo.RowCount = 10
        Me.FldLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.FldLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.FldLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.FldLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.FldLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.FldLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.FldLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.FldLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 10.0!))
        Me.FldLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.FldLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.FldLyo.Size = New System.Drawing.Size(168, 233)
        '
        'PntLbl
        '
        Me.PntLbl.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.PntLbl.AutoSize = True
        Me.PntLbl.Location = New System.Drawing.Point(29, 204)
        Me.PntLbl.Margin = New System.Windows.Forms.Padding(0)
        Me.PntLbl.Name = "PntLbl"
        Me.PntLbl.Size = New System.Drawing.Size(34, 13)
        Me.PntLbl.Text = "Point:"
        Me.PntLbl.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label12
        '
        Me.Label12.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(14, 35)
        Me.Label12.Margin = New System.Windows.Forms.Padding(0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(49, 13)
        Me.Label12.Text = "Property:"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'FldPrp
        '
        Me.FldPrp.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FldPrp.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FldPrp.FormattingEnabled = True
        Me.FldPrp.Items.AddRange(New Object() {"Area", "Center", "Circumference", "Color", "Diameter", "Elevation", "Layer", "Length", "ObjectName", "Radius", "Thickness"})
        Me.FldPrp.Location = New System.Drawing.Point(66, 31)
        Me.FldPrp.Name = "FldPrp"
        Me.FldPrp.Size = New System.Drawing.Size(99, 21)
        '
        'FldIns
        '
        Me.FldIns.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FldIns.Location = New System.Drawing.Point(3, 2)
        Me.FldIns.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.FldIns.Name = "FldIns"
        Me.FldIns.Size = New System.Drawing.Size(57, 24)
        Me.FldIns.Text = "Insert"
        Me.TooTip.SetToolTip(Me.FldIns, "Insert the currentl parameters into the template.")
        '
        'SufStr
        '
        Me.SufStr.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SufStr.Location = New System.Drawing.Point(66, 164)
        Me.SufStr.Name = "SufStr"
        Me.SufStr.Size = New System.Drawing.Size(99, 20)
        '
        'Label18
        '
        Me.Label18.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(27, 167)
        Me.Label18.Margin = New System.Windows.Forms.Padding(0)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(36, 13)
        Me.Label18.Text = "Suffix:"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PreStr
        '
        Me.PreStr.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PreStr.Location = New System.Drawing.Point(66, 138)
        Me.PreStr.Name = "PreStr"
        Me.PreStr.Size = New System.Drawing.Size(99, 20)
        '
        'Label17
        '
        Me.Label17.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(27, 141)
        Me.Label17.Margin = New System.Windows.Forms.Padding(0)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(36, 13)
        Me.Label17.Text = "Prefix:"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CnvFac
        '
        Me.CnvFac.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CnvFac.Location = New System.Drawing.Point(66, 112)
        Me.CnvFac.Name = "CnvFac"
        Me.CnvFac.Size = New System.Drawing.Size(99, 20)
        '
        'Label13
        '
        Me.Label13.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(23, 115)
        Me.Label13.Margin = New System.Windows.Forms.Padding(0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(40, 13)
        Me.Label13.Text = "Factor:"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'FldDec
        '
        Me.FldDec.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FldDec.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FldDec.FormattingEnabled = True
        Me.FldDec.Location = New System.Drawing.Point(66, 85)
        Me.FldDec.Name = "FldDec"
        Me.FldDec.Size = New System.Drawing.Size(99, 21)
        '
        'Label16
        '
        Me.Label16.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(10, 89)
        Me.Label16.Margin = New System.Windows.Forms.Padding(0)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(53, 13)
        Me.Label16.Text = "Precision:"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'FldFmt
        '
        Me.FldFmt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FldFmt.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FldFmt.FormattingEnabled = True
        Me.FldFmt.Items.AddRange(New Object() {"Current", "Decimal", "Architectural", "Engineering", "Fractional", "Scientific"})
        Me.FldFmt.Location = New System.Drawing.Point(66, 58)
        Me.FldFmt.Name = "FldFmt"
        Me.FldFmt.Size = New System.Drawing.Size(99, 21)
        '
        'Label15
        '
        Me.Label15.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(21, 62)
        Me.Label15.Margin = New System.Windows.Forms.Padding(0)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(42, 13)
        Me.Label15.Text = "Format:"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PntFmt
        '
        Me.PntFmt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PntFmt.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.PntFmt.FormattingEnabled = True
        Me.PntFmt.Items.AddRange(New Object() {"X,Y,Z", "X", "Y", "X,Y", "Z", "X,Z", "Y,Z"})
        Me.PntFmt.Location = New System.Drawing.Point(66, 200)
        Me.PntFmt.Name = "PntFmt"
        Me.PntFmt.Size = New System.Drawing.Size(99, 21)
        '
        'TabCon
        '
        Me.TabCon.Controls.Add(Me.TabOne)
        Me.TabCon.Controls.Add(Me.TabTwo)
        Me.TabCon.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabCon.Location = New System.Drawing.Point(3, 3)
        Me.TabCon.Name = "TabCon"
        Me.TabCon.SelectedIndex = 0
        Me.TabCon.Size = New System.Drawing.Size(360, 252)
        '
        'TabOne
        '
        Me.TabOne.BackColor = System.Drawing.SystemColors.Control
        Me.TabOne.Controls.Add(Me.LyoOne)
        Me.TabOne.Location = New System.Drawing.Point(4, 22)
        Me.TabOne.Name = "TabOne"
        Me.TabOne.Padding = New System.Windows.Forms.Padding(3)
        Me.TabOne.Size = New System.Drawing.Size(352, 226)
        Me.TabOne.Text = "Create Mtext"
        '
        'LyoOne
        '
        Me.LyoOne.ColumnCount = 1
        Me.LyoOne.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.LyoOne.Controls.Add(Me.ObjFrm, 0, 0)
        Me.LyoOne.Controls.Add(Me.TplFrm, 0, 1)
        Me.LyoOne.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LyoOne.Location = New System.Drawing.Point(3, 3)
        Me.LyoOne.Name = "LyoOne"
        Me.LyoOne.RowCount = 2
        Me.LyoOne.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.LyoOne.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.LyoOne.Size = New System.Drawing.Size(346, 220)
        '
        'ObjFrm
        '
        Me.ObjFrm.Controls.Add(Me.ObjLyo)
        Me.ObjFrm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ObjFrm.Location = New System.Drawing.Point(3, 3)
        Me.ObjFrm.Name = "ObjFrm"
        Me.ObjFrm.Size = New System.Drawing.Size(340, 104)
        Me.ObjFrm.Text = "Objects"
        '
        'ObjLyo
        '
        Me.ObjLyo.ColumnCount = 2
        Me.ObjLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.ObjLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.ObjLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.ObjLyo.Controls.Add(Me.TypLst, 0, 2)
        Me.ObjLyo.Controls.Add(Me.ObjRes, 1, 0)
        Me.ObjLyo.Controls.Add(Me.ObjSel, 0, 0)
        Me.ObjLyo.Controls.Add(Me.Label3, 0, 1)
        Me.ObjLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ObjLyo.Location = New System.Drawing.Point(3, 16)
        Me.ObjLyo.Name = "ObjLyo"
        Me.ObjLyo.RowCount = 3
        Me.ObjLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.ObjLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.ObjLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.ObjLyo.Size = New System.Drawing.Size(334, 85)
        '
        'TypLst
        '
        Me.TypLst.BackColor = System.Drawing.SystemColors.Window
        Me.ObjLyo.SetColumnSpan(Me.TypLst, 2)
        Me.TypLst.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TypLst.Location = New System.Drawing.Point(3, 47)
        Me.TypLst.Name = "TypLst"
        Me.TypLst.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.TypLst.Size = New System.Drawing.Size(328, 35)
        Me.TypLst.Sorted = True
        '
        'ObjRes
        '
        Me.ObjRes.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.ObjRes.AutoSize = True
        Me.ObjRes.Location = New System.Drawing.Point(82, 9)
        Me.ObjRes.Name = "ObjRes"
        Me.ObjRes.Size = New System.Drawing.Size(103, 13)
        Me.ObjRes.Text = "(0) Objects Selected"
        Me.ObjRes.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ObjSel
        '
        Me.ObjSel.Location = New System.Drawing.Point(3, 3)
        Me.ObjSel.Name = "ObjSel"
        Me.ObjSel.Size = New System.Drawing.Size(64, 25)
        Me.ObjSel.Text = "< Select"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(3, 31)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(73, 13)
        Me.Label3.Text = "Object Types:"
        '
        'TabTwo
        '
        Me.TabTwo.BackColor = System.Drawing.SystemColors.Control
        Me.TabTwo.Controls.Add(Me.Label1)
        Me.TabTwo.Location = New System.Drawing.Point(4, 22)
        Me.TabTwo.Name = "TabTwo"
        Me.TabTwo.Padding = New System.Windows.Forms.Padding(3)
        Me.TabTwo.Size = New System.Drawing.Size(352, 226)
        Me.TabTwo.Text = "Update Attributes"
        '
        'Label1
        '
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label1.Location = New System.Drawing.Point(3, 3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(346, 220)
        Me.Label1.Text = "Set fields as desired in the fields to the right, then click the [OK] button to be" & _
    "gin making assignments."
        '
        'FldLabelObj
        '
        Me.AcceptButton = Me.Accept
        Me.CancelButton = Me.Cancel
        Me.ClientSize = New System.Drawing.Size(552, 371)
        Me.Controls.Add(Me.FrmLyo)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(450, 400)
        Me.Name = "FldLabelObj"
        Me.Padding = New System.Windows.Forms.Padding(3)
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ZalvaVio Label Object Fields"
        Me.BtnLyo.ResumeLayout(False)
        Me.TplFrm.ResumeLayout(False)
        Me.TplFrm.PerformLayout()
        Me.FmtBar.ResumeLayout(False)
        Me.FmtBar.PerformLayout()
        Me.FrmLyo.ResumeLayout(False)
        Me.FrmLyo.PerformLayout()
        Me.ExpFrm.ResumeLayout(False)
        Me.ExpFrm.PerformLayout()
        Me.FldFrm.ResumeLayout(False)
        Me.FldFrm.PerformLayout()
        Me.FldLyo.ResumeLayout(False)
        Me.FldLyo.PerformLayout()
        Me.TabCon.ResumeLayout(False)
        Me.TabOne.ResumeLayout(False)
        Me.LyoOne.ResumeLayout(False)
        Me.ObjFrm.ResumeLayout(False)
        Me.ObjLyo.ResumeLayout(False)
        Me.ObjLyo.PerformLayout()
        Me.TabTwo.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BtnLyo As System.Windows.Forms.TableLayoutPanel
    Public WithEvents Accept As System.Windows.Forms.Button
    Public WithEvents Cancel As System.Windows.Forms.Button
    Public WithEvents ShoHlp As System.Windows.Forms.Button
    Friend WithEvents TplFrm As System.Windows.Forms.GroupBox
    Friend WithEvents FrmLyo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents FldFrm As System.Windows.Forms.GroupBox
    Friend WithEvents FldLyo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents CnvFac As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents FldPrp As System.Windows.Forms.ComboBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents FldFmt As System.Windows.Forms.ComboBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents FldDec As System.Windows.Forms.ComboBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents PreStr As System.Windows.Forms.TextBox
    Friend WithEvents SufStr As System.Windows.Forms.TextBox
    Friend WithEvents FldIns As System.Windows.Forms.Button
    Friend WithEvents TplTxt As System.Windows.Forms.TextBox
    Friend WithEvents TooTip As System.Windows.Forms.ToolTip
    Friend WithEvents FmtBar As System.Windows.Forms.ToolStrip
    Friend WithEvents TbrNew As System.Windows.Forms.ToolStripButton
    Friend WithEvents TbrOpn As System.Windows.Forms.ToolStripButton
    Friend WithEvents TbrSav As System.Windows.Forms.ToolStripButton
    Friend WithEvents PntLbl As System.Windows.Forms.Label
    Friend WithEvents PntFmt As System.Windows.Forms.ComboBox
    Public WithEvents ObjFrm As System.Windows.Forms.GroupBox
    Friend WithEvents ObjLyo As System.Windows.Forms.TableLayoutPanel
    Public WithEvents TypLst As System.Windows.Forms.ListBox
    Public WithEvents ObjRes As System.Windows.Forms.Label
    Public WithEvents ObjSel As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TabCon As DotNetSupp.TabControlX
    Friend WithEvents TabOne As System.Windows.Forms.TabPage
    Friend WithEvents TabTwo As System.Windows.Forms.TabPage
    Friend WithEvents LyoOne As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ExpFrm As System.Windows.Forms.GroupBox
    Friend WithEvents ExpTxt As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
