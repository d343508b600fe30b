<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BlkLegend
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
        Me.FrmLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.PrmFrm = New System.Windows.Forms.GroupBox()
        Me.PrmLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.SclLab = New System.Windows.Forms.Label()
        Me.BlkScl = New System.Windows.Forms.TextBox()
        Me.BlkFrm = New System.Windows.Forms.GroupBox()
        Me.BlkPan = New System.Windows.Forms.Panel()
        Me.BlkLst = New System.Windows.Forms.ListBox()
        Me.BlkBar = New System.Windows.Forms.ToolStrip()
        Me.BlkAll = New System.Windows.Forms.ToolStripButton()
        Me.BlkNon = New System.Windows.Forms.ToolStripButton()
        Me.BtnLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.Accept = New System.Windows.Forms.Button()
        Me.Cancel = New System.Windows.Forms.Button()
        Me.ShoHlp = New System.Windows.Forms.Button()
        Me.FldFrm = New System.Windows.Forms.GroupBox()
        Me.FldLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.FldDes = New System.Windows.Forms.CheckBox()
        Me.FldNam = New System.Windows.Forms.CheckBox()
        Me.FldCnt = New System.Windows.Forms.CheckBox()
        Me.FldSym = New System.Windows.Forms.CheckBox()
        Me.FrmLyo.SuspendLayout()
        Me.PrmFrm.SuspendLayout()
        Me.PrmLyo.SuspendLayout()
        Me.BlkFrm.SuspendLayout()
        Me.BlkPan.SuspendLayout()
        Me.BlkBar.SuspendLayout()
        Me.BtnLyo.SuspendLayout()
        Me.FldFrm.SuspendLayout()
        Me.FldLyo.SuspendLayout()
        Me.SuspendLayout()
        '
        'FrmLyo
        '
        Me.FrmLyo.ColumnCount = 1
        Me.FrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.FrmLyo.Controls.Add(Me.PrmFrm, 0, 2)
        Me.FrmLyo.Controls.Add(Me.BlkFrm, 0, 0)
        Me.FrmLyo.Controls.Add(Me.BtnLyo, 0, 3)
        Me.FrmLyo.Controls.Add(Me.FldFrm, 0, 1)
        Me.FrmLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FrmLyo.Location = New System.Drawing.Point(0, 0)
        Me.FrmLyo.Name = "FrmLyo"
        Me.FrmLyo.RowCount = 4
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.FrmLyo.Size = New System.Drawing.Size(242, 395)
        '
        'PrmFrm
        '
        Me.PrmFrm.AutoSize = True
        Me.PrmFrm.Controls.Add(Me.PrmLyo)
        Me.PrmFrm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PrmFrm.Location = New System.Drawing.Point(6, 306)
        Me.PrmFrm.Margin = New System.Windows.Forms.Padding(6)
        Me.PrmFrm.Name = "PrmFrm"
        Me.PrmFrm.Size = New System.Drawing.Size(230, 45)
        Me.PrmFrm.Text = "Parameters"
        '
        'PrmLyo
        '
        Me.PrmLyo.AutoSize = True
        Me.PrmLyo.ColumnCount = 2
        Me.PrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.PrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.PrmLyo.Controls.Add(Me.SclLab, 0, 0)
        Me.PrmLyo.Controls.Add(Me.BlkScl, 1, 0)
        Me.PrmLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PrmLyo.Location = New System.Drawing.Point(3, 16)
        Me.PrmLyo.Name = "PrmLyo"
        Me.PrmLyo.RowCount = 1
        Me.PrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.PrmLyo.Size = New System.Drawing.Size(224, 26)
        '
        'SclLab
        '
        Me.SclLab.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.SclLab.AutoSize = True
        Me.SclLab.Location = New System.Drawing.Point(3, 6)
        Me.SclLab.Name = "SclLab"
        Me.SclLab.Size = New System.Drawing.Size(67, 13)
        Me.SclLab.Text = "Block Scale:"
        Me.SclLab.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'BlkScl
        '
        Me.BlkScl.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BlkScl.Location = New System.Drawing.Point(76, 3)
        Me.BlkScl.Name = "BlkScl"
        Me.BlkScl.Size = New System.Drawing.Size(145, 20)
        Me.BlkScl.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'BlkFrm
        '
        Me.BlkFrm.Controls.Add(Me.BlkPan)
        Me.BlkFrm.Controls.Add(Me.BlkBar)
        Me.BlkFrm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BlkFrm.Location = New System.Drawing.Point(6, 6)
        Me.BlkFrm.Margin = New System.Windows.Forms.Padding(6)
        Me.BlkFrm.Name = "BlkFrm"
        Me.BlkFrm.Padding = New System.Windows.Forms.Padding(6)
        Me.BlkFrm.Size = New System.Drawing.Size(230, 211)
        Me.BlkFrm.Text = "Process Blocks"
        '
        'BlkPan
        '
        Me.BlkPan.BackColor = System.Drawing.SystemColors.Window
        Me.BlkPan.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.BlkPan.Controls.Add(Me.BlkLst)
        Me.BlkPan.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BlkPan.Location = New System.Drawing.Point(6, 19)
        Me.BlkPan.Name = "BlkPan"
        Me.BlkPan.Size = New System.Drawing.Size(194, 186)
        '
        'BlkLst
        '
        Me.BlkLst.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.BlkLst.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BlkLst.FormattingEnabled = True
        Me.BlkLst.Location = New System.Drawing.Point(0, 0)
        Me.BlkLst.Name = "BlkLst"
        Me.BlkLst.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.BlkLst.Size = New System.Drawing.Size(190, 182)
        Me.BlkLst.Sorted = True
        '
        'BlkBar
        '
        Me.BlkBar.Dock = System.Windows.Forms.DockStyle.Right
        Me.BlkBar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.BlkBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BlkAll, Me.BlkNon})
        Me.BlkBar.Location = New System.Drawing.Point(200, 19)
        Me.BlkBar.Name = "BlkBar"
        Me.BlkBar.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.BlkBar.Size = New System.Drawing.Size(24, 186)
        '
        'BlkAll
        '
        Me.BlkAll.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BlkAll.Image = My.Resources.Resources.CHECK1_DK
        Me.BlkAll.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.BlkAll.Name = "BlkAll"
        Me.BlkAll.Size = New System.Drawing.Size(21, 20)
        Me.BlkAll.Tag = "CHECK1"
        Me.BlkAll.Text = "Select All"
        '
        'BlkNon
        '
        Me.BlkNon.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BlkNon.Image = My.Resources.Resources.CHECK0_DK
        Me.BlkNon.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.BlkNon.Name = "BlkNon"
        Me.BlkNon.Size = New System.Drawing.Size(21, 20)
        Me.BlkNon.Tag = "CHECK0"
        Me.BlkNon.Text = "Clear All"
        '
        'BtnLyo
        '
        Me.BtnLyo.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.BtnLyo.ColumnCount = 3
        Me.BtnLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.BtnLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.BtnLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.BtnLyo.Controls.Add(Me.Accept, 0, 0)
        Me.BtnLyo.Controls.Add(Me.Cancel, 1, 0)
        Me.BtnLyo.Controls.Add(Me.ShoHlp, 2, 0)
        Me.BtnLyo.Location = New System.Drawing.Point(4, 360)
        Me.BtnLyo.Name = "BtnLyo"
        Me.BtnLyo.Padding = New System.Windows.Forms.Padding(0, 0, 0, 3)
        Me.BtnLyo.RowCount = 1
        Me.BtnLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.BtnLyo.Size = New System.Drawing.Size(234, 32)
        '
        'Accept
        '
        Me.Accept.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Accept.Location = New System.Drawing.Point(3, 3)
        Me.Accept.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.Accept.Name = "Accept"
        Me.Accept.Size = New System.Drawing.Size(72, 26)
        Me.Accept.Text = "OK"
        '
        'Cancel
        '
        Me.Cancel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel.Location = New System.Drawing.Point(81, 3)
        Me.Cancel.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(72, 26)
        Me.Cancel.Text = "Cancel"
        '
        'ShoHlp
        '
        Me.ShoHlp.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ShoHlp.Location = New System.Drawing.Point(159, 3)
        Me.ShoHlp.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.ShoHlp.Name = "ShoHlp"
        Me.ShoHlp.Size = New System.Drawing.Size(72, 26)
        Me.ShoHlp.Text = "Help ..."
        '
        'FldFrm
        '
        Me.FldFrm.AutoSize = True
        Me.FldFrm.Controls.Add(Me.FldLyo)
        Me.FldFrm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FldFrm.Location = New System.Drawing.Point(6, 229)
        Me.FldFrm.Margin = New System.Windows.Forms.Padding(6)
        Me.FldFrm.Name = "FldFrm"
        Me.FldFrm.Size = New System.Drawing.Size(230, 65)
        Me.FldFrm.Text = "Include Fields"
        '
        'FldLyo
        '
        Me.FldLyo.AutoSize = True
        Me.FldLyo.ColumnCount = 2
        Me.FldLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.FldLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.FldLyo.Controls.Add(Me.FldDes, 1, 1)
        Me.FldLyo.Controls.Add(Me.FldNam, 0, 1)
        Me.FldLyo.Controls.Add(Me.FldCnt, 1, 0)
        Me.FldLyo.Controls.Add(Me.FldSym, 0, 0)
        Me.FldLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FldLyo.Location = New System.Drawing.Point(3, 16)
        Me.FldLyo.Name = "FldLyo"
        Me.FldLyo.RowCount = 2
        Me.FldLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.FldLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.FldLyo.Size = New System.Drawing.Size(224, 46)
        '
        'FldDes
        '
        Me.FldDes.AutoSize = True
        Me.FldDes.Location = New System.Drawing.Point(99, 26)
        Me.FldDes.Name = "FldDes"
        Me.FldDes.Size = New System.Drawing.Size(109, 17)
        Me.FldDes.Text = "Block Description"
        '
        'FldNam
        '
        Me.FldNam.AutoSize = True
        Me.FldNam.Location = New System.Drawing.Point(3, 26)
        Me.FldNam.Name = "FldNam"
        Me.FldNam.Size = New System.Drawing.Size(84, 17)
        Me.FldNam.Text = "Block Name"
        '
        'FldCnt
        '
        Me.FldCnt.AutoSize = True
        Me.FldCnt.Location = New System.Drawing.Point(99, 3)
        Me.FldCnt.Name = "FldCnt"
        Me.FldCnt.Size = New System.Drawing.Size(84, 17)
        Me.FldCnt.Text = "Block Count"
        '
        'FldSym
        '
        Me.FldSym.AutoSize = True
        Me.FldSym.Location = New System.Drawing.Point(3, 3)
        Me.FldSym.Name = "FldSym"
        Me.FldSym.Size = New System.Drawing.Size(90, 17)
        Me.FldSym.Text = "Block Symbol"
        '
        'BlkLegend
        '
        Me.AcceptButton = Me.Accept
        Me.CancelButton = Me.Cancel
        Me.ClientSize = New System.Drawing.Size(242, 395)
        Me.Controls.Add(Me.FrmLyo)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(250, 250)
        Me.Name = "BlkLegend"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Block Legend Generator"
        Me.FrmLyo.ResumeLayout(False)
        Me.FrmLyo.PerformLayout()
        Me.PrmFrm.ResumeLayout(False)
        Me.PrmFrm.PerformLayout()
        Me.PrmLyo.ResumeLayout(False)
        Me.PrmLyo.PerformLayout()
        Me.BlkFrm.ResumeLayout(False)
        Me.BlkFrm.PerformLayout()
        Me.BlkPan.ResumeLayout(False)
        Me.BlkBar.ResumeLayout(False)
        Me.BlkBar.PerformLayout()
        Me.BtnLyo.ResumeLayout(False)
        Me.FldFrm.ResumeLayout(False)
        Me.FldFrm.PerformLayout()
        Me.FldLyo.ResumeLayout(False)
        Me.FldLyo.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FrmLyo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents BlkFrm As System.Windows.Forms.GroupBox
    Friend WithEvents BlkPan As System.Windows.Forms.Panel
    Friend WithEvents BlkLst As System.Windows.Forms.ListBox
    Friend WithEvents BlkBar As System.Windows.Forms.ToolStrip
    Friend WithEvents BlkAll As System.Windows.Forms.ToolStripButton
    Friend WithEvents BlkNon As System.Windows.Forms.ToolStripButton
    Friend WithEvents BtnLyo As System.Windows.Forms.TableLayoutPanel
    Public WithEvents Accept As System.Windows.Forms.Button
    Public WithEvents Cancel As System.Windows.Forms.Button
    Public WithEvents ShoHlp As System.Windows.Forms.Button
    Friend WithEvents FldFrm As System.Windows.Forms.GroupBox
    Friend WithEvents FldLyo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents FldCnt As System.Windows.Forms.CheckBox
    Friend WithEvents FldSym As System.Windows.Forms.CheckBox
    Friend WithEvents FldDes As System.Windows.Forms.CheckBox
    Friend WithEvents FldNam As System.Windows.Forms.CheckBox
    Friend WithEvents PrmFrm As System.Windows.Forms.GroupBox
    Friend WithEvents PrmLyo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents SclLab As System.Windows.Forms.Label
    Friend WithEvents BlkScl As System.Windows.Forms.TextBox
End Class
