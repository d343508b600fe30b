<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ImgEditorScale
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.FrmLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.OrgFrm = New System.Windows.Forms.GroupBox()
        Me.OrgLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.OrgHgt = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.OrgWid = New System.Windows.Forms.TextBox()
        Me.BtnLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.Cancel = New System.Windows.Forms.Button()
        Me.Accept = New System.Windows.Forms.Button()
        Me.SclAbs = New System.Windows.Forms.RadioButton()
        Me.SclRel = New System.Windows.Forms.RadioButton()
        Me.AbsFrm = New System.Windows.Forms.GroupBox()
        Me.AbsLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.AbsHgt = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.AbsWid = New System.Windows.Forms.TextBox()
        Me.RelFrm = New System.Windows.Forms.GroupBox()
        Me.RelLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.RelHgt = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.RelWid = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.FrmLyo.SuspendLayout()
        Me.OrgFrm.SuspendLayout()
        Me.OrgLyo.SuspendLayout()
        Me.BtnLyo.SuspendLayout()
        Me.AbsFrm.SuspendLayout()
        Me.AbsLyo.SuspendLayout()
        Me.RelFrm.SuspendLayout()
        Me.RelLyo.SuspendLayout()
        Me.SuspendLayout()
        '
        'FrmLyo
        '
        Me.FrmLyo.ColumnCount = 2
        Me.FrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 16.0!))
        Me.FrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.FrmLyo.Controls.Add(Me.OrgFrm, 1, 0)
        Me.FrmLyo.Controls.Add(Me.BtnLyo, 0, 5)
        Me.FrmLyo.Controls.Add(Me.SclAbs, 0, 1)
        Me.FrmLyo.Controls.Add(Me.SclRel, 0, 3)
        Me.FrmLyo.Controls.Add(Me.AbsFrm, 1, 2)
        Me.FrmLyo.Controls.Add(Me.RelFrm, 1, 4)
        Me.FrmLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FrmLyo.Location = New System.Drawing.Point(3, 3)
        Me.FrmLyo.Name = "FrmLyo"
        Me.FrmLyo.RowCount = 7
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 38.0!))
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.FrmLyo.Size = New System.Drawing.Size(177, 295)
        '
        'OrgFrm
        '
        Me.OrgFrm.AutoSize = True
        Me.OrgFrm.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.OrgFrm.Controls.Add(Me.OrgLyo)
        Me.OrgFrm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OrgFrm.Location = New System.Drawing.Point(19, 2)
        Me.OrgFrm.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.OrgFrm.Name = "OrgFrm"
        Me.OrgFrm.Size = New System.Drawing.Size(155, 67)
        Me.OrgFrm.Text = "Original Image"
        '
        'OrgLyo
        '
        Me.OrgLyo.AutoSize = True
        Me.OrgLyo.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.OrgLyo.ColumnCount = 3
        Me.OrgLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.OrgLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.OrgLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 16.0!))
        Me.OrgLyo.Controls.Add(Me.OrgHgt, 1, 1)
        Me.OrgLyo.Controls.Add(Me.Label1, 0, 0)
        Me.OrgLyo.Controls.Add(Me.Label2, 0, 1)
        Me.OrgLyo.Controls.Add(Me.OrgWid, 1, 0)
        Me.OrgLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OrgLyo.Location = New System.Drawing.Point(3, 16)
        Me.OrgLyo.Name = "OrgLyo"
        Me.OrgLyo.RowCount = 2
        Me.OrgLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.OrgLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.OrgLyo.Size = New System.Drawing.Size(149, 48)
        '
        'OrgHgt
        '
        Me.OrgHgt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OrgHgt.Location = New System.Drawing.Point(46, 26)
        Me.OrgHgt.Margin = New System.Windows.Forms.Padding(2)
        Me.OrgHgt.Name = "OrgHgt"
        Me.OrgHgt.ReadOnly = True
        Me.OrgHgt.Size = New System.Drawing.Size(85, 20)
        Me.OrgHgt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 5)
        Me.Label1.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(38, 13)
        Me.Label1.Text = "Width:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, 29)
        Me.Label2.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(41, 13)
        Me.Label2.Text = "Height:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'OrgWid
        '
        Me.OrgWid.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OrgWid.Location = New System.Drawing.Point(46, 2)
        Me.OrgWid.Margin = New System.Windows.Forms.Padding(2)
        Me.OrgWid.Name = "OrgWid"
        Me.OrgWid.ReadOnly = True
        Me.OrgWid.Size = New System.Drawing.Size(85, 20)
        Me.OrgWid.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'BtnLyo
        '
        Me.BtnLyo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.BtnLyo.ColumnCount = 2
        Me.FrmLyo.SetColumnSpan(Me.BtnLyo, 2)
        Me.BtnLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.BtnLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.BtnLyo.Controls.Add(Me.Cancel, 1, 0)
        Me.BtnLyo.Controls.Add(Me.Accept, 0, 0)
        Me.BtnLyo.Location = New System.Drawing.Point(9, 260)
        Me.BtnLyo.Name = "BtnLyo"
        Me.BtnLyo.RowCount = 1
        Me.BtnLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.BtnLyo.Size = New System.Drawing.Size(159, 32)
        '
        'Cancel
        '
        Me.Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Cancel.Location = New System.Drawing.Point(82, 3)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(74, 26)
        Me.Cancel.Text = "Cancel"
        '
        'Accept
        '
        Me.Accept.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Accept.Location = New System.Drawing.Point(3, 3)
        Me.Accept.Name = "Accept"
        Me.Accept.Size = New System.Drawing.Size(73, 26)
        Me.Accept.Text = "OK"
        '
        'SclAbs
        '
        Me.SclAbs.AutoSize = True
        Me.FrmLyo.SetColumnSpan(Me.SclAbs, 2)
        Me.SclAbs.Location = New System.Drawing.Point(3, 73)
        Me.SclAbs.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.SclAbs.Name = "SclAbs"
        Me.SclAbs.Size = New System.Drawing.Size(95, 18)
        Me.SclAbs.Text = "Absolute Size"
        '
        'SclRel
        '
        Me.SclRel.AutoSize = True
        Me.SclRel.Checked = True
        Me.FrmLyo.SetColumnSpan(Me.SclRel, 2)
        Me.SclRel.Location = New System.Drawing.Point(3, 166)
        Me.SclRel.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.SclRel.Name = "SclRel"
        Me.SclRel.Size = New System.Drawing.Size(100, 18)
        Me.SclRel.Text = "Relative Scale"
        '
        'AbsFrm
        '
        Me.AbsFrm.AutoSize = True
        Me.AbsFrm.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.AbsFrm.Controls.Add(Me.AbsLyo)
        Me.AbsFrm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AbsFrm.Location = New System.Drawing.Point(19, 95)
        Me.AbsFrm.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.AbsFrm.Name = "AbsFrm"
        Me.AbsFrm.Size = New System.Drawing.Size(155, 67)
        Me.AbsFrm.Text = "Absolute Parameters"
        '
        'AbsLyo
        '
        Me.AbsLyo.AutoSize = True
        Me.AbsLyo.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.AbsLyo.ColumnCount = 3
        Me.AbsLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.AbsLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.AbsLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 16.0!))
        Me.AbsLyo.Controls.Add(Me.AbsHgt, 1, 1)
        Me.AbsLyo.Controls.Add(Me.Label3, 0, 0)
        Me.AbsLyo.Controls.Add(Me.Label4, 0, 1)
        Me.AbsLyo.Controls.Add(Me.AbsWid, 1, 0)
        Me.AbsLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AbsLyo.Location = New System.Drawing.Point(3, 16)
        Me.AbsLyo.Name = "AbsLyo"
        Me.AbsLyo.RowCount = 2
        Me.AbsLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.AbsLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.AbsLyo.Size = New System.Drawing.Size(149, 48)
        '
        'AbsHgt
        '
        Me.AbsHgt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AbsHgt.Location = New System.Drawing.Point(46, 26)
        Me.AbsHgt.Margin = New System.Windows.Forms.Padding(2)
        Me.AbsHgt.Name = "AbsHgt"
        Me.AbsHgt.Size = New System.Drawing.Size(85, 20)
        Me.AbsHgt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label3
        '
        Me.Label3.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 5)
        Me.Label3.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(38, 13)
        Me.Label3.Text = "Width:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(3, 29)
        Me.Label4.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(41, 13)
        Me.Label4.Text = "Height:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'AbsWid
        '
        Me.AbsWid.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AbsWid.Location = New System.Drawing.Point(46, 2)
        Me.AbsWid.Margin = New System.Windows.Forms.Padding(2)
        Me.AbsWid.Name = "AbsWid"
        Me.AbsWid.Size = New System.Drawing.Size(85, 20)
        Me.AbsWid.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'RelFrm
        '
        Me.RelFrm.AutoSize = True
        Me.RelFrm.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.RelFrm.Controls.Add(Me.RelLyo)
        Me.RelFrm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RelFrm.Location = New System.Drawing.Point(19, 188)
        Me.RelFrm.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.RelFrm.Name = "RelFrm"
        Me.RelFrm.Size = New System.Drawing.Size(155, 67)
        Me.RelFrm.Text = "Relative Parameters"
        '
        'RelLyo
        '
        Me.RelLyo.AutoSize = True
        Me.RelLyo.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.RelLyo.ColumnCount = 3
        Me.RelLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.RelLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.RelLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.RelLyo.Controls.Add(Me.Label8, 2, 1)
        Me.RelLyo.Controls.Add(Me.RelHgt, 1, 1)
        Me.RelLyo.Controls.Add(Me.Label5, 0, 0)
        Me.RelLyo.Controls.Add(Me.Label6, 0, 1)
        Me.RelLyo.Controls.Add(Me.RelWid, 1, 0)
        Me.RelLyo.Controls.Add(Me.Label7, 2, 0)
        Me.RelLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RelLyo.Location = New System.Drawing.Point(3, 16)
        Me.RelLyo.Name = "RelLyo"
        Me.RelLyo.RowCount = 2
        Me.RelLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.RelLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.RelLyo.Size = New System.Drawing.Size(149, 48)
        '
        'Label8
        '
        Me.Label8.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(129, 29)
        Me.Label8.Margin = New System.Windows.Forms.Padding(0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(15, 13)
        Me.Label8.Text = "%"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'RelHgt
        '
        Me.RelHgt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RelHgt.Location = New System.Drawing.Point(46, 26)
        Me.RelHgt.Margin = New System.Windows.Forms.Padding(2)
        Me.RelHgt.Name = "RelHgt"
        Me.RelHgt.Size = New System.Drawing.Size(81, 20)
        Me.RelHgt.Text = "100"
        Me.RelHgt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label5
        '
        Me.Label5.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(6, 5)
        Me.Label5.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(38, 13)
        Me.Label5.Text = "Width:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(3, 29)
        Me.Label6.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(41, 13)
        Me.Label6.Text = "Height:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'RelWid
        '
        Me.RelWid.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RelWid.Location = New System.Drawing.Point(46, 2)
        Me.RelWid.Margin = New System.Windows.Forms.Padding(2)
        Me.RelWid.Name = "RelWid"
        Me.RelWid.Size = New System.Drawing.Size(81, 20)
        Me.RelWid.Text = "100"
        Me.RelWid.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label7
        '
        Me.Label7.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(129, 5)
        Me.Label7.Margin = New System.Windows.Forms.Padding(0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(15, 13)
        Me.Label7.Text = "%"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ImgEditorScale
        '
        Me.AcceptButton = Me.Accept
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel
        Me.ClientSize = New System.Drawing.Size(183, 301)
        Me.Controls.Add(Me.FrmLyo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ImgEditorScale"
        Me.Padding = New System.Windows.Forms.Padding(3)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Scale Image"
        Me.FrmLyo.ResumeLayout(False)
        Me.FrmLyo.PerformLayout()
        Me.OrgFrm.ResumeLayout(False)
        Me.OrgFrm.PerformLayout()
        Me.OrgLyo.ResumeLayout(False)
        Me.OrgLyo.PerformLayout()
        Me.BtnLyo.ResumeLayout(False)
        Me.AbsFrm.ResumeLayout(False)
        Me.AbsFrm.PerformLayout()
        Me.AbsLyo.ResumeLayout(False)
        Me.AbsLyo.PerformLayout()
        Me.RelFrm.ResumeLayout(False)
        Me.RelFrm.PerformLayout()
        Me.RelLyo.ResumeLayout(False)
        Me.RelLyo.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FrmLyo As TableLayoutPanel
    Friend WithEvents BtnLyo As TableLayoutPanel
    Friend WithEvents Cancel As Button
    Friend WithEvents Accept As Button
    Friend WithEvents SclAbs As RadioButton
    Friend WithEvents SclRel As RadioButton
    Friend WithEvents OrgFrm As GroupBox
    Friend WithEvents OrgLyo As TableLayoutPanel
    Friend WithEvents OrgHgt As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents OrgWid As TextBox
    Friend WithEvents AbsFrm As GroupBox
    Friend WithEvents AbsLyo As TableLayoutPanel
    Friend WithEvents AbsHgt As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents AbsWid As TextBox
    Friend WithEvents RelFrm As GroupBox
    Friend WithEvents RelLyo As TableLayoutPanel
    Friend WithEvents RelHgt As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents RelWid As TextBox
    Friend WithEvents Label8 As Label
    Friend WithEvents Label7 As Label
End Class
