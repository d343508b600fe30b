Public Partial Class ColumnWidthDialog
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Same names as Form's AcceptButton and CancelButton properties, which these hide.
    ''' </summary>
    Public WithEvents AcceptButton As System.Windows.Forms.Button
    Public WithEvents CancelButton As System.Windows.Forms.Button

    ''' <summary>
    ''' Passes the buttons held in the fields above to the form's own properties.
    ''' </summary>
    Private Sub ApplyDialogButtons(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        MyBase.AcceptButton = Me.AcceptButton
        MyBase.CancelButton = Me.CancelButton
    End Sub
End Class
