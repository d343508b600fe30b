' Turns raster image definitions in the active drawing into block definitions built from coloured
' unit squares, then replaces each placed image of those definitions with a reference to the new
' block. The load handler lists image definitions whose source file extension is in
' GenImage.ImageExtensions, and restores the tolerance and method choices from the registry.
' Accept does all the work in one transaction. It reuses or creates a tagged anonymous unit-square
' block, rebuilds each chosen block from the bitmap's pixels, swaps every matching image for a
' scaled and rotated block reference, and finally erases the image definition.
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports Teigha.Colors
Imports Bricscad.ApplicationServices
Imports BDocMg = Bricscad.ApplicationServices.Application
Imports DotNetSupp

Public Class ImgBindMul

    ''' <summary>
    ''' Used as the registry key for the saved settings and as the help topic.
    ''' </summary>
    Dim ObjKey As String = "ImgBndMul"
    ''' <summary>
    ''' Written into the Comments of the anonymous unit-square block, so later runs can find and
    ''' reuse that block instead of adding another one.
    ''' </summary>
    Const SolSig As String = "ZalvaVio ImageBind Pixel"

    Private Sub Accept_Click(sender As Object, e As EventArgs) Handles Accept.Click
        If DefLst.SelectedItems.Count > 0 Then
            Dim CurDb As Database = BDocMg.DocumentManager.MdiActiveDocument.Database
            Using AcTrans As Transaction = CurDb.TransactionManager.StartTransaction
                Dim BlkTbl As BlockTable = CType(AcTrans.GetObject(CurDb.BlockTableId, OpenMode.ForWrite), BlockTable)
                Dim ImgDicId As ObjectId = RasterImageDef.GetImageDictionary(CurDb)
                Dim ImgDic As DBDictionary = CType(AcTrans.GetObject(ImgDicId, OpenMode.ForRead), DBDictionary)
                ' The text is converted implicitly to Byte, and the list only offers 0 to 128.
                Dim TolVal As Byte = ColTol.Text
                Dim SolId As ObjectId = ObjectId.Null
                ' Searches for the unit-square block left by an earlier run, identified by being
                ' anonymous and carrying the signature comment.
                For Each btrid As ObjectId In BlkTbl
                    Dim btr As BlockTableRecord = AcTrans.GetObject(btrid, OpenMode.ForRead)
                    If btr.IsAnonymous AndAlso btr.Comments = SolSig Then
                        SolId = btr.ObjectId
                        Exit For
                    End If
                Next
                If SolId = ObjectId.Null Then
                    Using blocks As New BlockTableRecord
                        blocks.Name = "*U"
                        blocks.Comments = SolSig
                        BlkTbl.Add(blocks)
                        AcTrans.AddNewlyCreatedDBObject(blocks, True)
                        SolId = blocks.ObjectId
                        ' The square spans (0,0) to (1,-1), growing right and down from its
                        ' insertion point, the same way image rows grow downward.
                        Dim sol As New Solid(New Point3d(0, 0, 0), New Point3d(1, 0, 0), New Point3d(0, -1, 0), New Point3d(1, -1, 0))
                        ' Colour index 0 is ByBlock, so each reference's own RGB colour shows
                        ' through the shared square.
                        sol.Color = Teigha.Colors.Color.FromColorIndex(ColorMethod.ByAci, 0)
                        blocks.AppendEntity(sol)
                        AcTrans.AddNewlyCreatedDBObject(sol, True)
                    End Using
                End If
                ProgressInit(ActEdt, "Processing:", DefLst.SelectedItems.Count)
                For Each bName As String In DefLst.SelectedItems
                    Dim ToBP As BlockTableRecord = Nothing
                    ' An existing block of this name is emptied and reused, so references to it
                    ' elsewhere pick up the new contents. Otherwise a new block is added.
                    If BlkTbl.Has(bName) Then
                        ToBP = AcTrans.GetObject(BlkTbl(bName), OpenMode.ForWrite)
                        For Each bId As ObjectId In ToBP
                            ' Opened with openErased set to True, so an entity already erased does
                            ' not fail the open.
                            CType(AcTrans.GetObject(bId, OpenMode.ForWrite, True), Entity).Erase()
                        Next
                    Else
                        ToBP = New BlockTableRecord
                        ToBP.Name = bName
                        BlkTbl.Add(ToBP)
                        AcTrans.AddNewlyCreatedDBObject(ToBP, True)
                    End If
                    Dim IsSelIFile As String = ""
                    Dim IsSelIId As ObjectId = ObjectId.Null
                    Dim IsSelIDef As RasterImageDef = Nothing
                    ' The image dictionary is keyed by definition name, so the definition whose
                    ' key equals the block name is the source image.
                    For Each idr As DictionaryEntry In ImgDic
                        If idr.Key.ToString = bName Then
                            IsSelIDef = AcTrans.GetObject(idr.Value, OpenMode.ForWrite)
                            IsSelIFile = IsSelIDef.ActiveFileName
                            IsSelIId = IsSelIDef.ObjectId
                            Exit For
                        End If
                    Next
                    EchoString(ActEdt, "DS> Processing [" & bName & "] ...", False)
                    Dim Bmp As Bitmap = DotNetSupp.GenImage.LoadByStream(IsSelIFile)
                    ' Pixels are placed at y = -row, so with a 100-pixel-high image the content
                    ' spans y = 0 down to y = -100. Setting the origin at (0,-100) makes the
                    ' bottom-left corner the base point.
                    ToBP.Origin = New Point3d(0, 0 - Bmp.Height, 0)
                    For iy As Integer = 0 To Bmp.Height - 1
                        For ix As Integer = 0 To Bmp.Width - 1
                            ' Fully transparent pixels are turned white so the white test below
                            ' skips them.
                            If Bmp.GetPixel(ix, iy).A = 0 Then Bmp.SetPixel(ix, iy, System.Drawing.Color.White)
                        Next
                    Next
                    For iy As Integer = 0 To Bmp.Height - 1
                        For ix As Integer = 0 To Bmp.Width - 1
                            Dim cClr As System.Drawing.Color = Bmp.GetPixel(ix, iy)
                            ' Pixels that GenColor.IsSimilar judges close to white at the chosen
                            ' tolerance are left out entirely. Runs are then grown by exact colour
                            ' equality, not by tolerance.
                            If Not GenColor.IsSimilar(cClr, System.Drawing.Color.White, TolVal) Then
                                Dim cx As Integer = 1
                                Dim cy As Integer = 1
                                If OptMth.SelectedIndex = 0 Then
                                    ' Along X
                                    If ix < Bmp.Width - 1 Then
                                        ' Extends a run along the row. Pixels it takes over are
                                        ' painted white so later passes of the loop skip them. For
                                        ' example, if columns 3 to 6 hold the same colour, cx
                                        ' becomes 4.
                                        If Bmp.GetPixel(ix + 1, iy) = cClr Then
                                            For s As Integer = ix + 1 To Bmp.Width - 1
                                                If Bmp.GetPixel(s, iy) = cClr Then
                                                    Bmp.SetPixel(s, iy, System.Drawing.Color.White)
                                                    cx += 1
                                                Else
                                                    Exit For
                                                End If
                                            Next
                                        End If
                                    End If
                                    ' Along Y
                                    If cx > 1 Then
                                        ' A rectangle grows downward only when the run is wider
                                        ' than one pixel. Each lower row must match across all cx
                                        ' columns, and a row matched only in part ends the growth.
                                        If iy < Bmp.Height - 1 Then
                                            For l As Integer = iy + 1 To Bmp.Height - 1
                                                Dim t As Integer = 0
                                                For u As Integer = ix To ix + cx - 1
                                                    If Bmp.GetPixel(u, l) = cClr Then
                                                        t += 1
                                                    Else
                                                        Exit For
                                                    End If
                                                Next
                                                ' Example: with cx = 4, if the next two rows match
                                                ' fully and the third matches only 2 pixels, cy ends
                                                ' at 3 and the third row stays untouched.
                                                If Not t = cx Then Exit For
                                                For v As Integer = ix To ix + cx - 1
                                                    Bmp.SetPixel(v, l, System.Drawing.Color.White)
                                                Next
                                                cy += 1
                                            Next
                                        End If
                                    End If
                                End If
                                ' Method 0 places merged rectangles and method 1 places one
                                ' reference per pixel; both reuse the shared unit square.
                                If OptMth.SelectedIndex < 2 Then
                                    ' The insertion point is the pixel's top-left corner, so
                                    ' scaling the unit square by cx and cy covers exactly the
                                    ' merged rectangle.
                                    Dim ClrIns As Point3d = New Point3d(ix, 0 - iy, 0)
                                    Using bref As New BlockReference(ClrIns, SolId)
                                        bref.Color = Teigha.Colors.Color.FromRgb(cClr.R, cClr.G, cClr.B)
                                        bref.ScaleFactors = New Scale3d(cx, cy, 1)
                                        ToBP.AppendEntity(bref)
                                        AcTrans.AddNewlyCreatedDBObject(bref, True)
                                    End Using
                                Else
                                    ' Any other method draws a separate solid for each pixel, with
                                    ' no merging and no shared block.
                                    Dim sol As New Solid(New Point3d(ix + 0, (0 - iy) + 0, 0), New Point3d(ix + 1, (0 - iy) + 0, 0), New Point3d(ix + 0, (0 - iy) - 1, 0), New Point3d(ix + 1, (0 - iy) - 1, 0))
                                    sol.Color = Teigha.Colors.Color.FromRgb(cClr.R, cClr.G, cClr.B)
                                    ToBP.AppendEntity(sol)
                                    AcTrans.AddNewlyCreatedDBObject(sol, True)
                                End If
                            End If
                        Next
                    Next
                    ' Every block, layouts included, is searched for placed images of this definition. Each one is
                    ' replaced by the new block at the same point, on the same layer and in the
                    ' same colour.
                    For Each btrid As ObjectId In BlkTbl
                        Dim btr As BlockTableRecord = AcTrans.GetObject(btrid, OpenMode.ForWrite)
                        ' The block being rebuilt is skipped; every other block, layouts included,
                        ' is searched.
                        If btr.ObjectId <> ToBP.ObjectId Then
                            For Each BtRctEnt As ObjectId In btr
                                Dim ent As Entity = AcTrans.GetObject(BtRctEnt, OpenMode.ForRead)
                                ' Entities are matched by runtime type name before being cast to
                                ' RasterImage.
                                If ent.GetType.Name = "RasterImage" Then
                                    Dim RstIEnt As RasterImage = ent
                                    If IsSelIId = RstIEnt.ImageDefId Then
                                        Dim IsrtPnt As Point3d = RstIEnt.Orientation.Origin
                                        Dim URadius As Double = RstIEnt.Orientation.Xaxis.Length
                                        Dim VRadius As Double = RstIEnt.Orientation.Yaxis.Length
                                        ' The angle is measured from world X to the image's U axis
                                        ' about Z, so rotated images keep their orientation.
                                        Dim Rotation As Double = New Vector3d(1, 0, 0).GetAngleTo(RstIEnt.Orientation.Xaxis, Vector3d.ZAxis)
                                        ' The scale is the image's world size divided by its pixel
                                        ' count. An image 200 units wide from a 400-pixel bitmap
                                        ' gives an X scale of 0.5, so the block covers the same
                                        ' extent.
                                        Dim Urot As Double = URadius / Bmp.Width
                                        Dim Vrot As Double = VRadius / Bmp.Height
                                        Using bref As New BlockReference(IsrtPnt, BlkTbl(bName))
                                            bref.SetDatabaseDefaults(CurDb)
                                            bref.ScaleFactors = New Scale3d(Urot, Vrot, 1)
                                            bref.Layer = RstIEnt.Layer
                                            bref.Color = RstIEnt.Color
                                            bref.Rotation = Rotation
                                            btr.AppendEntity(bref)
                                            AcTrans.AddNewlyCreatedDBObject(bref, True)
                                        End Using
                                        ' The entity was opened for read during the scan, so it
                                        ' must be upgraded before it can be erased.
                                        RstIEnt.UpgradeOpen()
                                        RstIEnt.Erase()
                                    End If
                                End If
                            Next
                        End If
                    Next
                    ' The definition is erased only after all its placed images have been replaced
                    ' within this transaction.
                    IsSelIDef.Erase()
                    Bmp.Dispose()
                    ToBP.Dispose()
                    ProgressBump(ActEdt)
                    EchoString(ActEdt, "DS> Processing [" & bName & "] ... Done.", True)
                Next
                ProgressStop(ActEdt)
                EchoString(ActEdt, "DS> Committing Transaction ... ", False)
                ' Lets pending messages run so the echoed text appears before a long commit.
                DotNetSupp.GenSystem.DoEvents()
                AcTrans.Commit()
                EchoString(ActEdt, "DS> Committing Transaction ... Done.", True)
                DotNetSupp.GenSystem.DoEvents()
            End Using
            ' The form closes only after the commit succeeds; if there is no selection, it stays
            ' open with a warning.
            Close()
        Else
            MsgBox("Nothing To Do", MsgBoxStyle.Exclamation, Text)
        End If
    End Sub

    Private Sub Cancel_Click(sender As Object, e As EventArgs) Handles Cancel.Click
        Close()
    End Sub

    Private Sub DefAll_Click(sender As Object, e As EventArgs) Handles DefAll.Click
        GenForms.SelectAll(DefLst)
    End Sub

    Private Sub DefClr_Click(sender As Object, e As EventArgs) Handles DefClr.Click
        GenForms.SelectNone(DefLst)
    End Sub

    Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles Me.Load
        If ActEdt.DarkTheme Then GenForms.SetDark(Me, AppUseBlu)
        Dim ImgFiles As List(Of String) = GenImage.ImageExtensions
        Dim CurDb As Database = BDocMg.DocumentManager.MdiActiveDocument.Database
        Using AcTrans As Transaction = CurDb.TransactionManager.StartTransaction
            Dim ImgDicId As ObjectId = RasterImageDef.GetImageDictionary(CurDb)
            If Not ImgDicId.IsNull Then
                Dim ImgDic As DBDictionary = CType(AcTrans.GetObject(ImgDicId, OpenMode.ForRead), DBDictionary)
                If ImgDic.Count > 0 Then
                    For Each idr As DictionaryEntry In ImgDic
                        ' The source file's extension is stripped of its dot and uppercased before
                        ' being compared with the supported image types.
                        Dim bSPath As String = IO.Path.GetExtension(CType(AcTrans.GetObject(idr.Value, OpenMode.ForRead), RasterImageDef).SourceFileName).Replace(".", "").ToUpper
                        If ImgFiles.Contains(bSPath) Then DefLst.Items.Add(idr.Key.ToString)
                    Next
                End If
            End If
        End Using
        ' Offers tolerance values 0 to 128, matching the Byte conversion made in Accept.
        For i As Integer = 0 To 128 : ColTol.Items.Add(i) : Next
        ColTol.Text = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "ColTol", "0")
        ' Restores the last used method index, defaulting to 0, which is merging.
        OptMth.SelectedIndex = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "OptMth", 0)
        If DefLst.Items.Count > 0 Then
            ' All definitions start selected, and Accept is enabled only when at least one
            ' convertible definition exists.
            DefAll_Click(Nothing, Nothing)
            Accept.Enabled = True
        End If
    End Sub

    Private Sub ShoHlp_Click(sender As Object, e As EventArgs) Handles ShoHlp.Click
        ' Opens help under the same key used for the registry settings.
        ShowHelp(ActEdt, ObjKey)
    End Sub

End Class
