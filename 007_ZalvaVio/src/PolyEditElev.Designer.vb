<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PolyEditElev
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SelPol = New System.Windows.Forms.Button()
        Me.ResGrd = New System.Windows.Forms.DataGridView()
        Me.Accept = New System.Windows.Forms.Button()
        Me.Cancel = New System.Windows.Forms.Button()
        CType(Me.ResGrd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SelPol
        '
        Me.SelPol.Location = New System.Drawing.Point(12, 12)
        Me.SelPol.Name = "SelPol"
        Me.SelPol.Size = New System.Drawing.Size(120, 25)
        Me.SelPol.TabIndex = 0
        Me.SelPol.Text = "Select Polyline"
        '
        'ResGrd
        '
        Me.ResGrd.Location = New System.Drawing.Point(12, 43)
        Me.ResGrd.Name = "ResGrd"
        Me.ResGrd.Size = New System.Drawing.Size(260, 200)
        Me.ResGrd.TabIndex = 1
        '
        'Accept
        '
        Me.Accept.Location = New System.Drawing.Point(116, 249)
        Me.Accept.Name = "Accept"
        Me.Accept.Size = New System.Drawing.Size(75, 25)
        Me.Accept.TabIndex = 2
        Me.Accept.Text = "OK"
        '
        'Cancel
        '
        Me.Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel.Location = New System.Drawing.Point(197, 249)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(75, 25)
        Me.Cancel.TabIndex = 3
        Me.Cancel.Text = "Cancel"
        '
        'PolyEditElev
        '
        Me.AcceptButton = Me.Accept
        Me.CancelButton = Me.Cancel
        Me.ClientSize = New System.Drawing.Size(284, 286)
        Me.Controls.Add(Me.SelPol)
        Me.Controls.Add(Me.ResGrd)
        Me.Controls.Add(Me.Accept)
        Me.Controls.Add(Me.Cancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "PolyEditElev"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Polyline Vertex Elevations"
        CType(Me.ResGrd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents SelPol As System.Windows.Forms.Button
    Friend WithEvents ResGrd As System.Windows.Forms.DataGridView
    Friend WithEvents Accept As System.Windows.Forms.Button
    Friend WithEvents Cancel As System.Windows.Forms.Button
End Class
