' Stand-in for the maker's support library DotNetSupp (not to be had): GenDataGrid, the
' DataGridView helpers that ZalvaVio calls: rows and columns, the clipboard, files, sorting,
' batch edits, and hand-over to a spreadsheet or a document (an .xlsx or .docx file written with
' the ClosedXML and Open XML packages, opened with the program the system gives that type).
Imports System.Data
Imports System.Drawing
Imports System.Globalization
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Windows.Forms
Imports ClosedXML.Excel
Imports DocumentFormat.OpenXml
Imports DocumentFormat.OpenXml.Packaging
Imports Wrd = DocumentFormat.OpenXml.Wordprocessing

Public Module GenDataGrid

#Region "Rows and columns"

    ''' <summary>
    ''' Adds an empty row at the end and makes it current.
    ''' </summary>
    Public Sub RowAdd(ByVal Grd As DataGridView)
        Grd.EndEdit()
        Dim Idx As Integer = Grd.Rows.Add()
        SetCurrentRow(Grd, Idx)
    End Sub

    ''' <summary>
    ''' Inserts an empty row above the current one (at the top when there is none) and makes it
    ''' current.
    ''' </summary>
    Public Sub RowInsert(ByVal Grd As DataGridView)
        Grd.EndEdit()
        Dim Idx As Integer = If(Grd.CurrentRow Is Nothing OrElse Grd.CurrentRow.IsNewRow, If(Grd.CurrentRow Is Nothing, 0, Grd.CurrentRow.Index), Grd.CurrentRow.Index)
        Grd.Rows.Insert(Idx, 1)
        SetCurrentRow(Grd, Idx)
    End Sub

    ''' <summary>
    ''' Deletes every row that has a selected cell (the new-row line excepted).
    ''' </summary>
    Public Sub RowDelete(ByVal Grd As DataGridView)
        Grd.EndEdit()
        Dim Idx As List(Of Integer) = Selected(Grd)
        For I As Integer = Idx.Count - 1 To 0 Step -1
            If Not Grd.Rows(Idx(I)).IsNewRow Then Grd.Rows.RemoveAt(Idx(I))
        Next
    End Sub

    ''' <summary>
    ''' The indexes, in order, of the rows that have a selected cell (the new-row line excepted).
    ''' </summary>
    Public Function Selected(ByVal Grd As DataGridView) As List(Of Integer)
        Dim Res As New SortedSet(Of Integer)
        For Each Cel As DataGridViewCell In Grd.SelectedCells
            If Cel.RowIndex >= 0 AndAlso Not Grd.Rows(Cel.RowIndex).IsNewRow Then Res.Add(Cel.RowIndex)
        Next
        For Each Row As DataGridViewRow In Grd.SelectedRows
            If Not Row.IsNewRow Then Res.Add(Row.Index)
        Next
        Return Res.ToList
    End Function

    ''' <summary>
    ''' True when a cell of the row has red text, the mark of an edited cell.
    ''' </summary>
    Public Function RowHasRed(ByVal Grd As DataGridView, ByVal RowIdx As Integer) As Boolean
        For Each Cel As DataGridViewCell In Grd.Rows(RowIdx).Cells
            If Cel.HasStyle AndAlso Cel.Style.ForeColor.ToArgb = Color.Red.ToArgb Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Moves the rows with a selected cell one place up; the top row stops the move.
    ''' </summary>
    Public Sub MoveRowsUp(ByVal Grd As DataGridView)
        Dim Idx As List(Of Integer) = Selected(Grd)
        If Idx.Count = 0 OrElse Idx(0) = 0 Then Exit Sub
        MoveRows(Grd, Idx, Idx.Select(Function(I) I - 1).ToList)
    End Sub

    ''' <summary>
    ''' Moves the rows with a selected cell one place down; the last row stops the move.
    ''' </summary>
    Public Sub MoveRowsDown(ByVal Grd As DataGridView)
        Dim Idx As List(Of Integer) = Selected(Grd)
        If Idx.Count = 0 OrElse Idx(Idx.Count - 1) >= DataRowCount(Grd) - 1 Then Exit Sub
        MoveRows(Grd, Idx, Idx.Select(Function(I) I + 1).ToList)
    End Sub

    ''' <summary>
    ''' Moves the rows with a selected cell to the top, in their order.
    ''' </summary>
    Public Sub MoveRowsToTop(ByVal Grd As DataGridView)
        Dim Idx As List(Of Integer) = Selected(Grd)
        If Idx.Count = 0 Then Exit Sub
        MoveRows(Grd, Idx, Enumerable.Range(0, Idx.Count).ToList)
    End Sub

    ''' <summary>
    ''' Moves the rows with a selected cell to the bottom, in their order.
    ''' </summary>
    Public Sub MoveRowsToBottom(ByVal Grd As DataGridView)
        Dim Idx As List(Of Integer) = Selected(Grd)
        If Idx.Count = 0 Then Exit Sub
        MoveRows(Grd, Idx, Enumerable.Range(DataRowCount(Grd) - Idx.Count, Idx.Count).ToList)
    End Sub

    ''' <summary>
    ''' Turns the order of the rows around.
    ''' </summary>
    Public Sub Reverse(ByVal Grd As DataGridView)
        Grd.EndEdit()
        Dim Cnt As Integer = DataRowCount(Grd)
        Dim Rows As New List(Of DataGridViewRow)
        For I As Integer = Cnt - 1 To 0 Step -1
            Rows.Add(Grd.Rows(I))
        Next
        For Each Row As DataGridViewRow In Rows
            Grd.Rows.Remove(Row)
        Next
        For Each Row As DataGridViewRow In Rows
            Grd.Rows.Insert(Grd.Rows.Count - If(Grd.AllowUserToAddRows, 1, 0), Row)
        Next
    End Sub

    ' Takes the rows out and puts them back at the new indexes (ascending), selected.
    Private Sub MoveRows(ByVal Grd As DataGridView, ByVal OldIdx As List(Of Integer), ByVal NewIdx As List(Of Integer))
        Grd.EndEdit()
        Dim ColIdx As Integer = If(Grd.CurrentCell Is Nothing, 0, Grd.CurrentCell.ColumnIndex)
        Dim Rows As List(Of DataGridViewRow) = OldIdx.Select(Function(I) Grd.Rows(I)).ToList
        For Each Row As DataGridViewRow In Rows
            Grd.Rows.Remove(Row)
        Next
        For I As Integer = 0 To Rows.Count - 1
            Grd.Rows.Insert(NewIdx(I), Rows(I))
        Next
        Grd.ClearSelection()
        Grd.CurrentCell = Grd(ColIdx, NewIdx(0))
        For Each I As Integer In NewIdx
            For Each Cel As DataGridViewCell In Grd.Rows(I).Cells
                Cel.Selected = True
            Next
        Next
    End Sub

    ' The rows that hold data (the new-row line not counted).
    Private Function DataRowCount(ByVal Grd As DataGridView) As Integer
        Return Grd.Rows.Count - If(Grd.AllowUserToAddRows, 1, 0)
    End Function

    Private Sub SetCurrentRow(ByVal Grd As DataGridView, ByVal Idx As Integer)
        Dim Col As DataGridViewColumn = Grd.Columns.GetFirstColumn(DataGridViewElementStates.Visible)
        If Col IsNot Nothing AndAlso Idx >= 0 AndAlso Idx < Grd.Rows.Count Then Grd.CurrentCell = Grd(Col.Index, Idx)
    End Sub

    ''' <summary>
    ''' Adds a text column at the right end, named "ColumnN" after its place.
    ''' </summary>
    Public Sub ColumnAdd(ByVal Grd As DataGridView)
        Grd.Columns.Insert(Grd.Columns.Count, NewColumn(Grd))
    End Sub

    ''' <summary>
    ''' Inserts a text column left of the current one (at the left end when there is none).
    ''' </summary>
    Public Sub ColumnInsert(ByVal Grd As DataGridView)
        Dim Idx As Integer = If(Grd.CurrentCell Is Nothing, 0, Grd.CurrentCell.ColumnIndex)
        Grd.Columns.Insert(Idx, NewColumn(Grd))
    End Sub

    ''' <summary>
    ''' Deletes every column that has a selected cell.
    ''' </summary>
    Public Sub ColumnDelete(ByVal Grd As DataGridView)
        Grd.EndEdit()
        Dim Idx As New SortedSet(Of Integer)
        For Each Cel As DataGridViewCell In Grd.SelectedCells
            Idx.Add(Cel.ColumnIndex)
        Next
        For Each Col As DataGridViewColumn In Grd.SelectedColumns
            Idx.Add(Col.Index)
        Next
        For Each I As Integer In Idx.Reverse
            Grd.Columns.RemoveAt(I)
        Next
    End Sub

    Private Function NewColumn(ByVal Grd As DataGridView) As DataGridViewTextBoxColumn
        Dim Num As Integer = Grd.Columns.Count + 1
        Do While Grd.Columns.Contains("Column" & Num.ToString)
            Num += 1
        Loop
        Return New DataGridViewTextBoxColumn With {.Name = "Column" & Num.ToString, .HeaderText = "Column" & Num.ToString}
    End Function

    ''' <summary>
    ''' Sorts the grid on the column: "D" descending, anything else ascending.
    ''' </summary>
    Public Sub Sort(ByVal Grd As DataGridView, ByVal ColIdx As Integer, ByVal Order As String)
        Grd.EndEdit()
        Dim Dir As System.ComponentModel.ListSortDirection = If(String.Equals(Order, "D", StringComparison.OrdinalIgnoreCase),
            System.ComponentModel.ListSortDirection.Descending, System.ComponentModel.ListSortDirection.Ascending)
        Grd.Sort(Grd.Columns(ColIdx), Dir)
    End Sub

#End Region

#Region "Clipboard"

    ''' <summary>
    ''' Puts the selected cells on the clipboard as tab separated text, one line per row.
    ''' </summary>
    Public Sub Copy(ByVal Grd As DataGridView)
        Grd.EndEdit()
        Dim Txt As String = SelectionText(Grd)
        If Txt <> "" Then Clipboard.SetText(Txt)
    End Sub

    ''' <summary>
    ''' Copies the selected cells to the clipboard and empties those that can be edited.
    ''' </summary>
    Public Sub Cut(ByVal Grd As DataGridView)
        Copy(Grd)
        For Each Cel As DataGridViewCell In Grd.SelectedCells
            If Not Cel.ReadOnly AndAlso Not Cel.OwningRow.IsNewRow Then Cel.Value = Nothing
        Next
    End Sub

    ''' <summary>
    ''' Pastes the tab separated text of the clipboard from the current cell (the top left one when
    ''' there is none) to the right and down, adding rows where the grid is too short. Cells that
    ''' get a new value are marked red as edited cells are; read-only cells and those beyond the
    ''' last column are skipped. Returns the number of cells pasted.
    ''' </summary>
    Public Function Paste(ByVal Grd As DataGridView) As Integer
        If Not Clipboard.ContainsText Then Return 0
        Grd.EndEdit()
        Dim Lns As List(Of String) = Clipboard.GetText.Replace(vbCrLf, vbLf).TrimEnd(ControlChars.Lf).Split(ControlChars.Lf).ToList
        If Grd.ColumnCount = 0 Then
            Dim ColCnt As Integer = Lns.Max(Function(L) L.Split(ControlChars.Tab).Length)
            For I As Integer = 1 To ColCnt
                ColumnAdd(Grd)
            Next
        End If
        Dim BegRow As Integer = If(Grd.CurrentCell Is Nothing, 0, Grd.CurrentCell.RowIndex)
        Dim BegCol As Integer = If(Grd.CurrentCell Is Nothing, 0, Grd.CurrentCell.ColumnIndex)
        Dim Cnt As Integer = 0
        For R As Integer = 0 To Lns.Count - 1
            Dim RowIdx As Integer = BegRow + R
            Do While RowIdx >= DataRowCount(Grd)
                Grd.Rows.Add()
            Loop
            Dim Flds() As String = Lns(R).Split(ControlChars.Tab)
            For C As Integer = 0 To Flds.Length - 1
                Dim ColIdx As Integer = BegCol + C
                If ColIdx >= Grd.ColumnCount Then Exit For
                Dim Cel As DataGridViewCell = Grd(ColIdx, RowIdx)
                If Cel.ReadOnly Then Continue For
                If CStr(If(Cel.Value, "")) <> Flds(C) Then
                    Cel.Value = Flds(C)
                    Cel.Style.ForeColor = Color.Red
                End If
                Cnt += 1
            Next
        Next
        Return Cnt
    End Function

    ''' <summary>
    ''' Puts the whole grid, the column headers first, on the clipboard as tab separated text.
    ''' </summary>
    Public Sub SendToClipboard(ByVal Grd As DataGridView)
        Grd.EndEdit()
        Clipboard.SetText(GridText(Grd, ControlChars.Tab, False, False))
    End Sub

    Private Function SelectionText(ByVal Grd As DataGridView) As String
        Dim Cels As List(Of DataGridViewCell) = Grd.SelectedCells.Cast(Of DataGridViewCell).ToList
        If Cels.Count = 0 Then Return ""
        Dim Rows As List(Of Integer) = Cels.Select(Function(C) C.RowIndex).Distinct.OrderBy(Function(I) I).ToList
        Dim Cols As List(Of DataGridViewColumn) = Cels.Select(Function(C) Grd.Columns(C.ColumnIndex)).Distinct.OrderBy(Function(C) C.DisplayIndex).ToList
        Dim Res As New StringBuilder
        For Each R As Integer In Rows
            Res.AppendLine(String.Join(ControlChars.Tab, Cols.Select(Function(C) If(Grd(C.Index, R).Selected, CellString(Grd(C.Index, R)), ""))))
        Next
        Return Res.ToString
    End Function

#End Region

#Region "Files"

    ''' <summary>
    ''' Asks for a file of the kind described ("Name (*.ext)") and fills the grid's rows from its
    ''' lines: comma separated (quoted fields as SendToFile writes them) where the kind names CSV,
    ''' else tab separated (as FileSave writes them), adding text columns for fields beyond the
    ''' grid's; the start folder or file may be given.
    ''' </summary>
    Public Sub FileLoad(ByVal Grd As DataGridView, ByVal Filter As String, ByVal StartPath As String)
        Using Dlg As New OpenFileDialog With {.Filter = DialogFilter(Filter), .Title = "Load File"}
            If StartPath <> "" Then
                If Directory.Exists(StartPath) Then Dlg.InitialDirectory = StartPath Else Dlg.FileName = StartPath
            End If
            If Dlg.ShowDialog <> DialogResult.OK Then Exit Sub
            Grd.Rows.Clear()
            Using Prs As New FileIO.TextFieldParser(Dlg.FileName) With {.TrimWhiteSpace = False, .HasFieldsEnclosedInQuotes = Filter.ToUpperInvariant.Contains("CSV")}
                Prs.SetDelimiters(If(Prs.HasFieldsEnclosedInQuotes, ",", ControlChars.Tab))
                Do Until Prs.EndOfData
                    Dim Flds() As String = Prs.ReadFields
                    Do While Grd.ColumnCount < Flds.Length : ColumnAdd(Grd) : Loop
                    Dim Idx As Integer = Grd.Rows.Add()
                    For C As Integer = 0 To System.Math.Min(Flds.Length, Grd.ColumnCount) - 1
                        Dim Cel As DataGridViewCell = Grd(C, Idx)
                        If TypeOf Cel Is DataGridViewCheckBoxCell Then
                            Cel.Value = GenStrings.ToBoolean(Flds(C))
                        Else
                            Cel.Value = Flds(C)
                        End If
                    Next
                Loop
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Asks for a file name of the kind described ("Name (*.ext)") and writes the grid's rows to
    ''' it, one tab separated line each.
    ''' </summary>
    Public Sub FileSave(ByVal Grd As DataGridView, ByVal Filter As String)
        Grd.EndEdit()
        Using Dlg As New SaveFileDialog With {.Filter = DialogFilter(Filter), .Title = "Save File"}
            If Dlg.ShowDialog <> DialogResult.OK Then Exit Sub
            File.WriteAllText(Dlg.FileName, GridText(Grd, ControlChars.Tab, False, True))
        End Using
    End Sub

    ''' <summary>
    ''' Asks for a file name and writes the grid to it with its column headers where it shows them, as
    ''' CSV, tab separated text or an HTML page after the extension chosen.
    ''' </summary>
    Public Sub SendToFile(ByVal Grd As DataGridView)
        Grd.EndEdit()
        Using Dlg As New SaveFileDialog With {.Filter = "Comma Separated Ascii (*.csv)|*.csv|Tab Delimited Text (*.txt)|*.txt|Web Page (*.htm)|*.htm", .Title = "Save Grid"}
            If Dlg.ShowDialog <> DialogResult.OK Then Exit Sub
            Select Case Path.GetExtension(Dlg.FileName).ToUpperInvariant
                Case ".HTM", ".HTML"
                    File.WriteAllText(Dlg.FileName, GenHttp.WebHeader(Path.GetFileNameWithoutExtension(Dlg.FileName), Grd.DefaultCellStyle.Font.Name, Grd.DefaultCellStyle.Font.Size) &
                                      GridToHtml(Grd, "", 0, Nothing) & GenHttp.WebFooter)
                Case ".TXT"
                    File.WriteAllText(Dlg.FileName, GridText(Grd, ControlChars.Tab, False, False))
                Case Else
                    File.WriteAllText(Dlg.FileName, GridText(Grd, ","c, True, False))
            End Select
        End Using
    End Sub

    ''' <summary>
    ''' The grid as an HTML table: the caption (none when empty), the visible columns from the
    ''' first column index on (or only those named in Columns), headers and rows.
    ''' </summary>
    Public Function GridToHtml(ByVal Grd As DataGridView, ByVal Caption As String, ByVal FirstCol As Integer, ByVal Columns As IEnumerable(Of String)) As String
        Dim Cols As List(Of DataGridViewColumn) = ShownColumns(Grd, True).Where(Function(C) C.Index >= FirstCol AndAlso
            (Columns Is Nothing OrElse Columns.Contains(C.Name))).ToList
        Dim Res As New StringBuilder("<table>")
        If Caption <> "" Then Res.Append("<caption>").Append(WebUtility.HtmlEncode(Caption)).Append("</caption>")
        Res.Append("<tr>")
        For Each Col As DataGridViewColumn In Cols
            Res.Append("<th>").Append(WebUtility.HtmlEncode(Col.HeaderText)).Append("</th>")
        Next
        Res.AppendLine("</tr>")
        For Each Row As DataGridViewRow In Grd.Rows
            If Row.IsNewRow Then Continue For
            Res.Append("<tr>")
            For Each Col As DataGridViewColumn In Cols
                Res.Append("<td>").Append(WebUtility.HtmlEncode(CellString(Row.Cells(Col.Index)))).Append("</td>")
            Next
            Res.AppendLine("</tr>")
        Next
        Res.AppendLine("</table>")
        Return Res.ToString
    End Function

    ''' <summary>
    ''' Writes the grid (the visible columns only with VisibleOnly) to a new Excel workbook in the
    ''' temporary folder, headers bold on the first row, and opens it.
    ''' </summary>
    Public Sub SendToExcel(ByVal Grd As DataGridView, ByVal VisibleOnly As Boolean)
        Grd.EndEdit()
        Dim Cols As List(Of DataGridViewColumn) = ShownColumns(Grd, VisibleOnly)
        Dim FilNam As String = Path.Combine(Path.GetTempPath, "Grid " & GenDateTime.DateTimeKey(Nothing) & ".xlsx")
        Using Wbk As New XLWorkbook
            Dim Sht As IXLWorksheet = Wbk.Worksheets.Add("Grid")
            For C As Integer = 0 To Cols.Count - 1
                Sht.Cell(1, C + 1).Value = Cols(C).HeaderText
                Sht.Cell(1, C + 1).Style.Font.Bold = True
            Next
            Dim R As Integer = 2
            For Each Row As DataGridViewRow In Grd.Rows
                If Row.IsNewRow Then Continue For
                For C As Integer = 0 To Cols.Count - 1
                    Dim Val As Object = Row.Cells(Cols(C).Index).Value
                    If Val Is Nothing OrElse Val Is DBNull.Value OrElse TypeOf Val Is Image Then Continue For
                    Sht.Cell(R, C + 1).Value = If(TypeOf Val Is String OrElse TypeOf Val Is Boolean OrElse TypeOf Val Is DateTime OrElse IsNumeric(Val), Val, Val.ToString)
                Next
                R += 1
            Next
            Sht.Columns.AdjustToContents()
            Wbk.SaveAs(FilNam)
        End Using
        OpenDocument(FilNam)
    End Sub

    ''' <summary>
    ''' Writes the grid (the visible columns only with VisibleOnly) as a table in a new Word
    ''' document in the temporary folder, headers bold, and opens it.
    ''' </summary>
    Public Sub SendToWord(ByVal Grd As DataGridView, ByVal VisibleOnly As Boolean)
        Grd.EndEdit()
        Dim Cols As List(Of DataGridViewColumn) = ShownColumns(Grd, VisibleOnly)
        Dim FilNam As String = Path.Combine(Path.GetTempPath, "Grid " & GenDateTime.DateTimeKey(Nothing) & ".docx")
        Using Doc As WordprocessingDocument = WordprocessingDocument.Create(FilNam, WordprocessingDocumentType.Document)
            Dim Main As MainDocumentPart = Doc.AddMainDocumentPart
            Dim Body As New Wrd.Body
            Dim Tbl As New Wrd.Table
            Tbl.AppendChild(New Wrd.TableProperties(New Wrd.TableBorders(Brd(Of Wrd.TopBorder)(), Brd(Of Wrd.BottomBorder)(),
                Brd(Of Wrd.LeftBorder)(), Brd(Of Wrd.RightBorder)(), Brd(Of Wrd.InsideHorizontalBorder)(), Brd(Of Wrd.InsideVerticalBorder)())))
            Tbl.AppendChild(WordRow(Cols.Select(Function(C) C.HeaderText), True))
            For Each Row As DataGridViewRow In Grd.Rows
                If Row.IsNewRow Then Continue For
                Tbl.AppendChild(WordRow(Cols.Select(Function(C) CellString(Row.Cells(C.Index))), False))
            Next
            Body.AppendChild(Tbl)
            Main.Document = New Wrd.Document(Body)
            Main.Document.Save()
        End Using
        OpenDocument(FilNam)
    End Sub

    ' A single thin table border of the kind asked for.
    Private Function Brd(Of T As {Wrd.BorderType, New})() As T
        Dim B As New T
        B.Val = Wrd.BorderValues.Single : B.Size = 4UI
        Return B
    End Function

    Private Function WordRow(ByVal Txts As IEnumerable(Of String), ByVal Bold As Boolean) As Wrd.TableRow
        Dim Row As New Wrd.TableRow
        For Each Txt As String In Txts
            Dim Run As New Wrd.Run(New Wrd.Text(Txt) With {.Space = SpaceProcessingModeValues.Preserve})
            If Bold Then Run.PrependChild(New Wrd.RunProperties(New Wrd.Bold))
            Row.AppendChild(New Wrd.TableCell(New Wrd.Paragraph(Run)))
        Next
        Return Row
    End Function

    ''' <summary>
    ''' Asks for an Excel workbook and fills the grid (its columns replaced) from the first sheet,
    ''' the first used row giving the column headers where the grid shows them, a row where it doesn't.
    ''' </summary>
    Public Sub FillFromExcel(ByVal Grd As DataGridView)
        Using Dlg As New OpenFileDialog With {.Filter = "Microsoft Excel Spreadsheet (*.xlsx)|*.xlsx", .Title = "Select Workbook"}
            If Dlg.ShowDialog <> DialogResult.OK Then Exit Sub
            Dim Tbl As New DataTable
            GenDataTable.LoadXLSx(Tbl, Dlg.FileName, Grd.ColumnHeadersVisible)
            Grd.Rows.Clear() : Grd.Columns.Clear()
            For Each Col As DataColumn In Tbl.Columns
                Grd.Columns.Add(Col.ColumnName, Col.ColumnName)
            Next
            For Each Row As DataRow In Tbl.Rows
                Grd.Rows.Add(Row.ItemArray)
            Next
        End Using
    End Sub

    ' The columns in display order, the hidden ones too unless VisibleOnly.
    Private Function ShownColumns(ByVal Grd As DataGridView, ByVal VisibleOnly As Boolean) As List(Of DataGridViewColumn)
        Return Grd.Columns.Cast(Of DataGridViewColumn).Where(Function(C) C.Visible OrElse Not VisibleOnly).OrderBy(Function(C) C.DisplayIndex).ToList
    End Function

    ' The grid as text: headers (where the grid shows them), then one line per row, fields quoted CSV style when Quote.
    Private Function GridText(ByVal Grd As DataGridView, ByVal Sep As Char, ByVal Quote As Boolean, ByVal RowsOnly As Boolean) As String
        Dim Cols As List(Of DataGridViewColumn) = If(RowsOnly, Grd.Columns.Cast(Of DataGridViewColumn).ToList, ShownColumns(Grd, True))
        Dim Fld = Function(S As String) If(Quote AndAlso (S.IndexOfAny(New Char() {Sep, """"c, ControlChars.Cr, ControlChars.Lf}) >= 0),
                                           """" & S.Replace("""", """""") & """", S)
        Dim Res As New StringBuilder
        If Not RowsOnly AndAlso Grd.ColumnHeadersVisible Then Res.AppendLine(String.Join(Sep, Cols.Select(Function(C) Fld(C.HeaderText))))
        For Each Row As DataGridViewRow In Grd.Rows
            If Row.IsNewRow Then Continue For
            Res.AppendLine(String.Join(Sep, Cols.Select(Function(C) Fld(CellString(Row.Cells(C.Index))))))
        Next
        Return Res.ToString
    End Function

    ' A cell's value as text ("" for none; check boxes as True/False).
    Private Function CellString(ByVal Cel As DataGridViewCell) As String
        Return GenDataTable.CellText(Cel.Value)
    End Function

    ' "Name (*.ext)" as a dialog filter "Name (*.ext)|*.ext"; a filter with "|" stays as it is.
    Private Function DialogFilter(ByVal Filter As String) As String
        If Filter.Contains("|") Then Return Filter
        Return GenSystem.ExtFilters({Filter})
    End Function

    ' Opens a document with the program the system has for its type.
    Private Sub OpenDocument(ByVal FileName As String)
        Process.Start(New ProcessStartInfo(FileName) With {.UseShellExecute = True})
    End Sub

#End Region

#Region "Batch edits"

    ''' <summary>
    ''' A batch edit that ProcessApply runs on grid cells: whether it takes a first and a second
    ''' value and their prompts, which are also their start values.
    ''' </summary>
    Public Class GridProcType
        Public EnaOne As Boolean
        Public DefOne As String = ""
        Public EnaTwo As Boolean
        Public DefTwo As String = ""

        Public Sub New(ByVal EnaOne As Boolean, ByVal DefOne As String, ByVal EnaTwo As Boolean, ByVal DefTwo As String)
            Me.EnaOne = EnaOne : Me.DefOne = DefOne : Me.EnaTwo = EnaTwo : Me.DefTwo = DefTwo
        End Sub
    End Class

    ''' <summary>
    ''' The batch edits by name, in menu order. "Select Content" is left to the caller (it selects
    ''' the cells equal to the first value); ProcessApply runs the others.
    ''' </summary>
    Public Function ProcessList() As Dictionary(Of String, GridProcType)
        Return New Dictionary(Of String, GridProcType) From {
            {"Select Content", New GridProcType(True, "Value", False, "")},
            {"Replace Content", New GridProcType(True, "Find", True, "Replace")},
            {"Fill Content", New GridProcType(True, "Value", False, "")},
            {"Clear Content", New GridProcType(False, "", False, "")},
            {"Add Prefix", New GridProcType(True, "Prefix", False, "")},
            {"Add Suffix", New GridProcType(True, "Suffix", False, "")},
            {"Trim Spaces", New GridProcType(False, "", False, "")},
            {"Upper Case", New GridProcType(False, "", False, "")},
            {"Lower Case", New GridProcType(False, "", False, "")},
            {"Title Case", New GridProcType(False, "", False, "")},
            {"Add Number", New GridProcType(True, "Value", False, "")},
            {"Multiply Number", New GridProcType(True, "Factor", False, "")},
            {"Round Number", New GridProcType(True, "Decimals", False, "")},
            {"Increment Number", New GridProcType(True, "Start", True, "Step")}}
    End Function

    ''' <summary>
    ''' Runs the named batch edit on the selected cells (on every cell when none is selected),
    ''' row by row, skipping read-only cells. Number edits leave cells that hold no number alone;
    ''' "Increment Number" numbers the cells from the start value by the step.
    ''' </summary>
    Public Sub ProcessApply(ByVal Grd As DataGridView, ByVal ProcName As String, ByVal ValOne As String, ByVal ValTwo As String)
        Grd.EndEdit()
        Dim Cels As List(Of DataGridViewCell) = Grd.SelectedCells.Cast(Of DataGridViewCell).ToList
        If Cels.Count = 0 Then
            Cels = Grd.Rows.Cast(Of DataGridViewRow).Where(Function(R) Not R.IsNewRow).SelectMany(Function(R) R.Cells.Cast(Of DataGridViewCell)).ToList
        End If
        Cels = Cels.Where(Function(C) Not C.ReadOnly AndAlso Not C.OwningRow.IsNewRow).
                    OrderBy(Function(C) C.RowIndex).ThenBy(Function(C) Grd.Columns(C.ColumnIndex).DisplayIndex).ToList
        Dim Inv As CultureInfo = CultureInfo.InvariantCulture
        Dim NumOne As Double = GenStrings.ToDouble(ValOne)
        Dim Cnt As Double = NumOne
        For Each Cel As DataGridViewCell In Cels
            Dim Txt As String = CellString(Cel)
            Dim Num As Double
            Dim IsNum As Boolean = Double.TryParse(Txt, NumberStyles.Float Or NumberStyles.AllowThousands, Inv, Num)
            Dim NewTxt As String = Txt
            Select Case ProcName
                Case "Replace Content" : If ValOne <> "" Then NewTxt = Txt.Replace(ValOne, ValTwo)
                Case "Fill Content" : NewTxt = ValOne
                Case "Clear Content" : NewTxt = ""
                Case "Add Prefix" : NewTxt = ValOne & Txt
                Case "Add Suffix" : NewTxt = Txt & ValOne
                Case "Trim Spaces" : NewTxt = Txt.Trim
                Case "Upper Case" : NewTxt = GenStrings.ToCase(Txt, 1)
                Case "Lower Case" : NewTxt = GenStrings.ToCase(Txt, 2)
                Case "Title Case" : NewTxt = GenStrings.ToCase(Txt, 4)
                Case "Add Number" : If IsNum Then NewTxt = (Num + NumOne).ToString(Inv)
                Case "Multiply Number" : If IsNum Then NewTxt = (Num * NumOne).ToString(Inv)
                Case "Round Number" : If IsNum Then NewTxt = GenDouble.RoundTo(Num, CInt(NumOne)).ToString("F" & System.Math.Max(0, CInt(NumOne)).ToString, Inv)
                Case "Increment Number"
                    NewTxt = Cnt.ToString(Inv)
                    Cnt += GenStrings.ToDouble(ValTwo)
                Case Else : Exit Sub
            End Select
            If NewTxt <> Txt Then Cel.Value = NewTxt
        Next
    End Sub

#End Region

End Module
