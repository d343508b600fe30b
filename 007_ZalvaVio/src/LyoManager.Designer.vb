<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LyoManager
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
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LyoManager))
        Me.PrcGrd = New System.Windows.Forms.DataGridView()
        Me.ColChk = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.ColTab = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColNam = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColPre = New System.Windows.Forms.DataGridViewImageColumn()
        Me.LyoMnu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CreateFlyout = New System.Windows.Forms.ToolStripMenuItem()
        Me.CreNew = New System.Windows.Forms.ToolStripMenuItem()
        Me.CreCpy = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditFlyout = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditCaseFlyout = New System.Windows.Forms.ToolStripMenuItem()
        Me.EdtCau = New System.Windows.Forms.ToolStripMenuItem()
        Me.EdtCal = New System.Windows.Forms.ToolStripMenuItem()
        Me.EdtCas = New System.Windows.Forms.ToolStripMenuItem()
        Me.EdtCat = New System.Windows.Forms.ToolStripMenuItem()
        Me.EdtDel = New System.Windows.Forms.ToolStripMenuItem()
        Me.EdtPre = New System.Windows.Forms.ToolStripMenuItem()
        Me.RenameFlyout = New System.Windows.Forms.ToolStripMenuItem()
        Me.EdtRen = New System.Windows.Forms.ToolStripMenuItem()
        Me.EdtSeq = New System.Windows.Forms.ToolStripMenuItem()
        Me.EdtRep = New System.Windows.Forms.ToolStripMenuItem()
        Me.PlottingFlyout = New System.Windows.Forms.ToolStripMenuItem()
        Me.PltSet = New System.Windows.Forms.ToolStripMenuItem()
        Me.PltPlt = New System.Windows.Forms.ToolStripMenuItem()
        Me.PltPre = New System.Windows.Forms.ToolStripMenuItem()
        Me.PsLtScaleFlyout = New System.Windows.Forms.ToolStripMenuItem()
        Me.PlsOnn = New System.Windows.Forms.ToolStripMenuItem()
        Me.PlsOff = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewportsFlyout = New System.Windows.Forms.ToolStripMenuItem()
        Me.VptLok = New System.Windows.Forms.ToolStripMenuItem()
        Me.VptUnl = New System.Windows.Forms.ToolStripMenuItem()
        Me.ZoomFlyout = New System.Windows.Forms.ToolStripMenuItem()
        Me.ZomAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.ZomExt = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.OtherFlyout = New System.Windows.Forms.ToolStripMenuItem()
        Me.UpdFld = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.MnuRef = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.PreScl = New System.Windows.Forms.ToolStripComboBox()
        Me.TopBar = New System.Windows.Forms.ToolStrip()
        Me.SetCur = New System.Windows.Forms.ToolStripButton()
        Me.SepOne = New System.Windows.Forms.ToolStripSeparator()
        Me.OrdSrt = New System.Windows.Forms.ToolStripButton()
        Me.OrdRev = New System.Windows.Forms.ToolStripButton()
        Me.SepTwo = New System.Windows.Forms.ToolStripSeparator()
        Me.OrdTop = New System.Windows.Forms.ToolStripButton()
        Me.OrdMup = New System.Windows.Forms.ToolStripButton()
        Me.OrdMdn = New System.Windows.Forms.ToolStripButton()
        Me.OrdBot = New System.Windows.Forms.ToolStripButton()
        Me.SepThr = New System.Windows.Forms.ToolStripSeparator()
        Me.LstSel = New System.Windows.Forms.ToolStripButton()
        Me.LstClr = New System.Windows.Forms.ToolStripButton()
        Me.SepFou = New System.Windows.Forms.ToolStripSeparator()
        Me.GrdRef = New System.Windows.Forms.ToolStripButton()
        Me.SepFiv = New System.Windows.Forms.ToolStripSeparator()
        Me.ShoPre = New System.Windows.Forms.ToolStripButton()
        Me.SepSix = New System.Windows.Forms.ToolStripSeparator()
        Me.DetRep = New System.Windows.Forms.ToolStripButton()
        Me.ShoHlp = New System.Windows.Forms.ToolStripButton()
        Me.LyoMnu.SuspendLayout()
        Me.TopBar.SuspendLayout()
        Me.SuspendLayout()
        '
        'PrcGrd
        '
        Me.PrcGrd.AllowUserToAddRows = False
        Me.PrcGrd.AllowUserToDeleteRows = False
        Me.PrcGrd.AllowUserToResizeRows = False
        Me.PrcGrd.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.PrcGrd.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColChk, Me.ColTab, Me.ColNam, Me.ColPre})
        Me.PrcGrd.ContextMenuStrip = Me.LyoMnu
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.PrcGrd.DefaultCellStyle = DataGridViewCellStyle8
        Me.PrcGrd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PrcGrd.Location = New System.Drawing.Point(0, 0)
        Me.PrcGrd.MultiSelect = False
        Me.PrcGrd.Name = "PrcGrd"
        Me.PrcGrd.RowHeadersVisible = False
        Me.PrcGrd.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.PrcGrd.Size = New System.Drawing.Size(191, 408)
        '
        'ColChk
        '
        Me.ColChk.HeaderText = "*"
        Me.ColChk.Name = "ColChk"
        Me.ColChk.Width = 20
        '
        'ColTab
        '
        Me.ColTab.HeaderText = "Tab"
        Me.ColTab.Name = "ColTab"
        Me.ColTab.ReadOnly = True
        Me.ColTab.Width = 35
        '
        'ColNam
        '
        Me.ColNam.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.ColNam.HeaderText = "Name"
        Me.ColNam.Name = "ColNam"
        '
        'ColPre
        '
        Me.ColPre.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.ColPre.HeaderText = "Preview"
        Me.ColPre.Name = "ColPre"
        Me.ColPre.ReadOnly = True
        Me.ColPre.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.ColPre.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.ColPre.Visible = False
        '
        'LyoMnu
        '
        Me.LyoMnu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CreateFlyout, Me.EditFlyout, Me.PlottingFlyout, Me.PsLtScaleFlyout, Me.ViewportsFlyout, Me.ZoomFlyout, Me.ToolStripSeparator7, Me.OtherFlyout, Me.ToolStripSeparator5, Me.MnuRef, Me.ToolStripSeparator1, Me.PreScl})
        Me.LyoMnu.Name = "LyoMnu"
        Me.LyoMnu.Size = New System.Drawing.Size(182, 225)
        '
        'CreateFlyout
        '
        Me.CreateFlyout.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CreNew, Me.CreCpy})
        Me.CreateFlyout.Name = "CreateFlyout"
        Me.CreateFlyout.Size = New System.Drawing.Size(181, 22)
        Me.CreateFlyout.Text = "Create"
        '
        'CreNew
        '
        Me.CreNew.Name = "CreNew"
        Me.CreNew.Size = New System.Drawing.Size(114, 22)
        Me.CreNew.Text = "New ..."
        '
        'CreCpy
        '
        Me.CreCpy.Name = "CreCpy"
        Me.CreCpy.Size = New System.Drawing.Size(114, 22)
        Me.CreCpy.Text = "Copy ..."
        '
        'EditFlyout
        '
        Me.EditFlyout.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EditCaseFlyout, Me.EdtDel, Me.EdtPre, Me.RenameFlyout, Me.EdtRep})
        Me.EditFlyout.Name = "EditFlyout"
        Me.EditFlyout.Size = New System.Drawing.Size(181, 22)
        Me.EditFlyout.Text = "Edit"
        '
        'EditCaseFlyout
        '
        Me.EditCaseFlyout.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EdtCau, Me.EdtCal, Me.EdtCas, Me.EdtCat})
        Me.EditCaseFlyout.Name = "EditCaseFlyout"
        Me.EditCaseFlyout.Size = New System.Drawing.Size(151, 22)
        Me.EditCaseFlyout.Text = "Case"
        '
        'EdtCau
        '
        Me.EdtCau.Name = "EdtCau"
        Me.EdtCau.Size = New System.Drawing.Size(122, 22)
        Me.EdtCau.Text = "Upper"
        '
        'EdtCal
        '
        Me.EdtCal.Name = "EdtCal"
        Me.EdtCal.Size = New System.Drawing.Size(122, 22)
        Me.EdtCal.Text = "Lower"
        '
        'EdtCas
        '
        Me.EdtCas.Name = "EdtCas"
        Me.EdtCas.Size = New System.Drawing.Size(122, 22)
        Me.EdtCas.Text = "Sentence"
        '
        'EdtCat
        '
        Me.EdtCat.Name = "EdtCat"
        Me.EdtCat.Size = New System.Drawing.Size(122, 22)
        Me.EdtCat.Text = "Title"
        '
        'EdtDel
        '
        Me.EdtDel.Name = "EdtDel"
        Me.EdtDel.Size = New System.Drawing.Size(151, 22)
        Me.EdtDel.Text = "Delete"
        '
        'EdtPre
        '
        Me.EdtPre.Name = "EdtPre"
        Me.EdtPre.Size = New System.Drawing.Size(151, 22)
        Me.EdtPre.Text = "Prefix/Suffix ..."
        '
        'RenameFlyout
        '
        Me.RenameFlyout.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EdtRen, Me.EdtSeq})
        Me.RenameFlyout.Name = "RenameFlyout"
        Me.RenameFlyout.Size = New System.Drawing.Size(151, 22)
        Me.RenameFlyout.Text = "Rename"
        '
        'EdtRen
        '
        Me.EdtRen.Name = "EdtRen"
        Me.EdtRen.Size = New System.Drawing.Size(141, 22)
        Me.EdtRen.Text = "Single ..."
        '
        'EdtSeq
        '
        Me.EdtSeq.Name = "EdtSeq"
        Me.EdtSeq.Size = New System.Drawing.Size(141, 22)
        Me.EdtSeq.Text = "Sequential ..."
        '
        'EdtRep
        '
        Me.EdtRep.Name = "EdtRep"
        Me.EdtRep.Size = New System.Drawing.Size(151, 22)
        Me.EdtRep.Text = "Replace ..."
        '
        'PlottingFlyout
        '
        Me.PlottingFlyout.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PltSet, Me.PltPlt, Me.PltPre})
        Me.PlottingFlyout.Name = "PlottingFlyout"
        Me.PlottingFlyout.Size = New System.Drawing.Size(181, 22)
        Me.PlottingFlyout.Text = "Plotting"
        '
        'PltSet
        '
        Me.PltSet.Name = "PltSet"
        Me.PltSet.Size = New System.Drawing.Size(127, 22)
        Me.PltSet.Text = "Setup ..."
        '
        'PltPlt
        '
        Me.PltPlt.Name = "PltPlt"
        Me.PltPlt.Size = New System.Drawing.Size(127, 22)
        Me.PltPlt.Text = "Plot ..."
        '
        'PltPre
        '
        Me.PltPre.Name = "PltPre"
        Me.PltPre.Size = New System.Drawing.Size(127, 22)
        Me.PltPre.Text = "Preview ..."
        '
        'PsLtScaleFlyout
        '
        Me.PsLtScaleFlyout.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PlsOnn, Me.PlsOff})
        Me.PsLtScaleFlyout.Name = "PsLtScaleFlyout"
        Me.PsLtScaleFlyout.Size = New System.Drawing.Size(181, 22)
        Me.PsLtScaleFlyout.Text = "PsLtScale"
        '
        'PlsOnn
        '
        Me.PlsOnn.Name = "PlsOnn"
        Me.PlsOnn.Size = New System.Drawing.Size(91, 22)
        Me.PlsOnn.Text = "On"
        '
        'PlsOff
        '
        Me.PlsOff.Name = "PlsOff"
        Me.PlsOff.Size = New System.Drawing.Size(91, 22)
        Me.PlsOff.Text = "Off"
        '
        'ViewportsFlyout
        '
        Me.ViewportsFlyout.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.VptLok, Me.VptUnl})
        Me.ViewportsFlyout.Name = "ViewportsFlyout"
        Me.ViewportsFlyout.Size = New System.Drawing.Size(181, 22)
        Me.ViewportsFlyout.Text = "Viewports"
        '
        'VptLok
        '
        Me.VptLok.Name = "VptLok"
        Me.VptLok.Size = New System.Drawing.Size(111, 22)
        Me.VptLok.Text = "Lock"
        '
        'VptUnl
        '
        Me.VptUnl.Name = "VptUnl"
        Me.VptUnl.Size = New System.Drawing.Size(111, 22)
        Me.VptUnl.Text = "Unlock"
        '
        'ZoomFlyout
        '
        Me.ZoomFlyout.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ZomAll, Me.ZomExt})
        Me.ZoomFlyout.Name = "ZoomFlyout"
        Me.ZoomFlyout.Size = New System.Drawing.Size(181, 22)
        Me.ZoomFlyout.Text = "Zoom"
        '
        'ZomAll
        '
        Me.ZomAll.Name = "ZomAll"
        Me.ZomAll.Size = New System.Drawing.Size(112, 22)
        Me.ZomAll.Text = "All"
        '
        'ZomExt
        '
        Me.ZomExt.Name = "ZomExt"
        Me.ZomExt.Size = New System.Drawing.Size(112, 22)
        Me.ZomExt.Text = "Extents"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(178, 6)
        '
        'OtherFlyout
        '
        Me.OtherFlyout.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.UpdFld})
        Me.OtherFlyout.Name = "OtherFlyout"
        Me.OtherFlyout.Size = New System.Drawing.Size(181, 22)
        Me.OtherFlyout.Text = "Other"
        '
        'UpdFld
        '
        Me.UpdFld.Name = "UpdFld"
        Me.UpdFld.Size = New System.Drawing.Size(145, 22)
        Me.UpdFld.Text = "Update Fields"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(178, 6)
        '
        'MnuRef
        '
        Me.MnuRef.Name = "MnuRef"
        Me.MnuRef.Size = New System.Drawing.Size(181, 22)
        Me.MnuRef.Text = "Refresh"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(178, 6)
        '
        'PreScl
        '
        Me.PreScl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.PreScl.Items.AddRange(New Object() {"0.1", "0.2", "0.3", "0.4", "0.5", "0.6", "0.7", "0.8", "0.9", "1.0"})
        Me.PreScl.Name = "PreScl"
        Me.PreScl.Size = New System.Drawing.Size(121, 23)
        Me.PreScl.ToolTipText = "Preview Bitmap Scale"
        '
        'TopBar
        '
        Me.TopBar.Dock = System.Windows.Forms.DockStyle.Right
        Me.TopBar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.TopBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SetCur, Me.SepOne, Me.OrdSrt, Me.OrdRev, Me.SepTwo, Me.OrdTop, Me.OrdMup, Me.OrdMdn, Me.OrdBot, Me.SepThr, Me.LstSel, Me.LstClr, Me.SepFou, Me.GrdRef, Me.SepFiv, Me.ShoPre, Me.SepSix, Me.DetRep, Me.ShoHlp})
        Me.TopBar.Location = New System.Drawing.Point(191, 0)
        Me.TopBar.Name = "TopBar"
        Me.TopBar.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.TopBar.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.TopBar.Size = New System.Drawing.Size(34, 408)
        '
        'SetCur
        '
        Me.SetCur.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SetCur.Image = Global.ZalvaVio.My.Resources.Resources.ACCEPT_DK
        Me.SetCur.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.SetCur.Name = "SetCur"
        Me.SetCur.Size = New System.Drawing.Size(27, 20)
        Me.SetCur.Tag = "ACCEPT"
        Me.SetCur.Text = "Set Current"
        '
        'SepOne
        '
        Me.SepOne.Name = "SepOne"
        Me.SepOne.Size = New System.Drawing.Size(27, 6)
        '
        'OrdSrt
        '
        Me.OrdSrt.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.OrdSrt.Image = Global.ZalvaVio.My.Resources.Resources.SORTASC_DK
        Me.OrdSrt.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.OrdSrt.Name = "OrdSrt"
        Me.OrdSrt.Size = New System.Drawing.Size(27, 20)
        Me.OrdSrt.Tag = "SORTASC"
        Me.OrdSrt.Text = "Sort All Alphabetical"
        '
        'OrdRev
        '
        Me.OrdRev.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.OrdRev.Image = Global.ZalvaVio.My.Resources.Resources.REVERSE_DK
        Me.OrdRev.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.OrdRev.Name = "OrdRev"
        Me.OrdRev.Size = New System.Drawing.Size(27, 20)
        Me.OrdRev.Tag = "REVERSE"
        Me.OrdRev.Text = "Reverse All"
        '
        'SepTwo
        '
        Me.SepTwo.Name = "SepTwo"
        Me.SepTwo.Size = New System.Drawing.Size(27, 6)
        '
        'OrdTop
        '
        Me.OrdTop.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.OrdTop.Image = Global.ZalvaVio.My.Resources.Resources.ROWMOVTOP_DK
        Me.OrdTop.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.OrdTop.Name = "OrdTop"
        Me.OrdTop.Size = New System.Drawing.Size(27, 20)
        Me.OrdTop.Tag = "ROWMOVTOP"
        Me.OrdTop.Text = "Move To Top"
        '
        'OrdMup
        '
        Me.OrdMup.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.OrdMup.Image = Global.ZalvaVio.My.Resources.Resources.ROWMOVUPP_DK
        Me.OrdMup.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.OrdMup.Name = "OrdMup"
        Me.OrdMup.Size = New System.Drawing.Size(27, 20)
        Me.OrdMup.Tag = "ROWMOVUPP"
        Me.OrdMup.Text = "Move Up"
        '
        'OrdMdn
        '
        Me.OrdMdn.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.OrdMdn.Image = Global.ZalvaVio.My.Resources.Resources.ROWMOVDNN_DK
        Me.OrdMdn.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.OrdMdn.Name = "OrdMdn"
        Me.OrdMdn.Size = New System.Drawing.Size(27, 20)
        Me.OrdMdn.Tag = "ROWMOVDNN"
        Me.OrdMdn.Text = "Move Down"
        '
        'OrdBot
        '
        Me.OrdBot.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.OrdBot.Image = Global.ZalvaVio.My.Resources.Resources.ROWMOVBOT_DK
        Me.OrdBot.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.OrdBot.Name = "OrdBot"
        Me.OrdBot.Size = New System.Drawing.Size(27, 20)
        Me.OrdBot.Tag = "ROWMOVBOT"
        Me.OrdBot.Text = "Move To Bottom"
        '
        'SepThr
        '
        Me.SepThr.Name = "SepThr"
        Me.SepThr.Size = New System.Drawing.Size(27, 6)
        '
        'LstSel
        '
        Me.LstSel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.LstSel.Image = Global.ZalvaVio.My.Resources.Resources.CHECK1_DK
        Me.LstSel.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.LstSel.Name = "LstSel"
        Me.LstSel.Size = New System.Drawing.Size(27, 20)
        Me.LstSel.Tag = "CHECK1"
        Me.LstSel.Text = "Select All"
        '
        'LstClr
        '
        Me.LstClr.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.LstClr.Image = Global.ZalvaVio.My.Resources.Resources.CHECK0_DK
        Me.LstClr.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.LstClr.Name = "LstClr"
        Me.LstClr.Size = New System.Drawing.Size(27, 20)
        Me.LstClr.Tag = "CHECK0"
        Me.LstClr.Text = "Clear All"
        '
        'SepFou
        '
        Me.SepFou.Name = "SepFou"
        Me.SepFou.Size = New System.Drawing.Size(27, 6)
        '
        'GrdRef
        '
        Me.GrdRef.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.GrdRef.Image = Global.ZalvaVio.My.Resources.Resources.REFRESH_DK
        Me.GrdRef.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.GrdRef.Name = "GrdRef"
        Me.GrdRef.Size = New System.Drawing.Size(27, 20)
        Me.GrdRef.Tag = "REFRESH"
        Me.GrdRef.Text = "Refresh List"
        '
        'SepFiv
        '
        Me.SepFiv.Name = "SepFiv"
        Me.SepFiv.Size = New System.Drawing.Size(27, 6)
        '
        'ShoPre
        '
        Me.ShoPre.CheckOnClick = True
        Me.ShoPre.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ShoPre.Image = Global.ZalvaVio.My.Resources.Resources.HELP_DK
        Me.ShoPre.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.ShoPre.Name = "ShoPre"
        Me.ShoPre.Size = New System.Drawing.Size(27, 20)
        Me.ShoPre.Text = "Show Preview"
        '
        'SepSix
        '
        Me.SepSix.Name = "SepSix"
        Me.SepSix.Size = New System.Drawing.Size(27, 6)
        '
        'DetRep
        '
        Me.DetRep.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.DetRep.Image = Global.ZalvaVio.My.Resources.Resources.PRINT_DK
        Me.DetRep.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.DetRep.Name = "DetRep"
        Me.DetRep.Size = New System.Drawing.Size(27, 20)
        Me.DetRep.Tag = "PRINT"
        Me.DetRep.Text = "Detailed Report"
        '
        'ShoHlp
        '
        Me.ShoHlp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ShoHlp.Image = Global.ZalvaVio.My.Resources.Resources.HELP_DK
        Me.ShoHlp.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.ShoHlp.Name = "ShoHlp"
        Me.ShoHlp.Size = New System.Drawing.Size(27, 20)
        Me.ShoHlp.Tag = "HELP"
        Me.ShoHlp.Text = "Help ..."
        '
        'LyoManager
        '
        Me.Controls.Add(Me.PrcGrd)
        Me.Controls.Add(Me.TopBar)
        Me.Name = "LyoManager"
        Me.Size = New System.Drawing.Size(225, 408)
        Me.LyoMnu.ResumeLayout(False)
        Me.TopBar.ResumeLayout(False)
        Me.TopBar.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PrcGrd As System.Windows.Forms.DataGridView
    Friend WithEvents TopBar As System.Windows.Forms.ToolStrip
    Friend WithEvents SetCur As System.Windows.Forms.ToolStripButton
    Friend WithEvents SepOne As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents OrdSrt As System.Windows.Forms.ToolStripButton
    Friend WithEvents OrdRev As System.Windows.Forms.ToolStripButton
    Friend WithEvents SepTwo As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents OrdTop As System.Windows.Forms.ToolStripButton
    Friend WithEvents OrdMup As System.Windows.Forms.ToolStripButton
    Friend WithEvents OrdMdn As System.Windows.Forms.ToolStripButton
    Friend WithEvents OrdBot As System.Windows.Forms.ToolStripButton
    Friend WithEvents SepThr As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents LstSel As System.Windows.Forms.ToolStripButton
    Friend WithEvents LstClr As System.Windows.Forms.ToolStripButton
    Friend WithEvents SepFou As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ShoHlp As System.Windows.Forms.ToolStripButton
    Friend WithEvents LyoMnu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents CreateFlyout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CreNew As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CreCpy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditFlyout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EdtDel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RenameFlyout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditCaseFlyout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EdtRep As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EdtPre As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PlottingFlyout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PltSet As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PltPlt As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PltPre As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PsLtScaleFlyout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PlsOnn As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PlsOff As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ViewportsFlyout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VptLok As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VptUnl As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ZoomFlyout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ZomAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ZomExt As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EdtRen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EdtSeq As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EdtCau As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EdtCal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EdtCas As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EdtCat As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MnuRef As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GrdRef As System.Windows.Forms.ToolStripButton
    Friend WithEvents SepFiv As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents DetRep As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents OtherFlyout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UpdFld As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PreScl As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ColChk As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents ColTab As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColNam As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColPre As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents ShoPre As System.Windows.Forms.ToolStripButton
    Friend WithEvents SepSix As System.Windows.Forms.ToolStripSeparator

End Class
