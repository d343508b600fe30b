<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TblCreateNew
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
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TblCreateNew))
        Me.DatFrm = New System.Windows.Forms.GroupBox()
        Me.MainLayout = New System.Windows.Forms.TableLayoutPanel()
        Me.PrcGrd = New System.Windows.Forms.DataGridView()
        Me.TblTit = New System.Windows.Forms.TextBox()
        Me.TooBar = New System.Windows.Forms.ToolStrip()
        Me.TblPik = New System.Windows.Forms.ToolStripButton()
        Me.TblMak = New System.Windows.Forms.ToolStripButton()
        Me.TblSty = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.TblNew = New System.Windows.Forms.ToolStripButton()
        Me.FilLod = New System.Windows.Forms.ToolStripButton()
        Me.FilSav = New System.Windows.Forms.ToolStripButton()
        Me.TblPrt = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.ClpCut = New System.Windows.Forms.ToolStripButton()
        Me.ClpCpy = New System.Windows.Forms.ToolStripButton()
        Me.ClpPst = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.AliLft = New System.Windows.Forms.ToolStripButton()
        Me.AliCen = New System.Windows.Forms.ToolStripButton()
        Me.AliRgt = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.RowDel = New System.Windows.Forms.ToolStripButton()
        Me.RowIns = New System.Windows.Forms.ToolStripButton()
        Me.RowAdd = New System.Windows.Forms.ToolStripButton()
        Me.ColDel = New System.Windows.Forms.ToolStripButton()
        Me.ColIns = New System.Windows.Forms.ToolStripButton()
        Me.ColAdd = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.SrtAsc = New System.Windows.Forms.ToolStripButton()
        Me.SrtDes = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.Help = New System.Windows.Forms.ToolStripButton()
        Me.DatFrm.SuspendLayout()
        Me.MainLayout.SuspendLayout()
        Me.TooBar.SuspendLayout()
        Me.SuspendLayout()
        '
        'DatFrm
        '
        Me.DatFrm.Controls.Add(Me.MainLayout)
        Me.DatFrm.Controls.Add(Me.TooBar)
        Me.DatFrm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DatFrm.Location = New System.Drawing.Point(6, 3)
        Me.DatFrm.Name = "DatFrm"
        Me.DatFrm.Padding = New System.Windows.Forms.Padding(6, 3, 6, 6)
        Me.DatFrm.Size = New System.Drawing.Size(746, 597)
        Me.DatFrm.Text = "Table Data"
        '
        'MainLayout
        '
        Me.MainLayout.ColumnCount = 1
        Me.MainLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.MainLayout.Controls.Add(Me.PrcGrd, 0, 1)
        Me.MainLayout.Controls.Add(Me.TblTit, 0, 0)
        Me.MainLayout.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainLayout.Location = New System.Drawing.Point(6, 41)
        Me.MainLayout.Name = "MainLayout"
        Me.MainLayout.RowCount = 2
        Me.MainLayout.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.MainLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.MainLayout.Size = New System.Drawing.Size(734, 550)
        '
        'PrcGrd
        '
        Me.PrcGrd.AllowUserToAddRows = False
        Me.PrcGrd.AllowUserToDeleteRows = False
        Me.PrcGrd.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.PrcGrd.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.PrcGrd.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.PrcGrd.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.PrcGrd.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.PrcGrd.ColumnHeadersVisible = False
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.PrcGrd.DefaultCellStyle = DataGridViewCellStyle2
        Me.PrcGrd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PrcGrd.Location = New System.Drawing.Point(0, 20)
        Me.PrcGrd.Margin = New System.Windows.Forms.Padding(0)
        Me.PrcGrd.Name = "PrcGrd"
        Me.PrcGrd.RowHeadersVisible = False
        Me.PrcGrd.Size = New System.Drawing.Size(734, 530)
        '
        'TblTit
        '
        Me.TblTit.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TblTit.Location = New System.Drawing.Point(0, 0)
        Me.TblTit.Margin = New System.Windows.Forms.Padding(0)
        Me.TblTit.Name = "TblTit"
        Me.TblTit.Size = New System.Drawing.Size(734, 20)
        Me.TblTit.Text = "Table Title"
        Me.TblTit.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TooBar
        '
        Me.TooBar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.TooBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TblPik, Me.TblMak, Me.TblSty, Me.ToolStripSeparator4, Me.TblNew, Me.FilLod, Me.FilSav, Me.TblPrt, Me.ToolStripSeparator6, Me.ClpCut, Me.ClpCpy, Me.ClpPst, Me.ToolStripSeparator3, Me.AliLft, Me.AliCen, Me.AliRgt, Me.ToolStripSeparator8, Me.RowDel, Me.RowIns, Me.RowAdd, Me.ColDel, Me.ColIns, Me.ColAdd, Me.ToolStripSeparator7, Me.SrtAsc, Me.SrtDes, Me.ToolStripSeparator5, Me.Help})
        Me.TooBar.Location = New System.Drawing.Point(6, 16)
        Me.TooBar.Name = "TooBar"
        Me.TooBar.Padding = New System.Windows.Forms.Padding(0)
        Me.TooBar.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.TooBar.Size = New System.Drawing.Size(734, 25)
        '
        'TblPik
        '
        Me.TblPik.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TblPik.Image = Global.ZalvaVio.My.Resources.Resources.PICKOBJ_DK
        Me.TblPik.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TblPik.Name = "TblPik"
        Me.TblPik.Size = New System.Drawing.Size(23, 22)
        Me.TblPik.Tag = "PICKOBJ"
        Me.TblPik.Text = "Load from Drawing"
        '
        'TblMak
        '
        Me.TblMak.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TblMak.Image = Global.ZalvaVio.My.Resources.Resources.ACCEPT_DK
        Me.TblMak.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TblMak.Name = "TblMak"
        Me.TblMak.Size = New System.Drawing.Size(23, 22)
        Me.TblMak.Tag = "ACCEPT"
        Me.TblMak.Text = "Create Table"
        '
        'TblSty
        '
        Me.TblSty.Name = "TblSty"
        Me.TblSty.Size = New System.Drawing.Size(121, 25)
        Me.TblSty.Sorted = True
        Me.TblSty.ToolTipText = "Table Style"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 25)
        '
        'TblNew
        '
        Me.TblNew.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TblNew.Image = Global.ZalvaVio.My.Resources.Resources.NEW_DK
        Me.TblNew.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TblNew.Name = "TblNew"
        Me.TblNew.Size = New System.Drawing.Size(23, 22)
        Me.TblNew.Tag = "NEW"
        Me.TblNew.Text = "Clear Grid"
        '
        'FilLod
        '
        Me.FilLod.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.FilLod.Image = Global.ZalvaVio.My.Resources.Resources.OPEN_DK
        Me.FilLod.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.FilLod.Name = "FilLod"
        Me.FilLod.Size = New System.Drawing.Size(23, 22)
        Me.FilLod.Tag = "OPEN"
        Me.FilLod.Text = "Load File ..."
        '
        'FilSav
        '
        Me.FilSav.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.FilSav.Image = Global.ZalvaVio.My.Resources.Resources.SAVE_DK
        Me.FilSav.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.FilSav.Name = "FilSav"
        Me.FilSav.Size = New System.Drawing.Size(23, 22)
        Me.FilSav.Tag = "SAVE"
        Me.FilSav.Text = "Save As ..."
        '
        'TblPrt
        '
        Me.TblPrt.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TblPrt.Image = Global.ZalvaVio.My.Resources.Resources.PRINT_DK
        Me.TblPrt.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TblPrt.Name = "TblPrt"
        Me.TblPrt.Size = New System.Drawing.Size(23, 22)
        Me.TblPrt.Tag = "PRINT"
        Me.TblPrt.Text = "Print"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 25)
        '
        'ClpCut
        '
        Me.ClpCut.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ClpCut.Image = Global.ZalvaVio.My.Resources.Resources.CUT_DK
        Me.ClpCut.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.ClpCut.Name = "ClpCut"
        Me.ClpCut.Size = New System.Drawing.Size(23, 22)
        Me.ClpCut.Tag = "CUT"
        Me.ClpCut.Text = "Cut"
        '
        'ClpCpy
        '
        Me.ClpCpy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ClpCpy.Image = Global.ZalvaVio.My.Resources.Resources.COPY_DK
        Me.ClpCpy.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.ClpCpy.Name = "ClpCpy"
        Me.ClpCpy.Size = New System.Drawing.Size(23, 22)
        Me.ClpCpy.Tag = "COPY"
        Me.ClpCpy.Text = "Copy"
        '
        'ClpPst
        '
        Me.ClpPst.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ClpPst.Image = Global.ZalvaVio.My.Resources.Resources.PASTE_DK
        Me.ClpPst.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.ClpPst.Name = "ClpPst"
        Me.ClpPst.Size = New System.Drawing.Size(23, 22)
        Me.ClpPst.Tag = "PASTE"
        Me.ClpPst.Text = "Paste"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'AliLft
        '
        Me.AliLft.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.AliLft.Image = Global.ZalvaVio.My.Resources.Resources.ALILFT_DK
        Me.AliLft.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.AliLft.Name = "AliLft"
        Me.AliLft.Size = New System.Drawing.Size(23, 22)
        Me.AliLft.Tag = "ALILFT"
        Me.AliLft.Text = "Align Left"
        '
        'AliCen
        '
        Me.AliCen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.AliCen.Image = Global.ZalvaVio.My.Resources.Resources.ALICEN_DK
        Me.AliCen.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.AliCen.Name = "AliCen"
        Me.AliCen.Size = New System.Drawing.Size(23, 22)
        Me.AliCen.Tag = "ALICEN"
        Me.AliCen.Text = "Align Center"
        '
        'AliRgt
        '
        Me.AliRgt.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.AliRgt.Image = Global.ZalvaVio.My.Resources.Resources.ALIRGT_DK
        Me.AliRgt.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.AliRgt.Name = "AliRgt"
        Me.AliRgt.Size = New System.Drawing.Size(23, 22)
        Me.AliRgt.Tag = "ALIRGT"
        Me.AliRgt.Text = "Align Right"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(6, 25)
        '
        'RowDel
        '
        Me.RowDel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.RowDel.Image = Global.ZalvaVio.My.Resources.Resources.ROWDELBOT_DK
        Me.RowDel.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.RowDel.Name = "RowDel"
        Me.RowDel.Size = New System.Drawing.Size(23, 22)
        Me.RowDel.Tag = "ROWDELBOT"
        Me.RowDel.Text = "Delete Row"
        '
        'RowIns
        '
        Me.RowIns.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.RowIns.Image = Global.ZalvaVio.My.Resources.Resources.ROWINSMID_DK
        Me.RowIns.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.RowIns.Name = "RowIns"
        Me.RowIns.Size = New System.Drawing.Size(23, 22)
        Me.RowIns.Tag = "ROWINSMID"
        Me.RowIns.Text = "Insert Row"
        '
        'RowAdd
        '
        Me.RowAdd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.RowAdd.Image = Global.ZalvaVio.My.Resources.Resources.ROWADDBOT_DK
        Me.RowAdd.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.RowAdd.Name = "RowAdd"
        Me.RowAdd.Size = New System.Drawing.Size(23, 22)
        Me.RowAdd.Tag = "ROWADDBOT"
        Me.RowAdd.Text = "Add Row"
        '
        'ColDel
        '
        Me.ColDel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ColDel.Image = Global.ZalvaVio.My.Resources.Resources.COLDELMID_DK
        Me.ColDel.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.ColDel.Name = "ColDel"
        Me.ColDel.Size = New System.Drawing.Size(23, 22)
        Me.ColDel.Tag = "COLDELMID"
        Me.ColDel.Text = "Delete Column"
        '
        'ColIns
        '
        Me.ColIns.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ColIns.Image = Global.ZalvaVio.My.Resources.Resources.COLINSMID_DK
        Me.ColIns.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.ColIns.Name = "ColIns"
        Me.ColIns.Size = New System.Drawing.Size(23, 22)
        Me.ColIns.Tag = "COLINSMID"
        Me.ColIns.Text = "Insert Column"
        '
        'ColAdd
        '
        Me.ColAdd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ColAdd.Image = Global.ZalvaVio.My.Resources.Resources.COLADDRGT_DK
        Me.ColAdd.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.ColAdd.Name = "ColAdd"
        Me.ColAdd.Size = New System.Drawing.Size(23, 22)
        Me.ColAdd.Tag = "COLADDRGT"
        Me.ColAdd.Text = "Add Column"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(6, 25)
        '
        'SrtAsc
        '
        Me.SrtAsc.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SrtAsc.Image = Global.ZalvaVio.My.Resources.Resources.SORTASC_DK
        Me.SrtAsc.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.SrtAsc.Name = "SrtAsc"
        Me.SrtAsc.Size = New System.Drawing.Size(23, 22)
        Me.SrtAsc.Tag = "SORTASC"
        Me.SrtAsc.Text = "Sort"
        '
        'SrtDes
        '
        Me.SrtDes.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SrtDes.Image = Global.ZalvaVio.My.Resources.Resources.SORTDES_DK
        Me.SrtDes.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.SrtDes.Name = "SrtDes"
        Me.SrtDes.Size = New System.Drawing.Size(23, 22)
        Me.SrtDes.Tag = "SORTDES"
        Me.SrtDes.Text = "Sort Descending"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 25)
        '
        'Help
        '
        Me.Help.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Help.Image = Global.ZalvaVio.My.Resources.Resources.HELP_DK
        Me.Help.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.Help.Name = "Help"
        Me.Help.Size = New System.Drawing.Size(23, 22)
        Me.Help.Tag = "HELP"
        Me.Help.Text = "Show Help"
        '
        'TblCreateNew
        '
        Me.ClientSize = New System.Drawing.Size(758, 606)
        Me.Controls.Add(Me.DatFrm)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "TblCreateNew"
        Me.Padding = New System.Windows.Forms.Padding(6, 3, 6, 6)
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ZalvaVio Table Editor"
        Me.DatFrm.ResumeLayout(False)
        Me.DatFrm.PerformLayout()
        Me.MainLayout.ResumeLayout(False)
        Me.MainLayout.PerformLayout()
        Me.TooBar.ResumeLayout(False)
        Me.TooBar.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DatFrm As GroupBox
    Friend WithEvents PrcGrd As DataGridView
    Friend WithEvents TooBar As ToolStrip
    Friend WithEvents ToolStripSeparator4 As ToolStripSeparator
    Friend WithEvents RowAdd As ToolStripButton
    Friend WithEvents RowDel As ToolStripButton
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents ColAdd As ToolStripButton
    Friend WithEvents ColDel As ToolStripButton
    Friend WithEvents Help As ToolStripButton
    Friend WithEvents TblMak As ToolStripButton
    Friend WithEvents MainLayout As TableLayoutPanel
    Friend WithEvents TblTit As TextBox
    Friend WithEvents TblSty As ToolStripComboBox
    Friend WithEvents ClpCut As ToolStripButton
    Friend WithEvents ClpCpy As ToolStripButton
    Friend WithEvents ClpPst As ToolStripButton
    Friend WithEvents SrtAsc As ToolStripButton
    Friend WithEvents ToolStripSeparator5 As ToolStripSeparator
    Friend WithEvents AliLft As ToolStripButton
    Friend WithEvents AliCen As ToolStripButton
    Friend WithEvents AliRgt As ToolStripButton
    Friend WithEvents FilLod As ToolStripButton
    Friend WithEvents FilSav As ToolStripButton
    Friend WithEvents TblPik As ToolStripButton
    Friend WithEvents TblPrt As ToolStripButton
    Friend WithEvents ToolStripSeparator6 As ToolStripSeparator
    Friend WithEvents TblNew As ToolStripButton
    Friend WithEvents ToolStripSeparator7 As ToolStripSeparator
    Friend WithEvents SrtDes As ToolStripButton
    Friend WithEvents ToolStripSeparator8 As ToolStripSeparator
    Friend WithEvents RowIns As ToolStripButton
    Friend WithEvents ColIns As ToolStripButton
End Class
