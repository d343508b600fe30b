<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PlotMailMerge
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
    Me.PrcFrm = New System.Windows.Forms.GroupBox()
    Me.PrcGrd = New System.Windows.Forms.DataGridView()
    Me.TooBar = New System.Windows.Forms.ToolStrip()
    Me.TbrOpn = New System.Windows.Forms.ToolStripButton()
    Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
    Me.LabOne = New System.Windows.Forms.ToolStripLabel()
    Me.TblLst = New System.Windows.Forms.ToolStripComboBox()
    Me.PrmFrm = New System.Windows.Forms.GroupBox()
    Me.PrmLyo = New System.Windows.Forms.TableLayoutPanel()
    Me.PltFil = New System.Windows.Forms.CheckBox()
    Me.Label4 = New System.Windows.Forms.Label()
    Me.Label5 = New System.Windows.Forms.Label()
    Me.PltFld = New System.Windows.Forms.ComboBox()
    Me.Label6 = New System.Windows.Forms.Label()
    Me.PltFol = New System.Windows.Forms.TextBox()
    Me.PltExt = New System.Windows.Forms.TextBox()
    Me.FolSel = New System.Windows.Forms.Button()
    Me.Label3 = New System.Windows.Forms.Label()
    Me.PauSec = New System.Windows.Forms.TextBox()
    Me.Label2 = New System.Windows.Forms.Label()
    Me.NumCpy = New System.Windows.Forms.TextBox()
    Me.FrmLyo = New System.Windows.Forms.TableLayoutPanel()
    Me.InsFrm = New System.Windows.Forms.GroupBox()
    Me.InsLyo = New System.Windows.Forms.TableLayoutPanel()
    Me.Label7 = New System.Windows.Forms.Label()
    Me.BlkLst = New System.Windows.Forms.ComboBox()
    Me.InsSel = New System.Windows.Forms.Button()
    Me.BtnLyo = New System.Windows.Forms.TableLayoutPanel()
    Me.Accept = New System.Windows.Forms.Button()
    Me.Cancel = New System.Windows.Forms.Button()
    Me.ShoHlp = New System.Windows.Forms.Button()
    Me.PrcFrm.SuspendLayout()
    Me.TooBar.SuspendLayout()
    Me.PrmFrm.SuspendLayout()
    Me.PrmLyo.SuspendLayout()
    Me.FrmLyo.SuspendLayout()
    Me.InsFrm.SuspendLayout()
    Me.InsLyo.SuspendLayout()
    Me.BtnLyo.SuspendLayout()
    Me.SuspendLayout()
    '
    'PrcFrm
    '
    Me.PrcFrm.Controls.Add(Me.PrcGrd)
    Me.PrcFrm.Controls.Add(Me.TooBar)
    Me.PrcFrm.Dock = System.Windows.Forms.DockStyle.Fill
    Me.PrcFrm.Location = New System.Drawing.Point(3, 3)
    Me.PrcFrm.Name = "PrcFrm"
    Me.PrcFrm.Padding = New System.Windows.Forms.Padding(9, 3, 9, 9)
    Me.PrcFrm.Size = New System.Drawing.Size(503, 180)
    Me.PrcFrm.Text = "Process Data List"
    '
    'PrcGrd
    '
    Me.PrcGrd.AllowUserToAddRows = False
    Me.PrcGrd.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.PrcGrd.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
    Me.PrcGrd.Dock = System.Windows.Forms.DockStyle.Fill
    Me.PrcGrd.Location = New System.Drawing.Point(9, 41)
    Me.PrcGrd.Name = "PrcGrd"
    Me.PrcGrd.RowHeadersWidth = 24
    Me.PrcGrd.Size = New System.Drawing.Size(485, 130)
    '
    'TooBar
    '
    Me.TooBar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
    Me.TooBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TbrOpn, Me.ToolStripSeparator1, Me.LabOne, Me.TblLst})
    Me.TooBar.Location = New System.Drawing.Point(9, 16)
    Me.TooBar.Name = "TooBar"
    Me.TooBar.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
    Me.TooBar.Size = New System.Drawing.Size(485, 25)
    '
    'TbrOpn
    '
    Me.TbrOpn.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
    Me.TbrOpn.Image = Global.ZalvaVio.My.Resources.Resources.OPEN_DK
    Me.TbrOpn.ImageTransparentColor = System.Drawing.Color.Transparent
    Me.TbrOpn.Name = "TbrOpn"
    Me.TbrOpn.Size = New System.Drawing.Size(23, 22)
    Me.TbrOpn.Tag = "OPEN"
    Me.TbrOpn.Text = "Open Data Source"
    '
    'ToolStripSeparator1
    '
    Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
    Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
    '
    'LabOne
    '
    Me.LabOne.Name = "LabOne"
    Me.LabOne.Size = New System.Drawing.Size(37, 22)
    Me.LabOne.Text = "Table:"
    '
    'TblLst
    '
    Me.TblLst.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.TblLst.Name = "TblLst"
    Me.TblLst.Size = New System.Drawing.Size(121, 25)
    Me.TblLst.Sorted = True
    Me.TblLst.ToolTipText = "Select Table"
    '
    'PrmFrm
    '
    Me.PrmFrm.AutoSize = True
    Me.PrmFrm.Controls.Add(Me.PrmLyo)
    Me.PrmFrm.Dock = System.Windows.Forms.DockStyle.Fill
    Me.PrmFrm.Location = New System.Drawing.Point(3, 246)
    Me.PrmFrm.Name = "PrmFrm"
    Me.PrmFrm.Padding = New System.Windows.Forms.Padding(6, 3, 6, 6)
    Me.PrmFrm.Size = New System.Drawing.Size(503, 127)
    Me.PrmFrm.Text = "Other Parameters"
    '
    'PrmLyo
    '
    Me.PrmLyo.AutoSize = True
    Me.PrmLyo.ColumnCount = 7
    Me.PrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 75.0!))
    Me.PrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
    Me.PrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
    Me.PrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
    Me.PrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
    Me.PrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
    Me.PrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 67.0!))
    Me.PrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
    Me.PrmLyo.Controls.Add(Me.PltFil, 0, 0)
    Me.PrmLyo.Controls.Add(Me.Label4, 0, 1)
    Me.PrmLyo.Controls.Add(Me.Label5, 0, 2)
    Me.PrmLyo.Controls.Add(Me.PltFld, 1, 2)
    Me.PrmLyo.Controls.Add(Me.Label6, 0, 3)
    Me.PrmLyo.Controls.Add(Me.PltFol, 1, 1)
    Me.PrmLyo.Controls.Add(Me.PltExt, 1, 3)
    Me.PrmLyo.Controls.Add(Me.FolSel, 6, 1)
    Me.PrmLyo.Controls.Add(Me.Label3, 2, 3)
    Me.PrmLyo.Controls.Add(Me.PauSec, 3, 3)
    Me.PrmLyo.Controls.Add(Me.Label2, 4, 3)
    Me.PrmLyo.Controls.Add(Me.NumCpy, 5, 3)
    Me.PrmLyo.Dock = System.Windows.Forms.DockStyle.Fill
    Me.PrmLyo.Location = New System.Drawing.Point(6, 16)
    Me.PrmLyo.Name = "PrmLyo"
    Me.PrmLyo.RowCount = 4
    Me.PrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
    Me.PrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
    Me.PrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
    Me.PrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
    Me.PrmLyo.Size = New System.Drawing.Size(491, 105)
    '
    'PltFil
    '
    Me.PltFil.AutoSize = True
    Me.PrmLyo.SetColumnSpan(Me.PltFil, 2)
    Me.PltFil.Location = New System.Drawing.Point(3, 3)
    Me.PltFil.Name = "PltFil"
    Me.PltFil.Size = New System.Drawing.Size(79, 17)
    Me.PltFil.Text = "Plot To File"
    '
    'Label4
    '
    Me.Label4.Anchor = System.Windows.Forms.AnchorStyles.Right
    Me.Label4.AutoSize = True
    Me.Label4.Location = New System.Drawing.Point(33, 31)
    Me.Label4.Name = "Label4"
    Me.Label4.Size = New System.Drawing.Size(39, 13)
    Me.Label4.Text = "Folder:"
    Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'Label5
    '
    Me.Label5.Anchor = System.Windows.Forms.AnchorStyles.Right
    Me.Label5.AutoSize = True
    Me.Label5.Location = New System.Drawing.Point(15, 59)
    Me.Label5.Name = "Label5"
    Me.Label5.Size = New System.Drawing.Size(57, 13)
    Me.Label5.Text = "File Name:"
    Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'PltFld
    '
    Me.PltFld.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.PrmLyo.SetColumnSpan(Me.PltFld, 5)
    Me.PltFld.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.PltFld.FormattingEnabled = True
    Me.PltFld.Location = New System.Drawing.Point(78, 55)
    Me.PltFld.Name = "PltFld"
    Me.PltFld.Size = New System.Drawing.Size(343, 21)
    Me.PltFld.Sorted = True
    '
    'Label6
    '
    Me.Label6.Anchor = System.Windows.Forms.AnchorStyles.Right
    Me.Label6.AutoSize = True
    Me.Label6.Location = New System.Drawing.Point(16, 85)
    Me.Label6.Name = "Label6"
    Me.Label6.Size = New System.Drawing.Size(56, 13)
    Me.Label6.Text = "Extension:"
    Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'PltFol
    '
    Me.PltFol.AcceptsReturn = True
    Me.PltFol.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.PltFol.BackColor = System.Drawing.SystemColors.Window
    Me.PrmLyo.SetColumnSpan(Me.PltFol, 5)
    Me.PltFol.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.PltFol.Location = New System.Drawing.Point(78, 26)
    Me.PltFol.MaxLength = 0
    Me.PltFol.Name = "PltFol"
    Me.PltFol.ReadOnly = True
    Me.PltFol.Size = New System.Drawing.Size(343, 20)
    '
    'PltExt
    '
    Me.PltExt.AcceptsReturn = True
    Me.PltExt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.PltExt.BackColor = System.Drawing.SystemColors.Window
    Me.PltExt.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.PltExt.Location = New System.Drawing.Point(78, 82)
    Me.PltExt.MaxLength = 0
    Me.PltExt.Name = "PltExt"
    Me.PltExt.Size = New System.Drawing.Size(79, 20)
    '
    'FolSel
    '
    Me.FolSel.AutoSize = True
    Me.FolSel.Location = New System.Drawing.Point(427, 26)
    Me.FolSel.Name = "FolSel"
    Me.FolSel.Size = New System.Drawing.Size(61, 23)
    Me.FolSel.Text = "Select ..."
    '
    'Label3
    '
    Me.Label3.Anchor = System.Windows.Forms.AnchorStyles.Right
    Me.Label3.AutoSize = True
    Me.Label3.Location = New System.Drawing.Point(163, 85)
    Me.Label3.Name = "Label3"
    Me.Label3.Size = New System.Drawing.Size(40, 13)
    Me.Label3.Text = "Pause:"
    Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'PauSec
    '
    Me.PauSec.AcceptsReturn = True
    Me.PauSec.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.PauSec.BackColor = System.Drawing.SystemColors.Window
    Me.PauSec.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.PauSec.Location = New System.Drawing.Point(209, 82)
    Me.PauSec.MaxLength = 0
    Me.PauSec.Name = "PauSec"
    Me.PauSec.Size = New System.Drawing.Size(79, 20)
    Me.PauSec.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'Label2
    '
    Me.Label2.Anchor = System.Windows.Forms.AnchorStyles.Right
    Me.Label2.AutoSize = True
    Me.Label2.Location = New System.Drawing.Point(294, 85)
    Me.Label2.Name = "Label2"
    Me.Label2.Size = New System.Drawing.Size(42, 13)
    Me.Label2.Text = "Copies:"
    Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'NumCpy
    '
    Me.NumCpy.AcceptsReturn = True
    Me.NumCpy.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.NumCpy.BackColor = System.Drawing.SystemColors.Window
    Me.NumCpy.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.NumCpy.Location = New System.Drawing.Point(342, 82)
    Me.NumCpy.MaxLength = 0
    Me.NumCpy.Name = "NumCpy"
    Me.NumCpy.Size = New System.Drawing.Size(79, 20)
    Me.NumCpy.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'FrmLyo
    '
    Me.FrmLyo.ColumnCount = 1
    Me.FrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
    Me.FrmLyo.Controls.Add(Me.InsFrm, 0, 1)
    Me.FrmLyo.Controls.Add(Me.BtnLyo, 0, 3)
    Me.FrmLyo.Controls.Add(Me.PrcFrm, 0, 0)
    Me.FrmLyo.Controls.Add(Me.PrmFrm, 0, 2)
    Me.FrmLyo.Dock = System.Windows.Forms.DockStyle.Fill
    Me.FrmLyo.Location = New System.Drawing.Point(3, 3)
    Me.FrmLyo.Name = "FrmLyo"
    Me.FrmLyo.RowCount = 4
    Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
    Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
    Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
    Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 38.0!))
    Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
    Me.FrmLyo.Size = New System.Drawing.Size(509, 414)
    '
    'InsFrm
    '
    Me.InsFrm.AutoSize = True
    Me.InsFrm.Controls.Add(Me.InsLyo)
    Me.InsFrm.Dock = System.Windows.Forms.DockStyle.Fill
    Me.InsFrm.Location = New System.Drawing.Point(3, 189)
    Me.InsFrm.Name = "InsFrm"
    Me.InsFrm.Padding = New System.Windows.Forms.Padding(6, 3, 6, 6)
    Me.InsFrm.Size = New System.Drawing.Size(503, 51)
    Me.InsFrm.Text = "Update Insert"
    '
    'InsLyo
    '
    Me.InsLyo.AutoSize = True
    Me.InsLyo.ColumnCount = 3
    Me.InsLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 75.0!))
    Me.InsLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
    Me.InsLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 65.0!))
    Me.InsLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
    Me.InsLyo.Controls.Add(Me.Label7, 0, 0)
    Me.InsLyo.Controls.Add(Me.BlkLst, 1, 0)
    Me.InsLyo.Controls.Add(Me.InsSel, 2, 0)
    Me.InsLyo.Dock = System.Windows.Forms.DockStyle.Fill
    Me.InsLyo.Location = New System.Drawing.Point(6, 16)
    Me.InsLyo.Name = "InsLyo"
    Me.InsLyo.RowCount = 1
    Me.InsLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
    Me.InsLyo.Size = New System.Drawing.Size(491, 29)
    '
    'Label7
    '
    Me.Label7.Anchor = System.Windows.Forms.AnchorStyles.Right
    Me.Label7.AutoSize = True
    Me.Label7.Location = New System.Drawing.Point(4, 8)
    Me.Label7.Name = "Label7"
    Me.Label7.Size = New System.Drawing.Size(68, 13)
    Me.Label7.Text = "Block Name:"
    Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'BlkLst
    '
    Me.BlkLst.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.BlkLst.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.BlkLst.FormattingEnabled = True
    Me.BlkLst.Location = New System.Drawing.Point(78, 3)
    Me.BlkLst.Name = "BlkLst"
    Me.BlkLst.Size = New System.Drawing.Size(345, 21)
    Me.BlkLst.Sorted = True
    '
    'InsSel
    '
    Me.InsSel.AutoSize = True
    Me.InsSel.Location = New System.Drawing.Point(429, 3)
    Me.InsSel.Name = "InsSel"
    Me.InsSel.Size = New System.Drawing.Size(59, 23)
    Me.InsSel.Text = "< Select"
    '
    'BtnLyo
    '
    Me.BtnLyo.Anchor = System.Windows.Forms.AnchorStyles.Top
    Me.BtnLyo.ColumnCount = 3
    Me.BtnLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
    Me.BtnLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
    Me.BtnLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
    Me.BtnLyo.Controls.Add(Me.Accept, 0, 0)
    Me.BtnLyo.Controls.Add(Me.Cancel, 1, 0)
    Me.BtnLyo.Controls.Add(Me.ShoHlp, 2, 0)
    Me.BtnLyo.Location = New System.Drawing.Point(134, 379)
    Me.BtnLyo.Name = "BtnLyo"
    Me.BtnLyo.RowCount = 1
    Me.BtnLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
    Me.BtnLyo.Size = New System.Drawing.Size(240, 31)
    '
    'Accept
    '
    Me.Accept.Dock = System.Windows.Forms.DockStyle.Fill
    Me.Accept.Location = New System.Drawing.Point(3, 2)
    Me.Accept.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
    Me.Accept.Name = "Accept"
    Me.Accept.Size = New System.Drawing.Size(74, 27)
    Me.Accept.Text = "OK"
    '
    'Cancel
    '
    Me.Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.Cancel.Dock = System.Windows.Forms.DockStyle.Fill
    Me.Cancel.Location = New System.Drawing.Point(83, 2)
    Me.Cancel.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
    Me.Cancel.Name = "Cancel"
    Me.Cancel.Size = New System.Drawing.Size(74, 27)
    Me.Cancel.Text = "Cancel"
    '
    'ShoHlp
    '
    Me.ShoHlp.Dock = System.Windows.Forms.DockStyle.Fill
    Me.ShoHlp.Location = New System.Drawing.Point(163, 2)
    Me.ShoHlp.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
    Me.ShoHlp.Name = "ShoHlp"
    Me.ShoHlp.Size = New System.Drawing.Size(74, 27)
    Me.ShoHlp.Text = "Help"
    '
    'PlotMailMerge
    '
    Me.AcceptButton = Me.Accept
    Me.CancelButton = Me.Cancel
    Me.ClientSize = New System.Drawing.Size(515, 420)
    Me.Controls.Add(Me.FrmLyo)
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.MinimumSize = New System.Drawing.Size(410, 350)
    Me.Name = "PlotMailMerge"
    Me.Padding = New System.Windows.Forms.Padding(3)
    Me.ShowIcon = False
    Me.ShowInTaskbar = False
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
    Me.Text = "ZalvaVio Plot Mail Merge"
    Me.PrcFrm.ResumeLayout(False)
    Me.PrcFrm.PerformLayout()
    Me.TooBar.ResumeLayout(False)
    Me.TooBar.PerformLayout()
    Me.PrmFrm.ResumeLayout(False)
    Me.PrmFrm.PerformLayout()
    Me.PrmLyo.ResumeLayout(False)
    Me.PrmLyo.PerformLayout()
    Me.FrmLyo.ResumeLayout(False)
    Me.FrmLyo.PerformLayout()
    Me.InsFrm.ResumeLayout(False)
    Me.InsFrm.PerformLayout()
    Me.InsLyo.ResumeLayout(False)
    Me.InsLyo.PerformLayout()
    Me.BtnLyo.ResumeLayout(False)
    Me.ResumeLayout(False)

  End Sub
  Public WithEvents PrcFrm As System.Windows.Forms.GroupBox
  Friend WithEvents PrcGrd As System.Windows.Forms.DataGridView
  Friend WithEvents TooBar As System.Windows.Forms.ToolStrip
  Friend WithEvents TbrOpn As System.Windows.Forms.ToolStripButton
  Public WithEvents PrmFrm As System.Windows.Forms.GroupBox
  Friend WithEvents PrmLyo As System.Windows.Forms.TableLayoutPanel
  Public WithEvents NumCpy As System.Windows.Forms.TextBox
  Public WithEvents Label2 As System.Windows.Forms.Label
  Public WithEvents Label3 As System.Windows.Forms.Label
  Public WithEvents PauSec As System.Windows.Forms.TextBox
  Friend WithEvents FrmLyo As System.Windows.Forms.TableLayoutPanel
  Friend WithEvents BtnLyo As System.Windows.Forms.TableLayoutPanel
  Public WithEvents Accept As System.Windows.Forms.Button
  Public WithEvents Cancel As System.Windows.Forms.Button
  Public WithEvents ShoHlp As System.Windows.Forms.Button
  Friend WithEvents TblLst As System.Windows.Forms.ToolStripComboBox
  Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents LabOne As System.Windows.Forms.ToolStripLabel
  Friend WithEvents PltFld As System.Windows.Forms.ComboBox
  Friend WithEvents Label4 As System.Windows.Forms.Label
  Friend WithEvents Label5 As System.Windows.Forms.Label
  Friend WithEvents Label6 As System.Windows.Forms.Label
  Public WithEvents PltFol As System.Windows.Forms.TextBox
  Public WithEvents PltExt As System.Windows.Forms.TextBox
  Friend WithEvents FolSel As System.Windows.Forms.Button
  Public WithEvents InsFrm As System.Windows.Forms.GroupBox
  Friend WithEvents InsLyo As System.Windows.Forms.TableLayoutPanel
  Friend WithEvents Label7 As System.Windows.Forms.Label
  Friend WithEvents BlkLst As System.Windows.Forms.ComboBox
  Friend WithEvents InsSel As System.Windows.Forms.Button
  Friend WithEvents PltFil As System.Windows.Forms.CheckBox
End Class
