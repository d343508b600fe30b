<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DwgPropsLink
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
        Me.OptFrm = New System.Windows.Forms.GroupBox()
        Me.OptPan = New System.Windows.Forms.Panel()
        Me.DwgBak = New System.Windows.Forms.CheckBox()
        Me.PreDat = New System.Windows.Forms.CheckBox()
        Me.PrcFrm = New System.Windows.Forms.GroupBox()
        Me.PrcLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.ShoHlp = New System.Windows.Forms.Button()
        Me.StartStop = New System.Windows.Forms.Button()
        Me.FrmLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.TagGrd = New System.Windows.Forms.DataGridView()
        Me.BlkFrm = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.BlkChk = New System.Windows.Forms.CheckBox()
        Me.PrmFrm = New System.Windows.Forms.GroupBox()
        Me.PrmLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.BlkLbl = New System.Windows.Forms.Label()
        Me.BlkNam = New System.Windows.Forms.TextBox()
        Me.TagLbl = New System.Windows.Forms.Label()
        Me.PrcChk = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.PrpVal = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DwgLst = New ZalvaVio.CtlDwgProc()
        Me.OptFrm.SuspendLayout()
        Me.OptPan.SuspendLayout()
        Me.PrcFrm.SuspendLayout()
        Me.PrcLyo.SuspendLayout()
        Me.FrmLyo.SuspendLayout()
        Me.BlkFrm.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.PrmFrm.SuspendLayout()
        Me.PrmLyo.SuspendLayout()
        Me.SuspendLayout()
        '
        'OptFrm
        '
        Me.OptFrm.AutoSize = True
        Me.OptFrm.BackColor = System.Drawing.SystemColors.Control
        Me.OptFrm.Controls.Add(Me.OptPan)
        Me.OptFrm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OptFrm.Location = New System.Drawing.Point(3, 465)
        Me.OptFrm.Name = "OptFrm"
        Me.OptFrm.Padding = New System.Windows.Forms.Padding(3, 3, 3, 6)
        Me.OptFrm.Size = New System.Drawing.Size(285, 50)
        Me.OptFrm.Text = "Process Options"
        '
        'OptPan
        '
        Me.OptPan.AutoSize = True
        Me.OptPan.Controls.Add(Me.DwgBak)
        Me.OptPan.Controls.Add(Me.PreDat)
        Me.OptPan.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OptPan.Location = New System.Drawing.Point(3, 16)
        Me.OptPan.Margin = New System.Windows.Forms.Padding(0)
        Me.OptPan.Name = "OptPan"
        Me.OptPan.Size = New System.Drawing.Size(279, 28)
        '
        'DwgBak
        '
        Me.DwgBak.AutoSize = True
        Me.DwgBak.Location = New System.Drawing.Point(6, 6)
        Me.DwgBak.Name = "DwgBak"
        Me.DwgBak.Size = New System.Drawing.Size(144, 17)
        Me.DwgBak.Text = "Backup Existing Drawing"
        '
        'PreDat
        '
        Me.PreDat.AutoSize = True
        Me.PreDat.Location = New System.Drawing.Point(156, 6)
        Me.PreDat.Name = "PreDat"
        Me.PreDat.Size = New System.Drawing.Size(141, 17)
        Me.PreDat.Text = "Preserve File Date/Time"
        '
        'PrcFrm
        '
        Me.PrcFrm.BackColor = System.Drawing.SystemColors.Control
        Me.PrcFrm.Controls.Add(Me.PrcLyo)
        Me.PrcFrm.Location = New System.Drawing.Point(294, 465)
        Me.PrcFrm.Name = "PrcFrm"
        Me.PrcFrm.Padding = New System.Windows.Forms.Padding(3, 3, 3, 6)
        Me.PrcFrm.Size = New System.Drawing.Size(185, 49)
        Me.PrcFrm.Text = "Process Control"
        '
        'PrcLyo
        '
        Me.PrcLyo.AutoSize = True
        Me.PrcLyo.ColumnCount = 2
        Me.PrcLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.PrcLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.PrcLyo.Controls.Add(Me.ShoHlp, 1, 0)
        Me.PrcLyo.Controls.Add(Me.StartStop, 0, 0)
        Me.PrcLyo.Dock = System.Windows.Forms.DockStyle.Top
        Me.PrcLyo.Location = New System.Drawing.Point(3, 16)
        Me.PrcLyo.Name = "PrcLyo"
        Me.PrcLyo.RowCount = 1
        Me.PrcLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.PrcLyo.Size = New System.Drawing.Size(179, 27)
        '
        'ShoHlp
        '
        Me.ShoHlp.BackColor = System.Drawing.SystemColors.Control
        Me.ShoHlp.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ShoHlp.Location = New System.Drawing.Point(92, 0)
        Me.ShoHlp.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.ShoHlp.Name = "ShoHlp"
        Me.ShoHlp.Size = New System.Drawing.Size(84, 24)
        Me.ShoHlp.Text = "Help"
        '
        'StartStop
        '
        Me.StartStop.BackColor = System.Drawing.SystemColors.Control
        Me.StartStop.Dock = System.Windows.Forms.DockStyle.Fill
        Me.StartStop.Enabled = False
        Me.StartStop.Location = New System.Drawing.Point(3, 0)
        Me.StartStop.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.StartStop.Name = "StartStop"
        Me.StartStop.Size = New System.Drawing.Size(83, 24)
        Me.StartStop.Text = "&Start"
        '
        'FrmLyo
        '
        Me.FrmLyo.ColumnCount = 2
        Me.FrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.FrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.FrmLyo.Controls.Add(Me.OptFrm, 0, 2)
        Me.FrmLyo.Controls.Add(Me.DwgLst, 0, 0)
        Me.FrmLyo.Controls.Add(Me.BlkFrm, 1, 1)
        Me.FrmLyo.Controls.Add(Me.PrmFrm, 0, 1)
        Me.FrmLyo.Controls.Add(Me.PrcFrm, 1, 2)
        Me.FrmLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FrmLyo.Location = New System.Drawing.Point(3, 3)
        Me.FrmLyo.Name = "FrmLyo"
        Me.FrmLyo.RowCount = 3
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.FrmLyo.Size = New System.Drawing.Size(582, 518)
        '
        'TagGrd
        '
        Me.TagGrd.AllowUserToAddRows = False
        Me.TagGrd.AllowUserToDeleteRows = False
        Me.TagGrd.AllowUserToResizeColumns = False
        Me.TagGrd.AllowUserToResizeRows = False
        Me.TagGrd.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TagGrd.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.TagGrd.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.TagGrd.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.PrcChk, Me.PrpVal})
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.TagGrd.DefaultCellStyle = DataGridViewCellStyle2
        Me.TagGrd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TagGrd.Location = New System.Drawing.Point(43, 29)
        Me.TagGrd.Name = "TagGrd"
        Me.TagGrd.RowHeadersVisible = False
        Me.TagGrd.RowHeadersWidth = 26
        Me.TagGrd.Size = New System.Drawing.Size(233, 174)
        '
        'BlkFrm
        '
        Me.BlkFrm.Controls.Add(Me.TableLayoutPanel2)
        Me.BlkFrm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BlkFrm.Location = New System.Drawing.Point(294, 234)
        Me.BlkFrm.Name = "BlkFrm"
        Me.BlkFrm.Size = New System.Drawing.Size(285, 225)
        Me.BlkFrm.Text = "Block Set (Linked)"
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 135.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.Label5, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.BlkChk, 1, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(3, 16)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 2
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(279, 206)
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(1, 26)
        Me.Label5.Margin = New System.Windows.Forms.Padding(1, 3, 2, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(34, 13)
        Me.Label5.Text = "Tags:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'BlkChk
        '
        Me.BlkChk.AutoSize = True
        Me.BlkChk.Location = New System.Drawing.Point(40, 3)
        Me.BlkChk.Name = "BlkChk"
        Me.BlkChk.Size = New System.Drawing.Size(124, 17)
        Me.BlkChk.Text = "Populate From Props"
        '
        'PrmFrm
        '
        Me.PrmFrm.Controls.Add(Me.PrmLyo)
        Me.PrmFrm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PrmFrm.Location = New System.Drawing.Point(3, 234)
        Me.PrmFrm.Name = "PrmFrm"
        Me.PrmFrm.Size = New System.Drawing.Size(285, 225)
        Me.PrmFrm.Text = "Parameters"
        '
        'PrmLyo
        '
        Me.PrmLyo.ColumnCount = 2
        Me.PrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.PrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.PrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 135.0!))
        Me.PrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.PrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.PrmLyo.Controls.Add(Me.TagGrd, 1, 1)
        Me.PrmLyo.Controls.Add(Me.BlkLbl, 0, 0)
        Me.PrmLyo.Controls.Add(Me.BlkNam, 1, 0)
        Me.PrmLyo.Controls.Add(Me.TagLbl, 0, 1)
        Me.PrmLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PrmLyo.Location = New System.Drawing.Point(3, 16)
        Me.PrmLyo.Name = "PrmLyo"
        Me.PrmLyo.RowCount = 2
        Me.PrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.PrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.PrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.PrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.PrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.PrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.PrmLyo.Size = New System.Drawing.Size(279, 206)
        '
        'BlkLbl
        '
        Me.BlkLbl.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.BlkLbl.AutoSize = True
        Me.BlkLbl.Location = New System.Drawing.Point(1, 6)
        Me.BlkLbl.Margin = New System.Windows.Forms.Padding(1, 0, 2, 0)
        Me.BlkLbl.Name = "BlkLbl"
        Me.BlkLbl.Size = New System.Drawing.Size(37, 13)
        Me.BlkLbl.Text = "Block:"
        Me.BlkLbl.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'BlkNam
        '
        Me.BlkNam.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BlkNam.Location = New System.Drawing.Point(43, 3)
        Me.BlkNam.Name = "BlkNam"
        Me.BlkNam.ReadOnly = True
        Me.BlkNam.Size = New System.Drawing.Size(233, 20)
        '
        'TagLbl
        '
        Me.TagLbl.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TagLbl.AutoSize = True
        Me.TagLbl.Location = New System.Drawing.Point(4, 29)
        Me.TagLbl.Margin = New System.Windows.Forms.Padding(1, 3, 2, 0)
        Me.TagLbl.Name = "TagLbl"
        Me.TagLbl.Size = New System.Drawing.Size(34, 13)
        Me.TagLbl.Text = "Tags:"
        Me.TagLbl.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PrcChk
        '
        Me.PrcChk.HeaderText = "*"
        Me.PrcChk.Name = "PrcChk"
        Me.PrcChk.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.PrcChk.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.PrcChk.Width = 24
        '
        'PrpVal
        '
        Me.PrpVal.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.PrpVal.HeaderText = "Name"
        Me.PrpVal.Name = "PrpVal"
        '
        'DwgLst
        '
        Me.DwgLst.AutoSize = True
        Me.FrmLyo.SetColumnSpan(Me.DwgLst, 2)
        Me.DwgLst.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DwgLst.Location = New System.Drawing.Point(3, 3)
        Me.DwgLst.Name = "DwgLst"
        Me.DwgLst.Size = New System.Drawing.Size(576, 225)
        '
        'DwgPropsLink
        '
        Me.ClientSize = New System.Drawing.Size(588, 524)
        Me.Controls.Add(Me.FrmLyo)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(600, 450)
        Me.Name = "DwgPropsLink"
        Me.Padding = New System.Windows.Forms.Padding(3)
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ZalvaVio Drawing Properties Link"
        Me.OptFrm.ResumeLayout(False)
        Me.OptFrm.PerformLayout()
        Me.OptPan.ResumeLayout(False)
        Me.OptPan.PerformLayout()
        Me.PrcFrm.ResumeLayout(False)
        Me.PrcFrm.PerformLayout()
        Me.PrcLyo.ResumeLayout(False)
        Me.FrmLyo.ResumeLayout(False)
        Me.FrmLyo.PerformLayout()
        Me.BlkFrm.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.PrmFrm.ResumeLayout(False)
        Me.PrmLyo.ResumeLayout(False)
        Me.PrmLyo.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DwgLst As CtlDwgProc
    Public WithEvents PrcFrm As GroupBox
    Friend WithEvents PrcLyo As TableLayoutPanel
    Public WithEvents ShoHlp As Button
    Public WithEvents StartStop As Button
    Public WithEvents OptFrm As GroupBox
    Friend WithEvents OptPan As Panel
    Friend WithEvents DwgBak As CheckBox
    Friend WithEvents PreDat As CheckBox
    Friend WithEvents FrmLyo As TableLayoutPanel
    Friend WithEvents PrmLyo As TableLayoutPanel
    Friend WithEvents BlkLbl As Label
    Friend WithEvents BlkNam As TextBox
    Friend WithEvents TagLbl As Label
    Friend WithEvents BlkFrm As GroupBox
    Friend WithEvents PrmFrm As GroupBox
    Friend WithEvents TableLayoutPanel2 As TableLayoutPanel
    Friend WithEvents Label5 As Label
    Friend WithEvents BlkChk As CheckBox
    Friend WithEvents TagGrd As DataGridView
    Friend WithEvents PrcChk As DataGridViewCheckBoxColumn
    Friend WithEvents PrpVal As DataGridViewTextBoxColumn
End Class
