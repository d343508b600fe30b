<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtlDwgProc
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.PrcLst = New System.Windows.Forms.DataGridView()
        Me.DwgNam = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.StaOne = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.StaTwo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Status = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BtnPan = New System.Windows.Forms.FlowLayoutPanel()
        Me.AddFil = New System.Windows.Forms.Button()
        Me.AddFol = New System.Windows.Forms.Button()
        Me.DelFil = New System.Windows.Forms.Button()
        CType(Me.PrcLst, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.BtnPan.SuspendLayout()
        Me.SuspendLayout()
        '
        'PrcLst
        '
        Me.PrcLst.AllowUserToAddRows = False
        Me.PrcLst.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DwgNam, Me.StaOne, Me.StaTwo, Me.Status})
        Me.PrcLst.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PrcLst.Location = New System.Drawing.Point(0, 0)
        Me.PrcLst.Name = "PrcLst"
        Me.PrcLst.ReadOnly = True
        Me.PrcLst.RowHeadersVisible = False
        Me.PrcLst.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.PrcLst.Size = New System.Drawing.Size(400, 120)
        '
        'DwgNam
        '
        Me.DwgNam.HeaderText = "Drawing"
        Me.DwgNam.Name = "DwgNam"
        '
        'StaOne
        '
        Me.StaOne.HeaderText = "Before"
        Me.StaOne.Name = "StaOne"
        '
        'StaTwo
        '
        Me.StaTwo.HeaderText = "After"
        Me.StaTwo.Name = "StaTwo"
        '
        'Status
        '
        Me.Status.HeaderText = "Status"
        Me.Status.Name = "Status"
        '
        'BtnPan
        '
        Me.BtnPan.AutoSize = True
        Me.BtnPan.Controls.Add(Me.AddFil)
        Me.BtnPan.Controls.Add(Me.AddFol)
        Me.BtnPan.Controls.Add(Me.DelFil)
        Me.BtnPan.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BtnPan.Name = "BtnPan"
        '
        'AddFil
        '
        Me.AddFil.Name = "AddFil"
        Me.AddFil.Text = "Add Files"
        '
        'AddFol
        '
        Me.AddFol.Name = "AddFol"
        Me.AddFol.Text = "Add Folder"
        '
        'DelFil
        '
        Me.DelFil.Name = "DelFil"
        Me.DelFil.Text = "Remove"
        '
        'CtlDwgProc
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PrcLst)
        Me.Controls.Add(Me.BtnPan)
        Me.Name = "CtlDwgProc"
        Me.Size = New System.Drawing.Size(400, 160)
        CType(Me.PrcLst, System.ComponentModel.ISupportInitialize).EndInit()
        Me.BtnPan.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PrcLst As System.Windows.Forms.DataGridView
    Friend WithEvents DwgNam As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents StaOne As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents StaTwo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Status As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BtnPan As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents AddFil As System.Windows.Forms.Button
    Friend WithEvents AddFol As System.Windows.Forms.Button
    Friend WithEvents DelFil As System.Windows.Forms.Button

End Class
