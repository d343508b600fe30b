' Turns a raster image into a drawing block in which each non-white pixel, or each merged
' rectangle of identical pixels, becomes a coloured filled square. The image comes from a file or
' the clipboard into WrkBmp, which is also the picture box's image. ViewPrep checks its size and
' lays out the view before Accept is enabled. Accept_Click builds everything in one transaction:
' it reuses or creates a hidden anonymous unit-square block tagged with SolSig, then fills a new
' named block with scaled references to it or with plain solids. Tolerance, insert toggle and
' method are kept in the registry between sessions.
Imports Teigha.Geometry
Imports Teigha.DatabaseServices
Imports Teigha.Colors
Imports b = Bricscad.ApplicationServices
Imports System.IO
Imports DotNetSupp

Public Class ImgBindSng
    ''' <summary>
    ''' Stored in the Comments of the anonymous unit-square block, so later runs find that block and
    ''' reuse it instead of creating another.
    ''' </summary>
    Private Const SolSig As String = "ZalvaVio ImageBind Pixel"

    ''' <summary>
    ''' The same object as PicBox.Image, so disposing the picture box image also releases this
    ''' bitmap. Nothing means no image is loaded, and then Accept and TbrInf do nothing.
    ''' </summary>
    Dim WrkBmp As Bitmap = Nothing
    Dim CurPos As New Point(0, 0)

    ''' <summary>
    ''' Used both as the registry sub-key for saved settings and as the help topic.
    ''' </summary>
    Dim ObjKey As String = "ImgBndBlk"

    ''' <summary>
    ''' Kept in step with BlkFld and InsTog so code holding the form can read the chosen block name
    ''' and insert choice.
    ''' </summary>
    Public BlkNam As String = ""
    Public InsBlk As Boolean = False

    Private Sub Accept_Click(sender As Object, e As EventArgs) _
    Handles Accept.Click
        If WrkBmp IsNot Nothing Then
            Dim Quit As Boolean = False
            Dim curDoc As b.Document = b.Application.DocumentManager.MdiActiveDocument
            Dim curDb As Database = curDoc.Database
            Using curTrx As Transaction = curDb.TransactionManager.StartTransaction
                Dim blkTbl As BlockTable = curTrx.GetObject(curDb.BlockTableId, OpenMode.ForWrite)
                ' An existing name stops the build, but the transaction below is still committed
                ' with no changes, and the form stays open because Quit remains False.
                If blkTbl.Has(BlkFld.Text) Then
                    MsgBox("Block Name Already Exists!")
                Else
                    Dim anonId As ObjectId = ObjectId.Null
                    For Each tblId As ObjectId In blkTbl
                        Dim blkTblRcd As BlockTableRecord = curTrx.GetObject(tblId, OpenMode.ForRead)
                        If blkTblRcd.IsAnonymous AndAlso blkTblRcd.Comments = SolSig Then
                            anonId = blkTblRcd.ObjectId
                            Exit For
                        End If
                    Next
                    ' The unit square spans (0,0) to (1,-1), so an insertion at (x,-y) covers
                    ' pixel (x,y), and X/Y scales stretch it right and down.
                    If anonId = ObjectId.Null Then
                        Using blkTblRcd As New BlockTableRecord
                            blkTblRcd.Name = "*U"
                            blkTblRcd.Comments = SolSig
                            blkTbl.Add(blkTblRcd)
                            curTrx.AddNewlyCreatedDBObject(blkTblRcd, True)

                            anonId = blkTblRcd.ObjectId

                            Dim solDef As Solid = New Solid(New Point3d(0, 0, 0), New Point3d(1, 0, 0), New Point3d(0, -1, 0), New Point3d(1, -1, 0))
                            ' Colour index 0 is ByBlock, so each reference's own RGB colour is
                            ' what shows.
                            solDef.Color = Teigha.Colors.Color.FromColorIndex(ColorMethod.ByAci, 0)
                            blkTblRcd.AppendEntity(solDef)
                            curTrx.AddNewlyCreatedDBObject(solDef, True)
                        End Using
                    End If

                    Dim StrTim As DateTime = Now()
                    Dim SolCnt As UInteger = 0
                    Dim TolCol As Byte = ColTol.Text

                    Using btrDef As New BlockTableRecord
                        btrDef.Name = BlkFld.Text
                        blkTbl.Add(btrDef)
                        curTrx.AddNewlyCreatedDBObject(btrDef, True)

                        ProgressInit(ActEdt, "Building Block: ", WrkBmp.Height)

                        ' Works on a copy so that whitening transparent and merged pixels leaves
                        ' the displayed image untouched.
                        Using curBmp As New Bitmap(WrkBmp)

                        For y As Integer = 0 To curBmp.Height - 1
                            For x As Integer = 0 To curBmp.Width - 1
                                ' Fully transparent pixels are treated as background before any
                                ' tolerance test.
                                If curBmp.GetPixel(x, y).A = 0 Then curBmp.SetPixel(x, y, System.Drawing.Color.White)
                            Next
                        Next

                        For y As Integer = 0 To curBmp.Height - 1
                            For x As Integer = 0 To curBmp.Width - 1
                                Dim curPxl As System.Drawing.Color = curBmp.GetPixel(x, y)
                                ' Only the starting pixel is tested against white with tolerance;
                                ' the merging below uses exact colour equality.
                                If Not GenColor.IsSimilar(curPxl, System.Drawing.Color.White, TolCol) Then
                                    Dim wid As Integer = 1
                                    Dim hgt As Integer = 1

                                    ' Method 0 merges greedily: hgt counts the horizontal run of
                                    ' identical pixels and wid the rows below that repeat the
                                    ' whole run. Merged pixels are whitened so later loop steps
                                    ' skip them. Example: red at x=2..4 on rows 5 and 6 but not
                                    ' row 7 gives hgt=3, wid=2 and one reference at (2,-5) scaled
                                    ' 3 by 2.
                                    If OptMth.SelectedIndex = 0 Then
                                        If x < curBmp.Width - 1 AndAlso
                                        curBmp.GetPixel(x + 1, y) = curPxl Then
                                            For i As Integer = x + 1 To curBmp.Width - 1
                                                If Not curBmp.GetPixel(i, y) = curPxl Then
                                                    Exit For
                                                Else
                                                    curBmp.SetPixel(i, y, System.Drawing.Color.White)
                                                    hgt += 1
                                                End If
                                            Next
                                        End If

                                        If hgt > 1 AndAlso
                                        y < curBmp.Height - 1 Then
                                            For j As Integer = y + 1 To curBmp.Height - 1
                                                ' stripok counts the matching leading pixels of this
                                                ' row; the row joins the rectangle only if all hgt
                                                ' match, otherwise merging stops.
                                                Dim stripok As Integer = 0
                                                For i As Integer = x To x + hgt - 1
                                                    If Not curBmp.GetPixel(i, j) = curPxl Then
                                                        Exit For
                                                    Else
                                                        stripok += 1
                                                    End If
                                                Next
                                                If Not stripok = hgt Then Exit For
                                                For i As Integer = x To x + hgt - 1
                                                    curBmp.SetPixel(i, j, System.Drawing.Color.White)
                                                Next
                                                wid += 1
                                            Next
                                        End If
                                    End If

                                    ' Methods 0 and 1 insert references to the unit square, with
                                    ' method 1 always at scale 1; higher indices draw a separate
                                    ' solid per pixel.
                                    If Not OptMth.SelectedIndex > 1 Then
                                        Dim blkIns As New Point3d(x, -y, 0)
                                        Using blkRef As New BlockReference(blkIns, anonId)
                                            blkRef.Color = Teigha.Colors.Color.FromRgb(curPxl.R, curPxl.G, curPxl.B)
                                            ' X scale is the horizontal run held in hgt and Y
                                            ' scale the row count held in wid, matching the
                                            ' square's rightward and downward extent.
                                            blkRef.ScaleFactors = New Scale3d(hgt, wid, 1)
                                            btrDef.AppendEntity(blkRef)
                                            curTrx.AddNewlyCreatedDBObject(blkRef, True)
                                            SolCnt += 1
                                        End Using
                                    Else
                                        Dim solDef As Solid = New Solid(
                                        New Point3d(x + 0, -y + 0, 0),
                                        New Point3d(x + 1, -y + 0, 0),
                                        New Point3d(x + 0, -y - 1, 0),
                                        New Point3d(x + 1, -y - 1, 0))
                                        solDef.Color = Teigha.Colors.Color.FromRgb(curPxl.R, curPxl.G, curPxl.B)
                                        btrDef.AppendEntity(solDef)
                                        curTrx.AddNewlyCreatedDBObject(solDef, True)
                                        SolCnt += 1
                                    End If
                                End If
                            Next
                            ' Progress advances once per image row, matching the Height passed to
                            ' ProgressInit.
                            ProgressBump(ActEdt)
                        Next
                        End Using
                        ProgressStop(ActEdt)
                        ' Set only after a build, so the form closes only once the commit has run.
                        Quit = True
                    End Using

                    Dim EndTim As DateTime = Now()
                    Dim TotTim As TimeSpan = EndTim.Subtract(StrTim)

                    Dim ReTxt As String = "Block Complete: " & SolCnt.ToString & " Objects in " & TotTim.TotalSeconds.ToString("0.00") & " Seconds " & vbLf

                    b.Application.DocumentManager.MdiActiveDocument.Editor.WriteMessage(ReTxt)
                End If

                ' The commit runs in either branch; DoEvents lets the echoed status appear before
                ' and after what can be a long commit.
                EchoString(ActEdt, "DS> Committing Transaction ... ", False)
                GenSystem.DoEvents()
                curTrx.Commit()
                EchoString(ActEdt, "DS> Committing Transaction ... Done.", True)
                GenSystem.DoEvents()
            End Using
            If Quit Then Close()
        End If
    End Sub

    Private Sub BlkFld_TextChanged(sender As Object, e As EventArgs) _
    Handles BlkFld.TextChanged
        BlkNam = BlkFld.Text
    End Sub

    Private Sub ImgOpn_Click(sender As Object, e As EventArgs) _
    Handles ImgOpn.Click
        Using OpfDlg As New OpenFileDialog
            OpfDlg.Filter = GenImage.ImageFilters()
            OpfDlg.Title = "Select Image File"
            If OpfDlg.ShowDialog = Windows.Forms.DialogResult.OK Then ViewLoad(OpfDlg.FileName)
        End Using
    End Sub

    Private Sub ImgPst_Click(sender As Object, e As EventArgs) _
    Handles ImgPst.Click
        ViewClip()
    End Sub

    Private Sub InsTog_Click(sender As Object, e As EventArgs) _
    Handles InsTog.Click
        ' Keeps InsBlk in step with the toggle's state.
        InsBlk = InsTog.Checked
    End Sub

    Private Sub MainForm_FormClosing(sender As Object, e As FormClosingEventArgs) _
    Handles Me.FormClosing
        ' Saved on every close, including a cancel, and read back in MainForm_Load.
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "ColTol", Me.ColTol.Text)
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "InsTog", Me.InsTog.Checked)
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "OptMth", Me.OptMth.SelectedIndex)
    End Sub

    ' The image goes with the form, not at its closing: under Mono the form closes before OK's Click runs.
    Private Sub MainForm_Disposed(sender As Object, e As EventArgs) _
    Handles Me.Disposed
        If WrkBmp IsNot Nothing Then WrkBmp.Dispose()
    End Sub

    Private Sub MainForm_Load(sender As Object, e As EventArgs) _
    Handles Me.Load
        If DarkTheme(ActEdt) Then GenForms.SetDark(Me, AppSupport.AppUseBlu)
        PicBox.Width = 0
        PicBox.Height = 0
        ' Tolerance choices run from 0 to 128 and are converted to Byte where used.
        For i As Integer = 0 To 128
            ColTol.Items.Add(i)
        Next
        ' Defaults are tolerance 0, insert on and method 0 when nothing is saved yet.
        ColTol.Text = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "ColTol", "0")
        InsTog.Checked = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "InsTog", True)
        OptMth.SelectedIndex = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "OptMth", 0)
        ' Makes InsBlk match the restored check state.
        InsTog_Click(Nothing, Nothing)
    End Sub

    Private Sub MainForm_Shown(sender As Object, e As EventArgs) _
    Handles Me.Shown
        ' Tries the clipboard first, so an image copied beforehand is ready without a file dialog.
        ViewClip()
    End Sub

    Private Sub ShoHlp_Click(sender As Object, e As EventArgs) _
    Handles ShoHlp.Click
        ShowHelp(ActEdt, ObjKey)
    End Sub

    ''' <summary>
    ''' Counts pixels not similar to white in WrkBmp itself, one per pixel, without the
    ''' transparent-to-white step or the merging used by Accept_Click.
    ''' </summary>
    Private Sub TbrInf_Click(sender As Object, e As EventArgs) _
    Handles TbrInf.Click
        If WrkBmp IsNot Nothing Then
            Dim solUsd As UInteger = 0
            Dim TolCol As Byte = ColTol.Text

            ProgressInit(ActEdt, "Evaluating: ", WrkBmp.Height)

            For y As Integer = 0 To WrkBmp.Height - 1
                For x As Integer = 0 To WrkBmp.Width - 1
                    Dim curPxl As System.Drawing.Color = WrkBmp.GetPixel(x, y)
                    If Not GenColor.IsSimilar(curPxl, System.Drawing.Color.White, TolCol) Then solUsd += 1
                Next
                ProgressBump(ActEdt)
            Next

            ProgressStop(ActEdt)

            Dim totSol As UInteger = WrkBmp.Width * WrkBmp.Height
            ' Example: 500 of 2000 pixels gives 25.0%.
            Dim pctSol As Single = CSng(solUsd) / CSng(totSol) * 100.0

            MsgBox(solUsd.ToString & " of " & totSol.ToString & " pixels would be created, or " & pctSol.ToString("0.0") & "%", MsgBoxStyle.Information, "Optimization")
        End If
    End Sub

    Private Sub ViewLoad(FilNam As String)
        Me.Cursor = Cursors.WaitCursor
        GenSystem.DoEvents()
        ' PicBox.Image is the previous WrkBmp, so this frees the old bitmap before it is replaced.
        If PicBox.Image IsNot Nothing Then
            PicBox.Image.Dispose()
            PicBox.Image = Nothing
        End If
        Try
            WrkBmp = GenImage.LoadByStream(FilNam)
        Catch
            Me.Cursor = Cursors.Default
            Throw
        End Try
        BlkFld.Text = Path.GetFileNameWithoutExtension(FilNam)
        PicBox.Image = WrkBmp
        ' ViewPrep's result is not used here; a declined large image leaves WrkBmp Nothing, which
        ' disables Accept below.
        ViewPrep()
        Me.Cursor = Cursors.Default
        GenSystem.DoEvents()
        Accept.Enabled = WrkBmp IsNot Nothing
    End Sub

    Private Sub ViewClip()
        If My.Computer.Clipboard.ContainsImage Then
            Me.Cursor = Cursors.WaitCursor
            GenSystem.DoEvents()
            If PicBox.Image IsNot Nothing Then
                PicBox.Image.Dispose()
                PicBox.Image = Nothing
            End If
            WrkBmp = My.Computer.Clipboard.GetImage
            ' Clipboard images have no file name, so a date-time key gives a default block name.
            BlkFld.Text = "CLIP" & GenDateTime.DateTimeKey(Nothing)
            PicBox.Image = WrkBmp
            Accept.Enabled = ViewPrep()
            Me.Cursor = Cursors.Default
            GenSystem.DoEvents()
        End If
    End Sub

    ''' <summary>
    ''' Returns False when the user declines a large image, after releasing it; otherwise shows the
    ''' size and fits the picture box to the panel.
    ''' </summary>
    Private Function ViewPrep() As Boolean
        Dim ReVal As Boolean = True

        ' 62500 pixels is 250 by 250; anything larger needs the user's confirmation.
        If WrkBmp.Width * WrkBmp.Height > 62500 Then
            If MsgBox("Large Image Detected!" & vbCrLf & vbCrLf &
             "Continuing could cause AutoCAD to hang," & vbCrLf &
             "possibly leading to drawing data loss!" & vbCrLf & vbCrLf &
             "It is recommended you process this file" & vbCrLf &
             "in a new session with an empty drawing." & vbCrLf & vbCrLf &
             "Do you want to continue?",
             vbYesNo, Text) = vbNo Then ReVal = False
        End If

        If ReVal Then
            DimLab.Text = WrkBmp.Width.ToString & "x" & WrkBmp.Height.ToString & "=" & Format((WrkBmp.Height * WrkBmp.Width))
            ' An image that fits the panel fills it without scrolling; a larger one keeps its
            ' natural size and the panel scrolls.
            If WrkBmp.Width <= PicPan.Width AndAlso WrkBmp.Height <= PicPan.Height Then
                PicBox.SizeMode = PictureBoxSizeMode.Normal
                PicBox.Dock = DockStyle.Fill
                PicPan.AutoScroll = False
            Else
                PicBox.Dock = DockStyle.None
                PicBox.SizeMode = PictureBoxSizeMode.AutoSize
                PicPan.AutoScroll = True
            End If
        Else
            ' On refusal the image is released and cleared so Accept and TbrInf do nothing until
            ' another image is loaded.
            PicBox.Image.Dispose()
            PicBox.Image = Nothing
            Accept.Enabled = False
            WrkBmp = Nothing
        End If

        Return ReVal
    End Function

End Class
