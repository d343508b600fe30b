<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AnnEditMulti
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
        Me.SelPnl = New System.Windows.Forms.Panel()
        Me.ObjSel = New System.Windows.Forms.Button()
        Me.ObjRes = New System.Windows.Forms.Label()
        Me.TxtGrd = New System.Windows.Forms.DataGridView()
        Me.ObjTyp = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ObjTxt = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BtnLyo = New System.Windows.Forms.FlowLayoutPanel()
        Me.Cancel = New System.Windows.Forms.Button()
        Me.Accept = New System.Windows.Forms.Button()
        Me.SelPnl.SuspendLayout()
        CType(Me.TxtGrd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.BtnLyo.SuspendLayout()
        Me.SuspendLayout()
        '
        'SelPnl
        '
        Me.SelPnl.Controls.Add(Me.ObjRes)
        Me.SelPnl.Controls.Add(Me.ObjSel)
        Me.SelPnl.Dock = System.Windows.Forms.DockStyle.Top
        Me.SelPnl.Height = 36
        Me.SelPnl.Name = "SelPnl"
        '
        'ObjSel
        '
        Me.ObjSel.Location = New System.Drawing.Point(6, 6)
        Me.ObjSel.Name = "ObjSel"
        Me.ObjSel.Size = New System.Drawing.Size(90, 24)
        Me.ObjSel.TabIndex = 0
        Me.ObjSel.Text = "Select <"
        '
        'ObjRes
        '
        Me.ObjRes.AutoSize = True
        Me.ObjRes.Location = New System.Drawing.Point(104, 11)
        Me.ObjRes.Name = "ObjRes"
        '
        'TxtGrd
        '
        Me.TxtGrd.AllowUserToAddRows = False
        Me.TxtGrd.AllowUserToDeleteRows = False
        Me.TxtGrd.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.TxtGrd.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ObjTyp, Me.ObjTxt})
        Me.TxtGrd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TxtGrd.Name = "TxtGrd"
        Me.TxtGrd.RowHeadersVisible = False
        Me.TxtGrd.TabIndex = 1
        '
        'ObjTyp
        '
        Me.ObjTyp.FillWeight = 30.0!
        Me.ObjTyp.HeaderText = "Object"
        Me.ObjTyp.Name = "ObjTyp"
        Me.ObjTyp.ReadOnly = True
        '
        'ObjTxt
        '
        Me.ObjTxt.FillWeight = 70.0!
        Me.ObjTxt.HeaderText = "Text"
        Me.ObjTxt.Name = "ObjTxt"
        '
        'BtnLyo
        '
        Me.BtnLyo.Controls.Add(Me.Cancel)
        Me.BtnLyo.Controls.Add(Me.Accept)
        Me.BtnLyo.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BtnLyo.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
        Me.BtnLyo.Height = 34
        Me.BtnLyo.Name = "BtnLyo"
        '
        'Cancel
        '
        Me.Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel.Name = "Cancel"
        Me.Cancel.TabIndex = 3
        Me.Cancel.Text = "Cancel"
        '
        'Accept
        '
        Me.Accept.Enabled = False
        Me.Accept.Name = "Accept"
        Me.Accept.TabIndex = 2
        Me.Accept.Text = "OK"
        '
        'AnnEditMulti
        '
        Me.AcceptButton = Me.Accept
        Me.CancelButton = Me.Cancel
        Me.ClientSize = New System.Drawing.Size(460, 320)
        Me.Controls.Add(Me.TxtGrd)
        Me.Controls.Add(Me.SelPnl)
        Me.Controls.Add(Me.BtnLyo)
        Me.Name = "AnnEditMulti"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Edit Multiple Annotations"
        Me.SelPnl.ResumeLayout(False)
        Me.SelPnl.PerformLayout()
        CType(Me.TxtGrd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.BtnLyo.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SelPnl As System.Windows.Forms.Panel
    Friend WithEvents ObjSel As System.Windows.Forms.Button
    Friend WithEvents ObjRes As System.Windows.Forms.Label
    Friend WithEvents TxtGrd As System.Windows.Forms.DataGridView
    Friend WithEvents ObjTyp As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ObjTxt As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BtnLyo As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents Cancel As System.Windows.Forms.Button
    Friend WithEvents Accept As System.Windows.Forms.Button
End Class
