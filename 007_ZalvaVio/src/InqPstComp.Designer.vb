<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class InqPstComp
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
        Me.FilNm1 = New System.Windows.Forms.TextBox()
        Me.FilSl1 = New System.Windows.Forms.Button()
        Me.FilNm2 = New System.Windows.Forms.TextBox()
        Me.FilSl2 = New System.Windows.Forms.Button()
        Me.DifLst = New System.Windows.Forms.ListBox()
        Me.Compare = New System.Windows.Forms.Button()
        Me.Cancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'FilNm1
        '
        Me.FilNm1.Location = New System.Drawing.Point(12, 12)
        Me.FilNm1.Name = "FilNm1"
        Me.FilNm1.Size = New System.Drawing.Size(400, 20)
        '
        'FilSl1
        '
        Me.FilSl1.Location = New System.Drawing.Point(418, 10)
        Me.FilSl1.Name = "FilSl1"
        Me.FilSl1.Size = New System.Drawing.Size(30, 23)
        Me.FilSl1.Text = "..."
        '
        'FilNm2
        '
        Me.FilNm2.Location = New System.Drawing.Point(12, 40)
        Me.FilNm2.Name = "FilNm2"
        Me.FilNm2.Size = New System.Drawing.Size(400, 20)
        '
        'FilSl2
        '
        Me.FilSl2.Location = New System.Drawing.Point(418, 38)
        Me.FilSl2.Name = "FilSl2"
        Me.FilSl2.Size = New System.Drawing.Size(30, 23)
        Me.FilSl2.Text = "..."
        '
        'DifLst
        '
        Me.DifLst.HorizontalScrollbar = True
        Me.DifLst.Location = New System.Drawing.Point(12, 68)
        Me.DifLst.Name = "DifLst"
        Me.DifLst.Size = New System.Drawing.Size(436, 238)
        '
        'Compare
        '
        Me.Compare.Location = New System.Drawing.Point(292, 314)
        Me.Compare.Name = "Compare"
        Me.Compare.Size = New System.Drawing.Size(75, 23)
        Me.Compare.Text = "Compare"
        '
        'Cancel
        '
        Me.Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel.Location = New System.Drawing.Point(373, 314)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(75, 23)
        Me.Cancel.Text = "Close"
        '
        'InqPstComp
        '
        Me.AcceptButton = Me.Compare
        Me.CancelButton = Me.Cancel
        Me.ClientSize = New System.Drawing.Size(460, 349)
        Me.Controls.Add(Me.FilNm1)
        Me.Controls.Add(Me.FilSl1)
        Me.Controls.Add(Me.FilNm2)
        Me.Controls.Add(Me.FilSl2)
        Me.Controls.Add(Me.DifLst)
        Me.Controls.Add(Me.Compare)
        Me.Controls.Add(Me.Cancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "InqPstComp"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Compare Plot Style Tables"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents FilNm1 As System.Windows.Forms.TextBox
    Friend WithEvents FilSl1 As System.Windows.Forms.Button
    Friend WithEvents FilNm2 As System.Windows.Forms.TextBox
    Friend WithEvents FilSl2 As System.Windows.Forms.Button
    Friend WithEvents DifLst As System.Windows.Forms.ListBox
    Friend WithEvents Compare As System.Windows.Forms.Button
    Friend WithEvents Cancel As System.Windows.Forms.Button

End Class
