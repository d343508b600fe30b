''' <summary>
''' Layout Find / Replace for LyoManager: the texts are read by the manager after OK.
''' </summary>
Public Class LyoMgrFndRep

  Private Sub Accept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Accept.Click
    DialogResult = System.Windows.Forms.DialogResult.OK
    Close()
  End Sub

  Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
    DialogResult = System.Windows.Forms.DialogResult.Cancel
    Close()
  End Sub

End Class
