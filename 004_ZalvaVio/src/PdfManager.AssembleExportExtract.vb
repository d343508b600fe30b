' Turns loaded PDF files, shown as file nodes with child page nodes in a tree, into new PDFs,
' drawings, images and text, and assembles new PDFs from images or other PDFs. Each file node's
' Name is the file's base name and its Tag is its folder, so every method rebuilds the path as
' folder\name.pdf. Each page node's Index is its zero-based page number, and its ImageKey records
' state: PagStd is idle, PagAdd is selected, PagCog is being processed, PagFnd is a search hit.
' The export loops act only on PagAdd pages and reset them to PagStd, which clears the selection.
' Page nodes must exist first, from ExpandPages.
Option Strict Off
Option Explicit On
Imports DotNetSupp

Imports Autodesk.AutoCAD.DatabaseServices

Imports O2S.Components.PDF4NET
Imports O2S.Components.PDF4NET.Graphics.Shapes
Imports O2S.Components.PDFView4NET.Text

Partial Public Class PdfManager
    Inherits System.Windows.Forms.Form

    Private Sub Res200_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Res200.Click
        ' Sends the chosen resolution as a string; ResCheck decides what to do with it.
        ResCheck("200")
    End Sub

    Private Sub Res400_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Res400.Click
        ResCheck("400")
    End Sub

    Private Function FileAdd(ByVal AddNam As String) As Boolean
        ' IsInit stays True while the tree is being changed and is set back to False at the end,
        ' whether or not a node was added.
        IsInit = True
        FileAdd = False
        ' The test is on the name's ending only, in any case, so "a.PDF" passes and anything else
        ' returns False without touching the tree.
        If AddNam.ToUpper.EndsWith("PDF") Then
            Dim ActNam As String
            Dim ActDir As String
            ActDir = IO.Path.GetDirectoryName(AddNam)

            ActNam = IO.Path.GetFileNameWithoutExtension(AddNam)
            ' Nodes are keyed by base name without folder, so "C:\A\plan.pdf" and "C:\B\plan.pdf"
            ' clash and the second is refused with a message.
            If Not TopNod.Nodes.ContainsKey(ActNam) Then
                With TopNod.Nodes.Add(ActNam, ActNam, "FolCls", "FolCls")
                    .Tag = ActDir
                    .ToolTipText = AddNam
                End With
                ' True means a new node was appended as the last child of TopNod; the Assemble
                ' methods rely on this to find it at index Count - 1.
                FileAdd = True
            Else
                EchoString(ActEdt, "DS> File Named [" & ActNam & "] Already Loaded", True)
            End If
        End If
        TopNod.ExpandAll()
        IsInit = False
    End Function

    ''' <summary>
    ''' Adds one child per page without checking for existing children, so callers only call it on a
    ''' file node with no pages yet. Node order matches page order, so a node's Index is later used
    ''' as the zero-based page number.
    ''' </summary>
    Private Sub ExpandPages(ByVal PdfNod As TreeNode)
        ' Create Page Specific Nodes
        Dim PagNod As TreeNode
        Dim PagTxt As String
        Dim RefNam As String = PdfNod.Name
        Dim RefDir As String = PdfNod.Tag
        Dim RefFil As String = RefDir & "\" & RefNam & ".pdf"
        PdfTre.SuspendLayout()
        Using PdfObj As New PDFDocument(RefFil)
            For PagIdx As Int16 = 1 To PdfObj.Pages.Count
                ' Three-digit padding keeps page labels sorting in order, e.g. page 7 becomes
                ' "Page 007".
                PagTxt = "Page " & Format(PagIdx, "000")
                PagNod = PdfNod.Nodes.Add(PagTxt, PagTxt, "PagStd", "PagStd")
            Next
        End Using
        PdfTre.ResumeLayout()
    End Sub

    Private Sub AssembleImg()
        Dim OpnFd As New OpenFileDialog
        Dim SavFd As New SaveFileDialog
        With OpnFd
            .Filter = "All Supported Formats|*.bmp;*.emf;*.gif;*.ico;*.jpg;*.png;*.tif;*.wmf|Windows Bitmap (*.bmp)|*.bmp|Enhanced Metafile (*.emf)|*.emf|CompuServe Gif (*.gif)|*.gif|Windows Icon (*.ico)|*.ico|Joint Photographic Experts Group (*.jpg)|*.jpg|Portable Network Graphics (*.png)|*.png|Tagged Image File (*.tif)|*.tif|Windows Metafile (*.wmf)|*.wmf"
            .Title = "Select Image Files"
            .Multiselect = True
            If .ShowDialog <> System.Windows.Forms.DialogResult.OK Then Exit Sub
        End With
        With SavFd
            .Filter = "Portable Document File (*.pdf)|*.pdf"
            .Title = "Designate Output File"
            If .ShowDialog <> System.Windows.Forms.DialogResult.OK Then Exit Sub
        End With
        Cursor = Cursors.WaitCursor : DoEvents()
        Dim FilCnt As Int16 = 0
        Dim OutFil As String = SavFd.FileName
        ' Builds one new page per chosen image and stretches each image to fit the page while
        ' keeping its aspect ratio.
        Using PdfOut As New PDFDocument
            For Each ActFil As String In OpnFd.FileNames
                Using ImgBmp As New Bitmap(ActFil)
                    Dim PdfPag As PDFPage = PdfOut.AddPage
                    PdfPag.Canvas.DrawImage(ActFil, 0, 0, PdfPag.Width, PdfPag.Height, 0, PDFKeepAspectRatio.Fit, 1, PDFImageCompression.None)
                End Using
                FilCnt += 1
                ' With Option Strict Off the Double result is rounded into the Integer Value; 1 of
                ' 3 files gives 33.33, shown as 33.
                ProBar.Value = FilCnt / OpnFd.FileNames.Length * 100
            Next
            If PdfOut.Pages.Count > 0 Then
                ' Deleting first makes Save replace any existing output; File.Delete does nothing
                ' if the file is absent.
                IO.File.Delete(OutFil)
                PdfOut.Save(OutFil)
                ' The output is listed and expanded only if no file with the same base name is
                ' loaded already; otherwise it is saved but not shown.
                If FileAdd(OutFil) Then
                    PdfTre.SelectedNode = TopNod.Nodes(TopNod.Nodes.Count - 1)
                    ExpandPages(PdfTre.SelectedNode)
                    PdfTre.SelectedNode.ExpandAll()
                End If
            Else
                MsgBox("No Pages Added", MsgBoxStyle.Exclamation, Text)
            End If
        End Using
        Cursor = Cursors.Default : DoEvents()
    End Sub

    ''' <summary>
    ''' Copies every PagAdd page from every loaded file into one new PDF, going through files in
    ''' tree order and then pages in tree order.
    ''' </summary>
    Private Sub AssemblePdf()
        Dim SavFd As New SaveFileDialog
        With SavFd
            .Filter = "Portable Document File (*.pdf)|*.pdf"
            .Title = "Designate Output File"
            If .ShowDialog <> System.Windows.Forms.DialogResult.OK Then Exit Sub
        End With
        Cursor = Cursors.WaitCursor : DoEvents()
        Dim FilCnt As Int16 = 0
        Dim OutFil As String = SavFd.FileName
        Using PdfOut As New PDFDocument
            PdfOut.SerialNumber = My.Resources.PdfNetSer
            For Each ActNod As TreeNode In TopNod.Nodes
                ' Files whose pages were never expanded have no page nodes and are skipped, though
                ' they still count towards the progress bar.
                If ActNod.Nodes.Count > 0 Then
                    Dim AccNam As String = ActNod.Name
                    Dim AccDir As String = ActNod.Tag
                    Dim AccFil As String = AccDir & "\" & AccNam & ".pdf"
                    Dim PdfInp As PDFFile.PDFFile = PDFFile.PDFFile.FromFile(AccFil)
                    Try
                    For Each AccNod As TreeNode In ActNod.Nodes
                        If AccNod.ImageKey = "PagAdd" Then
                            AccNod.ImageKey = "PagCog"
                            DoEvents()
                            ' ExtractPage takes the zero-based node Index directly, with no +1.
                            PdfOut.Pages.Add(PdfInp.ExtractPage(AccNod.Index))
                            AccNod.ImageKey = "PagStd"
                            AccNod.SelectedImageKey = "PagStd"
                            DoEvents()
                        End If
                    Next
                    Finally
                    ' Finally releases the input file even if an extraction throws, before the
                    ' next file is opened.
                    PdfInp.Dispose()
                    End Try
                End If
                FilCnt += 1
                ProBar.Value = FilCnt / TopNod.Nodes.Count * 100
            Next
            If PdfOut.Pages.Count > 0 Then
                IO.File.Delete(OutFil)
                PdfOut.Save(OutFil)
                If FileAdd(OutFil) Then
                    PdfTre.SelectedNode = TopNod.Nodes(TopNod.Nodes.Count - 1)
                    ExpandPages(PdfTre.SelectedNode)
                    PdfTre.SelectedNode.ExpandAll()
                End If
            Else
                MsgBox("No Pages Added", MsgBoxStyle.Exclamation, Text)
            End If
        End Using
        Cursor = Cursors.Default : DoEvents()
    End Sub

    Private Sub AssembleTif()
        Dim OpnFd As New OpenFileDialog
        Dim SavFd As New SaveFileDialog
        With OpnFd
            .Filter = "MultiPage Tagged Image File (*.tif)|*.tif"
            .Title = "Select MultiPage TIFF"
            If .ShowDialog <> System.Windows.Forms.DialogResult.OK Then Exit Sub
        End With
        With SavFd
            .Filter = "Portable Document File (*.pdf)|*.pdf"
            .Title = "Designate Output File"
            If .ShowDialog <> System.Windows.Forms.DialogResult.OK Then Exit Sub
        End With
        Cursor = Cursors.WaitCursor : DoEvents()
        Dim FilCnt As Int16 = 0
        Dim InpFil As String = OpnFd.FileName
        Dim OutFil As String = SavFd.FileName
        Using PdfOut As New PDFDocument
            Using ImgObj As New Bitmap(InpFil)
                ' The first frame dimension of a multipage TIFF holds its pages; every frame
                ' becomes one PDF page.
                Dim FrmDim As New Imaging.FrameDimension(ImgObj.FrameDimensionsList(0))
                Dim FrmCnt As Integer = ImgObj.GetFrameCount(FrmDim)
                For FrmIdx As Integer = 0 To FrmCnt - 1
                    Dim PdfPag As PDFPage = PdfOut.AddPage
                    ' The last argument picks which TIFF frame is drawn, so frame 2 lands on the
                    ' third page.
                    PdfPag.Canvas.DrawImage(InpFil, 0, 0, PdfPag.Width, PdfPag.Height, 0, PDFKeepAspectRatio.Fit, 1, FrmIdx)
                    FilCnt += 1
                    ProBar.Value = FilCnt / FrmCnt * 100
                Next
                If PdfOut.Pages.Count > 0 Then
                    IO.File.Delete(OutFil)
                    PdfOut.Save(OutFil)
                    If FileAdd(OutFil) Then
                        PdfTre.SelectedNode = TopNod.Nodes(TopNod.Nodes.Count - 1)
                        ExpandPages(PdfTre.SelectedNode)
                        PdfTre.SelectedNode.ExpandAll()
                    End If
                Else
                    MsgBox("No Pages Added", MsgBoxStyle.Exclamation, Text)
                End If
            End Using
        End Using
        Cursor = Cursors.Default : DoEvents()
    End Sub

    ''' <summary>
    ''' Writes each PagAdd page out as its own drawing next to the PDF, e.g. page index 4 of "plan"
    ''' becomes "plan (005).dwg".
    ''' </summary>
    Private Sub ExportDwg(ByVal PdfNod As TreeNode)
        Cursor = Cursors.WaitCursor : DoEvents()
        Dim FilCnt As Int16 = 0
        Dim AccNam As String = PdfNod.Name
        Dim AccDir As String = PdfNod.Tag
        Dim AccFil As String = AccDir & "\" & AccNam & ".pdf"
        Dim MdbNam As String
        For Each PagNod As TreeNode In PdfNod.Nodes
            If PagNod.ImageKey = "PagAdd" Then
                PagNod.ImageKey = "PagCog"
                DoEvents()
                ' ReadFile takes a one-based page number, hence Index + 1, and returns the page's
                ' objects for DbDrawObjects to draw into model space.
                Dim PdfAll As List(Of Object) = PdfReader.ReadFile(AccFil, PagNod.Index + 1, PrcSpc)
                ' Creates a fresh drawing per page, so objects from different pages never mix.
                Using NewDwg As New Database(True, True)
                    DbDrawObjects(NewDwg, "Model", PdfAll, "DSMW_XDATA")
                    MdbNam = AccDir & "\" & AccNam & " (" & Format(PagNod.Index + 1, "000") & ")" & ".dwg"
                    ' Zooms to the extents before saving so the saved drawing opens on its
                    ' content.
                    DbZoomExtents(NewDwg)
                    IO.File.Delete(MdbNam)
                    ' An existing drawing of the same name is deleted first, then replaced.
                    NewDwg.SaveAs(MdbNam, DwgVersion.AC1024)
                End Using
                PagNod.ImageKey = "PagStd"
                PagNod.SelectedImageKey = "PagStd"
                DoEvents()
            End If
            FilCnt += 1
            ProBar.Value = FilCnt / PdfNod.Nodes.Count * 100
        Next
        Cursor = Cursors.Default : DoEvents()
    End Sub

    Private Sub ExportImg(ByVal PdfNod As TreeNode)
        Cursor = Cursors.WaitCursor : DoEvents()
        Dim FilCnt As Int16 = 0
        Dim AccNam As String = PdfNod.Name
        Dim AccDir As String = PdfNod.Tag
        Dim AccFil As String = AccDir & "\" & AccNam & ".pdf"
        ' The renderer opens the file once and stays open for all pages; Finally closes it even if
        ' a page fails to render or save.
        Dim PdfInp As O2S.Components.PDFRender4NET.PDFFile = O2S.Components.PDFRender4NET.PDFFile.Open(AccFil)
        Try
        PdfInp.SerialNumber = My.Resources.PdfNetSer
        For Each AccNod As TreeNode In PdfNod.Nodes
            If AccNod.ImageKey = "PagAdd" Then
                AccNod.ImageKey = "PagCog"
                DoEvents()
                ' The extension is ImgFmt in lower case and the encoder comes from
                ' FormatByExt(ImgFmt), so both must agree, e.g. "PNG" gives "plan (005).png".
                Dim OutFul As String = AccDir & "\" & AccNam & " (" & Format(AccNod.Index + 1, "000") & ")" & "." & ImgFmt.ToLower
                ' Renders the whole page at resolution ImgRes; the Using frees each bitmap before
                ' the next page.
                Using PagImg As Bitmap = PdfInp.GetPageImage(AccNod.Index, ImgRes)
                    PagImg.Save(OutFul, FormatByExt(ImgFmt))
                End Using
                AccNod.ImageKey = "PagStd"
                AccNod.SelectedImageKey = "PagStd"
                DoEvents()
            End If
            FilCnt += 1
            ProBar.Value = FilCnt / PdfNod.Nodes.Count * 100
        Next
        Finally
        If PdfInp IsNot Nothing Then PdfInp.Dispose()
        End Try
        Cursor = Cursors.Default : DoEvents()
    End Sub

    ''' <summary>
    ''' Saves the embedded images of each PagAdd page rather than rendering the page, so a page can
    ''' give zero or several files.
    ''' </summary>
    Private Sub ExtractImg(ByVal PdfNod As TreeNode)
        ' ONLY WORKS FOR MONO BITMAPS
        Cursor = Cursors.WaitCursor : DoEvents()
        Dim FilCnt As Int16 = 0
        Dim AccNam As String = PdfNod.Name
        Dim AccDir As String = PdfNod.Tag
        Dim AccFil As String = AccDir & "\" & AccNam & ".pdf"
        Using PdfInp As New PDFDocument(AccFil)
            PdfInp.SerialNumber = My.Resources.PdfNetSer
            For Each AccNod As TreeNode In PdfNod.Nodes
                If AccNod.ImageKey = "PagAdd" Then
                    AccNod.ImageKey = "PagCog"
                    DoEvents()
                    Dim ImgLst() As Bitmap
                    Dim PagImp As PDFFile.PDFImportedPage = PdfInp.Pages.Item(AccNod.Index)
                    ImgLst = PagImp.ExtractImages
                    Dim OutNam As String
                    For Each ActImg As Bitmap In ImgLst
                        OutNam = AccDir & "\" & AccNam _
                               & " (" & Format(AccNod.Index + 1, "000") & "-" _
                               & ActImg.Tag.Replace("/", "") _
                               & ")"
                        OutNam &= "." & ImgFmt.ToLower
                        ActImg.Save(OutNam, FormatByExt(ImgFmt))
                    Next
                    AccNod.ImageKey = "PagStd"
                    AccNod.SelectedImageKey = "PagStd"
                    DoEvents()
                End If
                FilCnt += 1
                ProBar.Value = FilCnt / PdfNod.Nodes.Count * 100
            Next
        End Using
        Cursor = Cursors.Default : DoEvents()
    End Sub

    Private Sub ExtractPag(ByVal PdfNod As TreeNode)
        Cursor = Cursors.WaitCursor : DoEvents()
        Dim FilCnt As Int16 = 0
        Dim AccNam As String = PdfNod.Name
        Dim AccDir As String = PdfNod.Tag
        Dim AccFil As String = AccDir & "\" & AccNam & ".pdf"
        ' FileShare.ReadWrite lets the file be read even if another handle, such as a viewer,
        ' still holds it open.
        Using PdfStr As New IO.FileStream(AccFil, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite)
            Dim PdfInp As PDFFile.PDFFile = PDFFile.PDFFile.FromStream(PdfStr)
            For Each AccNod As TreeNode In PdfNod.Nodes
                If AccNod.ImageKey = "PagAdd" Then
                    AccNod.ImageKey = "PagCog"
                    DoEvents()
                    ' Each selected page becomes its own single-page PDF, e.g. index 0 of "plan"
                    ' is saved as "plan (001).pdf".
                    Using PdfSav As New PDFDocument
                        PdfSav.SerialNumber = My.Resources.PdfNetSer
                        PdfSav.Pages.Add(PdfInp.ExtractPage(AccNod.Index))
                        Dim SavFil As String = AccDir & "\" & AccNam & " (" & Format(AccNod.Index + 1, "000") & ")" & ".pdf"
                        PdfSav.Save(SavFil)
                    End Using
                    AccNod.ImageKey = "PagStd"
                    AccNod.SelectedImageKey = "PagStd"
                    ' Progress here advances only for pages that were exported, still measured
                    ' against the file's total page count.
                    FilCnt += 1
                    ProBar.Value = FilCnt / PdfNod.Nodes.Count * 100
                    DoEvents()
                End If
            Next
            ' The parsed file is released before the stream under it is closed by the Using.
            PdfInp.Dispose()
        End Using
        Cursor = Cursors.Default : DoEvents()
    End Sub

    Private Sub ExtractTxt(ByVal PdfNod As TreeNode)
        ' WORKS FOR MULTI PAGE DOCUMENTS
        Cursor = Cursors.WaitCursor : DoEvents()
        Dim FilCnt As Int16 = 0
        Dim AccNam As String = PdfNod.Name
        Dim AccDir As String = PdfNod.Tag
        Dim AccFil As String = AccDir & "\" & AccNam & ".pdf"
        ' Uses the viewer library's document, whose pages give text runs.
        Using PdfObj As New O2S.Components.PDFView4NET.PDFDocument
            PdfObj.Load(AccFil)
            For Each AccNod As TreeNode In PdfNod.Nodes
                If AccNod.ImageKey = "PagAdd" Then
                    AccNod.ImageKey = "PagCog"
                    DoEvents()
                    Dim AccPag As O2S.Components.PDFView4NET.PDFPage = PdfObj.Pages.Item(AccNod.Index)
                    Dim RunLst As O2S.Components.PDFView4NET.Text.PDFTextRunCollection = AccPag.ExtractTextRuns()
                    ' A text file is created only when the page has at least one run, so pages
                    ' without text leave no .txt file.
                    If RunLst.Count > 0 Then
                        Dim OutTxt As String = AccDir & "\" & AccNam & " (" & Format(AccNod.Index + 1, "000") & ")" & ".txt"
                        Using OutStr As New IO.StreamWriter(OutTxt)
                            For Each AccRun As PDFTextRun In RunLst
                                ' Each run is trimmed and written on its own line, and runs that
                                ' fail IsValid after trimming are skipped.
                                If IsValid(AccRun.Text.Trim) Then
                                    OutStr.WriteLine(AccRun.Text.Trim)
                                End If
                            Next
                            OutStr.Close()
                        End Using
                    End If
                    AccNod.ImageKey = "PagStd"
                    AccNod.SelectedImageKey = "PagStd"
                    DoEvents()
                End If
                FilCnt += 1
                ProBar.Value = FilCnt / PdfNod.Nodes.Count * 100
            Next
        End Using
        Cursor = Cursors.Default : DoEvents()
    End Sub

    ''' <summary>
    ''' Page nodes are created first for files never expanded, so afterwards every file shows all
    ''' its pages.
    ''' </summary>
    Private Sub PagesClearAll()
        For Each FilNod As TreeNode In TopNod.Nodes
            If FilNod.Nodes.Count = 0 Then
                ExpandPages(FilNod)
            End If
            FilNod.ExpandAll()
            For Each PagNod As TreeNode In FilNod.Nodes
                ' Any Pag state, including PagAdd and PagFnd marks, goes back to PagStd.
                If PagNod.ImageKey.StartsWith("Pag") Then
                    PagNod.ImageKey = "PagStd"
                    PagNod.SelectedImageKey = "PagStd"
                End If
            Next
        Next
        ' Clearing SrcWrd keeps the stored search text in step with the removed PagFnd marks.
        SrcWrd = ""
    End Sub

    ''' <summary>
    ''' Same walk as PagesClearAll but marks every page PagAdd, so a following export or assemble
    ''' covers every page of every file.
    ''' </summary>
    Private Sub PagesSelectAll()
        For Each FilNod As TreeNode In TopNod.Nodes
            If FilNod.Nodes.Count = 0 Then
                ExpandPages(FilNod)
            End If
            FilNod.ExpandAll()
            For Each PagNod As TreeNode In FilNod.Nodes
                If PagNod.ImageKey.StartsWith("Pag") Then
                    PagNod.ImageKey = "PagAdd"
                    PagNod.SelectedImageKey = "PagAdd"
                End If
            Next
        Next
    End Sub

    Private Sub SearchText()
        ' THIS METHOD IS NOT VERY EFFICIENT AND IS SLOW
        Dim SrcTxt As String
        Dim UsrMsg As String
        UsrMsg = "Enter a string fragment to search for."
        SrcTxt = InputBox(UsrMsg, "Search Files")
        ' An empty answer or Cancel, which returns an empty string, is rejected by IsValid before
        ' any work starts.
        If Not IsValid(SrcTxt) Then Exit Sub
        Cursor = Cursors.WaitCursor : DoEvents()
        ' Resets every mark and expands every file first, so after the search a page is either
        ' PagFnd or PagStd and earlier selections are lost.
        PagesClearAll()
        Dim FilCnt As Int16 = 0
        For Each FilNod As TreeNode In TopNod.Nodes
            Dim AccNam As String = FilNod.Name
            Dim AccDir As String = FilNod.Tag
            Dim AccFil As String = AccDir & "\" & AccNam & ".pdf"
            Using PdfObj As New O2S.Components.PDFView4NET.PDFDocument
                PdfObj.Load(AccFil)
                For Each AccNod As TreeNode In FilNod.Nodes
                    ' Every page of every file is searched, not only selected pages, and shows
                    ' PagCog while its text is read.
                    AccNod.ImageKey = "PagCog"
                    DoEvents()
                    Dim SrcPrs As Boolean = False
                    Dim AccPag As O2S.Components.PDFView4NET.PDFPage
                    AccPag = PdfObj.Pages.Item(AccNod.Index)
                    Dim RunLst As O2S.Components.PDFView4NET.Text.PDFTextRunCollection
                    RunLst = AccPag.ExtractTextRuns()
                    If RunLst.Count > 0 Then
                        For Each AccRun As PDFTextRun In RunLst
                            If IsValid(AccRun.Text.Trim) Then
                                ' Contains is case-sensitive and matches within one run only; the
                                ' untrimmed run text is searched, and the loop stops at the first
                                ' hit.
                                If AccRun.Text.Contains(SrcTxt) Then
                                    SrcPrs = True
                                    Exit For
                                End If
                            End If
                        Next
                    End If
                    If SrcPrs Then
                        AccNod.ImageKey = "PagFnd"
                        AccNod.SelectedImageKey = "PagFnd"
                    Else
                        AccNod.ImageKey = "PagStd"
                        AccNod.SelectedImageKey = "PagStd"
                    End If
                    DoEvents()
                Next
            End Using
            FilCnt += 1
            ProBar.Value = FilCnt / TopNod.Nodes.Count * 100
        Next
        ' The search text is kept only once every file has been searched.
        SrcWrd = SrcTxt
        Cursor = Cursors.Default : DoEvents()
    End Sub
End Class
