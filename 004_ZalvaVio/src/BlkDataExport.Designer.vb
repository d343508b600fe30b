<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class BlkDataExport
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.Cancel = New System.Windows.Forms.Button()
        Me.OutLst = New System.Windows.Forms.ListBox()
        Me.Accept = New System.Windows.Forms.Button()
        Me.OptLst = New System.Windows.Forms.ListBox()
        Me.OptFrm = New System.Windows.Forms.GroupBox()
        Me.OptLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.SelNon = New System.Windows.Forms.Button()
        Me.SelAll = New System.Windows.Forms.Button()
        Me.AddLst = New System.Windows.Forms.Button()
        Me.OutFrm = New System.Windows.Forms.GroupBox()
        Me.OutLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.RemLst = New System.Windows.Forms.Button()
        Me.ShoHlp = New System.Windows.Forms.Button()
        Me.FrmLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.BtnLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.PrmFrm = New System.Windows.Forms.GroupBox()
        Me.PrmLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.FilLbl = New System.Windows.Forms.Label()
        Me.FilNam = New System.Windows.Forms.TextBox()
        Me.FilSel = New System.Windows.Forms.Button()
        Me.TopLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.UseQuo = New System.Windows.Forms.CheckBox()
        Me.OutHed = New System.Windows.Forms.CheckBox()
        Me.OptFrm.SuspendLayout()
        Me.OptLyo.SuspendLayout()
        Me.OutFrm.SuspendLayout()
        Me.OutLyo.SuspendLayout()
        Me.FrmLyo.SuspendLayout()
        Me.BtnLyo.SuspendLayout()
        Me.PrmFrm.SuspendLayout()
        Me.PrmLyo.SuspendLayout()
        Me.TopLyo.SuspendLayout()
        Me.SuspendLayout()
        '
        'Cancel
        '
        Me.Cancel.AutoSize = True
        Me.Cancel.BackColor = System.Drawing.SystemColors.Control
        Me.Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Cancel.Location = New System.Drawing.Point(108, 3)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(99, 26)
        Me.Cancel.Text = "Cancel"
        '
        'OutLst
        '
        Me.OutLst.BackColor = System.Drawing.SystemColors.Window
        Me.OutLst.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OutLst.Location = New System.Drawing.Point(3, 3)
        Me.OutLst.Name = "OutLst"
        Me.OutLst.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.OutLst.Size = New System.Drawing.Size(143, 242)
        '
        'Accept
        '
        Me.Accept.AutoSize = True
        Me.Accept.BackColor = System.Drawing.SystemColors.Control
        Me.Accept.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Accept.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Accept.Location = New System.Drawing.Point(3, 3)
        Me.Accept.Name = "Accept"
        Me.Accept.Size = New System.Drawing.Size(99, 26)
        Me.Accept.Text = "OK"
        '
        'OptLst
        '
        Me.OptLst.BackColor = System.Drawing.SystemColors.Window
        Me.OptLyo.SetColumnSpan(Me.OptLst, 2)
        Me.OptLst.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OptLst.Items.AddRange(New Object() {".BLOCKNAME", ".COLOR", ".HANDLE", ".INSPTX", ".INSPTY", ".INSPTZ", ".LAYER", ".LINETYPE", ".ROTATION", ".XSCALE", ".YSCALE", ".ZSCALE"})
        Me.OptLst.Location = New System.Drawing.Point(3, 3)
        Me.OptLst.Name = "OptLst"
        Me.OptLst.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.OptLst.Size = New System.Drawing.Size(143, 217)
        '
        'OptFrm
        '
        Me.OptFrm.AutoSize = True
        Me.OptFrm.BackColor = System.Drawing.SystemColors.Control
        Me.OptFrm.Controls.Add(Me.OptLyo)
        Me.OptFrm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OptFrm.Location = New System.Drawing.Point(3, 3)
        Me.OptFrm.Name = "OptFrm"
        Me.OptFrm.Padding = New System.Windows.Forms.Padding(9, 3, 9, 6)
        Me.OptFrm.Size = New System.Drawing.Size(167, 295)
        Me.OptFrm.Text = "Option Fields"
        '
        'OptLyo
        '
        Me.OptLyo.AutoSize = True
        Me.OptLyo.ColumnCount = 2
        Me.OptLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.OptLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.OptLyo.Controls.Add(Me.SelNon, 1, 1)
        Me.OptLyo.Controls.Add(Me.SelAll, 0, 1)
        Me.OptLyo.Controls.Add(Me.AddLst, 0, 2)
        Me.OptLyo.Controls.Add(Me.OptLst, 0, 0)
        Me.OptLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OptLyo.Location = New System.Drawing.Point(9, 16)
        Me.OptLyo.Name = "OptLyo"
        Me.OptLyo.RowCount = 3
        Me.OptLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.OptLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.OptLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.OptLyo.Size = New System.Drawing.Size(149, 273)
        '
        'SelNon
        '
        Me.SelNon.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SelNon.AutoSize = True
        Me.SelNon.Location = New System.Drawing.Point(77, 224)
        Me.SelNon.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.SelNon.Name = "SelNon"
        Me.SelNon.Size = New System.Drawing.Size(69, 23)
        Me.SelNon.Text = "Clear All"
        '
        'SelAll
        '
        Me.SelAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SelAll.AutoSize = True
        Me.SelAll.Location = New System.Drawing.Point(3, 224)
        Me.SelAll.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.SelAll.Name = "SelAll"
        Me.SelAll.Size = New System.Drawing.Size(68, 23)
        Me.SelAll.Text = "Select All"
        '
        'AddLst
        '
        Me.AddLst.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AddLst.AutoSize = True
        Me.OptLyo.SetColumnSpan(Me.AddLst, 2)
        Me.AddLst.Location = New System.Drawing.Point(3, 249)
        Me.AddLst.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.AddLst.Name = "AddLst"
        Me.AddLst.Size = New System.Drawing.Size(143, 23)
        Me.AddLst.Text = "Add To List >>"
        '
        'OutFrm
        '
        Me.OutFrm.AutoSize = True
        Me.OutFrm.BackColor = System.Drawing.SystemColors.Control
        Me.OutFrm.Controls.Add(Me.OutLyo)
        Me.OutFrm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OutFrm.Location = New System.Drawing.Point(176, 3)
        Me.OutFrm.Name = "OutFrm"
        Me.OutFrm.Padding = New System.Windows.Forms.Padding(9, 3, 9, 6)
        Me.OutFrm.Size = New System.Drawing.Size(167, 295)
        Me.OutFrm.Text = "Output Fields"
        '
        'OutLyo
        '
        Me.OutLyo.AutoSize = True
        Me.OutLyo.ColumnCount = 1
        Me.OutLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.OutLyo.Controls.Add(Me.RemLst, 0, 1)
        Me.OutLyo.Controls.Add(Me.OutLst, 0, 0)
        Me.OutLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OutLyo.Location = New System.Drawing.Point(9, 16)
        Me.OutLyo.Name = "OutLyo"
        Me.OutLyo.RowCount = 2
        Me.OutLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.OutLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.OutLyo.Size = New System.Drawing.Size(149, 273)
        '
        'RemLst
        '
        Me.RemLst.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RemLst.AutoSize = True
        Me.RemLst.Location = New System.Drawing.Point(3, 249)
        Me.RemLst.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.RemLst.Name = "RemLst"
        Me.RemLst.Size = New System.Drawing.Size(143, 23)
        Me.RemLst.Text = "<< Remove From List"
        '
        'ShoHlp
        '
        Me.ShoHlp.AutoSize = True
        Me.ShoHlp.BackColor = System.Drawing.SystemColors.Control
        Me.ShoHlp.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ShoHlp.Location = New System.Drawing.Point(213, 3)
        Me.ShoHlp.Name = "ShoHlp"
        Me.ShoHlp.Size = New System.Drawing.Size(101, 26)
        Me.ShoHlp.Text = "Help"
        '
        'FrmLyo
        '
        Me.FrmLyo.ColumnCount = 2
        Me.FrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.FrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.FrmLyo.Controls.Add(Me.BtnLyo, 0, 2)
        Me.FrmLyo.Controls.Add(Me.OptFrm, 0, 0)
        Me.FrmLyo.Controls.Add(Me.PrmFrm, 0, 1)
        Me.FrmLyo.Controls.Add(Me.OutFrm, 1, 0)
        Me.FrmLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FrmLyo.Location = New System.Drawing.Point(3, 3)
        Me.FrmLyo.Name = "FrmLyo"
        Me.FrmLyo.RowCount = 3
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.FrmLyo.Size = New System.Drawing.Size(346, 413)
        '
        'BtnLyo
        '
        Me.BtnLyo.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.BtnLyo.ColumnCount = 3
        Me.FrmLyo.SetColumnSpan(Me.BtnLyo, 2)
        Me.BtnLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.BtnLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.BtnLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.BtnLyo.Controls.Add(Me.Accept, 0, 0)
        Me.BtnLyo.Controls.Add(Me.Cancel, 1, 0)
        Me.BtnLyo.Controls.Add(Me.ShoHlp, 2, 0)
        Me.BtnLyo.Location = New System.Drawing.Point(14, 378)
        Me.BtnLyo.Name = "BtnLyo"
        Me.BtnLyo.RowCount = 1
        Me.BtnLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.BtnLyo.Size = New System.Drawing.Size(317, 32)
        '
        'PrmFrm
        '
        Me.PrmFrm.AutoSize = True
        Me.PrmFrm.BackColor = System.Drawing.SystemColors.Control
        Me.FrmLyo.SetColumnSpan(Me.PrmFrm, 2)
        Me.PrmFrm.Controls.Add(Me.PrmLyo)
        Me.PrmFrm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PrmFrm.Location = New System.Drawing.Point(3, 304)
        Me.PrmFrm.Name = "PrmFrm"
        Me.PrmFrm.Padding = New System.Windows.Forms.Padding(6, 3, 6, 6)
        Me.PrmFrm.Size = New System.Drawing.Size(340, 68)
        Me.PrmFrm.Text = "Parameters"
        '
        'PrmLyo
        '
        Me.PrmLyo.AutoSize = True
        Me.PrmLyo.ColumnCount = 3
        Me.PrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.PrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.PrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.PrmLyo.Controls.Add(Me.FilLbl, 0, 1)
        Me.PrmLyo.Controls.Add(Me.FilNam, 1, 1)
        Me.PrmLyo.Controls.Add(Me.FilSel, 2, 1)
        Me.PrmLyo.Controls.Add(Me.TopLyo, 0, 0)
        Me.PrmLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PrmLyo.Location = New System.Drawing.Point(6, 16)
        Me.PrmLyo.Name = "PrmLyo"
        Me.PrmLyo.RowCount = 2
        Me.PrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.PrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.PrmLyo.Size = New System.Drawing.Size(328, 46)
        '
        'FilLbl
        '
        Me.FilLbl.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.FilLbl.AutoSize = True
        Me.FilLbl.BackColor = System.Drawing.SystemColors.Control
        Me.FilLbl.Location = New System.Drawing.Point(3, 27)
        Me.FilLbl.Name = "FilLbl"
        Me.FilLbl.Size = New System.Drawing.Size(61, 13)
        Me.FilLbl.Text = "Output File:"
        Me.FilLbl.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'FilNam
        '
        Me.FilNam.AcceptsReturn = True
        Me.FilNam.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FilNam.BackColor = System.Drawing.SystemColors.Window
        Me.FilNam.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.FilNam.Location = New System.Drawing.Point(70, 23)
        Me.FilNam.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.FilNam.MaxLength = 0
        Me.FilNam.Name = "FilNam"
        Me.FilNam.Size = New System.Drawing.Size(223, 20)
        '
        'FilSel
        '
        Me.FilSel.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FilSel.AutoSize = True
        Me.FilSel.Location = New System.Drawing.Point(299, 22)
        Me.FilSel.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.FilSel.Name = "FilSel"
        Me.FilSel.Size = New System.Drawing.Size(26, 23)
        Me.FilSel.Text = "..."
        '
        'TopLyo
        '
        Me.TopLyo.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TopLyo.AutoSize = True
        Me.TopLyo.ColumnCount = 2
        Me.PrmLyo.SetColumnSpan(Me.TopLyo, 3)
        Me.TopLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TopLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TopLyo.Controls.Add(Me.UseQuo, 1, 0)
        Me.TopLyo.Controls.Add(Me.OutHed, 0, 0)
        Me.TopLyo.Location = New System.Drawing.Point(3, 1)
        Me.TopLyo.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.TopLyo.Name = "TopLyo"
        Me.TopLyo.RowCount = 1
        Me.TopLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TopLyo.Size = New System.Drawing.Size(322, 19)
        '
        'UseQuo
        '
        Me.UseQuo.AutoSize = True
        Me.UseQuo.Location = New System.Drawing.Point(164, 1)
        Me.UseQuo.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.UseQuo.Name = "UseQuo"
        Me.UseQuo.Size = New System.Drawing.Size(126, 17)
        Me.UseQuo.Text = "Use Quotation Marks"
        '
        'OutHed
        '
        Me.OutHed.AutoSize = True
        Me.OutHed.Location = New System.Drawing.Point(3, 1)
        Me.OutHed.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.OutHed.Name = "OutHed"
        Me.OutHed.Size = New System.Drawing.Size(144, 17)
        Me.OutHed.Text = "Output Column Headings"
        '
        'BlkDataExport
        '
        Me.ClientSize = New System.Drawing.Size(352, 419)
        Me.Controls.Add(Me.FrmLyo)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(360, 375)
        Me.Name = "BlkDataExport"
        Me.Padding = New System.Windows.Forms.Padding(3)
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ZalvaVio Block Data Export"
        Me.OptFrm.ResumeLayout(False)
        Me.OptFrm.PerformLayout()
        Me.OptLyo.ResumeLayout(False)
        Me.OptLyo.PerformLayout()
        Me.OutFrm.ResumeLayout(False)
        Me.OutFrm.PerformLayout()
        Me.OutLyo.ResumeLayout(False)
        Me.OutLyo.PerformLayout()
        Me.FrmLyo.ResumeLayout(False)
        Me.FrmLyo.PerformLayout()
        Me.BtnLyo.ResumeLayout(False)
        Me.BtnLyo.PerformLayout()
        Me.PrmFrm.ResumeLayout(False)
        Me.PrmFrm.PerformLayout()
        Me.PrmLyo.ResumeLayout(False)
        Me.PrmLyo.PerformLayout()
        Me.TopLyo.ResumeLayout(False)
        Me.TopLyo.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FrmLyo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents BtnLyo As System.Windows.Forms.TableLayoutPanel

    Public WithEvents Accept As System.Windows.Forms.Button
    Public WithEvents Cancel As System.Windows.Forms.Button
    Public WithEvents ShoHlp As System.Windows.Forms.Button
    Public WithEvents OptFrm As System.Windows.Forms.GroupBox
    Public WithEvents OptLst As System.Windows.Forms.ListBox
    Public WithEvents OutFrm As System.Windows.Forms.GroupBox
    Public WithEvents OutLst As System.Windows.Forms.ListBox
    Friend WithEvents AddLst As System.Windows.Forms.Button
    Friend WithEvents RemLst As System.Windows.Forms.Button
    Public WithEvents PrmFrm As System.Windows.Forms.GroupBox
    Friend WithEvents OptLyo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents SelNon As System.Windows.Forms.Button
    Friend WithEvents SelAll As System.Windows.Forms.Button
    Friend WithEvents OutLyo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents PrmLyo As System.Windows.Forms.TableLayoutPanel
    Public WithEvents FilLbl As System.Windows.Forms.Label
    Public WithEvents FilNam As System.Windows.Forms.TextBox
    Friend WithEvents OutHed As System.Windows.Forms.CheckBox
    Friend WithEvents UseQuo As System.Windows.Forms.CheckBox
    Friend WithEvents FilSel As System.Windows.Forms.Button
    Friend WithEvents TopLyo As System.Windows.Forms.TableLayoutPanel
End Class
