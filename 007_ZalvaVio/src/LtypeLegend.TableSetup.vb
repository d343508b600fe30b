Imports Teigha.DatabaseServices

' The table set-up that LtypeLegend calls.
Partial Public Class LtypeLegend

  ''' <summary>
  ''' Sizes the table to a title row and a header row: the title across the first row, each column's
  ''' name as its header, its width and alignment.
  ''' </summary>
  Private Sub Initialize(ByVal CurTbl As Table, ByVal TblTit As String, ByVal TblCol As List(Of TableColumn))
    CurTbl.SetSize(2, Math.Max(TblCol.Count, 1))
    CurTbl.Cells(0, 0).TextString = TblTit
    For ColIdx As Integer = 0 To TblCol.Count - 1
      CurTbl.Columns(ColIdx).Name = TblCol(ColIdx).ColNam
      CurTbl.Columns(ColIdx).Width = TblCol(ColIdx).ColWid
      CurTbl.Cells(1, ColIdx).TextString = TblCol(ColIdx).ColNam
      CurTbl.Cells(1, ColIdx).Alignment = Choose(Math.Min(Math.Max(TblCol(ColIdx).ColAli, 1), 3), CellAlignment.MiddleLeft, CellAlignment.MiddleCenter, CellAlignment.MiddleRight)
    Next
  End Sub

End Class
