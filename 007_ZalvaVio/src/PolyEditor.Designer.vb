<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PolyEditor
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PolyEditor))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.TopBar = New System.Windows.Forms.ToolStrip()
        Me.TbrNew = New System.Windows.Forms.ToolStripDropDownButton()
        Me.New2DP = New System.Windows.Forms.ToolStripMenuItem()
        Me.New3DP = New System.Windows.Forms.ToolStripMenuItem()
        Me.PlnLod = New System.Windows.Forms.ToolStripButton()
        Me.PlnSav = New System.Windows.Forms.ToolStripButton()
        Me.TopOne = New System.Windows.Forms.ToolStripSeparator()
        Me.PntPik = New System.Windows.Forms.ToolStripButton()
        Me.VtxSho = New System.Windows.Forms.ToolStripButton()
        Me.TopTwo = New System.Windows.Forms.ToolStripSeparator()
        Me.RowDel = New System.Windows.Forms.ToolStripButton()
        Me.RowIns = New System.Windows.Forms.ToolStripButton()
        Me.RowAdd = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.TbrSav = New System.Windows.Forms.ToolStripButton()
        Me.TbrPrt = New System.Windows.Forms.ToolStripButton()
        Me.TbrTbl = New System.Windows.Forms.ToolStripButton()
        Me.TbrExl = New System.Windows.Forms.ToolStripButton()
        Me.TbrWrd = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ElvLab = New System.Windows.Forms.ToolStripLabel()
        Me.ElvFld = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ShoHlp = New System.Windows.Forms.ToolStripButton()
        Me.PrcGrd = New System.Windows.Forms.DataGridView()
        Me.VtxHor = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VtxVer = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VtxElv = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BegWid = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.EndWid = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BulFac = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TopBar.SuspendLayout()
        Me.SuspendLayout()
        '
        'TopBar
        '
        Me.TopBar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.TopBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TbrNew, Me.PlnLod, Me.PlnSav, Me.TopOne, Me.PntPik, Me.VtxSho, Me.TopTwo, Me.RowDel, Me.RowIns, Me.RowAdd, Me.ToolStripSeparator1, Me.TbrSav, Me.TbrPrt, Me.TbrTbl, Me.TbrExl, Me.TbrWrd, Me.ToolStripSeparator2, Me.ElvLab, Me.ElvFld, Me.ToolStripSeparator3, Me.ShoHlp})
        Me.TopBar.Location = New System.Drawing.Point(6, 6)
        Me.TopBar.Name = "TopBar"
        Me.TopBar.Padding = New System.Windows.Forms.Padding(0, 0, 0, 2)
        Me.TopBar.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.TopBar.Size = New System.Drawing.Size(469, 25)
        '
        'TbrNew
        '
        Me.TbrNew.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TbrNew.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.New2DP, Me.New3DP})
        Me.TbrNew.Image = Global.ZalvaVio.My.Resources.Resources.NEW_DK
        Me.TbrNew.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TbrNew.Name = "TbrNew"
        Me.TbrNew.Size = New System.Drawing.Size(29, 20)
        Me.TbrNew.Tag = "NEW"
        Me.TbrNew.Text = "New"
        '
        'New2DP
        '
        Me.New2DP.Name = "New2DP"
        Me.New2DP.Size = New System.Drawing.Size(152, 22)
        Me.New2DP.Text = "2D"
        '
        'New3DP
        '
        Me.New3DP.Name = "New3DP"
        Me.New3DP.Size = New System.Drawing.Size(152, 22)
        Me.New3DP.Text = "3D"
        '
        'PlnLod
        '
        Me.PlnLod.AccessibleDescription = "D"
        Me.PlnLod.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.PlnLod.Image = Global.ZalvaVio.My.Resources.Resources.OPEN_DK
        Me.PlnLod.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.PlnLod.Name = "PlnLod"
        Me.PlnLod.Size = New System.Drawing.Size(23, 20)
        Me.PlnLod.Tag = "OPEN"
        Me.PlnLod.Text = "Open Existing Polyline"
        '
        'PlnSav
        '
        Me.PlnSav.AccessibleDescription = "D"
        Me.PlnSav.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.PlnSav.Image = Global.ZalvaVio.My.Resources.Resources.SAVE_DK
        Me.PlnSav.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.PlnSav.Name = "PlnSav"
        Me.PlnSav.Size = New System.Drawing.Size(23, 20)
        Me.PlnSav.Tag = "SAVE"
        Me.PlnSav.Text = "Save Polyline"
        '
        'TopOne
        '
        Me.TopOne.AccessibleDescription = "D"
        Me.TopOne.Name = "TopOne"
        Me.TopOne.Size = New System.Drawing.Size(6, 23)
        '
        'PntPik
        '
        Me.PntPik.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.PntPik.Image = Global.ZalvaVio.My.Resources.Resources.PICKHOL_DK
        Me.PntPik.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.PntPik.Name = "PntPik"
        Me.PntPik.Size = New System.Drawing.Size(23, 20)
        Me.PntPik.Tag = "PICKHOL"
        Me.PntPik.Text = "Pick Point in Drawing"
        '
        'VtxSho
        '
        Me.VtxSho.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.VtxSho.Image = Global.ZalvaVio.My.Resources.Resources.INFO_DK
        Me.VtxSho.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.VtxSho.Name = "VtxSho"
        Me.VtxSho.Size = New System.Drawing.Size(23, 20)
        Me.VtxSho.Tag = "INFO"
        Me.VtxSho.Text = "Show Vertex Location"
        '
        'TopTwo
        '
        Me.TopTwo.Name = "TopTwo"
        Me.TopTwo.Size = New System.Drawing.Size(6, 23)
        '
        'RowDel
        '
        Me.RowDel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.RowDel.Image = Global.ZalvaVio.My.Resources.Resources.ROWDELMID_DK
        Me.RowDel.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.RowDel.Name = "RowDel"
        Me.RowDel.Size = New System.Drawing.Size(23, 20)
        Me.RowDel.Tag = "ROWDELMID"
        Me.RowDel.Text = "Delete Row"
        '
        'RowIns
        '
        Me.RowIns.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.RowIns.Image = Global.ZalvaVio.My.Resources.Resources.ROWINSMID_DK
        Me.RowIns.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.RowIns.Name = "RowIns"
        Me.RowIns.Size = New System.Drawing.Size(23, 20)
        Me.RowIns.Tag = "ROWINSMID"
        Me.RowIns.Text = "Insert Row"
        '
        'RowAdd
        '
        Me.RowAdd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.RowAdd.Image = Global.ZalvaVio.My.Resources.Resources.ROWADDBOT_DK
        Me.RowAdd.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.RowAdd.Name = "RowAdd"
        Me.RowAdd.Size = New System.Drawing.Size(23, 20)
        Me.RowAdd.Tag = "ROWADDBOT"
        Me.RowAdd.Text = "Add Row"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 23)
        '
        'TbrSav
        '
        Me.TbrSav.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TbrSav.Image = Global.ZalvaVio.My.Resources.Resources.EXPORT_DK
        Me.TbrSav.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TbrSav.Name = "TbrSav"
        Me.TbrSav.Size = New System.Drawing.Size(23, 20)
        Me.TbrSav.Tag = "EXPORT"
        Me.TbrSav.Text = "Export to File"
        '
        'TbrPrt
        '
        Me.TbrPrt.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TbrPrt.Image = Global.ZalvaVio.My.Resources.Resources.PRINT_DK
        Me.TbrPrt.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TbrPrt.Name = "TbrPrt"
        Me.TbrPrt.Size = New System.Drawing.Size(23, 20)
        Me.TbrPrt.Tag = "PRINT"
        Me.TbrPrt.Text = "Print"
        '
        'TbrTbl
        '
        Me.TbrTbl.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TbrTbl.Image = Global.ZalvaVio.My.Resources.Resources.CAD_DK
        Me.TbrTbl.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TbrTbl.Name = "TbrTbl"
        Me.TbrTbl.Size = New System.Drawing.Size(23, 20)
        Me.TbrTbl.Tag = "CAD"
        Me.TbrTbl.Text = "Send to CAD"
        '
        'TbrExl
        '
        Me.TbrExl.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TbrExl.Image = Global.ZalvaVio.My.Resources.Resources.EXCEL_DK
        Me.TbrExl.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TbrExl.Name = "TbrExl"
        Me.TbrExl.Size = New System.Drawing.Size(23, 20)
        Me.TbrExl.Tag = "EXCEL"
        Me.TbrExl.Text = "Send to Excel"
        '
        'TbrWrd
        '
        Me.TbrWrd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TbrWrd.Image = Global.ZalvaVio.My.Resources.Resources.WORD_DK
        Me.TbrWrd.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TbrWrd.Name = "TbrWrd"
        Me.TbrWrd.Size = New System.Drawing.Size(23, 20)
        Me.TbrWrd.Tag = "WORD"
        Me.TbrWrd.Text = "Send to Word"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 23)
        '
        'ElvLab
        '
        Me.ElvLab.Name = "ElvLab"
        Me.ElvLab.Size = New System.Drawing.Size(31, 20)
        Me.ElvLab.Text = "Elev:"
        '
        'ElvFld
        '
        Me.ElvFld.AutoSize = False
        Me.ElvFld.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ElvFld.Name = "ElvFld"
        Me.ElvFld.Size = New System.Drawing.Size(66, 23)
        Me.ElvFld.TextBoxTextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 23)
        '
        'ShoHlp
        '
        Me.ShoHlp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ShoHlp.Image = Global.ZalvaVio.My.Resources.Resources.HELP_DK
        Me.ShoHlp.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.ShoHlp.Name = "ShoHlp"
        Me.ShoHlp.Size = New System.Drawing.Size(23, 20)
        Me.ShoHlp.Tag = "HELP"
        Me.ShoHlp.Text = "Show Help"
        '
        'PrcGrd
        '
        Me.PrcGrd.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PrcGrd.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.PrcGrd.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.VtxHor, Me.VtxVer, Me.VtxElv, Me.BegWid, Me.EndWid, Me.BulFac})
        Me.PrcGrd.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.PrcGrd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PrcGrd.Location = New System.Drawing.Point(6, 31)
        Me.PrcGrd.Name = "PrcGrd"
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.NullValue = Nothing
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.PrcGrd.RowHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.PrcGrd.RowHeadersWidth = 26
        Me.PrcGrd.RowTemplate.DefaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.PrcGrd.RowTemplate.DefaultCellStyle.NullValue = Nothing
        Me.PrcGrd.Size = New System.Drawing.Size(469, 293)
        '
        'VtxHor
        '
        DataGridViewCellStyle6.Format = "N8"
        Me.VtxHor.DefaultCellStyle = DataGridViewCellStyle6
        Me.VtxHor.HeaderText = "X (East)"
        Me.VtxHor.Name = "VtxHor"
        Me.VtxHor.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.VtxHor.Width = 50
        '
        'VtxVer
        '
        DataGridViewCellStyle2.Format = "N8"
        Me.VtxVer.DefaultCellStyle = DataGridViewCellStyle2
        Me.VtxVer.HeaderText = "Y (North)"
        Me.VtxVer.Name = "VtxVer"
        Me.VtxVer.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.VtxVer.Width = 55
        '
        'VtxElv
        '
        DataGridViewCellStyle3.Format = "N4"
        Me.VtxElv.DefaultCellStyle = DataGridViewCellStyle3
        Me.VtxElv.HeaderText = "Z (Elev)"
        Me.VtxElv.Name = "VtxElv"
        Me.VtxElv.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.VtxElv.Width = 50
        '
        'BegWid
        '
        DataGridViewCellStyle4.Format = "N2"
        Me.BegWid.DefaultCellStyle = DataGridViewCellStyle4
        Me.BegWid.HeaderText = "Width (Beg)"
        Me.BegWid.Name = "BegWid"
        Me.BegWid.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.BegWid.Width = 69
        '
        'EndWid
        '
        DataGridViewCellStyle5.Format = "N2"
        Me.EndWid.DefaultCellStyle = DataGridViewCellStyle5
        Me.EndWid.HeaderText = "Width (End)"
        Me.EndWid.Name = "EndWid"
        Me.EndWid.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.EndWid.Width = 69
        '
        'BulFac
        '
        DataGridViewCellStyle7.Format = "N8"
        Me.BulFac.DefaultCellStyle = DataGridViewCellStyle7
        Me.BulFac.HeaderText = "Arc Bulge"
        Me.BulFac.Name = "BulFac"
        Me.BulFac.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.BulFac.Width = 59
        '
        'PolyEditor
        '
        Me.ClientSize = New System.Drawing.Size(481, 330)
        Me.Controls.Add(Me.PrcGrd)
        Me.Controls.Add(Me.TopBar)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(480, 200)
        Me.Name = "PolyEditor"
        Me.Padding = New System.Windows.Forms.Padding(6)
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ZalvaVio Polyline Editor"
        Me.TopBar.ResumeLayout(False)
        Me.TopBar.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TopBar As System.Windows.Forms.ToolStrip
    Friend WithEvents PlnLod As System.Windows.Forms.ToolStripButton
    Friend WithEvents PlnSav As System.Windows.Forms.ToolStripButton
    Friend WithEvents TopOne As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TopTwo As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ShoHlp As System.Windows.Forms.ToolStripButton
    Friend WithEvents RowDel As System.Windows.Forms.ToolStripButton
    Friend WithEvents RowIns As System.Windows.Forms.ToolStripButton
    Friend WithEvents RowAdd As System.Windows.Forms.ToolStripButton
    Friend WithEvents PrcGrd As System.Windows.Forms.DataGridView
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PntPik As System.Windows.Forms.ToolStripButton
    Friend WithEvents TbrSav As System.Windows.Forms.ToolStripButton
    Friend WithEvents TbrPrt As System.Windows.Forms.ToolStripButton
    Friend WithEvents TbrTbl As System.Windows.Forms.ToolStripButton
    Friend WithEvents TbrExl As System.Windows.Forms.ToolStripButton
    Friend WithEvents TbrWrd As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TbrNew As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents New2DP As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents New3DP As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VtxHor As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VtxVer As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VtxElv As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BegWid As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents EndWid As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BulFac As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ElvLab As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ElvFld As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents VtxSho As System.Windows.Forms.ToolStripButton
End Class
