' Classes on table utilities

Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry

#Enable Warning BC42031 ' XML comment cannot be bound to the  language element because it is not on a valid language element... No worries

''' <summary>
''' Provides command-line routines that move AutoCAD table contents to and from the clipboard,
''' Excel, Word or files, put an image into a picked table cell, join two tables, strip MText
''' formatting from cell text and scale a table style. Export and import both pass through a
''' DataGridView. ExportTo fills the grid from the picked table and hands it to the chosen
''' DotNetSupp.GenDataGrid routine. ImportFrom loads data into the grid and hands it to
''' SupExtDataGrid.SendToTable. TblPrcFmt selects the exchange format for both. The drawing edits
''' happen inside transactions on the active database, and a cancelled prompt ends a routine before
''' it changes anything.
''' </summary>
Public Module TblCmdUtils


  ' still have the original
  ' clipboard stuff, prepared for the CSV and DBF ( No Zip )

  Public Enum TblPrcFmt

    ' Table Processing formats

    Clip = 1
    ''' <summary>
    ''' Members after Clip take the next integers, so Excel is 2, File 3 and Word 4. No member is 0,
    ''' so a default TblPrcFmt matches no Case in ExportTo or ImportFrom.
    ''' </summary>
    Excel
    File
    Word

  End Enum


  ''' <summary>ExportTo - Command Line Support</summary>
  Sub ExportTo(ExpOpt As TblPrcFmt)

    ' AddAllowedClass with True limits the pick to objects of exactly the Table class.
    Dim Peo As New PromptEntityOptions(vbLf & "DS> Select Table Object:")
    Peo.SetRejectMessage(vbLf & "DS> Selection Error !")
    Peo.AddAllowedClass(GetType(Table), True)

    Dim Per As PromptEntityResult = SupExtEditor.ActEdt.GetEntity(Peo)

    ' A cancelled or rejected pick leaves before any transaction is opened.
    If (Per.Status = PromptStatus.OK) Then
      Using Trx As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction()

        ' ObjectId.GetObject opens through the top transaction, and read mode is enough because
        ' export never changes the table.
        Dim Tbl As Table = Per.ObjectId.GetObject(OpenMode.ForRead)

        Using Dgv As New DataGridView

          ' Without this, the grid would hold a blank new-row placeholder that every export target
          ' would also receive.
          Dgv.AllowUserToAddRows = False
          Dgv.ColumnHeadersVisible = False
          ' The grid is filled before the Select Case, so every format works from the same grid
          ' copy rather than from the table.
          SupExtDataGrid.FillFromTable(Dgv, Tbl)

          Select Case ExpOpt

            Case TblPrcFmt.Clip
              DotNetSupp.GenDataGrid.Copy(Dgv)
            Case TblPrcFmt.Excel
              DotNetSupp.GenDataGrid.SendToExcel(Dgv, True)
            Case TblPrcFmt.File
              DotNetSupp.GenDataGrid.SendToFile(Dgv)
            Case TblPrcFmt.Word
              DotNetSupp.GenDataGrid.SendToWord(Dgv, True)
          End Select

        End Using

        ' Only reads happened, so committing changes nothing in the drawing.
        Trx.Commit()

      End Using
    End If

  End Sub


  ''' <summary>ImportFrom - File to Command Line Table</summary>
  Sub ImportFrom(ImpOpt As TblPrcFmt)

    Using Dgv As New DataGridView

      Dgv.AllowUserToAddRows = False
      ' The grid is never placed on a form, so it has no BindingContext of its own; without one,
      ' setting DataSource would not produce rows.
      Dgv.BindingContext = New BindingContext()
      Dgv.ColumnHeadersVisible = False

      Select Case ImpOpt

        Case TblPrcFmt.Clip

          DotNetSupp.GenDataGrid.Paste(Dgv)

        Case TblPrcFmt.Excel

          DotNetSupp.GenDataGrid.FillFromExcel(Dgv)

        Case TblPrcFmt.File

          Using Ofd As New OpenFileDialog

            Ofd.Filter = "All Supported Formats|*.csv;*.dbf;*.xlsx|" & _
                         "Comma Separated Ascii (*.csv)|*.csv|" & _
                         "dBase III Database Format (*.dbf)|*.dbf|" & _
                         "Excel Workbook (*.xlsx)|*.xlsx"
            Ofd.Title = "Open Document"

            If Ofd.ShowDialog = Windows.Forms.DialogResult.OK Then

              ' The extension is upper-cased, so ".csv" and ".CSV" both match. Any other extension
              ' falls through and leaves the grid empty.
              Select Case IO.Path.GetExtension(Ofd.FileName).ToUpper

                Case ".CSV"

                  Dim DtTbl = New DataTable
                  DotNetSupp.GenDataTable.LoadCSV(DtTbl, Ofd.FileName)
                  Dgv.DataSource = DtTbl

                Case ".DBF"

                  Dim DtTbl = New DataTable
                  DotNetSupp.GenDataTable.LoadDBF(DtTbl, Ofd.FileName)
                  Dgv.DataSource = DtTbl

                Case ".XLSX"

                  ' An xlsx file loads into a DataSet, and only its first table is shown in the
                  ' grid.
                  Dim DtSet = New DataSet
                  DotNetSupp.GenDataTable.LoadXLSx(DtSet, Ofd.FileName)
                  Dgv.DataSource = DtSet.Tables(0)

              End Select

            End If
          End Using

      End Select

      ' This one check covers a cancelled dialog, an unknown extension and an empty source. With
      ' the placeholder row off, RowCount is the data row count, so a five-row CSV reports (5)
      ' Rows.
      If Dgv.RowCount > 0 Then
        SupExtEditor.EchoString(SupExtEditor.ActEdt, _
                                "DS> Table Contains (" & Dgv.RowCount.ToString & _
                                ") Rows x (" & Dgv.ColumnCount.ToString & _
                                ") Columns:", True)
        SupExtDataGrid.SendToTable(Dgv)
      Else
        SupExtEditor.EchoString(SupExtEditor.ActEdt, "*** No Table Data Acquired ***", True)
      End If
    End Using
  End Sub


  ''' <summary>InsertImage</summary>
  Sub InsertImage()

    Using Ofd As New OpenFileDialog

      Ofd.Filter = "All Supported Formats|*.bmp;*.gif;*.jpg;*.png;*.tif|" & _
                   "Windows Bitmap (*.bmp)|*.bmp|" & _
                   "CompuServe Gif (*.gif)|*.gif|" & _
                   "Joint Photographic Experts Group (*.jpg)|*.jpg|" & _
                   "Portable Network Graphics (*.png)|*.png|" & _
                   "Tagged Image File (*.tif)|*.tif"
      Ofd.Title = "Select Image File"

      ' The prompts run in order: file, then table, then point. Cancelling any of them ends the
      ' routine without opening a transaction.
      If Ofd.ShowDialog = Windows.Forms.DialogResult.OK Then

        Dim PeOpt As New PromptEntityOptions(vbLf & "DS> Select Table Object: ")
        PeOpt.SetRejectMessage(vbLf & "DS> Selection Error !")
        PeOpt.AddAllowedClass(GetType(Table), True)

        Dim OneEnt As PromptEntityResult = SupExtEditor.ActEdt.GetEntity(PeOpt)

        If OneEnt.Status = PromptStatus.OK Then

          Dim PtOpt As New PromptPointOptions(vbCrLf & "DS> Pick Inside Cell: ")
          Dim PtRes As PromptPointResult = SupExtEditor.ActEdt.GetPoint(PtOpt)

          If PtRes.Status = PromptStatus.OK Then

            ' The file name without its extension is the image name, so C:\x\Logo.png checks for
            ' "Logo".
            Dim ImgNm As String = IO.Path.GetFileNameWithoutExtension(Ofd.FileName)

            Using Trx As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction()

              ' A name already in the drawing stops the insert, but the transaction below is still
              ' committed.
              If Not SupExtDatabase.HasImage(SupExtDatabase.ActDbs, ImgNm) Then

                Using Tbl As Table = OneEnt.ObjectId.GetObject(OpenMode.ForWrite)

                  Dim ForCell As TableHitTestInfo

                  ' A point outside the table's geometric extents is ignored without a message, so
                  ' HitTest only runs for points inside the table.
                  If SupExtExtents3d.Encloses(Tbl.GeometricExtents, PtRes.Value, False) Then

                    ' HitTest along the Z axis turns the picked point into the row and column of
                    ' the cell under it.
                    ForCell = Tbl.HitTest(PtRes.Value, Vector3d.ZAxis)

                    SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Inserting At Row: " _
                                            & ForCell.Row & ", Column: " & ForCell.Column, True)

                    ' The image definition is loaded, an anonymous block gets the image at the
                    ' origin with scale 1.0, and that block's name is assigned to the hit cell.
                    ' Each object is disposed when its Using ends.
                    Using ImgDf As RasterImageDef = SupExtDatabase.ImageLoad(SupExtDatabase.ActDbs, Ofd.FileName)
                      Using Btr As BlockTableRecord = SupExtDatabase.BlockAddAnon(SupExtDatabase.ActDbs)
                        Using Rdf As RasterImage = SupExtBlockRec.AddImage(Btr, ImgDf, New Point3d, 1.0)
                          SupExtTable.SetBlock(Tbl, ForCell.Row, ForCell.Column, Btr.Name, 0.0)
                        End Using
                      End Using
                    End Using
                  End If
                End Using

              Else
                MsgBox("Drawing Already Has [" & ImgNm & " ] Image", MsgBoxStyle.Exclamation)
              End If

              Trx.Commit()
            End Using
          End If
        End If
      End If
    End Using
  End Sub


  ''' <summary>JoinTwo - same structure tables: MultiBlocks or Not, no Merging</summary>
  Sub JoinTwo()

    Dim Pt3d As New GenTypeDef.PointXYZ
    Dim Hdl1 As Long
    Dim Hdl2 As Long

    Dim ThmRmBlks As String = ""

    ' PmtGetObject returns False when the pick fails, and otherwise fills the handle that is later
    ' turned into an ObjectId.
    If Not AcdApp.PmtGetObject("DS> Select Primary Table: ", Hdl1, Pt3d, "ACAD_TABLE", ThmRmBlks) Then Exit Sub

    Dim SltStr As String = ""

    If Not AcdApp.PmtGetObject("DS> Select Secondary Table: ", Hdl2, Pt3d, "ACAD_TABLE", SltStr) Then Exit Sub

    Dim JndWks As Boolean = False

    Dim AcDoc As Document = Application.DocumentManager.MdiActiveDocument
    Dim AcDb As Database = AcDoc.Database
    ' The transaction is opened without Using, so the Finally below disposes it, and any
    ' uncommitted changes are dropped.
    Dim AcTrans As Transaction = AcDb.TransactionManager.StartTransaction


    Try

      ' GetObjectId with False only looks up the existing object for the handle and never creates
      ' one.
      Dim TblId1 As ObjectId = AcDb.GetObjectId(False, New Handle(Hdl1), 0)
      Dim Tbl1 As Table = AcTrans.GetObject(TblId1, OpenMode.ForWrite)

      Dim R1 As Integer = Tbl1.Rows.Count
      Dim C1 As Integer = Tbl1.Columns.Count

      Dim TblId2 As ObjectId = AcDb.GetObjectId(False, New Handle(Hdl2), 0)
      Dim Tbl2 As Table = AcTrans.GetObject(TblId2, OpenMode.ForWrite)

      Dim R2 As Integer = Tbl2.Rows.Count
      Dim C2 As Integer = Tbl2.Columns.Count

      ' Only two different tables with equal column counts are joined; otherwise nothing is
      ' committed and Dispose in Finally aborts the transaction.
      If C1.Equals(C2) AndAlso Not TblId1.Equals(TblId2) Then

        ' R2 rows are appended after row R1 - 1, each with that last row's height. For example, a
        ' 4-row primary and a 3-row secondary table give new rows 4, 5 and 6 at row 3's height.
        Tbl1.InsertRows(R1, Tbl1.Rows(R1 - 1).Height, R2)

        Dim Lt As String = ""

        SupExtEditor.ProgressInit(SupExtEditor.ActEdt, "Joining:", R2)

        For I As Long = 0 To R2 - 1
          For J As Long = 0 To C2 - 1

            Lt = Tbl2.Cells(I, J).GetTextString(FormatOption.FormatOptionNone)

            ' Only text accepted by GenStrings.IsValid is written, and any other cell leaves the
            ' inserted cell as it was.
            If DotNetSupp.GenStrings.IsValid(Lt) Then
              Tbl1.Cells(R1 + I, J).TextString = Lt
            End If
          Next
          SupExtEditor.ProgressBump(SupExtEditor.ActEdt)
        Next

        SupExtEditor.ProgressStop(SupExtEditor.ActEdt)

        ' The secondary table is erased inside the same transaction, so the copy and the erase
        ' commit or drop together.
        Tbl2.Erase()
        AcTrans.Commit()
        JndWks = True
      End If

    Finally
      AcTrans.Dispose()
    End Try

    ' The redraw runs whether or not the join happened.
    SupExtEditor.Redraw(SupExtEditor.ActEdt, Nothing, 1)

  End Sub


  ''' <summary>OLE Tables Only</summary>
  Sub StripCodes()

    ' The selection is filtered on DXF group 0 equal to "ACAD_TABLE" and comes back as a list of
    ' handles.
    Dim SelIds As List(Of Long) = AcdApp.PmtGetSelection("DS> Select Tables ...", {0S}, {"ACAD_TABLE"})

    If SelIds.Count <= 0 Then Exit Sub

    Dim MTxt As String
    Dim ColCnt As Integer
    Dim RowCnt As Integer

    For Each SelId As Long In SelIds

      Dim AcDoc As Document = Application.DocumentManager.MdiActiveDocument
      Dim AcDb As Database = AcDoc.Database
      ' Each table gets its own transaction, so if one table throws, the tables already processed
      ' stay committed.
      Dim AcTrans As Transaction = AcDb.TransactionManager.StartTransaction

      Try

        Dim TblId As ObjectId = AcDb.GetObjectId(False, New Handle(SelId), 0)
        Dim AcTable As Table = AcTrans.GetObject(TblId, OpenMode.ForWrite)

        MTxt = ""
        RowCnt = AcTable.Rows.Count
        ColCnt = AcTable.Columns.Count

        For Row As Long = 0 To RowCnt - 1
          For Col As Long = 0 To ColCnt - 1

            ' IgnoreMtextFormat returns the cell text without MText formatting codes, and writing
            ' it back replaces the formatted content with plain text.
            MTxt = AcTable.Cells(Row, Col).GetTextString(FormatOption.IgnoreMtextFormat)

            AcTable.Cells(Row, Col).TextString = MTxt

          Next
        Next

        AcTrans.Commit()

      Finally
        AcTrans.Dispose()
      End Try
    Next

  End Sub


  ''' <summary>TblStylScl</summary>
  Sub StyleScale()

    SupExtEditor.SetCommandHelp(SupExtEditor.ActEdt, "")

    Using Trx As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction

      ' The dictionary maps style names to ids, and TblIdLst holds the same names with id strings
      ' for the selection list.
      Dim TblStyDct As Dictionary(Of String, ObjectId) = _
        SupExtDatabase.TableStyleDictionary(SupExtDatabase.ActDbs, False)

      Dim TblIdLst As New Dictionary(Of String, String)

      For Each KvPair As KeyValuePair(Of String, ObjectId) In TblStyDct
        TblIdLst.Add(KvPair.Key, SupExtObjectId.AsString(KvPair.Value))
      Next

      ' The returned string is used as a key into TblStyDct, so it must be one of the listed style
      ' names.
      Dim TblStyNm As String = AppSupport.SelectItem("Select Style", TblIdLst, False)

      If DotNetSupp.GenStrings.IsValid(TblStyNm) Then

        ' Zero and negative factors are refused at the prompt, and pressing Enter gives 1.0.
        Dim DblOpt As New PromptDoubleOptions(vbCrLf & "DS> Scale Factor:")
        DblOpt.AllowZero = False
        DblOpt.AllowNegative = False
        DblOpt.DefaultValue = 1.0

        Dim DblRes As PromptDoubleResult = SupExtEditor.ActEdt.GetDouble(DblOpt)

        If DblRes.Status = PromptStatus.OK Then

          ' Only a factor of exactly 1.0 is skipped, so 1.0000001 still rescales.
          If Not DblRes.Value.Equals(1.0) Then

            Dim TbStId As ObjectId = TblStyDct(TblStyNm)
            Dim TbStRc As TableStyle = TbStId.GetObject(OpenMode.ForWrite)

            ' Each row type's text height is multiplied by the factor, so a 2.5 header height with
            ' factor 2 becomes 5.0. The cell margins are scaled too, which keeps spacing in
            ' proportion.
            TbStRc.SetTextHeight(TbStRc.TextHeight(RowType.HeaderRow) * DblRes.Value, RowType.HeaderRow)
            TbStRc.SetTextHeight(TbStRc.TextHeight(RowType.TitleRow) * DblRes.Value, RowType.TitleRow)
            TbStRc.SetTextHeight(TbStRc.TextHeight(RowType.DataRow) * DblRes.Value, RowType.DataRow)

            TbStRc.HorizontalCellMargin *= DblRes.Value
            TbStRc.VerticalCellMargin *= DblRes.Value

          Else
            SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Scale factor 1.0, nothing to do !!!", True)
          End If
        End If
      End If

      ' The commit runs on every path, including a cancelled list or prompt.
      Trx.Commit()

    End Using

  End Sub


End Module
