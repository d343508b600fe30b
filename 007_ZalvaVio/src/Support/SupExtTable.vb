Imports Teigha.DatabaseServices

''' <summary>
''' Tables built row by row: a title row, a header row of named columns, then data rows.
''' </summary>
Public Module SupExtTable

  ''' <summary>A column to build: its name (the header text), width and alignment (1 left, 2 centre, 3 right).</summary>
  Public Structure TableColumn
    Public ColNam As String
    Public ColWid As Integer
    Public ColAli As Integer
  End Structure

  ''' <summary>The index of the first row under the title (the header row).</summary>
  Public Function FirstRow(ByVal CurTbl As Table) As Integer
    Return 1
  End Function

  ''' <summary>Makes the table hold DatCnt rows under its title (the header row counts), each new row RowHgt high.</summary>
  Public Sub SetDataRowCount(ByVal CurTbl As Table, ByVal DatCnt As Integer, ByVal RowHgt As Double)
    Dim CurCnt As Integer = CurTbl.Rows.Count - FirstRow(CurTbl)
    If DatCnt > CurCnt Then CurTbl.InsertRows(CurTbl.Rows.Count, RowHgt, DatCnt - CurCnt)
    If DatCnt < CurCnt Then CurTbl.DeleteRows(FirstRow(CurTbl) + DatCnt, CurCnt - DatCnt)
  End Sub

  ''' <summary>Shows a block of the drawing in a cell.</summary>
  Public Sub SetBlock(ByVal CurTbl As Table, ByVal RowIdx As Integer, ByVal ColIdx As Integer, ByVal BlkNam As String, ByVal BlkScl As Double)
    CurTbl.SetBlock(RowIdx, ColIdx, BlkNam, 0)
  End Sub

End Module
