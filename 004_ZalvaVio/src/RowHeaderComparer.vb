''' <summary>
''' Orders DataGridViewRow objects numerically by the value in each row's header cell, so rows sort
''' by header number rather than header text.
''' </summary>
Class RowHeaderComparer : Implements IComparer


    Function Compare(ByVal RecOne As Object, ByVal RecTwo As Object) As Integer Implements IComparer.Compare
        Dim DgvOne As DataGridViewRow = CType(RecOne, DataGridViewRow)
        Dim DgvTwo As DataGridViewRow = CType(RecTwo, DataGridViewRow)
        Dim NumOne As Double = DotNetSupp.GenStrings.ToDouble(DgvOne.HeaderCell.Value.ToString)
        Dim NumTwo As Double = DotNetSupp.GenStrings.ToDouble(DgvTwo.HeaderCell.Value.ToString)

        ' Headers "9" and "10" become 9 and 10, so this returns -1, whereas a text comparison
        ' would put "10" first.
        If NumOne < NumTwo Then
            Return -1
        ElseIf NumOne > NumTwo Then
            Return 1
        Else
            Return 0
        End If

    End Function

End Class
