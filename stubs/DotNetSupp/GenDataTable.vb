' Stand-in for the maker's support library DotNetSupp (not to be had): GenDataTable, the data
' table loaders and writers that ZalvaVio calls: CSV, dBase III, XML, Excel (through the ClosedXML
' package), gzip packed data sets and the clipboard.
Imports System.Data
Imports System.Globalization
Imports System.IO
Imports System.IO.Compression
Imports System.Text
Imports System.Windows.Forms
Imports ClosedXML.Excel

Public Module GenDataTable

    ''' <summary>
    ''' CSV files have the column names on their first line (read and written); off, every line is
    ''' a row. BlkDataExport sets it from its "output header" box before writing.
    ''' </summary>
    Public CsvHdr As Boolean = False

    ''' <summary>
    ''' SaveCSV puts every value in double quotes; without it only values holding a comma, a quote
    ''' or a line break are quoted.
    ''' </summary>
    Public CsvQuo As Boolean = True

    ' dBase and CSV text is read and written in the Windows Latin code page.
    Private ReadOnly Latin As Encoding = Encoding.GetEncoding(1252)

    ''' <summary>
    ''' Adds a column of the name and type to the table unless it has one of that name.
    ''' </summary>
    Public Sub ColumnCheckAdd(ByVal Tbl As DataTable, ByVal Name As String, ByVal Typ As Type)
        If Not Tbl.Columns.Contains(Name) Then Tbl.Columns.Add(Name, Typ)
    End Sub

    ''' <summary>
    ''' Fills the table (its columns replaced) from a grid: one text column per grid column, an
    ''' integer column where the grid column's Tag says "Integer", a double one for "Double".
    ''' </summary>
    Public Sub LoadGrid(ByVal Tbl As DataTable, ByVal Grd As DataGridView)
        Tbl.Rows.Clear() : Tbl.Columns.Clear()
        For Each Col As DataGridViewColumn In Grd.Columns
            Dim Typ As Type = GetType(String)
            Select Case CStr(Col.Tag)
                Case "Integer" : Typ = GetType(Integer)
                Case "Double" : Typ = GetType(Double)
            End Select
            Tbl.Columns.Add(Col.Name, Typ)
        Next
        For Each Row As DataGridViewRow In Grd.Rows
            If Row.IsNewRow Then Continue For
            Dim NewRow As DataRow = Tbl.NewRow
            For Each Col As DataGridViewColumn In Grd.Columns
                Dim Val As Object = Row.Cells(Col.Index).Value
                If Val Is Nothing OrElse (Tbl.Columns(Col.Index).DataType IsNot GetType(String) AndAlso CStr(Val).Trim = "") Then
                    NewRow(Col.Index) = DBNull.Value
                Else
                    NewRow(Col.Index) = Convert.ChangeType(Val, Tbl.Columns(Col.Index).DataType, CultureInfo.InvariantCulture)
                End If
            Next
            Tbl.Rows.Add(NewRow)
        Next
    End Sub

    ''' <summary>
    ''' Fills the table (its columns replaced) from the tab separated text on the clipboard, the
    ''' first line giving the column names, and names it "Clipboard". With no text there the
    ''' table is left as it was.
    ''' </summary>
    Public Sub LoadClip(ByVal Tbl As DataTable)
        If Not Clipboard.ContainsText Then Exit Sub
        Dim Lns As List(Of String) = Clipboard.GetText.Replace(vbCrLf, vbLf).Split(ControlChars.Lf).Where(Function(L) L <> "").ToList
        If Lns.Count = 0 Then Exit Sub
        FillTable(Tbl, Lns.Select(Function(L) L.Split(ControlChars.Tab).ToList).ToList, True)
        Tbl.TableName = "Clipboard"
    End Sub

    ''' <summary>
    ''' Fills the table (its columns replaced) from a CSV file: fields separated by commas, quoted
    ''' with double quotes where needed, the column names on the first line when CsvHdr is on.
    ''' </summary>
    Public Sub LoadCSV(ByVal Tbl As DataTable, ByVal FileName As String)
        LoadCSV(Tbl, FileName, CsvHdr)
    End Sub

    ' The same, the column names on the first line where Headers is on.
    Friend Sub LoadCSV(ByVal Tbl As DataTable, ByVal FileName As String, ByVal Headers As Boolean)
        Using Prs As New FileIO.TextFieldParser(FileName, Latin)
            Prs.TextFieldType = FileIO.FieldType.Delimited
            Prs.SetDelimiters(",")
            Prs.HasFieldsEnclosedInQuotes = True
            Dim Rows As New List(Of List(Of String))
            Do While Not Prs.EndOfData
                Rows.Add(New List(Of String)(Prs.ReadFields))
            Loop
            FillTable(Tbl, Rows, Headers)
        End Using
    End Sub

    ''' <summary>
    ''' Writes the table as CSV, the column names first when CsvHdr is on.
    ''' </summary>
    Public Sub SaveCSV(ByVal Tbl As DataTable, ByVal FileName As String)
        Using Wrt As New StreamWriter(FileName, False, Latin)
            If CsvHdr Then Wrt.WriteLine(String.Join(",", Tbl.Columns.Cast(Of DataColumn).Select(Function(C) CsvField(C.ColumnName))))
            For Each Row As DataRow In Tbl.Rows
                Wrt.WriteLine(String.Join(",", Row.ItemArray.Select(Function(V) CsvField(CellText(V)))))
            Next
        End Using
    End Sub

    Private Function CsvField(ByVal Val As String) As String
        If CsvQuo OrElse Val.IndexOfAny(New Char() {","c, """"c, ControlChars.Cr, ControlChars.Lf}) >= 0 Then
            Return """" & Val.Replace("""", """""") & """"
        End If
        Return Val
    End Function

    ''' <summary>
    ''' Fills the table from an XML file written by SaveXML (its schema inline) or any table XML.
    ''' </summary>
    Public Sub LoadXML(ByVal Tbl As DataTable, ByVal FileName As String)
        Dim DatSet As New DataSet
        DatSet.ReadXml(FileName)
        If DatSet.Tables.Count = 0 Then Exit Sub
        Tbl.Rows.Clear() : Tbl.Columns.Clear()
        Tbl.Merge(DatSet.Tables(0), False, MissingSchemaAction.Add)
        Tbl.TableName = DatSet.Tables(0).TableName
    End Sub

    ''' <summary>
    ''' Writes the table as XML with its schema inline.
    ''' </summary>
    Public Sub SaveXML(ByVal Tbl As DataTable, ByVal FileName As String)
        If Tbl.TableName = "" Then Tbl.TableName = "Table"
        Tbl.WriteXml(FileName, XmlWriteMode.WriteSchema)
    End Sub

    ''' <summary>
    ''' Loads a data set written by SaveData: its XML with schema, packed with gzip.
    ''' </summary>
    Public Sub LoadData(ByVal DatSet As DataSet, ByVal FileName As String)
        Using Fil As FileStream = File.OpenRead(FileName), Zip As New GZipStream(Fil, CompressionMode.Decompress)
            DatSet.ReadXml(Zip, XmlReadMode.ReadSchema)
        End Using
    End Sub

    ''' <summary>
    ''' Writes the data set as XML with its schema, packed with gzip.
    ''' </summary>
    Public Sub SaveData(ByVal DatSet As DataSet, ByVal FileName As String)
        Using Fil As FileStream = File.Create(FileName), Zip As New GZipStream(Fil, CompressionMode.Compress)
            DatSet.WriteXml(Zip, XmlWriteMode.WriteSchema)
        End Using
    End Sub

    ''' <summary>
    ''' Fills the table (its columns replaced) from the first sheet of an Excel workbook, the first
    ''' used row giving the column names.
    ''' </summary>
    Public Sub LoadXLSx(ByVal Tbl As DataTable, ByVal FileName As String)
        LoadXLSx(Tbl, FileName, True)
    End Sub

    ' The same, the first used row a row of the table where Headers is off.
    Friend Sub LoadXLSx(ByVal Tbl As DataTable, ByVal FileName As String, ByVal Headers As Boolean)
        Using Wbk As New XLWorkbook(FileName)
            If Wbk.Worksheets.Count > 0 Then SheetToTable(Wbk.Worksheet(1), Tbl, Headers)
        End Using
    End Sub

    ''' <summary>
    ''' Adds one table per sheet of an Excel workbook to the data set, named after the sheet (a
    ''' table of that name is replaced), the first used row giving the column names.
    ''' </summary>
    Public Sub LoadXLSx(ByVal DatSet As DataSet, ByVal FileName As String)
        Using Wbk As New XLWorkbook(FileName)
            For Each Sht As IXLWorksheet In Wbk.Worksheets
                If DatSet.Tables.Contains(Sht.Name) Then DatSet.Tables.Remove(Sht.Name)
                Dim Tbl As New DataTable(Sht.Name)
                SheetToTable(Sht, Tbl, True)
                DatSet.Tables.Add(Tbl)
            Next
        End Using
    End Sub

    Private Sub SheetToTable(ByVal Sht As IXLWorksheet, ByVal Tbl As DataTable, ByVal Headers As Boolean)
        Dim Rows As New List(Of List(Of String))
        Dim Rng As IXLRange = Sht.RangeUsed
        If Rng IsNot Nothing Then
            For Each Row As IXLRangeRow In Rng.Rows
                Rows.Add(Row.Cells.Select(Function(C) C.GetFormattedString).ToList)
            Next
        End If
        FillTable(Tbl, Rows, Headers)
    End Sub

    ''' <summary>
    ''' Writes the table to an Excel workbook of one sheet, the column names on the first row.
    ''' </summary>
    Public Sub SaveXLSx(ByVal Tbl As DataTable, ByVal FileName As String)
        Using Wbk As New XLWorkbook
            TableToSheet(Wbk, Tbl, True)
            Wbk.SaveAs(FileName)
        End Using
    End Sub

    ''' <summary>
    ''' Writes every table of the data set to a sheet of its own, with the column names on the
    ''' first row when Headers is on.
    ''' </summary>
    Public Sub SaveXLSx(ByVal DatSet As DataSet, ByVal FileName As String, ByVal Headers As Boolean)
        Using Wbk As New XLWorkbook
            For Each Tbl As DataTable In DatSet.Tables
                TableToSheet(Wbk, Tbl, Headers)
            Next
            If Wbk.Worksheets.Count = 0 Then Wbk.Worksheets.Add("Sheet1")
            Wbk.SaveAs(FileName)
        End Using
    End Sub

    Private Sub TableToSheet(ByVal Wbk As XLWorkbook, ByVal Tbl As DataTable, ByVal Headers As Boolean)
        ' Sheet names hold at most 31 characters and none of : \ / ? * [ ].
        Dim Nam As String = New String(If(Tbl.TableName, "").Where(Function(C) ":\/?*[]".IndexOf(C) < 0).ToArray)
        If Nam = "" Then Nam = "Sheet" & (Wbk.Worksheets.Count + 1).ToString
        If Nam.Length > 31 Then Nam = Nam.Substring(0, 31)
        Do While Wbk.Worksheets.Any(Function(S) String.Equals(S.Name, Nam, StringComparison.OrdinalIgnoreCase))
            Nam = Nam.Substring(0, Math.Min(Nam.Length, 28)) & "_" & (Wbk.Worksheets.Count + 1).ToString
        Loop
        Dim Sht As IXLWorksheet = Wbk.Worksheets.Add(Nam)
        Dim RowNum As Integer = 1
        If Headers Then
            For C As Integer = 0 To Tbl.Columns.Count - 1
                Sht.Cell(1, C + 1).Value = Tbl.Columns(C).ColumnName
                Sht.Cell(1, C + 1).Style.Font.Bold = True
            Next
            RowNum = 2
        End If
        For Each Row As DataRow In Tbl.Rows
            For C As Integer = 0 To Tbl.Columns.Count - 1
                Dim Val As Object = Row(C)
                If Val Is DBNull.Value OrElse Val Is Nothing Then Continue For
                Sht.Cell(RowNum, C + 1).Value = Val
            Next
            RowNum += 1
        Next
    End Sub

    ''' <summary>
    ''' Fills the table (its columns replaced) from a dBase III file: character fields as text,
    ''' numbers as Double, logical fields as Boolean, dates as DateTime. Deleted records are skipped.
    ''' </summary>
    Public Sub LoadDBF(ByVal Tbl As DataTable, ByVal FileName As String)
        Tbl.Rows.Clear() : Tbl.Columns.Clear()
        Using Rdr As New BinaryReader(File.OpenRead(FileName))
            Rdr.ReadByte()
            Rdr.ReadBytes(3)
            Dim RecCnt As Integer = Rdr.ReadInt32
            Dim HdrLen As Integer = Rdr.ReadInt16
            Dim RecLen As Integer = Rdr.ReadInt16
            Rdr.ReadBytes(20)
            Dim Flds As New List(Of Tuple(Of String, Char, Integer))
            Do While Rdr.BaseStream.Position < HdrLen - 1
                Dim Dsc() As Byte = Rdr.ReadBytes(32)
                If Dsc(0) = &HD Then Exit Do
                Dim Nam As String = Latin.GetString(Dsc, 0, 11).TrimEnd(ChrW(0), " "c)
                Dim Typ As Char = ChrW(Dsc(11))
                Flds.Add(Tuple.Create(Nam, Typ, CInt(Dsc(16))))
                Select Case Typ
                    Case "N"c, "F"c : Tbl.Columns.Add(Nam, GetType(Double))
                    Case "L"c : Tbl.Columns.Add(Nam, GetType(Boolean))
                    Case "D"c : Tbl.Columns.Add(Nam, GetType(DateTime))
                    Case Else : Tbl.Columns.Add(Nam, GetType(String))
                End Select
            Loop
            Rdr.BaseStream.Position = HdrLen
            For R As Integer = 1 To RecCnt
                Dim Rec() As Byte = Rdr.ReadBytes(RecLen)
                If Rec.Length < RecLen Then Exit For
                If Rec(0) = &H2A Then Continue For
                Dim NewRow As DataRow = Tbl.NewRow
                Dim Pos As Integer = 1
                For F As Integer = 0 To Flds.Count - 1
                    Dim Txt As String = Latin.GetString(Rec, Pos, Flds(F).Item3).Trim
                    Pos += Flds(F).Item3
                    If Txt = "" Then Continue For
                    Select Case Flds(F).Item2
                        Case "N"c, "F"c
                            Dim Num As Double
                            If Double.TryParse(Txt, NumberStyles.Float, CultureInfo.InvariantCulture, Num) Then NewRow(F) = Num
                        Case "L"c
                            If "YyTt".IndexOf(Txt(0)) >= 0 Then NewRow(F) = True
                            If "NnFf".IndexOf(Txt(0)) >= 0 Then NewRow(F) = False
                        Case "D"c
                            Dim Dat As DateTime
                            If DateTime.TryParseExact(Txt, "yyyyMMdd", CultureInfo.InvariantCulture, DateTimeStyles.None, Dat) Then NewRow(F) = Dat
                        Case Else
                            NewRow(F) = Txt
                    End Select
                Next
                Tbl.Rows.Add(NewRow)
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Writes the table as a dBase III file: numbers as N fields (whole numbers without decimals,
    ''' others with 6), Boolean as L, dates as D, everything else as C fields as wide as the longest
    ''' value (1 to 254). Column names are cut to 10 characters.
    ''' </summary>
    Public Sub SaveDBF(ByVal Tbl As DataTable, ByVal FileName As String)
        Dim Flds As New List(Of Tuple(Of String, Char, Integer, Integer))
        Dim Used As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
        For Each Col As DataColumn In Tbl.Columns
            Dim Nam As String = New String(Col.ColumnName.Where(Function(C) Char.IsLetterOrDigit(C) OrElse C = "_"c).ToArray).ToUpperInvariant
            If Nam = "" Then Nam = "FIELD"
            If Nam.Length > 10 Then Nam = Nam.Substring(0, 10)
            Dim Num As Integer = 1
            Do While Used.Contains(Nam)
                Dim Suf As String = Num.ToString : Num += 1
                Nam = Nam.Substring(0, Math.Min(Nam.Length, 10 - Suf.Length)) & Suf
            Loop
            Used.Add(Nam)
            Select Case Type.GetTypeCode(Col.DataType)
                Case TypeCode.Byte, TypeCode.SByte, TypeCode.Int16, TypeCode.UInt16, TypeCode.Int32, TypeCode.UInt32, TypeCode.Int64, TypeCode.UInt64
                    Flds.Add(Tuple.Create(Nam, "N"c, 18, 0))
                Case TypeCode.Single, TypeCode.Double, TypeCode.Decimal
                    Flds.Add(Tuple.Create(Nam, "N"c, 19, 6))
                Case TypeCode.Boolean
                    Flds.Add(Tuple.Create(Nam, "L"c, 1, 0))
                Case TypeCode.DateTime
                    Flds.Add(Tuple.Create(Nam, "D"c, 8, 0))
                Case Else
                    Dim Wid As Integer = 1
                    For Each Row As DataRow In Tbl.Rows
                        Wid = Math.Max(Wid, CellText(Row(Col)).Length)
                    Next
                    Flds.Add(Tuple.Create(Nam, "C"c, Math.Min(254, Wid), 0))
            End Select
        Next
        Dim RecLen As Integer = 1 + Flds.Sum(Function(F) F.Item3)
        Dim HdrLen As Integer = 32 + 32 * Flds.Count + 1
        Using Wrt As New BinaryWriter(File.Create(FileName))
            Dim Tim As DateTime = DateTime.Now
            Wrt.Write(CByte(3))
            Wrt.Write(CByte(Tim.Year - 1900)) : Wrt.Write(CByte(Tim.Month)) : Wrt.Write(CByte(Tim.Day))
            Wrt.Write(Tbl.Rows.Count)
            Wrt.Write(CShort(HdrLen))
            Wrt.Write(CShort(RecLen))
            Wrt.Write(New Byte(19) {})
            For Each Fld In Flds
                Dim Dsc(31) As Byte
                Latin.GetBytes(Fld.Item1, 0, Fld.Item1.Length, Dsc, 0)
                Dsc(11) = CByte(AscW(Fld.Item2))
                Dsc(16) = CByte(Fld.Item3)
                Dsc(17) = CByte(Fld.Item4)
                Wrt.Write(Dsc)
            Next
            Wrt.Write(CByte(&HD))
            For Each Row As DataRow In Tbl.Rows
                Wrt.Write(CByte(AscW(" "c)))
                For F As Integer = 0 To Flds.Count - 1
                    Dim Val As Object = Row(F)
                    Dim Txt As String
                    Select Case Flds(F).Item2
                        Case "N"c
                            Txt = If(Val Is DBNull.Value, "", Convert.ToDouble(Val, CultureInfo.InvariantCulture).ToString("F" & Flds(F).Item4, CultureInfo.InvariantCulture))
                            Txt = Txt.PadLeft(Flds(F).Item3)
                        Case "L"c
                            Txt = If(Val Is DBNull.Value, "?", If(CBool(Val), "T", "F"))
                        Case "D"c
                            Txt = If(Val Is DBNull.Value, "", CDate(Val).ToString("yyyyMMdd", CultureInfo.InvariantCulture)).PadRight(8)
                        Case Else
                            Txt = CellText(Val).PadRight(Flds(F).Item3)
                    End Select
                    If Txt.Length > Flds(F).Item3 Then Txt = Txt.Substring(0, Flds(F).Item3)
                    Wrt.Write(Latin.GetBytes(Txt))
                Next
            Next
            Wrt.Write(CByte(&H1A))
        End Using
    End Sub

    ' The value as text: "" for a null, invariant form for numbers and dates.
    Friend Function CellText(ByVal Val As Object) As String
        If Val Is Nothing OrElse Val Is DBNull.Value Then Return ""
        If TypeOf Val Is IFormattable Then Return CType(Val, IFormattable).ToString(Nothing, CultureInfo.InvariantCulture)
        Return Val.ToString
    End Function

    ' Replaces the table's columns and rows by text rows; the first one gives the column names
    ' when Headers is on (a blank or repeated name gets a "ColumnN" name).
    Friend Sub FillTable(ByVal Tbl As DataTable, ByVal Rows As List(Of List(Of String)), ByVal Headers As Boolean)
        Tbl.Rows.Clear() : Tbl.Columns.Clear()
        If Rows.Count = 0 Then Exit Sub
        Dim ColCnt As Integer = Rows.Max(Function(R) R.Count)
        For C As Integer = 0 To ColCnt - 1
            Dim Nam As String = If(Headers AndAlso C < Rows(0).Count, Rows(0)(C).Trim, "")
            If Nam = "" OrElse Tbl.Columns.Contains(Nam) Then Nam = "Column" & (C + 1).ToString
            Tbl.Columns.Add(Nam, GetType(String))
        Next
        For R As Integer = If(Headers, 1, 0) To Rows.Count - 1
            Dim NewRow As DataRow = Tbl.NewRow
            For C As Integer = 0 To Math.Min(ColCnt, Rows(R).Count) - 1
                NewRow(C) = Rows(R)(C)
            Next
            Tbl.Rows.Add(NewRow)
        Next
    End Sub

End Module
