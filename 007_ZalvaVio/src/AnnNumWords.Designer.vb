<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AnnNumWords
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
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.CaseLayout = New System.Windows.Forms.TableLayoutPanel()
        Me.CasTit = New System.Windows.Forms.RadioButton()
        Me.CasSen = New System.Windows.Forms.RadioButton()
        Me.CasLow = New System.Windows.Forms.RadioButton()
        Me.CasUpp = New System.Windows.Forms.RadioButton()
        Me.CasNon = New System.Windows.Forms.RadioButton()
        Me.Help = New System.Windows.Forms.Button()
        Me.ObjSel = New System.Windows.Forms.Button()
        Me.ObjRes = New System.Windows.Forms.Label()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.Accept = New System.Windows.Forms.Button()
        Me.Cancel = New System.Windows.Forms.Button()
        Me.Frame2.SuspendLayout()
        Me.CaseLayout.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.Controls.Add(Me.CaseLayout)
        Me.Frame2.Location = New System.Drawing.Point(6, 68)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Size = New System.Drawing.Size(357, 48)
        Me.Frame2.Text = "Case Override"
        '
        'CaseLayout
        '
        Me.CaseLayout.AutoSize = True
        Me.CaseLayout.ColumnCount = 5
        Me.CaseLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.CaseLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.CaseLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.CaseLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.CaseLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.CaseLayout.Controls.Add(Me.CasTit, 4, 0)
        Me.CaseLayout.Controls.Add(Me.CasSen, 3, 0)
        Me.CaseLayout.Controls.Add(Me.CasLow, 2, 0)
        Me.CaseLayout.Controls.Add(Me.CasUpp, 1, 0)
        Me.CaseLayout.Controls.Add(Me.CasNon, 0, 0)
        Me.CaseLayout.Location = New System.Drawing.Point(10, 16)
        Me.CaseLayout.Name = "CaseLayout"
        Me.CaseLayout.RowCount = 1
        Me.CaseLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.CaseLayout.Size = New System.Drawing.Size(335, 26)
        '
        'CasTit
        '
        Me.CasTit.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CasTit.AutoSize = True
        Me.CasTit.Location = New System.Drawing.Point(281, 3)
        Me.CasTit.Name = "CasTit"
        Me.CasTit.Size = New System.Drawing.Size(51, 20)
        Me.CasTit.Text = "Title"
        '
        'CasSen
        '
        Me.CasSen.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CasSen.AutoSize = True
        Me.CasSen.Location = New System.Drawing.Point(198, 3)
        Me.CasSen.Name = "CasSen"
        Me.CasSen.Size = New System.Drawing.Size(77, 20)
        Me.CasSen.Text = "Sentence"
        '
        'CasLow
        '
        Me.CasLow.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CasLow.AutoSize = True
        Me.CasLow.Location = New System.Drawing.Point(132, 3)
        Me.CasLow.Name = "CasLow"
        Me.CasLow.Size = New System.Drawing.Size(60, 20)
        Me.CasLow.Text = "Lower"
        '
        'CasUpp
        '
        Me.CasUpp.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CasUpp.AutoSize = True
        Me.CasUpp.Location = New System.Drawing.Point(66, 3)
        Me.CasUpp.Name = "CasUpp"
        Me.CasUpp.Size = New System.Drawing.Size(60, 20)
        Me.CasUpp.Text = "Upper"
        '
        'CasNon
        '
        Me.CasNon.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CasNon.AutoSize = True
        Me.CasNon.Checked = True
        Me.CasNon.Location = New System.Drawing.Point(3, 3)
        Me.CasNon.Name = "CasNon"
        Me.CasNon.Size = New System.Drawing.Size(57, 20)
        Me.CasNon.Text = "None"
        '
        'Help
        '
        Me.Help.BackColor = System.Drawing.SystemColors.Control
        Me.Help.Location = New System.Drawing.Point(232, 122)
        Me.Help.Name = "Help"
        Me.Help.Size = New System.Drawing.Size(80, 28)
        Me.Help.Text = "Help"
        '
        'ObjSel
        '
        Me.ObjSel.BackColor = System.Drawing.SystemColors.Control
        Me.ObjSel.Location = New System.Drawing.Point(10, 20)
        Me.ObjSel.Name = "ObjSel"
        Me.ObjSel.Size = New System.Drawing.Size(64, 25)
        Me.ObjSel.Text = "< Select"
        '
        'ObjRes
        '
        Me.ObjRes.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.ObjRes.AutoSize = True
        Me.ObjRes.BackColor = System.Drawing.SystemColors.Control
        Me.ObjRes.Location = New System.Drawing.Point(78, 27)
        Me.ObjRes.Name = "ObjRes"
        Me.ObjRes.Size = New System.Drawing.Size(103, 13)
        Me.ObjRes.Text = "(0) Objects Selected"
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.ObjSel)
        Me.Frame1.Controls.Add(Me.ObjRes)
        Me.Frame1.Location = New System.Drawing.Point(6, 6)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Size = New System.Drawing.Size(357, 56)
        Me.Frame1.Text = "Annotation Objects"
        '
        'Accept
        '
        Me.Accept.BackColor = System.Drawing.SystemColors.Control
        Me.Accept.Enabled = False
        Me.Accept.Location = New System.Drawing.Point(64, 122)
        Me.Accept.Name = "Accept"
        Me.Accept.Size = New System.Drawing.Size(80, 28)
        Me.Accept.Text = "OK"
        '
        'Cancel
        '
        Me.Cancel.BackColor = System.Drawing.SystemColors.Control
        Me.Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel.Location = New System.Drawing.Point(148, 122)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(80, 28)
        Me.Cancel.Text = "Cancel"
        '
        'AnnNumWords
        '
        Me.AcceptButton = Me.Accept
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel
        Me.ClientSize = New System.Drawing.Size(371, 158)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.Help)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.Accept)
        Me.Controls.Add(Me.Cancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AnnNumWords"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ZalvaVio Number Words"
        Me.Frame2.ResumeLayout(False)
        Me.Frame2.PerformLayout()
        Me.CaseLayout.ResumeLayout(False)
        Me.CaseLayout.PerformLayout()
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents Help As System.Windows.Forms.Button
    Public WithEvents ObjSel As System.Windows.Forms.Button
    Public WithEvents ObjRes As System.Windows.Forms.Label
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents Accept As System.Windows.Forms.Button
    Public WithEvents Cancel As System.Windows.Forms.Button
    Friend WithEvents CasNon As System.Windows.Forms.RadioButton
    Friend WithEvents CaseLayout As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents CasTit As System.Windows.Forms.RadioButton
    Friend WithEvents CasSen As System.Windows.Forms.RadioButton
    Friend WithEvents CasLow As System.Windows.Forms.RadioButton
    Friend WithEvents CasUpp As System.Windows.Forms.RadioButton

End Class
