' The list of drawings that the batch dialogs (DwgProcess, DwgPushObjs, DwgPropsLink,
' DwgRenFiles, DwgRenLayouts) walk through: column 0 holds the drawing's full name,
' StaOne/StaTwo the sizes before and after, column 3 the status of each drawing.
Public Class CtlDwgProc

    Private Sub AddFil_Click(sender As Object, e As EventArgs) Handles AddFil.Click
        Using Dlg As New OpenFileDialog
            Dlg.Filter = "Drawing Files (*.dwg)|*.dwg|All Files (*.*)|*.*"
            Dlg.Multiselect = True
            If Dlg.ShowDialog(Me) = DialogResult.OK Then AddFiles(Dlg.FileNames)
        End Using
    End Sub

    Private Sub AddFol_Click(sender As Object, e As EventArgs) Handles AddFol.Click
        Using Dlg As New FolderBrowserDialog
            If Dlg.ShowDialog(Me) = DialogResult.OK Then
                AddFiles(IO.Directory.GetFiles(Dlg.SelectedPath, "*.dwg"))
            End If
        End Using
    End Sub

    Private Sub DelFil_Click(sender As Object, e As EventArgs) Handles DelFil.Click
        For Each Row As DataGridViewRow In PrcLst.SelectedRows
            PrcLst.Rows.Remove(Row)
        Next
    End Sub

    Private Sub AddFiles(FilNam As IEnumerable(Of String))
        For Each Fil As String In FilNam
            Dim Fnd As Boolean = False
            For Each Row As DataGridViewRow In PrcLst.Rows
                If String.Equals(CStr(Row.Cells(0).Value), Fil, StringComparison.OrdinalIgnoreCase) Then Fnd = True
            Next
            If Not Fnd Then PrcLst.Rows.Add(Fil)
        Next
        PrcLst.AutoResizeColumns()
    End Sub

End Class
