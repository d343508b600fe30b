<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AppAbout
    Inherits System.Windows.Forms.Form

    'Form überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AppAbout))
        Me.LogPic = New System.Windows.Forms.PictureBox()
        Me.PrdDes = New System.Windows.Forms.Label()
        Me.FrmLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.DllDat = New System.Windows.Forms.Label()
        Me.PrdNam = New System.Windows.Forms.Label()
        Me.FilVer = New System.Windows.Forms.Label()
        Me.CpyWrt = New System.Windows.Forms.Label()
        Me.ComNam = New System.Windows.Forms.Label()
        Me.OKButton = New System.Windows.Forms.Button()
        Me.FrmLyo.SuspendLayout()
        Me.SuspendLayout()
        '
        'LogPic
        '
        Me.LogPic.BackColor = System.Drawing.Color.White
        Me.LogPic.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LogPic.Image = CType(resources.GetObject("LogPic.Image"), System.Drawing.Image)
        Me.LogPic.Location = New System.Drawing.Point(3, 3)
        Me.LogPic.Name = "LogPic"
        Me.FrmLyo.SetRowSpan(Me.LogPic, 6)
        Me.LogPic.Size = New System.Drawing.Size(127, 94)
        Me.LogPic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        '
        'PrdDes
        '
        Me.PrdDes.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.PrdDes.AutoSize = True
        Me.PrdDes.Location = New System.Drawing.Point(139, 98)
        Me.PrdDes.Margin = New System.Windows.Forms.Padding(6, 3, 3, 3)
        Me.PrdDes.MaximumSize = New System.Drawing.Size(0, 17)
        Me.PrdDes.Name = "PrdDes"
        Me.PrdDes.Size = New System.Drawing.Size(60, 13)
        Me.PrdDes.Text = "Description"
        Me.PrdDes.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FrmLyo
        '
        Me.FrmLyo.AutoSize = True
        Me.FrmLyo.ColumnCount = 2
        Me.FrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.FrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.FrmLyo.Controls.Add(Me.PrdNam, 1, 0)
        Me.FrmLyo.Controls.Add(Me.FilVer, 1, 1)
        Me.FrmLyo.Controls.Add(Me.CpyWrt, 1, 3)
        Me.FrmLyo.Controls.Add(Me.ComNam, 1, 4)
        Me.FrmLyo.Controls.Add(Me.OKButton, 1, 6)
        Me.FrmLyo.Controls.Add(Me.LogPic, 0, 0)
        Me.FrmLyo.Controls.Add(Me.DllDat, 1, 2)
        Me.FrmLyo.Controls.Add(Me.PrdDes, 1, 5)
        Me.FrmLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FrmLyo.Location = New System.Drawing.Point(9, 9)
        Me.FrmLyo.Name = "FrmLyo"
        Me.FrmLyo.RowCount = 7
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.FrmLyo.Size = New System.Drawing.Size(268, 128)
        '
        'DllDat
        '
        Me.DllDat.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.DllDat.AutoSize = True
        Me.DllDat.Location = New System.Drawing.Point(139, 41)
        Me.DllDat.Margin = New System.Windows.Forms.Padding(6, 3, 3, 3)
        Me.DllDat.MaximumSize = New System.Drawing.Size(0, 17)
        Me.DllDat.Name = "DllDat"
        Me.DllDat.Size = New System.Drawing.Size(53, 13)
        Me.DllDat.Text = "DateTime"
        Me.DllDat.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PrdNam
        '
        Me.PrdNam.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.PrdNam.AutoSize = True
        Me.PrdNam.Location = New System.Drawing.Point(139, 3)
        Me.PrdNam.Margin = New System.Windows.Forms.Padding(6, 3, 3, 3)
        Me.PrdNam.MaximumSize = New System.Drawing.Size(0, 17)
        Me.PrdNam.Name = "PrdNam"
        Me.PrdNam.Size = New System.Drawing.Size(75, 13)
        Me.PrdNam.Text = "Product Name"
        Me.PrdNam.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FilVer
        '
        Me.FilVer.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.FilVer.AutoSize = True
        Me.FilVer.Location = New System.Drawing.Point(139, 22)
        Me.FilVer.Margin = New System.Windows.Forms.Padding(6, 3, 3, 3)
        Me.FilVer.MaximumSize = New System.Drawing.Size(0, 17)
        Me.FilVer.Name = "FilVer"
        Me.FilVer.Size = New System.Drawing.Size(42, 13)
        Me.FilVer.Text = "Version"
        Me.FilVer.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CpyWrt
        '
        Me.CpyWrt.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.CpyWrt.AutoSize = True
        Me.CpyWrt.Location = New System.Drawing.Point(139, 60)
        Me.CpyWrt.Margin = New System.Windows.Forms.Padding(6, 3, 3, 3)
        Me.CpyWrt.MaximumSize = New System.Drawing.Size(0, 17)
        Me.CpyWrt.Name = "CpyWrt"
        Me.CpyWrt.Size = New System.Drawing.Size(51, 13)
        Me.CpyWrt.Text = "Copyright"
        Me.CpyWrt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ComNam
        '
        Me.ComNam.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.ComNam.AutoSize = True
        Me.ComNam.Location = New System.Drawing.Point(139, 79)
        Me.ComNam.Margin = New System.Windows.Forms.Padding(6, 3, 3, 3)
        Me.ComNam.MaximumSize = New System.Drawing.Size(0, 17)
        Me.ComNam.Name = "ComNam"
        Me.ComNam.Size = New System.Drawing.Size(82, 13)
        Me.ComNam.Text = "Company Name"
        Me.ComNam.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'OKButton
        '
        Me.OKButton.AutoSize = True
        Me.OKButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.OKButton.Location = New System.Drawing.Point(136, 117)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(75, 8)
        Me.OKButton.Text = "&OK"
        '
        'AppAbout
        '
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(286, 146)
        Me.Controls.Add(Me.FrmLyo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AppAbout"
        Me.Padding = New System.Windows.Forms.Padding(9)
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "About ZalvaVio"
        Me.FrmLyo.ResumeLayout(False)
        Me.FrmLyo.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LogPic As PictureBox
    Friend WithEvents FrmLyo As TableLayoutPanel
    Friend WithEvents PrdNam As Label
    Friend WithEvents FilVer As Label
    Friend WithEvents CpyWrt As Label
    Friend WithEvents ComNam As Label
    Friend WithEvents OKButton As Button
    Friend WithEvents DllDat As Label
    Friend WithEvents PrdDes As Label
End Class
