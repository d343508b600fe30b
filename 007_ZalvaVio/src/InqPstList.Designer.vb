<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class InqPstList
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
        Me.PstGrd = New System.Windows.Forms.DataGridView()
        Me.PrtCmd = New System.Windows.Forms.Button()
        Me.Cancel = New System.Windows.Forms.Button()
        CType(Me.PstGrd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PstGrd
        '
        Me.PstGrd.AllowUserToAddRows = False
        Me.PstGrd.AllowUserToDeleteRows = False
        Me.PstGrd.ReadOnly = True
        Me.PstGrd.RowHeadersVisible = False
        Me.PstGrd.Columns.Add("Layout", "Layout")
        Me.PstGrd.Columns.Add("StyleSheet", "Plot Style Table")
        Me.PstGrd.Location = New System.Drawing.Point(12, 12)
        Me.PstGrd.Name = "PstGrd"
        Me.PstGrd.Size = New System.Drawing.Size(360, 230)
        '
        'PrtCmd
        '
        Me.PrtCmd.Location = New System.Drawing.Point(216, 250)
        Me.PrtCmd.Name = "PrtCmd"
        Me.PrtCmd.Size = New System.Drawing.Size(75, 23)
        Me.PrtCmd.Text = "List"
        '
        'Cancel
        '
        Me.Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel.Location = New System.Drawing.Point(297, 250)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(75, 23)
        Me.Cancel.Text = "Close"
        '
        'InqPstList
        '
        Me.CancelButton = Me.Cancel
        Me.ClientSize = New System.Drawing.Size(384, 285)
        Me.Controls.Add(Me.PstGrd)
        Me.Controls.Add(Me.PrtCmd)
        Me.Controls.Add(Me.Cancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "InqPstList"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Plot Style Tables"
        CType(Me.PstGrd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PstGrd As System.Windows.Forms.DataGridView
    Friend WithEvents PrtCmd As System.Windows.Forms.Button
    Friend WithEvents Cancel As System.Windows.Forms.Button

End Class
