<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ImgBindMul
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
        Me.DefFrm = New System.Windows.Forms.GroupBox()
        Me.DefLst = New System.Windows.Forms.ListBox()
        Me.DefStr = New System.Windows.Forms.ToolStrip()
        Me.DefAll = New System.Windows.Forms.ToolStripButton()
        Me.DefClr = New System.Windows.Forms.ToolStripButton()
        Me.BtnLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.Accept = New System.Windows.Forms.Button()
        Me.Cancel = New System.Windows.Forms.Button()
        Me.ShoHlp = New System.Windows.Forms.Button()
        Me.FrmLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.PrmFrm = New System.Windows.Forms.GroupBox()
        Me.PrmLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.ColTol = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.OptMth = New System.Windows.Forms.ComboBox()
        Me.DefFrm.SuspendLayout()
        Me.DefStr.SuspendLayout()
        Me.BtnLyo.SuspendLayout()
        Me.FrmLyo.SuspendLayout()
        Me.PrmFrm.SuspendLayout()
        Me.PrmLyo.SuspendLayout()
        Me.SuspendLayout()
        '
        'DefFrm
        '
        Me.DefFrm.Controls.Add(Me.DefLst)
        Me.DefFrm.Controls.Add(Me.DefStr)
        Me.DefFrm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DefFrm.Location = New System.Drawing.Point(3, 3)
        Me.DefFrm.Name = "DefFrm"
        Me.DefFrm.Padding = New System.Windows.Forms.Padding(6)
        Me.DefFrm.Size = New System.Drawing.Size(211, 298)
        Me.DefFrm.Text = "Definitions"
        '
        'DefLst
        '
        Me.DefLst.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DefLst.FormattingEnabled = True
        Me.DefLst.Location = New System.Drawing.Point(6, 44)
        Me.DefLst.Name = "DefLst"
        Me.DefLst.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.DefLst.Size = New System.Drawing.Size(199, 248)
        Me.DefLst.Sorted = True
        '
        'DefStr
        '
        Me.DefStr.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.DefStr.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DefAll, Me.DefClr})
        Me.DefStr.Location = New System.Drawing.Point(6, 19)
        Me.DefStr.Name = "DefStr"
        Me.DefStr.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.DefStr.Size = New System.Drawing.Size(199, 25)
        '
        'DefAll
        '
        Me.DefAll.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.DefAll.Image = Global.ZalvaVio.My.Resources.Resources.CHECK1_DK
        Me.DefAll.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.DefAll.Name = "DefAll"
        Me.DefAll.Size = New System.Drawing.Size(23, 22)
        Me.DefAll.Tag = "CHECK1"
        Me.DefAll.Text = "Select All"
        '
        'DefClr
        '
        Me.DefClr.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.DefClr.Image = Global.ZalvaVio.My.Resources.Resources.CHECK0_DK
        Me.DefClr.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.DefClr.Name = "DefClr"
        Me.DefClr.Size = New System.Drawing.Size(23, 22)
        Me.DefClr.Tag = "CHECK0"
        Me.DefClr.Text = "Clear All"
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
        Me.BtnLyo.Location = New System.Drawing.Point(14, 386)
        Me.BtnLyo.Name = "BtnLyo"
        Me.BtnLyo.Padding = New System.Windows.Forms.Padding(0, 0, 0, 3)
        Me.BtnLyo.RowCount = 1
        Me.BtnLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.BtnLyo.Size = New System.Drawing.Size(188, 31)
        '
        'Accept
        '
        Me.Accept.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.Accept.Enabled = False
        Me.Accept.Location = New System.Drawing.Point(3, 3)
        Me.Accept.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.Accept.Name = "Accept"
        Me.Accept.Size = New System.Drawing.Size(56, 25)
        Me.Accept.Text = "OK"
        '
        'Cancel
        '
        Me.Cancel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel.Location = New System.Drawing.Point(65, 3)
        Me.Cancel.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(56, 25)
        Me.Cancel.Text = "Cancel"
        '
        'ShoHlp
        '
        Me.ShoHlp.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.ShoHlp.Location = New System.Drawing.Point(127, 3)
        Me.ShoHlp.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.ShoHlp.Name = "ShoHlp"
        Me.ShoHlp.Size = New System.Drawing.Size(58, 25)
        Me.ShoHlp.Text = "Help ..."
        '
        'FrmLyo
        '
        Me.FrmLyo.ColumnCount = 1
        Me.FrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.FrmLyo.Controls.Add(Me.BtnLyo, 0, 2)
        Me.FrmLyo.Controls.Add(Me.DefFrm, 0, 0)
        Me.FrmLyo.Controls.Add(Me.PrmFrm, 0, 1)
        Me.FrmLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FrmLyo.Location = New System.Drawing.Point(0, 0)
        Me.FrmLyo.Name = "FrmLyo"
        Me.FrmLyo.RowCount = 3
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.FrmLyo.Size = New System.Drawing.Size(217, 420)
        '
        'PrmFrm
        '
        Me.PrmFrm.AutoSize = True
        Me.PrmFrm.Controls.Add(Me.PrmLyo)
        Me.PrmFrm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PrmFrm.Location = New System.Drawing.Point(3, 307)
        Me.PrmFrm.Name = "PrmFrm"
        Me.PrmFrm.Size = New System.Drawing.Size(211, 73)
        Me.PrmFrm.Text = "Parameters"
        '
        'PrmLyo
        '
        Me.PrmLyo.AutoSize = True
        Me.PrmLyo.ColumnCount = 2
        Me.PrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.PrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.PrmLyo.Controls.Add(Me.ColTol, 1, 1)
        Me.PrmLyo.Controls.Add(Me.Label2, 0, 1)
        Me.PrmLyo.Controls.Add(Me.Label1, 0, 0)
        Me.PrmLyo.Controls.Add(Me.OptMth, 1, 0)
        Me.PrmLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PrmLyo.Location = New System.Drawing.Point(3, 16)
        Me.PrmLyo.Name = "PrmLyo"
        Me.PrmLyo.RowCount = 2
        Me.PrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.PrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.PrmLyo.Size = New System.Drawing.Size(205, 54)
        '
        'ColTol
        '
        Me.ColTol.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ColTol.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ColTol.FormattingEnabled = True
        Me.ColTol.Location = New System.Drawing.Point(76, 30)
        Me.ColTol.Name = "ColTol"
        Me.ColTol.Size = New System.Drawing.Size(126, 21)
        '
        'Label2
        '
        Me.Label2.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 34)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(58, 13)
        Me.Label2.Text = "Tolerance:"
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(67, 13)
        Me.Label1.Text = "Optimization:"
        '
        'OptMth
        '
        Me.OptMth.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OptMth.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.OptMth.FormattingEnabled = True
        Me.OptMth.Items.AddRange(New Object() {"Inserts Optimized", "Inserts No Optimization", "Solids No Optimization"})
        Me.OptMth.Location = New System.Drawing.Point(76, 3)
        Me.OptMth.Name = "OptMth"
        Me.OptMth.Size = New System.Drawing.Size(126, 21)
        '
        'ImgBindMul
        '
        Me.AcceptButton = Me.Accept
        Me.CancelButton = Me.Cancel
        Me.ClientSize = New System.Drawing.Size(217, 420)
        Me.Controls.Add(Me.FrmLyo)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(225, 255)
        Me.Name = "ImgBindMul"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ZalvaVio Image Bind Multiple"
        Me.DefFrm.ResumeLayout(False)
        Me.DefFrm.PerformLayout()
        Me.DefStr.ResumeLayout(False)
        Me.DefStr.PerformLayout()
        Me.BtnLyo.ResumeLayout(False)
        Me.FrmLyo.ResumeLayout(False)
        Me.FrmLyo.PerformLayout()
        Me.PrmFrm.ResumeLayout(False)
        Me.PrmFrm.PerformLayout()
        Me.PrmLyo.ResumeLayout(False)
        Me.PrmLyo.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DefFrm As GroupBox
    Friend WithEvents DefLst As ListBox
    Friend WithEvents DefStr As ToolStrip
    Friend WithEvents DefAll As ToolStripButton
    Friend WithEvents DefClr As ToolStripButton
    Friend WithEvents BtnLyo As TableLayoutPanel
    Public WithEvents Accept As Button
    Public WithEvents Cancel As Button
    Public WithEvents ShoHlp As Button
    Friend WithEvents FrmLyo As TableLayoutPanel
    Friend WithEvents PrmFrm As GroupBox
    Friend WithEvents PrmLyo As TableLayoutPanel
    Friend WithEvents Label1 As Label
    Friend WithEvents OptMth As ComboBox
    Friend WithEvents Label2 As Label
    Friend WithEvents ColTol As ComboBox
End Class
