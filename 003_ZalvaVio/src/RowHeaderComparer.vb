' Sorts DataGridView rows in ascending order by the number in each row's header cell.
#Region "Importsetc."
Imports System.Collections


#End Region
Class RowHeaderComparer
    Implements IComparer


    ''' <summary>
    ''' Both arguments must be DataGridViewRow objects whose header cells hold a value, or the cast
    ''' or ToString fails.
    ''' </summary>
    Public Function Compare(ByVal RecOne As Object, ByVal RecTwo As Object) As Integer Implements System.Collections.IComparer.Compare
        Dim RowOne As System.Windows.Forms.DataGridViewRow = CType(RecOne, System.Windows.Forms.DataGridViewRow)
        Dim RowTwo As System.Windows.Forms.DataGridViewRow = CType(RecTwo, System.Windows.Forms.DataGridViewRow)
        ' Headers are compared as numbers rather than text, so a row headed 9 comes before one
        ' headed 10.
        Dim ValueOne As Double = SupGenStrings.ToDouble(RowOne.HeaderCell.Value.ToString)
        Dim ValueTwo As Double = SupGenStrings.ToDouble(RowTwo.HeaderCell.Value.ToString)
        If ValueOne < ValueTwo Then
            Return -1
        End If
        If ValueOne > ValueTwo Then
            Return 1
        End If
        ' Rows with equal header numbers compare as equal.
        Return 0
    End Function

End Class
