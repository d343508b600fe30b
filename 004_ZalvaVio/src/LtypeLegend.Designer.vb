<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LtypeLegend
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
        Me.FrmLyo = New System.Windows.Forms.TableLayoutPanel
        Me.PrmFrm = New System.Windows.Forms.GroupBox
        Me.PrmLyo = New System.Windows.Forms.TableLayoutPanel
        Me.SclLab = New System.Windows.Forms.Label
        Me.SclVal = New System.Windows.Forms.TextBox
        Me.PreLbl = New System.Windows.Forms.Label
        Me.PreVal = New System.Windows.Forms.TextBox
        Me.WidLbl = New System.Windows.Forms.Label
        Me.WidVal = New System.Windows.Forms.TextBox
        Me.WidPik = New System.Windows.Forms.Button
        Me.BlkFrm = New System.Windows.Forms.GroupBox
        Me.BlkPan = New System.Windows.Forms.Panel
        Me.LtpLst = New System.Windows.Forms.ListBox
        Me.BlkBar = New System.Windows.Forms.ToolStrip
        Me.BlkAll = New System.Windows.Forms.ToolStripButton
        Me.BlkNon = New System.Windows.Forms.ToolStripButton
        Me.BtnLyo = New System.Windows.Forms.TableLayoutPanel
        Me.Accept = New System.Windows.Forms.Button
        Me.Cancel = New System.Windows.Forms.Button
        Me.ShoHlp = New System.Windows.Forms.Button
        Me.FldFrm = New System.Windows.Forms.GroupBox
        Me.FldLyo = New System.Windows.Forms.TableLayoutPanel
        Me.FldExa = New System.Windows.Forms.CheckBox
        Me.FldNam = New System.Windows.Forms.CheckBox
        Me.FldDes = New System.Windows.Forms.CheckBox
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
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.FrmLyo.Size = New System.Drawing.Size(234, 395)
        '
        'PrmFrm
        '
        Me.PrmFrm.AutoSize = True
        Me.PrmFrm.Controls.Add(Me.PrmLyo)
        Me.PrmFrm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PrmFrm.Location = New System.Drawing.Point(6, 254)
        Me.PrmFrm.Margin = New System.Windows.Forms.Padding(6)
        Me.PrmFrm.Name = "PrmFrm"
        Me.PrmFrm.Size = New System.Drawing.Size(222, 97)
        Me.PrmFrm.Text = "Parameters"
        '
        'PrmLyo
        '
        Me.PrmLyo.AutoSize = True
        Me.PrmLyo.ColumnCount = 3
        Me.PrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.PrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.PrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.PrmLyo.Controls.Add(Me.SclLab, 0, 1)
        Me.PrmLyo.Controls.Add(Me.SclVal, 1, 1)
        Me.PrmLyo.Controls.Add(Me.PreLbl, 0, 0)
        Me.PrmLyo.Controls.Add(Me.PreVal, 1, 0)
        Me.PrmLyo.Controls.Add(Me.WidLbl, 0, 2)
        Me.PrmLyo.Controls.Add(Me.WidVal, 1, 2)
        Me.PrmLyo.Controls.Add(Me.WidPik, 2, 2)
        Me.PrmLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PrmLyo.Location = New System.Drawing.Point(3, 16)
        Me.PrmLyo.Name = "PrmLyo"
        Me.PrmLyo.RowCount = 3
        Me.PrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.PrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.PrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.PrmLyo.Size = New System.Drawing.Size(216, 78)
        '
        'SclLab
        '
        Me.SclLab.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.SclLab.AutoSize = True
        Me.SclLab.Location = New System.Drawing.Point(4, 32)
        Me.SclLab.Name = "SclLab"
        Me.SclLab.Size = New System.Drawing.Size(37, 13)
        Me.SclLab.Text = "Scale:"
        Me.SclLab.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SclVal
        '
        Me.SclVal.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SclVal.Location = New System.Drawing.Point(47, 29)
        Me.SclVal.Name = "SclVal"
        Me.SclVal.Size = New System.Drawing.Size(135, 20)
        Me.SclVal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'PreLbl
        '
        Me.PreLbl.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.PreLbl.AutoSize = True
        Me.PreLbl.Location = New System.Drawing.Point(5, 6)
        Me.PreLbl.Name = "PreLbl"
        Me.PreLbl.Size = New System.Drawing.Size(36, 13)
        Me.PreLbl.Text = "Prefix:"
        Me.PreLbl.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PreVal
        '
        Me.PreVal.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PreVal.Location = New System.Drawing.Point(47, 3)
        Me.PreVal.Name = "PreVal"
        Me.PreVal.Size = New System.Drawing.Size(135, 20)
        Me.PreVal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'WidLbl
        '
        Me.WidLbl.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.WidLbl.AutoSize = True
        Me.WidLbl.Location = New System.Drawing.Point(3, 58)
        Me.WidLbl.Name = "WidLbl"
        Me.WidLbl.Size = New System.Drawing.Size(38, 13)
        Me.WidLbl.Text = "Width:"
        Me.WidLbl.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'WidVal
        '
        Me.WidVal.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WidVal.Location = New System.Drawing.Point(47, 55)
        Me.WidVal.Name = "WidVal"
        Me.WidVal.Size = New System.Drawing.Size(135, 20)
        Me.WidVal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'WidPik
        '
        Me.WidPik.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.WidPik.BackColor = System.Drawing.SystemColors.Control
        Me.WidPik.Location = New System.Drawing.Point(188, 55)
        Me.WidPik.Name = "WidPik"
        Me.WidPik.Size = New System.Drawing.Size(25, 20)
        Me.WidPik.Text = "<"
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
        Me.BlkFrm.Size = New System.Drawing.Size(222, 182)
        Me.BlkFrm.Text = "Process Linetypes"
        '
        'BlkPan
        '
        Me.BlkPan.BackColor = System.Drawing.SystemColors.Window
        Me.BlkPan.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.BlkPan.Controls.Add(Me.LtpLst)
        Me.BlkPan.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BlkPan.Location = New System.Drawing.Point(6, 19)
        Me.BlkPan.Name = "BlkPan"
        Me.BlkPan.Size = New System.Drawing.Size(186, 157)
        '
        'LtpLst
        '
        Me.LtpLst.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.LtpLst.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LtpLst.FormattingEnabled = True
        Me.LtpLst.Location = New System.Drawing.Point(0, 0)
        Me.LtpLst.Name = "LtpLst"
        Me.LtpLst.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.LtpLst.Size = New System.Drawing.Size(182, 153)
        Me.LtpLst.Sorted = True
        '
        'BlkBar
        '
        Me.BlkBar.Dock = System.Windows.Forms.DockStyle.Right
        Me.BlkBar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.BlkBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BlkAll, Me.BlkNon})
        Me.BlkBar.Location = New System.Drawing.Point(192, 19)
        Me.BlkBar.Name = "BlkBar"
        Me.BlkBar.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.BlkBar.Size = New System.Drawing.Size(24, 157)
        '
        'BlkAll
        '
        Me.BlkAll.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BlkAll.Image = Global.ZalvaVio.My.Resources.Resources.CHECK1_DK
        Me.BlkAll.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.BlkAll.Name = "BlkAll"
        Me.BlkAll.Size = New System.Drawing.Size(21, 20)
        Me.BlkAll.Tag = "CHECK1"
        Me.BlkAll.Text = "Select All"
        '
        'BlkNon
        '
        Me.BlkNon.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BlkNon.Image = Global.ZalvaVio.My.Resources.Resources.CHECK0_DK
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
        Me.BtnLyo.Location = New System.Drawing.Point(3, 360)
        Me.BtnLyo.Name = "BtnLyo"
        Me.BtnLyo.Padding = New System.Windows.Forms.Padding(0, 0, 0, 3)
        Me.BtnLyo.RowCount = 1
        Me.BtnLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.BtnLyo.Size = New System.Drawing.Size(228, 32)
        '
        'Accept
        '
        Me.Accept.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Accept.Location = New System.Drawing.Point(3, 3)
        Me.Accept.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.Accept.Name = "Accept"
        Me.Accept.Size = New System.Drawing.Size(70, 26)
        Me.Accept.Text = "OK"
        '
        'Cancel
        '
        Me.Cancel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel.Location = New System.Drawing.Point(79, 3)
        Me.Cancel.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(70, 26)
        Me.Cancel.Text = "Cancel"
        '
        'ShoHlp
        '
        Me.ShoHlp.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ShoHlp.Location = New System.Drawing.Point(155, 3)
        Me.ShoHlp.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.ShoHlp.Name = "ShoHlp"
        Me.ShoHlp.Size = New System.Drawing.Size(70, 26)
        Me.ShoHlp.Text = "Help ..."
        '
        'FldFrm
        '
        Me.FldFrm.AutoSize = True
        Me.FldFrm.Controls.Add(Me.FldLyo)
        Me.FldFrm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FldFrm.Location = New System.Drawing.Point(6, 200)
        Me.FldFrm.Margin = New System.Windows.Forms.Padding(6)
        Me.FldFrm.Name = "FldFrm"
        Me.FldFrm.Size = New System.Drawing.Size(222, 42)
        Me.FldFrm.Text = "Include Fields"
        '
        'FldLyo
        '
        Me.FldLyo.AutoSize = True
        Me.FldLyo.ColumnCount = 3
        Me.FldLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.FldLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.FldLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.FldLyo.Controls.Add(Me.FldExa, 0, 0)
        Me.FldLyo.Controls.Add(Me.FldNam, 1, 0)
        Me.FldLyo.Controls.Add(Me.FldDes, 2, 0)
        Me.FldLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FldLyo.Location = New System.Drawing.Point(3, 16)
        Me.FldLyo.Name = "FldLyo"
        Me.FldLyo.RowCount = 1
        Me.FldLyo.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.FldLyo.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.FldLyo.Size = New System.Drawing.Size(216, 23)
        '
        'FldExa
        '
        Me.FldExa.AutoSize = True
        Me.FldExa.Location = New System.Drawing.Point(2, 3)
        Me.FldExa.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.FldExa.Name = "FldExa"
        Me.FldExa.Size = New System.Drawing.Size(66, 17)
        Me.FldExa.Text = "Example"
        '
        'FldNam
        '
        Me.FldNam.AutoSize = True
        Me.FldNam.Location = New System.Drawing.Point(72, 3)
        Me.FldNam.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.FldNam.Name = "FldNam"
        Me.FldNam.Size = New System.Drawing.Size(54, 17)
        Me.FldNam.Text = "Name"
        '
        'FldDes
        '
        Me.FldDes.AutoSize = True
        Me.FldDes.Location = New System.Drawing.Point(130, 3)
        Me.FldDes.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.FldDes.Name = "FldDes"
        Me.FldDes.Size = New System.Drawing.Size(79, 17)
        Me.FldDes.Text = "Description"
        '
        'LtypeLegend
        '
        Me.AcceptButton = Me.Accept
        Me.CancelButton = Me.Cancel
        Me.ClientSize = New System.Drawing.Size(234, 395)
        Me.Controls.Add(Me.FrmLyo)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(250, 330)
        Me.Name = "LtypeLegend"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Linetype Legend Generator"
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
    Friend WithEvents LtpLst As System.Windows.Forms.ListBox
    Friend WithEvents BlkBar As System.Windows.Forms.ToolStrip
    Friend WithEvents BlkAll As System.Windows.Forms.ToolStripButton
    Friend WithEvents BlkNon As System.Windows.Forms.ToolStripButton
    Friend WithEvents BtnLyo As System.Windows.Forms.TableLayoutPanel
    Public WithEvents Accept As System.Windows.Forms.Button
    Public WithEvents Cancel As System.Windows.Forms.Button
    Public WithEvents ShoHlp As System.Windows.Forms.Button
    Friend WithEvents FldFrm As System.Windows.Forms.GroupBox
    Friend WithEvents FldLyo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents FldExa As System.Windows.Forms.CheckBox
    Friend WithEvents FldDes As System.Windows.Forms.CheckBox
    Friend WithEvents FldNam As System.Windows.Forms.CheckBox
    Friend WithEvents PrmFrm As System.Windows.Forms.GroupBox
    Friend WithEvents PrmLyo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents SclLab As System.Windows.Forms.Label
    Friend WithEvents SclVal As System.Windows.Forms.TextBox
    Friend WithEvents PreLbl As System.Windows.Forms.Label
    Friend WithEvents PreVal As System.Windows.Forms.TextBox
    Friend WithEvents WidLbl As System.Windows.Forms.Label
    Friend WithEvents WidVal As System.Windows.Forms.TextBox
    Public WithEvents WidPik As System.Windows.Forms.Button
End Class
