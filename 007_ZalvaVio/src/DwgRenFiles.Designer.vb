<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DwgRenFiles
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
        Me.SrcFrm = New System.Windows.Forms.GroupBox()
        Me.SrcLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.OptPrp = New System.Windows.Forms.RadioButton()
        Me.PrpTxt = New System.Windows.Forms.TextBox()
        Me.PrpIns = New System.Windows.Forms.Button()
        Me.OptBlk = New System.Windows.Forms.RadioButton()
        Me.BlkLst = New System.Windows.Forms.ComboBox()
        Me.AttLst = New System.Windows.Forms.ComboBox()
        Me.ScnDwg = New System.Windows.Forms.Button()
        Me.PrpLst = New System.Windows.Forms.ComboBox()
        Me.TarFrm = New System.Windows.Forms.GroupBox()
        Me.TarLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.TarRen = New System.Windows.Forms.RadioButton()
        Me.TarCpy = New System.Windows.Forms.RadioButton()
        Me.FolSel = New System.Windows.Forms.Button()
        Me.FolNam = New System.Windows.Forms.TextBox()
        Me.DwgLst = New CtlDwgProc()
        Me.BtnLyo.SuspendLayout()
        Me.FrmLyo.SuspendLayout()
        Me.SrcFrm.SuspendLayout()
        Me.SrcLyo.SuspendLayout()
        Me.TarFrm.SuspendLayout()
        Me.TarLyo.SuspendLayout()
        Me.SuspendLayout()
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
        Me.BtnLyo.Location = New System.Drawing.Point(77, 421)
        Me.BtnLyo.Name = "BtnLyo"
        Me.BtnLyo.RowCount = 1
        Me.BtnLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.BtnLyo.Size = New System.Drawing.Size(225, 32)
        '
        'Accept
        '
        Me.Accept.AutoSize = True
        Me.Accept.BackColor = System.Drawing.SystemColors.Control
        Me.Accept.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Accept.Location = New System.Drawing.Point(3, 3)
        Me.Accept.Name = "Accept"
        Me.Accept.Size = New System.Drawing.Size(69, 26)
        Me.Accept.Text = "OK"
        '
        'Cancel
        '
        Me.Cancel.AutoSize = True
        Me.Cancel.BackColor = System.Drawing.SystemColors.Control
        Me.Cancel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Cancel.Location = New System.Drawing.Point(78, 3)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(69, 26)
        Me.Cancel.Text = "Cancel"
        '
        'ShoHlp
        '
        Me.ShoHlp.AutoSize = True
        Me.ShoHlp.BackColor = System.Drawing.SystemColors.Control
        Me.ShoHlp.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ShoHlp.Location = New System.Drawing.Point(153, 3)
        Me.ShoHlp.Name = "ShoHlp"
        Me.ShoHlp.Size = New System.Drawing.Size(69, 26)
        Me.ShoHlp.Text = "Help"
        '
        'FrmLyo
        '
        Me.FrmLyo.AutoSize = True
        Me.FrmLyo.ColumnCount = 1
        Me.FrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.FrmLyo.Controls.Add(Me.DwgLst, 0, 0)
        Me.FrmLyo.Controls.Add(Me.SrcFrm, 0, 1)
        Me.FrmLyo.Controls.Add(Me.TarFrm, 0, 2)
        Me.FrmLyo.Controls.Add(Me.BtnLyo, 0, 3)
        Me.FrmLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FrmLyo.Location = New System.Drawing.Point(0, 0)
        Me.FrmLyo.Name = "FrmLyo"
        Me.FrmLyo.RowCount = 4
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.FrmLyo.Size = New System.Drawing.Size(379, 456)
        '
        'SrcFrm
        '
        Me.SrcFrm.AutoSize = True
        Me.SrcFrm.Controls.Add(Me.SrcLyo)
        Me.SrcFrm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SrcFrm.Location = New System.Drawing.Point(3, 198)
        Me.SrcFrm.Name = "SrcFrm"
        Me.SrcFrm.Size = New System.Drawing.Size(373, 119)
        Me.SrcFrm.Text = "Source Information"
        '
        'SrcLyo
        '
        Me.SrcLyo.AutoSize = True
        Me.SrcLyo.ColumnCount = 5
        Me.SrcLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.SrcLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.SrcLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.SrcLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.SrcLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.SrcLyo.Controls.Add(Me.OptPrp, 0, 2)
        Me.SrcLyo.Controls.Add(Me.PrpTxt, 1, 3)
        Me.SrcLyo.Controls.Add(Me.PrpIns, 3, 3)
        Me.SrcLyo.Controls.Add(Me.OptBlk, 0, 0)
        Me.SrcLyo.Controls.Add(Me.BlkLst, 1, 1)
        Me.SrcLyo.Controls.Add(Me.AttLst, 2, 1)
        Me.SrcLyo.Controls.Add(Me.ScnDwg, 4, 1)
        Me.SrcLyo.Controls.Add(Me.PrpLst, 4, 3)
        Me.SrcLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SrcLyo.Location = New System.Drawing.Point(3, 16)
        Me.SrcLyo.Name = "SrcLyo"
        Me.SrcLyo.RowCount = 4
        Me.SrcLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.SrcLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.SrcLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.SrcLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.SrcLyo.Size = New System.Drawing.Size(367, 100)
        '
        'OptPrp
        '
        Me.OptPrp.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.OptPrp.AutoSize = True
        Me.SrcLyo.SetColumnSpan(Me.OptPrp, 2)
        Me.OptPrp.Location = New System.Drawing.Point(3, 52)
        Me.OptPrp.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.OptPrp.Name = "OptPrp"
        Me.OptPrp.Size = New System.Drawing.Size(97, 17)
        Me.OptPrp.Text = "Dwg Properties"
        '
        'PrpTxt
        '
        Me.PrpTxt.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SrcLyo.SetColumnSpan(Me.PrpTxt, 2)
        Me.PrpTxt.Location = New System.Drawing.Point(23, 75)
        Me.PrpTxt.Name = "PrpTxt"
        Me.PrpTxt.Size = New System.Drawing.Size(234, 20)
        '
        'PrpIns
        '
        Me.PrpIns.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.PrpIns.AutoSize = True
        Me.PrpIns.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.PrpIns.Location = New System.Drawing.Point(263, 74)
        Me.PrpIns.Name = "PrpIns"
        Me.PrpIns.Size = New System.Drawing.Size(23, 23)
        Me.PrpIns.Text = "<"
        '
        'OptBlk
        '
        Me.OptBlk.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.OptBlk.AutoSize = True
        Me.SrcLyo.SetColumnSpan(Me.OptBlk, 2)
        Me.OptBlk.Location = New System.Drawing.Point(3, 2)
        Me.OptBlk.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.OptBlk.Name = "OptBlk"
        Me.OptBlk.Size = New System.Drawing.Size(102, 17)
        Me.OptBlk.Text = "Block / Attribute"
        '
        'BlkLst
        '
        Me.BlkLst.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BlkLst.FormattingEnabled = True
        Me.BlkLst.Items.AddRange(New Object() {"Author", "Comments", "HyperlinkBase", "Keywords", "LastSavedBy", "Revision", "Subject", "Title"})
        Me.BlkLst.Location = New System.Drawing.Point(23, 25)
        Me.BlkLst.Name = "BlkLst"
        Me.BlkLst.Size = New System.Drawing.Size(114, 21)
        Me.BlkLst.Sorted = True
        '
        'AttLst
        '
        Me.AttLst.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AttLst.FormattingEnabled = True
        Me.AttLst.Items.AddRange(New Object() {"Author", "Comments", "HyperlinkBase", "Keywords", "LastSavedBy", "Revision", "Subject", "Title"})
        Me.AttLst.Location = New System.Drawing.Point(143, 25)
        Me.AttLst.Name = "AttLst"
        Me.AttLst.Size = New System.Drawing.Size(114, 21)
        Me.AttLst.Sorted = True
        '
        'ScnDwg
        '
        Me.ScnDwg.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ScnDwg.AutoSize = True
        Me.ScnDwg.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ScnDwg.Location = New System.Drawing.Point(292, 24)
        Me.ScnDwg.Name = "ScnDwg"
        Me.ScnDwg.Size = New System.Drawing.Size(72, 23)
        Me.ScnDwg.Text = "Scan Dwgs"
        '
        'PrpLst
        '
        Me.PrpLst.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PrpLst.FormattingEnabled = True
        Me.PrpLst.Items.AddRange(New Object() {"[Author]", "[Comments]", "[HyperlinkBase]", "[Keywords]", "[LastSavedBy]", "[Revision]", "[Subject]", "[Title]"})
        Me.PrpLst.Location = New System.Drawing.Point(292, 75)
        Me.PrpLst.Name = "PrpLst"
        Me.PrpLst.Size = New System.Drawing.Size(72, 21)
        '
        'TarFrm
        '
        Me.TarFrm.AutoSize = True
        Me.TarFrm.Controls.Add(Me.TarLyo)
        Me.TarFrm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TarFrm.Location = New System.Drawing.Point(3, 323)
        Me.TarFrm.Name = "TarFrm"
        Me.TarFrm.Size = New System.Drawing.Size(373, 92)
        Me.TarFrm.Text = "Target Information"
        '
        'TarLyo
        '
        Me.TarLyo.AutoSize = True
        Me.TarLyo.ColumnCount = 4
        Me.TarLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TarLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TarLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TarLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TarLyo.Controls.Add(Me.TarRen, 0, 0)
        Me.TarLyo.Controls.Add(Me.TarCpy, 0, 1)
        Me.TarLyo.Controls.Add(Me.FolSel, 2, 2)
        Me.TarLyo.Controls.Add(Me.FolNam, 1, 2)
        Me.TarLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TarLyo.Location = New System.Drawing.Point(3, 16)
        Me.TarLyo.Name = "TarLyo"
        Me.TarLyo.RowCount = 3
        Me.TarLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TarLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TarLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TarLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TarLyo.Size = New System.Drawing.Size(367, 73)
        '
        'TarRen
        '
        Me.TarRen.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.TarRen.AutoSize = True
        Me.TarLyo.SetColumnSpan(Me.TarRen, 2)
        Me.TarRen.Location = New System.Drawing.Point(3, 3)
        Me.TarRen.Name = "TarRen"
        Me.TarRen.Size = New System.Drawing.Size(146, 17)
        Me.TarRen.Text = "Rename in Original Folder"
        '
        'TarCpy
        '
        Me.TarCpy.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.TarCpy.AutoSize = True
        Me.TarLyo.SetColumnSpan(Me.TarCpy, 2)
        Me.TarCpy.Location = New System.Drawing.Point(3, 26)
        Me.TarCpy.Name = "TarCpy"
        Me.TarCpy.Size = New System.Drawing.Size(150, 17)
        Me.TarCpy.Text = "Copy to Designated Folder"
        '
        'FolSel
        '
        Me.FolSel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.FolSel.Location = New System.Drawing.Point(340, 49)
        Me.FolSel.Name = "FolSel"
        Me.FolSel.Size = New System.Drawing.Size(24, 21)
        Me.FolSel.Text = "..."
        '
        'FolNam
        '
        Me.FolNam.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TarLyo.SetColumnSpan(Me.FolNam, 2)
        Me.FolNam.Location = New System.Drawing.Point(23, 49)
        Me.FolNam.Name = "FolNam"
        Me.FolNam.Size = New System.Drawing.Size(311, 20)
        '
        'DwgLst
        '
        Me.DwgLst.AutoSize = True
        Me.DwgLst.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DwgLst.Location = New System.Drawing.Point(3, 3)
        Me.DwgLst.Name = "DwgLst"
        Me.DwgLst.Size = New System.Drawing.Size(373, 189)
        '
        'DwgRenFiles
        '
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(379, 456)
        Me.Controls.Add(Me.FrmLyo)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(395, 495)
        Me.Name = "DwgRenFiles"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ZalvaVio Drawing Rename"
        Me.BtnLyo.ResumeLayout(False)
        Me.BtnLyo.PerformLayout()
        Me.FrmLyo.ResumeLayout(False)
        Me.FrmLyo.PerformLayout()
        Me.SrcFrm.ResumeLayout(False)
        Me.SrcFrm.PerformLayout()
        Me.SrcLyo.ResumeLayout(False)
        Me.SrcLyo.PerformLayout()
        Me.TarFrm.ResumeLayout(False)
        Me.TarFrm.PerformLayout()
        Me.TarLyo.ResumeLayout(False)
        Me.TarLyo.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents BtnLyo As System.Windows.Forms.TableLayoutPanel
    Public WithEvents Accept As System.Windows.Forms.Button
    Public WithEvents Cancel As System.Windows.Forms.Button
    Public WithEvents ShoHlp As System.Windows.Forms.Button
    Friend WithEvents FrmLyo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents DwgLst As ZalvaVio.CtlDwgProc
    Friend WithEvents OptPrp As System.Windows.Forms.RadioButton
    Friend WithEvents SrcFrm As System.Windows.Forms.GroupBox
    Friend WithEvents SrcLyo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents PrpTxt As System.Windows.Forms.TextBox
    Friend WithEvents PrpIns As System.Windows.Forms.Button
    Friend WithEvents OptBlk As System.Windows.Forms.RadioButton
    Friend WithEvents BlkLst As System.Windows.Forms.ComboBox
    Friend WithEvents AttLst As System.Windows.Forms.ComboBox
    Friend WithEvents TarFrm As System.Windows.Forms.GroupBox
    Friend WithEvents TarLyo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TarRen As System.Windows.Forms.RadioButton
    Friend WithEvents FolSel As System.Windows.Forms.Button
    Friend WithEvents TarCpy As System.Windows.Forms.RadioButton
    Friend WithEvents ScnDwg As System.Windows.Forms.Button
    Friend WithEvents PrpLst As System.Windows.Forms.ComboBox
    Friend WithEvents FolNam As System.Windows.Forms.TextBox
End Class
