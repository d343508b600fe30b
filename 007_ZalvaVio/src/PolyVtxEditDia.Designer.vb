<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PolyVtxEditDia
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
        Me.Accept = New System.Windows.Forms.Button
        Me.Cancel = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.HelpShow = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.VtxElv = New System.Windows.Forms.TextBox
        Me.VtxNor = New System.Windows.Forms.TextBox
        Me.VtxEas = New System.Windows.Forms.TextBox
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Frame1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Accept
        '
        Me.Accept.Location = New System.Drawing.Point(23, 120)
        Me.Accept.Name = "Accept"
        Me.Accept.Size = New System.Drawing.Size(60, 25)
        Me.Accept.Text = "OK"
        '
        'Cancel
        '
        Me.Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel.Location = New System.Drawing.Point(89, 120)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(60, 25)
        Me.Cancel.Text = "Cancel"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(10, 52)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(52, 16)
        Me.Label2.Text = "Easting:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'HelpShow
        '
        Me.HelpShow.Location = New System.Drawing.Point(155, 120)
        Me.HelpShow.Name = "HelpShow"
        Me.HelpShow.Size = New System.Drawing.Size(60, 25)
        Me.HelpShow.Text = "Help"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(10, 80)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(52, 16)
        Me.Label3.Text = "Elevation:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'VtxElv
        '
        Me.VtxElv.AcceptsReturn = True
        Me.VtxElv.BackColor = System.Drawing.SystemColors.Window
        Me.VtxElv.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.VtxElv.Location = New System.Drawing.Point(66, 76)
        Me.VtxElv.MaxLength = 0
        Me.VtxElv.Name = "VtxElv"
        Me.VtxElv.Size = New System.Drawing.Size(148, 20)
        '
        'VtxNor
        '
        Me.VtxNor.AcceptsReturn = True
        Me.VtxNor.BackColor = System.Drawing.SystemColors.Window
        Me.VtxNor.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.VtxNor.Location = New System.Drawing.Point(66, 20)
        Me.VtxNor.MaxLength = 0
        Me.VtxNor.Name = "VtxNor"
        Me.VtxNor.Size = New System.Drawing.Size(148, 20)
        '
        'VtxEas
        '
        Me.VtxEas.AcceptsReturn = True
        Me.VtxEas.BackColor = System.Drawing.SystemColors.Window
        Me.VtxEas.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.VtxEas.Location = New System.Drawing.Point(66, 48)
        Me.VtxEas.MaxLength = 0
        Me.VtxEas.Name = "VtxEas"
        Me.VtxEas.Size = New System.Drawing.Size(148, 20)
        '
        'Frame1
        '
        Me.Frame1.Controls.Add(Me.VtxElv)
        Me.Frame1.Controls.Add(Me.VtxNor)
        Me.Frame1.Controls.Add(Me.VtxEas)
        Me.Frame1.Controls.Add(Me.Label1)
        Me.Frame1.Controls.Add(Me.Label2)
        Me.Frame1.Controls.Add(Me.Label3)
        Me.Frame1.Location = New System.Drawing.Point(6, 6)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Size = New System.Drawing.Size(224, 108)
        Me.Frame1.Text = "Coordinates"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(10, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(52, 16)
        Me.Label1.Text = "Northing:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'PolyVtxEditDia
        '
        Me.AcceptButton = Me.Accept
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel
        Me.ClientSize = New System.Drawing.Size(238, 152)
        Me.Controls.Add(Me.Accept)
        Me.Controls.Add(Me.Cancel)
        Me.Controls.Add(Me.HelpShow)
        Me.Controls.Add(Me.Frame1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "PolyVtxEditDia"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "MapWorks Polyline Vertex Edit"
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents Accept As System.Windows.Forms.Button
    Public WithEvents Cancel As System.Windows.Forms.Button
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents HelpShow As System.Windows.Forms.Button
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents VtxElv As System.Windows.Forms.TextBox
    Public WithEvents VtxNor As System.Windows.Forms.TextBox
    Public WithEvents VtxEas As System.Windows.Forms.TextBox
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents Label1 As System.Windows.Forms.Label
End Class
