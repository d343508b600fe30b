<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TblCalendar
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
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CalMon = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.CalYea = New System.Windows.Forms.NumericUpDown()
        Me.WekMon = New System.Windows.Forms.CheckBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TblTit = New System.Windows.Forms.TextBox()
        Me.Accept = New System.Windows.Forms.Button()
        Me.Cancel = New System.Windows.Forms.Button()
        Me.Help = New System.Windows.Forms.Button()
        Me.Frame1.SuspendLayout
        CType(Me.CalYea, System.ComponentModel.ISupportInitialize).BeginInit
        Me.SuspendLayout
        '
        'Frame1
        '
        Me.Frame1.Controls.Add(Me.Label1)
        Me.Frame1.Controls.Add(Me.CalMon)
        Me.Frame1.Controls.Add(Me.Label2)
        Me.Frame1.Controls.Add(Me.CalYea)
        Me.Frame1.Controls.Add(Me.WekMon)
        Me.Frame1.Controls.Add(Me.Label8)
        Me.Frame1.Controls.Add(Me.TblTit)
        Me.Frame1.Location = New System.Drawing.Point(6, 6)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Size = New System.Drawing.Size(300, 106)
        Me.Frame1.Text = "Calendar"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(9, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(50, 16)
        Me.Label1.Text = "Month:"
        '
        'CalMon
        '
        Me.CalMon.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CalMon.Location = New System.Drawing.Point(62, 19)
        Me.CalMon.Name = "CalMon"
        Me.CalMon.Size = New System.Drawing.Size(110, 21)
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(180, 22)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(40, 16)
        Me.Label2.Text = "Year:"
        '
        'CalYea
        '
        Me.CalYea.Location = New System.Drawing.Point(222, 19)
        Me.CalYea.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.CalYea.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.CalYea.Name = "CalYea"
        Me.CalYea.Size = New System.Drawing.Size(68, 20)
        Me.CalYea.Value = New Decimal(New Integer() {2000, 0, 0, 0})
        '
        'WekMon
        '
        Me.WekMon.AutoSize = true
        Me.WekMon.Location = New System.Drawing.Point(62, 47)
        Me.WekMon.Name = "WekMon"
        Me.WekMon.Size = New System.Drawing.Size(140, 17)
        Me.WekMon.Text = "Weeks Start On Monday"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(9, 76)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(50, 16)
        Me.Label8.Text = "Title:"
        '
        'TblTit
        '
        Me.TblTit.Location = New System.Drawing.Point(62, 73)
        Me.TblTit.Name = "TblTit"
        Me.TblTit.Size = New System.Drawing.Size(228, 20)
        '
        'Accept
        '
        Me.Accept.Location = New System.Drawing.Point(20, 118)
        Me.Accept.Name = "Accept"
        Me.Accept.Size = New System.Drawing.Size(87, 28)
        Me.Accept.Text = "OK"
        '
        'Cancel
        '
        Me.Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel.Location = New System.Drawing.Point(112, 118)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(87, 28)
        Me.Cancel.Text = "Cancel"
        '
        'Help
        '
        Me.Help.Location = New System.Drawing.Point(204, 118)
        Me.Help.Name = "Help"
        Me.Help.Size = New System.Drawing.Size(87, 28)
        Me.Help.Text = "Help"
        '
        'TblCalendar
        '
        Me.AcceptButton = Me.Accept
        Me.CancelButton = Me.Cancel
        Me.ClientSize = New System.Drawing.Size(312, 154)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.Accept)
        Me.Controls.Add(Me.Cancel)
        Me.Controls.Add(Me.Help)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = false
        Me.MinimizeBox = false
        Me.Name = "TblCalendar"
        Me.ShowIcon = false
        Me.ShowInTaskbar = false
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ZalvaVio Calendar Table"
        Me.Frame1.ResumeLayout(false)
        Me.Frame1.PerformLayout
        CType(Me.CalYea, System.ComponentModel.ISupportInitialize).EndInit
        Me.ResumeLayout(false)

    End Sub
    Friend WithEvents Frame1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CalMon As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CalYea As System.Windows.Forms.NumericUpDown
    Friend WithEvents WekMon As System.Windows.Forms.CheckBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TblTit As System.Windows.Forms.TextBox
    Friend WithEvents Accept As System.Windows.Forms.Button
    Friend WithEvents Cancel As System.Windows.Forms.Button
    Friend WithEvents Help As System.Windows.Forms.Button
End Class
