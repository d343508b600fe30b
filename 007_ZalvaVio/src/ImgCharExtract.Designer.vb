<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ImgCharExtract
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
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.FrmLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.BtnLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.ExiBtn = New System.Windows.Forms.Button()
        Me.ShoHlp = New System.Windows.Forms.Button()
        Me.AreFrm = New System.Windows.Forms.GroupBox()
        Me.AreLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.AreAll = New System.Windows.Forms.RadioButton()
        Me.AreObj = New System.Windows.Forms.RadioButton()
        Me.ObjPik = New System.Windows.Forms.Button()
        Me.AreRec = New System.Windows.Forms.RadioButton()
        Me.RecPik = New System.Windows.Forms.Button()
        Me.PrcOcr = New System.Windows.Forms.Button()
        Me.ImgFrm = New System.Windows.Forms.GroupBox()
        Me.ImgLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.ImgLst = New System.Windows.Forms.ComboBox()
        Me.ImgPik = New System.Windows.Forms.Button()
        Me.SplFrm = New System.Windows.Forms.GroupBox()
        Me.SplLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.SplGrd = New System.Windows.Forms.DataGridView()
        Me.WrdPan = New System.Windows.Forms.Panel()
        Me.WrdLst = New System.Windows.Forms.ListBox()
        Me.SplTxt = New System.Windows.Forms.TextBox()
        Me.Check = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.StrCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FrmLyo.SuspendLayout()
        Me.BtnLyo.SuspendLayout()
        Me.AreFrm.SuspendLayout()
        Me.AreLyo.SuspendLayout()
        Me.ImgFrm.SuspendLayout()
        Me.ImgLyo.SuspendLayout()
        Me.SplFrm.SuspendLayout()
        Me.SplLyo.SuspendLayout()
        Me.WrdPan.SuspendLayout()
        Me.SuspendLayout()
        '
        'FrmLyo
        '
        Me.FrmLyo.ColumnCount = 1
        Me.FrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.FrmLyo.Controls.Add(Me.BtnLyo, 0, 3)
        Me.FrmLyo.Controls.Add(Me.AreFrm, 0, 1)
        Me.FrmLyo.Controls.Add(Me.ImgFrm, 0, 0)
        Me.FrmLyo.Controls.Add(Me.SplFrm, 0, 2)
        Me.FrmLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FrmLyo.Location = New System.Drawing.Point(3, 3)
        Me.FrmLyo.Name = "FrmLyo"
        Me.FrmLyo.RowCount = 4
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.FrmLyo.Size = New System.Drawing.Size(257, 435)
        '
        'BtnLyo
        '
        Me.BtnLyo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.BtnLyo.ColumnCount = 2
        Me.BtnLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.BtnLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.BtnLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.BtnLyo.Controls.Add(Me.ExiBtn, 0, 0)
        Me.BtnLyo.Controls.Add(Me.ShoHlp, 1, 0)
        Me.BtnLyo.Location = New System.Drawing.Point(57, 401)
        Me.BtnLyo.Name = "BtnLyo"
        Me.BtnLyo.RowCount = 1
        Me.BtnLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.BtnLyo.Size = New System.Drawing.Size(142, 31)
        '
        'ExiBtn
        '
        Me.ExiBtn.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ExiBtn.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ExiBtn.Location = New System.Drawing.Point(3, 3)
        Me.ExiBtn.Name = "ExiBtn"
        Me.ExiBtn.Size = New System.Drawing.Size(65, 25)
        Me.ExiBtn.Text = "Exit"
        '
        'ShoHlp
        '
        Me.ShoHlp.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ShoHlp.Location = New System.Drawing.Point(74, 3)
        Me.ShoHlp.Name = "ShoHlp"
        Me.ShoHlp.Size = New System.Drawing.Size(65, 25)
        Me.ShoHlp.Text = "Help ..."
        '
        'AreFrm
        '
        Me.AreFrm.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AreFrm.AutoSize = True
        Me.AreFrm.Controls.Add(Me.AreLyo)
        Me.AreFrm.Location = New System.Drawing.Point(3, 55)
        Me.AreFrm.Name = "AreFrm"
        Me.AreFrm.Size = New System.Drawing.Size(251, 83)
        Me.AreFrm.Text = "Area"
        '
        'AreLyo
        '
        Me.AreLyo.AutoSize = True
        Me.AreLyo.ColumnCount = 3
        Me.AreLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.AreLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.AreLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.AreLyo.Controls.Add(Me.AreAll, 0, 0)
        Me.AreLyo.Controls.Add(Me.AreObj, 0, 1)
        Me.AreLyo.Controls.Add(Me.ObjPik, 1, 1)
        Me.AreLyo.Controls.Add(Me.AreRec, 0, 2)
        Me.AreLyo.Controls.Add(Me.RecPik, 1, 2)
        Me.AreLyo.Controls.Add(Me.PrcOcr, 2, 0)
        Me.AreLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AreLyo.Location = New System.Drawing.Point(3, 16)
        Me.AreLyo.Name = "AreLyo"
        Me.AreLyo.RowCount = 3
        Me.AreLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.AreLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.AreLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.AreLyo.Size = New System.Drawing.Size(245, 64)
        '
        'AreAll
        '
        Me.AreAll.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.AreAll.AutoSize = True
        Me.AreAll.Location = New System.Drawing.Point(3, 1)
        Me.AreAll.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.AreAll.Name = "AreAll"
        Me.AreAll.Size = New System.Drawing.Size(90, 18)
        Me.AreAll.Text = "Entire Image"
        '
        'AreObj
        '
        Me.AreObj.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.AreObj.AutoSize = True
        Me.AreObj.Location = New System.Drawing.Point(3, 22)
        Me.AreObj.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.AreObj.Name = "AreObj"
        Me.AreObj.Size = New System.Drawing.Size(93, 18)
        Me.AreObj.Text = "Inside Object"
        '
        'ObjPik
        '
        Me.ObjPik.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.ObjPik.Location = New System.Drawing.Point(120, 21)
        Me.ObjPik.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.ObjPik.Name = "ObjPik"
        Me.ObjPik.Size = New System.Drawing.Size(20, 20)
        Me.ObjPik.Text = "<"
        '
        'AreRec
        '
        Me.AreRec.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.AreRec.AutoSize = True
        Me.AreRec.Location = New System.Drawing.Point(3, 44)
        Me.AreRec.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.AreRec.Name = "AreRec"
        Me.AreRec.Size = New System.Drawing.Size(111, 18)
        Me.AreRec.Text = "Inside Rectangle"
        '
        'RecPik
        '
        Me.RecPik.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.RecPik.Location = New System.Drawing.Point(120, 43)
        Me.RecPik.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.RecPik.Name = "RecPik"
        Me.RecPik.Size = New System.Drawing.Size(20, 20)
        Me.RecPik.Text = "<"
        '
        'PrcOcr
        '
        Me.PrcOcr.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.PrcOcr.AutoSize = True
        Me.PrcOcr.Location = New System.Drawing.Point(146, 20)
        Me.PrcOcr.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.PrcOcr.Name = "PrcOcr"
        Me.AreLyo.SetRowSpan(Me.PrcOcr, 3)
        Me.PrcOcr.Size = New System.Drawing.Size(55, 23)
        Me.PrcOcr.Text = "Process"
        '
        'ImgFrm
        '
        Me.ImgFrm.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ImgFrm.AutoSize = True
        Me.ImgFrm.Controls.Add(Me.ImgLyo)
        Me.ImgFrm.Location = New System.Drawing.Point(3, 3)
        Me.ImgFrm.Name = "ImgFrm"
        Me.ImgFrm.Size = New System.Drawing.Size(251, 46)
        Me.ImgFrm.Text = "Image"
        '
        'ImgLyo
        '
        Me.ImgLyo.AutoSize = True
        Me.ImgLyo.ColumnCount = 2
        Me.ImgLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.ImgLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.ImgLyo.Controls.Add(Me.ImgLst, 0, 0)
        Me.ImgLyo.Controls.Add(Me.ImgPik, 1, 0)
        Me.ImgLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ImgLyo.Location = New System.Drawing.Point(3, 16)
        Me.ImgLyo.Name = "ImgLyo"
        Me.ImgLyo.RowCount = 1
        Me.ImgLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.ImgLyo.Size = New System.Drawing.Size(245, 27)
        '
        'ImgLst
        '
        Me.ImgLst.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ImgLst.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ImgLst.FormattingEnabled = True
        Me.ImgLst.Location = New System.Drawing.Point(3, 3)
        Me.ImgLst.Name = "ImgLst"
        Me.ImgLst.Size = New System.Drawing.Size(212, 21)
        Me.ImgLst.Sorted = True
        '
        'ImgPik
        '
        Me.ImgPik.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ImgPik.Location = New System.Drawing.Point(221, 3)
        Me.ImgPik.Name = "ImgPik"
        Me.ImgPik.Size = New System.Drawing.Size(21, 21)
        Me.ImgPik.Text = "<"
        '
        'SplFrm
        '
        Me.SplFrm.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SplFrm.Controls.Add(Me.SplLyo)
        Me.SplFrm.Location = New System.Drawing.Point(3, 144)
        Me.SplFrm.Name = "SplFrm"
        Me.SplFrm.Size = New System.Drawing.Size(251, 251)
        Me.SplFrm.Text = "Spelling"
        '
        'SplLyo
        '
        Me.SplLyo.ColumnCount = 2
        Me.SplLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 60.0!))
        Me.SplLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 40.0!))
        Me.SplLyo.Controls.Add(Me.SplGrd, 0, 0)
        Me.SplLyo.Controls.Add(Me.WrdPan, 1, 1)
        Me.SplLyo.Controls.Add(Me.SplTxt, 0, 1)
        Me.SplLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplLyo.Location = New System.Drawing.Point(3, 16)
        Me.SplLyo.Name = "SplLyo"
        Me.SplLyo.RowCount = 2
        Me.SplLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 60.0!))
        Me.SplLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 40.0!))
        Me.SplLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.SplLyo.Size = New System.Drawing.Size(245, 232)
        '
        'SplGrd
        '
        Me.SplGrd.AllowUserToAddRows = False
        Me.SplGrd.AllowUserToResizeRows = False
        Me.SplGrd.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle9.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.SplGrd.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle9
        Me.SplGrd.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.SplGrd.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Check, Me.StrCol})
        Me.SplLyo.SetColumnSpan(Me.SplGrd, 2)
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle10.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle10.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle10.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle10.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.SplGrd.DefaultCellStyle = DataGridViewCellStyle10
        Me.SplGrd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplGrd.Location = New System.Drawing.Point(3, 3)
        Me.SplGrd.Name = "SplGrd"
        Me.SplGrd.RowHeadersVisible = False
        Me.SplGrd.RowHeadersWidth = 26
        Me.SplGrd.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.SplGrd.Size = New System.Drawing.Size(239, 133)
        '
        'WrdPan
        '
        Me.WrdPan.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WrdPan.BackColor = System.Drawing.SystemColors.Window
        Me.WrdPan.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.WrdPan.Controls.Add(Me.WrdLst)
        Me.WrdPan.Location = New System.Drawing.Point(150, 142)
        Me.WrdPan.Name = "WrdPan"
        Me.WrdPan.Size = New System.Drawing.Size(92, 87)
        '
        'WrdLst
        '
        Me.WrdLst.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.WrdLst.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WrdLst.FormattingEnabled = True
        Me.WrdLst.Location = New System.Drawing.Point(0, 0)
        Me.WrdLst.Name = "WrdLst"
        Me.WrdLst.Size = New System.Drawing.Size(88, 83)
        Me.WrdLst.Sorted = True
        '
        'SplTxt
        '
        Me.SplTxt.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SplTxt.HideSelection = False
        Me.SplTxt.Location = New System.Drawing.Point(3, 142)
        Me.SplTxt.Multiline = True
        Me.SplTxt.Name = "SplTxt"
        Me.SplTxt.Size = New System.Drawing.Size(141, 87)
        '
        'Check
        '
        Me.Check.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.Check.HeaderText = "*"
        Me.Check.Name = "Check"
        Me.Check.Width = 19
        '
        'StrCol
        '
        Me.StrCol.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.StrCol.HeaderText = "String"
        Me.StrCol.Name = "StrCol"
        Me.StrCol.ReadOnly = True
        '
        'ImgCharExtract
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.ExiBtn
        Me.ClientSize = New System.Drawing.Size(263, 441)
        Me.Controls.Add(Me.FrmLyo)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(245, 425)
        Me.Name = "ImgCharExtract"
        Me.Padding = New System.Windows.Forms.Padding(3)
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Image Character Extract"
        Me.FrmLyo.ResumeLayout(False)
        Me.FrmLyo.PerformLayout()
        Me.BtnLyo.ResumeLayout(False)
        Me.AreFrm.ResumeLayout(False)
        Me.AreFrm.PerformLayout()
        Me.AreLyo.ResumeLayout(False)
        Me.AreLyo.PerformLayout()
        Me.ImgFrm.ResumeLayout(False)
        Me.ImgFrm.PerformLayout()
        Me.ImgLyo.ResumeLayout(False)
        Me.SplFrm.ResumeLayout(False)
        Me.SplLyo.ResumeLayout(False)
        Me.SplLyo.PerformLayout()
        Me.WrdPan.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FrmLyo As TableLayoutPanel
    Friend WithEvents BtnLyo As TableLayoutPanel
    Public WithEvents ExiBtn As Button
    Public WithEvents ShoHlp As Button
    Friend WithEvents AreFrm As GroupBox
    Friend WithEvents AreLyo As TableLayoutPanel
    Friend WithEvents AreAll As RadioButton
    Friend WithEvents AreObj As RadioButton
    Friend WithEvents ObjPik As Button
    Friend WithEvents AreRec As RadioButton
    Friend WithEvents RecPik As Button
    Friend WithEvents ImgFrm As GroupBox
    Friend WithEvents ImgLyo As TableLayoutPanel
    Friend WithEvents ImgLst As ComboBox
    Friend WithEvents ImgPik As Button
    Friend WithEvents PrcOcr As Button
    Friend WithEvents SplFrm As GroupBox
    Friend WithEvents SplLyo As TableLayoutPanel
    Friend WithEvents SplGrd As DataGridView
    Friend WithEvents SplTxt As TextBox
    Friend WithEvents WrdPan As Panel
    Friend WithEvents WrdLst As ListBox
    Friend WithEvents Check As DataGridViewCheckBoxColumn
    Friend WithEvents StrCol As DataGridViewTextBoxColumn
End Class
