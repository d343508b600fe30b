Imports System.Collections
Friend Class RowHeaderComparer
    Implements IComparer
    Public Function Compare(ByVal RecOne As Object, ByVal RecTwo As Object) As Integer Implements IComparer.Compare
        Dim RowOne As DataGridViewRow = CType(RecOne, DataGridViewRow)
        Dim RowTwo As DataGridViewRow = CType(RecTwo, DataGridViewRow)
        Dim RN1, RN2 As Double
        ' Every row needs a non-null header value, since ToString on Nothing throws.
        RN1 = ToDouble(RowOne.HeaderCell.Value.ToString)
        RN2 = ToDouble(RowTwo.HeaderCell.Value.ToString)
        If RN1 < RN2 Then
            Return -1
        ElseIf RN1 > RN2 Then
            Return 1
        Else : Return 0
        End If
    End Function


End Class
