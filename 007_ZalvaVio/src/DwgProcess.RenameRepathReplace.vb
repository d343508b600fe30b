' Event handlers for the form's rename, repath and replace tabs. For rename, the drawings in the
' process list are opened once and every collected table name is merged into one list per
' category. The user then picks from the list that matches the current row's category. The rename
' grid and the repath grid are saved to and loaded from plain text files that begin with a
' row-count line. Replace entries are built from the object type and the find and replace grids,
' appended to ReplaceData, and shown again through ReplaceListUpdate.
Imports System.Data.OleDb
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Windows.Forms
Imports System.Windows.Forms.ComboBox
Imports Teigha.BoundaryRepresentation
Imports Teigha.Colors
Imports Teigha.Customization
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports Teigha.GraphicsInterface
Imports Teigha.Interop
Imports Teigha.LayerManager
Imports Teigha.Runtime
Imports Teigha.Windows
Imports Teigha.EditorInput
Imports System.Text.RegularExpressions.Regex
Imports BRARIMEX
Imports DotNetSupp

Partial Public Class DwgProcess
   Inherits System.Windows.Forms.Form

   ''' <summary>
   ''' Column 0 of the current RenGrd row names the category, and the chosen name goes into column 1
   ''' of that row.
   ''' </summary>
   Private Sub RenSel_Click(sender As System.Object, e As System.EventArgs) Handles RenSel.Click
      Dim ObjStr As String
      Dim LstSrt As List(Of String)

      ' The scan runs only while RenameDwgScn is False and the process list has rows. The
      ' Rename*Lst lists are not cleared here, so names from every drawing accumulate, and
      ' Contains keeps each name once across all drawings.
      If Not RenameDwgScn AndAlso DwgLst.PrcLst.RowCount > 0 Then
         Me.Cursor = Cursors.WaitCursor
         ProgressInit(ActEdt, "Evaluating Drawings", DwgLst.PrcLst.RowCount)
         For I = 0 To DwgLst.PrcLst.Rows.Count - 1
            DwgFil = DwgLst.PrcLst.Rows(I).Cells(0).Value
            ' The database is created empty and filled by ReadDwgFile. FileShare.ReadWrite lets
            ' the drawing be read even while another process has it open for writing.
            Using DwgDb As New Database(False, False)
               Using Trans = DwgDb.TransactionManager.StartTransaction
                  DwgDb.ReadDwgFile(DwgFil, IO.FileShare.ReadWrite, False, vbNullString)
                  Using BlkTab As BlockTable = DwgDb.BlockTableId.GetObject(OpenMode.ForRead)
                     For Each BlkId As ObjectId In BlkTab
                        Using BlkRcd As BlockTableRecord = Trans.GetObject(BlkId, OpenMode.ForRead)
                           ' Block names starting with "*" are skipped, so anonymous and layout
                           ' blocks such as *Model_Space never appear in the block list.
                           If Not BlkRcd.Name.StartsWith("*") AndAlso Not RenameBlkLst.Contains(BlkRcd.Name) Then RenameBlkLst.Add(BlkRcd.Name)
                        End Using
                     Next
                  End Using
                  Using DimStyTab As DimStyleTable = DwgDb.DimStyleTableId.GetObject(OpenMode.ForRead)
                     For Each DynId As ObjectId In DimStyTab
                        Using DynRcd As Teigha.DatabaseServices.DimStyleTableRecord = Trans.GetObject(DynId, OpenMode.ForRead)
                           If Not RenameDimLst.Contains(DynRcd.Name) Then RenameDimLst.Add(DynRcd.Name)
                        End Using
                     Next
                  End Using
                  Using GrpDict As DBDictionary = Trans.GetObject(DwgDb.GroupDictionaryId, OpenMode.ForRead)
                     For Each DicEnt As Collections.DictionaryEntry In GrpDict
                        Using GrpRec As Teigha.DatabaseServices.Group = Trans.GetObject(DicEnt.Value, OpenMode.ForRead)
                           If Not RenameGrpLst.Contains(GrpRec.Name) Then RenameGrpLst.Add(GrpRec.Name)
                        End Using
                     Next
                  End Using
                  Using LayTab As LayerTable = DwgDb.LayerTableId.GetObject(Teigha.DatabaseServices.OpenMode.ForRead)
                     For Each LayId As ObjectId In LayTab
                        Using LayRcd As LayerTableRecord = Trans.GetObject(LayId, OpenMode.ForRead)
                           ' Layer "0" is excluded because it is always present and cannot be
                           ' renamed.
                           If LayRcd.Name <> "0" AndAlso Not RenameLayLst.Contains(LayRcd.Name) Then RenameLayLst.Add(LayRcd.Name)
                        End Using
                     Next
                  End Using
                  ' The block table is walked a second time to reach layouts through the LayoutId
                  ' of each layout block. Model space is dropped by a case-insensitive comparison
                  ' with "MODEL".
                  Using BlkTab As BlockTable = DwgDb.BlockTableId.GetObject(OpenMode.ForRead)
                     For Each BlkId As ObjectId In BlkTab
                        Using BlkRcd As BlockTableRecord = Trans.GetObject(BlkId, OpenMode.ForRead)
                           If BlkRcd.IsLayout Then
                              Using LyoRcd As Layout = Trans.GetObject(BlkRcd.LayoutId, OpenMode.ForRead)
                                 If LyoRcd.LayoutName.ToUpper <> "MODEL" AndAlso Not RenameLyoLst.Contains(LyoRcd.LayoutName) Then RenameLyoLst.Add(LyoRcd.LayoutName)
                              End Using
                           End If
                        End Using
                     Next
                  End Using
                  Using LtpTab As LinetypeTable = DwgDb.LinetypeTableId.GetObject(OpenMode.ForRead)
                     For Each LtpId As ObjectId In LtpTab
                        Using LtpRcd As LinetypeTableRecord = Trans.GetObject(LtpId, OpenMode.ForRead)
                           ' ByBlock and ByLayer are compared upper-cased so that any spelling is
                           ' excluded. Other linetypes, such as Continuous, are kept.
                           If LtpRcd.Name.ToUpper <> "BYBLOCK" And LtpRcd.Name.ToUpper <> "BYLAYER" AndAlso Not RenameLtpLst.Contains(LtpRcd.Name) Then RenameLtpLst.Add(LtpRcd.Name)
                        End Using
                     Next
                  End Using
                  Using TxtTab As TextStyleTable = DwgDb.TextStyleTableId.GetObject(OpenMode.ForRead)
                     For Each TxtId As ObjectId In TxtTab
                        Using TxtRcd As TextStyleTableRecord = Trans.GetObject(TxtId, OpenMode.ForRead)
                           If Not RenameTxtLst.Contains(TxtRcd.Name) Then RenameTxtLst.Add(TxtRcd.Name)
                        End Using
                     Next
                  End Using
                  Using UcsTab As UcsTable = DwgDb.UcsTableId.GetObject(OpenMode.ForRead)
                     For Each UcsId As ObjectId In UcsTab
                        Using UcsRcd As UcsTableRecord = Trans.GetObject(UcsId, OpenMode.ForRead)
                           If Not RenameUcsLst.Contains(UcsRcd.Name) Then RenameUcsLst.Add(UcsRcd.Name)
                        End Using
                     Next
                  End Using
                  Using VueTab As ViewTable = DwgDb.ViewTableId.GetObject(OpenMode.ForRead)
                     For Each VueId As ObjectId In VueTab
                        Using VueRcd As ViewTableRecord = Trans.GetObject(VueId, OpenMode.ForRead)
                           If Not RenameVueLst.Contains(VueRcd.Name) Then RenameVueLst.Add(VueRcd.Name)
                        End Using
                     Next
                  End Using
               End Using
            End Using
            ' The progress bar is bumped once per drawing, matching the row count given to
            ' ProgressInit.
            ProgressBump(ActEdt)
         Next
         ProgressStop(ActEdt)
         Me.Cursor = Cursors.Default
         ' Setting the flag makes later clicks skip straight to the selection and reuse the lists
         ' already gathered.
         RenameDwgScn = True
      End If
      LstSrt = Nothing
      ' A category text outside the nine cases leaves the handler without showing a picker.
      Select Case CStr(RenGrd(0, RenGrd.CurrentRow.Index).Value)
         Case "Block" : LstSrt = RenameBlkLst
         Case "DimStyle" : LstSrt = RenameDimLst
         Case "Group" : LstSrt = RenameGrpLst
         Case "Layer" : LstSrt = RenameLayLst
         Case "Layout" : LstSrt = RenameLyoLst
         Case "Linetype" : LstSrt = RenameLtpLst
         Case "TextStyle" : LstSrt = RenameTxtLst
         Case "UCS" : LstSrt = RenameUcsLst
         Case "View" : LstSrt = RenameVueLst
         Case Else : Exit Sub
      End Select
      ' Sort works in place on the shared list, so that list stays sorted for later picks.
      LstSrt.Sort()
      ' Column 1 is overwritten only when SelectItem returns a string that GenStrings.IsValid
      ' accepts, so a cancelled pick leaves the cell unchanged.
      ObjStr = SelectItem("Select", GenStrings.ToDictionary(LstSrt, ""), False)
      If GenStrings.IsValid(ObjStr) Then RenGrd(1, RenGrd.CurrentRow.Index).Value = ObjStr
   End Sub

   ''' <summary>
   ''' The file format is one line holding the row count, then one line per row with three fields
   ''' joined by "¦". For example, "2" followed by "Layer¦A¦B" and "Block¦C¦D" gives two rows.
   ''' </summary>
   Private Sub RenLod_Click(sender As System.Object, e As System.EventArgs) Handles RenLod.Click
      Dim OpnDlg As New OpenFileDialog
      Dim RowCnt As Short
      Dim DatAry() As String
      With OpnDlg
         .Filter = "Replace Data Ascii (*.rda)|*.rda"
         .Title = "Load Data File"
         If .ShowDialog() = Windows.Forms.DialogResult.OK Then
            FileOpen(1, .FileName, Microsoft.VisualBasic.OpenMode.Input)
            Try
            ' LineInput returns text, which is converted to Short for the row count. A count of 0
            ' leaves the grid empty.
            RowCnt = LineInput(1)
            RenGrd.Rows.Clear()
            If RowCnt > 0 Then RenGrd.Rows.Add(RowCnt)
            For RowIdx As Short = 0 To RowCnt - 1
               ' The fields are placed by position into columns 0, 1 and 2.
               DatAry = LineInput(1).Split("¦")
               For ColIdx As Short = 0 To 2
                  RenGrd(ColIdx, RowIdx).Value = DatAry(ColIdx)
               Next
            Next
            Finally
            ' Finally closes file number 1 even when reading fails partway, so the number is free
            ' for the next FileOpen.
            FileClose(1)
            End Try
            ' After the grid is reloaded, ReplaceListUpdate is called to refresh the replace list.
            ReplaceListUpdate()
         End If
      End With
   End Sub

   ''' <summary>
   ''' Writes the layout that RenLod_Click reads: the row count, then each row's three cells joined
   ''' by "¦".
   ''' </summary>
   Private Sub RenSav_Click(sender As System.Object, e As System.EventArgs) Handles RenSav.Click
      Dim SavDlg As New SaveFileDialog
      With SavDlg
         .Filter = "Rename Data Ascii (*.rda)|*.rda"
         .Title = "Create Data File"
         If .ShowDialog() = Windows.Forms.DialogResult.OK Then
            FileOpen(1, .FileName, Microsoft.VisualBasic.OpenMode.Output)
            PrintLine(1, RenGrd.RowCount.ToString)
            For RowIdx As Short = 0 To RenGrd.RowCount - 1
               Dim OldTxt As String = RenGrd(0, RowIdx).Value
               Dim OpCode As String = RenGrd(1, RowIdx).Value
               Dim NewTxt As String = RenGrd(2, RowIdx).Value
               ' The joined fields have no escaping applied, so the line is written exactly as the
               ' cells read.
               PrintLine(1, OldTxt & "¦" & OpCode & "¦" & NewTxt)
            Next
            FileClose(1)
         End If
      End With
   End Sub

   Private Sub RenAdd_Click(sender As System.Object, e As System.EventArgs) Handles RenAdd.Click
      GenDataGrid.RowAdd(RenGrd)
   End Sub


   Private Sub RenDel_Click(sender As System.Object, e As System.EventArgs) Handles RenDel.Click
      GenDataGrid.RowDelete(RenGrd)
   End Sub
   'Repath Process List
   Private Sub RepathFilLod_Click(sender As System.Object, e As System.EventArgs) Handles RepathFilLod.Click
      ' The .ral format is a row-count line followed by one line per cell, in row order and then
      ' column order. For example, 2 rows in a 3-column grid take 1 + 6 = 7 lines. Loading
      ' therefore depends on the grid having the same column count as when the file was saved.
      Dim OpnDlg As New OpenFileDialog
      Dim RowCnt As Short
      With OpnDlg
         .Filter = "Repath Assignment List (*.ral)|*.ral"
         .Title = "Load Data File"
         If .ShowDialog() = Windows.Forms.DialogResult.OK Then
            FileOpen(1, .FileName, Microsoft.VisualBasic.OpenMode.Input)
            Try
            RowCnt = LineInput(1)
            RepathPrcGrd.Rows.Clear()
            ' Rows.Add(RowCnt) creates all the empty rows in one call, so the cells below can be
            ' set by index.
            If RowCnt > 0 Then RepathPrcGrd.Rows.Add(RowCnt)
            For RowIdx As Short = 0 To RowCnt - 1
               For ColIdx As Short = 0 To RepathPrcGrd.ColumnCount - 1
                  ' Each cell consumes exactly one line, so a value that contains a line break
                  ' would shift every cell after it.
                  RepathPrcGrd(ColIdx, RowIdx).Value = LineInput(1)
               Next
            Next
            Finally
            ' The file is closed in Finally so that file number 1 is released even if a read
            ' fails.
            FileClose(1)
            End Try
            ReplaceListUpdate()
         End If
      End With
   End Sub

   Private Sub RepathFilSav_Click(sender As System.Object, e As System.EventArgs) Handles RepathFilSav.Click
      Dim SavDlg As New SaveFileDialog
      With SavDlg
         .Filter = "Repath Assignment List (*.ral)|*.ral"
         .Title = "Create Data File"
         If .ShowDialog() = Windows.Forms.DialogResult.OK Then
            FileOpen(1, .FileName, Microsoft.VisualBasic.OpenMode.Output)
            ' This count line is what RepathFilLod_Click reads first to size the grid.
            PrintLine(1, RepathPrcGrd.RowCount.ToString)
            For RowIdx As Short = 0 To RepathPrcGrd.RowCount - 1
               For ColIdx As Short = 0 To RepathPrcGrd.ColumnCount - 1
                  ' Cells are written row by row and column by column, the same order
                  ' RepathFilLod_Click uses to read them back.
                  PrintLine(1, RepathPrcGrd(ColIdx, RowIdx).Value)
               Next
            Next
            FileClose(1)
         End If
      End With
   End Sub

   Private Sub RepathRowClr_Click(sender As System.Object, e As System.EventArgs) Handles RepathRowClr.Click
      ' Clears the repath rows directly, without the GenDataGrid helper used by the add and delete
      ' buttons.
      RepathPrcGrd.Rows.Clear()
   End Sub

   Private Sub RepathRowAdd_Click(sender As System.Object, e As System.EventArgs) Handles RepathRowAdd.Click
      GenDataGrid.RowAdd(RepathPrcGrd)
   End Sub

   Private Sub RepathRowDel_Click(sender As System.Object, e As System.EventArgs) Handles RepathRowDel.Click
      GenDataGrid.RowDelete(RepathPrcGrd)
   End Sub

   Private Sub ReplaceAdd_Click(sender As System.Object, e As System.EventArgs) Handles ReplaceAdd.Click
      ' ReplaceTemp is a shared field that is filled here with the object type and the two grids
      ' converted to strings by ReplaceGrd2Str, and then added to ReplaceData.
      With ReplaceTemp
         .ObjTyp = RepObjTyp.Text
         .FndDat = ReplaceGrd2Str(ReplaceFndGrd)
         .RepDat = ReplaceGrd2Str(ReplaceRepGrd)
      End With
      ReplaceData.Add(ReplaceTemp)
      ReplaceListUpdate()
      ' After the entry is added, the inputs are reset: the object type returns to "*" and both
      ' grids are emptied. ReplaceEdit is also set to False.
      RepObjTyp.Text = "*"
      ReplaceFndGrd.Rows.Clear()
      ReplaceRepGrd.Rows.Clear()
      ReplaceEdit = False
   End Sub

   Private Sub ReplaceClear_Click(sender As System.Object, e As System.EventArgs) Handles ReplaceClear.Click
      ' Removes every replace entry and resets the inputs the same way ReplaceAdd_Click does, then
      ' refreshes the list.
      ReplaceData.Clear()
      RepObjTyp.Text = "*"
      ReplaceFndGrd.Rows.Clear()
      ReplaceRepGrd.Rows.Clear()
      ReplaceListUpdate()
   End Sub

   Private Sub ReplaceDelete_Click(sender As System.Object, e As System.EventArgs) Handles ReplaceDelete.Click
      ' A SelectedIndex of -1 means nothing is selected. The index is applied to ReplaceData
      ' directly, so this depends on ReplacePrcLst listing the entries in the same order as
      ' ReplaceData.
      If ReplacePrcLst.SelectedIndex >= 0 Then
         ReplaceData.RemoveAt(ReplacePrcLst.SelectedIndex)
         ReplaceListUpdate()
      End If
   End Sub

End Class
