<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AcdDwgDetails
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.FilTim = New System.Windows.Forms.Label
        Me.FilVer = New System.Windows.Forms.Label
        Me.FilSiz = New System.Windows.Forms.Label
        Me.FilDat = New System.Windows.Forms.Label
        Me.PreFrm = New System.Windows.Forms.GroupBox
        Me.NopLbl = New System.Windows.Forms.Label
        Me.PreImg = New System.Windows.Forms.PictureBox
        Me.InfFrm = New System.Windows.Forms.GroupBox
        Me.InfLyo = New System.Windows.Forms.TableLayoutPanel
        Me.PrpTab = New DotNetSupp.TabControlX
        Me.SumPag = New System.Windows.Forms.TabPage
        Me.SumLyo = New System.Windows.Forms.TableLayoutPanel
        Me.SumHyp = New System.Windows.Forms.TextBox
        Me.SumCom = New System.Windows.Forms.TextBox
        Me.SumKey = New System.Windows.Forms.TextBox
        Me.SumAut = New System.Windows.Forms.TextBox
        Me.SumSub = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.SumTit = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.StaLyo = New System.Windows.Forms.TableLayoutPanel
        Me.StaTot = New System.Windows.Forms.TextBox
        Me.StaRev = New System.Windows.Forms.TextBox
        Me.StaLas = New System.Windows.Forms.TextBox
        Me.StaMod = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.StaCre = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.CusPag = New System.Windows.Forms.TabPage
        Me.PrcGrd = New System.Windows.Forms.DataGridView
        Me.FilNam = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.PrcRes = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.PreFrm.SuspendLayout()
        Me.InfFrm.SuspendLayout()
        Me.InfLyo.SuspendLayout()
        Me.PrpTab.SuspendLayout()
        Me.SumPag.SuspendLayout()
        Me.SumLyo.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.StaLyo.SuspendLayout()
        Me.CusPag.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label2
        '
        Me.Label2.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(0, 4)
        Me.Label2.Margin = New System.Windows.Forms.Padding(0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(45, 13)
        Me.Label2.Text = "Version:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(15, 25)
        Me.Label3.Margin = New System.Windows.Forms.Padding(0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(30, 13)
        Me.Label3.Text = "Size:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 46)
        Me.Label4.Margin = New System.Windows.Forms.Padding(0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(33, 13)
        Me.Label4.Text = "Date:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 67)
        Me.Label5.Margin = New System.Windows.Forms.Padding(0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(33, 13)
        Me.Label5.Text = "Time:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'FilTim
        '
        Me.FilTim.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FilTim.AutoSize = True
        Me.FilTim.Location = New System.Drawing.Point(48, 67)
        Me.FilTim.Name = "FilTim"
        Me.FilTim.Size = New System.Drawing.Size(202, 13)
        '
        'FilVer
        '
        Me.FilVer.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FilVer.AutoSize = True
        Me.FilVer.Location = New System.Drawing.Point(48, 4)
        Me.FilVer.Name = "FilVer"
        Me.FilVer.Size = New System.Drawing.Size(202, 13)
        '
        'FilSiz
        '
        Me.FilSiz.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FilSiz.AutoSize = True
        Me.FilSiz.Location = New System.Drawing.Point(48, 25)
        Me.FilSiz.Name = "FilSiz"
        Me.FilSiz.Size = New System.Drawing.Size(202, 13)
        '
        'FilDat
        '
        Me.FilDat.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FilDat.AutoSize = True
        Me.FilDat.Location = New System.Drawing.Point(48, 46)
        Me.FilDat.Name = "FilDat"
        Me.FilDat.Size = New System.Drawing.Size(202, 13)
        '
        'PreFrm
        '
        Me.PreFrm.Controls.Add(Me.NopLbl)
        Me.PreFrm.Controls.Add(Me.PreImg)
        Me.PreFrm.Location = New System.Drawing.Point(6, 6)
        Me.PreFrm.Name = "PreFrm"
        Me.PreFrm.Size = New System.Drawing.Size(259, 190)
        Me.PreFrm.Text = "Preview"
        '
        'NopLbl
        '
        Me.NopLbl.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.NopLbl.Location = New System.Drawing.Point(9, 87)
        Me.NopLbl.Margin = New System.Windows.Forms.Padding(0)
        Me.NopLbl.Name = "NopLbl"
        Me.NopLbl.Size = New System.Drawing.Size(240, 22)
        Me.NopLbl.Text = "No Preview Available"
        Me.NopLbl.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.NopLbl.Visible = False
        '
        'PreImg
        '
        Me.PreImg.BackColor = System.Drawing.Color.White
        Me.PreImg.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PreImg.Location = New System.Drawing.Point(9, 18)
        Me.PreImg.Name = "PreImg"
        Me.PreImg.Size = New System.Drawing.Size(240, 160)
        '
        'InfFrm
        '
        Me.InfFrm.Controls.Add(Me.InfLyo)
        Me.InfFrm.Location = New System.Drawing.Point(6, 202)
        Me.InfFrm.Name = "InfFrm"
        Me.InfFrm.Size = New System.Drawing.Size(259, 104)
        Me.InfFrm.Text = "File Information"
        '
        'InfLyo
        '
        Me.InfLyo.AutoSize = True
        Me.InfLyo.ColumnCount = 2
        Me.InfLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.InfLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.InfLyo.Controls.Add(Me.FilTim, 1, 3)
        Me.InfLyo.Controls.Add(Me.Label5, 0, 3)
        Me.InfLyo.Controls.Add(Me.FilDat, 1, 2)
        Me.InfLyo.Controls.Add(Me.FilSiz, 1, 1)
        Me.InfLyo.Controls.Add(Me.FilVer, 1, 0)
        Me.InfLyo.Controls.Add(Me.Label4, 0, 2)
        Me.InfLyo.Controls.Add(Me.Label3, 0, 1)
        Me.InfLyo.Controls.Add(Me.Label2, 0, 0)
        Me.InfLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.InfLyo.Location = New System.Drawing.Point(3, 16)
        Me.InfLyo.Name = "InfLyo"
        Me.InfLyo.RowCount = 4
        Me.InfLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.InfLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.InfLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.InfLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.InfLyo.Size = New System.Drawing.Size(253, 85)
        '
        'PrpTab
        '
        Me.PrpTab.Controls.Add(Me.SumPag)
        Me.PrpTab.Controls.Add(Me.TabPage2)
        Me.PrpTab.Controls.Add(Me.CusPag)
        Me.PrpTab.Location = New System.Drawing.Point(271, 6)
        Me.PrpTab.Name = "PrpTab"
        Me.PrpTab.SelectedIndex = 0
        Me.PrpTab.Size = New System.Drawing.Size(325, 300)
        '
        'SumPag
        '
        Me.SumPag.BackColor = System.Drawing.SystemColors.Control
        Me.SumPag.Controls.Add(Me.SumLyo)
        Me.SumPag.Location = New System.Drawing.Point(4, 25)
        Me.SumPag.Name = "SumPag"
        Me.SumPag.Padding = New System.Windows.Forms.Padding(3)
        Me.SumPag.Size = New System.Drawing.Size(317, 271)
        Me.SumPag.Text = "Summary"
        '
        'SumLyo
        '
        Me.SumLyo.ColumnCount = 2
        Me.SumLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 102.0!))
        Me.SumLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.SumLyo.Controls.Add(Me.SumHyp, 1, 5)
        Me.SumLyo.Controls.Add(Me.SumCom, 1, 4)
        Me.SumLyo.Controls.Add(Me.SumKey, 1, 3)
        Me.SumLyo.Controls.Add(Me.SumAut, 1, 2)
        Me.SumLyo.Controls.Add(Me.SumSub, 1, 1)
        Me.SumLyo.Controls.Add(Me.Label6, 0, 1)
        Me.SumLyo.Controls.Add(Me.Label1, 0, 0)
        Me.SumLyo.Controls.Add(Me.SumTit, 1, 0)
        Me.SumLyo.Controls.Add(Me.Label7, 0, 2)
        Me.SumLyo.Controls.Add(Me.Label8, 0, 3)
        Me.SumLyo.Controls.Add(Me.Label9, 0, 4)
        Me.SumLyo.Controls.Add(Me.Label10, 0, 5)
        Me.SumLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SumLyo.Location = New System.Drawing.Point(3, 3)
        Me.SumLyo.Name = "SumLyo"
        Me.SumLyo.RowCount = 6
        Me.SumLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.SumLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.SumLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.SumLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.SumLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.SumLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.SumLyo.Size = New System.Drawing.Size(311, 265)
        '
        'SumHyp
        '
        Me.SumHyp.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SumHyp.Location = New System.Drawing.Point(105, 244)
        Me.SumHyp.Name = "SumHyp"
        Me.SumHyp.Size = New System.Drawing.Size(203, 20)
        '
        'SumCom
        '
        Me.SumCom.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SumCom.Location = New System.Drawing.Point(105, 99)
        Me.SumCom.Multiline = True
        Me.SumCom.Name = "SumCom"
        Me.SumCom.Size = New System.Drawing.Size(203, 139)
        '
        'SumKey
        '
        Me.SumKey.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SumKey.Location = New System.Drawing.Point(105, 75)
        Me.SumKey.Name = "SumKey"
        Me.SumKey.Size = New System.Drawing.Size(203, 20)
        '
        'SumAut
        '
        Me.SumAut.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SumAut.Location = New System.Drawing.Point(105, 51)
        Me.SumAut.Name = "SumAut"
        Me.SumAut.Size = New System.Drawing.Size(203, 20)
        '
        'SumSub
        '
        Me.SumSub.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SumSub.Location = New System.Drawing.Point(105, 27)
        Me.SumSub.Name = "SumSub"
        Me.SumSub.Size = New System.Drawing.Size(203, 20)
        '
        'Label6
        '
        Me.Label6.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label6.AutoSize = True
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(56, 29)
        Me.Label6.Margin = New System.Windows.Forms.Padding(0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(46, 13)
        Me.Label6.Text = "Subject:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(72, 5)
        Me.Label1.Margin = New System.Windows.Forms.Padding(0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(30, 13)
        Me.Label1.Text = "Title:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'SumTit
        '
        Me.SumTit.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SumTit.Location = New System.Drawing.Point(105, 3)
        Me.SumTit.Name = "SumTit"
        Me.SumTit.Size = New System.Drawing.Size(203, 20)
        '
        'Label7
        '
        Me.Label7.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(61, 53)
        Me.Label7.Margin = New System.Windows.Forms.Padding(0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(41, 13)
        Me.Label7.Text = "Author:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label8
        '
        Me.Label8.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(46, 77)
        Me.Label8.Margin = New System.Windows.Forms.Padding(0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(56, 13)
        Me.Label8.Text = "Keywords:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label9
        '
        Me.Label9.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(40, 102)
        Me.Label9.Margin = New System.Windows.Forms.Padding(3, 6, 3, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(59, 13)
        Me.Label9.Text = "Comments:"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label10
        '
        Me.Label10.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(21, 246)
        Me.Label10.Margin = New System.Windows.Forms.Padding(0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(81, 13)
        Me.Label10.Text = "Hyperlink Base:"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage2.Controls.Add(Me.StaLyo)
        Me.TabPage2.Location = New System.Drawing.Point(4, 25)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(317, 271)
        Me.TabPage2.Text = "Statistics"
        '
        'StaLyo
        '
        Me.StaLyo.BackColor = System.Drawing.SystemColors.Control
        Me.StaLyo.ColumnCount = 2
        Me.StaLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 102.0!))
        Me.StaLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.StaLyo.Controls.Add(Me.StaTot, 1, 4)
        Me.StaLyo.Controls.Add(Me.StaRev, 1, 3)
        Me.StaLyo.Controls.Add(Me.StaLas, 1, 2)
        Me.StaLyo.Controls.Add(Me.StaMod, 1, 1)
        Me.StaLyo.Controls.Add(Me.Label11, 0, 1)
        Me.StaLyo.Controls.Add(Me.Label12, 0, 0)
        Me.StaLyo.Controls.Add(Me.StaCre, 1, 0)
        Me.StaLyo.Controls.Add(Me.Label13, 0, 2)
        Me.StaLyo.Controls.Add(Me.Label14, 0, 3)
        Me.StaLyo.Controls.Add(Me.Label15, 0, 4)
        Me.StaLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.StaLyo.Location = New System.Drawing.Point(3, 3)
        Me.StaLyo.Name = "StaLyo"
        Me.StaLyo.RowCount = 5
        Me.StaLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.StaLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.StaLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.StaLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.StaLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.StaLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.StaLyo.Size = New System.Drawing.Size(311, 265)
        '
        'StaTot
        '
        Me.StaTot.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.StaTot.Location = New System.Drawing.Point(105, 99)
        Me.StaTot.Name = "StaTot"
        Me.StaTot.Size = New System.Drawing.Size(203, 20)
        '
        'StaRev
        '
        Me.StaRev.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.StaRev.Location = New System.Drawing.Point(105, 75)
        Me.StaRev.Name = "StaRev"
        Me.StaRev.Size = New System.Drawing.Size(203, 20)
        '
        'StaLas
        '
        Me.StaLas.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.StaLas.Location = New System.Drawing.Point(105, 51)
        Me.StaLas.Name = "StaLas"
        Me.StaLas.Size = New System.Drawing.Size(203, 20)
        '
        'StaMod
        '
        Me.StaMod.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.StaMod.Location = New System.Drawing.Point(105, 27)
        Me.StaMod.Name = "StaMod"
        Me.StaMod.Size = New System.Drawing.Size(203, 20)
        '
        'Label11
        '
        Me.Label11.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label11.Location = New System.Drawing.Point(3, 30)
        Me.Label11.Margin = New System.Windows.Forms.Padding(3, 6, 3, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(96, 18)
        Me.Label11.Text = "Modified:"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label12
        '
        Me.Label12.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label12.Location = New System.Drawing.Point(3, 6)
        Me.Label12.Margin = New System.Windows.Forms.Padding(3, 6, 3, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(96, 18)
        Me.Label12.Text = "Created:"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'StaCre
        '
        Me.StaCre.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.StaCre.Location = New System.Drawing.Point(105, 3)
        Me.StaCre.Name = "StaCre"
        Me.StaCre.Size = New System.Drawing.Size(203, 20)
        '
        'Label13
        '
        Me.Label13.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label13.Location = New System.Drawing.Point(3, 54)
        Me.Label13.Margin = New System.Windows.Forms.Padding(3, 6, 3, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(96, 18)
        Me.Label13.Text = "Last Saved By:"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label14
        '
        Me.Label14.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label14.Location = New System.Drawing.Point(3, 78)
        Me.Label14.Margin = New System.Windows.Forms.Padding(3, 6, 3, 0)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(96, 18)
        Me.Label14.Text = "Revision Number"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label15
        '
        Me.Label15.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label15.Location = New System.Drawing.Point(3, 102)
        Me.Label15.Margin = New System.Windows.Forms.Padding(3, 6, 3, 0)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(96, 163)
        Me.Label15.Text = "Total Editing Time:"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CusPag
        '
        Me.CusPag.BackColor = System.Drawing.SystemColors.Control
        Me.CusPag.Controls.Add(Me.PrcGrd)
        Me.CusPag.Location = New System.Drawing.Point(4, 25)
        Me.CusPag.Name = "CusPag"
        Me.CusPag.Padding = New System.Windows.Forms.Padding(3)
        Me.CusPag.Size = New System.Drawing.Size(317, 271)
        Me.CusPag.Text = "Custom"
        '
        'PrcGrd
        '
        Me.PrcGrd.AllowDrop = True
        Me.PrcGrd.AllowUserToAddRows = False
        Me.PrcGrd.AllowUserToDeleteRows = False
        Me.PrcGrd.AllowUserToResizeRows = False
        Me.PrcGrd.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.PrcGrd.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.PrcGrd.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.FilNam, Me.PrcRes})
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.PrcGrd.DefaultCellStyle = DataGridViewCellStyle1
        Me.PrcGrd.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.PrcGrd.Location = New System.Drawing.Point(6, 6)
        Me.PrcGrd.MultiSelect = False
        Me.PrcGrd.Name = "PrcGrd"
        Me.PrcGrd.ReadOnly = True
        Me.PrcGrd.RowHeadersVisible = False
        Me.PrcGrd.RowHeadersWidth = 18
        Me.PrcGrd.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.PrcGrd.Size = New System.Drawing.Size(305, 262)
        '
        'FilNam
        '
        Me.FilNam.HeaderText = "Name"
        Me.FilNam.Name = "FilNam"
        Me.FilNam.ReadOnly = True
        '
        'PrcRes
        '
        Me.PrcRes.HeaderText = "Value"
        Me.PrcRes.Name = "PrcRes"
        Me.PrcRes.ReadOnly = True
        '
        'AcdDwgDetails
        '
        Me.ClientSize = New System.Drawing.Size(605, 313)
        Me.Controls.Add(Me.PrpTab)
        Me.Controls.Add(Me.PreFrm)
        Me.Controls.Add(Me.InfFrm)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AcdDwgDetails"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Drawing Details"
        Me.PreFrm.ResumeLayout(False)
        Me.InfFrm.ResumeLayout(False)
        Me.InfFrm.PerformLayout()
        Me.InfLyo.ResumeLayout(False)
        Me.InfLyo.PerformLayout()
        Me.PrpTab.ResumeLayout(False)
        Me.SumPag.ResumeLayout(False)
        Me.SumLyo.ResumeLayout(False)
        Me.SumLyo.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.StaLyo.ResumeLayout(False)
        Me.StaLyo.PerformLayout()
        Me.CusPag.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents FilTim As System.Windows.Forms.Label
    Public WithEvents FilVer As System.Windows.Forms.Label
    Public WithEvents FilSiz As System.Windows.Forms.Label
    Public WithEvents FilDat As System.Windows.Forms.Label
    Public WithEvents PreFrm As System.Windows.Forms.GroupBox
    Public WithEvents InfFrm As System.Windows.Forms.GroupBox
    Friend WithEvents PrpTab As DotNetSupp.TabControlX
    Friend WithEvents SumPag As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents CusPag As System.Windows.Forms.TabPage
    Friend WithEvents PreImg As System.Windows.Forms.PictureBox
    Friend WithEvents NopLbl As System.Windows.Forms.Label
    Friend WithEvents SumLyo As System.Windows.Forms.TableLayoutPanel
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents SumTit As System.Windows.Forms.TextBox
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents SumHyp As System.Windows.Forms.TextBox
    Friend WithEvents SumCom As System.Windows.Forms.TextBox
    Friend WithEvents SumKey As System.Windows.Forms.TextBox
    Friend WithEvents SumAut As System.Windows.Forms.TextBox
    Friend WithEvents SumSub As System.Windows.Forms.TextBox
    Friend WithEvents PrcGrd As System.Windows.Forms.DataGridView
    Friend WithEvents FilNam As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PrcRes As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents StaLyo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents StaTot As System.Windows.Forms.TextBox
    Friend WithEvents StaRev As System.Windows.Forms.TextBox
    Friend WithEvents StaLas As System.Windows.Forms.TextBox
    Friend WithEvents StaMod As System.Windows.Forms.TextBox
    Public WithEvents Label11 As System.Windows.Forms.Label
    Public WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents StaCre As System.Windows.Forms.TextBox
    Public WithEvents Label13 As System.Windows.Forms.Label
    Public WithEvents Label14 As System.Windows.Forms.Label
    Public WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents InfLyo As System.Windows.Forms.TableLayoutPanel
End Class
