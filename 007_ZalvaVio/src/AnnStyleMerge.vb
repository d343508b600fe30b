' Merges text styles in BricsCAD drawings by pointing every reference to the selected source
' styles at one target style, then optionally purging the sources. On opening, the dialog loads
' style names from the active drawing, and picking files adds the style names found in those
' drawings. Accept either passes the active database to ProcessDatabase or reads each listed file
' into a side database and passes that. ProcessDatabase works inside one transaction per database:
' it unlocks layers, looks up the ids, rewrites dimension styles, table styles, database defaults
' and entities, relocks the layers, purges, commits and, for files, writes the result back over
' the original. The process mode and the purge option are kept in the registry under ObjKey.
Imports Bricscad.ApplicationServices
Imports Teigha.DatabaseServices
Imports Teigha.Runtime
Imports DotNetSupp

Imports System.IO

Partial Public Class AnnStyleMerge
    ''' <summary>
    ''' Registry key for this dialog's settings, and the topic passed to ShowHelp.
    ''' </summary>
    Dim ObjKey As String = "AnnStyMrg"
    Private Sub Accept_Click(sender As Object, e As EventArgs) Handles Accept.Click
        ' A style may not be both target and source; the target text is compared with the selected
        ' names as case-sensitive strings.
        If Not SrcLst.SelectedItems.Contains(TarLst.Text) Then
            If PrcSng.Checked Then
                ' Single mode works on the open document's database with no file name, so
                ' ProcessDatabase changes it in place and does not save it.
                ProcessDatabase(Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database)
            ElseIf PrcMul.Checked Then
                Dim ExeTim As Date = Now
                Cursor = Cursors.WaitCursor
                ' The Finally restores the cursor even when reading or processing a drawing
                ' throws; the exception still propagates and the remaining files are not
                ' processed.
                Try
                EchoString(ActEdt, "DS> Processing Drawings ... ", False)
                GenSystem.DoEvents()
                For Each ScrDwg As String In FilLst.Items
                    ' Each file is read into a database created without a default drawing and
                    ' without a document, and that database is disposed before the next file is
                    ' opened.
                    Using ScrDtb As New Teigha.DatabaseServices.Database(False, True)
                    ScrDtb.ReadDwgFile(ScrDwg, IO.FileShare.ReadWrite, False, Nothing)
                    ProcessDatabase(ScrDtb, ScrDwg)
                    End Using
                Next
                ' Elapsed time is Now minus the start stamp, e.g. 3.25 s is printed as "3.2500
                ' Seconds".
                EchoString(ActEdt, "DS> Processing Drawings ... " & Now.Subtract(ExeTim).TotalSeconds.ToString("0.0000 Seconds"), True)
                GenSystem.DoEvents()
                Finally
                Cursor = Cursors.Default
                End Try
            End If
            ' The dialog closes after either mode finishes; it stays open only when the
            ' source/target check fails.
            Close()
        Else
            MsgBox("Target Style Included in Source List", MsgBoxStyle.Exclamation, Text)
        End If
    End Sub
    Private Sub Cancel_Click(sender As Object, e As EventArgs) Handles Cancel.Click
        Close()
    End Sub
    ''' <summary>
    ''' Replaces the file list with the chosen drawings and adds each file's text style names to the
    ''' source list. The source list is not cleared, so names from the active drawing and from
    ''' earlier picks remain.
    ''' </summary>
    Private Sub FilSel_Click(sender As Object, e As EventArgs) Handles FilSel.Click
        Using OpnFil As New OpenFileDialog()
            OpnFil.Filter = "CAD Drawing Files (*.dwg)|*.dwg"
            OpnFil.Title = "Select Drawing Files"
            OpnFil.Multiselect = True
            If OpnFil.ShowDialog = DialogResult.OK Then
                FilLst.Items.Clear()
                Dim ExeTim As Date = Now
                Cursor = Cursors.WaitCursor
                EchoString(ActEdt, "DS> Checking Drawings ... ", False)
                GenSystem.DoEvents()
                For Each FilNam As String In OpnFil.FileNames
                    If Not FilLst.Items.Contains(FilNam) Then
                        FilLst.Items.Add(FilNam)
                        Using SrcDtb As New Teigha.DatabaseServices.Database(False, True)
                        SrcDtb.ReadDwgFile(FilNam, IO.FileShare.ReadWrite, False, Nothing)
                        Using Trnsaction As Transaction = SrcDtb.TransactionManager.StartTransaction
                            Dim TxtSymTbl As TextStyleTable = CType(SrcDtb.TextStyleTableId.GetObject(OpenMode.ForRead, False), TextStyleTable)
                            For Each TxtSynTblRcd As ObjectId In TxtSymTbl
                                Using TxtSymTblRcd As TextStyleTableRecord = Trnsaction.GetObject(TxtSynTblRcd, OpenMode.ForRead)
                                    ' Erased, shape-file and externally dependent styles are left
                                    ' out, the same filter the form load uses.
                                    If Not TxtSymTblRcd.IsErased AndAlso
                                       Not TxtSymTblRcd.IsShapeFile AndAlso
                                       Not TxtSymTblRcd.IsDependent Then
                                        ' Standard is never offered as a source, whatever its
                                        ' letter case, but duplicate names are compared
                                        ' case-sensitively, so "Notes" and "NOTES" from different
                                        ' files both appear.
                                        If Not SrcLst.Items.Contains(TxtSymTblRcd.Name) AndAlso TxtSymTblRcd.Name.ToUpper <> "STANDARD" Then
                                            SrcLst.Items.Add(TxtSymTblRcd.Name)
                                        End If
                                    End If
                                End Using
                            Next
                            ' Only reads happen here; committing ends the transaction normally
                            ' before the database is disposed.
                            Trnsaction.Commit()
                        End Using
                        End Using
                    End If
                Next
                EchoString(ActEdt, "DS> Checking Drawings ... " & Now.Subtract(ExeTim).TotalSeconds.ToString("0.0000 Seconds"), True)
                GenSystem.DoEvents()
                Cursor = Cursors.Default
            End If
        End Using
    End Sub
    Private Sub MainForm_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        ' Keeps the process mode and the purge setting for the next time the dialog opens.
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "PrcSng", PrcSng.Checked)
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "PurSty", PurSty.Checked)
    End Sub
    ''' <summary>
    ''' Restores the saved options, then fills both lists from the active drawing: every usable
    ''' style is a possible target, and all of them except Standard are possible sources.
    ''' </summary>
    Private Sub MainForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        If DarkTheme(ActEdt) Then SetDark(Me, AppUseBlu)
        PurSty.Checked = CBool(GenRegistry.RegGetValue("ZalvaVio", ObjKey, "PurSty", True))
        ' The default of True means single-drawing mode on first use; checking either button
        ' raises PrcOptionChanged, which sets whether the file controls are enabled.
        If CBool(GenRegistry.RegGetValue("ZalvaVio", ObjKey, "PrcSng", True)) Then PrcSng.Checked = True Else PrcMul.Checked = True
        ' Get the current document and database
        Dim TxtDtb As Database = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database
        ' Start a transaction
        Using Trnsaction As Transaction = TxtDtb.TransactionManager.StartTransaction()
            ' Open the Text Style table for read
            Dim acTxtStyTbl As TextStyleTable
            acTxtStyTbl = TxtDtb.TextStyleTableId.GetObject(OpenMode.ForRead, False)
            For Each TxtStyTblID As ObjectId In acTxtStyTbl
                ' Open the text Style table record for read
                Using TxtStyTblRcd As TextStyleTableRecord = Trnsaction.GetObject(TxtStyTblID, OpenMode.ForRead)
                    If Not TxtStyTblRcd.IsErased AndAlso
                       Not TxtStyTblRcd.IsShapeFile AndAlso
                       Not TxtStyTblRcd.IsDependent Then
                        TarLst.Items.Add(TxtStyTblRcd.Name)
                        If Not TxtStyTblRcd.Name.ToUpper = "STANDARD" Then
                            SrcLst.Items.Add(TxtStyTblRcd.Name)
                        End If
                    End If
                End Using
            Next
        End Using
        ' Standard is preselected as the target.
        TarLst.Text = "Standard"
    End Sub
    Private Sub ShoHlp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ShoHlp.Click
        ShowHelp(ActEdt, ObjKey)
    End Sub
    ''' <summary>
    ''' Redirects every reference to the selected source styles in DatBas to the target inside one
    ''' transaction. An empty DwgFil marks the active drawing; with a file name, DIMTXSTY is taken
    ''' from the database instead of the system variable, and the result is written back to that
    ''' file. Source and target are looked up by name in each database, so a file that lacks some of
    ''' the styles is still processed.
    ''' </summary>
    Private Sub ProcessDatabase(ByRef DatBas As Teigha.DatabaseServices.Database, Optional ByRef DwgFil As String = "")
        ' Gates the save; it is set as soon as the layer scan finishes, so any file drawing that
        ' reaches the commit is saved.
        Dim Fndflg As Boolean = False
        Using Trnsaction As Transaction = DatBas.TransactionManager.StartTransaction
            ' Unlock any locked layers to avoid an error when the text style is changed for an entity on a locked layer (seems a little over cautious but is necessary)
            Dim LckLay As New List(Of String)
            Using acLyrTbl As LayerTable = DatBas.LayerTableId.GetObject(OpenMode.ForRead)
                For Each idLyrTblRcd As ObjectId In acLyrTbl
                    Dim acLyrTblRec As LayerTableRecord = Trnsaction.GetObject(idLyrTblRcd, OpenMode.ForRead)
                    ' Externally dependent layers are skipped. Only the layers unlocked here are
                    ' recorded in LckLay, so the relock step restores exactly those.
                    If Not acLyrTblRec.IsDependent Then
                        If acLyrTblRec.IsLocked Then
                            LckLay.Add(acLyrTblRec.Name)
                            acLyrTblRec.UpgradeOpen()
                            acLyrTblRec.IsLocked = False
                        End If
                    End If
                Next
                Fndflg = True
            End Using

            ' Holds the ids of the selected sources that exist in this database; Purge later cuts
            ' it down.
            Dim SrcIds As New ObjectIdCollection
            Dim TarId As ObjectId = ObjectId.Null

            Using TxtStySymTbl As TextStyleTable = CType(DatBas.TextStyleTableId.GetObject(OpenMode.ForRead, False), TextStyleTable)
                ' Selected names missing from this database are skipped; without the target the
                ' database is left as it is.
                For Each TxtStykey As String In SrcLst.SelectedItems
                    If Not TxtStySymTbl.Has(TxtStykey) Then Continue For
                    Dim tempTxtStyle As TextStyleTableRecord = Trnsaction.GetObject(TxtStySymTbl.Item(TxtStykey), OpenMode.ForRead)
                    SrcIds.Add(tempTxtStyle.ObjectId)
                Next
                ' Leaving here disposes the transaction without a Commit, so the layer unlocking
                ' above is rolled back and, for a file, nothing is saved.
                If Not TxtStySymTbl.Has(TarLst.Text) Then Exit Sub
                TarId = Trnsaction.GetObject(TxtStySymTbl.Item(TarLst.Text), OpenMode.ForRead).ObjectId
                Fndflg = True
            End Using
            ' 1. Update the Text Style Dimension Style is using
            '    a) go through changing the reference to the Dimension Style Dimension uses with Dimension Style => ' set Dimension Style.dimtxsty property to target
            Using DimStyTbl As DimStyleTable = Trnsaction.GetObject(DatBas.DimStyleTableId, OpenMode.ForRead, False)
                For Each DimStyID As ObjectId In DimStyTbl
                    ' Every dimension style is opened for write, even one that stays unchanged;
                    ' dependent styles are not edited.
                    Using DimStyeRcd As DimStyleTableRecord = Trnsaction.GetObject(DimStyID, OpenMode.ForWrite)
                        If Not DimStyeRcd.IsDependent AndAlso SrcIds.Contains(DimStyeRcd.Dimtxsty) Then
                            DimStyeRcd.Dimtxsty = TarId
                        End If
                    End Using
                Next
                Fndflg = True
            End Using

            ' 2. Update the Text Style Table Style is using - loop through the Table Styles changing the Text Style used by Cell Text & Cell Text in Data, Header & Title Rows
            Using TblStyDic As DBDictionary = Trnsaction.GetObject(DatBas.TableStyleDictionaryId, OpenMode.ForRead, False)
                For Each TblStyEntry As DBDictionaryEntry In TblStyDic
                    Using TblStyRcd As TableStyle = Trnsaction.GetObject(TblStyDic(TblStyEntry.Key), OpenMode.ForWrite)
                        ' All four row types are checked separately, so a title row on source A
                        ' and a data row on source B both move to the target, while rows on other
                        ' styles are left alone.
                        If SrcIds.Contains(TblStyRcd.TextStyle(RowType.TitleRow)) Then
                            TblStyRcd.SetTextStyle(TarId, RowType.TitleRow)
                        End If
                        If SrcIds.Contains(TblStyRcd.TextStyle(RowType.HeaderRow)) Then
                            TblStyRcd.SetTextStyle(TarId, RowType.HeaderRow)
                        End If
                        If SrcIds.Contains(TblStyRcd.TextStyle(RowType.DataRow)) Then
                            TblStyRcd.SetTextStyle(TarId, RowType.DataRow)
                        End If
                        If SrcIds.Contains(TblStyRcd.TextStyle(RowType.UnknownRow)) Then
                            TblStyRcd.SetTextStyle(TarId, RowType.UnknownRow)
                        End If
                    End Using
                Next
                Fndflg = True
            End Using

            ' 3. DatBas.Textstyle
            If SrcIds.Contains(DatBas.Textstyle) Then
                ' Textstyle is the database's current text style, and it moves to the target only
                ' when it is one of the sources.
                DatBas.Textstyle = TarId
                Fndflg = True
            End If

            ' 4. Update the Text Style DimTxSty points to: the system variable for the active
            '    drawing, the database's own for a drawing read from a file
            If Not IsValid(DwgFil) AndAlso SrcLst.SelectedItems.Contains(Bricscad.ApplicationServices.Application.GetSystemVariable("DIMTXSTY").ToString) Then
                ' The system variable is compared and set by name, e.g. a DIMTXSTY of "Notes" with
                ' "Notes" selected is set to the target's name.
                Bricscad.ApplicationServices.Application.SetSystemVariable("DIMTXSTY", TarLst.Text)
                Fndflg = True
            ElseIf IsValid(DwgFil) AndAlso SrcIds.Contains(DatBas.Dimtxsty) Then
                ' For a file database, the stored Dimtxsty id is compared with the source ids and
                ' replaced.
                DatBas.Dimtxsty = TarId
                Fndflg = True
            End If

            ' Types containing a TextStyle reference
            Dim CmpLst As New List(Of String) From {
                "AttributeDefinition",
                "DBText",
                "FeatureControlFrame",
                "MLeader",
                "MText"
            }

            ' Update the Text Style the Entities in the Model Sapce & Paperspace are using
            Dim Blktbl As BlockTable = Trnsaction.GetObject(DatBas.BlockTableId, OpenMode.ForRead, False)
            ' Every block table record is walked, including model space, the layouts and the block
            ' definitions, so entities nested in blocks are updated too.
            For Each BtrId As ObjectId In Blktbl
                Dim Btr As BlockTableRecord = Trnsaction.GetObject(BtrId, OpenMode.ForRead, False)
                For Each ObjId As ObjectId In Btr
                    Using ObjEnt As Entity = Trnsaction.GetObject(ObjId, OpenMode.ForWrite, False)
                        ' Dispatch uses the exact runtime type name, so a type not named in a Case
                        ' or in CmpLst is left unchanged.
                        Select Case ObjEnt.GetType.Name
                            Case "BlockReference"
                                ' Attribute references belong to the block reference rather than
                                ' to the block record, so they are reached here through its
                                ' collection.
                                For Each AttrCol As ObjectId In CType(ObjEnt, BlockReference).AttributeCollection
                                    Dim AttRef As AttributeReference = AttrCol.GetObject(OpenMode.ForWrite)
                                    If SrcIds.Contains(AttRef.TextStyleId) Then AttRef.TextStyleId = TarId
                                Next
                            Case "FeatureControlFrame"
                                Using FetCtrFrm As FeatureControlFrame = ObjEnt
                                    ' A feature control frame holds its style as Dimtxsty rather
                                    ' than as TextStyleId.
                                    If SrcIds.Contains(FetCtrFrm.Dimtxsty) Then FetCtrFrm.Dimtxsty = TarId
                                End Using
                            Case "Table"
                                Using TblEnt As Table = ObjEnt
                                    For RowIdx As Long = 0 To TblEnt.Rows.Count - 1
                                        For ClmIdx As Long = 0 To TblEnt.Columns.Count - 1
                                            ' Every cell is visited; cells with no style of their
                                            ' own set are skipped.
                                            If TblEnt.Cells.Item(RowIdx, ClmIdx).TextStyleId.HasValue Then
                                                If SrcIds.Contains(TblEnt.Cells.Item(RowIdx, ClmIdx).TextStyleId.Value) Then
                                                    TblEnt.Cells.Item(RowIdx, ClmIdx).TextStyleId = TarId
                                                End If
                                            End If
                                        Next
                                    Next
                                End Using
                            Case Else
                                If CmpLst.Contains(ObjEnt.GetType.Name) Then
                                    ' The remaining listed types are handled late-bound:
                                    ' CallByName reads and writes their TextStyleId property by
                                    ' name.
                                    Dim tempTxtStyleId As ObjectId = CallByName(ObjEnt, "TextStyleId", vbGet)
                                    If SrcIds.Contains(tempTxtStyleId) Then CallByName(ObjEnt, "TextStyleId", vbSet, TarId)
                                End If
                        End Select
                    End Using
                Next
            Next
            Fndflg = True
            ' Relock layers
            If LckLay.Count > 0 Then
                ' Each layer is looked up by the name recorded earlier and locked again before the
                ' commit, so the saved drawing keeps its lock states.
                For Each lay As String In LckLay
                    Using acLyrTbl As LayerTable = DatBas.LayerTableId.GetObject(OpenMode.ForRead)
                        CType(Trnsaction.GetObject(acLyrTbl(lay), OpenMode.ForWrite), LayerTableRecord).IsLocked = True
                    End Using
                Next
                Fndflg = True
            End If
            If PurSty.Checked Then
                ' AllIds keeps every source id, because Purge removes from SrcIds those ids that
                ' are still referenced and leaves only the ones that can be erased.
                Dim AllIds As New List(Of ObjectId)(SrcIds.Cast(Of ObjectId))
                DatBas.Purge(SrcIds)
                For Each TxtStyId As ObjectId In SrcIds
                    Dim TxtStyObj As TextStyleTableRecord = Trnsaction.GetObject(TxtStyId, OpenMode.ForWrite)
                    ' Only the ids left by Purge are erased. Example: with sources A and B, and B
                    ' still used by something not rewritten above, Purge leaves {A}, A is erased,
                    ' and B is listed in the message below.
                    TxtStyObj.Erase()
                Next
                ' The sources of this drawing that Purge kept are reported as not purged. The
                ' selection stays for later drawings in the run.
                Dim StrLst As String = ""
                For Each TxtStyId As ObjectId In AllIds
                    If Not SrcIds.Contains(TxtStyId) Then StrLst = StrLst & vbNewLine & CType(Trnsaction.GetObject(TxtStyId, OpenMode.ForRead), TextStyleTableRecord).Name
                Next
                If StrLst <> "" Then
                    Dim StrMsg As String = "Unable to purge these styles:" & vbNewLine & StrLst
                    MsgBox(StrMsg, MsgBoxStyle.Information, Text)
                End If
                Fndflg = True
            End If
            Trnsaction.Commit()
            ' For a file, the drawing is saved to a temporary file next to it, which then replaces
            ' the original.
            If Fndflg AndAlso IsValid(DwgFil) Then
                Dim BakFil As Integer = 1
                ' The original modification time is captured before saving and written back at the
                ' end, so the file's date stays as it was.
                Dim FilDat As Date = IO.Directory.GetLastWriteTime(DwgFil)
                If BakFil Then
                    Dim BksNam As String = IO.Path.ChangeExtension(DwgFil, ".bak")
                    ' Any earlier .bak is deleted first because File.Copy without overwrite throws
                    ' on an existing file; the copy is the drawing as it was on disk before this
                    ' run.
                    IO.File.Delete(BksNam)
                    IO.File.Copy(DwgFil, BksNam)
                End If
                DatBas.RetainOriginalThumbnailBitmap = True
                Dim SavNam As String = IO.Path.GetDirectoryName(DwgFil) & "\" & IO.Path.GetFileNameWithoutExtension(DwgFil) & ".tmp"
                ' CloseInput(True) loads everything still on disk into memory and releases the
                ' source file, which the delete below needs.
                DatBas.CloseInput(True)
                ' The drawing is saved in the current DWG version, so a file in an older format
                ' comes back in that version.
                DatBas.SaveAs(SavNam, DwgVersion.Current)
                IO.File.Delete(DwgFil)
                IO.File.Move(SavNam, DwgFil)
                IO.Directory.SetLastWriteTime(DwgFil, FilDat)
            End If
        End Using

    End Sub
    ''' <summary>
    ''' The file list and the picker can be used only in multi-drawing mode.
    ''' </summary>
    Private Sub PrcOptionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles PrcSng.CheckedChanged, PrcMul.CheckedChanged
        FilLst.Enabled = PrcMul.Checked
        FilSel.Enabled = PrcMul.Checked
    End Sub
End Class
