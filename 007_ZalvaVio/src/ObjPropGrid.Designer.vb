<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ObjPropGrid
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ObjPropGrid))
        Me.SidBar = New System.Windows.Forms.ToolStrip()
        Me.Accept = New System.Windows.Forms.ToolStripButton()
        Me.Cancel = New System.Windows.Forms.ToolStripButton()
        Me.VerOne = New System.Windows.Forms.ToolStripSeparator()
        Me.TbrZom = New System.Windows.Forms.ToolStripButton()
        Me.VerTwo = New System.Windows.Forms.ToolStripSeparator()
        Me.TbrAsc = New System.Windows.Forms.ToolStripButton()
        Me.TbrDes = New System.Windows.Forms.ToolStripButton()
        Me.VerThr = New System.Windows.Forms.ToolStripSeparator()
        Me.TbrCpy = New System.Windows.Forms.ToolStripButton()
        Me.TbrPrt = New System.Windows.Forms.ToolStripButton()
        Me.TbrTbl = New System.Windows.Forms.ToolStripButton()
        Me.TbrExl = New System.Windows.Forms.ToolStripButton()
        Me.TbrWrd = New System.Windows.Forms.ToolStripButton()
        Me.VerFou = New System.Windows.Forms.ToolStripSeparator()
        Me.ShoHlp = New System.Windows.Forms.ToolStripButton()
        Me.TopBar = New System.Windows.Forms.ToolStrip()
        Me.ObjSel = New System.Windows.Forms.ToolStripButton()
        Me.DatImp = New System.Windows.Forms.ToolStripButton()
        Me.DatExp = New System.Windows.Forms.ToolStripButton()
        Me.TblLst = New System.Windows.Forms.ToolStripComboBox()
        Me.HorOne = New System.Windows.Forms.ToolStripSeparator()
        Me.ColHid = New System.Windows.Forms.ToolStripButton()
        Me.ColDel = New System.Windows.Forms.ToolStripButton()
        Me.HorTwo = New System.Windows.Forms.ToolStripSeparator()
        Me.ActLbl = New System.Windows.Forms.ToolStripLabel()
        Me.ActLst = New System.Windows.Forms.ToolStripComboBox()
        Me.LabOne = New System.Windows.Forms.ToolStripLabel()
        Me.ValOne = New System.Windows.Forms.ToolStripTextBox()
        Me.LabTwo = New System.Windows.Forms.ToolStripLabel()
        Me.ValTwo = New System.Windows.Forms.ToolStripTextBox()
        Me.CmdBeg = New System.Windows.Forms.ToolStripButton()
        Me.WrkGrd = New System.Windows.Forms.DataGridView()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.TooTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.FrmLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.SidBar.SuspendLayout()
        Me.TopBar.SuspendLayout()
        Me.FrmLyo.SuspendLayout()
        Me.SuspendLayout()
        '
        'SidBar
        '
        Me.SidBar.Dock = System.Windows.Forms.DockStyle.None
        Me.SidBar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.SidBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Accept, Me.Cancel, Me.VerOne, Me.TbrZom, Me.VerTwo, Me.TbrAsc, Me.TbrDes, Me.VerThr, Me.TbrCpy, Me.TbrPrt, Me.TbrTbl, Me.TbrExl, Me.TbrWrd, Me.VerFou, Me.ShoHlp})
        Me.SidBar.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.VerticalStackWithOverflow
        Me.SidBar.Location = New System.Drawing.Point(0, 26)
        Me.SidBar.Name = "SidBar"
        Me.SidBar.Padding = New System.Windows.Forms.Padding(0, 0, 0, 3)
        Me.SidBar.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.SidBar.Size = New System.Drawing.Size(20, 301)
        '
        'Accept
        '
        Me.Accept.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Accept.Image = Global.ZalvaVio.My.Resources.Resources.ACCEPT_DK
        Me.Accept.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.Accept.Name = "Accept"
        Me.Accept.Size = New System.Drawing.Size(19, 20)
        Me.Accept.Tag = "ACCEPT"
        Me.Accept.Text = "Accept"
        '
        'Cancel
        '
        Me.Cancel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Cancel.Image = Global.ZalvaVio.My.Resources.Resources.CANCEL_DK
        Me.Cancel.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(19, 20)
        Me.Cancel.Tag = "CANCEL"
        Me.Cancel.Text = "Cancel"
        '
        'VerOne
        '
        Me.VerOne.Name = "VerOne"
        Me.VerOne.Size = New System.Drawing.Size(19, 6)
        '
        'TbrZom
        '
        Me.TbrZom.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TbrZom.Image = Global.ZalvaVio.My.Resources.Resources.ZOOMOBJ_DK
        Me.TbrZom.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TbrZom.Name = "TbrZom"
        Me.TbrZom.Size = New System.Drawing.Size(19, 20)
        Me.TbrZom.Tag = "ZOOMOBJ"
        Me.TbrZom.Text = "Zoom Object"
        '
        'VerTwo
        '
        Me.VerTwo.Name = "VerTwo"
        Me.VerTwo.Size = New System.Drawing.Size(19, 6)
        '
        'TbrAsc
        '
        Me.TbrAsc.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TbrAsc.Image = Global.ZalvaVio.My.Resources.Resources.SORTASC_DK
        Me.TbrAsc.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TbrAsc.Name = "TbrAsc"
        Me.TbrAsc.Size = New System.Drawing.Size(19, 20)
        Me.TbrAsc.Tag = "SORTASC"
        Me.TbrAsc.Text = "Sort Ascending"
        '
        'TbrDes
        '
        Me.TbrDes.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TbrDes.Image = Global.ZalvaVio.My.Resources.Resources.SORTDES_DK
        Me.TbrDes.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TbrDes.Name = "TbrDes"
        Me.TbrDes.Size = New System.Drawing.Size(19, 20)
        Me.TbrDes.Tag = "SORTDES"
        Me.TbrDes.Text = "Sort Descending"
        '
        'VerThr
        '
        Me.VerThr.Name = "VerThr"
        Me.VerThr.Size = New System.Drawing.Size(19, 6)
        '
        'TbrCpy
        '
        Me.TbrCpy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TbrCpy.Image = Global.ZalvaVio.My.Resources.Resources.COPY_DK
        Me.TbrCpy.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TbrCpy.Name = "TbrCpy"
        Me.TbrCpy.Size = New System.Drawing.Size(19, 20)
        Me.TbrCpy.Tag = "COPY"
        Me.TbrCpy.Text = "Copy to Clipboard"
        '
        'TbrPrt
        '
        Me.TbrPrt.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TbrPrt.Image = Global.ZalvaVio.My.Resources.Resources.PRINT_DK
        Me.TbrPrt.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TbrPrt.Name = "TbrPrt"
        Me.TbrPrt.Size = New System.Drawing.Size(19, 20)
        Me.TbrPrt.Tag = "PRINT"
        Me.TbrPrt.Text = "Print"
        '
        'TbrTbl
        '
        Me.TbrTbl.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TbrTbl.Image = Global.ZalvaVio.My.Resources.Resources.CAD_DK
        Me.TbrTbl.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TbrTbl.Name = "TbrTbl"
        Me.TbrTbl.Size = New System.Drawing.Size(19, 20)
        Me.TbrTbl.Tag = "CAD"
        Me.TbrTbl.Text = "Place as Table"
        '
        'TbrExl
        '
        Me.TbrExl.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TbrExl.Image = Global.ZalvaVio.My.Resources.Resources.EXCEL_DK
        Me.TbrExl.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TbrExl.Name = "TbrExl"
        Me.TbrExl.Size = New System.Drawing.Size(19, 20)
        Me.TbrExl.Tag = "EXCEL"
        Me.TbrExl.Text = "Export To Excel"
        '
        'TbrWrd
        '
        Me.TbrWrd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TbrWrd.Image = Global.ZalvaVio.My.Resources.Resources.WORD_DK
        Me.TbrWrd.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TbrWrd.Name = "TbrWrd"
        Me.TbrWrd.Size = New System.Drawing.Size(19, 20)
        Me.TbrWrd.Tag = "WORD"
        Me.TbrWrd.Text = "Export to Word"
        '
        'VerFou
        '
        Me.VerFou.Name = "VerFou"
        Me.VerFou.Size = New System.Drawing.Size(19, 6)
        '
        'ShoHlp
        '
        Me.ShoHlp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ShoHlp.Image = Global.ZalvaVio.My.Resources.Resources.HELP_DK
        Me.ShoHlp.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.ShoHlp.Name = "ShoHlp"
        Me.ShoHlp.Size = New System.Drawing.Size(19, 20)
        Me.ShoHlp.Tag = "HELP"
        Me.ShoHlp.Text = "Show Help"
        '
        'TopBar
        '
        Me.TopBar.Dock = System.Windows.Forms.DockStyle.None
        Me.TopBar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.TopBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ObjSel, Me.DatImp, Me.DatExp, Me.TblLst, Me.HorOne, Me.ColHid, Me.ColDel, Me.HorTwo, Me.ActLbl, Me.ActLst, Me.LabOne, Me.ValOne, Me.LabTwo, Me.ValTwo, Me.CmdBeg})
        Me.TopBar.Location = New System.Drawing.Point(20, 0)
        Me.TopBar.Name = "TopBar"
        Me.TopBar.Padding = New System.Windows.Forms.Padding(0, 0, 0, 3)
        Me.TopBar.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.TopBar.Size = New System.Drawing.Size(713, 26)
        '
        'ObjSel
        '
        Me.ObjSel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ObjSel.Image = Global.ZalvaVio.My.Resources.Resources.PICKOBJ_DK
        Me.ObjSel.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.ObjSel.Name = "ObjSel"
        Me.ObjSel.Size = New System.Drawing.Size(23, 20)
        Me.ObjSel.Tag = "PICKOBJ"
        Me.ObjSel.Text = "Select Objects"
        '
        'DatImp
        '
        Me.DatImp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.DatImp.Image = Global.ZalvaVio.My.Resources.Resources.IMPORT_DK
        Me.DatImp.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.DatImp.Name = "DatImp"
        Me.DatImp.Size = New System.Drawing.Size(23, 20)
        Me.DatImp.Tag = "IMPORT"
        Me.DatImp.Text = "Import Data"
        '
        'DatExp
        '
        Me.DatExp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.DatExp.Image = Global.ZalvaVio.My.Resources.Resources.EXPORT_DK
        Me.DatExp.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.DatExp.Name = "DatExp"
        Me.DatExp.Size = New System.Drawing.Size(23, 20)
        Me.DatExp.Tag = "EXPORT"
        Me.DatExp.Text = "Export Data"
        '
        'TblLst
        '
        Me.TblLst.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TblLst.Name = "TblLst"
        Me.TblLst.Size = New System.Drawing.Size(150, 23)
        Me.TblLst.Sorted = True
        '
        'HorOne
        '
        Me.HorOne.Name = "HorOne"
        Me.HorOne.Size = New System.Drawing.Size(6, 23)
        '
        'ColHid
        '
        Me.ColHid.CheckOnClick = True
        Me.ColHid.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ColHid.Image = Global.ZalvaVio.My.Resources.Resources.LOCKED_DK
        Me.ColHid.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.ColHid.Name = "ColHid"
        Me.ColHid.Size = New System.Drawing.Size(23, 20)
        Me.ColHid.Tag = "LOCKED"
        Me.ColHid.ToolTipText = "Show ReadOnly Columns"
        '
        'ColDel
        '
        Me.ColDel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ColDel.Image = Global.ZalvaVio.My.Resources.Resources.COLDELMID_DK
        Me.ColDel.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.ColDel.Name = "ColDel"
        Me.ColDel.Size = New System.Drawing.Size(23, 20)
        Me.ColDel.Tag = "COLDELMID"
        Me.ColDel.Text = "Delete Column"
        '
        'HorTwo
        '
        Me.HorTwo.Name = "HorTwo"
        Me.HorTwo.Size = New System.Drawing.Size(6, 23)
        '
        'ActLbl
        '
        Me.ActLbl.Name = "ActLbl"
        Me.ActLbl.Size = New System.Drawing.Size(45, 20)
        Me.ActLbl.Text = "Action:"
        '
        'ActLst
        '
        Me.ActLst.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ActLst.Name = "ActLst"
        Me.ActLst.Size = New System.Drawing.Size(150, 23)
        '
        'LabOne
        '
        Me.LabOne.Name = "LabOne"
        Me.LabOne.Size = New System.Drawing.Size(38, 20)
        Me.LabOne.Text = "Value:"
        '
        'ValOne
        '
        Me.ValOne.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ValOne.Name = "ValOne"
        Me.ValOne.Size = New System.Drawing.Size(66, 23)
        '
        'LabTwo
        '
        Me.LabTwo.Name = "LabTwo"
        Me.LabTwo.Size = New System.Drawing.Size(38, 20)
        Me.LabTwo.Text = "Value:"
        '
        'ValTwo
        '
        Me.ValTwo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ValTwo.Name = "ValTwo"
        Me.ValTwo.Size = New System.Drawing.Size(66, 23)
        '
        'CmdBeg
        '
        Me.CmdBeg.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.CmdBeg.Image = Global.ZalvaVio.My.Resources.Resources.COG_DK
        Me.CmdBeg.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.CmdBeg.Name = "CmdBeg"
        Me.CmdBeg.Size = New System.Drawing.Size(23, 20)
        Me.CmdBeg.Tag = "COG"
        Me.CmdBeg.Text = "Process Command"
        '
        'WrkGrd
        '
        Me.WrkGrd.AllowUserToAddRows = False
        Me.WrkGrd.AllowUserToDeleteRows = False
        Me.WrkGrd.AllowUserToOrderColumns = True
        Me.WrkGrd.AllowUserToResizeRows = False
        Me.WrkGrd.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.WrkGrd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WrkGrd.Location = New System.Drawing.Point(23, 29)
        Me.WrkGrd.Name = "WrkGrd"
        Me.WrkGrd.RowHeadersWidth = 26
        Me.WrkGrd.Size = New System.Drawing.Size(752, 403)
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(200, 100)
        '
        'FrmLyo
        '
        Me.FrmLyo.ColumnCount = 3
        Me.FrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.FrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.FrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.FrmLyo.Controls.Add(Me.WrkGrd, 1, 1)
        Me.FrmLyo.Controls.Add(Me.SidBar, 0, 1)
        Me.FrmLyo.Controls.Add(Me.TopBar, 1, 0)
        Me.FrmLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FrmLyo.Location = New System.Drawing.Point(3, 3)
        Me.FrmLyo.Name = "FrmLyo"
        Me.FrmLyo.RowCount = 2
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.FrmLyo.Size = New System.Drawing.Size(778, 435)
        '
        'ObjPropGrid
        '
        Me.ClientSize = New System.Drawing.Size(784, 441)
        Me.Controls.Add(Me.FrmLyo)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(400, 200)
        Me.Name = "ObjPropGrid"
        Me.Padding = New System.Windows.Forms.Padding(3)
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Object Properties Manager"
        Me.SidBar.ResumeLayout(False)
        Me.SidBar.PerformLayout()
        Me.TopBar.ResumeLayout(False)
        Me.TopBar.PerformLayout()
        Me.FrmLyo.ResumeLayout(False)
        Me.FrmLyo.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents WrkGrd As System.Windows.Forms.DataGridView
    Friend WithEvents TopBar As System.Windows.Forms.ToolStrip
    Friend WithEvents ActLbl As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ActLst As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents LabOne As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ValOne As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents LabTwo As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ValTwo As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents CmdBeg As System.Windows.Forms.ToolStripButton
    Friend WithEvents SidBar As System.Windows.Forms.ToolStrip
    Friend WithEvents TbrZom As System.Windows.Forms.ToolStripButton
    Friend WithEvents VerTwo As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TbrCpy As System.Windows.Forms.ToolStripButton
    Friend WithEvents TbrPrt As System.Windows.Forms.ToolStripButton
    Friend WithEvents TbrTbl As System.Windows.Forms.ToolStripButton
    Friend WithEvents TbrExl As System.Windows.Forms.ToolStripButton
    Friend WithEvents TbrWrd As System.Windows.Forms.ToolStripButton
    Friend WithEvents ShoHlp As System.Windows.Forms.ToolStripButton
    Friend WithEvents TbrAsc As System.Windows.Forms.ToolStripButton
    Friend WithEvents TbrDes As System.Windows.Forms.ToolStripButton
    Friend WithEvents VerThr As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents VerFou As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TooTip As System.Windows.Forms.ToolTip
    Friend WithEvents DatImp As System.Windows.Forms.ToolStripButton
    Friend WithEvents DatExp As System.Windows.Forms.ToolStripButton
    Friend WithEvents HorTwo As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TblLst As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ObjSel As System.Windows.Forms.ToolStripButton
    Friend WithEvents FrmLyo As TableLayoutPanel
    Friend WithEvents Accept As ToolStripButton
    Friend WithEvents Cancel As ToolStripButton
    Friend WithEvents VerOne As ToolStripSeparator
    Friend WithEvents ColHid As ToolStripButton
    Friend WithEvents ColDel As ToolStripButton
    Friend WithEvents HorOne As ToolStripSeparator
End Class
