' Builds PDFs from image files, from the frames of a multipage TIFF, or from marked pages of the
' PDFs listed in the tree, and writes marked pages of one listed PDF out as DWG drawings, rendered
' images, embedded images, single-page PDFs or text files. It also searches page text and keeps
' the viewer's zoom, layout and rotation controls in step. The TopNod tree is the shared state:
' each file node carries the file name without extension in Name and its folder in Tag, and each
' child page node's position is used as the zero-based page index. A page node's ImageKey holds
' its state: "PagAdd" marks it for the next batch, "PagCog" shows it is being processed, "PagStd"
' is idle and "PagFnd" is a search hit. Batch operations show a wait cursor, advance ProBar as a
' percentage, and call GenSystem.DoEvents so icon and cursor changes repaint during long loops.
Imports System.Drawing.Imaging
Imports DotNetSupp
Imports O2S.Components.PDF4NET.Graphics.Shapes
Imports O2S.Components.PDFView4NET
Imports O2S.Components.PDFView4NET.Text
Partial Public Class PdfManager
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each chosen image becomes one new page, drawn to fill the page while keeping its aspect
    ''' ratio. The output path is chosen only after the images are picked, and cancelling either
    ''' dialog does nothing.
    ''' </summary>
    Private Sub AssembleImg()
        Dim Dlg As New OpenFileDialog
        With Dlg
            .Filter = "All Supported Formats|*.bmp;*.emf;*.gif;*.ico;*.jpg;*.png;*.tif;*.wmf|Windows Bitmap (*.bmp)|*.bmp|Enhanced Metafile (*.emf)|*.emf|CompuServe Gif (*.gif)|*.gif|Windows Icon (*.ico)|*.ico|Joint Photographic Experts Group (*.jpg)|*.jpg|Portable Network Graphics (*.png)|*.png|Tagged Image File (*.tif)|*.tif|Windows Metafile (*.wmf)|*.wmf"
            .Title = "Select Image Files"
            .Multiselect = True
            If .ShowDialog() = DialogResult.OK Then
                Dim Sfd As New SaveFileDialog
                Sfd.Filter = "Portable Document File (*.pdf)|*.pdf"
                Sfd.Title = "Designate Output File"
                If Sfd.ShowDialog() = DialogResult.OK Then
                    ' The wait cursor is set and DoEvents is called before the loop so the cursor
                    ' change is painted before the work blocks the UI thread.
                    Cursor = Cursors.WaitCursor : GenSystem.DoEvents()
                    Dim k As Short = 0
                    Dim Dst As String = Sfd.FileName
                    Using ImgFil As New O2S.Components.PDF4NET.PDFDocument()
                        For Each fn As String In .FileNames
                            Using img As New Bitmap(fn)
                                With ImgFil
                                    Dim PdfPag As O2S.Components.PDF4NET.PDFPage = .AddPage()
                                    PdfPag.Canvas.DrawImage(fn, 0, 0, PdfPag.Width, PdfPag.Height,
                                           0, PDFKeepAspectRatio.Both, 1, PDFImageCompression.[Default])
                                End With
                            End Using
                            ' Progress is the share of files done, scaled to 0 to 100. For
                            ' example, after 3 of 4 files it is 3 / 4 * 100 = 75.
                            k += 1S : ProBar.Value = k / .FileNames.Length * 100
                        Next
                        ' A file is written only when at least one page was added. The existing
                        ' target is deleted first so that Save writes a fresh file, and
                        ' File.Delete does nothing when the file does not exist.
                        If ImgFil.Pages.Count > 0 Then
                            IO.File.Delete(Dst) : ImgFil.Save(Dst)
                            ' The new file is then shown by selecting the last top-level node,
                            ' which is taken to be the one FileAdd just appended, and by building
                            ' and expanding its page nodes.
                            If FileAdd(Dst) Then
                                PdfTre.SelectedNode = TopNod.Nodes(TopNod.Nodes.Count - 1)
                                ExpandPages(PdfTre.SelectedNode)
                                PdfTre.SelectedNode.ExpandAll()
                            End If
                        Else
                            MsgBox("No Pages Added", MsgBoxStyle.Exclamation, Me.Text)
                        End If
                    End Using
                    Cursor = Cursors.Default : GenSystem.DoEvents()
                End If
            End If
        End With
    End Sub
    ''' <summary>
    ''' Copies every page marked "PagAdd" in any listed file into one new PDF, in tree order: file
    ''' by file, then page by page. Files whose page nodes have not been built are skipped, but they
    ''' still count toward progress.
    ''' </summary>
    Private Sub AssemblePdf()
        Dim Dlg As New SaveFileDialog
        With Dlg
            .Filter = "Portable Document File (*.pdf)|*.pdf"
            .Title = "Designate Output File"
            If .ShowDialog() = DialogResult.OK Then
                Cursor = Cursors.WaitCursor : GenSystem.DoEvents()
                Dim k As Short = 0
                Dim Dst As String = .FileName
                Using DstDoc As New O2S.Components.PDF4NET.PDFDocument()
                    DstDoc.SerialNumber = My.Resources.PdfNetSer
                    For Each dir As TreeNode In TopNod.Nodes
                        If dir.Nodes.Count > 0 Then
                            Dim FilNam As String = dir.Name
                            ' The source path is rebuilt from the node's Tag folder and Name, for
                            ' example a Tag of C:\Docs and a Name of Plan give C:\Docs\Plan.pdf.
                            Dim PdfSrc As O2S.Components.PDF4NET.PDFFile.PDFFile = O2S.Components.PDF4NET.PDFFile.PDFFile.FromFile(CStr(dir.Tag) & "\" & FilNam & ".pdf")
                            ' Try/Finally closes the source file even if extracting a page throws,
                            ' so the next file is not left blocked by an open handle.
                            Try
                            For Each PagNod As TreeNode In dir.Nodes
                                ' A marked page switches to the busy icon while it is copied, then
                                ' back to the standard icon, so after the run it is no longer
                                ' marked.
                                If PagNod.ImageKey = "PagAdd" Then
                                    PagNod.ImageKey = "PagCog"
                                    GenSystem.DoEvents()
                                    ' The node's Index is passed as the zero-based page number, so
                                    ' page nodes must stay in the same order as the pages in the
                                    ' file.
                                    DstDoc.Pages.Add(DirectCast(PdfSrc.ExtractPage(PagNod.Index), O2S.Components.PDF4NET.PDFPage))
                                    PagNod.ImageKey = "PagStd"
                                    PagNod.SelectedImageKey = "PagStd"
                                    GenSystem.DoEvents()
                                End If
                            Next
                            Finally
                            PdfSrc.Dispose()
                            End Try
                        End If
                        k += 1S : ProBar.Value = k / TopNod.Nodes.Count * 100
                    Next
                    If DstDoc.Pages.Count > 0 Then
                        IO.File.Delete(Dst) : DstDoc.Save(Dst)
                        If FileAdd(Dst) Then
                            PdfTre.SelectedNode = TopNod.Nodes(TopNod.Nodes.Count - 1)
                            ExpandPages(PdfTre.SelectedNode)
                            PdfTre.SelectedNode.ExpandAll()
                        End If
                    Else
                        MsgBox("No Pages Added", MsgBoxStyle.Exclamation, Me.Text)
                    End If
                End Using
                Cursor = Cursors.Default : GenSystem.DoEvents()
            End If
        End With
    End Sub
    ''' <summary>
    ''' Each frame of the chosen TIFF becomes one PDF page, scaled to fit the page while keeping its
    ''' aspect ratio.
    ''' </summary>
    Private Sub AssembleTif()
        Dim Dlg As New OpenFileDialog
        With Dlg
            .Filter = "MultiPage Tagged Image File (*.tif)|*.tif"
            .Title = "Select MultiPage TIFF"
            If .ShowDialog() = DialogResult.OK Then
                Dim Sfd As New SaveFileDialog
                Sfd.Filter = "Portable Document File (*.pdf)|*.pdf"
                Sfd.Title = "Designate Output File"
                If Sfd.ShowDialog() = DialogResult.OK Then
                    Cursor = Cursors.WaitCursor : GenSystem.DoEvents()
                    Dim k As Short = 0
                    Dim Src As String = Dlg.FileName
                    Dim Dst As String = Sfd.FileName
                    Using ImgFil As New O2S.Components.PDF4NET.PDFDocument()
                        Using img As New Bitmap(Src)
                            With ImgFil
                                ' Only the first frame dimension the image reports is used to
                                ' count and address the frames, which for a TIFF are its pages.
                                Dim dems As New FrameDimension(img.FrameDimensionsList(0))
                                Dim pgCnt As Integer = img.GetFrameCount(dems)
                                For ifr = 0 To pgCnt - 1
                                    Dim PdfPag As O2S.Components.PDF4NET.PDFPage = .AddPage()
                                    PdfPag.Canvas.DrawImage(New PDFImage(img, ifr), 0, 0, PdfPag.Width, PdfPag.Height,
                                           0, PDFKeepAspectRatio.Both)
                                    ' Progress is the share of frames drawn, for example frame 5
                                    ' of 20 gives 25.
                                    k += 1S : ProBar.Value = k / pgCnt * 100
                                Next
                            End With
                            ' A TIFF that reports no frames gives no pages, so the message is
                            ' shown and no file is written.
                            If ImgFil.Pages.Count > 0 Then
                                IO.File.Delete(Dst) : ImgFil.Save(Dst)
                                If FileAdd(Dst) Then
                                    PdfTre.SelectedNode = TopNod.Nodes(TopNod.Nodes.Count - 1)
                                    ExpandPages(PdfTre.SelectedNode)
                                    PdfTre.SelectedNode.ExpandAll()
                                End If
                            Else
                                MsgBox("No Pages Added", MsgBoxStyle.Exclamation, Me.Text)
                            End If
                        End Using
                    End Using
                    Cursor = Cursors.Default : GenSystem.DoEvents()
                End If
            End If
        End With
    End Sub
    ''' <summary>
    ''' For each marked page, the shapes read from the PDF are drawn into the model space of a new
    ''' drawing database, the view is zoomed to their extents, and the drawing is saved next to the
    ''' source PDF.
    ''' </summary>
    Private Sub ExportDwg(ByVal PdfNod As TreeNode)
        Cursor = Cursors.WaitCursor : GenSystem.DoEvents()
        Dim k As Short = 0
        Dim FilNam As String = PdfNod.Name
        Dim FilDir As String = PdfNod.Tag
        Dim PdfDst As String = FilDir & "\" & FilNam & ".pdf"
        For Each PagNod As TreeNode In PdfNod.Nodes
            If PagNod.ImageKey = "PagAdd" Then
                PagNod.ImageKey = "PagCog"
                GenSystem.DoEvents()
                ' The PDF reader takes a one-based page number, so the node's zero-based Index is
                ' raised by one. PrcSpc is passed through as given.
                Dim DwgObjs As List(Of Object) = PdfReader.ReadFile(PdfDst, PagNod.Index + 1, PrcSpc)
                Using DwgFil As New Teigha.DatabaseServices.Database(True, True)
                    Dim DwgDst As String
                    With DwgFil
                        GenDrawObjs.DbDrawObjects(DwgFil, "Model", DwgObjs, "ZALSANOR_XDATA")
                        ' The output name pads the one-based page number to three digits, for
                        ' example Index 4 in Plan gives "Plan (005).dwg".
                        DwgDst = FilDir & "\" & FilNam & " (" & Format((PagNod.Index + 1), "000") & ").dwg"
                        GenDrawObjs.DbZoomExtents(DwgFil)
                        ' Any earlier export of the same page is deleted before SaveAs writes the
                        ' new one.
                        IO.File.Delete(DwgDst) : .SaveAs(DwgDst, Teigha.DatabaseServices.DwgVersion.AC1032)
                    End With
                End Using
                PagNod.ImageKey = "PagStd"
                PagNod.SelectedImageKey = "PagStd"
                GenSystem.DoEvents()
            End If
            ' Progress counts every page node, marked or not, so it reaches 100 at the end of the
            ' list.
            k += 1S : ProBar.Value = k / PdfNod.Nodes.Count * 100
        Next
        Cursor = Cursors.Default : GenSystem.DoEvents()
    End Sub
    ''' <summary>
    ''' Renders each marked page to a bitmap at resolution ImgRes and saves it in the format that
    ''' GenImage.FormatByExt picks for ImgFmt. The file extension is the lowercased ImgFmt, for
    ''' example "Plan (003).png".
    ''' </summary>
    Private Sub ExportImg(ByVal PdfNod As TreeNode)
        Cursor = Cursors.WaitCursor : GenSystem.DoEvents()
        Dim k As Short = 0
        Dim FilNam As String = PdfNod.Name
        Dim FilDir As String = PdfNod.Tag
        Dim PdfSrc As O2S.Components.PDFRender4NET.PDFFile = O2S.Components.PDFRender4NET.PDFFile.Open(FilDir & "\" & FilNam & ".pdf")
        Try
        PdfSrc.SerialNumber = My.Resources.PdfNetSer
        For Each PagNod As TreeNode In PdfNod.Nodes
            If PagNod.ImageKey = "PagAdd" Then
                PagNod.ImageKey = "PagCog"
                GenSystem.DoEvents()
                Dim ImgDst As String = FilDir & "\" & FilNam &
                                   " (" & Format((PagNod.Index + 1), "000") & ")." & ImgFmt.ToLower
                Using PagImg As Image = PdfSrc.GetPageImage(PagNod.Index, ImgRes)
                    PagImg.Save(ImgDst, GenImage.FormatByExt(ImgFmt))
                End Using
                PagNod.ImageKey = "PagStd"
                PagNod.SelectedImageKey = "PagStd"
                GenSystem.DoEvents()
            End If
            k += 1S : ProBar.Value = k / PdfNod.Nodes.Count * 100
        Next
        Finally
        ' The Finally block closes the rendered document even if a page fails to render or save.
        If PdfSrc IsNot Nothing Then PdfSrc.Dispose()
        End Try
        Cursor = Cursors.Default : GenSystem.DoEvents()
    End Sub
    ''' <summary>
    ''' Saves every image embedded in each marked page as its own file. The file name joins the
    ''' three-digit page number and the image's Tag, for example "Plan (002-…).jpg", so several
    ''' images from one page get distinct names.
    ''' </summary>
    Private Sub ExtractImg(ByVal PdfNod As TreeNode)
        Cursor = Cursors.WaitCursor : GenSystem.DoEvents()
        Dim k As Short = 0
        Dim FilNam As String = PdfNod.Name
        Dim FilDir As String = PdfNod.Tag
        Dim FilDst As String = FilDir & "\" & FilNam & ".pdf"
        Using PdfSrc As New O2S.Components.PDF4NET.PDFDocument(FilDst)
            PdfSrc.SerialNumber = My.Resources.PdfNetSer
            For Each PagNod As TreeNode In PdfNod.Nodes
                If PagNod.ImageKey = "PagAdd" Then
                    PagNod.ImageKey = "PagCog"
                    GenSystem.DoEvents()
                    ' The page object is cast to the imported-page type because only that type
                    ' offers ExtractImages. The cast depends on the document having been opened
                    ' from the existing file.
                    Dim ImgArr() As Bitmap = DirectCast(PdfSrc.Pages.Item(PagNod.Index), O2S.Components.PDF4NET.PDFFile.PDFImportedPage).ExtractImages()
                    For Each ImgTmp As Bitmap In ImgArr
                        Dim ImgDst As String = FilDir & "\" & FilNam
                        ' Slashes are stripped from the Tag because they would otherwise be read
                        ' as folder separators in the output path.
                        ImgDst &= " (" & Format((PagNod.Index + 1), "000") & "-" & ImgTmp.Tag.Replace("/", "") & ")"
                        ImgDst &= "." & ImgFmt.ToLower
                        ImgTmp.Save(ImgDst, GenImage.FormatByExt(ImgFmt))
                        ' Each extracted bitmap is disposed right after saving so that pages with
                        ' many images do not pile up undisposed bitmaps.
                        ImgTmp.Dispose()
                    Next
                    PagNod.ImageKey = "PagStd"
                    PagNod.SelectedImageKey = "PagStd"
                    GenSystem.DoEvents()
                End If
                k += 1S : ProBar.Value = k / PdfNod.Nodes.Count * 100
            Next
        End Using
        Cursor = Cursors.Default : GenSystem.DoEvents()
    End Sub
    ''' <summary>
    ''' Writes each marked page as a one-page PDF named with its three-digit page number, for
    ''' example "Plan (001).pdf".
    ''' </summary>
    Private Sub ExtractPag(ByVal PdfNod As TreeNode)
        Cursor = Cursors.WaitCursor : GenSystem.DoEvents()
        Dim k As Short = 0
        Dim FilNam As String
        Dim FilDir As String
        Dim FilDst As String
        FilNam = PdfNod.Name
        FilDir = PdfNod.Tag
        FilDst = FilDir & "\" & FilNam & ".pdf"
        ' The file is opened read-only with ReadWrite sharing, so it can be read even when another
        ' handle already has it open for writing.
        Using DocStrm As New IO.FileStream(FilDst, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite)
            Dim PdfFil As O2S.Components.PDF4NET.PDFFile.PDFFile = O2S.Components.PDF4NET.PDFFile.PDFFile.FromStream(DocStrm)
            For Each PagNod As TreeNode In PdfNod.Nodes
                If PagNod.ImageKey = "PagAdd" Then
                    PagNod.ImageKey = "PagCog"
                    GenSystem.DoEvents()
                    Using PdfDoc As New O2S.Components.PDF4NET.PDFDocument()
                        PdfDoc.SerialNumber = My.Resources.PdfNetSer
                        PdfDoc.Pages.Add(DirectCast(PdfFil.ExtractPage(PagNod.Index), O2S.Components.PDF4NET.PDFPage))
                        Dim PagDst As String
                        PagDst = FilDir & "\" & FilNam & " (" & Format((PagNod.Index + 1), "000") & ").pdf"
                        PdfDoc.Save(PagDst)
                    End Using
                    PagNod.ImageKey = "PagStd"
                    PagNod.SelectedImageKey = "PagStd"
                    k += 1S : ProBar.Value = k / PdfNod.Nodes.Count * 100
                    GenSystem.DoEvents()
                End If
            Next
            ' The PDF reader is disposed before the Using block closes the stream it reads from.
            PdfFil.Dispose()
        End Using
        Cursor = Cursors.Default : GenSystem.DoEvents()
    End Sub
    ''' <summary>
    ''' Writes the text of each marked page to "Name (NNN).txt", one text run per line. Each run is
    ''' trimmed, and only runs that GenStrings.IsValid accepts are written. A page with no text runs
    ''' produces no file.
    ''' </summary>
    Private Sub ExtractTxt(ByVal PdfNod As TreeNode)
        Cursor = Cursors.WaitCursor : GenSystem.DoEvents()
        Dim k As Short = 0
        Dim FilNam As String = PdfNod.Name
        Dim FilDir As String = PdfNod.Tag
        Dim FilDst As String = FilDir & "\" & FilNam & ".pdf"
        Using PdfVue As New O2S.Components.PDFView4NET.PDFDocument()
            PdfVue.Load(FilDst)
            For Each PagNod As TreeNode In PdfNod.Nodes
                If PagNod.ImageKey = "PagAdd" Then
                    PagNod.ImageKey = "PagCog"
                    GenSystem.DoEvents()
                    Dim PdfTxt As PDFTextRunCollection = PdfVue.Pages(PagNod.Index).ExtractTextRuns()
                    If PdfTxt.Count > 0 Then
                        Dim TxtDst As String = FilDir & "\" & FilNam & " (" & Format((PagNod.Index + 1), "000") & ").txt"
                        Using TxtFil As New IO.StreamWriter(TxtDst)
                            For Each txt As PDFTextRun In PdfTxt
                                If GenStrings.IsValid(txt.Text.Trim) Then TxtFil.WriteLine(txt.Text.Trim)
                            Next
                            TxtFil.Close()
                        End Using
                    End If
                    PagNod.ImageKey = "PagStd"
                    PagNod.SelectedImageKey = "PagStd"
                    GenSystem.DoEvents()
                End If
                k += 1S : ProBar.Value = k / PdfNod.Nodes.Count * 100
            Next
        End Using
        Cursor = Cursors.Default : GenSystem.DoEvents()
    End Sub
    ''' <summary>
    ''' Builds page nodes for any file that has none yet, expands every file, and resets each
    ''' page-type node to the standard icon. It also clears SrcWrd, so no search term remains
    ''' recorded.
    ''' </summary>
    Private Sub PagesClearAll()
        For Each dir As TreeNode In TopNod.Nodes
            If dir.Nodes.Count = 0 Then ExpandPages(dir)
            dir.ExpandAll()
            For Each nod As TreeNode In dir.Nodes
                ' Only nodes whose key begins with "Pag" are touched, so other kinds of child node
                ' keep their icons.
                If nod.ImageKey.StartsWith("Pag") Then
                    nod.ImageKey = "PagStd"
                    nod.SelectedImageKey = "PagStd"
                End If
            Next
        Next
        SrcWrd = ""
    End Sub
    ''' <summary>
    ''' Marks every page of every file for the next batch, first building page nodes for files that
    ''' have none yet.
    ''' </summary>
    Private Sub PagesSelectAll()
        For Each dir As TreeNode In TopNod.Nodes
            If dir.Nodes.Count = 0 Then ExpandPages(dir)
            dir.ExpandAll()
            For Each nod As TreeNode In dir.Nodes
                If nod.ImageKey.StartsWith("Pag") Then
                    nod.ImageKey = "PagAdd"
                    nod.SelectedImageKey = "PagAdd"
                End If
            Next
        Next
    End Sub
    ''' <summary>
    ''' Asks for a search fragment, clears all marks, then marks each page whose text contains the
    ''' fragment with "PagFnd". The search is case-sensitive and uses ordinal string matching, and
    ''' runs are tested untrimmed. A cancelled or rejected input does nothing.
    ''' </summary>
    Private Sub SearchText()
        Dim Srch As String = InputBox("Enter a string fragment to search for.", "Search Files")
        If GenStrings.IsValid(Srch) Then
            Cursor = Cursors.WaitCursor : GenSystem.DoEvents()
            ' Clearing first also builds every file's page nodes, so the loop below covers all
            ' pages and not only the expanded ones.
            PagesClearAll()
            Dim k As Short = 0
            For Each dir As TreeNode In TopNod.Nodes
                Dim FilNam As String = dir.Name
                Dim FilDir As String = dir.Tag
                Dim FilDst As String = FilDir & "\" & FilNam & ".pdf"
                Using PdfVue As New O2S.Components.PDFView4NET.PDFDocument()
                    PdfVue.Load(FilDst)
                    For Each nod As TreeNode In dir.Nodes
                        nod.ImageKey = "PagCog" : GenSystem.DoEvents()
                        Dim FndTxt As Boolean = False
                        Dim PdfTxt As PDFTextRunCollection = PdfVue.Pages(nod.Index).ExtractTextRuns()
                        If PdfTxt.Count > 0 Then
                            For Each txt As PDFTextRun In PdfTxt
                                If GenStrings.IsValid(txt.Text.Trim) AndAlso txt.Text.Contains(Srch) Then
                                    ' The first matching run decides the page, so the remaining
                                    ' runs on that page are not checked.
                                    FndTxt = True : Exit For
                                End If
                            Next
                        End If
                        If FndTxt Then
                            nod.ImageKey = "PagFnd" : nod.SelectedImageKey = "PagFnd"
                        Else
                            nod.ImageKey = "PagStd" : nod.SelectedImageKey = "PagStd"
                        End If
                        GenSystem.DoEvents()
                    Next
                End Using
                k += 1S : ProBar.Value = k / TopNod.Nodes.Count * 100
            Next
            ' The term is kept in SrcWrd only after all files have been searched.
            SrcWrd = Srch
            Cursor = Cursors.Default : GenSystem.DoEvents()
        End If
    End Sub
    ''' <summary>
    ''' Applies the chosen angle to the viewer's current page and then refits the page to the
    ''' visible area. IsInit suppresses this while the control is being filled, and any text other
    ''' than the four listed angles leaves the rotation unchanged but still refits.
    ''' </summary>
    Private Sub RotAng_SelectedIndexChanged(sender As Object, e As EventArgs) Handles RotAng.SelectedIndexChanged
        If IsInit = False Then
            Cursor = Cursors.WaitCursor : GenSystem.DoEvents()
            Dim rot As String = RotAng.Text
            Select Case rot
                Case "0" : VueWin.Document.Pages(VueWin.PageNumber).Rotation = PDFPageRotation.Rotate0
                Case "90" : VueWin.Document.Pages(VueWin.PageNumber).Rotation = PDFPageRotation.Rotate90
                Case "180" : VueWin.Document.Pages(VueWin.PageNumber).Rotation = PDFPageRotation.Rotate180
                Case "270" : VueWin.Document.Pages(VueWin.PageNumber).Rotation = PDFPageRotation.Rotate270
            End Select
            VueWin.ZoomMode = PDFZoomMode.FitVisible
            Cursor = Cursors.Default : GenSystem.DoEvents()
        End If
    End Sub
    Private Sub VueWin_PageDisplayLayoutChanged(sender As Object, e As EventArgs) Handles VueWin.PageDisplayLayoutChanged
        ' Each menu check mirrors the viewer's layout, so at most one is checked, and none is
        ' checked for a layout not listed here.
        ZomSng.Checked = VueWin.PageDisplayLayout = PDFPageDisplayLayout.SinglePage
        ZomOne.Checked = VueWin.PageDisplayLayout = PDFPageDisplayLayout.OneColumn
        ZomTwo.Checked = VueWin.PageDisplayLayout = PDFPageDisplayLayout.TwoColumnLeft
    End Sub
    Private Sub VueWin_ZoomModeChanged(sender As Object, e As EventArgs) Handles VueWin.ZoomModeChanged
        ' Keeps the fit-mode checks matching the viewer's zoom mode, whether the change came from
        ' these menus or from the viewer itself.
        ZomWid.Checked = VueWin.ZoomMode = PDFZoomMode.FitWidth
        ZomHgt.Checked = VueWin.ZoomMode = PDFZoomMode.FitHeight
        ZomVis.Checked = VueWin.ZoomMode = PDFZoomMode.FitVisible
    End Sub
    Private Sub ZomPer_Click(sender As Object, e As EventArgs) Handles ZomPer.Click
        If GenStrings.IsValid(ZomPer.Text) Then
            ' Text that is not a number, such as "100%", is ignored.
            Dim ZomVal As Single
            ' A parsed number goes straight to the viewer's Zoom property.
            If Single.TryParse(ZomPer.Text, ZomVal) Then VueWin.Zoom = ZomVal
        End If
    End Sub
    Private Sub ZomInn_Click(sender As Object, e As EventArgs) Handles ZomInn.Click
        ' Only switches the viewer's mouse mode, and the zooming happens on later clicks inside
        ' the viewer.
        VueWin.WorkMode = UserInteractiveWorkMode.ZoomIn
    End Sub
    Private Sub ZomOut_Click(sender As Object, e As EventArgs) Handles ZomOut.Click
        ' Like zoom-in, this only changes the mouse mode, and later clicks in the viewer zoom out.
        VueWin.WorkMode = UserInteractiveWorkMode.ZoomOut
    End Sub
    ''' <summary>
    ''' Sets marquee mode, where dragging a rectangle in the viewer zooms to it. This method has no
    ''' Handles clause, so it runs only if a handler is attached to it elsewhere.
    ''' </summary>
    Private Sub ZomDyn_Click(sender As Object, e As EventArgs)
        VueWin.WorkMode = UserInteractiveWorkMode.ZoomMarquee
    End Sub
End Class
