''' <summary>
''' The pick-list dialog: a list of items (one or several to choose), a description box below it,
''' and OK / Cancel. The caller fills the list, sets the selection mode and reads the choice.
''' </summary>
Public Class GenSelectCls
  Inherits Form

  Friend LstBox As New ListBox
  Friend DesLbl As New Label
  Friend DesTxt As New TextBox
  Friend Accept As New Button
  Friend Cancel As New Button

  Public Sub New()
    Me.SuspendLayout()
    Me.ClientSize = New Size(320, 360)
    Me.FormBorderStyle = FormBorderStyle.FixedDialog
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.ShowInTaskbar = False
    Me.StartPosition = FormStartPosition.Manual
    LstBox.SetBounds(8, 8, 304, 220)
    LstBox.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right Or AnchorStyles.Bottom
    DesLbl.SetBounds(8, 234, 304, 16)
    DesLbl.Text = "Description:"
    DesTxt.SetBounds(8, 252, 304, 64)
    DesTxt.Multiline = True
    DesTxt.ReadOnly = True
    Accept.SetBounds(156, 326, 75, 26)
    Accept.Text = "OK"
    Accept.DialogResult = DialogResult.OK
    Cancel.SetBounds(237, 326, 75, 26)
    Cancel.Text = "Cancel"
    Cancel.DialogResult = DialogResult.Cancel
    Me.AcceptButton = Accept
    Me.CancelButton = Cancel
    Me.Controls.AddRange(New Control() {LstBox, DesLbl, DesTxt, Accept, Cancel})
    Me.ResumeLayout(False)
  End Sub
End Class
