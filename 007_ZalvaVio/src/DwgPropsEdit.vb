' Edits the summary and custom properties of DWG and DWT drawings without opening them in an
' editor. Choosing a folder in DirTre fills FilLst, picking a file reads its properties, thumbnail
' and file data into the form, and MasSav writes them back. One snapshot serves both undo and the
' reordering, sorting and template loading of grid rows. ValuesBackup fills it and ValuesRestore
' replays it, using each summary box's Tag plus CusDic and TagDic. Each grid row's Tag holds the
' property name as read from the drawing, so saving can rewrite field codes that point at renamed
' properties.
Imports DotNetSupp
Imports DotNetSupp.GenStrings
Imports DotNetSupp.GenRegistry
Imports DotNetSupp.GenDataGrid
Imports Teigha.DatabaseServices

Public Class DwgPropsEdit

  ''' <summary>
  ''' Blocks the DirTre and FilLst handlers while True. It starts True, so events raised while the
  ''' form is built are ignored, and DirTre_PathSelected sets it while refilling FilLst so the clear
  ''' and adds don't trigger a drawing read.
  ''' </summary>
  Private IsInit As Boolean = True
  ''' <summary>
  ''' Set when the user edits the summary boxes or rows are rearranged, and cleared after a save or
  ''' an undo.
  ''' </summary>
  Private WasChg As Boolean = False
  ''' <summary>
  ''' True once any name cell has been edited; MasSav_Click scans the drawing for field references
  ''' only when it is set.
  ''' </summary>
  Private ColChg As Boolean = False
  ''' <summary>
  ''' Original names (row Tags) of rows whose name cell was edited; rows added in the grid have no
  ''' Tag and are skipped when the rename map is built.
  ''' </summary>
  Private ColLst As New List(Of String)
  ''' <summary>
  ''' Registry section for this form's saved settings, also passed as the help topic key.
  ''' </summary>
  Private ObjKey As String = "DwgPrpEdt"
  ''' <summary>
  ''' Names are compared ignoring case; ValuesBackup keeps the first of two names that differ only
  ''' in case.
  ''' </summary>
  Private CusDic As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
  ''' <summary>
  ''' Row Tags of the grid snapshot, by name.
  ''' </summary>
  Private TagDic As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)

  ''' <summary>
  ''' Lists the .dwg and .dwt files of the chosen folder as one list, sorted by full path, which
  ''' within one folder is the order of their names.
  ''' </summary>
  Private Sub DirTre_PathSelected(ByVal sender As Object, ByVal e As EventArgs) Handles DirTre.PathSelected

    If Not (IsInit) Then
      IsInit = True : FilLst.Items.Clear()

      Dim FilArr1 As New List(Of String)(IO.Directory.GetFiles(DirTre.Path, "*.dwg"))
      Dim FilArr2 As New List(Of String)(IO.Directory.GetFiles(DirTre.Path, "*.dwt"))
      Dim FilArr3 As New List(Of String)
      FilArr3.AddRange(FilArr1) : FilArr3.AddRange(FilArr2) : FilArr3.Sort()

      For Each FilPth As String In FilArr3 : FilLst.Items.Add(IO.Path.GetFileName(FilPth)) : Next
      IsInit = False
    End If

  End Sub

  ''' <summary>
  ''' Loads the picked drawing into the form: file facts first, then, if it passes the checks, its
  ''' thumbnail, summary fields and custom properties. It ends by taking the undo snapshot of what
  ''' was shown.
  ''' </summary>
  Private Sub FilLst_SelectedIndexChanged(sender As Object, e As EventArgs) Handles FilLst.SelectedIndexChanged

    If Not (IsInit) Then
      Dim DwgPth As String = "" : Dim ChkMsg As String = ""

      ' The list stays disabled while loading, which also keeps SummaryFieldChanged from counting
      ' the box fills as user edits.
      FilLst.Enabled = False : ValuesClear()
      DwgPth = DirTre.Path & "\" & FilLst.Text

      If IO.File.Exists(DwgPth) Then
        Me.Cursor = Cursors.WaitCursor

        FilNam.Text = FilLst.Text : FilVer.Text = DwgVersStr(DwgPth)
        Dim FilDat As New IO.FileInfo(DwgPth) : FilSiz.Text = Format(FilDat.Length / 1024, "###,###,###") & "KB"
        FilCre.Text = FilDat.CreationTime.ToString : FilMod.Text = FilDat.LastWriteTime.ToString

        ' The checks run in order and the first one that matches sets the message; a drawing with
        ' a .dwl lock file beside it, a read-only attribute, or a version above DwgVersMax gets
        ' its file facts shown but is not read.
        ChkMsg = ""
        If Not (IO.File.Exists(DwgPth)) Then
          ChkMsg = "Skipped, Drawing File Missing!"

        ElseIf IO.File.Exists(IO.Path.ChangeExtension(DwgPth, ".dwl")) Then
          ChkMsg = "Skipped, Drawing Lock Found!"

        ElseIf ((IO.File.GetAttributes(DwgPth) And IO.FileAttributes.ReadOnly) = IO.FileAttributes.ReadOnly) Then
          ChkMsg = "Skipped, Drawing is Read Only!"

        ElseIf (DwgVersInt(DwgPth) > DwgVersMax()) Then
          ChkMsg = "Skipped, Drawing Version Higher!"
        End If

        StaLab.Text = " " & ChkMsg
        ' The drawing is read only when IsInvalid accepts the check message; otherwise the
        ' thumbnail is cleared and the boxes stay empty.
        If IsInvalid(ChkMsg) Then
          ' Reads the file into a database with no document, sharing the file for read and write.
          Using db As New Database(False, True)
            db.ReadDwgFile(DwgPth, IO.FileShare.ReadWrite, False, vbNullString)

            Using tr As Transaction = db.TransactionManager.StartTransaction
              ' The bitmap is cloned so the image shown does not depend on the database, which is
              ' disposed at the end of this block.
              If (db.ThumbnailBitmap IsNot Nothing) Then : FilImg.Image = db.ThumbnailBitmap.Clone
              Else : FilImg.Image = Nothing : End If

              'Assign Properties to the Controls
              Dim sumInfo As New DatabaseSummaryInfoBuilder(db.SummaryInfo)
              SumTit.Text = sumInfo.Title : SumSub.Text = sumInfo.Subject : SumAut.Text = sumInfo.Author : SumKey.Text = sumInfo.Keywords
              SumCom.Text = sumInfo.Comments : SumHyp.Text = sumInfo.HyperlinkBase : SumLas.Text = sumInfo.LastSavedBy : SumRev.Text = sumInfo.RevisionNumber

              CusGrd.Rows.Clear()
              Dim CusEnu As IDictionaryEnumerator = sumInfo.CustomPropertyTable.GetEnumerator
              While CusEnu.MoveNext
                Dim CusEnt As DictionaryEntry = CusEnu.Current
                Dim CusRow As Integer = CusGrd.Rows.Add(CusEnt.Key, CusEnt.Value)
                ' The Tag keeps the name as read from the file and moves with the row through
                ' edits, undo and reordering; MasSav_Click uses it to map a renamed property back
                ' to its old name.
                CusGrd.Rows(CusRow).Tag = CusEnt.Key
              End While

              tr.Commit()
            End Using

          End Using
        Else : FilImg.Image = Nothing
        End If

        Me.Cursor = Cursors.Default
      End If

      ' The snapshot is taken after every selection, even a skipped one, so undo returns to what
      ' was shown for this file.
      ValuesEnable(True) : ValuesBackup() : FilLst.Enabled = True
      ' Saving is offered only when the drawing was actually read.
      MasSav.Enabled = IO.File.Exists(DwgPth) AndAlso IsInvalid(ChkMsg)
    End If

  End Sub

  ''' <summary>
  ''' Stores the backup, search column, keep-date and splitter settings that MainForm_Load reads
  ''' back.
  ''' </summary>
  Private Sub MainForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
    RegPutValue("ZalvaVio", ObjKey, "BakFil", BakFil.Checked)
    RegPutValue("ZalvaVio", ObjKey, "TbrCol", TbrCol.Text)
    RegPutValue("ZalvaVio", ObjKey, "PreDat", TbrDat.Checked)
    RegPutValue("ZalvaVio", ObjKey, "VerSpl", VerSpl.Panel1.Width)
  End Sub

  Private Sub MainForm_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
    If (e.KeyCode = Keys.Escape) Then : Me.Close() : End If
  End Sub

  Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    If DarkTheme(ActEdt) Then
      DotNetSupp.GenForms.SetDark(Me, AppSupport.AppUseBlu) : DirTre.TreVue.ImageList = DirTre.ImgLgt
    End If

    BakFil.Checked = RegGetValue("ZalvaVio", ObjKey, "BakFil", True)
    TbrCol.Text = RegGetValue("ZalvaVio", ObjKey, "TbrCol", "V")
    TbrDat.Checked = RegGetValue("ZalvaVio", ObjKey, "PreDat", False)
    VerSpl.SplitterDistance = RegGetValue("ZalvaVio", ObjKey, "VerSpl", VerSpl.Panel1.Width)

    ' No drawing is selected yet, so editing is off and the snapshot starts from the empty boxes.
    ValuesEnable(False) : ValuesBackup()
    ' KeyPreview lets MainForm_KeyDown see Escape from any control; clearing IsInit last lets the
    ' path and list handlers run from here on.
    Me.KeyPreview = True : IsInit = False
  End Sub

  ''' <summary>
  ''' Fills the file list for the folder DirTre starts with, after pending messages are handled so
  ''' the form is drawn first.
  ''' </summary>
  Private Sub MainForm_Shown(sender As Object, e As EventArgs) Handles Me.Shown
    GenSystem.DoEvents()
    If IO.Directory.Exists(DirTre.Path) Then : DirTre_PathSelected(Nothing, Nothing) : End If

  End Sub

  ''' <summary>
  ''' Writes the form's values into the selected drawing: summary fields, a rebuilt custom table,
  ''' and renamed field references if names were edited. It then saves through a temporary file.
  ''' </summary>
  Private Sub MasSav_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MasSav.Click
    Dim DwgNam As String = DirTre.Path & "\" & FilLst.Text
    ' The prior write time is kept so it can be put back when TbrDat is checked.
    Dim OldDate As Date = IO.Directory.GetLastWriteTime(DwgNam)

    Using db As New Database(False, True)
      ' CloseInput(True) loads the whole drawing into memory and releases the file, which must
      ' happen before the original is deleted below.
      db.ReadDwgFile(DwgNam, IO.FileShare.ReadWrite, False, vbNullString) : db.CloseInput(True)

      Using tr As Transaction = db.TransactionManager.StartTransaction()
        Dim sumInfo As New DatabaseSummaryInfoBuilder(db.SummaryInfo)
        sumInfo.Title = SumTit.Text : sumInfo.Subject = SumSub.Text : sumInfo.Author = SumAut.Text : sumInfo.Keywords = SumKey.Text
        sumInfo.Comments = SumCom.Text : sumInfo.HyperlinkBase = SumHyp.Text : sumInfo.LastSavedBy = SumLas.Text : sumInfo.RevisionNumber = SumRev.Text

        ' The table is emptied and refilled from the grid in row order; blank names are dropped
        ' and a repeated name keeps its first value. Loops here stop at RowCount - 2, so the
        ' grid's last row is never read.
        Dim SumMap As IDictionary = sumInfo.CustomPropertyTable : SumMap.Clear()
        For CurCtr As Integer = 0 To CusGrd.RowCount - 2
          Dim CurNam As String = CusGrd.Item(0, CurCtr).Value
          Dim CurVal As String = CusGrd.Item(1, CurCtr).Value
          If Not String.IsNullOrEmpty(CurNam) AndAlso Not (SumMap.Contains(CurNam)) Then : SumMap.Add(CurNam, CurVal) : End If
        Next

        'If Field Cell Changed ... Update Field References
        If (ColChg) Then
          Dim StaTim As Date = Now : EchoString(ActEdt, "DS> Searching Field References ... ", False) : GenSystem.DoEvents()

          ' Maps each edited row's original name to its current name; for example, Tag Client with
          ' name cell Owner gives Client to Owner. Rows whose name was never edited are left out.
          Dim ColDic As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
          For CurCtr As Integer = 0 To CusGrd.RowCount - 2
            Dim CurKey As String = CusGrd.Rows(CurCtr).Tag
            If (CurKey IsNot Nothing AndAlso ColLst.Contains(CurKey)) Then : ColDic.Add(CurKey, CusGrd.Item(0, CurCtr).Value) : End If
          Next

          ' Every block table record is walked, layouts included, since field text can sit in any
          ' of them.
          Dim bt As BlockTable = DirectCast(db.BlockTableId.GetObject(OpenMode.ForRead), BlockTable)
          For Each id As ObjectId In bt
            Dim btr As BlockTableRecord = DirectCast(tr.GetObject(id, OpenMode.ForWrite), BlockTableRecord)
            For Each idc As ObjectId In btr
              Dim ent As Entity = DirectCast(tr.GetObject(idc, OpenMode.ForRead), Entity)

              If (TypeOf ent Is BlockReference) Then
                Dim bRef As BlockReference = DirectCast(ent, BlockReference)
                For Each IdAtr As ObjectId In bRef.AttributeCollection
                  ' Attribute fields belong to the attribute references, not to the block
                  ' reference, so each one is checked separately.
                  Dim AttRef As AttributeReference = IdAtr.GetObject(OpenMode.ForRead)

                  If AttRef.HasFields Then
                    Dim FldUpd As Boolean = False
                    Dim FldExt As ObjectId = AttRef.ExtensionDictionary
                    ' The field is found in the object's extension dictionary under ACAD_FIELD,
                    ' entry TEXT. Its code is read with markers so each property reference keeps
                    ' the closing bracket the match relies on.
                    Dim FldObj As ObjectId = DirectCast(FldExt.GetObject(OpenMode.ForRead), DBDictionary).GetAt("ACAD_FIELD")
                    Dim IdTex As ObjectId = DirectCast(FldObj.GetObject(OpenMode.ForRead), DBDictionary).GetAt("TEXT")
                    Dim FldCod As Field = IdTex.GetObject(OpenMode.ForWrite)
                    Dim RepCod As String = FldCod.GetFieldCode(FieldCodeFlags.AddMarkers)

                    For Each ColKey As KeyValuePair(Of String, String) In ColDic
                      ' The match needs "CUSTOMDP.<name>>" in any case. Replace then swaps each
                      ' such reference, in any case, for the new name.
                      If (RepCod.ToUpper.Contains("CUSTOMDP." & ColKey.Key.ToUpper & ">")) Then
                        ' Example: with Client to Owner, %<\AcVar CustomDP.Client>% becomes
                        ' %<\AcVar CustomDP.Owner>%, while CustomDP.ClientId> is untouched because
                        ' the name must end at the bracket.
                        RepCod = Replace(RepCod, "CustomDP." & ColKey.Key & ">", "CustomDP." & ColKey.Value & ">", 1, -1, CompareMethod.Text) : FldUpd = True
                      End If
                    Next
                    ' The field code is written back only when at least one name matched.
                    If (FldUpd) Then : FldCod.SetFieldCode(RepCod) : End If
                  End If
                Next

              Else
                ' Entities other than block references are handled the same way, on the entity
                ' itself.
                If ent.HasFields Then
                  Dim FldUpd As Boolean = False
                  Dim FldExt As ObjectId = ent.ExtensionDictionary
                  Dim FldObj As ObjectId = DirectCast(FldExt.GetObject(OpenMode.ForRead), DBDictionary).GetAt("ACAD_FIELD")
                  Dim IdTex As ObjectId = DirectCast(FldObj.GetObject(OpenMode.ForRead), DBDictionary).GetAt("TEXT")
                  Dim FldCod As Field = IdTex.GetObject(OpenMode.ForWrite)
                  Dim RepCod As String = FldCod.GetFieldCode(FieldCodeFlags.AddMarkers)

                  For Each ColKey As KeyValuePair(Of String, String) In ColDic
                    If (RepCod.ToUpper.Contains("CUSTOMDP." & ColKey.Key.ToUpper & ">")) Then
                      RepCod = Replace(RepCod, "CustomDP." & ColKey.Key & ">", "CustomDP." & ColKey.Value & ">", 1, -1, CompareMethod.Text) : FldUpd = True
                    End If
                  Next
                  If (FldUpd) Then : FldCod.SetFieldCode(RepCod) : End If
                End If
              End If
            Next
          Next

          EchoString(ActEdt, "DS> Searching Field References ... " & Now.Subtract(StaTim).TotalSeconds.ToString("0.0000 Seconds"), True) : GenSystem.DoEvents()
        End If

        ' RetainOriginalThumbnailBitmap keeps the preview stored with the drawing; the new summary
        ' is applied before the commit.
        db.RetainOriginalThumbnailBitmap = True : db.SummaryInfo = sumInfo.ToDatabaseSummaryInfo : tr.Commit()
        If (BakFil.Checked) Then : GenSystem.BackupFile(DwgNam, True) : End If

        Dim NewNam As String = IO.Path.ChangeExtension(DwgNam, ".tmp")
        ' Saving to a .tmp file first means the original is deleted only after the new copy has
        ' been written; moving the copy then restores the original name.
        db.SaveAs(NewNam, DwgVersion.AC1032) : IO.File.Delete(DwgNam) : IO.File.Move(NewNam, DwgNam)
        If (TbrDat.Checked) Then IO.Directory.SetLastWriteTime(DwgNam, OldDate)
      End Using

      WasChg = False
    End Using

  End Sub

  Private Sub ShoHlp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShoHlp.Click
    ShowHelp(ActEdt, ObjKey)
  End Sub

  ''' <summary>
  ''' Counts an edit only while FilLst is enabled; during a drawing load the list is disabled, so
  ''' filling the boxes is not counted.
  ''' </summary>
  Private Sub SummaryFieldChanged(ByVal sender As Object, ByVal e As EventArgs) Handles SumAut.TextChanged, SumKey.TextChanged, SumSub.TextChanged, SumTit.TextChanged
    If (FilLst.Enabled) Then : WasChg = True : End If
  End Sub

  Private Sub TbrUnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TbrUnd.Click
    ' WasChg is cleared last because ValuesRestore refills the boxes and raises TextChanged while
    ' the list is enabled.
    ValuesRestore() : DirTre.Enabled = True : FilLst.Enabled = True : WasChg = False
  End Sub

  Private Sub CusGrd_CellEndEdit(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles CusGrd.CellEndEdit
    ' Records the row's original name when its name cell is edited; for a row added in the grid
    ' the Tag is Nothing.
    If (e.ColumnIndex = 0) Then : CheckAdd(ColLst, CusGrd.Rows(e.RowIndex).Tag) : ColChg = True : End If
  End Sub

  Private Sub CusGrd_CurrentCellDirtyStateChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CusGrd.CurrentCellDirtyStateChanged
    ' Commits a check box cell at once, so its new value is stored before the user leaves the
    ' cell.
    If (CusGrd.IsCurrentCellDirty) Then : If (CusGrd.Columns(CusGrd.CurrentCell.ColumnIndex).CellType.Equals(GetType(DataGridViewCheckBoxCell))) Then : CusGrd.CommitEdit(DataGridViewDataErrorContexts.Commit) : End If : End If
  End Sub

  Private Sub FndBtn_Click(sender As Object, e As EventArgs) Handles FndBtn.Click
    If (IsValid(FndTxt.Text)) Then
      ' A TbrCol text of F searches the names column; any other text searches the values column.
      Dim FndCol As Integer = IIf(TbrCol.Text = "F", 0, 1)
      For Each FndRow As Integer In CycleRows()
        ' Matching is case-sensitive; searching runs forward from the current row and wraps, and
        ' the first hit becomes the current cell.
        If (System.Convert.ToString(CusGrd.Item(FndCol, FndRow).Value).Contains(FndTxt.Text)) Then : CusGrd.CurrentCell = CusGrd.Item(FndCol, FndRow) : Exit Sub : End If
      Next
    End If
  End Sub

  Private Sub RepBtn_Click(sender As Object, e As EventArgs) Handles RepBtn.Click
    If (IsValid(FndTxt.Text)) AndAlso (IsValid(RepTxt.Text)) Then
      Dim RepCol As Integer = IIf(TbrCol.Text = "F", 0, 1)
      ' Every data row is changed, with case-sensitive replacement of all occurrences in the
      ' chosen column.
      For RepRow As Integer = 0 To CusGrd.RowCount - 2
        If (System.Convert.ToString(CusGrd.Item(RepCol, RepRow).Value).Contains(FndTxt.Text)) Then
          CusGrd.Item(RepCol, RepRow).Value = CusGrd.Item(RepCol, RepRow).Value.ToString.Replace(FndTxt.Text, RepTxt.Text)
        End If
      Next
    End If
  End Sub

  Private Sub TbrBot_Click(sender As Object, e As EventArgs) Handles TbrBot.Click
    MoveRowsToBottom(CusGrd)
  End Sub

  Private Sub TbrCol_Click(sender As Object, e As EventArgs) Handles TbrCol.Click
    If (TbrCol.Text = "F") Then : TbrCol.Text = "V"
    ElseIf (TbrCol.Text = "V") Then : TbrCol.Text = "F"
    End If
  End Sub

  Private Sub TbrDnn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TbrDnn.Click
    MoveRowsDown(CusGrd)
  End Sub

  Private Sub TbrLod_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TbrLod.Click
    ' Ends a pending cell edit so the value being typed is included in the snapshot.
    CusGrd.EndEdit()
    Using NewDlg As New OpenFileDialog() With {.Filter = "Custom Grid (*.cgt)|*.cgt", .Title = "Select Template File"}
      If (NewDlg.ShowDialog() = DialogResult.OK) Then
        Dim NewTxt As String = IO.File.ReadAllText(NewDlg.FileName)
        Dim NewLst As New List(Of String)(NewTxt.Split(vbCr))
        NewLst = Trimmed(NewLst)

        ' Rebuilds the grid in template order. Each name takes its current value and Tag if the
        ' grid has it, names not in the grid get an empty value, and grid names missing from the
        ' template are appended after. Example: grid A=1, B=2, C=3 with template C, X, A gives
        ' C=3, X, A=1, B=2.
        ValuesBackup(False) : CusGrd.Rows.Clear()
        For Each CurStr As String In NewLst
          ' Entries are removed as they are used, so only the leftover names remain for the append
          ' step.
          Dim CurVal As String = "" : If (CusDic.ContainsKey(CurStr)) Then : CurVal = CusDic.Item(CurStr) : CusDic.Remove(CurStr) : End If
          Dim CurRow As Integer = CusGrd.Rows.Add(CurStr, CurVal)
          If (TagDic.ContainsKey(CurStr)) Then : CusGrd.Rows(CurRow).Tag = TagDic.Item(CurStr) : TagDic.Remove(CurStr) : End If
        Next
        If (CusDic.Count > 0) Then : For Each CusKey As KeyValuePair(Of String, String) In CusDic : CusGrd.Rows(CusGrd.Rows.Add(CusKey.Key, CusKey.Value)).Tag = If(TagDic.ContainsKey(CusKey.Key), TagDic.Item(CusKey.Key), Nothing) : Next : End If
        CusDic.Clear()
      End If
    End Using

  End Sub

  Private Sub TbrRev_Click(sender As Object, e As EventArgs) Handles TbrRev.Click
    CusGrdArrange("Reverse")
  End Sub

  Private Sub TbrSav_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TbrSav.Click
    ' Writes only the names, one per line, to a template that TbrLod_Click reads back; nothing is
    ' written when the grid has no data row.
    If (CusGrd.RowCount > 1) Then
      Using NewDlg As New SaveFileDialog() With {.Filter = "Custom Grid (*.cgt)|*.cgt", .Title = "Specify Template File"}
        If (NewDlg.ShowDialog() = DialogResult.OK) Then
          Dim NewTxt As String = ""
          For CtrMod As Integer = 0 To CusGrd.RowCount - 2
            NewTxt = NewTxt & IIf(IsValid(NewTxt), vbCrLf, "") & CusGrd.Item(0, CtrMod).Value
          Next

          IO.File.WriteAllText(NewDlg.FileName, NewTxt)
        End If
      End Using
    End If

  End Sub

  Private Sub TbrSrt_Click(sender As Object, e As EventArgs) Handles TbrSrt.Click
    CusGrdArrange("Sort")
  End Sub

  Private Sub TbrTop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TbrTop.Click
    MoveRowsToTop(CusGrd)
  End Sub

  Private Sub TbrUpp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TbrUpp.Click
    MoveRowsUp(CusGrd)
  End Sub

  ''' <summary>
  ''' Reorders the custom rows by name through CusDic. ValuesRestore then reloads the grid and
  ''' leaves the summary boxes as they are.
  ''' </summary>
  Private Sub CusGrdArrange(ByVal KeyWrd As String)

    ' The summary boxes' Tags are left alone, so undo still restores the summary as loaded, while
    ' the grid snapshot is replaced by the rearranged rows.
    ValuesBackup(False) : Dim LstNam As New List(Of String)
    Dim LstDic As New Dictionary(Of String, String)
    For Each CusNam As String In CusDic.Keys
      LstDic.Add(CusNam, CusDic.Item(CusNam)) : LstNam.Add(CusNam)
    Next

    If (KeyWrd = "Reverse") Then
      LstNam.Reverse()
    ElseIf (KeyWrd = "Sort") Then
      ' Example: rows B, a, C reversed give C, a, B; Sort uses the default string comparer.
      LstNam.Sort()
    End If
    ' CusDic is refilled from empty in the new order, which ValuesRestore then enumerates.
    CusDic.Clear()

    For Each CusNam As String In LstNam
      CusDic.Add(CusNam, LstDic.Item(CusNam))
    Next

    ' WasChg is set here because the reorder does not pass through the boxes.
    ValuesRestore(False) : WasChg = True

  End Sub

  Private Function CycleRows() As List(Of Integer)
    Dim Results As New List(Of Integer)
    ' Runs from the row after the current one to the last data row, then wraps from row 0 to the
    ' current row. With 5 rows and current row 2: 3, 4, 0, 1, 2.
    For FndRow As Integer = CusGrd.CurrentCell.RowIndex + 1 To CusGrd.RowCount - 2 : Results.Add(FndRow) : Next : For FndRow As Integer = 0 To CusGrd.CurrentCell.RowIndex : Results.Add(FndRow) : Next
    Return Results
  End Function

  ''' <summary>
  ''' Takes the snapshot. With IncPri, each summary box's text goes into its Tag. Each grid row with
  ''' a name goes into CusDic with its value and into TagDic with its row Tag. A row whose name is
  ''' Nothing is skipped, but an empty name is kept.
  ''' </summary>
  Private Sub ValuesBackup(Optional ByVal IncPri As Boolean = True)
    CusDic.Clear() : TagDic.Clear()
    If (IncPri) Then
      SumTit.Tag = SumTit.Text : SumSub.Tag = SumSub.Text
      SumAut.Tag = SumAut.Text : SumKey.Tag = SumKey.Text
      SumCom.Tag = SumCom.Text : SumHyp.Tag = SumHyp.Text
      SumLas.Tag = SumLas.Text : SumRev.Tag = SumRev.Text
    End If

    For RowCtr As Integer = 0 To CusGrd.RowCount - 2
      Dim CelNam As String = CusGrd.Item(0, RowCtr).Value : Dim CelVal As String = CusGrd.Item(1, RowCtr).Value
      If (CelNam IsNot Nothing AndAlso Not CusDic.ContainsKey(CelNam)) Then : CusDic.Add(CelNam, CelVal) : TagDic.Add(CelNam, CusGrd.Rows(RowCtr).Tag) : End If
    Next
  End Sub

  Private Sub ValuesClear()
    SumTit.Text = "" : SumSub.Text = "" : SumAut.Text = "" : SumKey.Text = "" : SumCom.Text = "" : SumHyp.Text = "" : SumLas.Text = "" : SumRev.Text = "" : CusGrd.Rows.Clear()
  End Sub

  Private Sub ValuesEnable(ByVal SetVal As Boolean)
    SumTit.Enabled = SetVal : SumSub.Enabled = SetVal : SumAut.Enabled = SetVal : SumKey.Enabled = SetVal : SumCom.Enabled = SetVal : SumHyp.Enabled = SetVal : SumLas.Enabled = SetVal : SumRev.Enabled = SetVal : CusGrd.Enabled = SetVal : CusBar.Enabled = SetVal
  End Sub

  ''' <summary>
  ''' Replays the snapshot, restoring grid rows in CusDic's order with their Tags so rename tracking
  ''' survives. With IncPri False, the summary boxes keep their current text.
  ''' </summary>
  Private Sub ValuesRestore(Optional ByVal IncPri As Boolean = True)

    If (IncPri) Then
      SumTit.Text = SumTit.Tag : SumSub.Text = SumSub.Tag : SumAut.Text = SumAut.Tag : SumKey.Text = SumKey.Tag : SumCom.Text = SumCom.Tag : SumHyp.Text = SumHyp.Tag : SumLas.Text = SumLas.Tag : SumRev.Text = SumRev.Tag
    End If

    CusGrd.Rows.Clear() : For Each CusEnt As KeyValuePair(Of String, String) In CusDic : CusGrd.Rows(CusGrd.Rows.Add(CusEnt.Key, CusEnt.Value)).Tag = If(TagDic.ContainsKey(CusEnt.Key), TagDic.Item(CusEnt.Key), Nothing) : Next
  End Sub

End Class
