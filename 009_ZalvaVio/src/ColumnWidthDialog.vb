Public Partial Class ColumnWidthDialog
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Same names as Form's AcceptButton and CancelButton properties, which these hide.
    ''' </summary>
    Public WithEvents AcceptButton As System.Windows.Forms.Button
    Public WithEvents CancelButton As System.Windows.Forms.Button
End Class
