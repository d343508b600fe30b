<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FldQuickCustom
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FldQuickCustom))
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.TooBar = New System.Windows.Forms.ToolStrip()
        Me.Accept = New System.Windows.Forms.ToolStripButton()
        Me.FldFmt = New System.Windows.Forms.ToolStripComboBox()
        Me.ShoHlp = New System.Windows.Forms.ToolStripButton()
        Me.WrkGrd = New System.Windows.Forms.DataGridView()
        Me.FldCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ValCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FrmLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.SufStr = New System.Windows.Forms.TextBox()
        Me.PreLab = New System.Windows.Forms.Label()
        Me.SufLbl = New System.Windows.Forms.Label()
        Me.PreStr = New System.Windows.Forms.TextBox()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.GrdRef = New System.Windows.Forms.ToolStripButton()
        Me.PreUpd = New System.Windows.Forms.ToolStripButton()
        Me.TooBar.SuspendLayout()
        Me.FrmLyo.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TooBar
        '
        Me.TooBar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.TooBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Accept, Me.FldFmt, Me.ShoHlp})
        Me.TooBar.Location = New System.Drawing.Point(0, 0)
        Me.TooBar.Name = "TooBar"
        Me.TooBar.Padding = New System.Windows.Forms.Padding(0)
        Me.TooBar.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.TooBar.Size = New System.Drawing.Size(177, 25)
        '
        'Accept
        '
        Me.Accept.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Accept.Image = Global.ZalvaVio.My.Resources.Resources.ACCEPT_DK
        Me.Accept.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.Accept.Name = "Accept"
        Me.Accept.Size = New System.Drawing.Size(23, 22)
        Me.Accept.Tag = "ACCEPT"
        Me.Accept.ToolTipText = "Copy"
        '
        'FldFmt
        '
        Me.FldFmt.Items.AddRange(New Object() {"(None)", "Upper", "Lower", "Sentence", "Title"})
        Me.FldFmt.Name = "FldFmt"
        Me.FldFmt.Size = New System.Drawing.Size(75, 25)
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
        Me.ShoHlp.Text = "Show Help"
        '
        'WrkGrd
        '
        Me.WrkGrd.AllowUserToAddRows = False
        Me.WrkGrd.AllowUserToDeleteRows = False
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.WrkGrd.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.WrkGrd.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.WrkGrd.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.FldCol, Me.ValCol})
        Me.FrmLyo.SetColumnSpan(Me.WrkGrd, 2)
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle9.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.WrkGrd.DefaultCellStyle = DataGridViewCellStyle9
        Me.WrkGrd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WrkGrd.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.WrkGrd.Location = New System.Drawing.Point(3, 51)
        Me.WrkGrd.MultiSelect = False
        Me.WrkGrd.Name = "WrkGrd"
        Me.WrkGrd.ReadOnly = True
        Me.WrkGrd.RowHeadersVisible = False
        Me.WrkGrd.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.WrkGrd.Size = New System.Drawing.Size(148, 261)
        '
        'FldCol
        '
        Me.FldCol.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.FldCol.DefaultCellStyle = DataGridViewCellStyle8
        Me.FldCol.HeaderText = "Field"
        Me.FldCol.Name = "FldCol"
        Me.FldCol.ReadOnly = True
        Me.FldCol.Width = 54
        '
        'ValCol
        '
        Me.ValCol.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.ValCol.DefaultCellStyle = DataGridViewCellStyle10
        Me.ValCol.HeaderText = "Value"
        Me.ValCol.Name = "ValCol"
        Me.ValCol.ReadOnly = True
        '
        'FrmLyo
        '
        Me.FrmLyo.ColumnCount = 3
        Me.FrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.FrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.FrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.FrmLyo.Controls.Add(Me.ToolStrip1, 2, 2)
        Me.FrmLyo.Controls.Add(Me.SufStr, 1, 1)
        Me.FrmLyo.Controls.Add(Me.WrkGrd, 0, 2)
        Me.FrmLyo.Controls.Add(Me.PreLab, 0, 0)
        Me.FrmLyo.Controls.Add(Me.SufLbl, 0, 1)
        Me.FrmLyo.Controls.Add(Me.PreStr, 1, 0)
        Me.FrmLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FrmLyo.Location = New System.Drawing.Point(0, 25)
        Me.FrmLyo.Name = "FrmLyo"
        Me.FrmLyo.RowCount = 3
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.FrmLyo.Size = New System.Drawing.Size(177, 315)
        '
        'SufStr
        '
        Me.SufStr.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SufStr.Location = New System.Drawing.Point(43, 26)
        Me.SufStr.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.SufStr.Name = "SufStr"
        Me.SufStr.Size = New System.Drawing.Size(108, 20)
        '
        'PreLab
        '
        Me.PreLab.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.PreLab.Location = New System.Drawing.Point(1, 1)
        Me.PreLab.Margin = New System.Windows.Forms.Padding(1)
        Me.PreLab.Name = "PreLab"
        Me.PreLab.Size = New System.Drawing.Size(38, 22)
        Me.PreLab.Text = "Prefix:"
        Me.PreLab.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SufLbl
        '
        Me.SufLbl.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.SufLbl.Location = New System.Drawing.Point(1, 25)
        Me.SufLbl.Margin = New System.Windows.Forms.Padding(1)
        Me.SufLbl.Name = "SufLbl"
        Me.SufLbl.Size = New System.Drawing.Size(38, 22)
        Me.SufLbl.Text = "Suffix:"
        Me.SufLbl.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PreStr
        '
        Me.PreStr.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PreStr.Location = New System.Drawing.Point(43, 2)
        Me.PreStr.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.PreStr.Name = "PreStr"
        Me.PreStr.Size = New System.Drawing.Size(108, 20)
        '
        'ToolStrip1
        '
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GrdRef, Me.PreUpd})
        Me.ToolStrip1.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.VerticalStackWithOverflow
        Me.ToolStrip1.Location = New System.Drawing.Point(154, 48)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Padding = New System.Windows.Forms.Padding(0)
        Me.ToolStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ToolStrip1.Size = New System.Drawing.Size(23, 48)
        '
        'GrdRef
        '
        Me.GrdRef.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.GrdRef.Image = Global.ZalvaVio.My.Resources.Resources.REFRESH_DK
        Me.GrdRef.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.GrdRef.Name = "GrdRef"
        Me.GrdRef.Size = New System.Drawing.Size(22, 20)
        Me.GrdRef.Tag = "REFRESH"
        Me.GrdRef.ToolTipText = "Copy"
        '
        'PreUpd
        '
        Me.PreUpd.CheckOnClick = True
        Me.PreUpd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.PreUpd.Image = Global.ZalvaVio.My.Resources.Resources.COG_DK
        Me.PreUpd.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.PreUpd.Name = "PreUpd"
        Me.PreUpd.Size = New System.Drawing.Size(22, 20)
        Me.PreUpd.Tag = "COG"
        Me.PreUpd.ToolTipText = "Set Prefix to Field Name"
        '
        'FldQuickCustom
        '
        Me.Controls.Add(Me.FrmLyo)
        Me.Controls.Add(Me.TooBar)
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "FldQuickCustom"
        Me.Size = New System.Drawing.Size(177, 340)
        Me.TooBar.ResumeLayout(False)
        Me.TooBar.PerformLayout()
        Me.FrmLyo.ResumeLayout(False)
        Me.FrmLyo.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TooBar As System.Windows.Forms.ToolStrip
    Friend WithEvents ShoHlp As System.Windows.Forms.ToolStripButton
    Friend WithEvents WrkGrd As System.Windows.Forms.DataGridView
    Friend WithEvents FldCol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ValCol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FrmLyo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents SufStr As System.Windows.Forms.TextBox
    Friend WithEvents PreLab As System.Windows.Forms.Label
    Friend WithEvents SufLbl As System.Windows.Forms.Label
    Friend WithEvents PreStr As System.Windows.Forms.TextBox
    Friend WithEvents Accept As System.Windows.Forms.ToolStripButton
    Friend WithEvents FldFmt As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents GrdRef As System.Windows.Forms.ToolStripButton
    Friend WithEvents PreUpd As System.Windows.Forms.ToolStripButton

End Class
