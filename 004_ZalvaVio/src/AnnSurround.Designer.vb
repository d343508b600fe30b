<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AnnSurround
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AnnSurround))
        Me.GeoFrm = New System.Windows.Forms.GroupBox()
        Me.OptLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.GrpRes = New System.Windows.Forms.CheckBox()
        Me.BufDis = New System.Windows.Forms.NumericUpDown()
        Me.FilLab = New System.Windows.Forms.Label()
        Me.PlnLbl = New System.Windows.Forms.Label()
        Me.BufLbl = New System.Windows.Forms.Label()
        Me.ColLbl = New System.Windows.Forms.Label()
        Me.ColTxt = New System.Windows.Forms.TextBox()
        Me.ColSel = New System.Windows.Forms.Button()
        Me.LayLbl = New System.Windows.Forms.Label()
        Me.LayLst = New System.Windows.Forms.ComboBox()
        Me.FilRad = New System.Windows.Forms.NumericUpDown()
        Me.PlnWid = New System.Windows.Forms.NumericUpDown()
        Me.BtnLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.Accept = New System.Windows.Forms.Button()
        Me.Cancel = New System.Windows.Forms.Button()
        Me.ShoHlp = New System.Windows.Forms.Button()
        Me.FrmLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.LftLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.TypFrm = New System.Windows.Forms.GroupBox()
        Me.TypLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.EllSur = New System.Windows.Forms.RadioButton()
        Me.CirSur = New System.Windows.Forms.RadioButton()
        Me.RndSha = New System.Windows.Forms.RadioButton()
        Me.SqrSha = New System.Windows.Forms.RadioButton()
        Me.BasRec = New System.Windows.Forms.RadioButton()
        Me.PreLbl = New System.Windows.Forms.Label()
        Me.PrePic = New System.Windows.Forms.PictureBox()
        Me.RgtLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.IntFrm = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.IntTog = New System.Windows.Forms.CheckBox()
        Me.IntPik = New System.Windows.Forms.Button()
        Me.IntCol = New System.Windows.Forms.TextBox()
        Me.IntLst = New System.Windows.Forms.ComboBox()
        Me.IntLb2 = New System.Windows.Forms.Label()
        Me.IntLb1 = New System.Windows.Forms.Label()
        Me.IntWip = New System.Windows.Forms.CheckBox()
        Me.ImgLst = New System.Windows.Forms.ImageList(Me.components)
        Me.GeoFrm.SuspendLayout()
        Me.OptLyo.SuspendLayout()
        Me.BtnLyo.SuspendLayout()
        Me.FrmLyo.SuspendLayout()
        Me.LftLyo.SuspendLayout()
        Me.TypFrm.SuspendLayout()
        Me.TypLyo.SuspendLayout()
        Me.RgtLyo.SuspendLayout()
        Me.IntFrm.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'GeoFrm
        '
        Me.GeoFrm.AutoSize = True
        Me.GeoFrm.Controls.Add(Me.OptLyo)
        Me.GeoFrm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GeoFrm.Location = New System.Drawing.Point(3, 3)
        Me.GeoFrm.Name = "GeoFrm"
        Me.GeoFrm.Padding = New System.Windows.Forms.Padding(6, 3, 6, 6)
        Me.GeoFrm.Size = New System.Drawing.Size(272, 164)
        Me.GeoFrm.Text = "Geometry"
        '
        'OptLyo
        '
        Me.OptLyo.AutoSize = True
        Me.OptLyo.ColumnCount = 3
        Me.OptLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.OptLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.OptLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.OptLyo.Controls.Add(Me.GrpRes, 1, 5)
        Me.OptLyo.Controls.Add(Me.BufDis, 1, 0)
        Me.OptLyo.Controls.Add(Me.FilLab, 0, 2)
        Me.OptLyo.Controls.Add(Me.PlnLbl, 0, 1)
        Me.OptLyo.Controls.Add(Me.BufLbl, 0, 0)
        Me.OptLyo.Controls.Add(Me.ColLbl, 0, 3)
        Me.OptLyo.Controls.Add(Me.ColTxt, 1, 3)
        Me.OptLyo.Controls.Add(Me.ColSel, 2, 3)
        Me.OptLyo.Controls.Add(Me.LayLbl, 0, 4)
        Me.OptLyo.Controls.Add(Me.LayLst, 1, 4)
        Me.OptLyo.Controls.Add(Me.FilRad, 1, 2)
        Me.OptLyo.Controls.Add(Me.PlnWid, 1, 1)
        Me.OptLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OptLyo.Location = New System.Drawing.Point(6, 16)
        Me.OptLyo.Name = "OptLyo"
        Me.OptLyo.RowCount = 6
        Me.OptLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.OptLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.OptLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.OptLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.OptLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.OptLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.OptLyo.Size = New System.Drawing.Size(260, 142)
        '
        'GrpRes
        '
        Me.GrpRes.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.GrpRes.AutoSize = True
        Me.GrpRes.Location = New System.Drawing.Point(92, 123)
        Me.GrpRes.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.GrpRes.Name = "GrpRes"
        Me.GrpRes.Size = New System.Drawing.Size(95, 17)
        Me.GrpRes.Text = "Bind Geometry"
        '
        'BufDis
        '
        Me.BufDis.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BufDis.DecimalPlaces = 4
        Me.BufDis.Increment = New Decimal(New Integer() {5, 0, 0, 131072})
        Me.BufDis.Location = New System.Drawing.Point(92, 2)
        Me.BufDis.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.BufDis.Name = "BufDis"
        Me.BufDis.Size = New System.Drawing.Size(133, 20)
        Me.BufDis.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'FilLab
        '
        Me.FilLab.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.FilLab.AutoSize = True
        Me.FilLab.Location = New System.Drawing.Point(19, 53)
        Me.FilLab.Name = "FilLab"
        Me.FilLab.Size = New System.Drawing.Size(67, 13)
        Me.FilLab.Text = "Fillet Radius:"
        Me.FilLab.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PlnLbl
        '
        Me.PlnLbl.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.PlnLbl.AutoSize = True
        Me.PlnLbl.Location = New System.Drawing.Point(9, 29)
        Me.PlnLbl.Name = "PlnLbl"
        Me.PlnLbl.Size = New System.Drawing.Size(77, 13)
        Me.PlnLbl.Text = "Polyline Width:"
        Me.PlnLbl.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'BufLbl
        '
        Me.BufLbl.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.BufLbl.AutoSize = True
        Me.BufLbl.Location = New System.Drawing.Point(3, 5)
        Me.BufLbl.Name = "BufLbl"
        Me.BufLbl.Size = New System.Drawing.Size(83, 13)
        Me.BufLbl.Text = "Buffer Distance:"
        Me.BufLbl.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ColLbl
        '
        Me.ColLbl.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.ColLbl.AutoSize = True
        Me.ColLbl.Location = New System.Drawing.Point(24, 77)
        Me.ColLbl.Name = "ColLbl"
        Me.ColLbl.Size = New System.Drawing.Size(62, 13)
        Me.ColLbl.Text = "Draw Color:"
        Me.ColLbl.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ColTxt
        '
        Me.ColTxt.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ColTxt.Location = New System.Drawing.Point(92, 74)
        Me.ColTxt.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.ColTxt.Name = "ColTxt"
        Me.ColTxt.Size = New System.Drawing.Size(133, 20)
        '
        'ColSel
        '
        Me.ColSel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.ColSel.Location = New System.Drawing.Point(231, 74)
        Me.ColSel.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.ColSel.Name = "ColSel"
        Me.ColSel.Size = New System.Drawing.Size(26, 20)
        Me.ColSel.Text = "..."
        '
        'LayLbl
        '
        Me.LayLbl.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.LayLbl.AutoSize = True
        Me.LayLbl.Location = New System.Drawing.Point(19, 102)
        Me.LayLbl.Name = "LayLbl"
        Me.LayLbl.Size = New System.Drawing.Size(67, 13)
        Me.LayLbl.Text = "Layer Name:"
        Me.LayLbl.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LayLst
        '
        Me.LayLst.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LayLst.FormattingEnabled = True
        Me.LayLst.Location = New System.Drawing.Point(92, 98)
        Me.LayLst.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.LayLst.Name = "LayLst"
        Me.LayLst.Size = New System.Drawing.Size(133, 21)
        '
        'FilRad
        '
        Me.FilRad.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FilRad.DecimalPlaces = 4
        Me.FilRad.Increment = New Decimal(New Integer() {5, 0, 0, 131072})
        Me.FilRad.Location = New System.Drawing.Point(92, 50)
        Me.FilRad.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.FilRad.Name = "FilRad"
        Me.FilRad.Size = New System.Drawing.Size(133, 20)
        Me.FilRad.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'PlnWid
        '
        Me.PlnWid.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PlnWid.DecimalPlaces = 4
        Me.PlnWid.Increment = New Decimal(New Integer() {5, 0, 0, 131072})
        Me.PlnWid.Location = New System.Drawing.Point(92, 26)
        Me.PlnWid.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.PlnWid.Name = "PlnWid"
        Me.PlnWid.Size = New System.Drawing.Size(133, 20)
        Me.PlnWid.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'BtnLyo
        '
        Me.BtnLyo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.BtnLyo.ColumnCount = 3
        Me.FrmLyo.SetColumnSpan(Me.BtnLyo, 2)
        Me.BtnLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.BtnLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.BtnLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.BtnLyo.Controls.Add(Me.Accept, 0, 0)
        Me.BtnLyo.Controls.Add(Me.Cancel, 1, 0)
        Me.BtnLyo.Controls.Add(Me.ShoHlp, 2, 0)
        Me.BtnLyo.Location = New System.Drawing.Point(111, 270)
        Me.BtnLyo.Name = "BtnLyo"
        Me.BtnLyo.RowCount = 1
        Me.BtnLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.BtnLyo.Size = New System.Drawing.Size(205, 32)
        '
        'Accept
        '
        Me.Accept.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Accept.Location = New System.Drawing.Point(3, 3)
        Me.Accept.Name = "Accept"
        Me.Accept.Size = New System.Drawing.Size(62, 26)
        Me.Accept.Text = "OK"
        '
        'Cancel
        '
        Me.Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Cancel.Location = New System.Drawing.Point(71, 3)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(62, 26)
        Me.Cancel.Text = "Cancel"
        '
        'ShoHlp
        '
        Me.ShoHlp.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ShoHlp.Location = New System.Drawing.Point(139, 3)
        Me.ShoHlp.Name = "ShoHlp"
        Me.ShoHlp.Size = New System.Drawing.Size(63, 26)
        Me.ShoHlp.Text = "Help"
        '
        'FrmLyo
        '
        Me.FrmLyo.AutoSize = True
        Me.FrmLyo.ColumnCount = 2
        Me.FrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.FrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.FrmLyo.Controls.Add(Me.LftLyo, 0, 0)
        Me.FrmLyo.Controls.Add(Me.BtnLyo, 0, 1)
        Me.FrmLyo.Controls.Add(Me.RgtLyo, 1, 0)
        Me.FrmLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FrmLyo.Location = New System.Drawing.Point(3, 3)
        Me.FrmLyo.Name = "FrmLyo"
        Me.FrmLyo.RowCount = 2
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.FrmLyo.Size = New System.Drawing.Size(428, 305)
        '
        'LftLyo
        '
        Me.LftLyo.AutoSize = True
        Me.LftLyo.ColumnCount = 1
        Me.LftLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.LftLyo.Controls.Add(Me.TypFrm, 0, 0)
        Me.LftLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LftLyo.Location = New System.Drawing.Point(3, 3)
        Me.LftLyo.Name = "LftLyo"
        Me.LftLyo.RowCount = 3
        Me.LftLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.LftLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.LftLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.LftLyo.Size = New System.Drawing.Size(138, 261)
        '
        'TypFrm
        '
        Me.TypFrm.AutoSize = True
        Me.TypFrm.Controls.Add(Me.TypLyo)
        Me.TypFrm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TypFrm.Location = New System.Drawing.Point(3, 3)
        Me.TypFrm.Name = "TypFrm"
        Me.TypFrm.Size = New System.Drawing.Size(132, 239)
        Me.TypFrm.Text = "Type"
        '
        'TypLyo
        '
        Me.TypLyo.AutoSize = True
        Me.TypLyo.ColumnCount = 1
        Me.TypLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TypLyo.Controls.Add(Me.EllSur, 0, 4)
        Me.TypLyo.Controls.Add(Me.CirSur, 0, 3)
        Me.TypLyo.Controls.Add(Me.RndSha, 0, 2)
        Me.TypLyo.Controls.Add(Me.SqrSha, 0, 1)
        Me.TypLyo.Controls.Add(Me.BasRec, 0, 0)
        Me.TypLyo.Controls.Add(Me.PreLbl, 0, 5)
        Me.TypLyo.Controls.Add(Me.PrePic, 0, 6)
        Me.TypLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TypLyo.Location = New System.Drawing.Point(3, 16)
        Me.TypLyo.Name = "TypLyo"
        Me.TypLyo.RowCount = 7
        Me.TypLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TypLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TypLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TypLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TypLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TypLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TypLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TypLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TypLyo.Size = New System.Drawing.Size(126, 220)
        '
        'EllSur
        '
        Me.EllSur.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.EllSur.AutoSize = True
        Me.EllSur.Location = New System.Drawing.Point(3, 86)
        Me.EllSur.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.EllSur.Name = "EllSur"
        Me.EllSur.Size = New System.Drawing.Size(63, 16)
        Me.EllSur.Text = "Elliptical"
        '
        'CirSur
        '
        Me.CirSur.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.CirSur.AutoSize = True
        Me.CirSur.Location = New System.Drawing.Point(3, 65)
        Me.CirSur.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.CirSur.Name = "CirSur"
        Me.CirSur.Size = New System.Drawing.Size(60, 17)
        Me.CirSur.Text = "Circular"
        '
        'RndSha
        '
        Me.RndSha.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.RndSha.AutoSize = True
        Me.RndSha.Location = New System.Drawing.Point(3, 44)
        Me.RndSha.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.RndSha.Name = "RndSha"
        Me.RndSha.Size = New System.Drawing.Size(111, 17)
        Me.RndSha.Text = "Rounded Shadow"
        '
        'SqrSha
        '
        Me.SqrSha.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.SqrSha.AutoSize = True
        Me.SqrSha.Location = New System.Drawing.Point(3, 23)
        Me.SqrSha.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.SqrSha.Name = "SqrSha"
        Me.SqrSha.Size = New System.Drawing.Size(107, 17)
        Me.SqrSha.Text = "Squared Shadow"
        '
        'BasRec
        '
        Me.BasRec.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.BasRec.AutoSize = True
        Me.BasRec.Location = New System.Drawing.Point(3, 2)
        Me.BasRec.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.BasRec.Name = "BasRec"
        Me.BasRec.Size = New System.Drawing.Size(103, 17)
        Me.BasRec.Text = "Basic Rectangle"
        '
        'PreLbl
        '
        Me.PreLbl.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.PreLbl.AutoSize = True
        Me.PreLbl.Location = New System.Drawing.Point(3, 107)
        Me.PreLbl.Margin = New System.Windows.Forms.Padding(3)
        Me.PreLbl.Name = "PreLbl"
        Me.PreLbl.Size = New System.Drawing.Size(48, 13)
        Me.PreLbl.Text = "Preview:"
        '
        'PrePic
        '
        Me.PrePic.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PrePic.Location = New System.Drawing.Point(3, 127)
        Me.PrePic.Name = "PrePic"
        Me.PrePic.Size = New System.Drawing.Size(120, 90)
        Me.PrePic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'RgtLyo
        '
        Me.RgtLyo.AutoSize = True
        Me.RgtLyo.ColumnCount = 1
        Me.RgtLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.RgtLyo.Controls.Add(Me.IntFrm, 0, 1)
        Me.RgtLyo.Controls.Add(Me.GeoFrm, 0, 0)
        Me.RgtLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RgtLyo.Location = New System.Drawing.Point(147, 3)
        Me.RgtLyo.Name = "RgtLyo"
        Me.RgtLyo.RowCount = 3
        Me.RgtLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.RgtLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.RgtLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.RgtLyo.Size = New System.Drawing.Size(278, 261)
        '
        'IntFrm
        '
        Me.IntFrm.AutoSize = True
        Me.IntFrm.Controls.Add(Me.TableLayoutPanel2)
        Me.IntFrm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.IntFrm.Location = New System.Drawing.Point(3, 173)
        Me.IntFrm.Name = "IntFrm"
        Me.IntFrm.Size = New System.Drawing.Size(272, 89)
        Me.IntFrm.Text = "Interior:"
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.AutoSize = True
        Me.TableLayoutPanel2.ColumnCount = 3
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.Controls.Add(Me.IntTog, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.IntPik, 2, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.IntCol, 1, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.IntLst, 1, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.IntLb2, 0, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.IntLb1, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.IntWip, 1, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(3, 16)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 3
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(266, 70)
        '
        'IntTog
        '
        Me.IntTog.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.IntTog.AutoSize = True
        Me.IntTog.Location = New System.Drawing.Point(3, 2)
        Me.IntTog.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.IntTog.Name = "IntTog"
        Me.IntTog.Size = New System.Drawing.Size(73, 17)
        Me.IntTog.Text = "Fill Interior"
        '
        'IntPik
        '
        Me.IntPik.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.IntPik.Location = New System.Drawing.Point(237, 23)
        Me.IntPik.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.IntPik.Name = "IntPik"
        Me.IntPik.Size = New System.Drawing.Size(26, 20)
        Me.IntPik.Text = "..."
        '
        'IntCol
        '
        Me.IntCol.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IntCol.Location = New System.Drawing.Point(82, 23)
        Me.IntCol.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.IntCol.Name = "IntCol"
        Me.IntCol.Size = New System.Drawing.Size(149, 20)
        '
        'IntLst
        '
        Me.IntLst.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IntLst.FormattingEnabled = True
        Me.IntLst.Location = New System.Drawing.Point(82, 47)
        Me.IntLst.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.IntLst.Name = "IntLst"
        Me.IntLst.Size = New System.Drawing.Size(149, 21)
        '
        'IntLb2
        '
        Me.IntLb2.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.IntLb2.AutoSize = True
        Me.IntLb2.Location = New System.Drawing.Point(9, 51)
        Me.IntLb2.Name = "IntLb2"
        Me.IntLb2.Size = New System.Drawing.Size(67, 13)
        Me.IntLb2.Text = "Layer Name:"
        Me.IntLb2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'IntLb1
        '
        Me.IntLb1.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.IntLb1.AutoSize = True
        Me.IntLb1.Location = New System.Drawing.Point(14, 26)
        Me.IntLb1.Name = "IntLb1"
        Me.IntLb1.Size = New System.Drawing.Size(62, 13)
        Me.IntLb1.Text = "Draw Color:"
        Me.IntLb1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'IntWip
        '
        Me.IntWip.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.IntWip.AutoSize = True
        Me.IntWip.Location = New System.Drawing.Point(82, 2)
        Me.IntWip.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.IntWip.Name = "IntWip"
        Me.IntWip.Size = New System.Drawing.Size(88, 17)
        Me.IntWip.Text = "Use Wipeout"
        '
        'ImgLst
        '
        Me.ImgLst.ImageStream = CType(resources.GetObject("ImgLst.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImgLst.TransparentColor = System.Drawing.Color.Transparent
        Me.ImgLst.Images.SetKeyName(0, "SURR-CIR")
        Me.ImgLst.Images.SetKeyName(1, "SURR-ELL")
        Me.ImgLst.Images.SetKeyName(2, "SURR-REC")
        Me.ImgLst.Images.SetKeyName(3, "SURR-RND")
        Me.ImgLst.Images.SetKeyName(4, "SURR-SQR")
        '
        'AnnSurround
        '
        Me.AcceptButton = Me.Accept
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CancelButton = Me.Cancel
        Me.ClientSize = New System.Drawing.Size(434, 311)
        Me.Controls.Add(Me.FrmLyo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AnnSurround"
        Me.Padding = New System.Windows.Forms.Padding(3)
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ZalvaVio Annotation Surround"
        Me.GeoFrm.ResumeLayout(False)
        Me.GeoFrm.PerformLayout()
        Me.OptLyo.ResumeLayout(False)
        Me.OptLyo.PerformLayout()
        Me.BtnLyo.ResumeLayout(False)
        Me.FrmLyo.ResumeLayout(False)
        Me.FrmLyo.PerformLayout()
        Me.LftLyo.ResumeLayout(False)
        Me.LftLyo.PerformLayout()
        Me.TypFrm.ResumeLayout(False)
        Me.TypFrm.PerformLayout()
        Me.TypLyo.ResumeLayout(False)
        Me.TypLyo.PerformLayout()
        Me.RgtLyo.ResumeLayout(False)
        Me.RgtLyo.PerformLayout()
        Me.IntFrm.ResumeLayout(False)
        Me.IntFrm.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Public WithEvents GeoFrm As System.Windows.Forms.GroupBox
    Friend WithEvents OptLyo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents BtnLyo As System.Windows.Forms.TableLayoutPanel
    Public WithEvents Accept As System.Windows.Forms.Button
    Public WithEvents Cancel As System.Windows.Forms.Button
    Public WithEvents ShoHlp As System.Windows.Forms.Button
    Friend WithEvents FrmLyo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents BufLbl As System.Windows.Forms.Label
    Friend WithEvents PlnLbl As System.Windows.Forms.Label
    Friend WithEvents FilLab As System.Windows.Forms.Label
    Friend WithEvents ImgLst As System.Windows.Forms.ImageList
    Friend WithEvents ColLbl As System.Windows.Forms.Label
    Friend WithEvents ColTxt As System.Windows.Forms.TextBox
    Friend WithEvents ColSel As System.Windows.Forms.Button
    Friend WithEvents LayLbl As System.Windows.Forms.Label
    Friend WithEvents LayLst As System.Windows.Forms.ComboBox
    Friend WithEvents BufDis As System.Windows.Forms.NumericUpDown
    Friend WithEvents FilRad As System.Windows.Forms.NumericUpDown
    Friend WithEvents PlnWid As System.Windows.Forms.NumericUpDown
    Friend WithEvents TypFrm As System.Windows.Forms.GroupBox
    Friend WithEvents TypLyo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents EllSur As System.Windows.Forms.RadioButton
    Friend WithEvents CirSur As System.Windows.Forms.RadioButton
    Friend WithEvents RndSha As System.Windows.Forms.RadioButton
    Friend WithEvents SqrSha As System.Windows.Forms.RadioButton
    Friend WithEvents BasRec As System.Windows.Forms.RadioButton
    Friend WithEvents PreLbl As System.Windows.Forms.Label
    Friend WithEvents PrePic As System.Windows.Forms.PictureBox
    Friend WithEvents GrpRes As System.Windows.Forms.CheckBox
    Friend WithEvents IntFrm As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents IntTog As System.Windows.Forms.CheckBox
    Friend WithEvents LftLyo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents RgtLyo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents IntPik As System.Windows.Forms.Button
    Friend WithEvents IntCol As System.Windows.Forms.TextBox
    Friend WithEvents IntLst As System.Windows.Forms.ComboBox
    Friend WithEvents IntLb2 As System.Windows.Forms.Label
    Friend WithEvents IntLb1 As System.Windows.Forms.Label
    Friend WithEvents IntWip As System.Windows.Forms.CheckBox
End Class
