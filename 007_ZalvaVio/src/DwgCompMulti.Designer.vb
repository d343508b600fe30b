<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class DwgCompMulti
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
        Me.FilLst = New System.Windows.Forms.ListBox()
        Me.FilAdd = New System.Windows.Forms.Button()
        Me.FilRem = New System.Windows.Forms.Button()
        Me.ResGrd = New System.Windows.Forms.DataGridView()
        Me.ColDwg = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColCat = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColNam = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColSta = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Accept = New System.Windows.Forms.Button()
        Me.Cancel = New System.Windows.Forms.Button()
        Me.Help = New System.Windows.Forms.Button()
        Me.Frame1.SuspendLayout()
        CType(Me.ResGrd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Frame1
        '
        Me.Frame1.Controls.Add(Me.FilLst)
        Me.Frame1.Controls.Add(Me.FilAdd)
        Me.Frame1.Controls.Add(Me.FilRem)
        Me.Frame1.Location = New System.Drawing.Point(8, 8)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Size = New System.Drawing.Size(560, 132)
        Me.Frame1.TabIndex = 0
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "Drawings (the first is compared with each other one)"
        '
        'FilLst
        '
        Me.FilLst.HorizontalScrollbar = True
        Me.FilLst.IntegralHeight = False
        Me.FilLst.Location = New System.Drawing.Point(8, 18)
        Me.FilLst.Name = "FilLst"
        Me.FilLst.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.FilLst.Size = New System.Drawing.Size(464, 106)
        Me.FilLst.TabIndex = 0
        '
        'FilAdd
        '
        Me.FilAdd.Location = New System.Drawing.Point(480, 18)
        Me.FilAdd.Name = "FilAdd"
        Me.FilAdd.Size = New System.Drawing.Size(72, 24)
        Me.FilAdd.TabIndex = 1
        Me.FilAdd.Text = "Add"
        '
        'FilRem
        '
        Me.FilRem.Location = New System.Drawing.Point(480, 48)
        Me.FilRem.Name = "FilRem"
        Me.FilRem.Size = New System.Drawing.Size(72, 24)
        Me.FilRem.TabIndex = 2
        Me.FilRem.Text = "Remove"
        '
        'ResGrd
        '
        Me.ResGrd.AllowUserToAddRows = False
        Me.ResGrd.AllowUserToDeleteRows = False
        Me.ResGrd.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.ResGrd.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColDwg, Me.ColCat, Me.ColNam, Me.ColSta})
        Me.ResGrd.Location = New System.Drawing.Point(8, 148)
        Me.ResGrd.Name = "ResGrd"
        Me.ResGrd.ReadOnly = True
        Me.ResGrd.RowHeadersVisible = False
        Me.ResGrd.Size = New System.Drawing.Size(560, 240)
        Me.ResGrd.TabIndex = 1
        '
        'ColDwg
        '
        Me.ColDwg.HeaderText = "Drawing"
        Me.ColDwg.Name = "ColDwg"
        Me.ColDwg.Width = 160
        '
        'ColCat
        '
        Me.ColCat.HeaderText = "Category"
        Me.ColCat.Name = "ColCat"
        '
        'ColNam
        '
        Me.ColNam.HeaderText = "Name"
        Me.ColNam.Name = "ColNam"
        Me.ColNam.Width = 180
        '
        'ColSta
        '
        Me.ColSta.HeaderText = "Status"
        Me.ColSta.Name = "ColSta"
        '
        'Accept
        '
        Me.Accept.Location = New System.Drawing.Point(336, 396)
        Me.Accept.Name = "Accept"
        Me.Accept.Size = New System.Drawing.Size(72, 24)
        Me.Accept.TabIndex = 2
        Me.Accept.Text = "Compare"
        '
        'Cancel
        '
        Me.Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel.Location = New System.Drawing.Point(416, 396)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(72, 24)
        Me.Cancel.TabIndex = 3
        Me.Cancel.Text = "Close"
        '
        'Help
        '
        Me.Help.Location = New System.Drawing.Point(496, 396)
        Me.Help.Name = "Help"
        Me.Help.Size = New System.Drawing.Size(72, 24)
        Me.Help.TabIndex = 4
        Me.Help.Text = "Help"
        '
        'DwgCompMulti
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel
        Me.ClientSize = New System.Drawing.Size(576, 428)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.ResGrd)
        Me.Controls.Add(Me.Accept)
        Me.Controls.Add(Me.Cancel)
        Me.Controls.Add(Me.Help)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DwgCompMulti"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Compare Multiple Drawings"
        Me.Frame1.ResumeLayout(False)
        CType(Me.ResGrd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Frame1 As System.Windows.Forms.GroupBox
    Friend WithEvents FilLst As System.Windows.Forms.ListBox
    Friend WithEvents FilAdd As System.Windows.Forms.Button
    Friend WithEvents FilRem As System.Windows.Forms.Button
    Friend WithEvents ResGrd As System.Windows.Forms.DataGridView
    Friend WithEvents ColDwg As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColCat As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColNam As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColSta As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Accept As System.Windows.Forms.Button
    Friend WithEvents Cancel As System.Windows.Forms.Button
    Friend WithEvents Help As System.Windows.Forms.Button

End Class
