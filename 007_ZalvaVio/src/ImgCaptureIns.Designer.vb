<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ImgCaptureIns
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ImgCaptureIns))
        Me.UseLay = New System.Windows.Forms.ComboBox()
        Me.TarLLX = New System.Windows.Forms.TextBox()
        Me.TarLLY = New System.Windows.Forms.TextBox()
        Me.TarURY = New System.Windows.Forms.TextBox()
        Me.TarURX = New System.Windows.Forms.TextBox()
        Me.BtnLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.ShoHlp = New System.Windows.Forms.Button()
        Me.Cancel = New System.Windows.Forms.Button()
        Me.Accept = New System.Windows.Forms.Button()
        Me.PrmFrm = New System.Windows.Forms.GroupBox()
        Me.PrmLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.TarBar = New System.Windows.Forms.ToolStrip()
        Me.TarPik = New System.Windows.Forms.ToolStripButton()
        Me.TarExt = New System.Windows.Forms.ToolStripButton()
        Me.TarLim = New System.Windows.Forms.ToolStripButton()
        Me.TarObj = New System.Windows.Forms.ToolStripButton()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.VueHgt = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.VueWid = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ResRow = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ResCol = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.ResLLX = New System.Windows.Forms.TextBox()
        Me.ResLLY = New System.Windows.Forms.TextBox()
        Me.ResURX = New System.Windows.Forms.TextBox()
        Me.ResURY = New System.Windows.Forms.TextBox()
        Me.FrmPau = New System.Windows.Forms.CheckBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.ImgFmt = New System.Windows.Forms.ComboBox()
        Me.BtnLyo.SuspendLayout()
        Me.PrmFrm.SuspendLayout()
        Me.PrmLyo.SuspendLayout()
        Me.TarBar.SuspendLayout()
        Me.SuspendLayout()
        '
        'UseLay
        '
        Me.UseLay.Anchor = ((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right)
        Me.UseLay.FormattingEnabled = True
        Me.UseLay.Location = New System.Drawing.Point(83, 342)
        Me.UseLay.Name = "UseLay"
        Me.UseLay.Size = New System.Drawing.Size(147, 21)
        '
        'TarLLX
        '
        Me.TarLLX.Anchor = ((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right)
        Me.TarLLX.Location = New System.Drawing.Point(83, 82)
        Me.TarLLX.Name = "TarLLX"
        Me.TarLLX.Size = New System.Drawing.Size(147, 20)
        '
        'TarLLY
        '
        Me.TarLLY.Anchor = ((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right)
        Me.TarLLY.Location = New System.Drawing.Point(83, 108)
        Me.TarLLY.Name = "TarLLY"
        Me.TarLLY.Size = New System.Drawing.Size(147, 20)
        '
        'TarURY
        '
        Me.TarURY.Anchor = ((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right)
        Me.TarURY.Location = New System.Drawing.Point(83, 160)
        Me.TarURY.Name = "TarURY"
        Me.TarURY.Size = New System.Drawing.Size(147, 20)
        '
        'TarURX
        '
        Me.TarURX.Anchor = ((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right)
        Me.TarURX.Location = New System.Drawing.Point(83, 134)
        Me.TarURX.Name = "TarURX"
        Me.TarURX.Size = New System.Drawing.Size(147, 20)
        '
        'BtnLyo
        '
        Me.BtnLyo.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.BtnLyo.ColumnCount = 3
        Me.BtnLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.BtnLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.BtnLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.BtnLyo.Controls.Add(Me.ShoHlp, 2, 0)
        Me.BtnLyo.Controls.Add(Me.Cancel, 1, 0)
        Me.BtnLyo.Controls.Add(Me.Accept, 0, 0)
        Me.BtnLyo.Location = New System.Drawing.Point(26, 431)
        Me.BtnLyo.Name = "BtnLyo"
        Me.BtnLyo.RowCount = 1
        Me.BtnLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.BtnLyo.Size = New System.Drawing.Size(221, 30)
        '
        'ShoHlp
        '
        Me.ShoHlp.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ShoHlp.Location = New System.Drawing.Point(149, 3)
        Me.ShoHlp.Name = "ShoHlp"
        Me.ShoHlp.Size = New System.Drawing.Size(69, 24)
        Me.ShoHlp.Text = "Help ..."
        '
        'Cancel
        '
        Me.Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Cancel.Location = New System.Drawing.Point(76, 3)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(67, 24)
        Me.Cancel.Text = "Cancel"
        '
        'Accept
        '
        Me.Accept.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Accept.Location = New System.Drawing.Point(3, 3)
        Me.Accept.Name = "Accept"
        Me.Accept.Size = New System.Drawing.Size(67, 24)
        Me.Accept.Text = "OK"
        '
        'PrmFrm
        '
        Me.PrmFrm.Controls.Add(Me.PrmLyo)
        Me.PrmFrm.Location = New System.Drawing.Point(6, 6)
        Me.PrmFrm.Name = "PrmFrm"
        Me.PrmFrm.Size = New System.Drawing.Size(263, 416)
        Me.PrmFrm.Text = "Parameters"
        '
        'PrmLyo
        '
        Me.PrmLyo.AutoSize = True
        Me.PrmLyo.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.PrmLyo.ColumnCount = 3
        Me.PrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.PrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.PrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.PrmLyo.Controls.Add(Me.TarBar, 2, 3)
        Me.PrmLyo.Controls.Add(Me.Label6, 0, 1)
        Me.PrmLyo.Controls.Add(Me.VueHgt, 1, 1)
        Me.PrmLyo.Controls.Add(Me.Label3, 0, 2)
        Me.PrmLyo.Controls.Add(Me.TarURY, 1, 6)
        Me.PrmLyo.Controls.Add(Me.VueWid, 1, 2)
        Me.PrmLyo.Controls.Add(Me.TarLLY, 1, 4)
        Me.PrmLyo.Controls.Add(Me.TarURX, 1, 5)
        Me.PrmLyo.Controls.Add(Me.Label4, 0, 3)
        Me.PrmLyo.Controls.Add(Me.Label5, 0, 4)
        Me.PrmLyo.Controls.Add(Me.TarLLX, 1, 3)
        Me.PrmLyo.Controls.Add(Me.Label7, 0, 5)
        Me.PrmLyo.Controls.Add(Me.Label8, 0, 6)
        Me.PrmLyo.Controls.Add(Me.Label1, 0, 7)
        Me.PrmLyo.Controls.Add(Me.ResRow, 1, 7)
        Me.PrmLyo.Controls.Add(Me.Label2, 0, 8)
        Me.PrmLyo.Controls.Add(Me.ResCol, 1, 8)
        Me.PrmLyo.Controls.Add(Me.Label10, 0, 9)
        Me.PrmLyo.Controls.Add(Me.Label11, 0, 10)
        Me.PrmLyo.Controls.Add(Me.Label12, 0, 11)
        Me.PrmLyo.Controls.Add(Me.Label13, 0, 12)
        Me.PrmLyo.Controls.Add(Me.ResLLX, 1, 9)
        Me.PrmLyo.Controls.Add(Me.ResLLY, 1, 10)
        Me.PrmLyo.Controls.Add(Me.ResURX, 1, 11)
        Me.PrmLyo.Controls.Add(Me.ResURY, 1, 12)
        Me.PrmLyo.Controls.Add(Me.FrmPau, 1, 14)
        Me.PrmLyo.Controls.Add(Me.UseLay, 1, 13)
        Me.PrmLyo.Controls.Add(Me.Label9, 0, 13)
        Me.PrmLyo.Controls.Add(Me.Label14, 0, 0)
        Me.PrmLyo.Controls.Add(Me.ImgFmt, 1, 0)
        Me.PrmLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PrmLyo.Location = New System.Drawing.Point(3, 16)
        Me.PrmLyo.Name = "PrmLyo"
        Me.PrmLyo.RowCount = 16
        Me.PrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.PrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.PrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.PrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.PrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.PrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.PrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.PrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.PrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.PrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.PrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.PrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.PrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.PrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.PrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.PrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.PrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.PrmLyo.Size = New System.Drawing.Size(257, 397)
        '
        'TarBar
        '
        Me.TarBar.Dock = System.Windows.Forms.DockStyle.None
        Me.TarBar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.TarBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TarPik, Me.TarExt, Me.TarLim, Me.TarObj})
        Me.TarBar.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.VerticalStackWithOverflow
        Me.TarBar.Location = New System.Drawing.Point(233, 79)
        Me.TarBar.Name = "TarBar"
        Me.TarBar.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.PrmLyo.SetRowSpan(Me.TarBar, 4)
        Me.TarBar.Size = New System.Drawing.Size(24, 94)
        '
        'TarPik
        '
        Me.TarPik.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TarPik.Image = CType(resources.GetObject("TarPik.Image"), System.Drawing.Image)
        Me.TarPik.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TarPik.Name = "TarPik"
        Me.TarPik.Size = New System.Drawing.Size(22, 20)
        Me.TarPik.Text = "Pick Target Window"
        '
        'TarExt
        '
        Me.TarExt.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TarExt.Image = CType(resources.GetObject("TarExt.Image"), System.Drawing.Image)
        Me.TarExt.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TarExt.Name = "TarExt"
        Me.TarExt.Size = New System.Drawing.Size(22, 20)
        Me.TarExt.Text = "Use Extents"
        '
        'TarLim
        '
        Me.TarLim.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TarLim.Image = CType(resources.GetObject("TarLim.Image"), System.Drawing.Image)
        Me.TarLim.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TarLim.Name = "TarLim"
        Me.TarLim.Size = New System.Drawing.Size(22, 20)
        Me.TarLim.Text = "Use Limits"
        '
        'TarObj
        '
        Me.TarObj.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TarObj.Image = CType(resources.GetObject("TarObj.Image"), System.Drawing.Image)
        Me.TarObj.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.TarObj.Name = "TarObj"
        Me.TarObj.Size = New System.Drawing.Size(22, 20)
        Me.TarObj.Text = "Use Object Extents"
        '
        'Label6
        '
        Me.Label6.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(10, 33)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(67, 13)
        Me.Label6.Text = "View Height:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'VueHgt
        '
        Me.VueHgt.Anchor = ((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right)
        Me.VueHgt.Location = New System.Drawing.Point(83, 30)
        Me.VueHgt.Name = "VueHgt"
        Me.VueHgt.ReadOnly = True
        Me.VueHgt.Size = New System.Drawing.Size(147, 20)
        '
        'Label3
        '
        Me.Label3.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(13, 59)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(64, 13)
        Me.Label3.Text = "View Width:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'VueWid
        '
        Me.VueWid.Anchor = ((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right)
        Me.VueWid.Location = New System.Drawing.Point(83, 56)
        Me.VueWid.Name = "VueWid"
        Me.VueWid.ReadOnly = True
        Me.VueWid.Size = New System.Drawing.Size(147, 20)
        '
        'Label4
        '
        Me.Label4.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(14, 85)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(63, 13)
        Me.Label4.Text = "Target LLX:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(14, 111)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(63, 13)
        Me.Label5.Text = "Target LLY:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(10, 137)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(67, 13)
        Me.Label7.Text = "Target URX:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label8
        '
        Me.Label8.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(10, 163)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(67, 13)
        Me.Label8.Text = "Target URY:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(7, 189)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(70, 13)
        Me.Label1.Text = "Result Rows:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ResRow
        '
        Me.ResRow.Anchor = ((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right)
        Me.ResRow.Location = New System.Drawing.Point(83, 186)
        Me.ResRow.Name = "ResRow"
        Me.ResRow.ReadOnly = True
        Me.ResRow.Size = New System.Drawing.Size(147, 20)
        '
        'Label2
        '
        Me.Label2.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(14, 215)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(63, 13)
        Me.Label2.Text = "Result Cols:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ResCol
        '
        Me.ResCol.Anchor = ((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right)
        Me.ResCol.Location = New System.Drawing.Point(83, 212)
        Me.ResCol.Name = "ResCol"
        Me.ResCol.ReadOnly = True
        Me.ResCol.Size = New System.Drawing.Size(147, 20)
        '
        'Label10
        '
        Me.Label10.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(15, 241)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(62, 13)
        Me.Label10.Text = "Result LLX:"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label11
        '
        Me.Label11.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(15, 267)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(62, 13)
        Me.Label11.Text = "Result LLY:"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label12
        '
        Me.Label12.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(11, 293)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(66, 13)
        Me.Label12.Text = "Result URX:"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label13
        '
        Me.Label13.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(11, 319)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(66, 13)
        Me.Label13.Text = "Result URY:"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ResLLX
        '
        Me.ResLLX.Anchor = ((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right)
        Me.ResLLX.Location = New System.Drawing.Point(83, 238)
        Me.ResLLX.Name = "ResLLX"
        Me.ResLLX.ReadOnly = True
        Me.ResLLX.Size = New System.Drawing.Size(147, 20)
        '
        'ResLLY
        '
        Me.ResLLY.Anchor = ((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right)
        Me.ResLLY.Location = New System.Drawing.Point(83, 264)
        Me.ResLLY.Name = "ResLLY"
        Me.ResLLY.ReadOnly = True
        Me.ResLLY.Size = New System.Drawing.Size(147, 20)
        '
        'ResURX
        '
        Me.ResURX.Anchor = ((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right)
        Me.ResURX.Location = New System.Drawing.Point(83, 290)
        Me.ResURX.Name = "ResURX"
        Me.ResURX.ReadOnly = True
        Me.ResURX.Size = New System.Drawing.Size(147, 20)
        '
        'ResURY
        '
        Me.ResURY.Anchor = ((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right)
        Me.ResURY.Location = New System.Drawing.Point(83, 316)
        Me.ResURY.Name = "ResURY"
        Me.ResURY.ReadOnly = True
        Me.ResURY.Size = New System.Drawing.Size(147, 20)
        '
        'FrmPau
        '
        Me.FrmPau.AutoSize = True
        Me.PrmLyo.SetColumnSpan(Me.FrmPau, 2)
        Me.FrmPau.Location = New System.Drawing.Point(83, 369)
        Me.FrmPau.Name = "FrmPau"
        Me.FrmPau.Size = New System.Drawing.Size(144, 18)
        Me.FrmPau.Text = "Pause Between Frames"
        '
        'Label9
        '
        Me.Label9.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(12, 346)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(65, 13)
        Me.Label9.Text = "Insert Layer:"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label14
        '
        Me.Label14.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(3, 7)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(74, 13)
        Me.Label14.Text = "Image Format:"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ImgFmt
        '
        Me.ImgFmt.Anchor = ((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right)
        Me.ImgFmt.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ImgFmt.FormattingEnabled = True
        Me.ImgFmt.Items.AddRange(New Object() {"BMP", "JPG", "PNG", "TIF"})
        Me.ImgFmt.Location = New System.Drawing.Point(83, 3)
        Me.ImgFmt.Name = "ImgFmt"
        Me.ImgFmt.Size = New System.Drawing.Size(147, 21)
        '
        'ImgCaptureIns
        '
        Me.AcceptButton = Me.Accept
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel
        Me.ClientSize = New System.Drawing.Size(275, 467)
        Me.Controls.Add(Me.BtnLyo)
        Me.Controls.Add(Me.PrmFrm)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ImgCaptureIns"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ZalvaVio Capture & Insert"
        Me.BtnLyo.ResumeLayout(False)
        Me.PrmFrm.ResumeLayout(False)
        Me.PrmFrm.PerformLayout()
        Me.PrmLyo.ResumeLayout(False)
        Me.PrmLyo.PerformLayout()
        Me.TarBar.ResumeLayout(False)
        Me.TarBar.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents UseLay As ComboBox
    Friend WithEvents TarLLX As TextBox
    Friend WithEvents TarLLY As TextBox
    Friend WithEvents TarURY As TextBox
    Friend WithEvents TarURX As TextBox
    Friend WithEvents BtnLyo As TableLayoutPanel
    Friend WithEvents ShoHlp As Button
    Friend WithEvents Cancel As Button
    Friend WithEvents Accept As Button
    Friend WithEvents PrmFrm As GroupBox
    Friend WithEvents PrmLyo As TableLayoutPanel
    Friend WithEvents Label6 As Label
    Friend WithEvents VueHgt As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents VueWid As TextBox
    Friend WithEvents TarBar As ToolStrip
    Friend WithEvents TarPik As ToolStripButton
    Friend WithEvents TarExt As ToolStripButton
    Friend WithEvents Label4 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents TarLim As ToolStripButton
    Friend WithEvents Label9 As Label
    Friend WithEvents TarObj As ToolStripButton
    Friend WithEvents Label1 As Label
    Friend WithEvents ResRow As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents ResCol As TextBox
    Friend WithEvents Label10 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents Label13 As Label
    Friend WithEvents ResLLX As TextBox
    Friend WithEvents ResLLY As TextBox
    Friend WithEvents ResURX As TextBox
    Friend WithEvents ResURY As TextBox
    Friend WithEvents FrmPau As CheckBox
    Friend WithEvents Label14 As Label
    Friend WithEvents ImgFmt As ComboBox
End Class
