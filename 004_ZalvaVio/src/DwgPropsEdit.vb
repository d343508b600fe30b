' Lets a user browse a folder of DWG and DWT drawings, see one drawing's file facts, thumbnail and
' summary properties, edit the summary fields and custom property table in a grid, and write them
' back to the file. Picking a folder fills the file list, and picking a file reads the drawing
' into a side database without opening it in the editor. The file read fills the controls and
' snapshots them into the text boxes' Tags and the CusDic and TagDic dictionaries. Grid tools
' (sort, reverse, template load) rebuild the grid from that snapshot, and undo restores from it.
' Each grid row's Tag keeps the property name the drawing was read with, so renamed properties can
' be followed into field codes on save. Saving rereads the drawing, applies the edits, writes a
' temporary file and swaps it in for the original.
Option Explicit On
Option Infer Off

Imports System.IO
Imports Autodesk.AutoCAD.DatabaseServices
Imports DotNetSupp
Imports DotNetSupp.GenStrings
Imports DotNetSupp.GenDataGrid

Public Class DwgPropsEdit

    ''' <summary>
    ''' Starts True so folder refreshes and file-list selection do nothing until MainForm_Load
    ''' finishes. It is also raised while the file list is refilled, so clearing and adding items
    ''' doesn't trigger a drawing read.
    ''' </summary>
    Private IsInit As Boolean = True
    ''' <summary>
    ''' Set when a summary field or the grid order changes, and cleared after saving or undo.
    ''' </summary>
    Private WasChg As Boolean = False
    ''' <summary>
    ''' Set once a property name cell is edited. It tells MasSav_Click to search the drawing's field
    ''' codes for renamed custom properties.
    ''' </summary>
    Private ColChg As Boolean = False
    ''' <summary>
    ''' Original names (row Tags) of custom properties whose name cell was edited. Only these are
    ''' mapped to new names on save.
    ''' </summary>
    Private ColLst As New List(Of String)
    ''' <summary>
    ''' Registry subkey for this form's settings and the help topic passed to ShowHelp.
    ''' </summary>
    Private ObjKey As String = "DwgPrpEdt"
    ''' <summary>
    ''' Snapshot of grid rows as name to value, keys compared without regard to case. It is filled
    ''' by ValuesBackup and used by template loading, arranging and undo.
    ''' </summary>
    Private CusDic As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
    ''' <summary>
    ''' Row Tags of the grid snapshot, by name.
    ''' </summary>
    Private TagDic As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)

    ''' <summary>
    ''' Lists the chosen folder's .dwg and .dwt files, showing file names only. IsInit is raised
    ''' meanwhile so clearing the list doesn't fire a read of a stale selection.
    ''' </summary>
    Private Sub DirTre_PathSelected(sender As Object, e As EventArgs) Handles DirTre.PathSelected
        If Not IsInit Then
            IsInit = True
            FilLst.Items.Clear()
            Dim LstDwg As New List(Of String)(Directory.GetFiles(DirTre.Path, "*.dwg"))
            Dim LstDwt As New List(Of String)(Directory.GetFiles(DirTre.Path, "*.dwt"))
            Dim LstFls As New List(Of String)
            LstFls.AddRange(LstDwg)
            LstFls.AddRange(LstDwt)
            ' The combined list is sorted by full path, so the two extensions interleave, e.g.
            ' A.dwt comes before B.dwg.
            LstFls.Sort()
            For Each FilNam As String In LstFls
                FilLst.Items.Add(Path.GetFileName(FilNam))
            Next
            IsInit = False
        End If
    End Sub

    ''' <summary>
    ''' Clears the form, shows file facts, and uses the status checks to decide whether the drawing
    ''' may be read and saved; if so, it reads the thumbnail, summary and custom properties. The
    ''' list is disabled during the read, which also keeps SummaryFieldChanged from counting the
    ''' loaded text as user edits.
    ''' </summary>
    Private Sub FilLst_SelectedIndexChanged(sender As Object, e As EventArgs) Handles FilLst.SelectedIndexChanged
        If Not IsInit Then
            FilLst.Enabled = False
            Call ValuesClear()
            ' The list holds names only, so the full path is rebuilt from the tree's current
            ' folder.
            Dim FulNam As String = DirTre.Path & "\" & FilLst.Text
            Dim CanSav As Boolean = False
            If File.Exists(FulNam) Then
                Me.Cursor = Cursors.WaitCursor
                FilNam.Text = FilLst.Text
                FilVer.Text = SupExtEditor.DwgVersStr(FulNam)
                Dim FilInf As New FileInfo(FulNam)
                ' Size in whole kilobytes with digit grouping, e.g. 2,560,000 bytes gives 2500 and
                ' shows 2,500KB.
                FilSiz.Text = Format(FilInf.Length / 1024, "###,###,###") & "KB"
                FilCre.Text = FilInf.CreationTime.ToString
                FilMod.Text = FilInf.LastWriteTime.ToString
                '---- Set Status Message
                Dim StaMsg As String = ""
                ' The checks run in order and the first match sets the message: a .dwl lock beside
                ' the drawing, a read-only attribute, or a format newer than DwgVersMax each block
                ' editing.
                If Not File.Exists(FulNam) Then
                    StaMsg = "Skipped, Drawing File Missing!"
                ElseIf File.Exists(Path.ChangeExtension(FulNam, ".dwl")) Then
                    StaMsg = "Skipped, Drawing Lock Found!"
                ElseIf ((File.GetAttributes(FulNam) And FileAttributes.ReadOnly) = FileAttributes.ReadOnly) Then
                    StaMsg = "Skipped, Drawing is Read Only!"
                ElseIf SupExtEditor.DwgVersInt(FulNam) > SupExtEditor.DwgVersMax() Then
                    StaMsg = "Skipped, Drawing Version Higher!"
                End If
                StaLab.Text = " " & StaMsg
                ' Reading and saving go ahead only when IsInvalid accepts StaMsg; each skip branch
                ' above sets a non-empty message.
                If DotNetSupp.GenStrings.IsInvalid(StaMsg) Then
                    CanSav = True
                    ' A database with no default drawing and no document reads the file in the
                    ' background, sharing it for read and write, without opening it in the editor.
                    Using acDat As New Database(False, True)
                        acDat.ReadDwgFile(FulNam, FileShare.ReadWrite, False, Nothing)
                        Using acTrn As Transaction = acDat.TransactionManager.StartTransaction
                            If acDat.ThumbnailBitmap IsNot Nothing Then
                                ' The thumbnail is cloned so the picture stays usable after the
                                ' database is disposed at the end of the Using block.
                                FilImg.Image = CType(acDat.ThumbnailBitmap.Clone, Image)
                            Else
                                FilImg.Image = Nothing
                            End If
                            Dim curSum As New DatabaseSummaryInfoBuilder(acDat.SummaryInfo)
                            SumTit.Text = curSum.Title
                            SumSub.Text = curSum.Subject
                            SumAut.Text = curSum.Author
                            SumKey.Text = curSum.Keywords
                            SumCom.Text = curSum.Comments
                            SumHyp.Text = curSum.HyperlinkBase
                            SumLas.Text = curSum.LastSavedBy
                            SumRev.Text = curSum.RevisionNumber
                            CusGrd.Rows.Clear()
                            ' Each custom property becomes a row whose Tag holds the name as read
                            ' from the drawing. That Tag survives renames in the grid and lets
                            ' saving find the old name.
                            Dim CutPrp As IDictionary = curSum.CustomPropertyTable
                            For Each PrpEnt As DictionaryEntry In CutPrp
                                Dim X As Integer = CusGrd.Rows.Add(PrpEnt.Key, PrpEnt.Value)
                                CusGrd.Rows(X).Tag = PrpEnt.Key
                            Next
                            acTrn.Commit()
                        End Using
                    End Using
                Else
                    FilImg.Image = Nothing
                End If
                Me.Cursor = Cursors.Default
            End If
            ' Controls are enabled and snapshotted even when the file was skipped; only MasSav,
            ' gated by CanSav, blocks saving.
            Call ValuesEnable(True) : Call ValuesBackup(True)
            FilLst.Enabled = True
            MasSav.Enabled = CanSav
        End If
    End Sub

    ''' <summary>
    ''' Persists the backup, search column, keep-date and splitter settings under ObjKey, and
    ''' MainForm_Load reads them back.
    ''' </summary>
    Private Sub MainForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "BakFil", BakFil.Checked)
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "TbrCol", TbrCol.Text)
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "PreDat", TbrDat.Checked)
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "VerSpl", VerSpl.Panel1.Width)
    End Sub

    ''' <summary>
    ''' Works whichever control has focus, because MainForm_Load turns on KeyPreview.
    ''' </summary>
    Private Sub MainForm_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then Me.Close()
    End Sub

    ''' <summary>
    ''' Applies the dark theme when the editor uses one and restores saved settings with their
    ''' defaults. Property controls stay disabled until a file is read, and an empty snapshot is
    ''' taken so undo has something to restore. IsInit is cleared last so list events start only
    ''' after setup.
    ''' </summary>
    Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        If SupExtEditor.DarkTheme(SupExtEditor.ActEdt) Then
            GenForms.SetDark(Me, AppSupport.AppUseBlu)
            DirTre.TreVue.ImageList = DirTre.ImgLgt
        End If

        BakFil.Checked = CBool(GenRegistry.RegGetValue("ZalvaVio", ObjKey, "BakFil", True))
        TbrCol.Text = CStr(GenRegistry.RegGetValue("ZalvaVio", ObjKey, "TbrCol", "V"))
        TbrDat.Checked = CBool(GenRegistry.RegGetValue("ZalvaVio", ObjKey, "PreDat", False))
        VerSpl.SplitterDistance = CInt(GenRegistry.RegGetValue("ZalvaVio", ObjKey, "VerSpl", VerSpl.Panel1.Width))

        Call ValuesEnable(False) : Call ValuesBackup()
        KeyPreview = True
        IsInit = False

    End Sub

    ''' <summary>
    ''' Pumps pending messages so the form paints before the folder is scanned. It then fills the
    ''' file list for the folder the tree already shows.
    ''' </summary>
    Private Sub MainForm_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        GenSystem.DoEvents()
        If Directory.Exists(DirTre.Path) Then
            DirTre_PathSelected(Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Rereads the drawing from disk instead of reusing the loaded one, then applies the summary
    ''' fields and rebuilds the custom property table from the grid. It renames field references if
    ''' a name was edited, then saves through a temporary file.
    ''' </summary>
    Private Sub MasSav_Click(sender As Object, e As EventArgs) Handles MasSav.Click
        Dim DwgPat As String = DirTre.Path & "\" & FilLst.Text
        ' Captured before saving so the original modification time can be put back when TbrDat is
        ' checked.
        Dim OriDat As DateTime = Directory.GetLastWriteTime(DwgPat)
        Using acDat As New Database(False, True)
            acDat.ReadDwgFile(DwgPat, FileShare.ReadWrite, False, Nothing)
            Using acTrn As Transaction = acDat.TransactionManager.StartTransaction
                '----
                Dim curSum As New DatabaseSummaryInfoBuilder(acDat.SummaryInfo)
                curSum.Title = SumTit.Text
                curSum.Subject = SumSub.Text
                curSum.Author = SumAut.Text
                curSum.Keywords = SumKey.Text
                curSum.Comments = SumCom.Text
                curSum.HyperlinkBase = SumHyp.Text
                curSum.LastSavedBy = SumLas.Text
                curSum.RevisionNumber = SumRev.Text
                '----
                Dim DCTMod As IDictionary = curSum.CustomPropertyTable
                ' The table is rebuilt from scratch, so properties deleted from the grid are
                ' dropped from the drawing.
                DCTMod.Clear()
                ' The last grid row is the empty new-row placeholder and is skipped. Unnamed rows
                ' are skipped too, and a later row repeating an added name is dropped, e.g. rows
                ' Client=A and Client=B keep Client=A.
                For X As Integer = 0 To CusGrd.RowCount - 2
                    Dim PrpNam As String = CStr(CusGrd.Item(0, X).Value)
                    Dim PrpVal As String = CStr(CusGrd.Item(1, X).Value)
                    If Not String.IsNullOrEmpty(PrpNam) AndAlso Not DCTMod.Contains(PrpNam) Then
                        DCTMod.Add(PrpNam, PrpVal)
                    End If
                Next
                '----
                If ColChg Then
                    Dim SrcDat As DateTime = Now
                    SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Searching Field References ... ", False)
                    GenSystem.DoEvents()
                    ' Maps each edited row's original name, from its Tag, to its current name.
                    ' Rows added in the grid have no Tag and are left out.
                    Dim ColDic As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
                    For X As Integer = 0 To CusGrd.RowCount - 2
                        Dim OldKey As String = CStr(CusGrd.Rows(X).Tag)
                        If OldKey IsNot Nothing AndAlso ColLst.Contains(OldKey) Then
                            ColDic.Add(OldKey, CStr(CusGrd.Item(0, X).Value))
                        End If
                    Next
                    ' Every block table record is scanned, layouts and block definitions alike, so
                    ' fields anywhere in the drawing are found.
                    Dim btr As BlockTable = CType(acDat.BlockTableId.GetObject(OpenMode.ForRead), BlockTable)

                    For Each BtrId As ObjectId In btr
                        Dim blk As BlockTableRecord = CType(acTrn.GetObject(BtrId, OpenMode.ForWrite), BlockTableRecord)
                        For Each EntId As ObjectId In blk
                            Dim Ent As Entity = CType(acTrn.GetObject(EntId, OpenMode.ForRead), Entity)
                            If TypeOf Ent Is BlockReference Then
                                Dim BlkRef As BlockReference = CType(Ent, BlockReference)
                                For Each AttrId As ObjectId In BlkRef.AttributeCollection
                                    Dim objAtr As AttributeReference = CType(AttrId.GetObject(OpenMode.ForRead), AttributeReference)
                                    ' Set when any mapping changes the code, so SetFieldCode runs
                                    ' only for fields that actually referenced a renamed property.
                                    Dim RecOri As Boolean = False
                                    If objAtr.HasFields Then
                                        ' A field is reached through the object's extension
                                        ' dictionary, then its ACAD_FIELD dictionary and the TEXT
                                        ' entry. The code is read in its raw field-code form.
                                        Dim fldDic As DBDictionary = CType(objAtr.ExtensionDictionary.GetObject(OpenMode.ForRead), DBDictionary)
                                        Dim fldObj As DBDictionary = CType(fldDic.GetAt("ACAD_FIELD").GetObject(OpenMode.ForRead), DBDictionary)
                                        Dim fldRec As Field = CType(fldObj.GetAt("TEXT").GetObject(OpenMode.ForWrite), Field)
                                        Dim FldCod As String = fldRec.GetFieldCode(FieldCodeFlags.FieldCode)
                                        For Each itmEnt As KeyValuePair(Of String, String) In ColDic
                                            ' Only field codes holding "CUSTOMDP.<old name>>", in
                                            ' any case, are touched, e.g. "CustomDP.Client>" when
                                            ' Client becomes Owner; the replace then swaps each
                                            ' such reference, in any case, for the new name.
                                            If FldCod.ToUpper.Contains("CUSTOMDP." & itmEnt.Key.ToUpper & ">") Then
                                                FldCod = Replace(FldCod, "CustomDP." & itmEnt.Key & ">", "CustomDP." & itmEnt.Value & ">", 1, -1, CompareMethod.Text)
                                                RecOri = True
                                            End If
                                        Next
                                        If RecOri Then fldRec.SetFieldCode(FldCod)
                                    End If
                                Next
                            Else
                                ' Other entities with fields get the same lookup and
                                ' case-insensitive rename as attributes.
                                If Ent.HasFields Then
                                    '----
                                    Dim RecOri As Boolean = False
                                    Dim fldDic As DBDictionary = CType(Ent.ExtensionDictionary.GetObject(OpenMode.ForRead), DBDictionary)
                                    Dim fldObj As DBDictionary = CType(fldDic.GetAt("ACAD_FIELD").GetObject(OpenMode.ForRead), DBDictionary)
                                    Dim fldRec As Field = CType(fldObj.GetAt("TEXT").GetObject(OpenMode.ForWrite), Field)
                                    Dim FldCod As String = fldRec.GetFieldCode(FieldCodeFlags.FieldCode)
                                    For Each itmEnt As KeyValuePair(Of String, String) In ColDic
                                        If FldCod.ToUpper.Contains("CUSTOMDP." & itmEnt.Key.ToUpper & ">") Then
                                            FldCod = Replace(FldCod, "CustomDP." & itmEnt.Key & ">", "CustomDP." & itmEnt.Value & ">", 1, -1, CompareMethod.Text)
                                            RecOri = True
                                        End If
                                    Next
                                    If RecOri Then fldRec.SetFieldCode(FldCod)
                                End If
                            End If

                        Next
                    Next
                    ' Echoes the elapsed search time to the editor with four decimals, e.g. 1.2500
                    ' Seconds.
                    SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Searching Field References ... " & Now.Subtract(SrcDat).TotalSeconds.ToString("0.0000 Seconds"), True)
                    GenSystem.DoEvents()
                End If
                '----
                acDat.RetainOriginalThumbnailBitmap = True
                ' Edits live in the builder until this assignment writes them to the database,
                ' before the commit.
                acDat.SummaryInfo = curSum.ToDatabaseSummaryInfo()
                acTrn.Commit()
                '----
                If BakFil.Checked Then
                    ' The backup is taken before the original file is replaced.
                    GenSystem.BackupFile(DwgPat, True)
                End If

                ' Saving to a .tmp beside the drawing and then swapping it in means the original
                ' is deleted only after SaveAs returns. An exception in SaveAs leaves the original
                ' untouched.
                Dim TmpFil As String = Path.ChangeExtension(DwgPat, ".tmp")
                ' Always writes the AC1024 format, whatever format the file had.
                acDat.SaveAs(TmpFil, DwgVersion.AC1024)
                File.Delete(DwgPat)
                File.Move(TmpFil, DwgPat)
                If TbrDat.Checked = True Then Directory.SetLastWriteTime(DwgPat, OriDat)
            End Using
            WasChg = False
        End Using
    End Sub

    ''' <summary>
    ''' Opens help on the topic named by ObjKey.
    ''' </summary>
    Private Sub ShoHlp_Click(sender As Object, e As EventArgs) Handles ShoHlp.Click
        SupExtEditor.ShowHelp(SupExtEditor.ActEdt, ObjKey)
    End Sub

    ''' <summary>
    ''' Covers four of the summary fields, and only while the file list is enabled, so text filled
    ''' in during a load (list disabled) isn't counted as a change.
    ''' </summary>
    Private Sub SummaryFieldChanged(sender As Object, e As EventArgs) Handles SumKey.TextChanged, SumAut.TextChanged, SumSub.TextChanged, SumTit.TextChanged
        If FilLst.Enabled Then WasChg = True
    End Sub

    ''' <summary>
    ''' Resets summary fields to the texts saved at load and rebuilds the grid from whatever CusDic
    ''' currently holds, then re-enables browsing.
    ''' </summary>
    Private Sub TbrUnd_Click(sender As Object, e As EventArgs) Handles TbrUnd.Click
        Call ValuesRestore()
        DirTre.Enabled = True : FilLst.Enabled = True : WasChg = False
    End Sub

#Region "DataGrid Control"

    ''' <summary>
    ''' A name edit records the row's original name (its Tag) in ColLst through CheckAdd and flags
    ''' ColChg, so saving will look for field references to rename. Value edits touch neither.
    ''' </summary>
    Private Sub CusGrd_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles CusGrd.CellEndEdit
        If e.ColumnIndex = 0 Then
            CheckAdd(ColLst, CStr(CusGrd.Rows(e.RowIndex).Tag))
            ColChg = True
        End If
    End Sub

    ''' <summary>
    ''' Commits a checkbox cell as soon as it is clicked, so its value changes without leaving the
    ''' cell.
    ''' </summary>
    Private Sub CusGrd_CurrentCellDirtyStateChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CusGrd.CurrentCellDirtyStateChanged
        If CusGrd.IsCurrentCellDirty AndAlso CusGrd.Columns(CusGrd.CurrentCell.ColumnIndex).CellType.Equals(GetType(DataGridViewCheckBoxCell)) Then
            CusGrd.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End If
    End Sub

    ''' <summary>
    ''' Searches the column picked by TbrCol (F for names, anything else for values) for a
    ''' case-sensitive substring, starting at the current row and wrapping. The first hit becomes
    ''' the current cell.
    ''' </summary>
    Private Sub FndBtn_Click(sender As Object, e As EventArgs) Handles FndBtn.Click
        If IsValid(FndTxt.Text) Then
            Dim CutCol As Integer = IIf(TbrCol.Text = "F", 0, 1)
            For Each CutRow As Integer In CycleRows()
                If Convert.ToString(CusGrd.Item(CutCol, CutRow).Value).Contains(FndTxt.Text) Then
                    CusGrd.CurrentCell = CusGrd.Item(CutCol, CutRow) : Exit Sub
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Replaces every case-sensitive occurrence in the chosen column of all data rows. Empty cells
    ''' read as empty strings through Convert.ToString, so they never match and ToString is never
    ''' reached on a null value.
    ''' </summary>
    Private Sub RepBtn_Click(sender As Object, e As EventArgs) Handles RepBtn.Click
        If IsValid(FndTxt.Text) AndAlso IsValid(RepTxt.Text) Then
            Dim CutCol As Integer = IIf(TbrCol.Text = "F", 0, 1)
            For X As Integer = 0 To CusGrd.RowCount - 2
                If Convert.ToString(CusGrd.Item(CutCol, X).Value).Contains(FndTxt.Text) Then
                    CusGrd.Item(CutCol, X).Value = CusGrd.Item(CutCol, X).Value.ToString.Replace(FndTxt.Text, RepTxt.Text)
                End If
            Next
        End If
    End Sub

    Private Sub TbrBot_Click(sender As Object, e As EventArgs)
        MoveRowsToBottom(CusGrd)
    End Sub

    ''' <summary>
    ''' Toggles between F and V; any other text is left as it is.
    ''' </summary>
    Private Sub TbrCol_Click(sender As Object, e As EventArgs) Handles TbrCol.Click
        If TbrCol.Text = "F" Then TbrCol.Text = "V" Else If TbrCol.Text = "V" Then TbrCol.Text = "F"
    End Sub

    Private Sub TbrDnn_Click(sender As Object, e As EventArgs)
        MoveRowsDown(CusGrd)
    End Sub

    ''' <summary>
    ''' Commits an open cell edit, then reorders the grid by a template of names. Template names
    ''' come first in file order, each taking the value and Tag of the matching snapshot row, and
    ''' rows the template doesn't name follow. E.g. grid Client=A, Job=7 with template Job, Rev
    ''' gives Job=7, Rev empty, Client=A.
    ''' </summary>
    Private Sub TbrLod_Click(sender As Object, e As EventArgs) Handles TbrLod.Click
        CusGrd.EndEdit()
        Using opfDwg As New OpenFileDialog
            opfDwg.Filter = ("Custom Grid (*.cgt)|*.cgt")
            opfDwg.Title = "Select Template File"
            If opfDwg.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                Dim CusTxt As String = File.ReadAllText(opfDwg.FileName)
                Dim CutLst As New List(Of String)(CusTxt.Split(ControlChars.Cr))
                CutLst = Trimmed(CutLst)
                ValuesBackup(False)
                CusGrd.Rows.Clear()
                For Each X As String In CutLst
                    ' Matched entries are removed from the snapshot, so a name repeated in the
                    ' template gets an empty value the second time. Afterwards CusDic holds only
                    ' rows the template didn't name.
                    Dim Y As String = "" : If CusDic.ContainsKey(X) Then Y = CusDic(X) : CusDic.Remove(X)
                    Dim Z As Integer = CusGrd.Rows.Add(X, Y)
                    If TagDic.ContainsKey(X) Then CusGrd.Rows(Z).Tag = TagDic(X) : TagDic.Remove(X)
                Next
                ' Leftover snapshot rows keep their value and their original-name Tag.
                If CusDic.Count > 0 Then
                    For Each X As KeyValuePair(Of String, String) In CusDic
                        Dim Z As Integer = CusGrd.Rows.Add(X.Key, X.Value)
                        If TagDic.ContainsKey(X.Key) Then CusGrd.Rows(Z).Tag = TagDic(X.Key)
                    Next
                End If
                ' The snapshot is emptied here, so it no longer holds the grid's earlier state.
                CusDic.Clear()
            End If
        End Using
    End Sub

    Private Sub TbrRev_Click(sender As Object, e As EventArgs) Handles TbrRev.Click
        Call CusGrdArrange("Reverse")
    End Sub

    ''' <summary>
    ''' Writes only the names of the data rows, joined by CrLf; values are not stored. Nothing is
    ''' written when only the placeholder row exists. IsValid on the text built so far decides
    ''' whether a separator goes before the next name.
    ''' </summary>
    Private Sub TbrSav_Click(sender As Object, e As EventArgs) Handles TbrSav.Click
        If CusGrd.RowCount > 1 Then
            Using svfDwg As New SaveFileDialog
                svfDwg.Filter = ("Custom Grid (*.cgt)|*.cgt")
                svfDwg.Title = "Specify Template File"
                If svfDwg.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                    Dim CusTxt As String = ""
                    For X As Integer = 0 To CusGrd.RowCount - 2
                        CusTxt &= IIf(IsValid(CusTxt), ControlChars.CrLf, "")
                        CusTxt &= CusGrd.Item(0, X).Value
                    Next
                    File.WriteAllText(svfDwg.FileName, CusTxt)
                End If
            End Using
        End If
    End Sub

    Private Sub TbrSrt_Click(sender As Object, e As EventArgs) Handles TbrSrt.Click
        Call CusGrdArrange("Sort")
    End Sub

    Private Sub TbrTop_Click(sender As Object, e As EventArgs) Handles TbrTop.Click
        MoveRowsToTop(CusGrd)
    End Sub

    Private Sub TbrUpp_Click(sender As Object, e As EventArgs) Handles TbrUpp.Click
        MoveRowsUp(CusGrd)
    End Sub

#End Region

#Region "Form Support"

    ''' <summary>
    ''' Snapshots the grid and copies the names into a list, which is reversed or sorted by default
    ''' string order. CusDic is refilled in that order and the grid rebuilt from it with each row's
    ''' Tag. Because the snapshot keeps only the first row of each name (ignoring case) and skips
    ''' unnamed rows, arranging drops such rows.
    ''' </summary>
    Private Sub CusGrdArrange(KeyWrd As String)
        Call ValuesBackup(False)
        Dim TmpVal As New List(Of String)
        Dim TmpDic As New Dictionary(Of String, String)
        For Each ItmKey As String In CusDic.Keys
            TmpDic.Add(ItmKey, CusDic(ItmKey))
            TmpVal.Add(ItmKey)
        Next
        If KeyWrd = "Reverse" Then TmpVal.Reverse() Else If KeyWrd = "Sort" Then TmpVal.Sort()
        CusDic.Clear()
        For Each ItmVal As String In TmpVal : CusDic.Add(ItmVal, TmpDic(ItmVal)) : Next
        ' ValuesRestore is called with IncPri False, so the summary fields keep their current text.
        Call ValuesRestore(False) : WasChg = True
    End Sub

    ''' <summary>
    ''' Lists row indexes from the current row to the last data row, then from 0 back to the current
    ''' row, so a search wraps. E.g. with five data rows and current row 3 it gives 3, 4, 0, 1, 2,
    ''' 3.
    ''' </summary>
    Private Function CycleRows() As List(Of Integer)
        Dim RowRef As New List(Of Integer)
        For X As Integer = CusGrd.CurrentCell.RowIndex To CusGrd.RowCount - 2 : RowRef.Add(X) : Next
        For X As Integer = 0 To CusGrd.CurrentCell.RowIndex : RowRef.Add(X) : Next
        Return RowRef
    End Function

    ''' <summary>
    ''' With IncPri, stores each summary text in its own text box's Tag. It always rebuilds CusDic
    ''' and TagDic from the grid's data rows, leaving out unnamed rows and later rows whose name
    ''' repeats an earlier one, ignoring case.
    ''' </summary>
    Private Sub ValuesBackup(Optional IncPri As Boolean = True)
        CusDic.Clear()
        TagDic.Clear()
        If IncPri Then
            SumTit.Tag = SumTit.Text
            SumSub.Tag = SumSub.Text
            SumAut.Tag = SumAut.Text
            SumKey.Tag = SumKey.Text
            SumCom.Tag = SumCom.Text
            SumHyp.Tag = SumHyp.Text
            SumLas.Tag = SumLas.Text
            SumRev.Tag = SumRev.Text
        End If
        For X As Integer = 0 To CusGrd.RowCount - 2
            Dim strNam As String = CStr(CusGrd.Item(0, X).Value)
            Dim strVal As String = CStr(CusGrd.Item(1, X).Value)
            If strNam IsNot Nothing AndAlso Not CusDic.ContainsKey(strNam) Then CusDic.Add(strNam, strVal) : TagDic.Add(strNam, CusGrd.Rows(X).Tag)
        Next
    End Sub

    ''' <summary>
    ''' Blanks every summary field and empties the grid; file facts and the status text are left
    ''' alone.
    ''' </summary>
    Private Sub ValuesClear()
        SumTit.Text = "" : SumSub.Text = "" : SumAut.Text = "" : SumKey.Text = "" : SumCom.Text = ""
        SumHyp.Text = "" : SumLas.Text = "" : SumRev.Text = "" : CusGrd.Rows.Clear()
    End Sub

    ''' <summary>
    ''' Enables or disables all editable property controls and the grid toolbar together.
    ''' </summary>
    Private Sub ValuesEnable(SetVal As Boolean)
        SumTit.Enabled = SetVal : SumSub.Enabled = SetVal : SumAut.Enabled = SetVal : SumKey.Enabled = SetVal
        SumCom.Enabled = SetVal : SumHyp.Enabled = SetVal : SumLas.Enabled = SetVal : SumRev.Enabled = SetVal
        CusGrd.Enabled = SetVal : CusBar.Enabled = SetVal
    End Sub

    ''' <summary>
    ''' With IncPri, resets summary texts from the Tags that ValuesBackup stored. It then always
    ''' rebuilds the grid from CusDic in its enumeration order, giving each row its saved Tag so
    ''' renames still trace back to the original names.
    ''' </summary>
    Private Sub ValuesRestore(Optional IncPri As Boolean = True)
        If IncPri Then
            SumTit.Text = CStr(SumTit.Tag) : SumSub.Text = CStr(SumSub.Tag) : SumAut.Text = CStr(SumAut.Tag)
            SumKey.Text = CStr(SumKey.Tag) : SumCom.Text = CStr(SumCom.Tag) : SumHyp.Text = CStr(SumHyp.Tag)
            SumLas.Text = CStr(SumLas.Tag) : SumRev.Text = CStr(SumRev.Tag)
        End If
        CusGrd.Rows.Clear()
        For Each X As KeyValuePair(Of String, String) In CusDic
            Dim Y As Integer = CusGrd.Rows.Add(X.Key, X.Value)
            If TagDic.ContainsKey(X.Key) Then CusGrd.Rows(Y).Tag = TagDic(X.Key)
        Next
    End Sub

#End Region

End Class
