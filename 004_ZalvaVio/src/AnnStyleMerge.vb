' Merges the chosen text styles into one target style, either in the active drawing or in a list
' of drawing files that are never opened in the editor. At load the form fills its target and
' source lists from the working database, and the file picker adds style names found in each
' chosen drawing to the source list. On accept, ProcessDatabase repoints references from a source
' style to the target in dimension styles, table styles, database defaults and entities in every
' block record, then can purge the sources. Batch files are saved back in place with a backup,
' while the active drawing is left for the user to save.
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput

Partial Public Class AnnStyleMerge

#Region " Variables "

    ''' <summary>
    ''' Key under which this tool's settings are stored in the registry, and also the topic passed
    ''' to ShowHelp.
    ''' </summary>
    Private ObjKey As String = "AnnStyMrg"

#End Region


#Region " MainFormControlEvents"

    Private Sub Accept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Accept.Click

        ' The target name is compared as a string with the selected source names, so a style can't
        ' be both a merge source and the destination.
        If Not SrcLst.SelectedItems.Contains(TarLst.Text) Then

            If PrcSng.Checked Then
                Dim DatBas As Database = Autodesk.AutoCAD.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database
                ' No file path is passed here, so ProcessDatabase commits its changes but skips
                ' the save step.
                ProcessDatabase(DatBas)
            ElseIf PrcMul.Checked Then
                ' Start time for the elapsed figure echoed at the end, e.g. 2.5 seconds prints as
                ' "2.5000 Seconds".
                Dim StrTim As Date = Now
                Me.Cursor = Cursors.WaitCursor
                Try
                EchoString(ActEdt, "DS> Processing Drawings ... ", False)
                ' Lets the command line repaint before the long loop starts.
                DotNetSupp.GenSystem.DoEvents()

                For Each FileTyp As String In FilLst.Items
                    ' False builds an empty database and True marks it as having no document, so
                    ' each drawing is edited as a side database and disposed after ProcessDatabase
                    ' has saved it.
                    Using DatBas As New Database(False, True)
                    DatBas.ReadDwgFile(FileTyp, IO.FileShare.ReadWrite, False, Nothing)
                    ProcessDatabase(DatBas, FileTyp)
                    End Using
                Next

                EchoString(ActEdt, "DS> Processing Drawings ... " & Now.Subtract(StrTim).TotalSeconds.ToString("0.0000 Seconds"), True)
                DotNetSupp.GenSystem.DoEvents()
                Finally
                Me.Cursor = Cursors.Default
                End Try
            End If

            Me.Close()
        Else
            MsgBox("Target Style Included in Source List", MsgBoxStyle.Exclamation, Me.Text)
        End If
    End Sub

    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
        Me.Close()
    End Sub

    Private Sub FilSel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FilSel.Click
        Using FilDlg As New OpenFileDialog
            FilDlg.Filter = "CAD Drawing Files (*.dwg)|*.dwg"
            FilDlg.Title = "Select Drawing Files"
            FilDlg.Multiselect = True

            If FilDlg.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' The file list is replaced on each pick, but the source list is not cleared, so
                ' names from earlier picks and from the active drawing stay listed.
                FilLst.Items.Clear()
                Dim StrTim As Date = Now
                Me.Cursor = Cursors.WaitCursor
                EchoString(ActEdt, "DS> Checking Drawings ... ", False)
                DotNetSupp.GenSystem.DoEvents()

                For Each FileTyp As String In FilDlg.FileNames
                    ' Duplicate paths are added and scanned only once.
                    If Not FilLst.Items.Contains(FileTyp) Then
                        FilLst.Items.Add(FileTyp)
                        Using CurDat As New Database(False, True)
                        CurDat.ReadDwgFile(FileTyp, IO.FileShare.ReadWrite, False, Nothing)

                        Using Trn As Transaction = CurDat.TransactionManager.StartTransaction
                            ' ObjectId.GetObject opens the table through the top transaction,
                            ' which is Trn.
                            Dim TxtSty As TextStyleTable = CurDat.TextStyleTableId.GetObject(OpenMode.ForRead, False)
                            For Each TxtId As ObjectId In TxtSty
                                Using CurTxtSty As TextStyleTableRecord = Trn.GetObject(TxtId, OpenMode.ForRead)
                                    ' Skips erased records, shape-file entries, xref-dependent
                                    ' styles, names already listed and Standard in any letter
                                    ' case, e.g. "standard".
                                    If Not CurTxtSty.IsErased AndAlso Not CurTxtSty.IsShapeFile AndAlso Not CurTxtSty.IsDependent AndAlso Not SrcLst.Items.Contains(CurTxtSty.Name) AndAlso CurTxtSty.Name.ToUpper <> "STANDARD" Then
                                        SrcLst.Items.Add(CurTxtSty.Name)
                                    End If
                                End Using
                            Next
                            ' Committing only ends this read-only transaction.
                            Trn.Commit()
                        End Using
                        End Using
                    End If
                Next

                EchoString(ActEdt, "DS> Checking Drawings ... " & Now.Subtract(StrTim).TotalSeconds.ToString("0.0000 Seconds"), True)
                DotNetSupp.GenSystem.DoEvents()
                Me.Cursor = Cursors.Default
            End If
        End Using
    End Sub

    Private Sub MainForm_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' The process mode and the purge setting are stored here.
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", ObjKey, "PrcSng", PrcSng.Checked)
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", ObjKey, "PurSty", PurSty.Checked)
    End Sub

    Private Sub MainForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        If DarkTheme(ActEdt) Then DotNetSupp.GenForms.SetDark(Me, AppSupport.AppUseBlu)

        ' Purge defaults to on when no value has been stored yet.
        PurSty.Checked = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", ObjKey, "PurSty", True)
        ' Setting either radio button fires PrcOptionChanged, which enables or disables the file
        ' controls to match.
        If DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", ObjKey, "PrcSng", True) Then PrcSng.Checked = True Else PrcMul.Checked = True

        Dim DatBas As Database = HostApplicationServices.WorkingDatabase

        Using Trn As Transaction = DatBas.TransactionManager.StartTransaction()
            Dim TxtSty As TextStyleTable = Trn.GetObject(DatBas.TextStyleTableId, OpenMode.ForRead, False)
            For Each TxtId As ObjectId In TxtSty
                Using CurTxtSty As TextStyleTableRecord = Trn.GetObject(TxtId, OpenMode.ForRead)
                    If Not CurTxtSty.IsErased AndAlso Not CurTxtSty.IsShapeFile AndAlso Not CurTxtSty.IsDependent Then
                        TarLst.Items.Add(CurTxtSty.Name)
                        ' Standard may be chosen as the target but is never offered as a source.
                        If CurTxtSty.Name.ToUpper <> "STANDARD" Then SrcLst.Items.Add(CurTxtSty.Name)
                    End If
                End Using
            Next
        End Using

        ' Preselects Standard as the default target.
        TarLst.Text = "Standard"
    End Sub

    Private Sub ShoHlp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShoHlp.Click
        ShowHelp(ActEdt, ObjKey)
    End Sub

    Private Sub ProcessDatabase(ByRef DatBas As Database, Optional ByRef DwgFil As String = "")

        Dim WrtDat As Boolean = False
        Using Trn As Transaction = DatBas.TransactionManager.StartTransaction()
            Dim LckLyr As New List(Of String)
            Using LyrTab As LayerTable = Trn.GetObject(DatBas.LayerTableId, OpenMode.ForRead)
                For Each LyrId As ObjectId In LyrTab
                    Dim LyrTyp As LayerTableRecord = Trn.GetObject(LyrId, OpenMode.ForRead)
                    ' Locked layers are unlocked so entities on them can be opened for write
                    ' below; their names are kept so the same layers can be locked again at the
                    ' end. Xref-dependent layers are left untouched.
                    If Not LyrTyp.IsDependent AndAlso LyrTyp.IsLocked Then
                        LckLyr.Add(LyrTyp.Name)
                        LyrTyp.UpgradeOpen()
                        LyrTyp.IsLocked = False
                    End If
                Next
                WrtDat = True
            End Using

            Dim SrcCol As New ObjectIdCollection
            Dim TarId As ObjectId = ObjectId.Null

            Using TxtSty As TextStyleTable = Trn.GetObject(DatBas.TextStyleTableId, OpenMode.ForRead, False)
                For Each TxtTyp As String In SrcLst.SelectedItems
                    ' Selected names missing from this database are skipped.
                    If Not TxtSty.Has(TxtTyp) Then Continue For
                    Dim CurTxtRec As TextStyleTableRecord = Trn.GetObject(TxtSty.Item(TxtTyp), OpenMode.ForRead)
                    SrcCol.Add(CurTxtRec.ObjectId)
                Next

                ' Leaving here skips Commit, so disposing the transaction aborts it, undoing the
                ' layer unlocks and skipping the save for this drawing.
                If Not TxtSty.Has(TarLst.Text) Then Exit Sub
                Dim TarTxtRec As TextStyleTableRecord = Trn.GetObject(TxtSty.Item(TarLst.Text), OpenMode.ForRead)
                TarId = TarTxtRec.ObjectId
                WrtDat = True
            End Using

            Using DimTab As DimStyleTable = Trn.GetObject(DatBas.DimStyleTableId, OpenMode.ForRead, False)
                For Each DimId As ObjectId In DimTab
                    ' Every dimension style is opened for write, whether or not it changes.
                    Using DimTyp As DimStyleTableRecord = Trn.GetObject(DimId, OpenMode.ForWrite)
                        If Not DimTyp.IsDependent AndAlso SrcCol.Contains(DimTyp.Dimtxsty) Then DimTyp.Dimtxsty = TarId
                    End Using
                Next
                WrtDat = True
            End Using

            Using TabSty As DBDictionary = Trn.GetObject(DatBas.TableStyleDictionaryId, OpenMode.ForRead, False)
                For Each TabStyId As DBDictionaryEntry In TabSty
                    Using TabStyTyp As TableStyle = Trn.GetObject(TabSty(TabStyId.Key), OpenMode.ForWrite)
                        ' The four row types are checked separately, e.g. a title row on a source
                        ' style and a data row on the target changes only the title row.
                        If SrcCol.Contains(TabStyTyp.TextStyle(RowType.TitleRow)) Then TabStyTyp.SetTextStyle(TarId, RowType.TitleRow)
                        If SrcCol.Contains(TabStyTyp.TextStyle(RowType.HeaderRow)) Then TabStyTyp.SetTextStyle(TarId, RowType.HeaderRow)
                        If SrcCol.Contains(TabStyTyp.TextStyle(RowType.DataRow)) Then TabStyTyp.SetTextStyle(TarId, RowType.DataRow)
                        If SrcCol.Contains(TabStyTyp.TextStyle(RowType.Unknown)) Then TabStyTyp.SetTextStyle(TarId, RowType.Unknown)
                    End Using
                Next
                WrtDat = True
            End Using

            ' Database-wide current text style, used for new text.
            If SrcCol.Contains(DatBas.Textstyle) Then
                DatBas.Textstyle = TarId
                WrtDat = True
            End If

            ' The dimension text style is read and set on the database being processed.
            If SrcCol.Contains(DatBas.Dimtxsty) Then
                DatBas.Dimtxsty = TarId
                WrtDat = True
            End If

            ' Entity type names whose style is read and set through a late-bound TextStyleId
            ' property in the Case Else branch.
            Dim DbjTxt As List(Of String) = New String() {"AttributeDefinition", "DBText", "FeatureControlFrame", "MLeader", "MText"}.ToList

            Dim BlkTab As BlockTable = Trn.GetObject(DatBas.BlockTableId, OpenMode.ForRead, False)
            ' Walks every block table record, covering model space, layouts and block definitions,
            ' so text inside block definitions is changed once in its definition.
            For Each BlkTabRecId As ObjectId In BlkTab
                Dim BlkTabRec As BlockTableRecord = Trn.GetObject(BlkTabRecId, OpenMode.ForRead, False)
                For Each BtrEntId As ObjectId In BlkTabRec
                    ' Opening entities for write is why locked layers had to be unlocked first.
                    Using BtrEnt As Entity = Trn.GetObject(BtrEntId, OpenMode.ForWrite, False)
                        ' Cases match the runtime type's short name, so a derived type with
                        ' another name falls through to Case Else.
                        Select Case BtrEnt.GetType.Name

                            Case "BlockReference"
                                Dim BlkRef As BlockReference = BtrEnt
                                Dim AttCol As AttributeCollection = BlkRef.AttributeCollection
                                For Each AttRefId As ObjectId In AttCol
                                    ' Attribute references belong to the insert, not the block
                                    ' definition, so each one is opened and repointed here.
                                    Dim AttRefObj As AttributeReference = AttRefId.GetObject(OpenMode.ForWrite)
                                    If SrcCol.Contains(AttRefObj.TextStyleId) Then AttRefObj.TextStyleId = TarId
                                Next

                            Case "FeatureControlFrame"
                                Using GdtFrm As Autodesk.AutoCAD.DatabaseServices.FeatureControlFrame = BtrEnt
                                    If SrcCol.Contains(GdtFrm.Dimtxsty) Then GdtFrm.Dimtxsty = TarId
                                End Using

                            Case "Table"
                                Using TabEnt As Table = BtrEnt
                                    ' Each cell is visited with zero-based row and column indexes,
                                    ' and only cells on a source style change.
                                    For TabRowInd As Long = 0 To TabEnt.Rows.Count - 1
                                        For TabColInd As Long = 0 To TabEnt.Columns.Count - 1
                                            If TabEnt.Cells(TabRowInd, TabColInd).TextStyleId IsNot Nothing AndAlso SrcCol.Contains(TabEnt.Cells(TabRowInd, TabColInd).TextStyleId) Then
                                                TabEnt.Cells(TabRowInd, TabColInd).TextStyleId = TarId
                                            End If
                                        Next
                                    Next
                                End Using

                            Case Else
                                If DbjTxt.Contains(BtrEnt.GetType.Name) Then
                                    ' CallByName late-binds the property, so one branch serves all
                                    ' listed types.
                                    Dim TxtId As ObjectId = CallByName(BtrEnt, "TextStyleId", CallType.Get)
                                    If SrcCol.Contains(TxtId) Then
                                        CallByName(BtrEnt, "TextStyleId", CallType.Set, New Object() {TarId})
                                    End If
                                End If

                        End Select
                    End Using
                Next
            Next
            WrtDat = True

            ' The recorded layers are locked again after all entity edits are done.
            If LckLyr.Count > 0 Then
                For Each LckStr As String In LckLyr
                    Using LyrTab As LayerTable = Trn.GetObject(DatBas.LayerTableId, OpenMode.ForRead)
                        Dim LyrTyp As LayerTableRecord = Trn.GetObject(LyrTab.Item(LckStr), OpenMode.ForWrite)
                        LyrTyp.IsLocked = True
                    End Using
                Next
                WrtDat = True
            End If

            If PurSty.Checked Then
                ' A copy is taken first because Purge removes still-referenced ids from SrcCol and
                ' leaves only the purgeable ones.
                Dim AllIds As New List(Of ObjectId)(SrcCol.Cast(Of ObjectId))
                ' E.g. with sources A, B and C where C is still referenced, SrcCol keeps A and B,
                ' which are erased, and C is reported below.
                DatBas.Purge(SrcCol)
                For Each PurId As ObjectId In SrcCol
                    Dim TxtTyp As TextStyleTableRecord = Trn.GetObject(PurId, OpenMode.ForWrite)
                    TxtTyp.Erase()
                Next
                ' The sources of this drawing that Purge kept are the styles still referenced.
                Dim StrLst As String = ""
                For Each PurId As ObjectId In AllIds
                    If Not SrcCol.Contains(PurId) Then StrLst &= vbCrLf & CType(Trn.GetObject(PurId, OpenMode.ForRead), TextStyleTableRecord).Name
                Next
                If StrLst <> "" Then
                    Dim StrMsg As String = "Unable to purge these styles:" & vbCrLf & StrLst
                    ' In batch mode this message can appear once for each drawing.
                    MsgBox(StrMsg, MsgBoxStyle.Information, Me.Text)
                End If
                WrtDat = True
            End If

            ' The commit happens before the save, so the saved file holds every change.
            Trn.Commit()

            ' A save happens only when a file path was passed, which is true only in batch mode.
            If WrtDat AndAlso DotNetSupp.GenStrings.IsValid(DwgFil) Then
                Dim ChkDwg As Boolean = True

                ' The original modified time is captured so it can be restored after the file is
                ' replaced.
                Dim LstSav As Date = IO.Directory.GetLastWriteTime(DwgFil)

                If ChkDwg Then
                    Dim BakFil As String = IO.Path.ChangeExtension(DwgFil, ".bak")
                    ' Any older .bak is replaced by a fresh copy of the unchanged drawing.
                    IO.File.Delete(BakFil)
                    IO.File.Copy(DwgFil, BakFil)
                End If

                ' Keeps the drawing's existing preview image instead of producing a new one.
                DatBas.RetainOriginalThumbnailBitmap = True
                Dim TmpDwg As String = IO.Path.GetDirectoryName(DwgFil) & "\" & IO.Path.GetFileNameWithoutExtension(DwgFil) & ".tmp"
                ' Loads every object into memory and releases the source file, so the original can
                ' be deleted below.
                DatBas.CloseInput(True)
                ' Writes to a .tmp file beside the original in the AC1024 drawing format, so the
                ' original still exists if SaveAs fails.
                DatBas.SaveAs(TmpDwg, DwgVersion.AC1024)

                IO.File.Delete(DwgFil)
                ' The original is replaced by renaming the temporary file.
                IO.File.Move(TmpDwg, DwgFil)

                ' Restoring the earlier time makes the replaced file show the same modified time
                ' as before processing.
                IO.Directory.SetLastWriteTime(DwgFil, LstSav)
            End If

        End Using

    End Sub

    Private Sub PrcOptionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrcSng.CheckedChanged, PrcMul.CheckedChanged
        ' The file list and picker are active only in multi-drawing mode.
        FilLst.Enabled = PrcMul.Checked
        FilSel.Enabled = PrcMul.Checked
    End Sub

#End Region

End Class
