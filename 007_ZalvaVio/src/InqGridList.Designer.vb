<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class InqGridList
    Inherits System.Windows.Forms.Form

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.LstGrd = New System.Windows.Forms.DataGridView()
        Me.SelObj = New System.Windows.Forms.Button()
        Me.PrtCmd = New System.Windows.Forms.Button()
        Me.Cancel = New System.Windows.Forms.Button()
        CType(Me.LstGrd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LstGrd
        '
        Me.LstGrd.AllowUserToAddRows = False
        Me.LstGrd.AllowUserToDeleteRows = False
        Me.LstGrd.ReadOnly = True
        Me.LstGrd.RowHeadersVisible = False
        Me.LstGrd.Columns.Add("Handle", "Handle")
        Me.LstGrd.Columns.Add("Type", "Type")
        Me.LstGrd.Columns.Add("Layer", "Layer")
        Me.LstGrd.Columns.Add("Color", "Color")
        Me.LstGrd.Columns.Add("Linetype", "Linetype")
        Me.LstGrd.Location = New System.Drawing.Point(12, 12)
        Me.LstGrd.Name = "LstGrd"
        Me.LstGrd.Size = New System.Drawing.Size(520, 290)
        '
        'SelObj
        '
        Me.SelObj.Location = New System.Drawing.Point(295, 310)
        Me.SelObj.Name = "SelObj"
        Me.SelObj.Size = New System.Drawing.Size(75, 23)
        Me.SelObj.Text = "Select <"
        '
        'PrtCmd
        '
        Me.PrtCmd.Location = New System.Drawing.Point(376, 310)
        Me.PrtCmd.Name = "PrtCmd"
        Me.PrtCmd.Size = New System.Drawing.Size(75, 23)
        Me.PrtCmd.Text = "List"
        '
        'Cancel
        '
        Me.Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel.Location = New System.Drawing.Point(457, 310)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(75, 23)
        Me.Cancel.Text = "Close"
        '
        'InqGridList
        '
        Me.CancelButton = Me.Cancel
        Me.ClientSize = New System.Drawing.Size(544, 345)
        Me.Controls.Add(Me.LstGrd)
        Me.Controls.Add(Me.SelObj)
        Me.Controls.Add(Me.PrtCmd)
        Me.Controls.Add(Me.Cancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "InqGridList"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Object List"
        CType(Me.LstGrd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LstGrd As System.Windows.Forms.DataGridView
    Friend WithEvents SelObj As System.Windows.Forms.Button
    Friend WithEvents PrtCmd As System.Windows.Forms.Button
    Friend WithEvents Cancel As System.Windows.Forms.Button

End Class
