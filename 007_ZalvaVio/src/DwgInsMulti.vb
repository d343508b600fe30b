' Batch-inserts a list of files into the active drawing. DWG and DXF files come in as block
' references, while DGN, DWF, DWFX and PDF files are attached as underlays, each placed either in
' model space or in its own copy of a chosen layout. The user builds the file grid with
' PrcAdd_Click, can switch rows between spaces with SpcChg_Click, and can pick the base point with
' InsPik_Click. Accept_Click then does all the inserting inside one transaction. MainForm_Load
' reads the scale, rotation, array and zoom settings from the registry under ObjKey, and
' MainForm_FormClosing writes them back.
Imports System
Imports System.IO
Imports Bricscad.ApplicationServices
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports Teigha.Runtime
Imports System.Windows.Forms
Imports DotNetSupp

Public Class DwgInsMulti
    ''' <summary>
    ''' Serves as the registry subkey for the saved settings and as the help topic key passed to
    ''' ShowHelp.
    ''' </summary>
    Private ObjKey As String = "DwgInsMul"

    ''' <summary>
    ''' Works through every grid row inside a single transaction that is committed only after the
    ''' loop, so an exception on any row disposes the transaction uncommitted and none of the rows
    ''' are kept.
    ''' </summary>
    Private Sub Accept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Accept.Click
        If PrcGrd.RowCount > 0 Then
            Dim dblIdx As Integer = 0
            Dim intSkp As Integer = 0
            ' This is the running insertion point. It starts at the typed coordinates and is moved
            ' after each model-space row when array placement is on.
            Dim insPnt As New GenTypeDef.PointXYZ With {.X = CDbl(InsHor.Text), .Y = CDbl(InsVer.Text)}
            SupExtEditor.ProgressInit(SupExtEditor.ActEdt(), "Processing: ", PrcGrd.RowCount)

            ' The Z scale is the average of the X and Y scales, so 2 and 4 give a Z scale of 3.
            Dim insScl As Double = (CDbl(SclHor.Text) + CDbl(SclVer.Text)) * 0.5
            Dim actDbs As Database = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database
            Using actTrn As Transaction = actDbs.TransactionManager.StartTransaction
                Dim actDct As DBDictionary = actTrn.GetObject(actDbs.NamedObjectsDictionaryId, OpenMode.ForWrite)
                Dim actTbl As BlockTable = actTrn.GetObject(actDbs.BlockTableId, OpenMode.ForWrite)
                Dim actLyo As LayoutManager = LayoutManager.Current
                ' Remembered because zooming to each new layout changes the current layout, and it
                ' is restored after the commit.
                Dim curLyt As String = actLyo.CurrentLayout

                For Rw As Integer = 0 To PrcGrd.RowCount - 1
                    ' The columns are read in the order PrcAdd_Click adds them: space, file name,
                    ' folder.
                    Dim insSpc As String = CStr(PrcGrd("AddSpc", Rw).Value)
                    Dim fleNam As String = CStr(PrcGrd("PrcFil", Rw).Value)
                    Dim fleFul As String = CStr(PrcGrd("PrcFol", Rw).Value) & "\" & fleNam
                    Dim fleNon As String = Path.GetFileNameWithoutExtension(fleFul)
                    ' The DXF import log goes beside the source file, so C:\a\plan.dxf logs to
                    ' C:\a\plan.log.
                    Dim fleLog As String = Path.ChangeExtension(fleFul, ".log")

                    Dim objId As ObjectId = ObjectId.Null
                    ' A Paper row copies the layout named in SrcLyo to a new layout named after
                    ' the file's base name, and the content goes into that layout's block table
                    ' record.
                    If insSpc = "Paper" Then
                        actLyo.CopyLayout(CType(SrcLyo, ToolStripControlHost).Text, fleNon)
                        Dim actId As ObjectId = actLyo.GetLayoutId(fleNon)
                        Dim newLyo As Teigha.DatabaseServices.Layout = CType(actTrn.GetObject(actId, OpenMode.ForRead), Teigha.DatabaseServices.Layout)
                        objId = newLyo.BlockTableRecordId
                    Else
                        objId = SymbolUtilityServices.GetBlockModelSpaceId(actDbs)
                    End If
                    Dim curSpc As BlockTableRecord = CType(actTrn.GetObject(objId, OpenMode.ForWrite), BlockTableRecord)

                    ' The extension is upper-cased, so the match ignores case. A file with any
                    ' other extension inserts nothing but still advances the progress bar and the
                    ' array position.
                    Select Case Path.GetExtension(fleFul).ToUpper
                        Case ".DWG", ".DXF"
                            ' The arguments mean no default drawing contents and no associated
                            ' document, since the database is only read and then merged.
                            Using insDbs As New Database(False, True)
                                If Path.GetExtension(fleFul).ToUpper = ".DWG" Then
                                    insDbs.ReadDwgFile(fleFul, IO.FileShare.Read, True, "")
                                ElseIf Path.GetExtension(fleFul).ToUpper = ".DXF" Then
                                    insDbs.DxfIn(fleFul, fleLog)
                                End If
                                ' Copies the side database into the active one as a new block
                                ' definition named after the file base name and returns that
                                ' block's id.
                                Dim insBlk As ObjectId = actDbs.Insert(fleNon, insDbs, False)
                                ' In paper space the block origin is moved to the lower-left
                                ' corner of the extents gathered from each entity's bounding box.
                                ' This makes the content's corner, rather than the source
                                ' drawing's origin, land on the insertion point.
                                If insSpc = "Paper" Then
                                    Dim srcRec As BlockTableRecord = CType(actTrn.GetObject(insBlk, OpenMode.ForWrite), BlockTableRecord)
                                    Dim srcExt As New DsExtents
                                    For Each srcId As ObjectId In srcRec
                                        srcExt.Apply(GenOther.ObjBoundingBoxX(actDbs, actTrn, srcId))
                                    Next
                                    srcRec.Origin = GenTypeDef.XYZ2P3D(srcExt.MinPnt)
                                End If

                                Dim insId As ObjectId = ObjectId.Null
                                Dim insPt As New Point3d(insPnt.X, insPnt.Y, 0.0)
                                ' The wrapper is disposed once the transaction owns the new
                                ' reference, so only its id is kept for the explode step below.
                                Using insRef As BlockReference = New BlockReference(insPt, insBlk)
                                    insRef.SetDatabaseDefaults(actDbs)
                                    insRef.ScaleFactors = New Scale3d(CDbl(SclHor.Text), CDbl(SclVer.Text), insScl)
                                    ' RotAng is entered in degrees and converted to the radians
                                    ' that the Rotation property expects.
                                    insRef.Rotation = Deg2Rad(CDbl(RotAng.Text))
                                    curSpc.AppendEntity(insRef)
                                    actTrn.AddNewlyCreatedDBObject(insRef, True)
                                    insId = insRef.ObjectId
                                End Using
                                ' Exploding copies the pieces into the same space and erases the
                                ' reference. The now-unused definition is renamed with a running
                                ' counter so later files can reuse their own names. Purge keeps
                                ' the id in the collection only if nothing else references the
                                ' block, and only then is the block erased.
                                If InsExp.Checked Then
                                    Dim insRef As BlockReference = CType(actTrn.GetObject(insId, OpenMode.ForWrite), BlockReference)
                                    insRef.ExplodeToOwnerSpace()
                                    insRef.Erase()
                                    Dim insRec As BlockTableRecord = CType(actTrn.GetObject(insBlk, OpenMode.ForWrite), BlockTableRecord)
                                    insRec.Name = "ERASED-" & CStr(dblIdx)
                                    Dim blkIdx As New ObjectIdCollection
                                    blkIdx.Add(insBlk)
                                    actDbs.Purge(blkIdx)
                                    If blkIdx.Count = 1 Then insRec.Erase()
                                    dblIdx += 1
                                End If
                            End Using

                        Case ".DGN"
                            ' Underlay definitions live in a per-type dictionary under the named
                            ' objects dictionary, which is created on first use. The definition is
                            ' keyed by the file's base name and the reference is placed at insPnt.
                            ' The scale and rotation fields are not applied to underlays.
                            Dim udlKey As String = UnderlayDefinition.GetDictionaryKey(GetType(DgnDefinition))
                            If Not actDct.Contains(udlKey) Then
                                Using newDct As New DBDictionary
                                    actDct.SetAt(udlKey, newDct)
                                    actTrn.AddNewlyCreatedDBObject(newDct, True)
                                End Using
                            End If
                            Dim udlDct As DBDictionary = CType(actTrn.GetObject(actDct.GetAt(udlKey), OpenMode.ForWrite), DBDictionary)
                            Dim imgDef As ObjectId = ObjectId.Null
                            Using imgTmp As New DgnDefinition
                                imgTmp.SourceFileName = fleFul
                                imgDef = udlDct.SetAt(Path.GetFileNameWithoutExtension(fleFul), imgTmp)
                                actTrn.AddNewlyCreatedDBObject(imgTmp, True)
                            End Using
                            Using imgTmp As New DgnReference
                                imgTmp.DefinitionId = imgDef
                                imgTmp.Position = GenTypeDef.XYZ2P3D(insPnt)
                                curSpc.AppendEntity(imgTmp)
                                actTrn.AddNewlyCreatedDBObject(imgTmp, True)
                            End Using

                        ' Same dictionary, definition and reference sequence as the DGN case,
                        ' using the DWF underlay types for both extensions.
                        Case ".DWF", ".DWFX"
                            Dim udlKey As String = UnderlayDefinition.GetDictionaryKey(GetType(DwfDefinition))
                            If Not actDct.Contains(udlKey) Then
                                Using newDct As New DBDictionary
                                    actDct.SetAt(udlKey, newDct)
                                    actTrn.AddNewlyCreatedDBObject(newDct, True)
                                End Using
                            End If
                            Dim udlDct As DBDictionary = CType(actTrn.GetObject(actDct.GetAt(udlKey), OpenMode.ForWrite), DBDictionary)
                            Dim imgDef As ObjectId = ObjectId.Null
                            Using imgTmp As New DwfDefinition
                                imgTmp.SourceFileName = fleFul
                                imgDef = udlDct.SetAt(Path.GetFileNameWithoutExtension(fleFul), imgTmp)
                                actTrn.AddNewlyCreatedDBObject(imgTmp, True)
                            End Using
                            Using imgTmp As New DwfReference
                                imgTmp.DefinitionId = imgDef
                                imgTmp.Position = GenTypeDef.XYZ2P3D(insPnt)
                                curSpc.AppendEntity(imgTmp)
                                actTrn.AddNewlyCreatedDBObject(imgTmp, True)
                            End Using

                        ' Same sequence again, using the PDF underlay types.
                        Case ".PDF"
                            Dim udlKey As String = UnderlayDefinition.GetDictionaryKey(GetType(PdfDefinition))
                            If Not actDct.Contains(udlKey) Then
                                Using newDct As New DBDictionary
                                    actDct.SetAt(udlKey, newDct)
                                    actTrn.AddNewlyCreatedDBObject(newDct, True)
                                End Using
                            End If
                            Dim udlDct As DBDictionary = CType(actTrn.GetObject(actDct.GetAt(udlKey), OpenMode.ForWrite), DBDictionary)
                            Dim imgDef As ObjectId = ObjectId.Null
                            Using imgTmp As New PdfDefinition
                                imgTmp.SourceFileName = fleFul
                                imgDef = udlDct.SetAt(Path.GetFileNameWithoutExtension(fleFul), imgTmp)
                                actTrn.AddNewlyCreatedDBObject(imgTmp, True)
                            End Using
                            Using imgTmp As New PdfReference
                                imgTmp.DefinitionId = imgDef
                                imgTmp.Position = GenTypeDef.XYZ2P3D(insPnt)
                                curSpc.AppendEntity(imgTmp)
                                actTrn.AddNewlyCreatedDBObject(imgTmp, True)
                            End Using
                    End Select

                    SupExtEditor.ProgressBump(SupExtEditor.ActEdt)
                    ' Paper rows never move insPnt. With zoom on, each new layout is made current
                    ' and zoomed as it is filled.
                    If insSpc = "Paper" Then
                        If ZomLyo.Checked Then
                            actLyo.CurrentLayout = fleNon
                            SupExtEditor.ZoomAll(SupExtEditor.ActEdt)
                        End If
                    ElseIf UseArr.Checked Then
                        intSkp += 1
                        If intSkp = CInt(ColCnt.Text) Then
                            insPnt.X = CDbl(InsHor.Text)
                            insPnt.Y += CDbl(RowHgt.Text)
                            intSkp = 0
                        Else
                            insPnt.X += CDbl(ColWid.Text)
                        End If
                    End If
                Next

                ' Commits before the original layout is restored, so the layouts created in the
                ' loop are saved even though the view switches back.
                actTrn.Commit()
                If actLyo.CurrentLayout <> curLyt Then actLyo.CurrentLayout = curLyt
            End Using
            SupExtEditor.ProgressStop(SupExtEditor.ActEdt)
            ' Closing raises FormClosing, which saves the current settings.
            Close()
        Else
            MsgBox("Nothing to Do!", MsgBoxStyle.Exclamation, Me.Text)
        End If
    End Sub

    Private Sub Cancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cancel.Click
        Close()
    End Sub

    ''' <summary>
    ''' The form is hidden so the user can pick in the drawing. The coordinates are filled in,
    ''' rounded to two decimals, only if the pick succeeds, and the form is shown again either way.
    ''' </summary>
    Private Sub InsPik_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles InsPik.Click
        Hide()
        Dim insPnt As New GenTypeDef.PointXYZ
        If AcdApp.PmtGetPoint("DS> Pick Insertion Point: ", New GenTypeDef.PointXYZ, insPnt, False, False) Then
            InsHor.Text = Format(insPnt.X, "0.00")
            InsVer.Text = Format(insPnt.Y, "0.00")
        End If
        Show()
    End Sub

    ''' <summary>
    ''' Saves everything except the insertion point, the source layout and the file list, which
    ''' start fresh each time the form opens.
    ''' </summary>
    Private Sub MainForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "SclHor", SclHor.Text)
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "SclVer", SclVer.Text)
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "RotAng", RotAng.Text)
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "InsExp", InsExp.Checked)
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "UseArr", UseArr.Checked)
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "ColWid", ColWid.Text)
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "ColCnt", ColCnt.Text)
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "RowHgt", RowHgt.Text)
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "ZomLyo", ZomLyo.Checked)
    End Sub

    ''' <summary>
    ''' Applies the dark theme when the editor uses one, then restores the saved settings, falling
    ''' back to the defaults given here on a first run.
    ''' </summary>
    Private Sub MainForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If SupExtEditor.DarkTheme(SupExtEditor.ActEdt) Then GenForms.SetDark(Me, AppSupport.AppUseBlu)

        SclHor.Text = CStr(GenRegistry.RegGetValue("ZalvaVio", ObjKey, "SclHor", "1.0"))
        SclVer.Text = CStr(GenRegistry.RegGetValue("ZalvaVio", ObjKey, "SclVer", "1.0"))
        RotAng.Text = CStr(GenRegistry.RegGetValue("ZalvaVio", ObjKey, "RotAng", "0.0"))
        InsExp.Checked = CBool(GenRegistry.RegGetValue("ZalvaVio", ObjKey, "InsExp", False))
        UseArr.Checked = CBool(GenRegistry.RegGetValue("ZalvaVio", ObjKey, "UseArr", False))
        ColWid.Text = CStr(GenRegistry.RegGetValue("ZalvaVio", ObjKey, "ColWid", "100.0"))
        ColCnt.Text = CStr(GenRegistry.RegGetValue("ZalvaVio", ObjKey, "ColCnt", "5"))
        RowHgt.Text = CStr(GenRegistry.RegGetValue("ZalvaVio", ObjKey, "RowHgt", "100.0"))
        ZomLyo.Checked = CBool(GenRegistry.RegGetValue("ZalvaVio", ObjKey, "ZomLyo", True))

        ' The layout list is read inside a transaction on the active database. SrcLyo is then set
        ' to "Model", so files added before a layout is chosen default to model space.
        Using actTrn As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
            SrcLyo.Items.AddRange(SupExtEditor.LayoutList(SupExtEditor.ActEdt).ToArray)
            actTrn.Commit()
        End Using
        SrcLyo.Text = "Model"
    End Sub

    ''' <summary>
    ''' Empties the file list so a new batch can be built.
    ''' </summary>
    Private Sub PrcNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PrcNew.Click
        PrcGrd.Rows.Clear()
    End Sub

    ''' <summary>
    ''' Opens a multi-select file dialog limited to the formats that Accept_Click handles. Each
    ''' chosen file becomes a row with its space, file name and folder.
    ''' </summary>
    Private Sub PrcAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PrcAdd.Click
        Dim fleLst As New OpenFileDialog With {.Filter = "All Supported Formats|*.dwg;*.dxf;*.dwf;*.dwfx;*.dgn;*.pdf|CAD Drawing Files (*.dwg)|*.dwg|Drawing Exchange Files (*.dxf)|*.dxf|Drawing Web Format (*.dwf)|*.dwf|Drawing WebX Format (*.dwfx)|*.dwfx|Microstation Design Files (*.dgn)|*.dgn|Portable Document Files (*.pdf)|*.pdf", .Title = "Select Files to Insert", .Multiselect = True}
        If fleLst.ShowDialog = DialogResult.OK Then
            For Each imgfil As String In fleLst.FileNames
                Dim filFol As String = Path.GetDirectoryName(imgfil)
                Dim filNam As String = Path.GetFileName(imgfil)
                ' Any source layout other than "Model" marks the row as Paper, and Accept_Click
                ' later copies that layout for it.
                Dim filSpc As String = CStr(IIf(SrcLyo.Text = "Model", "Model", "Paper"))
                PrcGrd.Rows.Add(filSpc, filNam, filFol)
            Next
        End If
    End Sub
    ''' <summary>
    ''' Opens help under the same key that names the registry settings.
    ''' </summary>
    Private Sub ShoHlp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ShoHlp.Click
        SupExtEditor.ShowHelp(SupExtEditor.ActEdt, ObjKey)
    End Sub

    ''' <summary>
    ''' One handler serves both buttons. It tells them apart by the sender's control name, which is
    ''' read late-bound, and it changes only the rows that are selected.
    ''' </summary>
    Private Sub SpcChg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SpcMdl.Click, SpcPap.Click
        Dim actSpc As String = ""
        Select Case sender.name
            Case "SpcMdl" : actSpc = "Model"
            Case "SpcPap" : actSpc = "Paper"
        End Select
        For Rw As Integer = 0 To PrcGrd.RowCount - 1
            If PrcGrd.Rows(Rw).Selected Then PrcGrd("AddSpc", Rw).Value = actSpc
        Next
    End Sub

    ''' <summary>
    ''' Keeps the array width, count and height inputs enabled only while array placement is on,
    ''' which matches Accept_Click using them only in that case.
    ''' </summary>
    Private Sub UseArr_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles UseArr.CheckedChanged
        ColLbl.Enabled = UseArr.Checked
        RowLbl.Enabled = UseArr.Checked
        WidLab.Enabled = UseArr.Checked
        ColWid.Enabled = UseArr.Checked
        CntLab.Enabled = UseArr.Checked
        ColCnt.Enabled = UseArr.Checked
        HgtLab.Enabled = UseArr.Checked
        RowHgt.Enabled = UseArr.Checked
    End Sub

End Class
