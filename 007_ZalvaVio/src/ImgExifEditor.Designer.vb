<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ImgExifEditor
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
        Me.FilTxt = New System.Windows.Forms.TextBox()
        Me.FilLod = New System.Windows.Forms.Button()
        Me.TagGrd = New System.Windows.Forms.DataGridView()
        Me.ColTag = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColNam = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColVal = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Accept = New System.Windows.Forms.Button()
        Me.Cancel = New System.Windows.Forms.Button()
        Me.Help = New System.Windows.Forms.Button()
        CType(Me.TagGrd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'FilTxt
        '
        Me.FilTxt.Location = New System.Drawing.Point(12, 14)
        Me.FilTxt.Name = "FilTxt"
        Me.FilTxt.ReadOnly = True
        Me.FilTxt.Size = New System.Drawing.Size(372, 20)
        '
        'FilLod
        '
        Me.FilLod.Location = New System.Drawing.Point(390, 12)
        Me.FilLod.Name = "FilLod"
        Me.FilLod.Size = New System.Drawing.Size(82, 23)
        Me.FilLod.Text = "Select ..."
        '
        'TagGrd
        '
        Me.TagGrd.AllowUserToAddRows = False
        Me.TagGrd.AllowUserToDeleteRows = False
        Me.TagGrd.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColTag, Me.ColNam, Me.ColVal})
        Me.TagGrd.Location = New System.Drawing.Point(12, 42)
        Me.TagGrd.Name = "TagGrd"
        Me.TagGrd.RowHeadersVisible = False
        Me.TagGrd.Size = New System.Drawing.Size(460, 280)
        '
        'ColTag
        '
        Me.ColTag.HeaderText = "Tag"
        Me.ColTag.Name = "ColTag"
        Me.ColTag.ReadOnly = True
        Me.ColTag.Width = 50
        '
        'ColNam
        '
        Me.ColNam.HeaderText = "Name"
        Me.ColNam.Name = "ColNam"
        Me.ColNam.ReadOnly = True
        Me.ColNam.Width = 130
        '
        'ColVal
        '
        Me.ColVal.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.ColVal.HeaderText = "Value"
        Me.ColVal.Name = "ColVal"
        '
        'Accept
        '
        Me.Accept.Enabled = False
        Me.Accept.Location = New System.Drawing.Point(230, 330)
        Me.Accept.Name = "Accept"
        Me.Accept.Size = New System.Drawing.Size(75, 23)
        Me.Accept.Text = "Save"
        '
        'Cancel
        '
        Me.Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel.Location = New System.Drawing.Point(311, 330)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(75, 23)
        Me.Cancel.Text = "Close"
        '
        'Help
        '
        Me.Help.Location = New System.Drawing.Point(397, 330)
        Me.Help.Name = "Help"
        Me.Help.Size = New System.Drawing.Size(75, 23)
        Me.Help.Text = "Help ..."
        '
        'ImgExifEditor
        '
        Me.AcceptButton = Me.Accept
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel
        Me.ClientSize = New System.Drawing.Size(484, 365)
        Me.Controls.Add(Me.FilTxt)
        Me.Controls.Add(Me.FilLod)
        Me.Controls.Add(Me.TagGrd)
        Me.Controls.Add(Me.Accept)
        Me.Controls.Add(Me.Cancel)
        Me.Controls.Add(Me.Help)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ImgExifEditor"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ZalvaVio Image Exif Editor"
        CType(Me.TagGrd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents FilTxt As System.Windows.Forms.TextBox
    Friend WithEvents FilLod As System.Windows.Forms.Button
    Friend WithEvents TagGrd As System.Windows.Forms.DataGridView
    Friend WithEvents ColTag As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColNam As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColVal As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Accept As System.Windows.Forms.Button
    Friend WithEvents Cancel As System.Windows.Forms.Button
    Friend WithEvents Help As System.Windows.Forms.Button

End Class
