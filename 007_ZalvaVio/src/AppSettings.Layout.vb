Imports DotNetSupp

''' <summary>
''' The settings dialog's controls, made and laid out: one tab page per
''' section, each a table of group boxes, and the OK, Cancel and Help buttons below. The compiler's
''' constructor of this DesignerGenerated form calls it.
''' </summary>
Partial Public Class AppSettings
    Inherits System.Windows.Forms.Form

    Private Sub InitializeComponent()
        Me.SuspendLayout()

        'General page: start, HTML output, data handling, import filter, data links
        Me.DwgLsp = New CheckBox With {.Name = "DwgLsp", .Text = "Load the drawing's lisp file on open", .AutoSize = True}
        Me.LodQks = New CheckBox With {.Name = "LodQks", .Text = "Load QuickKeys at start", .AutoSize = True}
        Me.StaLyo = New TableLayoutPanel With {.Name = "StaLyo"}
        Place(Me.StaLyo, 1, Me.DwgLsp, Me.LodQks)
        Me.StaFrm = New GroupBox With {.Name = "StaFrm"}
        Frame(Me.StaFrm, "Start", Me.StaLyo)

        Me.Label1 = New Label With {.Name = "Label1", .Text = "Font:", .AutoSize = True}
        Me.HtmFnt = New ComboBox With {.Name = "HtmFnt", .Width = 180}
        Me.Label2 = New Label With {.Name = "Label2", .Text = "Size:", .AutoSize = True}
        Me.HtmSiz = New ComboBox With {.Name = "HtmSiz", .DropDownStyle = ComboBoxStyle.DropDownList}
        Me.HtmSiz.Items.AddRange(New Object() {"1 (8 pt)", "2 (10 pt)", "3 (12 pt)", "4 (14 pt)", "5 (18 pt)", "6 (24 pt)", "7 (36 pt)"})
        Me.Label4 = New Label With {.Name = "Label4", .Text = "Cell padding:", .AutoSize = True}
        Me.HtmPad = New ComboBox With {.Name = "HtmPad", .DropDownStyle = ComboBoxStyle.DropDownList}
        For Pad As Integer = 0 To 20
            Me.HtmPad.Items.Add(CStr(Pad))
        Next
        Me.Label18 = New Label With {.Name = "Label18", .Text = "Image width:", .AutoSize = True}
        Me.HtmImg = New NumericUpDown With {.Name = "HtmImg", .DecimalPlaces = 2, .Increment = 0.1D, .Minimum = 0.1D, .Maximum = 10D, .Value = 1D}
        Me.HtmBrd = New CheckBox With {.Name = "HtmBrd", .Text = "Table border", .AutoSize = True}
        Me.HtmLyo = New TableLayoutPanel With {.Name = "HtmLyo"}
        Place(Me.HtmLyo, 2, Me.Label1, Me.HtmFnt, Me.Label2, Me.HtmSiz, Me.Label4, Me.HtmPad, Me.Label18, Me.HtmImg, Me.HtmBrd)
        Me.HtmFrm = New GroupBox With {.Name = "HtmFrm"}
        Frame(Me.HtmFrm, "HTML Output", Me.HtmLyo)

        Me.IntDat = New CheckBox With {.Name = "IntDat", .Text = "Use internal data", .AutoSize = True}
        Me.Label5 = New Label With {.Name = "Label5", .Text = "CSV field separator:", .AutoSize = True}
        Me.CsvChr = New TextBox With {.Name = "CsvChr", .Width = 40}
        Me.IntLyo = New TableLayoutPanel With {.Name = "IntLyo"}
        Place(Me.IntLyo, 3, Me.IntDat, Me.Label5, Me.CsvChr)
        Me.IntFrm = New GroupBox With {.Name = "IntFrm"}
        Frame(Me.IntFrm, "Data Handling", Me.IntLyo)

        Me.FltCpy = New RadioButton With {.Name = "FltCpy", .Text = "Copy", .AutoSize = True}
        Me.FltDro = New RadioButton With {.Name = "FltDro", .Text = "Drop", .AutoSize = True}
        Me.FltRec = New RadioButton With {.Name = "FltRec", .Text = "Replace", .AutoSize = True}
        Me.FltLyo = New TableLayoutPanel With {.Name = "FltLyo"}
        Place(Me.FltLyo, 3, Me.FltCpy, Me.FltDro, Me.FltRec)
        Me.FltFrm = New GroupBox With {.Name = "FltFrm"}
        Frame(Me.FltFrm, "Import Filter Characters", Me.FltLyo)

        Me.Label16 = New Label With {.Name = "Label16", .Text = "New links:", .AutoSize = True}
        Me.LnkLok = New CheckBox With {.Name = "LnkLok", .Text = "Locked", .AutoSize = True}
        Me.LnkRel = New CheckBox With {.Name = "LnkRel", .Text = "Released", .AutoSize = True}
        Me.LnkUpd = New CheckBox With {.Name = "LnkUpd", .Text = "Updatable", .AutoSize = True}
        Me.DatLyo = New TableLayoutPanel With {.Name = "DatLyo"}
        Place(Me.DatLyo, 4, Me.Label16, Me.LnkLok, Me.LnkRel, Me.LnkUpd)
        Me.DatFrm = New GroupBox With {.Name = "DatFrm"}
        Frame(Me.DatFrm, "Dynamic Data Links", Me.DatLyo)

        Me.GenPan = New TableLayoutPanel With {.Name = "GenPan"}
        Place(Me.GenPan, 1, Me.StaFrm, Me.HtmFrm, Me.IntFrm, Me.FltFrm, Me.DatFrm)
        Me.PagGeneral = New TabPage With {.Name = "PagGeneral"}
        Page(Me.PagGeneral, "General", Me.GenPan)

        'Block page: insertion values, wipeout image
        Me.BlockPrompt = New CheckBox With {.Name = "BlockPrompt", .Text = "Prompt for insertion values", .AutoSize = True}
        Me.Label7 = New Label With {.Name = "Label7", .Text = "X scale:", .AutoSize = True}
        Me.BlkHor = New TextBox With {.Name = "BlkHor"}
        Me.Label8 = New Label With {.Name = "Label8", .Text = "Y scale:", .AutoSize = True}
        Me.BlkVer = New TextBox With {.Name = "BlkVer"}
        Me.Label9 = New Label With {.Name = "Label9", .Text = "Z scale:", .AutoSize = True}
        Me.BlkElv = New TextBox With {.Name = "BlkElv"}
        Me.Label10 = New Label With {.Name = "Label10", .Text = "Rotation:", .AutoSize = True}
        Me.BlkRot = New TextBox With {.Name = "BlkRot"}
        Me.InsertLayout = New TableLayoutPanel With {.Name = "InsertLayout"}
        Place(Me.InsertLayout, 2, Me.BlockPrompt, New Label, Me.Label7, Me.BlkHor, Me.Label8, Me.BlkVer, Me.Label9, Me.BlkElv, Me.Label10, Me.BlkRot)
        Me.Frame14 = New GroupBox With {.Name = "Frame14"}
        Frame(Me.Frame14, "Block Insertion", Me.InsertLayout)

        Me.Label6 = New Label With {.Name = "Label6", .Text = "Image:", .AutoSize = True}
        Me.WipImg = New TextBox With {.Name = "WipImg", .Width = 240}
        Me.WipSel = New Button With {.Name = "WipSel", .Text = "...", .Width = 30}
        Me.TableLayoutPanel2 = New TableLayoutPanel With {.Name = "TableLayoutPanel2"}
        Place(Me.TableLayoutPanel2, 3, Me.Label6, Me.WipImg, Me.WipSel)
        Me.Frame10 = New GroupBox With {.Name = "Frame10"}
        Frame(Me.Frame10, "Wipeout", Me.TableLayoutPanel2)

        Me.TableLayoutPanel1 = New TableLayoutPanel With {.Name = "TableLayoutPanel1"}
        Place(Me.TableLayoutPanel1, 1, Me.Frame14, Me.Frame10)
        Me.PagBlock = New TabPage With {.Name = "PagBlock"}
        Page(Me.PagBlock, "Blocks", Me.TableLayoutPanel1)

        'Draw page: leaders, leader text, coordinate prefixes, distribution
        Me.LeaGrp = New CheckBox With {.Name = "LeaGrp", .Text = "Group leader blocks", .AutoSize = True}
        Me.Label11 = New Label With {.Name = "Label11", .Text = "Bubble size:", .AutoSize = True}
        Me.LeaBub = New TextBox With {.Name = "LeaBub"}
        Me.Label12 = New Label With {.Name = "Label12", .Text = "Arrow size:", .AutoSize = True}
        Me.LeaArr = New TextBox With {.Name = "LeaArr"}
        Me.LeaLyo = New TableLayoutPanel With {.Name = "LeaLyo"}
        Place(Me.LeaLyo, 2, Me.LeaGrp, New Label, Me.Label11, Me.LeaBub, Me.Label12, Me.LeaArr)
        Me.LeaFrm = New GroupBox With {.Name = "LeaFrm"}
        Frame(Me.LeaFrm, "Leaders", Me.LeaLyo)

        Me.LeaAli = New RadioButton With {.Name = "LeaAli", .Text = "Aligned", .AutoSize = True}
        Me.LeaHor = New RadioButton With {.Name = "LeaHor", .Text = "Horizontal", .AutoSize = True}
        Me.TableLayoutPanel3 = New TableLayoutPanel With {.Name = "TableLayoutPanel3"}
        Place(Me.TableLayoutPanel3, 2, Me.LeaAli, Me.LeaHor)
        Me.Frame16 = New GroupBox With {.Name = "Frame16"}
        Frame(Me.Frame16, "Leader Text", Me.TableLayoutPanel3)

        Me.Label13 = New Label With {.Name = "Label13", .Text = "Easting prefix:", .AutoSize = True}
        Me.LeaPrx = New TextBox With {.Name = "LeaPrx"}
        Me.Label14 = New Label With {.Name = "Label14", .Text = "Northing prefix:", .AutoSize = True}
        Me.LeaPry = New TextBox With {.Name = "LeaPry"}
        Me.LeaPreLayout = New TableLayoutPanel With {.Name = "LeaPreLayout"}
        Place(Me.LeaPreLayout, 2, Me.Label13, Me.LeaPrx, Me.Label14, Me.LeaPry)
        Me.Frame17 = New GroupBox With {.Name = "Frame17"}
        Frame(Me.Frame17, "Coordinate Prefixes", Me.LeaPreLayout)

        Me.Label15 = New Label With {.Name = "Label15", .Text = "Suffix:", .AutoSize = True}
        Me.DisSuf = New TextBox With {.Name = "DisSuf"}
        Dim DisLyo As New TableLayoutPanel With {.Name = "DisLyo"}
        Place(DisLyo, 2, Me.Label15, Me.DisSuf)
        Me.Frame18 = New GroupBox With {.Name = "Frame18"}
        Frame(Me.Frame18, "Distribution", DisLyo)

        Me.DrwLyo = New TableLayoutPanel With {.Name = "DrwLyo"}
        Place(Me.DrwLyo, 1, Me.LeaFrm, Me.Frame16, Me.Frame17, Me.Frame18)
        Me.PagDraw = New TabPage With {.Name = "PagDraw"}
        Page(Me.PagDraw, "Drawing", Me.DrwLyo)

        'Layer page: isolate method, literal object layers, command layers
        Me.LayFrz = New RadioButton With {.Name = "LayFrz", .Text = "Freeze", .AutoSize = True}
        Me.LayOff = New RadioButton With {.Name = "LayOff", .Text = "Turn off", .AutoSize = True}
        Me.IsoLyo = New TableLayoutPanel With {.Name = "IsoLyo"}
        Place(Me.IsoLyo, 2, Me.LayFrz, Me.LayOff)
        Me.IsoFrm = New GroupBox With {.Name = "IsoFrm"}
        Frame(Me.IsoFrm, "Layer Isolate", Me.IsoLyo)

        Me.LayLit = New CheckBox With {.Name = "LayLit", .Text = "Force literal object layer import", .AutoSize = True}
        Me.LitLyo = New TableLayoutPanel With {.Name = "LitLyo"}
        Place(Me.LitLyo, 1, Me.LayLit)
        Me.LitFrm = New GroupBox With {.Name = "LitFrm"}
        Frame(Me.LitFrm, "Object Layers", Me.LitLyo)

        Me.CmdTog = New CheckBox With {.Name = "CmdTog", .Text = "Put each command's objects on its layer", .AutoSize = True}
        Me.CmdAdd = New ToolStripButton With {.Name = "CmdAdd", .Text = "Add"}
        Me.CmdDel = New ToolStripButton With {.Name = "CmdDel", .Text = "Delete"}
        Me.CmdOne = New ToolStripSeparator With {.Name = "CmdOne"}
        Me.CmdClr = New ToolStripButton With {.Name = "CmdClr", .Text = "Clear"}
        Me.CmdBar = New ToolStrip With {.Name = "CmdBar", .GripStyle = ToolStripGripStyle.Hidden, .Dock = DockStyle.None, .Anchor = AnchorStyles.Left Or AnchorStyles.Right, .Enabled = False}
        Me.CmdBar.Items.AddRange(New ToolStripItem() {Me.CmdAdd, Me.CmdDel, Me.CmdOne, Me.CmdClr})
        Me.PatNam = New DataGridViewTextBoxColumn With {.Name = "PatNam", .HeaderText = "Command"}
        Me.LayNam = New DataGridViewTextBoxColumn With {.Name = "LayNam", .HeaderText = "Layer", .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill}
        Me.CmdGrd = New DataGridView With {.Name = "CmdGrd", .Anchor = AnchorStyles.Left Or AnchorStyles.Right, .RowHeadersVisible = False, .Height = 200, .Enabled = False}
        Me.CmdGrd.Columns.AddRange(New DataGridViewColumn() {Me.PatNam, Me.LayNam})
        Me.CmdLyo = New TableLayoutPanel With {.Name = "CmdLyo"}
        Place(Me.CmdLyo, 1, Me.CmdTog, Me.CmdBar, Me.CmdGrd)
        Me.CmdFrm = New GroupBox With {.Name = "CmdFrm"}
        Frame(Me.CmdFrm, "Command Layers", Me.CmdLyo)

        Me.LayLyo = New TableLayoutPanel With {.Name = "LayLyo"}
        Place(Me.LayLyo, 1, Me.IsoFrm, Me.LitFrm, Me.CmdFrm)
        Me.PagLayer = New TabPage With {.Name = "PagLayer"}
        Page(Me.PagLayer, "Layers", Me.LayLyo)

        'Reactor page: automatic sink, layout switching, data blocks, others, save after a command count
        Me.ReaAutSnk = New CheckBox With {.Name = "ReaAutSnk", .Text = "Sink imported objects", .AutoSize = True}
        Me.ReaAutSol = New CheckBox With {.Name = "ReaAutSol", .Text = "Solids", .AutoSize = True}
        Me.ReaAutImg = New CheckBox With {.Name = "ReaAutImg", .Text = "Images", .AutoSize = True}
        Me.ReaAutHat = New CheckBox With {.Name = "ReaAutHat", .Text = "Hatches", .AutoSize = True}
        Me.SnkLyo = New TableLayoutPanel With {.Name = "SnkLyo"}
        Place(Me.SnkLyo, 4, Me.ReaAutSnk, Me.ReaAutSol, Me.ReaAutImg, Me.ReaAutHat)
        Me.SnkFrm = New GroupBox With {.Name = "SnkFrm"}
        Frame(Me.SnkFrm, "Automatic Sink", Me.SnkLyo)

        Me.ReaLayOut = New CheckBox With {.Name = "ReaLayOut", .Text = "Layout switching", .AutoSize = True}
        Me.ReaLayBeg = New CheckBox With {.Name = "ReaLayBeg", .Text = "Restore the layout's layer state", .AutoSize = True}
        Me.ReaLayEnd = New CheckBox With {.Name = "ReaLayEnd", .Text = "Return to the previous layout", .AutoSize = True}
        Me.SwtLyo = New TableLayoutPanel With {.Name = "SwtLyo"}
        Place(Me.SwtLyo, 1, Me.ReaLayOut, Me.ReaLayBeg, Me.ReaLayEnd)
        Me.SwtFrm = New GroupBox With {.Name = "SwtFrm"}
        Frame(Me.SwtFrm, "Layouts", Me.SwtLyo)

        Me.ReaBlkDuo = New CheckBox With {.Name = "ReaBlkDuo", .Text = "Update data blocks automatically", .AutoSize = True}
        Me.ReaBlkDus = New CheckBox With {.Name = "ReaBlkDus", .Text = "Update data sources on save", .AutoSize = True}
        Me.ReaUpdMtx = New CheckBox With {.Name = "ReaUpdMtx", .Text = "Update mtext on layout change", .AutoSize = True}
        Me.DocLyo = New TableLayoutPanel With {.Name = "DocLyo"}
        Place(Me.DocLyo, 1, Me.ReaBlkDuo, Me.ReaBlkDus, Me.ReaUpdMtx)
        Me.DocFrm = New GroupBox With {.Name = "DocFrm"}
        Frame(Me.DocFrm, "Documents", Me.DocLyo)

        Me.ReaLogMod = New CheckBox With {.Name = "ReaLogMod", .Text = "Log drawing modifications", .AutoSize = True}
        Me.ReaSavPur = New CheckBox With {.Name = "ReaSavPur", .Text = "Purge on save", .AutoSize = True}
        Me.ReaZomExt = New CheckBox With {.Name = "ReaZomExt", .Text = "Zoom extents on open", .AutoSize = True}
        Me.OthLyo = New TableLayoutPanel With {.Name = "OthLyo"}
        Place(Me.OthLyo, 1, Me.ReaLogMod, Me.ReaSavPur, Me.ReaZomExt)
        Me.OthFrm = New GroupBox With {.Name = "OthFrm"}
        Frame(Me.OthFrm, "Other", Me.OthLyo)

        Me.ReaSavDwg = New CheckBox With {.Name = "ReaSavDwg", .Text = "Save the drawing every", .AutoSize = True}
        Me.ReaSavCnt = New TextBox With {.Name = "ReaSavCnt", .Width = 50}
        Me.Label30 = New Label With {.Name = "Label30", .Text = "commands", .AutoSize = True}
        Me.Label31 = New Label With {.Name = "Label31", .Text = "(5 to 500)", .AutoSize = True}
        Me.CntLyo = New TableLayoutPanel With {.Name = "CntLyo"}
        Place(Me.CntLyo, 4, Me.ReaSavDwg, Me.ReaSavCnt, Me.Label30, Me.Label31)
        Me.CntFrm = New GroupBox With {.Name = "CntFrm"}
        Frame(Me.CntFrm, "Command Count", Me.CntLyo)

        Me.ReaWrn = New Label With {.Name = "ReaWrn", .Text = "Reactor settings take effect the next time ZalvaVio starts.", .AutoSize = True}
        Me.ReaLyo = New TableLayoutPanel With {.Name = "ReaLyo"}
        Place(Me.ReaLyo, 1, Me.SnkFrm, Me.SwtFrm, Me.DocFrm, Me.OthFrm, Me.CntFrm, Me.ReaWrn)
        Me.PagReactors = New TabPage With {.Name = "PagReactors"}
        Page(Me.PagReactors, "Reactors", Me.ReaLyo)

        'Variable page: variables set when a drawing opens
        Me.LodVar = New CheckBox With {.Name = "LodVar", .Text = "Set these variables when a drawing opens", .AutoSize = True}
        Me.VarAdd = New ToolStripButton With {.Name = "VarAdd", .Text = "Add"}
        Me.VarDel = New ToolStripButton With {.Name = "VarDel", .Text = "Delete"}
        Me.VarSrt = New ToolStripButton With {.Name = "VarSrt", .Text = "Sort"}
        Me.VarOne = New ToolStripSeparator With {.Name = "VarOne"}
        Me.VarGet = New ToolStripButton With {.Name = "VarGet", .Text = "Get Value"}
        Me.VarTwo = New ToolStripSeparator With {.Name = "VarTwo"}
        Me.VarPrt = New ToolStripButton With {.Name = "VarPrt", .Text = "Print"}
        Me.VarBar = New ToolStrip With {.Name = "VarBar", .GripStyle = ToolStripGripStyle.Hidden, .Dock = DockStyle.None, .Anchor = AnchorStyles.Left Or AnchorStyles.Right}
        Me.VarBar.Items.AddRange(New ToolStripItem() {Me.VarAdd, Me.VarDel, Me.VarSrt, Me.VarOne, Me.VarGet, Me.VarTwo, Me.VarPrt})
        Me._Variable = New DataGridViewComboBoxColumn With {.Name = "_Variable", .HeaderText = "Variable"}
        Me._Value = New DataGridViewTextBoxColumn With {.Name = "_Value", .HeaderText = "Value", .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill}
        Me.VarGrd = New DataGridView With {.Name = "VarGrd", .Anchor = AnchorStyles.Left Or AnchorStyles.Right, .RowHeadersVisible = False, .Height = 420}
        Me.VarGrd.Columns.AddRange(New DataGridViewColumn() {Me._Variable, Me._Value})
        Me.VarLyo = New TableLayoutPanel With {.Name = "VarLyo"}
        Place(Me.VarLyo, 1, Me.LodVar, Me.VarBar, Me.VarGrd)
        Me.PagVariables = New TabPage With {.Name = "PagVariables"}
        Page(Me.PagVariables, "Variables", Me.VarLyo)

        'Hover page: object type, its tip template and fields, nested or primary objects
        Me.HovIni = New CheckBox With {.Name = "HovIni", .Text = "Hover tips on at start", .AutoSize = True}
        Me.HovLst = New ListBox With {.Name = "HovLst", .Dock = DockStyle.Fill, .Height = 120}
        Me.HovLst.Items.AddRange(New Object() {"3DFace", "Arc", "Circle", "Image", "Insert", "Line", "Mtext", "Point", "Polyline",
                                               "Polyline2d", "Polyline3d", "Solid3d", "Spline", "Table", "Text"})
        Me.ObjFrm = New GroupBox With {.Name = "ObjFrm", .Height = 140, .Anchor = AnchorStyles.Left Or AnchorStyles.Right}
        Me.ObjFrm.Text = "Object Type"
        Me.ObjFrm.Controls.Add(Me.HovLst)
        Me.HovEdt = New TextBox With {.Name = "HovEdt", .Multiline = True, .ScrollBars = ScrollBars.Vertical, .Anchor = AnchorStyles.Left Or AnchorStyles.Right, .Height = 80}
        Me.HovFld = New ListBox With {.Name = "HovFld", .Anchor = AnchorStyles.Left Or AnchorStyles.Right, .Height = 100}
        Me.HovPst = New Button With {.Name = "HovPst", .Text = "Paste Field", .AutoSize = True}
        Me.FldLyo = New TableLayoutPanel With {.Name = "FldLyo"}
        Place(Me.FldLyo, 1, Me.HovEdt, Me.HovFld, Me.HovPst)
        Me.FldFrm = New GroupBox With {.Name = "FldFrm"}
        Frame(Me.FldFrm, "Tip Template", Me.FldLyo)
        Me.HovNes = New RadioButton With {.Name = "HovNes", .Text = "Nested objects", .AutoSize = True}
        Me.HovPri = New RadioButton With {.Name = "HovPri", .Text = "Primary objects", .AutoSize = True}
        Me.Label3 = New Label With {.Name = "Label3", .Text = "Separator:", .AutoSize = True}
        Me.HovSep = New TextBox With {.Name = "HovSep", .Width = 40}
        Me.OptLyo = New TableLayoutPanel With {.Name = "OptLyo"}
        Place(Me.OptLyo, 4, Me.HovNes, Me.HovPri, Me.Label3, Me.HovSep)
        Me.OptFrm = New GroupBox With {.Name = "OptFrm"}
        Frame(Me.OptFrm, "Objects", Me.OptLyo)
        Me.HovLyo = New TableLayoutPanel With {.Name = "HovLyo"}
        Place(Me.HovLyo, 1, Me.HovIni, Me.ObjFrm, Me.FldFrm, Me.OptFrm)
        Me.PagHover = New TabPage With {.Name = "PagHover"}
        Page(Me.PagHover, "Hover", Me.HovLyo)

        'Tabs and buttons
        Me.TabCon = New TabControlX With {.Name = "TabCon", .Dock = DockStyle.Fill}
        Me.TabCon.TabPages.AddRange(New TabPage() {Me.PagGeneral, Me.PagBlock, Me.PagDraw, Me.PagLayer, Me.PagReactors, Me.PagVariables, Me.PagHover})
        Me.Accept = New Button With {.Name = "Accept", .Text = "OK", .Dock = DockStyle.Fill}
        Me.Cancel = New Button With {.Name = "Cancel", .Text = "Cancel", .Dock = DockStyle.Fill}
        Me.ShoHlp = New Button With {.Name = "ShoHlp", .Text = "Help", .Dock = DockStyle.Fill}
        Me.BtnLyo = New TableLayoutPanel With {.Name = "BtnLyo"}
        Place(Me.BtnLyo, 3, Me.Accept, Me.Cancel, Me.ShoHlp)
        For Each Sty As ColumnStyle In Me.BtnLyo.ColumnStyles
            Sty.SizeType = SizeType.Percent
            Sty.Width = 33.3!
        Next
        Me.FrmLyo = New TableLayoutPanel With {.Name = "FrmLyo", .Dock = DockStyle.Fill, .ColumnCount = 1, .RowCount = 2}
        Me.FrmLyo.RowStyles.Add(New RowStyle(SizeType.Percent, 100.0!))
        Me.FrmLyo.RowStyles.Add(New RowStyle(SizeType.AutoSize))
        Me.FrmLyo.Controls.Add(Me.TabCon, 0, 0)
        Me.FrmLyo.Controls.Add(Me.BtnLyo, 0, 1)

        'AppSettings
        Me.AcceptButton = Me.Accept
        Me.CancelButton = Me.Cancel
        Me.ClientSize = New System.Drawing.Size(560, 620)
        Me.Controls.Add(Me.FrmLyo)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AppSettings"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Text = "ZalvaVio Settings"

        'Handlers that the parts name without a Handles clause
        AddHandler Me.Load, AddressOf MainForm_Load
        AddHandler Me.FormClosing, AddressOf MainForm_FormClosing
        AddHandler Me.ReaSavDwg.CheckedChanged, AddressOf SavDwg_CheckedChanged
        AddHandler Me.CmdAdd.Click, AddressOf CmdAdd_Click
        AddHandler Me.CmdDel.Click, AddressOf CmdDel_Click
        AddHandler Me.CmdClr.Click, AddressOf CmdClr_Click
        AddHandler Me.VarAdd.Click, AddressOf VarAdd_Click
        AddHandler Me.VarDel.Click, AddressOf VarDel_Click
        AddHandler Me.VarSrt.Click, AddressOf VarSrt_Click
        AddHandler Me.VarGet.Click, AddressOf VarGet_Click
        AddHandler Me.VarPrt.Click, AddressOf VarPrt_Click
        AddHandler Me.VarGrd.CellValueChanged, AddressOf VarGrd_CellValueChanged
        AddHandler Me.HovLst.SelectedIndexChanged, AddressOf HovLst_SelectedIndexChanged
        AddHandler Me.HovEdt.Validated, AddressOf HovEdt_Validated
        AddHandler Me.HovPst.Click, AddressOf HovPst_Click

        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    ''' <summary>Fills a table of Cols columns with the controls given, row by row, each row as tall as its controls.</summary>
    Private Shared Sub Place(Lyo As TableLayoutPanel, Cols As Integer, ParamArray Ctls() As Control)
        Lyo.ColumnCount = Cols
        ' Rounds up: nine controls in two columns give (9 + 2 - 1) \ 2 = 5 rows.
        Lyo.RowCount = (Ctls.Length + Cols - 1) \ Cols
        Lyo.Dock = DockStyle.Top
        Lyo.AutoSize = True
        For Col As Integer = 1 To Cols
            ' A one-column table stretches its column to the full width; wider tables size each
            ' column to its content.
            Lyo.ColumnStyles.Add(If(Cols = 1, New ColumnStyle(SizeType.Percent, 100.0!), New ColumnStyle(SizeType.AutoSize)))
        Next
        For Row As Integer = 1 To Lyo.RowCount
            Lyo.RowStyles.Add(New RowStyle(SizeType.AutoSize))
        Next
        For Each Ctl As Control In Ctls
            ' Controls still at the default Top and Left anchor are anchored Left only, so they
            ' sit centred in their row; docked or otherwise anchored ones keep their setting.
            If Ctl.Dock = DockStyle.None AndAlso Ctl.Anchor = (AnchorStyles.Top Or AnchorStyles.Left) Then Ctl.Anchor = AnchorStyles.Left
            ' Added without a cell, controls fill the table left to right, then row by row.
            Lyo.Controls.Add(Ctl)
        Next
    End Sub

    ''' <summary>A titled group box holding one table, as wide as its cell and as tall as the table.</summary>
    Private Shared Sub Frame(Box As GroupBox, Txt As String, Lyo As Control)
        Box.Text = Txt
        Box.AutoSize = True
        ' GrowAndShrink lets the box shrink as well as grow to fit its table.
        Box.AutoSizeMode = AutoSizeMode.GrowAndShrink
        Box.Anchor = AnchorStyles.Left Or AnchorStyles.Right
        Box.Controls.Add(Lyo)
    End Sub

    ''' <summary>A tab page holding one table, scrolled when it is taller than the page.</summary>
    Private Shared Sub Page(Pag As TabPage, Txt As String, Lyo As Control)
        Pag.Text = Txt
        Pag.AutoScroll = True
        Pag.Padding = New Padding(3)
        Pag.Controls.Add(Lyo)
    End Sub

End Class
