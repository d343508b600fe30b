<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AnnStyleMerge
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
        Me.BtnLyo = New System.Windows.Forms.TableLayoutPanel
        Me.Accept = New System.Windows.Forms.Button
        Me.Cancel = New System.Windows.Forms.Button
        Me.ShoHlp = New System.Windows.Forms.Button
        Me.StyFrm = New System.Windows.Forms.GroupBox
        Me.StyLyo = New System.Windows.Forms.TableLayoutPanel
        Me.SrcLab = New System.Windows.Forms.Label
        Me.SrcLst = New System.Windows.Forms.ListBox
        Me.TarLst = New System.Windows.Forms.ComboBox
        Me.TarLab = New System.Windows.Forms.Label
        Me.FrmLyo = New System.Windows.Forms.TableLayoutPanel
        Me.ObjFrm = New System.Windows.Forms.GroupBox
        Me.OptFrm = New System.Windows.Forms.TableLayoutPanel
        Me.PurSty = New System.Windows.Forms.CheckBox
        Me.PrcFrm = New System.Windows.Forms.GroupBox
        Me.PrcLyo = New System.Windows.Forms.TableLayoutPanel
        Me.PrcMul = New System.Windows.Forms.RadioButton
        Me.PrcSng = New System.Windows.Forms.RadioButton
        Me.FilLst = New System.Windows.Forms.ListBox
        Me.FilSel = New System.Windows.Forms.Button
        Me.BtnLyo.SuspendLayout()
        Me.StyFrm.SuspendLayout()
        Me.StyLyo.SuspendLayout()
        Me.FrmLyo.SuspendLayout()
        Me.ObjFrm.SuspendLayout()
        Me.OptFrm.SuspendLayout()
        Me.PrcFrm.SuspendLayout()
        Me.PrcLyo.SuspendLayout()
        Me.SuspendLayout()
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
        Me.BtnLyo.Location = New System.Drawing.Point(10, 392)
        Me.BtnLyo.Name = "BtnLyo"
        Me.BtnLyo.Padding = New System.Windows.Forms.Padding(0, 0, 0, 3)
        Me.BtnLyo.RowCount = 1
        Me.BtnLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.BtnLyo.Size = New System.Drawing.Size(232, 35)
        '
        'Accept
        '
        Me.Accept.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Accept.Location = New System.Drawing.Point(3, 3)
        Me.Accept.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.Accept.Name = "Accept"
        Me.Accept.Size = New System.Drawing.Size(71, 29)
        Me.Accept.Text = "OK"
        '
        'Cancel
        '
        Me.Cancel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel.Location = New System.Drawing.Point(80, 3)
        Me.Cancel.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(71, 29)
        Me.Cancel.Text = "Cancel"
        '
        'ShoHlp
        '
        Me.ShoHlp.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ShoHlp.Location = New System.Drawing.Point(157, 3)
        Me.ShoHlp.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.ShoHlp.Name = "ShoHlp"
        Me.ShoHlp.Size = New System.Drawing.Size(72, 29)
        Me.ShoHlp.Text = "Help ..."
        '
        'StyFrm
        '
        Me.StyFrm.AutoSize = True
        Me.StyFrm.Controls.Add(Me.StyLyo)
        Me.StyFrm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.StyFrm.Location = New System.Drawing.Point(3, 173)
        Me.StyFrm.Name = "StyFrm"
        Me.StyFrm.Size = New System.Drawing.Size(247, 164)
        Me.StyFrm.Text = "Style Selection"
        '
        'StyLyo
        '
        Me.StyLyo.AutoSize = True
        Me.StyLyo.ColumnCount = 2
        Me.StyLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.StyLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.StyLyo.Controls.Add(Me.SrcLab, 0, 0)
        Me.StyLyo.Controls.Add(Me.SrcLst, 1, 1)
        Me.StyLyo.Controls.Add(Me.TarLst, 1, 3)
        Me.StyLyo.Controls.Add(Me.TarLab, 0, 2)
        Me.StyLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.StyLyo.Location = New System.Drawing.Point(3, 16)
        Me.StyLyo.Name = "StyLyo"
        Me.StyLyo.RowCount = 4
        Me.StyLyo.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.StyLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.StyLyo.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.StyLyo.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.StyLyo.Size = New System.Drawing.Size(241, 145)
        '
        'SrcLab
        '
        Me.SrcLab.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.SrcLab.AutoSize = True
        Me.StyLyo.SetColumnSpan(Me.SrcLab, 2)
        Me.SrcLab.Location = New System.Drawing.Point(3, 3)
        Me.SrcLab.Margin = New System.Windows.Forms.Padding(3)
        Me.SrcLab.Name = "SrcLab"
        Me.SrcLab.Size = New System.Drawing.Size(44, 13)
        Me.SrcLab.Text = "Source:"
        '
        'SrcLst
        '
        Me.SrcLst.BackColor = System.Drawing.SystemColors.Window
        Me.SrcLst.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SrcLst.Location = New System.Drawing.Point(23, 22)
        Me.SrcLst.Name = "SrcLst"
        Me.SrcLst.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.SrcLst.Size = New System.Drawing.Size(215, 74)
        Me.SrcLst.Sorted = True
        '
        'TarLst
        '
        Me.TarLst.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TarLst.FormattingEnabled = True
        Me.TarLst.Location = New System.Drawing.Point(23, 121)
        Me.TarLst.Name = "TarLst"
        Me.TarLst.Size = New System.Drawing.Size(215, 21)
        Me.TarLst.Sorted = True
        '
        'TarLab
        '
        Me.TarLab.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.TarLab.AutoSize = True
        Me.StyLyo.SetColumnSpan(Me.TarLab, 2)
        Me.TarLab.Location = New System.Drawing.Point(3, 102)
        Me.TarLab.Margin = New System.Windows.Forms.Padding(3)
        Me.TarLab.Name = "TarLab"
        Me.TarLab.Size = New System.Drawing.Size(41, 13)
        Me.TarLab.Text = "Target:"
        '
        'FrmLyo
        '
        Me.FrmLyo.ColumnCount = 1
        Me.FrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.FrmLyo.Controls.Add(Me.ObjFrm, 0, 2)
        Me.FrmLyo.Controls.Add(Me.StyFrm, 0, 1)
        Me.FrmLyo.Controls.Add(Me.BtnLyo, 0, 3)
        Me.FrmLyo.Controls.Add(Me.PrcFrm, 0, 0)
        Me.FrmLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FrmLyo.Location = New System.Drawing.Point(3, 3)
        Me.FrmLyo.Name = "FrmLyo"
        Me.FrmLyo.RowCount = 4
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.FrmLyo.Size = New System.Drawing.Size(253, 430)
        '
        'ObjFrm
        '
        Me.ObjFrm.AutoSize = True
        Me.ObjFrm.Controls.Add(Me.OptFrm)
        Me.ObjFrm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ObjFrm.Location = New System.Drawing.Point(3, 343)
        Me.ObjFrm.Name = "ObjFrm"
        Me.ObjFrm.Size = New System.Drawing.Size(247, 42)
        Me.ObjFrm.Text = "Options"
        '
        'OptFrm
        '
        Me.OptFrm.AutoSize = True
        Me.OptFrm.ColumnCount = 1
        Me.OptFrm.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.OptFrm.Controls.Add(Me.PurSty, 0, 0)
        Me.OptFrm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OptFrm.Location = New System.Drawing.Point(3, 16)
        Me.OptFrm.Name = "OptFrm"
        Me.OptFrm.RowCount = 1
        Me.OptFrm.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.OptFrm.Size = New System.Drawing.Size(241, 23)
        '
        'PurSty
        '
        Me.PurSty.AutoSize = True
        Me.PurSty.Location = New System.Drawing.Point(3, 3)
        Me.PurSty.Name = "PurSty"
        Me.PurSty.Size = New System.Drawing.Size(213, 17)
        Me.PurSty.Text = "Purge Source Styles After Consolidation"
        '
        'PrcFrm
        '
        Me.PrcFrm.AutoSize = True
        Me.PrcFrm.Controls.Add(Me.PrcLyo)
        Me.PrcFrm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PrcFrm.Location = New System.Drawing.Point(3, 3)
        Me.PrcFrm.Name = "PrcFrm"
        Me.PrcFrm.Size = New System.Drawing.Size(247, 164)
        Me.PrcFrm.Text = "Process"
        '
        'PrcLyo
        '
        Me.PrcLyo.ColumnCount = 3
        Me.PrcLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.PrcLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.PrcLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.PrcLyo.Controls.Add(Me.PrcMul, 0, 1)
        Me.PrcLyo.Controls.Add(Me.PrcSng, 0, 0)
        Me.PrcLyo.Controls.Add(Me.FilLst, 1, 2)
        Me.PrcLyo.Controls.Add(Me.FilSel, 2, 2)
        Me.PrcLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PrcLyo.Location = New System.Drawing.Point(3, 16)
        Me.PrcLyo.Name = "PrcLyo"
        Me.PrcLyo.RowCount = 3
        Me.PrcLyo.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.PrcLyo.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.PrcLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.PrcLyo.Size = New System.Drawing.Size(241, 145)
        '
        'PrcMul
        '
        Me.PrcMul.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.PrcMul.AutoSize = True
        Me.PrcLyo.SetColumnSpan(Me.PrcMul, 2)
        Me.PrcMul.Location = New System.Drawing.Point(3, 26)
        Me.PrcMul.Name = "PrcMul"
        Me.PrcMul.Size = New System.Drawing.Size(108, 17)
        Me.PrcMul.Text = "Multiple Drawings"
        '
        'PrcSng
        '
        Me.PrcSng.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.PrcSng.AutoSize = True
        Me.PrcLyo.SetColumnSpan(Me.PrcSng, 2)
        Me.PrcSng.Location = New System.Drawing.Point(3, 3)
        Me.PrcSng.Name = "PrcSng"
        Me.PrcSng.Size = New System.Drawing.Size(101, 17)
        Me.PrcSng.Text = "Current Drawing"
        '
        'FilLst
        '
        Me.FilLst.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FilLst.FormattingEnabled = True
        Me.FilLst.Location = New System.Drawing.Point(23, 49)
        Me.FilLst.Name = "FilLst"
        Me.FilLst.Size = New System.Drawing.Size(185, 93)
        Me.FilLst.Sorted = True
        '
        'FilSel
        '
        Me.FilSel.Location = New System.Drawing.Point(214, 49)
        Me.FilSel.Name = "FilSel"
        Me.FilSel.Size = New System.Drawing.Size(24, 21)
        Me.FilSel.Text = "..."
        '
        'AnnStyleMerge
        '
        Me.AcceptButton = Me.Accept
        Me.CancelButton = Me.Cancel
        Me.ClientSize = New System.Drawing.Size(259, 436)
        Me.Controls.Add(Me.FrmLyo)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(275, 475)
        Me.Name = "AnnStyleMerge"
        Me.Padding = New System.Windows.Forms.Padding(3)
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ZalvaVio Annotation Style Merge"
        Me.BtnLyo.ResumeLayout(False)
        Me.StyFrm.ResumeLayout(False)
        Me.StyFrm.PerformLayout()
        Me.StyLyo.ResumeLayout(False)
        Me.StyLyo.PerformLayout()
        Me.FrmLyo.ResumeLayout(False)
        Me.FrmLyo.PerformLayout()
        Me.ObjFrm.ResumeLayout(False)
        Me.ObjFrm.PerformLayout()
        Me.OptFrm.ResumeLayout(False)
        Me.OptFrm.PerformLayout()
        Me.PrcFrm.ResumeLayout(False)
        Me.PrcLyo.ResumeLayout(False)
        Me.PrcLyo.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BtnLyo As System.Windows.Forms.TableLayoutPanel
    Public WithEvents Accept As System.Windows.Forms.Button
    Public WithEvents Cancel As System.Windows.Forms.Button
    Public WithEvents ShoHlp As System.Windows.Forms.Button
    Friend WithEvents StyFrm As System.Windows.Forms.GroupBox
    Friend WithEvents FrmLyo As System.Windows.Forms.TableLayoutPanel
    Public WithEvents ObjFrm As System.Windows.Forms.GroupBox
    Friend WithEvents StyLyo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents PurSty As System.Windows.Forms.CheckBox
    Friend WithEvents TarLst As System.Windows.Forms.ComboBox
    Friend WithEvents TarLab As System.Windows.Forms.Label
    Friend WithEvents SrcLab As System.Windows.Forms.Label
    Public WithEvents SrcLst As System.Windows.Forms.ListBox
    Friend WithEvents PrcFrm As System.Windows.Forms.GroupBox
    Friend WithEvents PrcLyo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents PrcMul As System.Windows.Forms.RadioButton
    Friend WithEvents PrcSng As System.Windows.Forms.RadioButton
    Friend WithEvents FilLst As System.Windows.Forms.ListBox
    Friend WithEvents FilSel As System.Windows.Forms.Button
    Friend WithEvents OptFrm As System.Windows.Forms.TableLayoutPanel
End Class
