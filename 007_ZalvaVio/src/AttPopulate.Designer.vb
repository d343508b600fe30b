<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AttPopulate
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
        Me.FilNam = New System.Windows.Forms.TextBox()
        Me.FilSel = New System.Windows.Forms.Button()
        Me.TblRet = New System.Windows.Forms.Button()
        Me.Cancel = New System.Windows.Forms.Button()
        Me.ProcFrame = New System.Windows.Forms.GroupBox()
        Me.ProBar = New System.Windows.Forms.ProgressBar()
        Me.ProLbl = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.AttLst = New System.Windows.Forms.ComboBox()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.TblLst = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.SelObj = New System.Windows.Forms.Button()
        Me.FltBlk = New System.Windows.Forms.CheckBox()
        Me.BlkLst = New System.Windows.Forms.ComboBox()
        Me.Accept = New System.Windows.Forms.Button()
        Me.ShoHlp = New System.Windows.Forms.Button()
        Me.ProcFrame.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.SuspendLayout()
        '
        'FilNam
        '
        Me.FilNam.AcceptsReturn = True
        Me.FilNam.BackColor = System.Drawing.SystemColors.Window
        Me.FilNam.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.FilNam.Location = New System.Drawing.Point(79, 24)
        Me.FilNam.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.FilNam.MaxLength = 0
        Me.FilNam.Name = "FilNam"
        Me.FilNam.Size = New System.Drawing.Size(319, 20)
        '
        'FilSel
        '
        Me.FilSel.BackColor = System.Drawing.SystemColors.Control
        Me.FilSel.Location = New System.Drawing.Point(402, 24)
        Me.FilSel.Name = "FilSel"
        Me.FilSel.Size = New System.Drawing.Size(72, 24)
        Me.FilSel.Text = "Select ..."
        '
        'TblRet
        '
        Me.TblRet.BackColor = System.Drawing.SystemColors.Control
        Me.TblRet.Location = New System.Drawing.Point(402, 52)
        Me.TblRet.Name = "TblRet"
        Me.TblRet.Size = New System.Drawing.Size(72, 24)
        Me.TblRet.Text = "Retrieve"
        '
        'Cancel
        '
        Me.Cancel.BackColor = System.Drawing.SystemColors.Control
        Me.Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel.Location = New System.Drawing.Point(215, 239)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(76, 28)
        Me.Cancel.Text = "Cancel"
        '
        'ProcFrame
        '
        Me.ProcFrame.BackColor = System.Drawing.SystemColors.Control
        Me.ProcFrame.Controls.Add(Me.ProBar)
        Me.ProcFrame.Controls.Add(Me.ProLbl)
        Me.ProcFrame.Controls.Add(Me.Label5)
        Me.ProcFrame.Location = New System.Drawing.Point(6, 188)
        Me.ProcFrame.Name = "ProcFrame"
        Me.ProcFrame.Size = New System.Drawing.Size(484, 44)
        Me.ProcFrame.Text = "Processing"
        '
        'ProBar
        '
        Me.ProBar.Location = New System.Drawing.Point(52, 21)
        Me.ProBar.Name = "ProBar"
        Me.ProBar.Size = New System.Drawing.Size(364, 14)
        '
        'ProLbl
        '
        Me.ProLbl.BackColor = System.Drawing.SystemColors.Control
        Me.ProLbl.Location = New System.Drawing.Point(10, 20)
        Me.ProLbl.Name = "ProLbl"
        Me.ProLbl.Size = New System.Drawing.Size(36, 16)
        Me.ProLbl.Text = "0%"
        Me.ProLbl.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Location = New System.Drawing.Point(422, 20)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(56, 16)
        Me.Label5.Text = "Complete"
        '
        'AttLst
        '
        Me.AttLst.BackColor = System.Drawing.SystemColors.Window
        Me.AttLst.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.AttLst.Location = New System.Drawing.Point(79, 80)
        Me.AttLst.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.AttLst.Name = "AttLst"
        Me.AttLst.Size = New System.Drawing.Size(319, 21)
        Me.AttLst.Sorted = True
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.Controls.Add(Me.FilNam)
        Me.Frame2.Controls.Add(Me.FilSel)
        Me.Frame2.Controls.Add(Me.AttLst)
        Me.Frame2.Controls.Add(Me.TblRet)
        Me.Frame2.Controls.Add(Me.TblLst)
        Me.Frame2.Controls.Add(Me.Label2)
        Me.Frame2.Controls.Add(Me.Label3)
        Me.Frame2.Controls.Add(Me.Label4)
        Me.Frame2.Controls.Add(Me.Label6)
        Me.Frame2.Location = New System.Drawing.Point(6, 6)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Size = New System.Drawing.Size(484, 116)
        Me.Frame2.Text = "Data Source"
        '
        'TblLst
        '
        Me.TblLst.BackColor = System.Drawing.SystemColors.Window
        Me.TblLst.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TblLst.Location = New System.Drawing.Point(79, 52)
        Me.TblLst.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.TblLst.Name = "TblLst"
        Me.TblLst.Size = New System.Drawing.Size(319, 21)
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Location = New System.Drawing.Point(4, 28)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(72, 20)
        Me.Label2.Text = "File Name:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Location = New System.Drawing.Point(4, 56)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(72, 20)
        Me.Label3.Text = "Table/Sheet:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Location = New System.Drawing.Point(4, 84)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(72, 20)
        Me.Label4.Text = "Lookup Field:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
        Me.Label6.Location = New System.Drawing.Point(402, 80)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(76, 28)
        Me.Label6.Text = "(Select Inserts to Populate)"
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.SelObj)
        Me.Frame1.Controls.Add(Me.FltBlk)
        Me.Frame1.Controls.Add(Me.BlkLst)
        Me.Frame1.Location = New System.Drawing.Point(6, 128)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Size = New System.Drawing.Size(484, 56)
        Me.Frame1.Text = "Process Set"
        '
        'SelObj
        '
        Me.SelObj.BackColor = System.Drawing.SystemColors.Control
        Me.SelObj.Location = New System.Drawing.Point(10, 20)
        Me.SelObj.Name = "SelObj"
        Me.SelObj.Size = New System.Drawing.Size(99, 25)
        Me.SelObj.Text = "Select Inserts <"
        '
        'FltBlk
        '
        Me.FltBlk.AutoSize = True
        Me.FltBlk.BackColor = System.Drawing.SystemColors.Control
        Me.FltBlk.Location = New System.Drawing.Point(115, 25)
        Me.FltBlk.Name = "FltBlk"
        Me.FltBlk.Size = New System.Drawing.Size(129, 18)
        Me.FltBlk.Text = "Filter by Block Name"
        '
        'BlkLst
        '
        Me.BlkLst.BackColor = System.Drawing.SystemColors.Window
        Me.BlkLst.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.BlkLst.Location = New System.Drawing.Point(244, 24)
        Me.BlkLst.Name = "BlkLst"
        Me.BlkLst.Size = New System.Drawing.Size(230, 21)
        Me.BlkLst.Sorted = True
        '
        'Accept
        '
        Me.Accept.BackColor = System.Drawing.SystemColors.Control
        Me.Accept.Location = New System.Drawing.Point(134, 239)
        Me.Accept.Name = "Accept"
        Me.Accept.Size = New System.Drawing.Size(76, 28)
        Me.Accept.Text = "OK"
        '
        'ShoHlp
        '
        Me.ShoHlp.BackColor = System.Drawing.SystemColors.Control
        Me.ShoHlp.Location = New System.Drawing.Point(294, 239)
        Me.ShoHlp.Name = "ShoHlp"
        Me.ShoHlp.Size = New System.Drawing.Size(76, 28)
        Me.ShoHlp.Text = "Help"
        '
        'AttPopulate
        '
        Me.AcceptButton = Me.Accept
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel
        Me.ClientSize = New System.Drawing.Size(497, 274)
        Me.Controls.Add(Me.Cancel)
        Me.Controls.Add(Me.ProcFrame)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.Accept)
        Me.Controls.Add(Me.ShoHlp)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AttPopulate"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ZalvaVio Attribute Populate"
        Me.ProcFrame.ResumeLayout(False)
        Me.Frame2.ResumeLayout(False)
        Me.Frame2.PerformLayout()
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents FilNam As System.Windows.Forms.TextBox
    Public WithEvents FilSel As System.Windows.Forms.Button
    Public WithEvents TblRet As System.Windows.Forms.Button
    Public WithEvents Cancel As System.Windows.Forms.Button
    Public WithEvents ProcFrame As System.Windows.Forms.GroupBox
    Friend WithEvents ProBar As System.Windows.Forms.ProgressBar
    Public WithEvents ProLbl As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents AttLst As System.Windows.Forms.ComboBox
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents TblLst As System.Windows.Forms.ComboBox
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents SelObj As System.Windows.Forms.Button
    Public WithEvents FltBlk As System.Windows.Forms.CheckBox
    Public WithEvents BlkLst As System.Windows.Forms.ComboBox
    Public WithEvents Accept As System.Windows.Forms.Button
    Public WithEvents ShoHlp As System.Windows.Forms.Button
End Class
