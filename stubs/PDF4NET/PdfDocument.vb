' Stand-in for the licensed PDF component that ZalvaVio names O2S.Components.PDF4NET (not to be
' had): the document, its pages and page list, with only the members that ZalvaVio calls. The work
' is PDFsharp 6.2.4's: a new document is a PDFsharp document, a document opened from a file holds
' its pages as imported pages (see PdfFile.vb) that can be added to another document.
' The serial number is taken and not used: PDFsharp needs none.
Imports System.IO
Imports SharpDoc = PdfSharp.Pdf.PdfDocument
Imports SharpPage = PdfSharp.Pdf.PdfPage

Namespace O2S.Components.PDF4NET

    ''' <summary>How a page is turned for showing.</summary>
    Public Enum PDFPageOrientation
        ''' <summary>Shown as stored (its /Rotate is 0 or 180).</summary>
        Portrait = 0
        ''' <summary>Shown turned a quarter (its /Rotate is 90 or 270).</summary>
        Landscape = 1
    End Enum

    Public Class PDFDocument
        Implements IDisposable

        Friend ReadOnly Doc As SharpDoc
        Private ReadOnly Src As PdfSource
        Private ReadOnly PagLst As PDFPageCollection

        ''' <summary>A new empty document.</summary>
        Public Sub New()
            Doc = New SharpDoc()
            PagLst = New PDFPageCollection(Me)
        End Sub

        ''' <summary>The document in a PDF file, read whole into memory (the file is not kept open).</summary>
        Public Sub New(fileName As String)
            Me.New(PdfSource.FromFile(fileName))
        End Sub

        ''' <summary>The document in a stream, read whole from its current position.</summary>
        Public Sub New(stream As Stream)
            Me.New(PdfSource.FromStream(stream))
        End Sub

        Private Sub New(pdfSrc As PdfSource)
            Src = pdfSrc
            Doc = pdfSrc.Sharp
            PagLst = New PDFPageCollection(Me)
            For pagIdx As Integer = 0 To Doc.PageCount - 1
                PagLst.Items.Add(New PDFFile.PDFImportedPage(pdfSrc, pagIdx))
            Next
        End Sub

        ''' <summary>Taken and not used.</summary>
        Public Property SerialNumber As String

        Public ReadOnly Property Pages As PDFPageCollection
            Get
                Return PagLst
            End Get
        End Property

        ''' <summary>Adds a blank page of PDFsharp's default size (A4 portrait) and returns it.</summary>
        Public Function AddPage() As PDFPage
            Dim newPag As New PDFPage(Doc.AddPage())
            PagLst.Items.Add(newPag)
            Return newPag
        End Function

        ''' <summary>Writes the document to a file; what was drawn on the pages is finished first.</summary>
        Public Sub Save(fileName As String)
            For Each pdfPag In PagLst.Items
                pdfPag.CloseCanvas()
            Next
            Doc.Save(fileName)
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            For Each pdfPag In PagLst.Items
                pdfPag.CloseCanvas()
            Next
            If Src IsNot Nothing Then
                Src.Dispose()
            Else
                Doc.Dispose()
            End If
        End Sub
    End Class

    Public Class PDFPage
        Friend ReadOnly Page As SharpPage
        Private CanGfx As Graphics.PDFGraphics

        Friend Sub New(sharpPag As SharpPage)
            Page = sharpPag
        End Sub

        ''' <summary>Width in points (1/72 inch).</summary>
        Public ReadOnly Property Width As Double
            Get
                Return Page.Width.Point
            End Get
        End Property

        ''' <summary>Height in points (1/72 inch).</summary>
        Public ReadOnly Property Height As Double
            Get
                Return Page.Height.Point
            End Get
        End Property

        ''' <summary>The surface to draw on; what is drawn is added to the page's content.</summary>
        Public ReadOnly Property Canvas As Graphics.PDFGraphics
            Get
                If CanGfx Is Nothing Then CanGfx = New Graphics.PDFGraphics(Page)
                Return CanGfx
            End Get
        End Property

        Friend Sub CloseCanvas()
            If CanGfx IsNot Nothing Then CanGfx.Close()
            CanGfx = Nothing
        End Sub
    End Class

    Public Class PDFPageCollection
        Private ReadOnly Owner As PDFDocument
        Friend ReadOnly Items As New List(Of PDFPage)

        Friend Sub New(ownDoc As PDFDocument)
            Owner = ownDoc
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return Items.Count
            End Get
        End Property

        ''' <summary>The page of the given 0-based index.</summary>
        Default Public ReadOnly Property Item(index As Integer) As PDFPage
            Get
                Return Items(index)
            End Get
        End Property

        ''' <summary>
        ''' Adds a copy of a page of another document (an imported page) at the end of this one.
        ''' </summary>
        Public Sub Add(page As PDFPage)
            Items.Add(New PDFPage(Owner.Doc.AddPage(page.Page)))
        End Sub
    End Class

End Namespace
