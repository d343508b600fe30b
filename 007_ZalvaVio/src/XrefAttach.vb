' Batch-adds external references or inserted blocks to a set of drawings. For each drawing in the
' process grid, the code opens it as a side database with no document and walks every row of the
' attach grid. For each row it gets or creates a block definition, then adds a block reference on
' each listed layout with the row's position, scale, rotation and layer. After commit, the
' original is copied to a .bak file, and the database is saved to a .tmp file that then replaces
' the original. Path mode and attach type persist in the registry between sessions.
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports System.IO
Imports DotNetSupp

Public Class XrefAttach

  ''' <summary>
  ''' The same key names the registry section for saved settings and is passed to the help call.
  ''' </summary>
  Private ObjKey As String = "XrfAttMul"

  Private Sub Accept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Accept.Click

    If PrcGrd.RowCount > 0 Then

      ProgressInit(ActEdt, "Processing: ", PrcGrd.RowCount)

      For Fil As Integer = 0 To PrcGrd.RowCount - 1

        ' Column 1 holds the folder and column 0 the file name, as stored by PrcAdd_Click.
        Dim DwgNam As String = PrcGrd.Item(1, Fil).Value & "\" & _
                               PrcGrd.Item(0, Fil).Value

        'Process the files
        Try
          ' An error anywhere in reading, editing or saving jumps to the Catch for this drawing,
          ' and the loop moves on to the next file.
          Using AcDb As New Database(False, True)

            'read the file
            AcDb.ReadDwgFile(DwgNam,
                             IO.FileShare.ReadWrite, False, Nothing)

            'Execute within a transaction
            Using Trans As Transaction = AcDb.TransactionManager.StartTransaction

              Using Blk As BlockTable = Trans.GetObject(AcDb.BlockTableId,
                                                        OpenMode.ForRead)

                ' Carries the block definition id from the attach step to the references built
                ' below, and keeps its value from one attach row to the next.
                Dim BlkIds As ObjectId = ObjectId.Null

                For Ref As Integer = 0 To AttGrd.RowCount - 1

                  'Process the Xref info
                  Dim XrfNam As String = AttGrd.Item(0, Ref).Value

                  ' Column order matches the Rows.Add call in AttAdd_Click: name, type, layouts,
                  ' layer, insertion, scale, rotation, path mode, full path.
                  Dim AttMde As String = AttGrd.Item(1, Ref).Value

                  Dim XrfLyo As String = AttGrd.Item(2, Ref).Value

                  Dim XrfLay As String = AttGrd.Item(3, Ref).Value

                  Dim XrfIns As String = AttGrd.Item(4, Ref).Value

                  Dim XrfScl As String = AttGrd.Item(5, Ref).Value

                  Dim XrfRot As String = AttGrd.Item(6, Ref).Value

                  Dim XrfPth As String = AttGrd.Item(7, Ref).Value

                  Dim XrfFul As String = AttGrd.Item(8, Ref).Value

                  ' The relative path is worked out against each target drawing, so one row can
                  ' give different stored paths for drawings in different folders.
                  If XrfPth = "Relative" Then XrfFul = GenSystem.GetRelativePath(DwgNam, XrfFul)

                  ' If a block of this name already exists, it is reused instead of attached
                  ' again, so rerunning the batch adds references without duplicating definitions.
                  If Not Blk.Has(XrfNam) Then
                    Select Case AttMde.ToUpper
                      Case "ATTACH"
                        BlkIds = AcDb.AttachXref(XrfFul, XrfNam)
                      Case "OVERLAY"
                        BlkIds = AcDb.OverlayXref(XrfFul, XrfNam)
                      Case "INSERT"
                        Dim FilNam As String = Path.GetFileNameWithoutExtension(XrfFul)
                        Using XrfDb As New Database(False, False)
                          ' Reads the full path straight from column 8, not XrfFul, so the source
                          ' file opens even when the row uses relative paths.
                          XrfDb.ReadDwgFile(AttGrd.Item(8, Ref).Value, IO.FileShare.Read, True, "")
                          ' The block is named after the source file name, not the grid's name
                          ' column, and the source database is disposed once its contents are
                          ' copied in.
                          BlkIds = AcDb.Insert(FilNam, XrfDb, False)
                        End Using
                    End Select
                  Else
                    BlkIds = Blk(XrfNam)
                  End If

                  ' Loads attached or overlaid definitions so their references show content;
                  ' inserted blocks are local and need no resolving.
                  If Not AttMde.ToUpper = "INSERT" Then AcDb.ResolveXrefs(False, True)

                  ' Each field is comma separated; layouts "Model,Layout1" give two references,
                  ' and insertion "10,20,0" gives Point3d(10, 20, 0).
                  Dim LyoIds As String() = XrfLyo.Split(",")
                  Dim InsPts As String() = XrfIns.Split(",")
                  Dim SclPts As String() = XrfScl.Split(",")

                  For Each LyoNam As String In LyoIds

                    ' An empty name marks a layout that was not found and leads to the message
                    ' below.
                    Dim CurLyo As String = ""
                    Select Case LyoNam
                      ' Model and Paper map to the reserved space block names, so they work
                      ' whatever the layouts are called.
                      Case "Model"
                        CurLyo = BlockTableRecord.ModelSpace
                      Case "Paper"
                        CurLyo = BlockTableRecord.PaperSpace
                      Case "Current"
                        ' CurrentSpaceId is the space that was active in the file when it was
                        ' read.
                        Using Bt As BlockTableRecord = Trans.GetObject(AcDb.CurrentSpaceId,
                                                                       OpenMode.ForRead)
                          CurLyo = Bt.Name
                        End Using
                      Case Else
                        ' Any other name is matched case-insensitively against each layout's
                        ' display name, so "sheet1" finds layout "Sheet1".
                        For Each lyoId As ObjectId In Blk
                          Dim Btr As BlockTableRecord = Trans.GetObject(lyoId,
                                                                        OpenMode.ForRead)
                          If Btr.IsLayout Then
                            Dim Layout As Layout = Trans.GetObject(Btr.LayoutId,
                                                                   OpenMode.ForRead)
                            If Layout.LayoutName.ToUpper = LyoNam.ToUpper Then
                              CurLyo = Btr.Name
                              Exit For
                            End If
                          End If
                        Next
                    End Select

                    If CurLyo.IsValid Then

                      Dim XrfBlr As BlockReference

                      XrfBlr = New BlockReference(New Point3d(0, 0, 0), BlkIds)

                      'assign other properties to the block reference
                      XrfBlr.SetDatabaseDefaults(AcDb)
                      ' Defaults are applied first so that the position, color, rotation and scale
                      ' set next override them; fewer than three insertion values make the index
                      ' fail and abandon this drawing.
                      XrfBlr.Position = New Point3d(CDbl(InsPts(0)), CDbl(InsPts(1)), CDbl(InsPts(2)))
                      ' Color index 256 is ByLayer, so the reference takes the color of the layer
                      ' set below.
                      XrfBlr.ColorIndex = 256

                      ' The rotation is taken as radians; new rows start at "0.00".
                      XrfBlr.Rotation = CDbl(XrfRot)
                      XrfBlr.ScaleFactors = New Scale3d(CDbl(SclPts(0)), CDbl(SclPts(1)), CDbl(SclPts(2)))

                      'set the Xref Layer
                      Dim LayerIds As ObjectId = New ObjectId
                      ' The layer table is reached through the top transaction, and a missing
                      ' layer is created with default properties the first time it is needed.
                      Using Lyt As LayerTable = AcDb.LayerTableId.GetObject(OpenMode.ForWrite)
                        If Not Lyt.Has(XrfLay) Then
                          Using Ltr As New LayerTableRecord
                            Ltr.Name = XrfLay
                            Lyt.Add(Ltr)
                            ' Registering the new record with the transaction is what makes the
                            ' layer persist on commit.
                            Trans.AddNewlyCreatedDBObject(Ltr, True)
                            LayerIds = Ltr.ObjectId
                          End Using
                        Else
                          Using Ltr As LayerTableRecord = Trans.GetObject(Lyt(XrfLay), OpenMode.ForRead)
                            LayerIds = Ltr.ObjectId
                          End Using
                        End If
                      End Using
                      XrfBlr.LayerId = LayerIds

                      'add the block reference to the Layout/Model specified
                      DirectCast(Trans.GetObject(Blk(CurLyo), OpenMode.ForWrite), BlockTableRecord).AppendEntity(XrfBlr)

                      'add it to the transactions list of objects
                      Trans.AddNewlyCreatedDBObject(XrfBlr, True)

                    Else

                      ' Only this layout is skipped; the remaining layouts and rows are still
                      ' processed.
                      EchoString(ActEdt, "DS> Layout " & "[" & LyoNam & "]" & " not found in " & "[" & Path.GetFileNameWithoutExtension(DwgNam) & "]", True)

                    End If

                  Next

                Next
              End Using

              'commit the changes
              Trans.Commit()

              'save original file
              Dim BakFil As String = System.IO.Path.GetDirectoryName(DwgNam) & "\" & System.IO.Path.GetFileNameWithoutExtension(DwgNam) & ".bak"
              ' Any earlier .bak is replaced, and the copy is taken before saving, so it holds the
              ' drawing as it was before this run.
              System.IO.File.Delete(BakFil)
              System.IO.File.Copy(DwgNam, BakFil)

              'save changes to original file
              AcDb.RetainOriginalThumbnailBitmap = True
              Dim TmpFil As String = System.IO.Path.GetDirectoryName(DwgNam) & "\" & System.IO.Path.GetFileNameWithoutExtension(DwgNam) & ".tmp"
              ' Reads in all remaining data and releases the source file so it can be deleted
              ' below.
              AcDb.CloseInput(True)
              ' Saving to a temporary file first means a failed save leaves the original in place,
              ' because the delete and move happen only after SaveAs returns.
              AcDb.SaveAs(TmpFil, DwgVersion.Current)
              IO.File.Delete(DwgNam)
              IO.File.Move(TmpFil, DwgNam)

            End Using
          End Using

        Catch ex As Exception
          ' Only the drawing path is echoed, and the exception details are not shown.
          EchoString(ActEdt, "DS> Error Processing: [" & DwgNam & "]", True)
        End Try

        ' Progress advances whether the drawing succeeded or failed.
        ProgressBump(ActEdt)

      Next

      ProgressStop(ActEdt)

      Close()

    Else
      ' This runs only when there are no drawings to process; an empty attach grid still opens and
      ' resaves every drawing.
      MsgBox("Nothing to Do!", vbExclamation, Text)
    End If

  End Sub

  Private Sub AttAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AttAdd.Click
    Using BseDlg As New OpenFileDialog
      BseDlg.Filter = "CAD Drawing Files (*.dwg)|*.dwg"
      BseDlg.Title = "Select Drawings to Attach"
      BseDlg.Multiselect = True
      If BseDlg.ShowDialog() = DialogResult.OK Then
        For Each Fullname As String In BseDlg.FileNames
          Dim Filename As String = IO.Path.GetFileNameWithoutExtension(Fullname)
          ' Each new row takes its type, layouts, layer, insertion, scale and path mode from the
          ' default fields, and its name from the file name without extension, which Accept_Click
          ' then uses as the block name.
          AttGrd.Rows.Add(Filename, TypLst.Text, LyoFld.Text, LayFld.Text, InsFld.Text, SclFld.Text, "0.00", PthLst.Text, Fullname)
        Next
      End If
    End Using
  End Sub

  Private Sub AttDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AttDel.Click
    GenDataGrid.RowDelete(AttGrd)
  End Sub

  Private Sub AttLod_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AttLod.Click
    GenDataGrid.FileLoad(AttGrd, "ZalvaVio Xref Attach List (*.xal)", "")
  End Sub

  Private Sub AttNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AttNew.Click
    AttGrd.Rows.Clear()
  End Sub

  Private Sub AttSav_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AttSav.Click
    GenDataGrid.FileSave(AttGrd, "ZalvaVio Xref Attach List (*.xal)")
  End Sub

  Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
    Close()
  End Sub

  Private Sub MainForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    ' These are read back with defaults in MainForm_Load, so the last choices reappear next time.
    GenRegistry.RegPutValue("ZalvaVio", ObjKey, "PthLst", PthLst.Text)
    GenRegistry.RegPutValue("ZalvaVio", ObjKey, "TypLst", TypLst.Text)
  End Sub

  Private Sub MainForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
    If DarkTheme(ActEdt) Then GenForms.SetDark(Me, AppUseBlu)
    PthLst.Text = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "PthLst", "Full")
    TypLst.Text = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "TypLst", "Attach")
    ' These choices are the values Accept_Click tests: the type is compared in upper case, while
    ' the path mode must equal "Relative" exactly.
    DirectCast(AttGrd.Columns("AttTyp"), DataGridViewComboBoxColumn).Items.AddRange(New String() {"Attach", "Overlay", "Insert"})
    DirectCast(AttGrd.Columns("AttPth"), DataGridViewComboBoxColumn).Items.AddRange(New String() {"Full", "Relative"})
  End Sub

  Private Sub PrcNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrcNew.Click
    PrcGrd.Rows.Clear()
  End Sub

  Private Sub PrcAdd_Click(sender As Object, e As EventArgs) Handles PrcAdd.Click
    Using BseDlg As New OpenFileDialog
    BseDlg.Filter = "CAD Drawing Files (*.dwg)|*.dwg"
    BseDlg.Title = "Select Drawings to Process"
    BseDlg.Multiselect = True
    If BseDlg.ShowDialog() = DialogResult.OK Then
      For Each Pth As String In BseDlg.FileNames
        Dim Fol As String = IO.Path.GetDirectoryName(Pth)
        Dim Fil As String = IO.Path.GetFileName(Pth)
        ' Name and folder are kept in separate columns and joined again in Accept_Click.
        PrcGrd.Rows.Add(Fil, Fol)
      Next
    End If
    End Using
  End Sub

  Private Sub ShoHlp_Click(sender As Object, e As EventArgs) Handles ShoHlp.Click
    ShowHelp(ActEdt, ObjKey)
  End Sub

End Class
