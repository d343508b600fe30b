<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AttEvaluation
    Inherits System.Windows.Forms.UserControl

    'UserControl esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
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

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AttEvaluation))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.TooBar = New System.Windows.Forms.ToolStrip()
        Me.CpyClp = New System.Windows.Forms.ToolStripButton()
        Me.SepOne = New System.Windows.Forms.ToolStripSeparator()
        Me.TogCnt = New System.Windows.Forms.ToolStripButton()
        Me.TogSum = New System.Windows.Forms.ToolStripButton()
        Me.TogAvg = New System.Windows.Forms.ToolStripButton()
        Me.TogMin = New System.Windows.Forms.ToolStripButton()
        Me.TogMax = New System.Windows.Forms.ToolStripButton()
        Me.SepTwo = New System.Windows.Forms.ToolStripSeparator()
        Me.TogByb = New System.Windows.Forms.ToolStripButton()
        Me.SepThr = New System.Windows.Forms.ToolStripSeparator()
        Me.NumDec = New System.Windows.Forms.ToolStripComboBox()
        Me.SepFou = New System.Windows.Forms.ToolStripSeparator()
        Me.ShoHlp = New System.Windows.Forms.ToolStripButton()
        Me.PrcGrd = New System.Windows.Forms.DataGridView()
        Me._Block = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me._Attribute = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me._Cnt = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me._Sum = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me._Avg = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me._Min = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me._Max = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TooBar.SuspendLayout()
        Me.SuspendLayout()
        '
        'TooBar
        '
        Me.TooBar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.TooBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CpyClp, Me.SepOne, Me.TogCnt, Me.TogSum, Me.TogAvg, Me.TogMin, Me.TogMax, Me.SepTwo, Me.TogByb, Me.SepThr, Me.NumDec, Me.SepFou, Me.ShoHlp})
        Me.TooBar.Location = New System.Drawing.Point(0, 0)
        Me.TooBar.Name = "TooBar"
        Me.TooBar.Padding = New System.Windows.Forms.Padding(0)
        Me.TooBar.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.TooBar.Size = New System.Drawing.Size(397, 25)
        '
        'CpyClp
        '
        Me.CpyClp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.CpyClp.Image = Global.ZalvaVio.My.Resources.Resources.COPY_DK
        Me.CpyClp.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.CpyClp.Name = "CpyClp"
        Me.CpyClp.Size = New System.Drawing.Size(23, 22)
        Me.CpyClp.Tag = "COPY"
        Me.CpyClp.ToolTipText = "Copy"
        '
        'SepOne
        '
        Me.SepOne.Name = "SepOne"
        Me.SepOne.Size = New System.Drawing.Size(6, 25)
        '
        'TogCnt
        '
        Me.TogCnt.Checked = True
        Me.TogCnt.CheckOnClick = True
        Me.TogCnt.CheckState = System.Windows.Forms.CheckState.Checked
        Me.TogCnt.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.TogCnt.Image = Global.ZalvaVio.My.Resources.Resources.HELP_DK
        Me.TogCnt.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TogCnt.Name = "TogCnt"
        Me.TogCnt.Size = New System.Drawing.Size(30, 22)
        Me.TogCnt.Text = "Cnt"
        '
        'TogSum
        '
        Me.TogSum.Checked = True
        Me.TogSum.CheckOnClick = True
        Me.TogSum.CheckState = System.Windows.Forms.CheckState.Checked
        Me.TogSum.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.TogSum.Image = Global.ZalvaVio.My.Resources.Resources.HELP_DK
        Me.TogSum.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TogSum.Name = "TogSum"
        Me.TogSum.Size = New System.Drawing.Size(35, 22)
        Me.TogSum.Text = "Sum"
        '
        'TogAvg
        '
        Me.TogAvg.Checked = True
        Me.TogAvg.CheckOnClick = True
        Me.TogAvg.CheckState = System.Windows.Forms.CheckState.Checked
        Me.TogAvg.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.TogAvg.Image = Global.ZalvaVio.My.Resources.Resources.HELP_DK
        Me.TogAvg.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TogAvg.Name = "TogAvg"
        Me.TogAvg.Size = New System.Drawing.Size(32, 22)
        Me.TogAvg.Text = "Avg"
        '
        'TogMin
        '
        Me.TogMin.Checked = True
        Me.TogMin.CheckOnClick = True
        Me.TogMin.CheckState = System.Windows.Forms.CheckState.Checked
        Me.TogMin.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.TogMin.Image = Global.ZalvaVio.My.Resources.Resources.HELP_DK
        Me.TogMin.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TogMin.Name = "TogMin"
        Me.TogMin.Size = New System.Drawing.Size(32, 22)
        Me.TogMin.Text = "Min"
        '
        'TogMax
        '
        Me.TogMax.Checked = True
        Me.TogMax.CheckOnClick = True
        Me.TogMax.CheckState = System.Windows.Forms.CheckState.Checked
        Me.TogMax.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.TogMax.Image = Global.ZalvaVio.My.Resources.Resources.HELP_DK
        Me.TogMax.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TogMax.Name = "TogMax"
        Me.TogMax.Size = New System.Drawing.Size(34, 22)
        Me.TogMax.Text = "Max"
        '
        'SepTwo
        '
        Me.SepTwo.Name = "SepTwo"
        Me.SepTwo.Size = New System.Drawing.Size(6, 25)
        '
        'TogByb
        '
        Me.TogByb.CheckOnClick = True
        Me.TogByb.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.TogByb.Image = Global.ZalvaVio.My.Resources.Resources.HELP_DK
        Me.TogByb.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TogByb.Name = "TogByb"
        Me.TogByb.Size = New System.Drawing.Size(56, 22)
        Me.TogByb.Text = "By Block"
        '
        'SepThr
        '
        Me.SepThr.Name = "SepThr"
        Me.SepThr.Size = New System.Drawing.Size(6, 25)
        '
        'NumDec
        '
        Me.NumDec.AutoSize = False
        Me.NumDec.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.NumDec.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8"})
        Me.NumDec.Name = "NumDec"
        Me.NumDec.Size = New System.Drawing.Size(45, 23)
        Me.NumDec.ToolTipText = "Decimal Places"
        '
        'SepFou
        '
        Me.SepFou.Name = "SepFou"
        Me.SepFou.Size = New System.Drawing.Size(6, 25)
        '
        'ShoHlp
        '
        Me.ShoHlp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ShoHlp.Image = Global.ZalvaVio.My.Resources.Resources.HELP_DK
        Me.ShoHlp.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.ShoHlp.Name = "ShoHlp"
        Me.ShoHlp.Size = New System.Drawing.Size(23, 22)
        Me.ShoHlp.Tag = "HELP"
        Me.ShoHlp.Text = "Show Help"
        '
        'PrcGrd
        '
        Me.PrcGrd.AllowUserToAddRows = False
        Me.PrcGrd.AllowUserToDeleteRows = False
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.PrcGrd.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.PrcGrd.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.PrcGrd.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me._Block, Me._Attribute, Me._Cnt, Me._Sum, Me._Avg, Me._Min, Me._Max})
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.PrcGrd.DefaultCellStyle = DataGridViewCellStyle2
        Me.PrcGrd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PrcGrd.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.PrcGrd.Location = New System.Drawing.Point(0, 25)
        Me.PrcGrd.Name = "PrcGrd"
        Me.PrcGrd.RowHeadersVisible = False
        Me.PrcGrd.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.PrcGrd.Size = New System.Drawing.Size(397, 516)
        '
        '_Block
        '
        Me._Block.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        Me._Block.DefaultCellStyle = DataGridViewCellStyle3
        Me._Block.HeaderText = "Block"
        Me._Block.Name = "_Block"
        '
        '_Attribute
        '
        Me._Attribute.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        Me._Attribute.DefaultCellStyle = DataGridViewCellStyle4
        Me._Attribute.HeaderText = "Attribute"
        Me._Attribute.Name = "_Attribute"
        '
        '_Cnt
        '
        Me._Cnt.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me._Cnt.DefaultCellStyle = DataGridViewCellStyle5
        Me._Cnt.HeaderText = "Cnt"
        Me._Cnt.Name = "_Cnt"
        '
        '_Sum
        '
        Me._Sum.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me._Sum.DefaultCellStyle = DataGridViewCellStyle6
        Me._Sum.HeaderText = "Sum"
        Me._Sum.Name = "_Sum"
        '
        '_Avg
        '
        Me._Avg.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me._Avg.DefaultCellStyle = DataGridViewCellStyle7
        Me._Avg.HeaderText = "Avg"
        Me._Avg.Name = "_Avg"
        '
        '_Min
        '
        Me._Min.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me._Min.DefaultCellStyle = DataGridViewCellStyle8
        Me._Min.HeaderText = "Min"
        Me._Min.Name = "_Min"
        '
        '_Max
        '
        Me._Max.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me._Max.DefaultCellStyle = DataGridViewCellStyle9
        Me._Max.HeaderText = "Max"
        Me._Max.Name = "_Max"
        '
        'AttEvaluation
        '
        Me.Controls.Add(Me.PrcGrd)
        Me.Controls.Add(Me.TooBar)
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "AttEvaluation"
        Me.Size = New System.Drawing.Size(397, 541)
        Me.TooBar.ResumeLayout(False)
        Me.TooBar.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TooBar As System.Windows.Forms.ToolStrip
    Friend WithEvents CpyClp As System.Windows.Forms.ToolStripButton
    Friend WithEvents SepOne As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TogSum As System.Windows.Forms.ToolStripButton
    Friend WithEvents TogAvg As System.Windows.Forms.ToolStripButton
    Friend WithEvents TogMin As System.Windows.Forms.ToolStripButton
    Friend WithEvents TogMax As System.Windows.Forms.ToolStripButton
    Friend WithEvents SepTwo As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents NumDec As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents SepFou As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ShoHlp As System.Windows.Forms.ToolStripButton
    Friend WithEvents TogByb As System.Windows.Forms.ToolStripButton
    Friend WithEvents PrcGrd As System.Windows.Forms.DataGridView
    Friend WithEvents SepThr As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _Block As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents _Attribute As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents _Cnt As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents _Sum As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents _Avg As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents _Min As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents _Max As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TogCnt As System.Windows.Forms.ToolStripButton

End Class
