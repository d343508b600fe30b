' Stand-in for the licensed PDF render component that ZalvaVio names O2S.Components.PDFRender4NET
' (not to be had), with only the members that ZalvaVio calls. It does not render page content:
' GetPageImage returns a blank white bitmap of the page's size (as the page is shown, /Rotate
' included) at the resolution asked. PdfPig 0.1.16 reads the page sizes. The serial number is
' taken and not used.
Imports System.Drawing
Imports System.IO
Imports Pig = UglyToad.PdfPig

Namespace O2S.Components.PDFRender4NET

    Public Class PDFFile
        Implements IDisposable

        Private PigDoc As Pig.PdfDocument

        Private Sub New(pigDoc As Pig.PdfDocument)
            Me.PigDoc = pigDoc
        End Sub

        ''' <summary>The PDF file, read whole into memory (the file is not kept open).</summary>
        Public Shared Function Open(fileName As String) As PDFFile
            Return New PDFFile(Pig.PdfDocument.Open(File.ReadAllBytes(fileName)))
        End Function

        ''' <summary>Taken and not used.</summary>
        Public Property SerialNumber As String

        ''' <summary>
        ''' The page of the given 0-based index as a blank white bitmap of its size at the given
        ''' resolution in dots per inch (an A4 page at 100 gives 826 x 1169 pixels).
        ''' </summary>
        Public Function GetPageImage(pageIndex As Integer, dpi As Single) As Bitmap
            Dim pigPag = PigDoc.GetPage(pageIndex + 1)
            Dim pixWid As Integer = Math.Max(1, CInt(Math.Round(pigPag.Width / 72.0 * dpi)))
            Dim pixHgt As Integer = Math.Max(1, CInt(Math.Round(pigPag.Height / 72.0 * dpi)))
            Dim pagBmp As New Bitmap(pixWid, pixHgt)
            pagBmp.SetResolution(dpi, dpi)
            Using pagGfx As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(pagBmp)
                pagGfx.Clear(Color.White)
            End Using
            Return pagBmp
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            If PigDoc IsNot Nothing Then PigDoc.Dispose()
            PigDoc = Nothing
        End Sub
    End Class

End Namespace
