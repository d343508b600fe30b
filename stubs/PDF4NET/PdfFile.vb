' Stand-in for the licensed PDF component that ZalvaVio names O2S.Components.PDF4NET (not to be
' had): an existing PDF file and its pages as imported pages, with only the members that ZalvaVio
' calls. PDFsharp 6.2.4 opens the file for importing, so a page can be added to another document;
' PdfPig 0.1.16 reads what a page shows: its images and its page objects (images, paths, text).
Imports System.Drawing
Imports System.IO
Imports O2S.Components.PDF4NET.PageObjects

Namespace O2S.Components.PDF4NET.PDFFile

    Public Class PDFFile
        Implements IDisposable

        Private ReadOnly Src As PdfSource

        Private Sub New(pdfSrc As PdfSource)
            Src = pdfSrc
        End Sub

        ''' <summary>The PDF file, read whole into memory (the file is not kept open).</summary>
        Public Shared Function FromFile(fileName As String) As PDFFile
            Return New PDFFile(PdfSource.FromFile(fileName))
        End Function

        ''' <summary>The PDF file in a stream, read whole from its current position.</summary>
        Public Shared Function FromStream(stream As Stream) As PDFFile
            Return New PDFFile(PdfSource.FromStream(stream))
        End Function

        ''' <summary>The page of the given 0-based index, to be added to another document.</summary>
        Public Function ExtractPage(index As Integer) As PDFImportedPage
            Return New PDFImportedPage(Src, index)
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            Src.Dispose()
        End Sub
    End Class

    ''' <summary>A page of an existing PDF file.</summary>
    Public Class PDFImportedPage
        Inherits PDFPage

        Private ReadOnly Src As PdfSource
        Private ReadOnly PagIdx As Integer

        Friend Sub New(pdfSrc As PdfSource, pagIdx As Integer)
            MyBase.New(pdfSrc.Sharp.Pages(pagIdx))
            Src = pdfSrc
            Me.PagIdx = pagIdx
        End Sub

        ''' <summary>Landscape when the page is shown turned a quarter (its /Rotate is 90 or 270).</summary>
        Public ReadOnly Property Orientation As PDFPageOrientation
            Get
                Dim rotDeg As Integer = Src.Page(PagIdx).Page.Rotation.Value
                Return If(rotDeg = 90 OrElse rotDeg = 270, PDFPageOrientation.Landscape, PDFPageOrientation.Portrait)
            End Get
        End Property

        ''' <summary>
        ''' Each image that the page shows, once, in the order first drawn, as a new bitmap whose Tag
        ''' is the image's resource name (for example "/Im1"). Images whose data cannot be read
        ''' (JPEG 2000, JBIG2 and the like) are left out.
        ''' </summary>
        Public Function ExtractImages() As Bitmap()
            Dim imgLst As New List(Of Bitmap)
            Dim imgNam As New HashSet(Of String)
            Dim inlCnt As Integer = 0
            For Each pigImg In Src.Page(PagIdx).Images
                Dim resNam As String = PigPage.ImageName(pigImg, Page)
                ' Inline images have no name of their own, so each gets a number.
                If resNam = "/Inline" OrElse resNam = "/Image" Then
                    inlCnt += 1 : resNam &= inlCnt.ToString
                End If
                If imgNam.Contains(resNam) Then Continue For
                Dim imgBmp As Bitmap = PigPage.ImageBitmap(pigImg)
                If imgBmp Is Nothing Then Continue For
                imgNam.Add(resNam)
                imgBmp.Tag = resNam
                imgLst.Add(imgBmp)
            Next
            Return imgLst.ToArray
        End Function

        ''' <summary>
        ''' What the page shows, as page objects: first the placed images, then the paths that are
        ''' filled or stroked, then the text runs (PdfPig reads each kind apart, so the order between
        ''' kinds is not the page's own).
        ''' </summary>
        Public Function ExtractPageObjects() As PDFPageObjectCollection
            Dim pigPag As PigPage = Src.Page(PagIdx)
            Dim objLst As New List(Of PDFPageObject)
            Dim inlCnt As Integer = 0
            For Each pigImg In pigPag.Images
                Dim imgBmp As Bitmap = PigPage.ImageBitmap(pigImg)
                If imgBmp Is Nothing Then Continue For
                Dim resNam As String = PigPage.ImageName(pigImg, Page)
                If resNam = "/Inline" OrElse resNam = "/Image" Then
                    inlCnt += 1 : resNam &= inlCnt.ToString
                End If
                imgBmp.Tag = resNam
                objLst.Add(New PDFImagePageObject(pigPag, pigImg, imgBmp))
            Next
            For Each pigPth In pigPag.Page.Paths
                If pigPth.IsFilled OrElse pigPth.IsStroked Then objLst.Add(New PDFPathPageObject(pigPag, pigPth, Page))
            Next
            For Each runItm In pigPag.TextRuns
                objLst.Add(New PDFTextPageObject(pigPag, runItm))
            Next
            Return New PDFPageObjectCollection(objLst)
        End Function
    End Class

End Namespace
