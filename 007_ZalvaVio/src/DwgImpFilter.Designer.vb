<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class DwgImpFilter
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

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.PrcFil = New System.Windows.Forms.Label()
        Me.FilSel = New System.Windows.Forms.Button()
        Me.Frame11 = New System.Windows.Forms.GroupBox()
        Me.FltLst = New System.Windows.Forms.ListBox()
        Me.Frame13 = New System.Windows.Forms.GroupBox()
        Me.FltExp = New System.Windows.Forms.Label()
        Me.Accept = New System.Windows.Forms.Button()
        Me.Cancel = New System.Windows.Forms.Button()
        Me.Help = New System.Windows.Forms.Button()
        Me.Frame1.SuspendLayout()
        Me.Frame11.SuspendLayout()
        Me.Frame13.SuspendLayout()
        Me.SuspendLayout()
        '
        'Frame1
        '
        Me.Frame1.Controls.Add(Me.PrcFil)
        Me.Frame1.Controls.Add(Me.FilSel)
        Me.Frame1.Location = New System.Drawing.Point(8, 8)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Size = New System.Drawing.Size(400, 48)
        Me.Frame1.TabIndex = 0
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "Drawing File"
        '
        'PrcFil
        '
        Me.PrcFil.AutoEllipsis = True
        Me.PrcFil.Location = New System.Drawing.Point(8, 20)
        Me.PrcFil.Name = "PrcFil"
        Me.PrcFil.Size = New System.Drawing.Size(312, 18)
        Me.PrcFil.TabIndex = 0
        '
        'FilSel
        '
        Me.FilSel.Location = New System.Drawing.Point(324, 16)
        Me.FilSel.Name = "FilSel"
        Me.FilSel.Size = New System.Drawing.Size(68, 24)
        Me.FilSel.TabIndex = 1
        Me.FilSel.Text = "Select"
        '
        'Frame11
        '
        Me.Frame11.Controls.Add(Me.FltLst)
        Me.Frame11.Location = New System.Drawing.Point(8, 60)
        Me.Frame11.Name = "Frame11"
        Me.Frame11.Size = New System.Drawing.Size(200, 236)
        Me.Frame11.TabIndex = 1
        Me.Frame11.TabStop = False
        Me.Frame11.Text = "Layer Filters"
        '
        'FltLst
        '
        Me.FltLst.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FltLst.IntegralHeight = False
        Me.FltLst.Name = "FltLst"
        Me.FltLst.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.FltLst.Sorted = True
        Me.FltLst.TabIndex = 0
        '
        'Frame13
        '
        Me.Frame13.Controls.Add(Me.FltExp)
        Me.Frame13.Location = New System.Drawing.Point(216, 60)
        Me.Frame13.Name = "Frame13"
        Me.Frame13.Size = New System.Drawing.Size(192, 236)
        Me.Frame13.TabIndex = 2
        Me.Frame13.TabStop = False
        Me.Frame13.Text = "Filter Expression"
        '
        'FltExp
        '
        Me.FltExp.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FltExp.Name = "FltExp"
        Me.FltExp.TabIndex = 0
        '
        'Accept
        '
        Me.Accept.Location = New System.Drawing.Point(176, 304)
        Me.Accept.Name = "Accept"
        Me.Accept.Size = New System.Drawing.Size(72, 24)
        Me.Accept.TabIndex = 3
        Me.Accept.Text = "OK"
        '
        'Cancel
        '
        Me.Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel.Location = New System.Drawing.Point(256, 304)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(72, 24)
        Me.Cancel.TabIndex = 4
        Me.Cancel.Text = "Cancel"
        '
        'Help
        '
        Me.Help.Location = New System.Drawing.Point(336, 304)
        Me.Help.Name = "Help"
        Me.Help.Size = New System.Drawing.Size(72, 24)
        Me.Help.TabIndex = 5
        Me.Help.Text = "Help"
        '
        'DwgImpFilter
        '
        Me.AcceptButton = Me.Accept
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel
        Me.ClientSize = New System.Drawing.Size(416, 336)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.Frame11)
        Me.Controls.Add(Me.Frame13)
        Me.Controls.Add(Me.Accept)
        Me.Controls.Add(Me.Cancel)
        Me.Controls.Add(Me.Help)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DwgImpFilter"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Import Layer Filters"
        Me.Frame1.ResumeLayout(False)
        Me.Frame11.ResumeLayout(False)
        Me.Frame13.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Frame1 As System.Windows.Forms.GroupBox
    Friend WithEvents PrcFil As System.Windows.Forms.Label
    Friend WithEvents FilSel As System.Windows.Forms.Button
    Friend WithEvents Frame11 As System.Windows.Forms.GroupBox
    Friend WithEvents FltLst As System.Windows.Forms.ListBox
    Friend WithEvents Frame13 As System.Windows.Forms.GroupBox
    Friend WithEvents FltExp As System.Windows.Forms.Label
    Friend WithEvents Accept As System.Windows.Forms.Button
    Friend WithEvents Cancel As System.Windows.Forms.Button
    Friend WithEvents Help As System.Windows.Forms.Button

End Class
