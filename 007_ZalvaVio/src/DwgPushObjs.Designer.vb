<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DwgPushObjs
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DwgPushObjs))
        Me.ObjTre = New System.Windows.Forms.TreeView()
        Me.TreImg = New System.Windows.Forms.ImageList(Me.components)
        Me.SplCon = New System.Windows.Forms.SplitContainer()
        Me.ObjFrm = New System.Windows.Forms.GroupBox()
        Me.ObjPan = New System.Windows.Forms.Panel()
        Me.DwgLst = New ZalvaVio.CtlDwgProc()
        Me.OptFrm = New System.Windows.Forms.GroupBox()
        Me.OptPan = New System.Windows.Forms.Panel()
        Me.DwgBak = New System.Windows.Forms.CheckBox()
        Me.PreDat = New System.Windows.Forms.CheckBox()
        Me.PrcFrm = New System.Windows.Forms.GroupBox()
        Me.PrcLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.ProLbl = New System.Windows.Forms.Label()
        Me.ShoHlp = New System.Windows.Forms.Button()
        Me.StartStop = New System.Windows.Forms.Button()
        Me.ProBar = New System.Windows.Forms.ProgressBar()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.SplCon.Panel1.SuspendLayout()
        Me.SplCon.Panel2.SuspendLayout()
        Me.SplCon.SuspendLayout()
        Me.ObjFrm.SuspendLayout()
        Me.ObjPan.SuspendLayout()
        Me.OptFrm.SuspendLayout()
        Me.OptPan.SuspendLayout()
        Me.PrcFrm.SuspendLayout()
        Me.PrcLyo.SuspendLayout()
        Me.SuspendLayout()
        '
        'ObjTre
        '
        Me.ObjTre.CheckBoxes = True
        Me.ObjTre.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ObjTre.Location = New System.Drawing.Point(0, 0)
        Me.ObjTre.Name = "ObjTre"
        Me.ObjTre.Size = New System.Drawing.Size(157, 409)
        '
        'TreImg
        '
        Me.TreImg.ImageStream = CType(resources.GetObject("TreImg.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.TreImg.TransparentColor = System.Drawing.Color.White
        Me.TreImg.Images.SetKeyName(0, "TopNod")
        Me.TreImg.Images.SetKeyName(1, "AcdBlocks.bmp")
        Me.TreImg.Images.SetKeyName(2, "AcdDimStyles.bmp")
        Me.TreImg.Images.SetKeyName(3, "AcdLayerFilters.bmp")
        Me.TreImg.Images.SetKeyName(4, "AcdLay")
        Me.TreImg.Images.SetKeyName(5, "AcdLayouts.bmp")
        Me.TreImg.Images.SetKeyName(6, "AcdLtypes.bmp")
        Me.TreImg.Images.SetKeyName(7, "AcdMleaderStyles.bmp")
        Me.TreImg.Images.SetKeyName(8, "AcdTableStyles.bmp")
        Me.TreImg.Images.SetKeyName(9, "AcdTextStyles.bmp")
        Me.TreImg.Images.SetKeyName(10, "AcdUcs")
        Me.TreImg.Images.SetKeyName(11, "AcdViews.bmp")
        Me.TreImg.Images.SetKeyName(12, "AcdXrf")
        '
        'SplCon
        '
        Me.SplCon.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplCon.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplCon.Location = New System.Drawing.Point(6, 6)
        Me.SplCon.Name = "SplCon"
        '
        'SplCon.Panel1
        '
        Me.SplCon.Panel1.Controls.Add(Me.ObjFrm)
        '
        'SplCon.Panel2
        '
        Me.SplCon.Panel2.Controls.Add(Me.DwgLst)
        Me.SplCon.Panel2.Controls.Add(Me.OptFrm)
        Me.SplCon.Panel2.Controls.Add(Me.PrcFrm)
        Me.SplCon.Size = New System.Drawing.Size(618, 438)
        Me.SplCon.SplitterDistance = 173
        Me.SplCon.SplitterWidth = 6
        '
        'ObjFrm
        '
        Me.ObjFrm.Controls.Add(Me.ObjPan)
        Me.ObjFrm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ObjFrm.Location = New System.Drawing.Point(0, 0)
        Me.ObjFrm.Name = "ObjFrm"
        Me.ObjFrm.Padding = New System.Windows.Forms.Padding(6)
        Me.ObjFrm.Size = New System.Drawing.Size(173, 438)
        Me.ObjFrm.Text = "Process Objects"
        '
        'ObjPan
        '
        Me.ObjPan.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ObjPan.Controls.Add(Me.ObjTre)
        Me.ObjPan.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ObjPan.Location = New System.Drawing.Point(6, 19)
        Me.ObjPan.Name = "ObjPan"
        Me.ObjPan.Size = New System.Drawing.Size(161, 413)
        '
        'DwgLst
        '
        Me.DwgLst.AutoSize = True
        Me.DwgLst.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DwgLst.Location = New System.Drawing.Point(0, 0)
        Me.DwgLst.Name = "DwgLst"
        Me.DwgLst.Size = New System.Drawing.Size(439, 340)
        '
        'OptFrm
        '
        Me.OptFrm.AutoSize = True
        Me.OptFrm.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.OptFrm.BackColor = System.Drawing.SystemColors.Control
        Me.OptFrm.Controls.Add(Me.OptPan)
        Me.OptFrm.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.OptFrm.Location = New System.Drawing.Point(0, 340)
        Me.OptFrm.Name = "OptFrm"
        Me.OptFrm.Padding = New System.Windows.Forms.Padding(3, 3, 3, 6)
        Me.OptFrm.Size = New System.Drawing.Size(439, 49)
        Me.OptFrm.Text = "Process Options"
        '
        'OptPan
        '
        Me.OptPan.AutoSize = True
        Me.OptPan.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.OptPan.Controls.Add(Me.DwgBak)
        Me.OptPan.Controls.Add(Me.PreDat)
        Me.OptPan.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OptPan.Location = New System.Drawing.Point(3, 16)
        Me.OptPan.Margin = New System.Windows.Forms.Padding(0)
        Me.OptPan.Name = "OptPan"
        Me.OptPan.Size = New System.Drawing.Size(433, 27)
        '
        'DwgBak
        '
        Me.DwgBak.AutoSize = True
        Me.DwgBak.Location = New System.Drawing.Point(6, 6)
        Me.DwgBak.Name = "DwgBak"
        Me.DwgBak.Size = New System.Drawing.Size(150, 18)
        Me.DwgBak.Text = "Backup Existing Drawing"
        '
        'PreDat
        '
        Me.PreDat.AutoSize = True
        Me.PreDat.Location = New System.Drawing.Point(156, 6)
        Me.PreDat.Name = "PreDat"
        Me.PreDat.Size = New System.Drawing.Size(147, 18)
        Me.PreDat.Text = "Preserve File Date/Time"
        '
        'PrcFrm
        '
        Me.PrcFrm.AutoSize = True
        Me.PrcFrm.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.PrcFrm.BackColor = System.Drawing.SystemColors.Control
        Me.PrcFrm.Controls.Add(Me.PrcLyo)
        Me.PrcFrm.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PrcFrm.Location = New System.Drawing.Point(0, 389)
        Me.PrcFrm.Name = "PrcFrm"
        Me.PrcFrm.Padding = New System.Windows.Forms.Padding(3, 3, 3, 6)
        Me.PrcFrm.Size = New System.Drawing.Size(439, 49)
        Me.PrcFrm.Text = "Process Control"
        '
        'PrcLyo
        '
        Me.PrcLyo.AutoSize = True
        Me.PrcLyo.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.PrcLyo.ColumnCount = 5
        Me.PrcLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 45.0!))
        Me.PrcLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.PrcLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.PrcLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.PrcLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.PrcLyo.Controls.Add(Me.ProLbl, 0, 0)
        Me.PrcLyo.Controls.Add(Me.ShoHlp, 4, 0)
        Me.PrcLyo.Controls.Add(Me.StartStop, 3, 0)
        Me.PrcLyo.Controls.Add(Me.ProBar, 1, 0)
        Me.PrcLyo.Controls.Add(Me.Label2, 2, 0)
        Me.PrcLyo.Dock = System.Windows.Forms.DockStyle.Top
        Me.PrcLyo.Location = New System.Drawing.Point(3, 16)
        Me.PrcLyo.Name = "PrcLyo"
        Me.PrcLyo.RowCount = 1
        Me.PrcLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.PrcLyo.Size = New System.Drawing.Size(433, 27)
        '
        'ProLbl
        '
        Me.ProLbl.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProLbl.BackColor = System.Drawing.SystemColors.Control
        Me.ProLbl.Location = New System.Drawing.Point(3, 6)
        Me.ProLbl.Margin = New System.Windows.Forms.Padding(3, 6, 3, 0)
        Me.ProLbl.Name = "ProLbl"
        Me.ProLbl.Size = New System.Drawing.Size(39, 12)
        Me.ProLbl.Text = "0%"
        Me.ProLbl.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ShoHlp
        '
        Me.ShoHlp.BackColor = System.Drawing.SystemColors.Control
        Me.ShoHlp.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ShoHlp.Location = New System.Drawing.Point(370, 0)
        Me.ShoHlp.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.ShoHlp.Name = "ShoHlp"
        Me.ShoHlp.Size = New System.Drawing.Size(60, 24)
        Me.ShoHlp.Text = "Help"
        '
        'StartStop
        '
        Me.StartStop.BackColor = System.Drawing.SystemColors.Control
        Me.StartStop.Dock = System.Windows.Forms.DockStyle.Fill
        Me.StartStop.Location = New System.Drawing.Point(304, 0)
        Me.StartStop.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.StartStop.Name = "StartStop"
        Me.StartStop.Size = New System.Drawing.Size(60, 24)
        Me.StartStop.Text = "&Start"
        '
        'ProBar
        '
        Me.ProBar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProBar.Location = New System.Drawing.Point(48, 6)
        Me.ProBar.Margin = New System.Windows.Forms.Padding(3, 6, 3, 3)
        Me.ProBar.Name = "ProBar"
        Me.ProBar.Size = New System.Drawing.Size(193, 12)
        '
        'Label2
        '
        Me.Label2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Location = New System.Drawing.Point(247, 6)
        Me.Label2.Margin = New System.Windows.Forms.Padding(3, 6, 3, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(51, 13)
        Me.Label2.Text = "Complete"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DwgPushObjs
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(630, 450)
        Me.Controls.Add(Me.SplCon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(640, 315)
        Me.Name = "DwgPushObjs"
        Me.Padding = New System.Windows.Forms.Padding(6)
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ZalvaVio Drawing Push Objects"
        Me.SplCon.Panel1.ResumeLayout(False)
        Me.SplCon.Panel2.ResumeLayout(False)
        Me.SplCon.Panel2.PerformLayout()
        Me.SplCon.ResumeLayout(False)
        Me.ObjFrm.ResumeLayout(False)
        Me.ObjPan.ResumeLayout(False)
        Me.OptFrm.ResumeLayout(False)
        Me.OptFrm.PerformLayout()
        Me.OptPan.ResumeLayout(False)
        Me.OptPan.PerformLayout()
        Me.PrcFrm.ResumeLayout(False)
        Me.PrcFrm.PerformLayout()
        Me.PrcLyo.ResumeLayout(False)
        Me.PrcLyo.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ObjTre As TreeView
    Friend WithEvents TreImg As ImageList
    Friend WithEvents SplCon As SplitContainer
    Friend WithEvents ObjPan As Panel
    Friend WithEvents DwgLst As CtlDwgProc
    Friend WithEvents ObjFrm As GroupBox
    Public WithEvents PrcFrm As GroupBox
    Friend WithEvents PrcLyo As TableLayoutPanel
    Public WithEvents ProLbl As Label
    Public WithEvents ShoHlp As Button
    Public WithEvents StartStop As Button
    Friend WithEvents ProBar As ProgressBar
    Public WithEvents Label2 As Label
    Public WithEvents OptFrm As GroupBox
    Friend WithEvents OptPan As Panel
    Friend WithEvents DwgBak As CheckBox
    Friend WithEvents PreDat As CheckBox
End Class
