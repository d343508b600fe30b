Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports Bricscad.ApplicationServices
Imports Bricscad.EditorInput
Imports System.Runtime.CompilerServices

''' <summary>
''' The plug-in's grid output: a grid's visible columns and rows sent to the web browser, to a table
''' in the drawing or to the command line, and grids filled from a drawing table or a dictionary.
''' </summary>
Public Module SupExtDataGrid

  ''' <summary>The grid's visible columns in display order.</summary>
  Private Function VisibleColumns(ByVal Grd As DataGridView) As List(Of DataGridViewColumn)
    Return Grd.Columns.Cast(Of DataGridViewColumn).Where(Function(Col) Col.Visible).OrderBy(Function(Col) Col.DisplayIndex).ToList
  End Function

  ''' <summary>The grid's visible rows, the new-row line left out.</summary>
  Private Function VisibleRows(ByVal Grd As DataGridView) As List(Of DataGridViewRow)
    Return Grd.Rows.Cast(Of DataGridViewRow).Where(Function(Row) Row.Visible AndAlso Not Row.IsNewRow).ToList
  End Function

  ''' <summary>A cell's text as the grid shows it.</summary>
  Private Function CellText(ByVal Cel As DataGridViewCell) As String
    If Cel.FormattedValue IsNot Nothing Then Return Cel.FormattedValue.ToString
    Return If(Cel.Value Is Nothing, "", Cel.Value.ToString)
  End Function

  ''' <summary>Writes the grid as an HTML table to a temporary file and opens it in the web browser.</summary>
  Public Sub SendToBrowser(ByVal Grd As DataGridView)
    Grd.EndEdit()
    Dim Enc As Func(Of String, String) = Function(Txt) Net.WebUtility.HtmlEncode(Txt)
    Dim Cols As List(Of DataGridViewColumn) = VisibleColumns(Grd)
    Dim HtmStr As New Text.StringBuilder
    Dim TitStr As String = If(Grd.FindForm IsNot Nothing, Grd.FindForm.Text, "ZalvaVio")
    HtmStr.AppendLine("<html><head><meta charset=""utf-8""><title>" & Enc(TitStr) & "</title></head><body>")
    HtmStr.AppendLine("<table border=""1"" cellspacing=""0"" cellpadding=""3"">")
    HtmStr.AppendLine("<tr>" & String.Concat(Cols.Select(Function(Col) "<th>" & Enc(Col.HeaderText) & "</th>")) & "</tr>")
    For Each Row As DataGridViewRow In VisibleRows(Grd)
      HtmStr.AppendLine("<tr>" & String.Concat(Cols.Select(Function(Col) "<td>" & Enc(CellText(Row.Cells(Col.Index))) & "</td>")) & "</tr>")
    Next
    HtmStr.AppendLine("</table></body></html>")
    Dim HtmFil As String = IO.Path.Combine(IO.Path.GetTempPath, "ZalvaVio_" & Now.ToString("yyyyMMddHHmmss") & ".htm")
    IO.File.WriteAllText(HtmFil, HtmStr.ToString, Text.Encoding.UTF8)
    Try
      Process.Start(New ProcessStartInfo(HtmFil) With {.UseShellExecute = True})
    Catch Exc As System.Exception
      EchoString(ActEdt, "DS> Report written to [" & HtmFil & "], no browser to show it.", True)
    End Try
  End Sub

  ''' <summary>
  ''' Places the grid as a table in the current space at a point given: a title row when the grid's
  ''' Tag holds a title, the column headers when the grid shows them, then the visible rows, at the
  ''' drawing's text size. A cell "&lt;&lt;name&gt;&gt;" whose drawing holds a block of that name shows the block.
  ''' </summary>
  <Extension()>
  Public Sub SendToTable(ByVal Grd As DataGridView)
    Grd.EndEdit()
    Dim Cols As List(Of DataGridViewColumn) = VisibleColumns(Grd)
    Dim Rows As List(Of DataGridViewRow) = VisibleRows(Grd)
    If Cols.Count = 0 Then Exit Sub
    Dim PntRes As PromptPointResult = ActEdt.GetPoint(New PromptPointOptions(vbLf & "DS> Table Insertion Point:"))
    If PntRes.Status <> PromptStatus.OK Then Exit Sub
    Using DocLck As DocumentLock = ActDoc.LockDocument
      Using TblTrn As Transaction = ActDbs.TransactionManager.StartTransaction
        Dim TxtHgt As Double = ActDbs.Textsize
        Dim NewTbl As New Table
        NewTbl.Position = PntRes.Value
        Dim TitStr As String = If(TypeOf Grd.Tag Is String, CStr(Grd.Tag), "")
        Dim TopRow As Integer = If(TitStr <> "", 1, 0) + If(Grd.ColumnHeadersVisible, 1, 0)
        NewTbl.SetSize(Rows.Count + TopRow, Cols.Count)
        NewTbl.SetRowHeight(TxtHgt * 2)
        If TitStr <> "" Then NewTbl.Cells(0, 0).TextString = TitStr
        Dim MaxLen As Integer = 1
        Dim BlkTbl As BlockTable = TblTrn.GetObject(ActDbs.BlockTableId, OpenMode.ForRead)
        For ColIdx As Integer = 0 To Cols.Count - 1
          If Grd.ColumnHeadersVisible Then
            NewTbl.Cells(TopRow - 1, ColIdx).TextString = Cols(ColIdx).HeaderText
            MaxLen = Math.Max(MaxLen, Cols(ColIdx).HeaderText.Length)
          End If
          For RowIdx As Integer = 0 To Rows.Count - 1
            Dim TxtStr As String = CellText(Rows(RowIdx).Cells(Cols(ColIdx).Index))
            Dim BlkNam As String = If(TxtStr.StartsWith("<<") AndAlso TxtStr.EndsWith(">>"), TxtStr.Substring(2, TxtStr.Length - 4), "")
            If BlkNam <> "" AndAlso BlkTbl.Has(BlkNam) Then
              NewTbl.SetBlockTableRecordId(RowIdx + TopRow, ColIdx, BlkTbl(BlkNam), True)
            Else
              NewTbl.Cells(RowIdx + TopRow, ColIdx).TextString = TxtStr
            End If
            MaxLen = Math.Max(MaxLen, TxtStr.Length)
          Next
        Next
        NewTbl.SetColumnWidth(TxtHgt * (MaxLen + 2))
        Dim CurSpc As BlockTableRecord = TblTrn.GetObject(ActDbs.CurrentSpaceId, OpenMode.ForWrite)
        CurSpc.AppendEntity(NewTbl)
        TblTrn.AddNewlyCreatedDBObject(NewTbl, True)
        TblTrn.Commit()
      End Using
    End Using
  End Sub

  ''' <summary>Writes the grid on the command line: the headers, then each visible row, in padded columns.</summary>
  Public Sub PromptOutput(ByVal Grd As DataGridView)
    Grd.EndEdit()
    Dim Cols As List(Of DataGridViewColumn) = VisibleColumns(Grd)
    Dim Rows As List(Of DataGridViewRow) = VisibleRows(Grd)
    If Cols.Count = 0 Then Exit Sub
    Dim TxtTbl As New List(Of List(Of String))
    TxtTbl.Add(Cols.Select(Function(Col) Col.HeaderText).ToList)
    For Each Row As DataGridViewRow In Rows
      TxtTbl.Add(Cols.Select(Function(Col) CellText(Row.Cells(Col.Index))).ToList)
    Next
    Dim ColWid As List(Of Integer) = Enumerable.Range(0, Cols.Count).Select(Function(Idx) TxtTbl.Max(Function(Lin) Lin(Idx).Length)).ToList
    ShowTextScreen(ActEdt)
    For Each Lin As List(Of String) In TxtTbl
      EchoString(ActEdt, String.Join("  ", Lin.Select(Function(Txt, Idx) Txt.PadRight(ColWid(Idx)))).TrimEnd, True)
    Next
  End Sub

  ''' <summary>Fills the grid with a drawing table's cell texts, one grid column per table column.</summary>
  Public Sub FillFromTable(ByVal Grd As DataGridView, ByVal Tbl As Table)
    Grd.Rows.Clear()
    Grd.Columns.Clear()
    For ColIdx As Integer = 0 To Tbl.Columns.Count - 1
      Grd.Columns.Add("Col" & (ColIdx + 1).ToString, "Column " & (ColIdx + 1).ToString)
    Next
    For RowIdx As Integer = 0 To Tbl.Rows.Count - 1
      Grd.Rows.Add(Enumerable.Range(0, Tbl.Columns.Count).Select(Function(ColIdx) CObj(Tbl.Cells(RowIdx, ColIdx).TextString)).ToArray)
    Next
  End Sub

  ''' <summary>Fills the grid with the entries of a dictionary: a column for the names and one for the values.</summary>
  Public Sub FillFromDictionary(ByVal Grd As DataGridView, ByVal StrDic As Dictionary(Of String, String))
    Grd.Rows.Clear()
    Grd.Columns.Clear()
    Grd.Columns.Add("Name", "Name")
    Grd.Columns.Add("Value", "Value")
    For Each DicEnt As KeyValuePair(Of String, String) In StrDic
      Grd.Rows.Add(DicEnt.Key, DicEnt.Value)
    Next
  End Sub

  ''' <summary>Sorts the grid on the column ("D" descending, else ascending); SupGenDataGrid.Sort lands here.</summary>
  Public Sub Sort(ByVal Grd As DataGridView, ByVal ColIdx As Integer, ByVal Order As String)
    DotNetSupp.GenDataGrid.Sort(Grd, ColIdx, Order)
  End Sub
End Module
