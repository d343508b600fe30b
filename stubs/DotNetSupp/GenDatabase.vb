' Stand-in for the maker's support library DotNetSupp (not to be had): GenDatabase, the data
' source readers that ZalvaVio calls. It reads the file kinds that need no database driver
' here: CSV, dBase III, Excel workbooks (each sheet a table) and XML data sets.
Imports System.Data
Imports System.IO

Public Module GenDatabase

    ''' <summary>
    ''' The file dialog filter of the data sources that can be read.
    ''' </summary>
    Public Function DbExtFilter() As String
        Return "All Supported Formats|*.csv;*.dbf;*.xlsx;*.xml|Comma Separated Ascii (*.csv)|*.csv|" &
               "DBase III Database Format (*.dbf)|*.dbf|Microsoft Excel Spreadsheet (*.xlsx)|*.xlsx|" &
               "Extensible Markup Language (*.xml)|*.xml"
    End Function

    ''' <summary>
    ''' The names of the tables in the data source: the sheets of a workbook, the tables of an XML
    ''' data set, the file's own name for a CSV or dBase file.
    ''' </summary>
    Public Function DbGetTableList(ByVal FileName As String) As List(Of String)
        Return ReadSource(FileName).Tables.Cast(Of DataTable).Select(Function(T) T.TableName).ToList
    End Function

    ''' <summary>
    ''' All the data of one table as text, row 0 holding the column names: (row, column). A table
    ''' that is not there gives the header row of no columns.
    ''' </summary>
    Public Function DbGetAllData(ByVal FileName As String, ByVal TableName As String) As String(,)
        Dim Src As DataSet = ReadSource(FileName)
        If Not Src.Tables.Contains(TableName) Then Return New String(0, -1) {}
        Dim Tbl As DataTable = Src.Tables(TableName)
        Dim Res(Tbl.Rows.Count, Tbl.Columns.Count - 1) As String
        For C As Integer = 0 To Tbl.Columns.Count - 1
            Res(0, C) = Tbl.Columns(C).ColumnName
            For R As Integer = 0 To Tbl.Rows.Count - 1
                Res(R + 1, C) = GenDataTable.CellText(Tbl.Rows(R)(C))
            Next
        Next
        Return Res
    End Function

    ''' <summary>
    ''' The column names of one table (none when the table is not there).
    ''' </summary>
    Public Function DbGetFieldList(ByVal FileName As String, ByVal TableName As String) As List(Of String)
        Dim Src As DataSet = ReadSource(FileName)
        If Not Src.Tables.Contains(TableName) Then Return New List(Of String)
        Return Src.Tables(TableName).Columns.Cast(Of DataColumn).Select(Function(C) C.ColumnName).ToList
    End Function

    ''' <summary>
    ''' One table of the data source (an empty table of that name when it is not there).
    ''' </summary>
    Public Function DbGetDataTable(ByVal FileName As String, ByVal TableName As String) As DataTable
        Dim Src As DataSet = ReadSource(FileName)
        If Not Src.Tables.Contains(TableName) Then Return New DataTable(TableName)
        Dim Res As DataTable = Src.Tables(TableName)
        Src.Tables.Remove(Res)
        Return Res
    End Function

    ' The data source as a data set, by its extension (a CSV file's first line giving the names).
    Private Function ReadSource(ByVal FileName As String) As DataSet
        Dim Res As New DataSet
        Dim Nam As String = Path.GetFileNameWithoutExtension(FileName)
        Select Case Path.GetExtension(FileName).ToUpperInvariant
            Case ".XLSX"
                GenDataTable.LoadXLSx(Res, FileName)
            Case ".XML"
                Res.ReadXml(FileName)
            Case ".DBF"
                Dim Tbl As New DataTable(Nam)
                GenDataTable.LoadDBF(Tbl, FileName)
                Res.Tables.Add(Tbl)
            Case Else
                Dim Tbl As New DataTable(Nam)
                GenDataTable.LoadCSV(Tbl, FileName, True)
                Res.Tables.Add(Tbl)
        End Select
        Return Res
    End Function

End Module
