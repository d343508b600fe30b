<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BlkReview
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
        Me.SplCon = New System.Windows.Forms.SplitContainer()
        Me.BlkLst = New System.Windows.Forms.ListBox()
        Me.PicBox = New System.Windows.Forms.PictureBox()
        Me.TooStr = New System.Windows.Forms.ToolStrip()
        Me.LabOne = New System.Windows.Forms.ToolStripLabel()
        Me.BufFac = New System.Windows.Forms.ToolStripComboBox()
        Me.SepThr = New System.Windows.Forms.ToolStripSeparator()
        Me.TbrExp = New System.Windows.Forms.ToolStripButton()
        Me.SepTwo = New System.Windows.Forms.ToolStripSeparator()
        Me.TbrCpy = New System.Windows.Forms.ToolStripButton()
        Me.TbrSav = New System.Windows.Forms.ToolStripButton()
        Me.SepOne = New System.Windows.Forms.ToolStripSeparator()
        Me.TbrHlp = New System.Windows.Forms.ToolStripButton()
        Me.PrtDoc = New System.Drawing.Printing.PrintDocument()
        Me.SplCon.Panel1.SuspendLayout()
        Me.SplCon.Panel2.SuspendLayout()
        Me.SplCon.SuspendLayout()
        Me.TooStr.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplCon
        '
        Me.SplCon.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplCon.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplCon.Location = New System.Drawing.Point(3, 29)
        Me.SplCon.Margin = New System.Windows.Forms.Padding(0)
        Me.SplCon.Name = "SplCon"
        '
        'SplCon.Panel1
        '
        Me.SplCon.Panel1.Controls.Add(Me.BlkLst)
        '
        'SplCon.Panel2
        '
        Me.SplCon.Panel2.Controls.Add(Me.PicBox)
        Me.SplCon.Size = New System.Drawing.Size(768, 484)
        Me.SplCon.SplitterDistance = 165
        '
        'BlkLst
        '
        Me.BlkLst.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BlkLst.FormattingEnabled = True
        Me.BlkLst.Location = New System.Drawing.Point(0, 0)
        Me.BlkLst.Name = "BlkLst"
        Me.BlkLst.Size = New System.Drawing.Size(165, 484)
        Me.BlkLst.Sorted = True
        '
        'PicBox
        '
        Me.PicBox.BackColor = System.Drawing.Color.White
        Me.PicBox.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PicBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PicBox.Location = New System.Drawing.Point(0, 0)
        Me.PicBox.Name = "PicBox"
        Me.PicBox.Size = New System.Drawing.Size(599, 484)
        Me.PicBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        '
        'TooStr
        '
        Me.TooStr.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.TooStr.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LabOne, Me.BufFac, Me.SepThr, Me.TbrExp, Me.SepTwo, Me.TbrCpy, Me.TbrSav, Me.SepOne, Me.TbrHlp})
        Me.TooStr.Location = New System.Drawing.Point(3, 0)
        Me.TooStr.Name = "TooStr"
        Me.TooStr.Padding = New System.Windows.Forms.Padding(0, 2, 0, 4)
        Me.TooStr.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.TooStr.Size = New System.Drawing.Size(768, 29)
        '
        'LabOne
        '
        Me.LabOne.Name = "LabOne"
        Me.LabOne.Size = New System.Drawing.Size(42, 20)
        Me.LabOne.Text = "Zoom:"
        '
        'BufFac
        '
        Me.BufFac.AutoSize = False
        Me.BufFac.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.BufFac.Name = "BufFac"
        Me.BufFac.Size = New System.Drawing.Size(51, 23)
        '
        'SepThr
        '
        Me.SepThr.Name = "SepThr"
        Me.SepThr.Size = New System.Drawing.Size(6, 23)
        '
        'TbrExp
        '
        Me.TbrExp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TbrExp.Image = Global.ZalvaVio.My.Resources.Resources.EXPORT_DK
        Me.TbrExp.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TbrExp.Name = "TbrExp"
        Me.TbrExp.Size = New System.Drawing.Size(23, 20)
        Me.TbrExp.Tag = "EXPORT"
        Me.TbrExp.Text = "Export to DWG"
        '
        'SepTwo
        '
        Me.SepTwo.Name = "SepTwo"
        Me.SepTwo.Size = New System.Drawing.Size(6, 23)
        '
        'TbrCpy
        '
        Me.TbrCpy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TbrCpy.Image = Global.ZalvaVio.My.Resources.Resources.COPY_DK
        Me.TbrCpy.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TbrCpy.Name = "TbrCpy"
        Me.TbrCpy.Size = New System.Drawing.Size(23, 20)
        Me.TbrCpy.Tag = "COPY"
        Me.TbrCpy.Text = "Copy to Clipboard"
        '
        'TbrSav
        '
        Me.TbrSav.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TbrSav.Image = Global.ZalvaVio.My.Resources.Resources.SAVE_DK
        Me.TbrSav.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TbrSav.Name = "TbrSav"
        Me.TbrSav.Size = New System.Drawing.Size(23, 20)
        Me.TbrSav.Tag = "SAVE"
        Me.TbrSav.Text = "Save Image File"
        '
        'SepOne
        '
        Me.SepOne.Name = "SepOne"
        Me.SepOne.Size = New System.Drawing.Size(6, 23)
        '
        'TbrHlp
        '
        Me.TbrHlp.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.TbrHlp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TbrHlp.Image = Global.ZalvaVio.My.Resources.Resources.HELP_DK
        Me.TbrHlp.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TbrHlp.Name = "TbrHlp"
        Me.TbrHlp.Size = New System.Drawing.Size(23, 20)
        Me.TbrHlp.Tag = "HELP"
        Me.TbrHlp.Text = "Show Help"
        '
        'BlkReview
        '
        Me.ClientSize = New System.Drawing.Size(774, 516)
        Me.Controls.Add(Me.SplCon)
        Me.Controls.Add(Me.TooStr)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "BlkReview"
        Me.Padding = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ZalvaVio Block Review"
        Me.SplCon.Panel1.ResumeLayout(False)
        Me.SplCon.Panel2.ResumeLayout(False)
        Me.SplCon.ResumeLayout(False)
        Me.TooStr.ResumeLayout(False)
        Me.TooStr.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents SplCon As SplitContainer
    Friend WithEvents TooStr As ToolStrip
    Friend WithEvents PicBox As PictureBox
    Friend WithEvents BlkLst As ListBox
    Friend WithEvents TbrHlp As ToolStripButton
    Friend WithEvents SepOne As ToolStripSeparator
    Friend WithEvents TbrExp As ToolStripButton
    Friend WithEvents TbrSav As ToolStripButton
    Friend WithEvents PrtDoc As System.Drawing.Printing.PrintDocument
    Friend WithEvents TbrCpy As ToolStripButton
    Friend WithEvents SepTwo As ToolStripSeparator
    Friend WithEvents LabOne As ToolStripLabel
    Friend WithEvents BufFac As ToolStripComboBox
    Friend WithEvents SepThr As ToolStripSeparator
End Class
