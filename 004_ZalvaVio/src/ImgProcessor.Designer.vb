<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ImgProcessor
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
        Me.SclVal = New System.Windows.Forms.TextBox()
        Me.RotVal = New System.Windows.Forms.TextBox()
        Me.SclWid = New System.Windows.Forms.TextBox()
        Me.SclHgt = New System.Windows.Forms.TextBox()
        Me.RotApp = New System.Windows.Forms.CheckBox()
        Me.SclApp = New System.Windows.Forms.CheckBox()
        Me.SclOne = New System.Windows.Forms.Label()
        Me.StartStop = New System.Windows.Forms.Button()
        Me.Frame6 = New System.Windows.Forms.GroupBox()
        Me.ProLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.ProLbl = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ProBar = New System.Windows.Forms.ProgressBar()
        Me.SclTwo = New System.Windows.Forms.Label()
        Me.BakImg = New System.Windows.Forms.CheckBox()
        Me.SclFrm = New System.Windows.Forms.GroupBox()
        Me.SclLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.SclAbs = New System.Windows.Forms.RadioButton()
        Me.SclRel = New System.Windows.Forms.RadioButton()
        Me.RenFil = New System.Windows.Forms.CheckBox()
        Me.RotLbl = New System.Windows.Forms.Label()
        Me.CnvFrm = New System.Windows.Forms.GroupBox()
        Me.CnvLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.ConApp = New System.Windows.Forms.CheckBox()
        Me.ConPNG = New System.Windows.Forms.RadioButton()
        Me.ConJPG = New System.Windows.Forms.RadioButton()
        Me.ConTIF = New System.Windows.Forms.RadioButton()
        Me.ConBMP = New System.Windows.Forms.RadioButton()
        Me.PrcLst = New System.Windows.Forms.ListBox()
        Me.PrcAdd = New System.Windows.Forms.Button()
        Me.ProFrm = New System.Windows.Forms.GroupBox()
        Me.PrcLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.PrcClr = New System.Windows.Forms.Button()
        Me.RotFrm = New System.Windows.Forms.GroupBox()
        Me.RotLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.ShoHlp = New System.Windows.Forms.Button()
        Me.ColFrm = New System.Windows.Forms.GroupBox()
        Me.ColLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.RgtLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.ColNon = New System.Windows.Forms.RadioButton()
        Me.ColGra = New System.Windows.Forms.RadioButton()
        Me.ColInv = New System.Windows.Forms.RadioButton()
        Me.Frame6.SuspendLayout()
        Me.ProLyo.SuspendLayout()
        Me.SclFrm.SuspendLayout()
        Me.SclLyo.SuspendLayout()
        Me.CnvFrm.SuspendLayout()
        Me.CnvLyo.SuspendLayout()
        Me.ProFrm.SuspendLayout()
        Me.PrcLyo.SuspendLayout()
        Me.RotFrm.SuspendLayout()
        Me.RotLyo.SuspendLayout()
        Me.ColFrm.SuspendLayout()
        Me.ColLyo.SuspendLayout()
        Me.RgtLyo.SuspendLayout()
        Me.SuspendLayout()
        '
        'SclVal
        '
        Me.SclVal.AcceptsReturn = True
        Me.SclVal.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SclVal.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.SclVal.Location = New System.Drawing.Point(30, 39)
        Me.SclVal.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.SclVal.MaxLength = 0
        Me.SclVal.Name = "SclVal"
        Me.SclVal.Size = New System.Drawing.Size(55, 20)
        Me.SclVal.Text = "1.0"
        Me.SclVal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'RotVal
        '
        Me.RotVal.AcceptsReturn = True
        Me.RotVal.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.RotVal.Location = New System.Drawing.Point(23, 35)
        Me.RotVal.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.RotVal.MaxLength = 0
        Me.RotVal.Name = "RotVal"
        Me.RotVal.Size = New System.Drawing.Size(62, 20)
        Me.RotVal.Text = "0.0"
        '
        'SclWid
        '
        Me.SclWid.AcceptsReturn = True
        Me.SclWid.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SclWid.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.SclWid.Location = New System.Drawing.Point(30, 102)
        Me.SclWid.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.SclWid.MaxLength = 0
        Me.SclWid.Name = "SclWid"
        Me.SclWid.Size = New System.Drawing.Size(55, 20)
        Me.SclWid.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'SclHgt
        '
        Me.SclHgt.AcceptsReturn = True
        Me.SclHgt.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SclHgt.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.SclHgt.Location = New System.Drawing.Point(30, 80)
        Me.SclHgt.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.SclHgt.MaxLength = 0
        Me.SclHgt.Name = "SclHgt"
        Me.SclHgt.Size = New System.Drawing.Size(55, 20)
        Me.SclHgt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'RotApp
        '
        Me.RotApp.AutoSize = True
        Me.RotLyo.SetColumnSpan(Me.RotApp, 2)
        Me.RotApp.Location = New System.Drawing.Point(3, 1)
        Me.RotApp.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.RotApp.Name = "RotApp"
        Me.RotApp.Size = New System.Drawing.Size(52, 17)
        Me.RotApp.Text = "Apply"
        '
        'SclApp
        '
        Me.SclApp.AutoSize = True
        Me.SclLyo.SetColumnSpan(Me.SclApp, 2)
        Me.SclApp.Location = New System.Drawing.Point(3, 1)
        Me.SclApp.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.SclApp.Name = "SclApp"
        Me.SclApp.Size = New System.Drawing.Size(52, 17)
        Me.SclApp.Text = "Apply"
        '
        'SclOne
        '
        Me.SclOne.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.SclOne.AutoSize = True
        Me.SclOne.Location = New System.Drawing.Point(6, 83)
        Me.SclOne.Name = "SclOne"
        Me.SclOne.Size = New System.Drawing.Size(18, 13)
        Me.SclOne.Text = "H:"
        Me.SclOne.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'StartStop
        '
        Me.StartStop.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.StartStop.Location = New System.Drawing.Point(226, 1)
        Me.StartStop.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.StartStop.Name = "StartStop"
        Me.StartStop.Size = New System.Drawing.Size(94, 23)
        Me.StartStop.Text = "Start"
        '
        'Frame6
        '
        Me.Frame6.AutoSize = True
        Me.Frame6.Controls.Add(Me.ProLyo)
        Me.Frame6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Frame6.Location = New System.Drawing.Point(3, 494)
        Me.Frame6.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.Frame6.Name = "Frame6"
        Me.Frame6.Size = New System.Drawing.Size(217, 37)
        Me.Frame6.Text = "Status"
        '
        'ProLyo
        '
        Me.ProLyo.AutoSize = True
        Me.ProLyo.ColumnCount = 3
        Me.ProLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.ProLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.ProLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.ProLyo.Controls.Add(Me.ProLbl, 0, 0)
        Me.ProLyo.Controls.Add(Me.Label2, 2, 0)
        Me.ProLyo.Controls.Add(Me.ProBar, 1, 0)
        Me.ProLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ProLyo.Location = New System.Drawing.Point(3, 16)
        Me.ProLyo.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.ProLyo.Name = "ProLyo"
        Me.ProLyo.RowCount = 1
        Me.ProLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.ProLyo.Size = New System.Drawing.Size(211, 18)
        '
        'ProLbl
        '
        Me.ProLbl.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.ProLbl.AutoSize = True
        Me.ProLbl.Location = New System.Drawing.Point(3, 2)
        Me.ProLbl.Name = "ProLbl"
        Me.ProLbl.Size = New System.Drawing.Size(21, 13)
        Me.ProLbl.Text = "0%"
        Me.ProLbl.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label2
        '
        Me.Label2.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(157, 2)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(51, 13)
        Me.Label2.Text = "Complete"
        '
        'ProBar
        '
        Me.ProBar.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProBar.Location = New System.Drawing.Point(30, 3)
        Me.ProBar.Name = "ProBar"
        Me.ProBar.Size = New System.Drawing.Size(121, 12)
        '
        'SclTwo
        '
        Me.SclTwo.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.SclTwo.AutoSize = True
        Me.SclTwo.Location = New System.Drawing.Point(3, 105)
        Me.SclTwo.Name = "SclTwo"
        Me.SclTwo.Size = New System.Drawing.Size(21, 13)
        Me.SclTwo.Text = "W:"
        Me.SclTwo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'BakImg
        '
        Me.BakImg.AutoSize = True
        Me.BakImg.Checked = True
        Me.BakImg.CheckState = System.Windows.Forms.CheckState.Checked
        Me.BakImg.Location = New System.Drawing.Point(3, 535)
        Me.BakImg.Name = "BakImg"
        Me.BakImg.Size = New System.Drawing.Size(211, 17)
        Me.BakImg.Text = "Backup Existing File Before Overwriting"
        '
        'SclFrm
        '
        Me.SclFrm.AutoSize = True
        Me.SclFrm.Controls.Add(Me.SclLyo)
        Me.SclFrm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SclFrm.Location = New System.Drawing.Point(226, 51)
        Me.SclFrm.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.SclFrm.Name = "SclFrm"
        Me.SclFrm.Size = New System.Drawing.Size(94, 161)
        Me.SclFrm.Text = "Scale"
        '
        'SclLyo
        '
        Me.SclLyo.AutoSize = True
        Me.SclLyo.ColumnCount = 2
        Me.SclLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.SclLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.SclLyo.Controls.Add(Me.SclApp, 0, 0)
        Me.SclLyo.Controls.Add(Me.RenFil, 0, 6)
        Me.SclLyo.Controls.Add(Me.SclRel, 0, 1)
        Me.SclLyo.Controls.Add(Me.SclWid, 1, 5)
        Me.SclLyo.Controls.Add(Me.SclHgt, 1, 4)
        Me.SclLyo.Controls.Add(Me.SclTwo, 0, 5)
        Me.SclLyo.Controls.Add(Me.SclAbs, 0, 3)
        Me.SclLyo.Controls.Add(Me.SclVal, 1, 2)
        Me.SclLyo.Controls.Add(Me.SclOne, 0, 4)
        Me.SclLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SclLyo.Location = New System.Drawing.Point(3, 16)
        Me.SclLyo.Name = "SclLyo"
        Me.SclLyo.RowCount = 8
        Me.SclLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.SclLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.SclLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.SclLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.SclLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.SclLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.SclLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.SclLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.SclLyo.Size = New System.Drawing.Size(88, 142)
        '
        'SclAbs
        '
        Me.SclAbs.AutoSize = True
        Me.SclLyo.SetColumnSpan(Me.SclAbs, 2)
        Me.SclAbs.Location = New System.Drawing.Point(3, 61)
        Me.SclAbs.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.SclAbs.Name = "SclAbs"
        Me.SclAbs.Size = New System.Drawing.Size(66, 17)
        Me.SclAbs.Text = "Absolute"
        '
        'SclRel
        '
        Me.SclRel.AutoSize = True
        Me.SclRel.Checked = True
        Me.SclLyo.SetColumnSpan(Me.SclRel, 2)
        Me.SclRel.Location = New System.Drawing.Point(3, 20)
        Me.SclRel.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.SclRel.Name = "SclRel"
        Me.SclRel.Size = New System.Drawing.Size(64, 17)
        Me.SclRel.Text = "Relative"
        '
        'RenFil
        '
        Me.RenFil.AutoSize = True
        Me.SclLyo.SetColumnSpan(Me.RenFil, 2)
        Me.RenFil.Location = New System.Drawing.Point(3, 124)
        Me.RenFil.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.RenFil.Name = "RenFil"
        Me.RenFil.Size = New System.Drawing.Size(66, 17)
        Me.RenFil.Text = "Rename"
        '
        'RotLbl
        '
        Me.RotLbl.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.RotLbl.AutoSize = True
        Me.RotLyo.SetColumnSpan(Me.RotLbl, 2)
        Me.RotLbl.Location = New System.Drawing.Point(3, 20)
        Me.RotLbl.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.RotLbl.Name = "RotLbl"
        Me.RotLbl.Size = New System.Drawing.Size(34, 13)
        Me.RotLbl.Text = "Value"
        '
        'CnvFrm
        '
        Me.CnvFrm.AutoSize = True
        Me.CnvFrm.Controls.Add(Me.CnvLyo)
        Me.CnvFrm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CnvFrm.Location = New System.Drawing.Point(226, 369)
        Me.CnvFrm.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.CnvFrm.Name = "CnvFrm"
        Me.CnvFrm.Size = New System.Drawing.Size(94, 114)
        Me.CnvFrm.Text = "Convert"
        '
        'CnvLyo
        '
        Me.CnvLyo.AutoSize = True
        Me.CnvLyo.ColumnCount = 2
        Me.CnvLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.CnvLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.CnvLyo.Controls.Add(Me.ConPNG, 1, 1)
        Me.CnvLyo.Controls.Add(Me.ConApp, 0, 0)
        Me.CnvLyo.Controls.Add(Me.ConJPG, 1, 4)
        Me.CnvLyo.Controls.Add(Me.ConTIF, 1, 2)
        Me.CnvLyo.Controls.Add(Me.ConBMP, 1, 3)
        Me.CnvLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CnvLyo.Location = New System.Drawing.Point(3, 16)
        Me.CnvLyo.Name = "CnvLyo"
        Me.CnvLyo.RowCount = 5
        Me.CnvLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.CnvLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.CnvLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.CnvLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.CnvLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.CnvLyo.Size = New System.Drawing.Size(88, 95)
        '
        'ConApp
        '
        Me.ConApp.AutoSize = True
        Me.CnvLyo.SetColumnSpan(Me.ConApp, 2)
        Me.ConApp.Location = New System.Drawing.Point(3, 1)
        Me.ConApp.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.ConApp.Name = "ConApp"
        Me.ConApp.Size = New System.Drawing.Size(52, 17)
        Me.ConApp.Text = "Apply"
        '
        'ConPNG
        '
        Me.ConPNG.AutoSize = True
        Me.ConPNG.Checked = True
        Me.ConPNG.Location = New System.Drawing.Point(23, 20)
        Me.ConPNG.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.ConPNG.Name = "ConPNG"
        Me.ConPNG.Size = New System.Drawing.Size(48, 17)
        Me.ConPNG.Text = "PNG"
        '
        'ConJPG
        '
        Me.ConJPG.AutoSize = True
        Me.ConJPG.Location = New System.Drawing.Point(23, 77)
        Me.ConJPG.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.ConJPG.Name = "ConJPG"
        Me.ConJPG.Size = New System.Drawing.Size(45, 17)
        Me.ConJPG.Text = "JPG"
        '
        'ConTIF
        '
        Me.ConTIF.AutoSize = True
        Me.ConTIF.Location = New System.Drawing.Point(23, 39)
        Me.ConTIF.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.ConTIF.Name = "ConTIF"
        Me.ConTIF.Size = New System.Drawing.Size(41, 17)
        Me.ConTIF.Text = "TIF"
        '
        'ConBMP
        '
        Me.ConBMP.AutoSize = True
        Me.ConBMP.Location = New System.Drawing.Point(23, 58)
        Me.ConBMP.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.ConBMP.Name = "ConBMP"
        Me.ConBMP.Size = New System.Drawing.Size(48, 17)
        Me.ConBMP.Text = "BMP"
        '
        'PrcLst
        '
        Me.PrcLyo.SetColumnSpan(Me.PrcLst, 2)
        Me.PrcLst.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PrcLst.Location = New System.Drawing.Point(3, 3)
        Me.PrcLst.Name = "PrcLst"
        Me.PrcLst.Size = New System.Drawing.Size(205, 437)
        '
        'PrcAdd
        '
        Me.PrcAdd.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PrcAdd.AutoSize = True
        Me.PrcAdd.Location = New System.Drawing.Point(3, 446)
        Me.PrcAdd.Name = "PrcAdd"
        Me.PrcAdd.Size = New System.Drawing.Size(99, 23)
        Me.PrcAdd.Text = "Add Files ..."
        '
        'ProFrm
        '
        Me.ProFrm.AutoSize = True
        Me.ProFrm.Controls.Add(Me.PrcLyo)
        Me.ProFrm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ProFrm.Location = New System.Drawing.Point(3, 1)
        Me.ProFrm.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.ProFrm.Name = "ProFrm"
        Me.RgtLyo.SetRowSpan(Me.ProFrm, 7)
        Me.ProFrm.Size = New System.Drawing.Size(217, 491)
        Me.ProFrm.Text = "Process Files"
        '
        'PrcLyo
        '
        Me.PrcLyo.AutoSize = True
        Me.PrcLyo.ColumnCount = 2
        Me.PrcLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.PrcLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.PrcLyo.Controls.Add(Me.PrcClr, 1, 1)
        Me.PrcLyo.Controls.Add(Me.PrcLst, 0, 0)
        Me.PrcLyo.Controls.Add(Me.PrcAdd, 0, 1)
        Me.PrcLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PrcLyo.Location = New System.Drawing.Point(3, 16)
        Me.PrcLyo.Name = "PrcLyo"
        Me.PrcLyo.RowCount = 2
        Me.PrcLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.PrcLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.PrcLyo.Size = New System.Drawing.Size(211, 472)
        '
        'PrcClr
        '
        Me.PrcClr.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PrcClr.AutoSize = True
        Me.PrcClr.Location = New System.Drawing.Point(108, 446)
        Me.PrcClr.Name = "PrcClr"
        Me.PrcClr.Size = New System.Drawing.Size(100, 23)
        Me.PrcClr.Text = "Clear List"
        '
        'RotFrm
        '
        Me.RotFrm.AutoSize = True
        Me.RotFrm.Controls.Add(Me.RotLyo)
        Me.RotFrm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RotFrm.Location = New System.Drawing.Point(226, 214)
        Me.RotFrm.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.RotFrm.Name = "RotFrm"
        Me.RotFrm.Size = New System.Drawing.Size(94, 75)
        Me.RotFrm.Text = "Rotate"
        '
        'RotLyo
        '
        Me.RotLyo.AutoSize = True
        Me.RotLyo.ColumnCount = 2
        Me.RotLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.RotLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.RotLyo.Controls.Add(Me.RotApp, 0, 0)
        Me.RotLyo.Controls.Add(Me.RotVal, 1, 2)
        Me.RotLyo.Controls.Add(Me.RotLbl, 0, 1)
        Me.RotLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RotLyo.Location = New System.Drawing.Point(3, 16)
        Me.RotLyo.Name = "RotLyo"
        Me.RotLyo.RowCount = 3
        Me.RotLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.RotLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.RotLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.RotLyo.Size = New System.Drawing.Size(88, 56)
        '
        'ShoHlp
        '
        Me.ShoHlp.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ShoHlp.Location = New System.Drawing.Point(226, 26)
        Me.ShoHlp.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.ShoHlp.Name = "ShoHlp"
        Me.ShoHlp.Size = New System.Drawing.Size(94, 23)
        Me.ShoHlp.Text = "Help"
        '
        'ColFrm
        '
        Me.ColFrm.AutoSize = True
        Me.ColFrm.Controls.Add(Me.ColLyo)
        Me.ColFrm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ColFrm.Location = New System.Drawing.Point(226, 291)
        Me.ColFrm.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.ColFrm.Name = "ColFrm"
        Me.ColFrm.Size = New System.Drawing.Size(94, 76)
        Me.ColFrm.Text = "Colorize"
        '
        'ColLyo
        '
        Me.ColLyo.AutoSize = True
        Me.ColLyo.ColumnCount = 1
        Me.ColLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.ColLyo.Controls.Add(Me.ColInv, 0, 1)
        Me.ColLyo.Controls.Add(Me.ColGra, 0, 0)
        Me.ColLyo.Controls.Add(Me.ColNon, 0, 2)
        Me.ColLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ColLyo.Location = New System.Drawing.Point(3, 16)
        Me.ColLyo.Name = "ColLyo"
        Me.ColLyo.RowCount = 3
        Me.ColLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.ColLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.ColLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.ColLyo.Size = New System.Drawing.Size(88, 57)
        '
        'RgtLyo
        '
        Me.RgtLyo.ColumnCount = 2
        Me.RgtLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.RgtLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.RgtLyo.Controls.Add(Me.ProFrm, 0, 0)
        Me.RgtLyo.Controls.Add(Me.CnvFrm, 1, 5)
        Me.RgtLyo.Controls.Add(Me.ColFrm, 1, 4)
        Me.RgtLyo.Controls.Add(Me.Frame6, 0, 7)
        Me.RgtLyo.Controls.Add(Me.SclFrm, 1, 2)
        Me.RgtLyo.Controls.Add(Me.RotFrm, 1, 3)
        Me.RgtLyo.Controls.Add(Me.StartStop, 1, 0)
        Me.RgtLyo.Controls.Add(Me.BakImg, 0, 8)
        Me.RgtLyo.Controls.Add(Me.ShoHlp, 1, 1)
        Me.RgtLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RgtLyo.Location = New System.Drawing.Point(3, 3)
        Me.RgtLyo.Name = "RgtLyo"
        Me.RgtLyo.RowCount = 9
        Me.RgtLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.RgtLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.RgtLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.RgtLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.RgtLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.RgtLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.RgtLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.RgtLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.RgtLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.RgtLyo.Size = New System.Drawing.Size(323, 555)
        '
        'ColNon
        '
        Me.ColNon.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.ColNon.AutoSize = True
        Me.ColNon.Checked = True
        Me.ColLyo.SetColumnSpan(Me.ColNon, 2)
        Me.ColNon.Location = New System.Drawing.Point(3, 39)
        Me.ColNon.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.ColNon.Name = "ColNon"
        Me.ColNon.Size = New System.Drawing.Size(51, 17)
        Me.ColNon.Text = "None"
        '
        'ColGra
        '
        Me.ColGra.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.ColGra.AutoSize = True
        Me.ColLyo.SetColumnSpan(Me.ColGra, 2)
        Me.ColGra.Location = New System.Drawing.Point(3, 1)
        Me.ColGra.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.ColGra.Name = "ColGra"
        Me.ColGra.Size = New System.Drawing.Size(74, 17)
        Me.ColGra.Text = "GrayScale"
        '
        'ColInv
        '
        Me.ColInv.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.ColInv.AutoSize = True
        Me.ColLyo.SetColumnSpan(Me.ColInv, 2)
        Me.ColInv.Location = New System.Drawing.Point(3, 20)
        Me.ColInv.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.ColInv.Name = "ColInv"
        Me.ColInv.Size = New System.Drawing.Size(64, 17)
        Me.ColInv.Text = "Inverted"
        '
        'ImgProcessor
        '
        Me.ClientSize = New System.Drawing.Size(329, 561)
        Me.Controls.Add(Me.RgtLyo)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(345, 600)
        Me.Name = "ImgProcessor"
        Me.Padding = New System.Windows.Forms.Padding(3)
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ZalvaVio Image Processor"
        Me.Frame6.ResumeLayout(False)
        Me.Frame6.PerformLayout()
        Me.ProLyo.ResumeLayout(False)
        Me.ProLyo.PerformLayout()
        Me.SclFrm.ResumeLayout(False)
        Me.SclFrm.PerformLayout()
        Me.SclLyo.ResumeLayout(False)
        Me.SclLyo.PerformLayout()
        Me.CnvFrm.ResumeLayout(False)
        Me.CnvFrm.PerformLayout()
        Me.CnvLyo.ResumeLayout(False)
        Me.CnvLyo.PerformLayout()
        Me.ProFrm.ResumeLayout(False)
        Me.ProFrm.PerformLayout()
        Me.PrcLyo.ResumeLayout(False)
        Me.PrcLyo.PerformLayout()
        Me.RotFrm.ResumeLayout(False)
        Me.RotFrm.PerformLayout()
        Me.RotLyo.ResumeLayout(False)
        Me.RotLyo.PerformLayout()
        Me.ColFrm.ResumeLayout(False)
        Me.ColFrm.PerformLayout()
        Me.ColLyo.ResumeLayout(False)
        Me.ColLyo.PerformLayout()
        Me.RgtLyo.ResumeLayout(False)
        Me.RgtLyo.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents SclVal As System.Windows.Forms.TextBox
    Public WithEvents RotVal As System.Windows.Forms.TextBox
    Public WithEvents SclWid As System.Windows.Forms.TextBox
    Public WithEvents SclHgt As System.Windows.Forms.TextBox
    Public WithEvents RotApp As System.Windows.Forms.CheckBox
    Public WithEvents SclApp As System.Windows.Forms.CheckBox
    Public WithEvents SclOne As System.Windows.Forms.Label
    Public WithEvents StartStop As System.Windows.Forms.Button
    Public WithEvents Frame6 As System.Windows.Forms.GroupBox
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents ProLbl As System.Windows.Forms.Label
    Public WithEvents SclTwo As System.Windows.Forms.Label
    Public WithEvents BakImg As System.Windows.Forms.CheckBox
    Public WithEvents SclFrm As System.Windows.Forms.GroupBox
    Friend WithEvents SclAbs As System.Windows.Forms.RadioButton
    Friend WithEvents SclRel As System.Windows.Forms.RadioButton
    Public WithEvents RotLbl As System.Windows.Forms.Label
    Public WithEvents CnvFrm As System.Windows.Forms.GroupBox
    Public WithEvents ConApp As System.Windows.Forms.CheckBox
    Public WithEvents PrcLst As System.Windows.Forms.ListBox
    Public WithEvents PrcAdd As System.Windows.Forms.Button
    Public WithEvents ProFrm As System.Windows.Forms.GroupBox
    Public WithEvents RotFrm As System.Windows.Forms.GroupBox
    Public WithEvents ShoHlp As System.Windows.Forms.Button
    Friend WithEvents ConPNG As System.Windows.Forms.RadioButton
    Friend WithEvents ConTIF As System.Windows.Forms.RadioButton
    Friend WithEvents ProBar As System.Windows.Forms.ProgressBar
    Friend WithEvents ConJPG As System.Windows.Forms.RadioButton
    Friend WithEvents ConBMP As System.Windows.Forms.RadioButton
    Public WithEvents ColFrm As System.Windows.Forms.GroupBox
    Public WithEvents RenFil As System.Windows.Forms.CheckBox
    Friend WithEvents RgtLyo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ProLyo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents SclLyo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents RotLyo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ColLyo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents CnvLyo As System.Windows.Forms.TableLayoutPanel
    Public WithEvents PrcClr As System.Windows.Forms.Button
    Friend WithEvents PrcLyo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ColInv As System.Windows.Forms.RadioButton
    Friend WithEvents ColGra As System.Windows.Forms.RadioButton
    Friend WithEvents ColNon As System.Windows.Forms.RadioButton
End Class
