<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DwgRenLayouts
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
        Me.BtnLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.Accept = New System.Windows.Forms.Button()
        Me.Cancel = New System.Windows.Forms.Button()
        Me.ShoHlp = New System.Windows.Forms.Button()
        Me.FrmLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.DwgLst = New ZalvaVio.CtlDwgProc()
        Me.PrmFrm = New System.Windows.Forms.GroupBox()
        Me.PrmLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.BlkLst = New System.Windows.Forms.ComboBox()
        Me.AttLst = New System.Windows.Forms.ComboBox()
        Me.ScnDwg = New System.Windows.Forms.Button()
        Me.BlkLbl = New System.Windows.Forms.Label()
        Me.AttLbl = New System.Windows.Forms.Label()
        Me.PreDat = New System.Windows.Forms.CheckBox()
        Me.CreLog = New System.Windows.Forms.CheckBox()
        Me.DwgVer = New System.Windows.Forms.ComboBox()
        Me.DwgLab = New System.Windows.Forms.Label()
        Me.DwgBak = New System.Windows.Forms.CheckBox()
        Me.BtnLyo.SuspendLayout()
        Me.FrmLyo.SuspendLayout()
        Me.PrmFrm.SuspendLayout()
        Me.PrmLyo.SuspendLayout()
        Me.SuspendLayout()
        '
        'BtnLyo
        '
        Me.BtnLyo.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.BtnLyo.ColumnCount = 3
        Me.BtnLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.BtnLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.BtnLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.BtnLyo.Controls.Add(Me.Accept, 0, 0)
        Me.BtnLyo.Controls.Add(Me.Cancel, 1, 0)
        Me.BtnLyo.Controls.Add(Me.ShoHlp, 2, 0)
        Me.BtnLyo.Location = New System.Drawing.Point(135, 398)
        Me.BtnLyo.Name = "BtnLyo"
        Me.BtnLyo.RowCount = 1
        Me.BtnLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.BtnLyo.Size = New System.Drawing.Size(232, 32)
        '
        'Accept
        '
        Me.Accept.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Accept.BackColor = System.Drawing.SystemColors.Control
        Me.Accept.Location = New System.Drawing.Point(3, 3)
        Me.Accept.Name = "Accept"
        Me.Accept.Size = New System.Drawing.Size(71, 26)
        Me.Accept.Text = "OK"
        '
        'Cancel
        '
        Me.Cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Cancel.BackColor = System.Drawing.SystemColors.Control
        Me.Cancel.Location = New System.Drawing.Point(80, 3)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(71, 26)
        Me.Cancel.Text = "Cancel"
        '
        'ShoHlp
        '
        Me.ShoHlp.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ShoHlp.BackColor = System.Drawing.SystemColors.Control
        Me.ShoHlp.Location = New System.Drawing.Point(157, 3)
        Me.ShoHlp.Name = "ShoHlp"
        Me.ShoHlp.Size = New System.Drawing.Size(72, 26)
        Me.ShoHlp.Text = "Help"
        '
        'FrmLyo
        '
        Me.FrmLyo.AutoSize = True
        Me.FrmLyo.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FrmLyo.ColumnCount = 1
        Me.FrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.FrmLyo.Controls.Add(Me.DwgLst, 0, 0)
        Me.FrmLyo.Controls.Add(Me.PrmFrm, 0, 1)
        Me.FrmLyo.Controls.Add(Me.BtnLyo, 0, 2)
        Me.FrmLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FrmLyo.Location = New System.Drawing.Point(3, 3)
        Me.FrmLyo.Name = "FrmLyo"
        Me.FrmLyo.RowCount = 3
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.FrmLyo.Size = New System.Drawing.Size(503, 433)
        '
        'DwgLst
        '
        Me.DwgLst.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DwgLst.AutoSize = True
        Me.DwgLst.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.DwgLst.Location = New System.Drawing.Point(3, 3)
        Me.DwgLst.Name = "DwgLst"
        Me.DwgLst.Size = New System.Drawing.Size(497, 268)
        '
        'PrmFrm
        '
        Me.PrmFrm.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PrmFrm.AutoSize = True
        Me.PrmFrm.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.PrmFrm.Controls.Add(Me.PrmLyo)
        Me.PrmFrm.Location = New System.Drawing.Point(3, 277)
        Me.PrmFrm.Name = "PrmFrm"
        Me.PrmFrm.Size = New System.Drawing.Size(497, 115)
        Me.PrmFrm.Text = "Parameters"
        '
        'PrmLyo
        '
        Me.PrmLyo.AutoSize = True
        Me.PrmLyo.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.PrmLyo.ColumnCount = 5
        Me.PrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.PrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.PrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.PrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.PrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.PrmLyo.Controls.Add(Me.BlkLst, 1, 0)
        Me.PrmLyo.Controls.Add(Me.AttLst, 3, 0)
        Me.PrmLyo.Controls.Add(Me.ScnDwg, 4, 0)
        Me.PrmLyo.Controls.Add(Me.BlkLbl, 0, 0)
        Me.PrmLyo.Controls.Add(Me.AttLbl, 2, 0)
        Me.PrmLyo.Controls.Add(Me.PreDat, 1, 2)
        Me.PrmLyo.Controls.Add(Me.CreLog, 1, 3)
        Me.PrmLyo.Controls.Add(Me.DwgVer, 3, 1)
        Me.PrmLyo.Controls.Add(Me.DwgLab, 2, 1)
        Me.PrmLyo.Controls.Add(Me.DwgBak, 1, 1)
        Me.PrmLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PrmLyo.Location = New System.Drawing.Point(3, 16)
        Me.PrmLyo.Name = "PrmLyo"
        Me.PrmLyo.RowCount = 4
        Me.PrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.PrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.PrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.PrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.PrmLyo.Size = New System.Drawing.Size(491, 96)
        '
        'BlkLst
        '
        Me.BlkLst.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BlkLst.FormattingEnabled = True
        Me.BlkLst.Location = New System.Drawing.Point(43, 4)
        Me.BlkLst.Name = "BlkLst"
        Me.BlkLst.Size = New System.Drawing.Size(154, 21)
        Me.BlkLst.Sorted = True
        '
        'AttLst
        '
        Me.AttLst.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AttLst.FormattingEnabled = True
        Me.AttLst.Location = New System.Drawing.Point(256, 4)
        Me.AttLst.Name = "AttLst"
        Me.AttLst.Size = New System.Drawing.Size(154, 21)
        Me.AttLst.Sorted = True
        '
        'ScnDwg
        '
        Me.ScnDwg.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ScnDwg.AutoSize = True
        Me.ScnDwg.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ScnDwg.Location = New System.Drawing.Point(416, 3)
        Me.ScnDwg.Name = "ScnDwg"
        Me.ScnDwg.Size = New System.Drawing.Size(72, 23)
        Me.ScnDwg.Text = "Scan Dwgs"
        '
        'BlkLbl
        '
        Me.BlkLbl.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.BlkLbl.AutoSize = True
        Me.BlkLbl.Location = New System.Drawing.Point(3, 8)
        Me.BlkLbl.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.BlkLbl.Name = "BlkLbl"
        Me.BlkLbl.Size = New System.Drawing.Size(37, 13)
        Me.BlkLbl.Text = "Block:"
        '
        'AttLbl
        '
        Me.AttLbl.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.AttLbl.AutoSize = True
        Me.AttLbl.Location = New System.Drawing.Point(204, 8)
        Me.AttLbl.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.AttLbl.Name = "AttLbl"
        Me.AttLbl.Size = New System.Drawing.Size(49, 13)
        Me.AttLbl.Text = "Attribute:"
        '
        'PreDat
        '
        Me.PreDat.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.PreDat.AutoSize = True
        Me.PreDat.Location = New System.Drawing.Point(43, 54)
        Me.PreDat.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.PreDat.Name = "PreDat"
        Me.PreDat.Size = New System.Drawing.Size(147, 18)
        Me.PreDat.Text = "Preserve File Date/Time"
        '
        'CreLog
        '
        Me.CreLog.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.CreLog.AutoSize = True
        Me.PrmLyo.SetColumnSpan(Me.CreLog, 2)
        Me.CreLog.Location = New System.Drawing.Point(43, 76)
        Me.CreLog.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.CreLog.Name = "CreLog"
        Me.CreLog.Size = New System.Drawing.Size(114, 18)
        Me.CreLog.Text = "Create Log File(s)"
        '
        'DwgVer
        '
        Me.DwgVer.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DwgVer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.DwgVer.FormattingEnabled = True
        Me.DwgVer.Location = New System.Drawing.Point(256, 30)
        Me.DwgVer.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.DwgVer.Name = "DwgVer"
        Me.DwgVer.Size = New System.Drawing.Size(154, 21)
        '
        'DwgLab
        '
        Me.DwgLab.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.DwgLab.AutoSize = True
        Me.DwgLab.Location = New System.Drawing.Point(203, 34)
        Me.DwgLab.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.DwgLab.Name = "DwgLab"
        Me.DwgLab.Size = New System.Drawing.Size(50, 13)
        Me.DwgLab.Text = "Save As:"
        Me.DwgLab.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'DwgBak
        '
        Me.DwgBak.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.DwgBak.AutoSize = True
        Me.DwgBak.Location = New System.Drawing.Point(43, 31)
        Me.DwgBak.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.DwgBak.Name = "DwgBak"
        Me.DwgBak.Size = New System.Drawing.Size(150, 18)
        Me.DwgBak.Text = "Backup Existing Drawing"
        '
        'DwgRenLayouts
        '
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(509, 436)
        Me.Controls.Add(Me.FrmLyo)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(525, 400)
        Me.Name = "DwgRenLayouts"
        Me.Padding = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ZalvaVio Layout Rename"
        Me.BtnLyo.ResumeLayout(False)
        Me.FrmLyo.ResumeLayout(False)
        Me.FrmLyo.PerformLayout()
        Me.PrmFrm.ResumeLayout(False)
        Me.PrmFrm.PerformLayout()
        Me.PrmLyo.ResumeLayout(False)
        Me.PrmLyo.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents BtnLyo As System.Windows.Forms.TableLayoutPanel
    Public WithEvents Accept As System.Windows.Forms.Button
    Public WithEvents Cancel As System.Windows.Forms.Button
    Public WithEvents ShoHlp As System.Windows.Forms.Button
    Friend WithEvents FrmLyo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents DwgLst As CtlDwgProc
    Friend WithEvents PrmFrm As System.Windows.Forms.GroupBox
    Friend WithEvents PrmLyo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents BlkLst As System.Windows.Forms.ComboBox
    Friend WithEvents AttLst As System.Windows.Forms.ComboBox
    Friend WithEvents ScnDwg As System.Windows.Forms.Button
    Friend WithEvents BlkLbl As System.Windows.Forms.Label
    Friend WithEvents AttLbl As System.Windows.Forms.Label
    Friend WithEvents DwgBak As System.Windows.Forms.CheckBox
    Friend WithEvents PreDat As System.Windows.Forms.CheckBox
    Friend WithEvents CreLog As System.Windows.Forms.CheckBox
    Friend WithEvents DwgVer As System.Windows.Forms.ComboBox
    Friend WithEvents DwgLab As System.Windows.Forms.Label

End Class
