<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LyoMgrNew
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
        Me.PrmFrm = New System.Windows.Forms.GroupBox()
        Me.PrmLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.CopyCountLabel = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.BegNum = New System.Windows.Forms.TextBox()
        Me.BasNam = New System.Windows.Forms.TextBox()
        Me.TmpFil = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TmpSel = New System.Windows.Forms.Button()
        Me.StartLabel = New System.Windows.Forms.Label()
        Me.MakCnt = New System.Windows.Forms.ComboBox()
        Me.Accept = New System.Windows.Forms.Button()
        Me.Cancel = New System.Windows.Forms.Button()
        Me.BtnLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.FrmLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.PrmFrm.SuspendLayout()
        Me.PrmLyo.SuspendLayout()
        Me.BtnLyo.SuspendLayout()
        Me.FrmLyo.SuspendLayout()
        Me.SuspendLayout()
        '
        'PrmFrm
        '
        Me.PrmFrm.AutoSize = True
        Me.PrmFrm.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.PrmFrm.Controls.Add(Me.PrmLyo)
        Me.PrmFrm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PrmFrm.Location = New System.Drawing.Point(3, 3)
        Me.PrmFrm.Name = "PrmFrm"
        Me.PrmFrm.Padding = New System.Windows.Forms.Padding(6, 3, 6, 6)
        Me.PrmFrm.Size = New System.Drawing.Size(638, 91)
        Me.PrmFrm.Text = "Settings"
        '
        'PrmLyo
        '
        Me.PrmLyo.ColumnCount = 3
        Me.PrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.PrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.PrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.PrmLyo.Controls.Add(Me.CopyCountLabel, 0, 2)
        Me.PrmLyo.Controls.Add(Me.Label1, 0, 0)
        Me.PrmLyo.Controls.Add(Me.BegNum, 1, 3)
        Me.PrmLyo.Controls.Add(Me.BasNam, 1, 0)
        Me.PrmLyo.Controls.Add(Me.TmpFil, 1, 1)
        Me.PrmLyo.Controls.Add(Me.Label2, 0, 1)
        Me.PrmLyo.Controls.Add(Me.TmpSel, 2, 1)
        Me.PrmLyo.Controls.Add(Me.StartLabel, 0, 3)
        Me.PrmLyo.Controls.Add(Me.MakCnt, 1, 2)
        Me.PrmLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PrmLyo.Location = New System.Drawing.Point(6, 16)
        Me.PrmLyo.Name = "PrmLyo"
        Me.PrmLyo.RowCount = 4
        Me.PrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.PrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.PrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.PrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.PrmLyo.Size = New System.Drawing.Size(626, 69)
        '
        'CopyCountLabel
        '
        Me.CopyCountLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CopyCountLabel.AutoSize = True
        Me.CopyCountLabel.Location = New System.Drawing.Point(3, 60)
        Me.CopyCountLabel.Name = "CopyCountLabel"
        Me.CopyCountLabel.Size = New System.Drawing.Size(93, 13)
        Me.CopyCountLabel.Text = "Number to Create:"
        Me.CopyCountLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(93, 13)
        Me.Label1.Text = "Base Name:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'BegNum
        '
        Me.BegNum.AcceptsReturn = True
        Me.BegNum.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.BegNum.BackColor = System.Drawing.SystemColors.Window
        Me.BegNum.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.BegNum.Location = New System.Drawing.Point(102, 83)
        Me.BegNum.MaxLength = 0
        Me.BegNum.Name = "BegNum"
        Me.BegNum.Size = New System.Drawing.Size(41, 20)
        Me.BegNum.Text = "1"
        Me.BegNum.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'BasNam
        '
        Me.BasNam.AcceptsReturn = True
        Me.BasNam.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.BasNam.BackColor = System.Drawing.SystemColors.Window
        Me.BasNam.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.BasNam.Location = New System.Drawing.Point(102, 3)
        Me.BasNam.MaxLength = 0
        Me.BasNam.Name = "BasNam"
        Me.BasNam.Size = New System.Drawing.Size(188, 20)
        Me.BasNam.Text = "NewLayout"
        '
        'TmpFil
        '
        Me.TmpFil.AcceptsReturn = True
        Me.TmpFil.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TmpFil.BackColor = System.Drawing.SystemColors.Window
        Me.TmpFil.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TmpFil.Location = New System.Drawing.Point(102, 29)
        Me.TmpFil.MaxLength = 0
        Me.TmpFil.Name = "TmpFil"
        Me.TmpFil.Size = New System.Drawing.Size(444, 20)
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, 33)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(93, 13)
        Me.Label2.Text = "Title Block File:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TmpSel
        '
        Me.TmpSel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TmpSel.Location = New System.Drawing.Point(552, 29)
        Me.TmpSel.Name = "TmpSel"
        Me.TmpSel.Size = New System.Drawing.Size(71, 21)
        Me.TmpSel.Text = "Select ..."
        '
        'StartLabel
        '
        Me.StartLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.StartLabel.AutoSize = True
        Me.StartLabel.Location = New System.Drawing.Point(3, 86)
        Me.StartLabel.Name = "StartLabel"
        Me.StartLabel.Size = New System.Drawing.Size(93, 13)
        Me.StartLabel.Text = "Starting Number:"
        Me.StartLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'MakCnt
        '
        Me.MakCnt.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.MakCnt.FormattingEnabled = True
        Me.MakCnt.Location = New System.Drawing.Point(102, 56)
        Me.MakCnt.Name = "MakCnt"
        Me.MakCnt.Size = New System.Drawing.Size(68, 21)
        '
        'Accept
        '
        Me.Accept.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Accept.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Accept.Location = New System.Drawing.Point(3, 3)
        Me.Accept.Name = "Accept"
        Me.Accept.Size = New System.Drawing.Size(80, 26)
        Me.Accept.Text = "OK"
        '
        'Cancel
        '
        Me.Cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel.Location = New System.Drawing.Point(89, 3)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(80, 26)
        Me.Cancel.Text = "Cancel"
        '
        'BtnLyo
        '
        Me.BtnLyo.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.BtnLyo.AutoSize = True
        Me.BtnLyo.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BtnLyo.ColumnCount = 2
        Me.BtnLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.BtnLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.BtnLyo.Controls.Add(Me.Accept, 0, 0)
        Me.BtnLyo.Controls.Add(Me.Cancel, 1, 0)
        Me.BtnLyo.Location = New System.Drawing.Point(236, 100)
        Me.BtnLyo.Name = "BtnLyo"
        Me.BtnLyo.RowCount = 1
        Me.BtnLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.BtnLyo.Size = New System.Drawing.Size(172, 32)
        '
        'FrmLyo
        '
        Me.FrmLyo.AutoSize = True
        Me.FrmLyo.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FrmLyo.ColumnCount = 1
        Me.FrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.FrmLyo.Controls.Add(Me.BtnLyo, 0, 1)
        Me.FrmLyo.Controls.Add(Me.PrmFrm, 0, 0)
        Me.FrmLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FrmLyo.Location = New System.Drawing.Point(0, 0)
        Me.FrmLyo.Name = "FrmLyo"
        Me.FrmLyo.RowCount = 2
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.FrmLyo.Size = New System.Drawing.Size(644, 135)
        '
        'LyoMgrNew
        '
        Me.AcceptButton = Me.Accept
        Me.CancelButton = Me.Cancel
        Me.ClientSize = New System.Drawing.Size(644, 135)
        Me.Controls.Add(Me.FrmLyo)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "LyoMgrNew"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Create New Layouts"
        Me.PrmFrm.ResumeLayout(False)
        Me.PrmLyo.ResumeLayout(False)
        Me.PrmLyo.PerformLayout()
        Me.BtnLyo.ResumeLayout(False)
        Me.FrmLyo.ResumeLayout(False)
        Me.FrmLyo.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Public WithEvents PrmFrm As System.Windows.Forms.GroupBox

    Friend WithEvents PrmLyo As System.Windows.Forms.TableLayoutPanel

    Public WithEvents CopyCountLabel As System.Windows.Forms.Label

    Public WithEvents Label1 As System.Windows.Forms.Label

    Public WithEvents BegNum As TextBox

    Public WithEvents BasNam As System.Windows.Forms.TextBox

    Public WithEvents TmpFil As System.Windows.Forms.TextBox

    Public WithEvents Label2 As System.Windows.Forms.Label

    Public WithEvents TmpSel As System.Windows.Forms.Button

    Public WithEvents StartLabel As System.Windows.Forms.Label

    Friend WithEvents MakCnt As ComboBox

    Public WithEvents Accept As Button

    Public WithEvents Cancel As Button

    Friend WithEvents BtnLyo As TableLayoutPanel
    Friend WithEvents FrmLyo As TableLayoutPanel
End Class
