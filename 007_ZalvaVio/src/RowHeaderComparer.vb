Imports System.Collections          ' Must use this namespace.
Imports System.Windows.Forms        ' This is for the DataGridViewRow type.
Imports DotNetSupp.GenStrings

Friend Class RowHeaderComparer
    Implements IComparer ' The IComparer interface resides in the 
    ' System.Collections namespace.

    ' The "Compare" method from the IComparer interface. Compares the row
    ' header values of two rows as numbers.
    ' Parameters
    '   RecOne  -  First record to consider.
    '   RecTwo  -  Second record to consider.
    Public Function Compare(ByVal RecOne As Object, ByVal RecTwo As Object) As Integer _
                Implements IComparer.Compare
        ' Both items must be DataGridViewRow objects, or the cast throws.
        Dim DataRow1 As DataGridViewRow = CType(RecOne, DataGridViewRow)
        Dim DataRow2 As DataGridViewRow = CType(RecTwo, DataGridViewRow)
        ' A header cell with no value makes ToString fail, so every sorted row needs a header
        ' value.
        Dim RowText1 As Double = ToDouble(DataRow1.HeaderCell.Value.ToString)
        Dim RowText2 As Double = ToDouble(DataRow2.HeaderCell.Value.ToString)
        ' Numeric order, so a header of 10 sorts after 9.
        If RowText1 < RowText2 Then
            Return -1
        ElseIf RowText1 > RowText2 Then
            Return 1
        Else
            Return 0
        End If
    End Function
End Class
