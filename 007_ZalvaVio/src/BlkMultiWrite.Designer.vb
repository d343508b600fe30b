<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BlkMultiWrite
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
        Me.ObjFrm = New System.Windows.Forms.GroupBox()
        Me.BlkLst = New System.Windows.Forms.CheckedListBox()
        Me.RepTbr = New System.Windows.Forms.ToolStrip()
        Me.SelAll = New System.Windows.Forms.ToolStripButton()
        Me.SelNon = New System.Windows.Forms.ToolStripButton()
        Me.BtnLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.Accept = New System.Windows.Forms.Button()
        Me.Cancel = New System.Windows.Forms.Button()
        Me.ShoHlp = New System.Windows.Forms.Button()
        Me.FolFrm = New System.Windows.Forms.GroupBox()
        Me.FolLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.FolNam = New System.Windows.Forms.TextBox()
        Me.FolSel = New System.Windows.Forms.Button()
        Me.BakFil = New System.Windows.Forms.CheckBox()
        Me.FolLbl = New System.Windows.Forms.Label()
        Me.FrmLyo.SuspendLayout()
        Me.ObjFrm.SuspendLayout()
        Me.RepTbr.SuspendLayout()
        Me.BtnLyo.SuspendLayout()
        Me.FolFrm.SuspendLayout()
        Me.FolLyo.SuspendLayout()
        Me.SuspendLayout()
        '
        'FrmLyo
        '
        Me.FrmLyo.ColumnCount = 1
        Me.FrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.FrmLyo.Controls.Add(Me.ObjFrm, 0, 0)
        Me.FrmLyo.Controls.Add(Me.BtnLyo, 0, 2)
        Me.FrmLyo.Controls.Add(Me.FolFrm, 0, 1)
        Me.FrmLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FrmLyo.Location = New System.Drawing.Point(0, 0)
        Me.FrmLyo.Name = "FrmLyo"
        Me.FrmLyo.RowCount = 3
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.FrmLyo.Size = New System.Drawing.Size(207, 229)
        '
        'ObjFrm
        '
        Me.ObjFrm.Controls.Add(Me.BlkLst)
        Me.ObjFrm.Controls.Add(Me.RepTbr)
        Me.ObjFrm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ObjFrm.Location = New System.Drawing.Point(6, 6)
        Me.ObjFrm.Margin = New System.Windows.Forms.Padding(6)
        Me.ObjFrm.Name = "ObjFrm"
        Me.ObjFrm.Padding = New System.Windows.Forms.Padding(6)
        Me.ObjFrm.Size = New System.Drawing.Size(195, 100)
        Me.ObjFrm.Text = "Output Objects"
        '
        'BlkLst
        '
        Me.BlkLst.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BlkLst.FormattingEnabled = True
        Me.BlkLst.Location = New System.Drawing.Point(6, 19)
        Me.BlkLst.Name = "BlkLst"
        Me.BlkLst.Size = New System.Drawing.Size(152, 75)
        Me.BlkLst.Sorted = True
        '
        'RepTbr
        '
        Me.RepTbr.Dock = System.Windows.Forms.DockStyle.Right
        Me.RepTbr.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.RepTbr.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SelAll, Me.SelNon})
        Me.RepTbr.Location = New System.Drawing.Point(158, 19)
        Me.RepTbr.Name = "RepTbr"
        Me.RepTbr.Padding = New System.Windows.Forms.Padding(0)
        Me.RepTbr.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.RepTbr.Size = New System.Drawing.Size(31, 75)
        '
        'SelAll
        '
        Me.SelAll.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SelAll.Image = Global.ZalvaVio.My.Resources.Resources.CHECK1_DK
        Me.SelAll.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.SelAll.Name = "SelAll"
        Me.SelAll.Size = New System.Drawing.Size(30, 20)
        Me.SelAll.Tag = "CHECK1"
        Me.SelAll.Text = "Select All"
        '
        'SelNon
        '
        Me.SelNon.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SelNon.Image = Global.ZalvaVio.My.Resources.Resources.CHECK0_DK
        Me.SelNon.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.SelNon.Name = "SelNon"
        Me.SelNon.Size = New System.Drawing.Size(30, 20)
        Me.SelNon.Tag = "CHECK0"
        Me.SelNon.Text = "Clear All"
        '
        'BtnLyo
        '
        Me.BtnLyo.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.BtnLyo.AutoSize = True
        Me.BtnLyo.ColumnCount = 3
        Me.BtnLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.BtnLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.BtnLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.BtnLyo.Controls.Add(Me.Accept, 0, 0)
        Me.BtnLyo.Controls.Add(Me.Cancel, 1, 0)
        Me.BtnLyo.Controls.Add(Me.ShoHlp, 2, 0)
        Me.BtnLyo.Location = New System.Drawing.Point(22, 196)
        Me.BtnLyo.Name = "BtnLyo"
        Me.BtnLyo.Padding = New System.Windows.Forms.Padding(0, 0, 0, 3)
        Me.BtnLyo.RowCount = 1
        Me.BtnLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.BtnLyo.Size = New System.Drawing.Size(162, 30)
        '
        'Accept
        '
        Me.Accept.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Accept.Location = New System.Drawing.Point(3, 3)
        Me.Accept.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.Accept.Name = "Accept"
        Me.Accept.Size = New System.Drawing.Size(48, 24)
        Me.Accept.Text = "OK"
        '
        'Cancel
        '
        Me.Cancel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel.Location = New System.Drawing.Point(57, 3)
        Me.Cancel.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(48, 24)
        Me.Cancel.Text = "Cancel"
        '
        'ShoHlp
        '
        Me.ShoHlp.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ShoHlp.Location = New System.Drawing.Point(111, 3)
        Me.ShoHlp.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.ShoHlp.Name = "ShoHlp"
        Me.ShoHlp.Size = New System.Drawing.Size(48, 24)
        Me.ShoHlp.Text = "Help ..."
        '
        'FolFrm
        '
        Me.FolFrm.AutoSize = True
        Me.FolFrm.Controls.Add(Me.FolLyo)
        Me.FolFrm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FolFrm.Location = New System.Drawing.Point(6, 118)
        Me.FolFrm.Margin = New System.Windows.Forms.Padding(6)
        Me.FolFrm.Name = "FolFrm"
        Me.FolFrm.Size = New System.Drawing.Size(195, 69)
        Me.FolFrm.Text = "Options"
        '
        'FolLyo
        '
        Me.FolLyo.AutoSize = True
        Me.FolLyo.ColumnCount = 3
        Me.FolLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.FolLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.FolLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.FolLyo.Controls.Add(Me.FolNam, 1, 0)
        Me.FolLyo.Controls.Add(Me.FolSel, 2, 0)
        Me.FolLyo.Controls.Add(Me.BakFil, 1, 1)
        Me.FolLyo.Controls.Add(Me.FolLbl, 0, 0)
        Me.FolLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FolLyo.Location = New System.Drawing.Point(3, 16)
        Me.FolLyo.Name = "FolLyo"
        Me.FolLyo.RowCount = 2
        Me.FolLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.FolLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.FolLyo.Size = New System.Drawing.Size(189, 50)
        '
        'FolNam
        '
        Me.FolNam.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FolNam.Location = New System.Drawing.Point(48, 3)
        Me.FolNam.Name = "FolNam"
        Me.FolNam.Size = New System.Drawing.Size(97, 20)
        '
        'FolSel
        '
        Me.FolSel.Location = New System.Drawing.Point(151, 3)
        Me.FolSel.Name = "FolSel"
        Me.FolSel.Size = New System.Drawing.Size(35, 21)
        Me.FolSel.Text = "..."
        '
        'BakFil
        '
        Me.BakFil.AutoSize = True
        Me.FolLyo.SetColumnSpan(Me.BakFil, 2)
        Me.BakFil.Location = New System.Drawing.Point(48, 30)
        Me.BakFil.Name = "BakFil"
        Me.BakFil.Size = New System.Drawing.Size(126, 17)
        Me.BakFil.Text = "Backup Existing Files"
        '
        'FolLbl
        '
        Me.FolLbl.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.FolLbl.AutoSize = True
        Me.FolLbl.Location = New System.Drawing.Point(3, 7)
        Me.FolLbl.Name = "FolLbl"
        Me.FolLbl.Size = New System.Drawing.Size(39, 13)
        Me.FolLbl.Text = "Folder:"
        '
        'BlkMultiWrite
        '
        Me.AcceptButton = Me.Accept
        Me.CancelButton = Me.Cancel
        Me.ClientSize = New System.Drawing.Size(207, 229)
        Me.Controls.Add(Me.FrmLyo)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(215, 260)
        Me.Name = "BlkMultiWrite"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ZalvaVio Block Multi Write"
        Me.FrmLyo.ResumeLayout(False)
        Me.FrmLyo.PerformLayout()
        Me.ObjFrm.ResumeLayout(False)
        Me.ObjFrm.PerformLayout()
        Me.RepTbr.ResumeLayout(False)
        Me.RepTbr.PerformLayout()
        Me.BtnLyo.ResumeLayout(False)
        Me.FolFrm.ResumeLayout(False)
        Me.FolFrm.PerformLayout()
        Me.FolLyo.ResumeLayout(False)
        Me.FolLyo.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FrmLyo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents BtnLyo As System.Windows.Forms.TableLayoutPanel
    Public WithEvents Accept As System.Windows.Forms.Button
    Public WithEvents Cancel As System.Windows.Forms.Button
    Public WithEvents ShoHlp As System.Windows.Forms.Button
    Friend WithEvents RepTbr As System.Windows.Forms.ToolStrip
    Friend WithEvents ObjFrm As System.Windows.Forms.GroupBox
    Friend WithEvents FolFrm As System.Windows.Forms.GroupBox
    Friend WithEvents FolLyo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents FolNam As System.Windows.Forms.TextBox
    Friend WithEvents FolSel As System.Windows.Forms.Button
    Friend WithEvents SelAll As System.Windows.Forms.ToolStripButton
    Friend WithEvents SelNon As System.Windows.Forms.ToolStripButton
    Friend WithEvents BlkLst As System.Windows.Forms.CheckedListBox
    Friend WithEvents BakFil As System.Windows.Forms.CheckBox
    Friend WithEvents FolLbl As System.Windows.Forms.Label

End Class
