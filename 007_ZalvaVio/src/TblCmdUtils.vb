' Moves data between drawing tables and outside sources, and edits tables already in the drawing.
' ExportTo and ImportFrom pass the data through a DataGridView that is never shown: export fills
' it from a picked table and hands it to the clipboard, Excel, file or Word routine chosen by
' TblPrcFmt, while import fills it from one of those sources and then builds a table from it. The
' remaining commands each work on existing tables inside their own transaction: placing an image
' in a picked cell, appending one table's rows to another, stripping codes from cell text, and
' scaling a table style.
Imports System.Windows.Forms
Imports Bricscad.EditorInput
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports DotNetSupp
Imports ActAcd = Bricscad.ApplicationServices.Application

Public Module TblCmdUtils
    ''' <summary>
    ''' Numbering starts at 1, so Clip is 1, Excel 2, File 3 and Word 4; any other value matches no
    ''' case in ExportTo or ImportFrom, so the grid is never sent out or filled.
    ''' </summary>
    Public Enum TblPrcFmt
        Clip = 1
        Excel
        File
        Word
    End Enum
    Public Sub ExportTo(ExpOpt As TblPrcFmt)
        Dim EntOpt As New PromptEntityOptions(vbLf & "DS> Select Table Object:")
        EntOpt.SetRejectMessage(vbLf & "DS> Selection Error !")
        EntOpt.AddAllowedClass(GetType(Table), True)
        ' If the pick is cancelled or fails, the method ends without opening a transaction.
        Dim EntRes As PromptEntityResult = ActEdt.GetEntity(EntOpt)
        If EntRes.Status = PromptStatus.OK Then
            ' GetObject on the ObjectId needs this open transaction; the table is opened only for
            ' read.
            Using Tr As Transaction = ActDbs.TransactionManager.StartTransaction
                Dim OleTab As Table = EntRes.ObjectId.GetObject(OpenMode.ForRead)
                ' Turning off AllowUserToAddRows keeps the grid from holding a blank placeholder
                ' row that would otherwise travel out with the table data.
                Using DtGrd As New DataGridView With {.AllowUserToAddRows = False, _
                    .ColumnHeadersVisible = False}
                    FillFromTable(DtGrd, OleTab)
                    Select Case ExpOpt
                        Case TblPrcFmt.Clip
                            DtGrd.SelectAll() : Copy(DtGrd) ' the grid is never shown, so no cell is selected until all are
                        Case TblPrcFmt.Excel
                            SendToExcel(DtGrd, True)
                        Case TblPrcFmt.File
                            SendToFile(DtGrd)
                        Case TblPrcFmt.Word
                            SendToWord(DtGrd, True)
                    End Select
                End Using
                ' Committing ends the read-only transaction; the table itself was never opened for
                ' write here.
                Tr.Commit()
            End Using
        End If
    End Sub
    Public Sub ImportFrom(ImpOpt As TblPrcFmt)
        Const IdTable As String = "DS> Table Contains ({0}) Rows x ({1}) Columns:"
        Const IdNoLoad As String = "*** No Table Data Acquired ***"
        ' A grid with no parent form has no BindingContext of its own, so one is given here;
        ' without it, binding a DataTable as DataSource would produce no rows.
        Using DtGrd As New DataGridView With {.AllowUserToAddRows = False, .ColumnHeadersVisible = False, .BindingContext = New BindingContext}
            Select Case ImpOpt
                Case TblPrcFmt.Clip
                    Paste(DtGrd)
                Case TblPrcFmt.Excel
                    FillFromExcel(DtGrd)
                Case TblPrcFmt.File
                    Using OpenDt As New OpenFileDialog With {.Filter = "All Supported Formats|*.csv;" _
                            + "*.dbf;*.xlsx|Comma Separated Ascii (*.csv)|*.csv|dBase III Database Format (" _
                            + "*.dbf)|*.dbf|Excel Workbook (*.xlsx)|*.xlsx", .Title = "Open Document"}
                        If OpenDt.ShowDialog = DialogResult.OK Then
                            ' The extension is upper-cased so that ".csv" and ".CSV" both match;
                            ' an extension outside these three cases leaves the grid empty.
                            Select Case System.IO.Path.GetExtension(OpenDt.FileName).ToUpper
                                Case ".CSV"
                                    Dim TbInfo As New DataTable
                                    LoadCSV(TbInfo, OpenDt.FileName)
                                    DtGrd.DataSource = TbInfo
                                Case ".DBF"
                                    Dim TbInfo As New DataTable
                                    LoadDBF(TbInfo, OpenDt.FileName)
                                    DtGrd.DataSource = TbInfo
                                Case ".XLSX"
                                    Dim XlDs As New DataSet
                                    LoadXLSx(XlDs, OpenDt.FileName)
                                    ' Only the first table of the loaded DataSet is shown in the
                                    ' grid.
                                    DtGrd.DataSource = XlDs.Tables(0)
                            End Select
                        End If
                    End Using
            End Select
            ' With the new-row placeholder off, RowCount counts only real data, so a cancelled
            ' dialog, an unknown extension or an empty source all end in the no-data message.
            If DtGrd.RowCount > 0 Then
                EchoString(ActEdt, String.Format(IdTable, DtGrd.RowCount.ToString, _
                    DtGrd.ColumnCount.ToString), True)
                DtGrd.SendToTable
            Else : EchoString(ActEdt, IdNoLoad, True)
            End If
        End Using
    End Sub
    ''' <summary>
    ''' Prompts run in order: image file, then table, then a point inside a cell; cancelling any one
    ''' of them ends the command with nothing changed.
    ''' </summary>
    Public Sub InsertImage()
        Const IdPick As String = "DS> Pick Inside Cell: "
        Const IdTbSl As String = "DS> Select Table Object: "
        Const IdTitl As String = "Select Image File"
        Using OpenDlg As New OpenFileDialog With {.Filter = "All Supported Formats|*.bmp;*.gif" _
            + ";*.jpg;*.png;*.tif|Windows Bitmap (*.bmp)|*.bmp|CompuServe Gif (*.gif)|*.gif|Joint " _
            + "Photographic Experts Group (*.jpg)|*.jpg|Portable Network Graphics (*.png)|*.png|Tagged" _
             + " Image File (*.tif)|*.tif", .Title = IdTitl}
            If OpenDlg.ShowDialog = DialogResult.OK Then
                Dim EntOpt As New PromptEntityOptions(vbLf & IdTbSl)
                EntOpt.SetRejectMessage(vbLf & "DS> Selection Error !")
                EntOpt.AddAllowedClass(GetType(Table), True)
                Dim EntRes As PromptEntityResult = ActEdt.GetEntity(EntOpt)
                If EntRes.Status = PromptStatus.OK Then
                    Dim PntRes As PromptPointResult = ActEdt.GetPoint _
                        (New PromptPointOptions(vbCrLf & IdPick))
                    If PntRes.Status = PromptStatus.OK Then
                        ' The image is identified by its file name without extension, so
                        ' "C:\pics\logo.png" is checked as "logo".
                        Dim SName As String = IO.Path.GetFileNameWithoutExtension(OpenDlg.FileName)
                        Using ImgTr As Transaction = ActDbs.TransactionManager.StartTransaction
                            ' When an image with that name already exists, a message is shown and
                            ' the table is left as it was, though the transaction is still
                            ' committed.
                            If Not HasImage(ActDbs, SName) Then
                                Dim TbAcad As Table = EntRes.ObjectId.GetObject(OpenMode.ForWrite)
                                Using TbAcad
                                    ' A point outside the table's geometric extents is ignored
                                    ' silently, with no message.
                                    If TbAcad.GeometricExtents.Encloses(PntRes.Value, False) Then
                                        ' The hit test is run along the Z axis and gives the row
                                        ' and column of the cell under the picked point.
                                        Dim TbHitTst As TableHitTestInfo = TbAcad.HitTest(PntRes.Value, Vector3d.ZAxis)
                                        EchoString(ActEdt, "DS> Inserting At Row: " & TbHitTst.Row & ", Column: " & TbHitTst.Column, True)
                                        Using Raster As RasterImageDef = ImageLoad(ActDbs, OpenDlg.FileName)
                                            Using AnonBlk As BlockTableRecord = BlockAddAnon(ActDbs)
                                                Using AddImg As RasterImage = AnonBlk.AddImage(Raster, Nothing, 1)
                                                    ' The cell is set to show the anonymous block that
                                                    ' holds the new raster image.
                                                    TbAcad.SetBlock(TbHitTst.Row, TbHitTst.Column, AnonBlk.Name, 0)
                                                End Using
                                            End Using
                                        End Using
                                    End If
                                End Using
                            Else : MsgBox("Drawing Already Has [" & SName & " ] Image", MsgBoxStyle.Exclamation)
                            End If
                            ImgTr.Commit()
                        End Using
                    End If
                End If
            End If
        End Using
    End Sub
    Public Sub JoinTwo()
        Dim ObjHan1 As Long
        Dim ObjHan2 As Long
        Dim Origin As New PointXYZ
        ' AndAlso short-circuits, so the second table is asked for only after the first pick
        ' succeeds; both picks write into the same Origin.
        If PmtGetObject("DS> Select Primary Table: ", ObjHan1, Origin, "ACAD_TABLE", "") AndAlso _
            PmtGetObject("DS> Select Secondary Table: ", ObjHan2, Origin, "ACAD_TABLE", "") Then
            With ActAcd.DocumentManager.MdiActiveDocument.Database
                Using tr As Transaction = .TransactionManager.StartTransaction
                    ' The numeric handle from the prompt is converted back to an ObjectId in the
                    ' active database.
                    Dim PriTable As ObjectId = .GetObjectId(False, New Handle(ObjHan1), 0)
                    Dim p1Table As Table = tr.GetObject(PriTable, OpenMode.ForWrite)
                    Dim p1Rows As Integer = p1Table.Rows.Count
                    Dim p1Cols As Integer = p1Table.Columns.Count
                    Dim SecTable As ObjectId = .GetObjectId(False, New Handle(ObjHan2), 0)
                    Dim p2Table As Table = tr.GetObject(SecTable, OpenMode.ForWrite)
                    Dim p2Rows As Integer = p2Table.Rows.Count
                    Dim p2Cols As Integer = p2Table.Columns.Count
                    ' Two different tables are joined only when their column counts match.
                    ' Otherwise the transaction ends without Commit, so neither table changes.
                    If p1Cols = p2Cols AndAlso Not PriTable.Equals(SecTable) Then
                        ' New rows go after the last existing row and take its height; with 5
                        ' primary rows and 3 secondary rows, rows 5 to 7 are inserted and filled.
                        p1Table.InsertRows(p1Rows, p1Table.RowHeight(p1Rows - 1), p2Rows)
                        Dim p2Data As String = ""
                        ProgressInit(ActEdt, "Joining:", p2Rows)
                        For rn As Long = 0 To p2Rows - 1
                            For cn As Long = 0 To p2Cols - 1
                                p2Data = p2Table.TextString(rn, cn, FormatOption.FormatOptionNone)
                                ' Only text that GenStrings.IsValid accepts is copied; any other
                                ' cell in the new rows keeps what InsertRows gave it.
                                If GenStrings.IsValid(p2Data) Then
                                    ' The row index is offset by the primary table's original row
                                    ' count, so secondary row rn lands in row p1Rows + rn.
                                    p1Table.SetTextString(p1Rows + rn, cn, p2Data)
                                End If
                            Next
                            ProgressBump(ActEdt)
                        Next
                        ProgressStop(ActEdt)
                        ' The secondary table is erased once its rows are copied, so the join
                        ' moves rows rather than duplicating them.
                        p2Table.Erase()
                        tr.Commit()
                    End If
                End Using
                ' The redraw runs whether or not the join took place.
                Redraw(ActEdt, Nothing, 1)
            End With
        End If
    End Sub
    Public Sub StripCodes()
        Dim xType(0) As Short
        Dim xNames(0) As String
        ' The selection filter matches DXF group 0, the entity type, against "ACAD_TABLE", so only
        ' tables can be selected.
        xType(0) = DxfCode.Start
        xNames(0) = "ACAD_TABLE"
        Const TopMost As Integer = 16383
        Dim SelTbls As List(Of Long) = PmtGetSelection("DS> Select Tables ...", xType, xNames)
        ' An empty selection does nothing.
        If SelTbls.Count > 0 Then
            For Each TblHand As Long In SelTbls
                With ActAcd.DocumentManager.MdiActiveDocument.Database
                    ' Each selected table gets its own transaction, so tables processed earlier
                    ' stay committed if a later one fails.
                    Using tr As Transaction = .TransactionManager.StartTransaction
                        Dim TblID As ObjectId = .GetObjectId(False, New Handle(TblHand), 0)
                        Dim TabInfo As Table = tr.GetObject(TblID, OpenMode.ForWrite)
                        Dim CellVal As String = ""
                        For i As Long = 0 To TabInfo.Rows.Count - 1
                            For j As Long = 0 To TabInfo.Columns.Count - 1
                                CellVal = TabInfo.TextString(i, j, FormatOption.FormatOptionNone)
                                ' Every cell is written back, even when stripping leaves its text
                                ' unchanged.
                                TabInfo.SetTextString(i, j, GenRichTextBox.StripMtext(CellVal, TopMost))
                            Next
                        Next
                        tr.Commit()
                    End Using
                End With
            Next
        End If
    End Sub
    Public Sub StyleScale()
        Const IdMsgN As String = "DS> Scale factor 1.0, nothing to do !!!"
        Const StrScal As String = vbCrLf & "DS> Scale Factor:"
        Const StrSele As String = "Select Style"
        SetCommandHelp(ActEdt, String.Empty)
        Using tr As Transaction = ActDbs.TransactionManager.StartTransaction
            ' Style names map to their ObjectIds; StyNames carries the same keys with the ids as
            ' strings for the selection list.
            Dim TabStyles As Dictionary(Of String, ObjectId) = TableStyleDictionary(ActDbs, False)
            Dim StyNames As New Dictionary(Of String, String)
            For Each PairID As KeyValuePair(Of String, ObjectId) In TabStyles
                StyNames.Add(PairID.Key, PairID.Value.AsString)
            Next
            Dim SelName As String = SelectItem(StrSele, StyNames, False)
            ' A cancelled or empty selection skips the scaling but still commits the transaction.
            If GenStrings.IsValid(SelName) Then
                Dim PmtScale As PromptDoubleResult = ActEdt.GetDouble _
                    (New PromptDoubleOptions(StrScal) With {.AllowZero = False, .AllowNegative = False, .DefaultValue = 1})
                If PmtScale.Status = PromptStatus.OK Then
                    ' Exactly 1.0 would change nothing, so only the message is echoed; any other
                    ' factor scales each value by multiplication, so with a factor of 2 a data-row
                    ' text height of 2.5 becomes 5.0.
                    If Not PmtScale.Value.Equals(1.0) Then
                        Dim SelStyle As TableStyle = TabStyles.Item(SelName).GetObject(OpenMode.ForWrite)
                        SelStyle.SetTextHeight(SelStyle.TextHeight(RowType.HeaderRow) * PmtScale.Value, RowType.HeaderRow)
                        SelStyle.SetTextHeight(SelStyle.TextHeight(RowType.TitleRow) * PmtScale.Value, RowType.TitleRow)
                        SelStyle.SetTextHeight(SelStyle.TextHeight(RowType.DataRow) * PmtScale.Value, RowType.DataRow)
                        With SelStyle
                            ' Cell margins are scaled by the same factor as the text heights, so
                            ' the spacing around the text keeps its proportion to the text.
                            SelStyle.HorizontalCellMargin = .HorizontalCellMargin * PmtScale.Value
                            SelStyle.VerticalCellMargin = .VerticalCellMargin * PmtScale.Value
                        End With
                    Else
                        EchoString(ActEdt, IdMsgN, True)
                    End If
                End If
            End If
            tr.Commit()
        End Using
    End Sub
End Module
