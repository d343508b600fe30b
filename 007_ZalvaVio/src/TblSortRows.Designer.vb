<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class TblSortRows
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
        Me.TblRes = New System.Windows.Forms.Label()
        Me.TblSel = New System.Windows.Forms.Button()
        Me.TblFrm = New System.Windows.Forms.GroupBox()
        Me.TblLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.SrtFrm = New System.Windows.Forms.GroupBox()
        Me.SrtLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.Sp1Val = New System.Windows.Forms.ComboBox()
        Me.Sp2Val = New System.Windows.Forms.ComboBox()
        Me.Sp3Val = New System.Windows.Forms.ComboBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Sp1Des = New System.Windows.Forms.RadioButton()
        Me.Sp1Asc = New System.Windows.Forms.RadioButton()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Sp2Des = New System.Windows.Forms.RadioButton()
        Me.Sp2Asc = New System.Windows.Forms.RadioButton()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Sp3Des = New System.Windows.Forms.RadioButton()
        Me.Sp3Asc = New System.Windows.Forms.RadioButton()
        Me.BtnLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.Accept = New System.Windows.Forms.Button()
        Me.Cancel = New System.Windows.Forms.Button()
        Me.ShoHlp = New System.Windows.Forms.Button()
        Me.TblFrm.SuspendLayout()
        Me.TblLyo.SuspendLayout()
        Me.SrtFrm.SuspendLayout()
        Me.SrtLyo.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.BtnLyo.SuspendLayout()
        Me.SuspendLayout()
        'TblRes
        Me.TblRes.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.TblRes.AutoSize = True
        Me.TblRes.Location = New System.Drawing.Point(73, 9)
        Me.TblRes.Name = "TblRes"
        Me.TblRes.Size = New System.Drawing.Size(103, 13)
        Me.TblRes.Text = "(0) Objects Selected"
        Me.TblRes.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'TblSel
        Me.TblSel.Location = New System.Drawing.Point(3, 3)
        Me.TblSel.Name = "TblSel"
        Me.TblSel.Size = New System.Drawing.Size(64, 25)
        Me.TblSel.Text = "< Select"
        'TblFrm
        Me.TblFrm.Controls.Add(Me.TblLyo)
        Me.TblFrm.Location = New System.Drawing.Point(6, 6)
        Me.TblFrm.Name = "TblFrm"
        Me.TblFrm.Padding = New System.Windows.Forms.Padding(9, 3, 9, 3)
        Me.TblFrm.Size = New System.Drawing.Size(287, 51)
        Me.TblFrm.Text = "Table"
        'TblLyo
        Me.TblLyo.ColumnCount = 2
        Me.TblLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TblLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TblLyo.Controls.Add(Me.TblRes, 1, 0)
        Me.TblLyo.Controls.Add(Me.TblSel, 0, 0)
        Me.TblLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TblLyo.Location = New System.Drawing.Point(9, 16)
        Me.TblLyo.Name = "TblLyo"
        Me.TblLyo.RowCount = 1
        Me.TblLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TblLyo.Size = New System.Drawing.Size(269, 32)
        'SrtFrm
        Me.SrtFrm.Controls.Add(Me.SrtLyo)
        Me.SrtFrm.Enabled = False
        Me.SrtFrm.Location = New System.Drawing.Point(6, 60)
        Me.SrtFrm.Margin = New System.Windows.Forms.Padding(0, 3, 3, 0)
        Me.SrtFrm.Name = "SrtFrm"
        Me.SrtFrm.Padding = New System.Windows.Forms.Padding(9, 3, 9, 9)
        Me.SrtFrm.Size = New System.Drawing.Size(287, 132)
        Me.SrtFrm.Text = "Columns"
        'SrtLyo
        Me.SrtLyo.ColumnCount = 2
        Me.SrtLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.SrtLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 90.0!))
        Me.SrtLyo.Controls.Add(Me.Sp1Val, 0, 0)
        Me.SrtLyo.Controls.Add(Me.Sp2Val, 0, 1)
        Me.SrtLyo.Controls.Add(Me.Sp3Val, 0, 2)
        Me.SrtLyo.Controls.Add(Me.Panel2, 1, 0)
        Me.SrtLyo.Controls.Add(Me.Panel3, 1, 1)
        Me.SrtLyo.Controls.Add(Me.Panel4, 1, 2)
        Me.SrtLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SrtLyo.Location = New System.Drawing.Point(9, 16)
        Me.SrtLyo.Name = "SrtLyo"
        Me.SrtLyo.RowCount = 3
        Me.SrtLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33332!))
        Me.SrtLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33334!))
        Me.SrtLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33334!))
        Me.SrtLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.SrtLyo.Size = New System.Drawing.Size(269, 107)
        'Sp1Val
        Me.Sp1Val.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Sp1Val.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Sp1Val.FormattingEnabled = True
        Me.Sp1Val.Location = New System.Drawing.Point(3, 7)
        Me.Sp1Val.Name = "Sp1Val"
        Me.Sp1Val.Size = New System.Drawing.Size(173, 21)
        'Sp2Val
        Me.Sp2Val.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Sp2Val.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Sp2Val.FormattingEnabled = True
        Me.Sp2Val.Location = New System.Drawing.Point(3, 42)
        Me.Sp2Val.Name = "Sp2Val"
        Me.Sp2Val.Size = New System.Drawing.Size(173, 21)
        'Sp3Val
        Me.Sp3Val.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Sp3Val.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Sp3Val.FormattingEnabled = True
        Me.Sp3Val.Location = New System.Drawing.Point(3, 78)
        Me.Sp3Val.Name = "Sp3Val"
        Me.Sp3Val.Size = New System.Drawing.Size(173, 21)
        'Panel2
        Me.Panel2.Controls.Add(Me.Sp1Des)
        Me.Panel2.Controls.Add(Me.Sp1Asc)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(179, 0)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(90, 35)
        'Sp1Des
        Me.Sp1Des.AutoSize = True
        Me.Sp1Des.Location = New System.Drawing.Point(3, 15)
        Me.Sp1Des.Name = "Sp1Des"
        Me.Sp1Des.Size = New System.Drawing.Size(88, 18)
        Me.Sp1Des.Text = "Descending"
        'Sp1Asc
        Me.Sp1Asc.AutoSize = True
        Me.Sp1Asc.Checked = True
        Me.Sp1Asc.Location = New System.Drawing.Point(3, 0)
        Me.Sp1Asc.Name = "Sp1Asc"
        Me.Sp1Asc.Size = New System.Drawing.Size(81, 18)
        Me.Sp1Asc.Text = "Ascending"
        'Panel3
        Me.Panel3.Controls.Add(Me.Sp2Des)
        Me.Panel3.Controls.Add(Me.Sp2Asc)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(179, 35)
        Me.Panel3.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(90, 35)
        'Sp2Des
        Me.Sp2Des.AutoSize = True
        Me.Sp2Des.Location = New System.Drawing.Point(3, 15)
        Me.Sp2Des.Name = "Sp2Des"
        Me.Sp2Des.Size = New System.Drawing.Size(88, 18)
        Me.Sp2Des.Text = "Descending"
        'Sp2Asc
        Me.Sp2Asc.AutoSize = True
        Me.Sp2Asc.Checked = True
        Me.Sp2Asc.Location = New System.Drawing.Point(3, 0)
        Me.Sp2Asc.Name = "Sp2Asc"
        Me.Sp2Asc.Size = New System.Drawing.Size(81, 18)
        Me.Sp2Asc.Text = "Ascending"
        'Panel4
        Me.Panel4.Controls.Add(Me.Sp3Des)
        Me.Panel4.Controls.Add(Me.Sp3Asc)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel4.Location = New System.Drawing.Point(179, 70)
        Me.Panel4.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(90, 37)
        'Sp3Des
        Me.Sp3Des.AutoSize = True
        Me.Sp3Des.Location = New System.Drawing.Point(3, 15)
        Me.Sp3Des.Name = "Sp3Des"
        Me.Sp3Des.Size = New System.Drawing.Size(88, 18)
        Me.Sp3Des.Text = "Descending"
        'Sp3Asc
        Me.Sp3Asc.AutoSize = True
        Me.Sp3Asc.Checked = True
        Me.Sp3Asc.Location = New System.Drawing.Point(3, 0)
        Me.Sp3Asc.Name = "Sp3Asc"
        Me.Sp3Asc.Size = New System.Drawing.Size(81, 18)
        Me.Sp3Asc.Text = "Ascending"
        'BtnLyo
        Me.BtnLyo.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.BtnLyo.AutoSize = True
        Me.BtnLyo.ColumnCount = 3
        Me.BtnLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.BtnLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.BtnLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.BtnLyo.Controls.Add(Me.Accept, 0, 0)
        Me.BtnLyo.Controls.Add(Me.Cancel, 1, 0)
        Me.BtnLyo.Controls.Add(Me.ShoHlp, 2, 0)
        Me.BtnLyo.Location = New System.Drawing.Point(42, 199)
        Me.BtnLyo.Name = "BtnLyo"
        Me.BtnLyo.RowCount = 1
        Me.BtnLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.BtnLyo.Size = New System.Drawing.Size(216, 27)
        'Accept
        Me.Accept.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Accept.Enabled = False
        Me.Accept.Location = New System.Drawing.Point(3, 0)
        Me.Accept.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.Accept.Name = "Accept"
        Me.Accept.Size = New System.Drawing.Size(66, 27)
        Me.Accept.Text = "OK"
        'Cancel
        Me.Cancel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel.Location = New System.Drawing.Point(75, 0)
        Me.Cancel.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(66, 27)
        Me.Cancel.Text = "Cancel"
        'ShoHlp
        Me.ShoHlp.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ShoHlp.Location = New System.Drawing.Point(147, 0)
        Me.ShoHlp.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.ShoHlp.Name = "ShoHlp"
        Me.ShoHlp.Size = New System.Drawing.Size(66, 27)
        Me.ShoHlp.Text = "Help"
        'TblSortRows
        Me.AcceptButton = Me.Accept
        Me.CancelButton = Me.Cancel
        Me.ClientSize = New System.Drawing.Size(301, 232)
        Me.Controls.Add(Me.BtnLyo)
        Me.Controls.Add(Me.SrtFrm)
        Me.Controls.Add(Me.TblFrm)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "TblSortRows"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ZalvaVio Table Sort"
        Me.TblFrm.ResumeLayout(False)
        Me.TblLyo.ResumeLayout(False)
        Me.TblLyo.PerformLayout()
        Me.SrtFrm.ResumeLayout(False)
        Me.SrtLyo.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.BtnLyo.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Public WithEvents TblRes As Label
    Public WithEvents TblSel As Button
    Public WithEvents TblFrm As GroupBox
    Friend WithEvents SrtFrm As GroupBox
    Friend WithEvents SrtLyo As TableLayoutPanel
    Friend WithEvents Sp1Val As ComboBox
    Friend WithEvents Sp2Val As ComboBox
    Friend WithEvents Sp3Val As ComboBox
    Friend WithEvents Panel2 As Panel
    Friend WithEvents Sp1Des As RadioButton
    Friend WithEvents Sp1Asc As RadioButton
    Friend WithEvents Panel3 As Panel
    Friend WithEvents Sp2Des As RadioButton
    Friend WithEvents Sp2Asc As RadioButton
    Friend WithEvents Panel4 As Panel
    Friend WithEvents Sp3Des As RadioButton
    Friend WithEvents Sp3Asc As RadioButton
    Friend WithEvents BtnLyo As TableLayoutPanel
    Public WithEvents Accept As Button
    Public WithEvents Cancel As Button
    Public WithEvents ShoHlp As Button
    Friend WithEvents TblLyo As TableLayoutPanel
End Class
