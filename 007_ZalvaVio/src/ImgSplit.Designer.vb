Imports DotNetSupp

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ImgSplit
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
        Me.PreImg = New System.Windows.Forms.PictureBox()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.FilOpn = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.RowPop = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripLabel2 = New System.Windows.Forms.ToolStripLabel()
        Me.ColPop = New System.Windows.Forms.ToolStripComboBox()
        Me.AppSpl = New System.Windows.Forms.ToolStripButton()
        Me.MainLayout = New System.Windows.Forms.TableLayoutPanel()
        Me.ButtonLayout = New System.Windows.Forms.TableLayoutPanel()
        Me.Help = New System.Windows.Forms.Button()
        Me.Cancel = New System.Windows.Forms.Button()
        Me.Accept = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.SplLst = New System.Windows.Forms.ListBox()
        Me.ToolStrip2 = New System.Windows.Forms.ToolStrip()
        Me.ValInc = New System.Windows.Forms.ToolStripButton()
        Me.ValDec = New System.Windows.Forms.ToolStripButton()
        Me.ValDel = New System.Windows.Forms.ToolStripButton()
        Me.PreFrm = New System.Windows.Forms.GroupBox()
        Me.ToolStrip1.SuspendLayout()
        Me.MainLayout.SuspendLayout()
        Me.ButtonLayout.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.ToolStrip2.SuspendLayout()
        Me.PreFrm.SuspendLayout()
        Me.SuspendLayout()
        '
        'PreImg
        '
        Me.PreImg.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PreImg.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PreImg.Location = New System.Drawing.Point(9, 19)
        Me.PreImg.Name = "PreImg"
        Me.PreImg.Size = New System.Drawing.Size(670, 615)
        Me.PreImg.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        '
        'ToolStrip1
        '
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FilOpn, Me.ToolStripSeparator1, Me.ToolStripLabel1, Me.RowPop, Me.ToolStripLabel2, Me.ColPop, Me.AppSpl})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Padding = New System.Windows.Forms.Padding(0)
        Me.ToolStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ToolStrip1.Size = New System.Drawing.Size(787, 25)
        '
        'FilOpn
        '
        Me.FilOpn.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.FilOpn.Image = Global.ZalvaVio.My.Resources.Resources.OPEN_DK
        Me.FilOpn.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.FilOpn.Name = "FilOpn"
        Me.FilOpn.Size = New System.Drawing.Size(23, 22)
        Me.FilOpn.Tag = "OPEN"
        Me.FilOpn.Text = "Open ..."
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(20, 22)
        Me.ToolStripLabel1.Text = " R:"
        '
        'RowPop
        '
        Me.RowPop.AutoSize = False
        Me.RowPop.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.RowPop.Name = "RowPop"
        Me.RowPop.Size = New System.Drawing.Size(48, 23)
        '
        'ToolStripLabel2
        '
        Me.ToolStripLabel2.Name = "ToolStripLabel2"
        Me.ToolStripLabel2.Size = New System.Drawing.Size(21, 22)
        Me.ToolStripLabel2.Text = " C:"
        '
        'ColPop
        '
        Me.ColPop.AutoSize = False
        Me.ColPop.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ColPop.Name = "ColPop"
        Me.ColPop.Size = New System.Drawing.Size(48, 23)
        '
        'AppSpl
        '
        Me.AppSpl.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.AppSpl.Image = Global.ZalvaVio.My.Resources.Resources.ACCEPT_DK
        Me.AppSpl.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.AppSpl.Name = "AppSpl"
        Me.AppSpl.Size = New System.Drawing.Size(23, 22)
        Me.AppSpl.Tag = "ACCEPT"
        Me.AppSpl.Text = "Layout Split"
        '
        'MainLayout
        '
        Me.MainLayout.ColumnCount = 2
        Me.MainLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.MainLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 93.0!))
        Me.MainLayout.Controls.Add(Me.ButtonLayout, 0, 1)
        Me.MainLayout.Controls.Add(Me.GroupBox1, 1, 0)
        Me.MainLayout.Controls.Add(Me.PreFrm, 0, 0)
        Me.MainLayout.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainLayout.Location = New System.Drawing.Point(0, 25)
        Me.MainLayout.Name = "MainLayout"
        Me.MainLayout.RowCount = 2
        Me.MainLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.MainLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 39.0!))
        Me.MainLayout.Size = New System.Drawing.Size(787, 688)
        '
        'ButtonLayout
        '
        Me.ButtonLayout.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.ButtonLayout.ColumnCount = 3
        Me.MainLayout.SetColumnSpan(Me.ButtonLayout, 2)
        Me.ButtonLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.ButtonLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.ButtonLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.ButtonLayout.Controls.Add(Me.Help, 2, 0)
        Me.ButtonLayout.Controls.Add(Me.Cancel, 1, 0)
        Me.ButtonLayout.Controls.Add(Me.Accept, 0, 0)
        Me.ButtonLayout.Location = New System.Drawing.Point(236, 652)
        Me.ButtonLayout.Name = "ButtonLayout"
        Me.ButtonLayout.RowCount = 1
        Me.ButtonLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.ButtonLayout.Size = New System.Drawing.Size(314, 33)
        '
        'Help
        '
        Me.Help.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Help.Location = New System.Drawing.Point(211, 3)
        Me.Help.Name = "Help"
        Me.Help.Size = New System.Drawing.Size(100, 27)
        Me.Help.Text = "Help ..."
        '
        'Cancel
        '
        Me.Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Cancel.Location = New System.Drawing.Point(107, 3)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(98, 27)
        Me.Cancel.Text = "Cancel"
        '
        'Accept
        '
        Me.Accept.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Accept.Location = New System.Drawing.Point(3, 3)
        Me.Accept.Name = "Accept"
        Me.Accept.Size = New System.Drawing.Size(98, 27)
        Me.Accept.Text = "OK"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.SplLst)
        Me.GroupBox1.Controls.Add(Me.ToolStrip2)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.Location = New System.Drawing.Point(697, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(9, 6, 9, 9)
        Me.GroupBox1.Size = New System.Drawing.Size(87, 643)
        Me.GroupBox1.Text = "Split Data"
        '
        'SplLst
        '
        Me.SplLst.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplLst.FormattingEnabled = True
        Me.SplLst.Location = New System.Drawing.Point(9, 44)
        Me.SplLst.Name = "SplLst"
        Me.SplLst.Size = New System.Drawing.Size(69, 590)
        Me.SplLst.Sorted = True
        '
        'ToolStrip2
        '
        Me.ToolStrip2.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ValInc, Me.ValDec, Me.ValDel})
        Me.ToolStrip2.Location = New System.Drawing.Point(9, 19)
        Me.ToolStrip2.Name = "ToolStrip2"
        Me.ToolStrip2.Padding = New System.Windows.Forms.Padding(0)
        Me.ToolStrip2.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ToolStrip2.Size = New System.Drawing.Size(69, 25)
        '
        'ValInc
        '
        Me.ValInc.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ValInc.Image = Global.ZalvaVio.My.Resources.Resources.PLUS_DK
        Me.ValInc.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.ValInc.Name = "ValInc"
        Me.ValInc.Size = New System.Drawing.Size(23, 22)
        Me.ValInc.Tag = "PLUS"
        Me.ValInc.Text = "Increase"
        '
        'ValDec
        '
        Me.ValDec.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ValDec.Image = Global.ZalvaVio.My.Resources.Resources.MINUS_DK
        Me.ValDec.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.ValDec.Name = "ValDec"
        Me.ValDec.Size = New System.Drawing.Size(23, 22)
        Me.ValDec.Text = "Decrease"
        '
        'ValDel
        '
        Me.ValDel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ValDel.Image = Global.ZalvaVio.My.Resources.Resources.DELETE_DK
        Me.ValDel.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.ValDel.Name = "ValDel"
        Me.ValDel.Size = New System.Drawing.Size(23, 22)
        Me.ValDel.Tag = "DELETE"
        Me.ValDel.Text = "Delete"
        '
        'PreFrm
        '
        Me.PreFrm.Controls.Add(Me.PreImg)
        Me.PreFrm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PreFrm.Location = New System.Drawing.Point(3, 3)
        Me.PreFrm.Name = "PreFrm"
        Me.PreFrm.Padding = New System.Windows.Forms.Padding(9, 6, 9, 9)
        Me.PreFrm.Size = New System.Drawing.Size(688, 643)
        Me.PreFrm.Text = "Results"
        '
        'ImgSplit
        '
        Me.AcceptButton = Me.Accept
        Me.CancelButton = Me.Cancel
        Me.ClientSize = New System.Drawing.Size(787, 713)
        Me.Controls.Add(Me.MainLayout)
        Me.Controls.Add(Me.ToolStrip1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ImgSplit"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ZalvaVio Image Split"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.MainLayout.ResumeLayout(False)
        Me.ButtonLayout.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ToolStrip2.ResumeLayout(False)
        Me.ToolStrip2.PerformLayout()
        Me.PreFrm.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Private WithEvents PreImg As PictureBox
    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents FilOpn As ToolStripButton
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents ToolStripLabel1 As ToolStripLabel
    Friend WithEvents RowPop As ToolStripComboBox
    Friend WithEvents ToolStripLabel2 As ToolStripLabel
    Friend WithEvents ColPop As ToolStripComboBox
    Friend WithEvents MainLayout As TableLayoutPanel
    Friend WithEvents ButtonLayout As TableLayoutPanel
    Friend WithEvents Help As Button
    Friend WithEvents Cancel As Button
    Friend WithEvents Accept As Button
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents PreFrm As GroupBox
    Friend WithEvents AppSpl As ToolStripButton
    Friend WithEvents SplLst As ListBox
    Friend WithEvents ToolStrip2 As ToolStrip
    Friend WithEvents ValInc As ToolStripButton
    Friend WithEvents ValDec As ToolStripButton
    Friend WithEvents ValDel As ToolStripButton
End Class
