<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class TblConvMtext
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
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

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.SelFrm = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SplChr = New System.Windows.Forms.ComboBox()
        Me.TxtBox = New System.Windows.Forms.TextBox()
        Me.ObjSel = New System.Windows.Forms.Button()
        Me.TitFst = New System.Windows.Forms.CheckBox()
        Me.BlkRes = New System.Windows.Forms.Label()
        Me.Accept = New System.Windows.Forms.Button()
        Me.Cancel = New System.Windows.Forms.Button()
        Me.SpcFrm = New System.Windows.Forms.GroupBox()
        Me.TblTit = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.ShoHlp = New System.Windows.Forms.Button()
        Me.SpcLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.FrmLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.BtnLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.SelLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.SelFrm.SuspendLayout()
        Me.SpcFrm.SuspendLayout()
        Me.SpcLyo.SuspendLayout()
        Me.FrmLyo.SuspendLayout()
        Me.BtnLyo.SuspendLayout()
        Me.SelLyo.SuspendLayout()
        Me.SuspendLayout()
        '
        'SelFrm
        '
        Me.SelFrm.BackColor = System.Drawing.SystemColors.Control
        Me.SelFrm.Controls.Add(Me.SelLyo)
        Me.SelFrm.Controls.Add(Me.BlkRes)
        Me.SelFrm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SelFrm.Location = New System.Drawing.Point(3, 3)
        Me.SelFrm.Name = "SelFrm"
        Me.SelFrm.Size = New System.Drawing.Size(485, 255)
        Me.SelFrm.Text = "Mtext Selection"
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Location = New System.Drawing.Point(96, 7)
        Me.Label1.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 16)
        Me.Label1.Text = "Split:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'SplChr
        '
        Me.SplChr.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SplChr.FormattingEnabled = True
        Me.SplChr.Items.AddRange(New Object() {"(Space)", "(Tab)"})
        Me.SplChr.Location = New System.Drawing.Point(137, 5)
        Me.SplChr.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.SplChr.Name = "SplChr"
        Me.SplChr.Size = New System.Drawing.Size(113, 21)
        Me.SplChr.Text = "(Tab)"
        '
        'TxtBox
        '
        Me.TxtBox.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SelLyo.SetColumnSpan(Me.TxtBox, 4)
        Me.TxtBox.Location = New System.Drawing.Point(3, 34)
        Me.TxtBox.Multiline = True
        Me.TxtBox.Name = "TxtBox"
        Me.TxtBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TxtBox.Size = New System.Drawing.Size(473, 199)
        '
        'ObjSel
        '
        Me.ObjSel.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ObjSel.BackColor = System.Drawing.SystemColors.Control
        Me.ObjSel.Location = New System.Drawing.Point(3, 3)
        Me.ObjSel.Name = "ObjSel"
        Me.ObjSel.Size = New System.Drawing.Size(87, 25)
        Me.ObjSel.Text = "< Select"
        '
        'TitFst
        '
        Me.TitFst.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.TitFst.AutoSize = True
        Me.TitFst.BackColor = System.Drawing.SystemColors.Control
        Me.TitFst.Checked = True
        Me.TitFst.CheckState = System.Windows.Forms.CheckState.Checked
        Me.TitFst.Location = New System.Drawing.Point(256, 6)
        Me.TitFst.Name = "TitFst"
        Me.TitFst.Size = New System.Drawing.Size(220, 18)
        Me.TitFst.Text = "Use first line of mtext object as table title"
        '
        'BlkRes
        '
        Me.BlkRes.BackColor = System.Drawing.SystemColors.Control
        Me.BlkRes.Location = New System.Drawing.Point(346, 20)
        Me.BlkRes.Name = "BlkRes"
        Me.BlkRes.Size = New System.Drawing.Size(158, 16)
        Me.BlkRes.Text = "."
        '
        'Accept
        '
        Me.Accept.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Accept.BackColor = System.Drawing.SystemColors.Control
        Me.Accept.Location = New System.Drawing.Point(3, 3)
        Me.Accept.Name = "Accept"
        Me.Accept.Size = New System.Drawing.Size(86, 28)
        Me.Accept.Text = "OK"
        '
        'Cancel
        '
        Me.Cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Cancel.BackColor = System.Drawing.SystemColors.Control
        Me.Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel.Location = New System.Drawing.Point(95, 3)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(86, 28)
        Me.Cancel.Text = "Cancel"
        '
        'SpcFrm
        '
        Me.SpcFrm.AutoSize = True
        Me.SpcFrm.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.SpcFrm.BackColor = System.Drawing.SystemColors.Control
        Me.SpcFrm.Controls.Add(Me.SpcLyo)
        Me.SpcFrm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SpcFrm.Location = New System.Drawing.Point(3, 264)
        Me.SpcFrm.Name = "SpcFrm"
        Me.SpcFrm.Size = New System.Drawing.Size(485, 45)
        Me.SpcFrm.Text = "Table Specifications"
        '
        'TblTit
        '
        Me.TblTit.AcceptsReturn = True
        Me.TblTit.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TblTit.BackColor = System.Drawing.SystemColors.Window
        Me.TblTit.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TblTit.Location = New System.Drawing.Point(63, 3)
        Me.TblTit.MaxLength = 0
        Me.TblTit.Name = "TblTit"
        Me.TblTit.Size = New System.Drawing.Size(413, 20)
        '
        'Label8
        '
        Me.Label8.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.SystemColors.Control
        Me.Label8.Location = New System.Drawing.Point(3, 6)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(54, 13)
        Me.Label8.Text = "Title Text:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ShoHlp
        '
        Me.ShoHlp.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ShoHlp.BackColor = System.Drawing.SystemColors.Control
        Me.ShoHlp.Location = New System.Drawing.Point(187, 3)
        Me.ShoHlp.Name = "ShoHlp"
        Me.ShoHlp.Size = New System.Drawing.Size(89, 28)
        Me.ShoHlp.Text = "Help"
        '
        'SpcLyo
        '
        Me.SpcLyo.AutoSize = True
        Me.SpcLyo.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.SpcLyo.ColumnCount = 2
        Me.SpcLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.SpcLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.SpcLyo.Controls.Add(Me.TblTit, 1, 0)
        Me.SpcLyo.Controls.Add(Me.Label8, 0, 0)
        Me.SpcLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SpcLyo.Location = New System.Drawing.Point(3, 16)
        Me.SpcLyo.Name = "SpcLyo"
        Me.SpcLyo.RowCount = 1
        Me.SpcLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.SpcLyo.Size = New System.Drawing.Size(479, 26)
        '
        'FrmLyo
        '
        Me.FrmLyo.AutoSize = True
        Me.FrmLyo.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FrmLyo.ColumnCount = 1
        Me.FrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.FrmLyo.Controls.Add(Me.BtnLyo, 0, 2)
        Me.FrmLyo.Controls.Add(Me.SelFrm, 0, 0)
        Me.FrmLyo.Controls.Add(Me.SpcFrm, 0, 1)
        Me.FrmLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FrmLyo.Location = New System.Drawing.Point(0, 0)
        Me.FrmLyo.Name = "FrmLyo"
        Me.FrmLyo.RowCount = 3
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.FrmLyo.Size = New System.Drawing.Size(491, 352)
        '
        'BtnLyo
        '
        Me.BtnLyo.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.BtnLyo.AutoSize = True
        Me.BtnLyo.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BtnLyo.ColumnCount = 3
        Me.BtnLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.BtnLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.BtnLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.BtnLyo.Controls.Add(Me.ShoHlp, 2, 0)
        Me.BtnLyo.Controls.Add(Me.Cancel, 1, 0)
        Me.BtnLyo.Controls.Add(Me.Accept, 0, 0)
        Me.BtnLyo.Location = New System.Drawing.Point(106, 315)
        Me.BtnLyo.Name = "BtnLyo"
        Me.BtnLyo.RowCount = 1
        Me.BtnLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.BtnLyo.Size = New System.Drawing.Size(279, 34)
        '
        'SelLyo
        '
        Me.SelLyo.AutoSize = True
        Me.SelLyo.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.SelLyo.ColumnCount = 4
        Me.SelLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.SelLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.SelLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.SelLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.SelLyo.Controls.Add(Me.TxtBox, 0, 1)
        Me.SelLyo.Controls.Add(Me.SplChr, 2, 0)
        Me.SelLyo.Controls.Add(Me.TitFst, 3, 0)
        Me.SelLyo.Controls.Add(Me.Label1, 1, 0)
        Me.SelLyo.Controls.Add(Me.ObjSel, 0, 0)
        Me.SelLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SelLyo.Location = New System.Drawing.Point(3, 16)
        Me.SelLyo.Name = "SelLyo"
        Me.SelLyo.RowCount = 2
        Me.SelLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.SelLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.SelLyo.Size = New System.Drawing.Size(479, 236)
        '
        'TblConvMtext
        '
        Me.AcceptButton = Me.Accept
        Me.CancelButton = Me.Cancel
        Me.ClientSize = New System.Drawing.Size(491, 352)
        Me.Controls.Add(Me.FrmLyo)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "TblConvMtext"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ZalvaVio Mtext Object to Table"
        Me.SelFrm.ResumeLayout(False)
        Me.SelFrm.PerformLayout()
        Me.SpcFrm.ResumeLayout(False)
        Me.SpcFrm.PerformLayout()
        Me.SpcLyo.ResumeLayout(False)
        Me.SpcLyo.PerformLayout()
        Me.FrmLyo.ResumeLayout(False)
        Me.FrmLyo.PerformLayout()
        Me.BtnLyo.ResumeLayout(False)
        Me.SelLyo.ResumeLayout(False)
        Me.SelLyo.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents SelFrm As GroupBox
    Public WithEvents ObjSel As Button
    Public WithEvents TitFst As CheckBox
    Public WithEvents BlkRes As Label
    Public WithEvents Accept As Button
    Public WithEvents Cancel As Button
    Public WithEvents SpcFrm As GroupBox
    Public WithEvents TblTit As TextBox
    Public WithEvents ShoHlp As Button
    Public WithEvents Label8 As Label
    Friend WithEvents TxtBox As TextBox
    Public WithEvents Label1 As Label
    Friend WithEvents SplChr As ComboBox
    Friend WithEvents SpcLyo As TableLayoutPanel
    Friend WithEvents FrmLyo As TableLayoutPanel
    Friend WithEvents BtnLyo As TableLayoutPanel
    Friend WithEvents SelLyo As TableLayoutPanel
End Class
