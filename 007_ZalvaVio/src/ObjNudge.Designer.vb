<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ObjNudge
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ObjNudge))
        Me.BZD = New System.Windows.Forms.Button()
        Me.ImgLst = New System.Windows.Forms.ImageList(Me.components)
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.BZU = New System.Windows.Forms.Button()
        Me.SelObj = New System.Windows.Forms.Button()
        Me.BDN = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.BDR = New System.Windows.Forms.Button()
        Me.BUL = New System.Windows.Forms.Button()
        Me.BUP = New System.Windows.Forms.Button()
        Me.BDL = New System.Windows.Forms.Button()
        Me.BUR = New System.Windows.Forms.Button()
        Me.BRT = New System.Windows.Forms.Button()
        Me.BLT = New System.Windows.Forms.Button()
        Me.RelDis = New System.Windows.Forms.TextBox()
        Me.RotFrm = New System.Windows.Forms.GroupBox()
        Me.RotAng = New System.Windows.Forms.TextBox()
        Me.RotCtr = New System.Windows.Forms.Button()
        Me.RotClk = New System.Windows.Forms.Button()
        Me.TooTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.RotFrm.SuspendLayout()
        Me.SuspendLayout()
        '
        'BZD
        '
        Me.BZD.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BZD.ImageIndex = 1
        Me.BZD.ImageList = Me.ImgLst
        Me.BZD.Location = New System.Drawing.Point(9, 60)
        Me.BZD.Margin = New System.Windows.Forms.Padding(0)
        Me.BZD.Name = "BZD"
        Me.BZD.Size = New System.Drawing.Size(21, 21)
        Me.TooTip.SetToolTip(Me.BZD, "Decrease Elevation")
        '
        'ImgLst
        '
        Me.ImgLst.ImageStream = CType(resources.GetObject("ImgLst.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImgLst.TransparentColor = System.Drawing.Color.White
        Me.ImgLst.Images.SetKeyName(0, "arrowdl.bmp")
        Me.ImgLst.Images.SetKeyName(1, "arrowdn.bmp")
        Me.ImgLst.Images.SetKeyName(2, "arrowdr.bmp")
        Me.ImgLst.Images.SetKeyName(3, "arrowlt.bmp")
        Me.ImgLst.Images.SetKeyName(4, "arrowrt.bmp")
        Me.ImgLst.Images.SetKeyName(5, "arrowul.bmp")
        Me.ImgLst.Images.SetKeyName(6, "arrowup.bmp")
        Me.ImgLst.Images.SetKeyName(7, "arrowur.bmp")
        Me.ImgLst.Images.SetKeyName(8, "rotate-clk-sm.bmp")
        Me.ImgLst.Images.SetKeyName(9, "rotate-ctr-sm.bmp")
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.BZD)
        Me.GroupBox2.Controls.Add(Me.BZU)
        Me.GroupBox2.Location = New System.Drawing.Point(93, 36)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(39, 91)
        Me.GroupBox2.Text = "Z"
        '
        'BZU
        '
        Me.BZU.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BZU.ImageIndex = 6
        Me.BZU.ImageList = Me.ImgLst
        Me.BZU.Location = New System.Drawing.Point(9, 18)
        Me.BZU.Margin = New System.Windows.Forms.Padding(0)
        Me.BZU.Name = "BZU"
        Me.BZU.Size = New System.Drawing.Size(21, 21)
        Me.TooTip.SetToolTip(Me.BZU, "Increase Elevation")
        '
        'SelObj
        '
        Me.SelObj.Location = New System.Drawing.Point(6, 6)
        Me.SelObj.Name = "SelObj"
        Me.SelObj.Size = New System.Drawing.Size(72, 24)
        Me.SelObj.Text = "< Objects"
        '
        'BDN
        '
        Me.BDN.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BDN.ImageIndex = 1
        Me.BDN.ImageList = Me.ImgLst
        Me.BDN.Location = New System.Drawing.Point(30, 60)
        Me.BDN.Margin = New System.Windows.Forms.Padding(0)
        Me.BDN.Name = "BDN"
        Me.BDN.Size = New System.Drawing.Size(21, 21)
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.BDN)
        Me.GroupBox1.Controls.Add(Me.BDR)
        Me.GroupBox1.Controls.Add(Me.BUL)
        Me.GroupBox1.Controls.Add(Me.BUP)
        Me.GroupBox1.Controls.Add(Me.BDL)
        Me.GroupBox1.Controls.Add(Me.BUR)
        Me.GroupBox1.Controls.Add(Me.BRT)
        Me.GroupBox1.Controls.Add(Me.BLT)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 36)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(81, 91)
        Me.GroupBox1.Text = "XY Plane"
        '
        'BDR
        '
        Me.BDR.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BDR.ImageIndex = 2
        Me.BDR.ImageList = Me.ImgLst
        Me.BDR.Location = New System.Drawing.Point(51, 60)
        Me.BDR.Margin = New System.Windows.Forms.Padding(0)
        Me.BDR.Name = "BDR"
        Me.BDR.Size = New System.Drawing.Size(21, 21)
        '
        'BUL
        '
        Me.BUL.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BUL.ImageIndex = 5
        Me.BUL.ImageList = Me.ImgLst
        Me.BUL.Location = New System.Drawing.Point(9, 18)
        Me.BUL.Margin = New System.Windows.Forms.Padding(0)
        Me.BUL.Name = "BUL"
        Me.BUL.Size = New System.Drawing.Size(21, 21)
        '
        'BUP
        '
        Me.BUP.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BUP.ImageIndex = 6
        Me.BUP.ImageList = Me.ImgLst
        Me.BUP.Location = New System.Drawing.Point(30, 18)
        Me.BUP.Margin = New System.Windows.Forms.Padding(0)
        Me.BUP.Name = "BUP"
        Me.BUP.Size = New System.Drawing.Size(21, 21)
        '
        'BDL
        '
        Me.BDL.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BDL.ImageIndex = 0
        Me.BDL.ImageList = Me.ImgLst
        Me.BDL.Location = New System.Drawing.Point(9, 60)
        Me.BDL.Margin = New System.Windows.Forms.Padding(0)
        Me.BDL.Name = "BDL"
        Me.BDL.Size = New System.Drawing.Size(21, 21)
        '
        'BUR
        '
        Me.BUR.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BUR.ImageIndex = 7
        Me.BUR.ImageList = Me.ImgLst
        Me.BUR.Location = New System.Drawing.Point(51, 18)
        Me.BUR.Margin = New System.Windows.Forms.Padding(0)
        Me.BUR.Name = "BUR"
        Me.BUR.Size = New System.Drawing.Size(21, 21)
        '
        'BRT
        '
        Me.BRT.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BRT.ImageIndex = 4
        Me.BRT.ImageList = Me.ImgLst
        Me.BRT.Location = New System.Drawing.Point(51, 39)
        Me.BRT.Margin = New System.Windows.Forms.Padding(0)
        Me.BRT.Name = "BRT"
        Me.BRT.Size = New System.Drawing.Size(21, 21)
        '
        'BLT
        '
        Me.BLT.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BLT.ImageIndex = 3
        Me.BLT.ImageList = Me.ImgLst
        Me.BLT.Location = New System.Drawing.Point(9, 39)
        Me.BLT.Margin = New System.Windows.Forms.Padding(0)
        Me.BLT.Name = "BLT"
        Me.BLT.Size = New System.Drawing.Size(21, 21)
        '
        'RelDis
        '
        Me.RelDis.AcceptsReturn = True
        Me.RelDis.BackColor = System.Drawing.SystemColors.Window
        Me.RelDis.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.RelDis.Location = New System.Drawing.Point(84, 9)
        Me.RelDis.MaxLength = 0
        Me.RelDis.Name = "RelDis"
        Me.RelDis.Size = New System.Drawing.Size(48, 20)
        Me.RelDis.Text = "0.1"
        Me.RelDis.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'RotFrm
        '
        Me.RotFrm.Controls.Add(Me.RotAng)
        Me.RotFrm.Controls.Add(Me.RotCtr)
        Me.RotFrm.Controls.Add(Me.RotClk)
        Me.RotFrm.Location = New System.Drawing.Point(6, 133)
        Me.RotFrm.Name = "RotFrm"
        Me.RotFrm.Size = New System.Drawing.Size(126, 49)
        Me.RotFrm.Text = "Rotate"
        '
        'RotAng
        '
        Me.RotAng.AcceptsReturn = True
        Me.RotAng.BackColor = System.Drawing.SystemColors.Window
        Me.RotAng.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.RotAng.Location = New System.Drawing.Point(54, 19)
        Me.RotAng.MaxLength = 0
        Me.RotAng.Name = "RotAng"
        Me.RotAng.Size = New System.Drawing.Size(66, 20)
        Me.RotAng.Text = "0.1"
        Me.RotAng.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'RotCtr
        '
        Me.RotCtr.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RotCtr.ImageIndex = 9
        Me.RotCtr.ImageList = Me.ImgLst
        Me.RotCtr.Location = New System.Drawing.Point(30, 18)
        Me.RotCtr.Margin = New System.Windows.Forms.Padding(0)
        Me.RotCtr.Name = "RotCtr"
        Me.RotCtr.Size = New System.Drawing.Size(21, 21)
        Me.TooTip.SetToolTip(Me.RotCtr, "Rotate Counter Clockwise")
        '
        'RotClk
        '
        Me.RotClk.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RotClk.ImageIndex = 8
        Me.RotClk.ImageList = Me.ImgLst
        Me.RotClk.Location = New System.Drawing.Point(9, 18)
        Me.RotClk.Margin = New System.Windows.Forms.Padding(0)
        Me.RotClk.Name = "RotClk"
        Me.RotClk.Size = New System.Drawing.Size(21, 21)
        Me.TooTip.SetToolTip(Me.RotClk, "Rotate Clockwise")
        '
        'ObjNudge
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(139, 188)
        Me.Controls.Add(Me.RotFrm)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.SelObj)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.RelDis)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ObjNudge"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = " ZalvaVio Nudge"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.RotFrm.ResumeLayout(False)
        Me.RotFrm.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents BZD As System.Windows.Forms.Button
    Friend WithEvents ImgLst As System.Windows.Forms.ImageList
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents BZU As System.Windows.Forms.Button
    Friend WithEvents SelObj As System.Windows.Forms.Button
    Friend WithEvents BDN As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents BDR As System.Windows.Forms.Button
    Friend WithEvents BUL As System.Windows.Forms.Button
    Friend WithEvents BUP As System.Windows.Forms.Button
    Friend WithEvents BDL As System.Windows.Forms.Button
    Friend WithEvents BUR As System.Windows.Forms.Button
    Friend WithEvents BRT As System.Windows.Forms.Button
    Friend WithEvents BLT As System.Windows.Forms.Button
    Public WithEvents RelDis As System.Windows.Forms.TextBox
    Friend WithEvents RotFrm As System.Windows.Forms.GroupBox
    Friend WithEvents RotCtr As System.Windows.Forms.Button
    Friend WithEvents RotClk As System.Windows.Forms.Button
    Friend WithEvents TooTip As System.Windows.Forms.ToolTip
    Public WithEvents RotAng As System.Windows.Forms.TextBox

End Class
