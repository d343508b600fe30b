' Renames the paper-space layouts in a batch of drawings, each to the text of a chosen attribute
' in a chosen block placed on that layout. ScnDwg_Click reads every drawing listed in the grid and
' fills BlkDic with attributed block names and their tags. Those names fill BlkLst, whose
' selection change fills AttLst. Accept_Click then reopens each drawing with the chosen block and
' tag, renames matching layouts, saves through a temporary file and writes sizes and status back
' to the grid. Options are loaded from the registry on Load and saved on FormClosing.
Imports DotNetSupp

Public Class DwgRenLayouts

  ''' <summary>
  ''' Maps block name to its attribute tags. The default comparer is case-sensitive, and a name
  ''' keeps the tag list of the first drawing it was found in. Nothing here clears it, so repeated
  ''' scans add to it.
  ''' </summary>
  Private BlkDic As New Dictionary(Of String, List(Of String))
  Private ObjKey As String = "DwgRenLyo"
  ''' <summary>
  ''' Stays True until the end of MainForm_Load, so setting DwgVer there does not raise the
  ''' save-format warning.
  ''' </summary>
  Private IsInit As Boolean = True

  Private Sub Accept_Click(sender As Object, e As EventArgs) Handles Accept.Click
    If DwgLst.PrcLst.Rows.Count > 0 Then
      If GenStrings.IsValid(BlkLst.Text) AndAlso GenStrings.IsValid(AttLst.Text) Then
        ' Each row is handled on its own; a failure in one drawing only marks that row and the
        ' loop goes on.
        For I_Ndx As Integer = 0 To DwgLst.PrcLst.Rows.Count - 1
          Dim ChgMsg As String = ""
          Dim Backup As String
          'Did ScnDwg_Click highlight this row? Maybe so, maybe not.
          DwgLst.PrcLst.Rows(I_Ndx).Selected = True
          'Make sure the current row is the top row in the view
          DwgLst.PrcLst.FirstDisplayedScrollingRowIndex = I_Ndx
          'Get the next drawing path and name from the grid control
          Dim CurNam As String = DwgLst.PrcLst.Rows(I_Ndx).Cells(0).Value
          '
          If Not IO.File.Exists(CurNam) Then
            ' The checks run in order and only the first that applies sets the message; a .dwl
            ' file beside the drawing is taken as a lock.
            ChgMsg = "Skipped, Drawing File Missing!"
          ElseIf IO.File.Exists(IO.Path.ChangeExtension(CurNam, "dwl")) Then
            ChgMsg = "Skipped, Drawing Lock Found!"
          ElseIf SupExtEditor.DwgVersInt(CurNam) > SupExtEditor.DwgVersMax() Then
            ChgMsg = "Skipped, Drawing Version Higher!"
          End If
          ' A missing file shows 0 KB. OutLen starts equal to InpLen so a drawing that is not
          ' rewritten reports the same size twice.
          Dim InpLen As Long = If(IO.File.Exists(CurNam), FileLen(CurNam), 0)
          Dim OutLen As Long = InpLen
          If ChgMsg.Length = 0 Then
            Dim WkgDwg As Boolean = False
            Dim WkgDwgDB As New Teigha.DatabaseServices.Database(False, True)
            Try
            '
            Dim LastWriteTime As Date = IO.Directory.GetLastWriteTime(CurNam)
            ' The log sits beside the drawing with the same base name, and WriteAllText appends to
            ' it.
            Dim LogFile As String = IO.Path.ChangeExtension(CurNam, ".log")
            WkgDwgDB.ReadDwgFile(CurNam, IO.FileShare.ReadWrite, False, Nothing)
            Using Tx As Teigha.DatabaseServices.Transaction = WkgDwgDB.TransactionManager.StartTransaction
              Dim BlkTbl As Teigha.DatabaseServices.BlockTable = Tx.GetObject(WkgDwgDB.BlockTableId, Teigha.DatabaseServices.OpenMode.ForRead)
              For Each ObjId As Teigha.DatabaseServices.ObjectId In BlkTbl
                Dim BtrRec As Teigha.DatabaseServices.BlockTableRecord = Tx.GetObject(ObjId, Teigha.DatabaseServices.OpenMode.ForRead)
                '
                If BtrRec.IsLayout Then
                  '
                  Dim LayTst As Teigha.DatabaseServices.Layout = BtrRec.LayoutId.GetObject(Teigha.DatabaseServices.OpenMode.ForRead)
                  Dim LayNam As String = LayTst.LayoutName
                  ' Model space is never renamed; the name test ignores case.
                  If Not LayNam.ToUpper.Equals("MODEL") Then
                    Dim LayTtl As String = ""
                    ' Walks the layout's entities until one matching block yields a non-blank tag
                    ' value; the first such value wins, even if more matching blocks exist.
                    For Each BtrObjId As Teigha.DatabaseServices.ObjectId In BtrRec
                      Dim BtrObjEnt As Teigha.DatabaseServices.Entity = Tx.GetObject(BtrObjId, Teigha.DatabaseServices.OpenMode.ForRead)
                      'Looking for this Block     
                      If TypeOf BtrObjEnt Is Teigha.DatabaseServices.BlockReference Then
                        Dim BlkRef As Teigha.DatabaseServices.BlockReference = BtrObjEnt
                        ' Block and tag names are both compared without case, against the current
                        ' text of the two lists.
                        If BlkRef.Name.ToUpper = BlkLst.Text.ToUpper AndAlso
                            BlkRef.AttributeCollection.Count > 0 Then
                          Dim AttCol As Teigha.DatabaseServices.AttributeCollection = BlkRef.AttributeCollection
                          For Each Obj_Id As Teigha.DatabaseServices.ObjectId In AttCol
                            Dim BatRef As Teigha.DatabaseServices.AttributeReference =
                                Obj_Id.GetObject(Teigha.DatabaseServices.OpenMode.ForRead)
                            'This attribute has the selected tag
                            If BatRef.Tag.ToUpper = AttLst.Text.ToUpper Then
                              LayTtl = BatRef.TextString
                              Exit For
                            End If
                          Next 'For Each Obj_Id                            
                        End If '(BlkRef.Name.ToUpper = BlkLst.Text.ToUpper)
                      End If '(TypeOf (BtrObjEnt) Is Teigha.DatabaseServices.BlockReference Then)
                      If GenStrings.IsValid(LayTtl) Then Exit For
                    Next  '(For Each BtrObjId)
                    '
                    If GenStrings.IsValid(LayTtl) Then
                      Try
                        ' The layout was opened ForRead above, so it must be upgraded before its
                        ' name can be set.
                        LayTst.UpgradeOpen()
                        LayTst.LayoutName = LayTtl
                        If CreLog.Checked Then My.Computer.FileSystem.WriteAllText(LogFile,
                            String.Format("[{0}] Layout {1} renamed to {2}." & vbNewLine, Now.ToString, LayNam, LayTtl), True)
                        WkgDwg = True
                      Catch ex As Exception
                        If CreLog.Checked Then My.Computer.FileSystem.WriteAllText(LogFile,
                            String.Format("[{0}] Unable to rename Layout {1} to {2}." & vbNewLine, Now.ToString, LayNam, LayTtl), True)
                      End Try
                    End If 'GenStrings.IsValid(LayTtl) Then
                  End If 'Not LayNam.ToUpper.Equals("MODEL") Then
                End If 'BtrRec.IsLayout
              Next 'For Each ObjId In BlkTbl
              ' The file is rewritten only when at least one rename succeeded; otherwise it is
              ' left untouched and reported as read.
              If WkgDwg Then
                If DwgBak.Checked Then
                  ' File.Copy without overwrite fails if the target exists, hence the delete
                  ' first; deleting a missing file does not throw.
                  Backup = IO.Path.GetDirectoryName(CurNam) & "\" &
                      IO.Path.GetFileNameWithoutExtension(CurNam) & ".bak"
                  IO.File.Delete(Backup)
                  IO.File.Copy(CurNam, Backup)
                End If
                WkgDwgDB.RetainOriginalThumbnailBitmap = True
                ' All objects are loaded and the original file released, so it can be replaced.
                WkgDwgDB.CloseInput(True)

                ' Saving to .tmp first leaves the original in place if SaveAs throws; only after a
                ' good save is it deleted and replaced.
                Dim NxtNam As String = IO.Path.GetDirectoryName(CurNam) & "\" &
                      IO.Path.GetFileNameWithoutExtension(CurNam) & ".tmp"
                ' Any text other than these six years, including "Current", saves in the current
                ' format.
                Select Case DwgVer.Text
                  Case "2000"
                    WkgDwgDB.SaveAs(NxtNam, Teigha.DatabaseServices.DwgVersion.AC1015)
                  Case "2004"
                    WkgDwgDB.SaveAs(NxtNam, Teigha.DatabaseServices.DwgVersion.AC1018)
                  Case "2007"
                    WkgDwgDB.SaveAs(NxtNam, Teigha.DatabaseServices.DwgVersion.AC1021)
                  Case "2010"
                    WkgDwgDB.SaveAs(NxtNam, Teigha.DatabaseServices.DwgVersion.AC1024)
                  Case "2013"
                    WkgDwgDB.SaveAs(NxtNam, Teigha.DatabaseServices.DwgVersion.AC1027)
                  Case "2018"
                    WkgDwgDB.SaveAs(NxtNam, Teigha.DatabaseServices.DwgVersion.AC1032)
                  Case Else
                    WkgDwgDB.SaveAs(NxtNam, Teigha.DatabaseServices.DwgVersion.Current)
                End Select
                IO.File.Delete(CurNam)
                IO.File.Move(NxtNam, CurNam)
                If PreDat.Checked Then IO.Directory.SetLastWriteTime(CurNam, LastWriteTime)
                ChgMsg = "Processed, Drawing File Updated!"
                OutLen = FileLen(CurNam)
              Else
                ChgMsg = "Processed, Drawing File Read!"
              End If '(Updated)
              ' Sizes are rounded to whole KB, e.g. 153600 bytes / 1024 = 150 gives "150KB", and
              ' 1500 bytes gives "1KB".
              DwgLst.PrcLst.Rows(I_Ndx).Cells(1).Value = Format(InpLen / 1024, "0") & "KB"
              DwgLst.PrcLst.Rows(I_Ndx).Cells(2).Value = Format(OutLen / 1024, "0") & "KB"
              DwgLst.PrcLst.Rows(I_Ndx).Cells(3).Value = ChgMsg
              Tx.Commit()
            End Using 'Tx
            Catch ex As System.Exception
              ' Any exception while reading, renaming or saving lands here; the size columns of
              ' this row are then left unchanged.
              ChgMsg = "Skipped, Drawing Not Processed!"
              DwgLst.PrcLst.Rows(I_Ndx).Cells(3).Value = ChgMsg
            Finally
            ' Runs on every path, so the database is released even when the drawing failed.
            WkgDwgDB.Dispose()
            End Try
          End If
        Next
        ' Runs once every row has been attempted, whatever each row's result.
        Me.Close()
      Else
        MsgBox("Block and/or Attribute Fields Blank", vbExclamation, Me.Text)
      End If
    Else
      MsgBox("No Files Selected To Process", vbExclamation, Me.Text)
    End If

  End Sub

  Private Sub BlkLst_SelectedIndexChanged(sender As Object, e As EventArgs) Handles BlkLst.SelectedIndexChanged
    AttLst.Items.Clear()
    ' Assumes BlkLst.Text is a key filled by ScnDwg_Click; the tags are replaced, not merged, on
    ' each change.
    AttLst.Items.AddRange(BlkDic(BlkLst.Text).ToArray)
    AttLst.SelectedIndex = 0
  End Sub

  Private Sub Cancel_Click(sender As Object, e As EventArgs) Handles Cancel.Click
    Me.Close()
  End Sub

  Private Sub DwgVer_SelectedIndexChanged(sender As Object, e As EventArgs) Handles DwgVer.SelectedIndexChanged
    If Not IsInit Then
      ' Only non-Current choices warn, and only after Load has finished.
      If DwgVer.Text <> "Current" Then
        MsgBox("" &
          "Important Consideration" & vbCr &
          vbCr &
          "If the designated save format is not set to" & vbCr &
          "'Current', the drawing thumbnail preview" & vbCr &
          "will be lost in the process of saving!" & vbCr,
          vbInformation, "ZalvaVio Message")
      End If
    End If
  End Sub

  Private Sub MainForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
    ' Saved under the same keys MainForm_Load reads back.
    GenRegistry.RegPutValue("ZalvaVio", "AppGenSet", "DwgBak", DwgBak.Checked)
    GenRegistry.RegPutValue("ZalvaVio", "AppGenSet", "PreDat", PreDat.Checked)
    GenRegistry.RegPutValue("ZalvaVio", "AppGenSet", "CreLog", CreLog.Checked)
    GenRegistry.RegPutValue("ZalvaVio", "AppGenSet", "SavVer", DwgVer.Text)
  End Sub

  Private Sub MainForm_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
    If e.KeyCode = Keys.Escape Then Me.Close()
  End Sub

  Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    If SupExtEditor.DarkTheme(SupExtEditor.ActEdt) Then GenForms.SetDark(Me, AppSupport.AppUseBlu)
    ' Defaults apply on first run: backup on, date preservation and logging off, save format
    ' "Current".
    DwgBak.Checked = GenRegistry.RegGetValue("ZalvaVio", "AppGenSet", "DwgBak", True)
    PreDat.Checked = GenRegistry.RegGetValue("ZalvaVio", "AppGenSet", "PreDat", False)
    CreLog.Checked = GenRegistry.RegGetValue("ZalvaVio", "AppGenSet", "CreLog", False)
    DwgVer.Items.Add("Current")
    ' "Current" always comes first; the editor's formats follow and feed the Select Case in
    ' Accept_Click.
    DwgVer.Items.AddRange(SupExtEditor.SaveFormats(SupExtEditor.ActEdt()).ToArray)
    DwgVer.Text = GenRegistry.RegGetValue("ZalvaVio", "AppGenSet", "SavVer", "Current")
    ' Lets the form see Escape before the focused control, so MainForm_KeyDown can close it.
    Me.KeyPreview = True
    IsInit = False
  End Sub

  ''' <summary>
  ''' Runs the same pre-checks as Accept_Click but only reads drawings. It collects block
  ''' definitions that are not dependent (xref) blocks, that carry attribute definitions and that
  ''' have at least one direct reference.
  ''' </summary>
  Private Sub ScnDwg_Click(sender As Object, e As EventArgs) Handles ScnDwg.Click
    If DwgLst.PrcLst.Rows.Count > 0 Then
      For I_Ndx As Integer = 0 To DwgLst.PrcLst.Rows.Count - 1
        Dim ChgMsg As String = ""
        DwgLst.PrcLst.Rows(I_Ndx).Selected = True
        'Make sure the current row is the top row in the view
        DwgLst.PrcLst.FirstDisplayedScrollingRowIndex = I_Ndx
        'Get the next drawing path and name from the grid control
        Dim CurNam As String = DwgLst.PrcLst.Rows(I_Ndx).Cells(0).Value
        '
        If Not IO.File.Exists(CurNam) Then
          ChgMsg = "Skipped, Drawing File Missing!"
        ElseIf IO.File.Exists(IO.Path.ChangeExtension(CurNam, "dwl")) Then
          ChgMsg = "Skipped, Drawing Lock Found!"
        ElseIf SupExtEditor.DwgVersInt(CurNam) > SupExtEditor.DwgVersMax() Then
          ChgMsg = "Skipped, Drawing Version Higher!"
        End If
        Dim InpLen As Long = If(IO.File.Exists(CurNam), FileLen(CurNam), 0)
        If ChgMsg.Length = 0 Then
          Dim AccDwgDB As New Teigha.DatabaseServices.Database(False, True)
          Try
          AccDwgDB.ReadDwgFile(CurNam, IO.FileShare.ReadWrite, False, Nothing)
          Using Tx As Teigha.DatabaseServices.Transaction = AccDwgDB.TransactionManager.StartTransaction
            Using BlkTbl As Teigha.DatabaseServices.BlockTable = AccDwgDB.BlockTableId.GetObject(Teigha.DatabaseServices.OpenMode.ForRead)
              For Each BlkTblRec As Teigha.DatabaseServices.ObjectId In BlkTbl
                Dim BlkTblRecObjId As Teigha.DatabaseServices.BlockTableRecord = BlkTblRec.GetObject(Teigha.DatabaseServices.OpenMode.ForWrite)
                If Not BlkTblRecObjId.IsDependent AndAlso BlkTblRecObjId.HasAttributeDefinitions AndAlso
                    BlkTblRecObjId.GetBlockReferenceIds(True, False).Count > 0 Then
                  ' The first drawing that has a block name decides its tag list; later drawings
                  ' with the same name add nothing.
                  If Not BlkDic.ContainsKey(BlkTblRecObjId.Name) Then BlkDic.Add(BlkTblRecObjId.Name, SupExtBlockRec.TagList(BlkTblRecObjId))
                End If '(Not (BlkTblRecObjId.IsDependent)
              Next
            End Using 'BlkTbl
          End Using 'Tx
          Catch ex As System.Exception
            ChgMsg = "Skipped, Drawing Read Failed!"
          Finally
          AccDwgDB.Dispose()
          End Try
        End If 'ChgMsg.Length = 0
        ' Only skips and failures change the status cell; a good read leaves it as it was.
        If GenStrings.IsValid(ChgMsg) Then DwgLst.PrcLst.Rows(I_Ndx).Cells(3).Value = ChgMsg
        ' Lets the grid repaint and the form respond between drawings.
        GenSystem.DoEvents()
      Next
      ' If no attributed block was found, the block and tag lists keep their old contents.
      If BlkDic.Count > 0 Then
        BlkLst.Items.Clear()
        For Each Itm As KeyValuePair(Of String, List(Of String)) In BlkDic
          BlkLst.Items.Add(Itm.Key)
        Next
        ' Setting the index raises BlkLst_SelectedIndexChanged, which fills AttLst with that
        ' block's tags.
        BlkLst.SelectedIndex = 0
      End If
      DwgLst.PrcLst.AutoResizeColumns()
      DwgLst.PrcLst.CurrentCell = Nothing
    Else
      MsgBox("No Files Selected!", vbExclamation, Me.Text)
    End If
  End Sub

  Private Sub ShoHlp_Click(sender As Object, e As EventArgs) Handles ShoHlp.Click
    ' ObjKey picks this form's help topic.
    SupExtEditor.ShowHelp(SupExtEditor.ActEdt, ObjKey)
  End Sub

End Class
