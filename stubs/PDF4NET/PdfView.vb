' Stand-in for the licensed PDF viewer component that ZalvaVio names O2S.Components.PDFView4NET
' (not to be had): the viewer's document, its pages and their text runs, and the settings the
' viewer control takes, with only the members that ZalvaVio calls. The file is read whole into
' memory and PdfPig 0.1.16 reads its pages (size, rotation, text). The serial number is taken and
' not used. The control itself is PdfPageView.vb.
Imports System.ComponentModel
Imports System.Drawing
Imports System.IO
Imports O2S.Components.PDFView4NET.Text
Imports Pig = UglyToad.PdfPig

Namespace O2S.Components.PDFView4NET

    ''' <summary>A page's rotation, clockwise in degrees; both sets of names give the same four values.</summary>
    Public Enum PDFPageRotation
        Clockwise0 = 0
        Clockwise90 = 90
        Clockwise180 = 180
        Clockwise270 = 270
        Rotate0 = 0
        Rotate90 = 90
        Rotate180 = 180
        Rotate270 = 270
    End Enum

    ''' <summary>How the document asks to be laid out when opened (kept as set).</summary>
    Public Enum PDFPageLayout
        SinglePage = 0
    End Enum

    ''' <summary>Which panel the document asks to show when opened (kept as set).</summary>
    Public Enum PDFPageMode
        UseNone = 0
    End Enum

    ''' <summary>
    ''' How the view sizes the page. Fit modes keep the page fitted as the view or page changes;
    ''' ZoomTo modes fit it once; Custom keeps the zoom as set.
    ''' </summary>
    Public Enum PDFZoomMode
        Custom = 0
        FitVisible = 1
        ZoomToHeight = 2
        ZoomToWidth = 3
        FitWidth = 4
        FitHeight = 5
    End Enum

    ''' <summary>What the view shows: the page, or the page and the next one beside it.</summary>
    Public Enum PDFPageDisplayLayout
        SinglePage = 0
        OneColumn = 1
        TwoColumnLeft = 2
    End Enum

    ''' <summary>What a click in the view does: nothing, or zoom in or out (Zoom: left in, right out).</summary>
    Public Enum UserInteractiveWorkMode
        Navigate = 0
        Zoom = 1
        ZoomIn = 2
        ZoomOut = 3
        ZoomMarquee = 4
    End Enum

    ''' <summary>Whether the view marks what SearchText finds.</summary>
    Public Enum PDFHighlightSearchResultsMode
        None = 0
        HighlightAll = 1
    End Enum

    Public Class PDFDocument
        Inherits Component

        Private PigDoc As Pig.PdfDocument
        Private ReadOnly PagLst As New PDFPageCollection

        ''' <summary>Raised when a file is loaded or closed, so views start again.</summary>
        Friend Event Changed As EventHandler

        ''' <summary>Raised when a page is turned, so views redraw.</summary>
        Friend Event Turned As EventHandler

        Public Sub New()
        End Sub

        Public Sub New(container As IContainer)
            container.Add(Me)
        End Sub

        ''' <summary>Taken and not used.</summary>
        Public Property SerialNumber As String

        ''' <summary>Kept as set.</summary>
        Public Property Metadata As String

        Public Property PageLayout As PDFPageLayout

        Public Property PageMode As PDFPageMode

        ''' <summary>Reads a PDF file whole into memory (the file is not kept open).</summary>
        Public Sub Load(fileName As String)
            Dim newDoc = Pig.PdfDocument.Open(File.ReadAllBytes(fileName))
            CloseDoc()
            PigDoc = newDoc
            For pagNum As Integer = 1 To PigDoc.NumberOfPages
                PagLst.Items.Add(New PDFPage(Me, PigDoc, pagNum))
            Next
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub

        Public ReadOnly Property PageCount As Integer
            Get
                Return PagLst.Items.Count
            End Get
        End Property

        Public ReadOnly Property Pages As PDFPageCollection
            Get
                Return PagLst
            End Get
        End Property

        ''' <summary>Lets the file go; the document has no pages until the next Load.</summary>
        Public Sub Close()
            CloseDoc()
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub

        Private Sub CloseDoc()
            PagLst.Items.Clear()
            If PigDoc IsNot Nothing Then PigDoc.Dispose()
            PigDoc = Nothing
        End Sub

        Friend Sub PageTurned()
            RaiseEvent Turned(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then CloseDoc()
            MyBase.Dispose(disposing)
        End Sub
    End Class

    Public Class PDFPageCollection
        Friend ReadOnly Items As New List(Of PDFPage)

        ''' <summary>The page of the given 0-based index.</summary>
        Default Public ReadOnly Property Item(index As Integer) As PDFPage
            Get
                Return Items(index)
            End Get
        End Property
    End Class

    Public Class PDFPage
        Private ReadOnly Owner As PDFDocument
        Private ReadOnly PigDoc As Pig.PdfDocument
        Private ReadOnly PagNum As Integer
        Private PigPag As PDF4NET.PigPage
        Private ReadOnly OrgRot As PDFPageRotation
        Private CurRot As PDFPageRotation

        Friend Sub New(ownDoc As PDFDocument, pigDoc As Pig.PdfDocument, pagNum As Integer)
            Owner = ownDoc
            Me.PigDoc = pigDoc
            Me.PagNum = pagNum
            OrgRot = CType(Read.Page.Rotation.Value, PDFPageRotation)
            CurRot = OrgRot
        End Sub

        Friend ReadOnly Property Read As PDF4NET.PigPage
            Get
                If PigPag Is Nothing Then PigPag = New PDF4NET.PigPage(PigDoc.GetPage(PagNum))
                Return PigPag
            End Get
        End Property

        ''' <summary>How the page is turned for showing; setting it turns the page in the view (the file is unchanged).</summary>
        Public Property Rotation As PDFPageRotation
            Get
                Return CurRot
            End Get
            Set(value As PDFPageRotation)
                CurRot = CType(((CInt(value) Mod 360) + 360) Mod 360, PDFPageRotation)
                Owner.PageTurned()
            End Set
        End Property

        ''' <summary>How far, clockwise in degrees, the page is turned from the way the file shows it.</summary>
        Friend ReadOnly Property TurnDegrees As Integer
            Get
                Return ((CInt(CurRot) - CInt(OrgRot)) Mod 360 + 360) Mod 360
            End Get
        End Property

        ''' <summary>Width and height in points as the page is now shown.</summary>
        Friend ReadOnly Property ShownSize As SizeF
            Get
                Dim filSiz As SizeF = Read.Size
                If TurnDegrees = 90 OrElse TurnDegrees = 270 Then Return New SizeF(filSiz.Height, filSiz.Width)
                Return filSiz
            End Get
        End Property

        ''' <summary>The page's text, one run for each text-showing operation, in the order shown.</summary>
        Public Function ExtractTextRuns() As PDFTextRunCollection
            Dim runLst As New List(Of PDFTextRun)
            For Each runItm In Read.TextRuns
                runLst.Add(New PDFTextRun(runItm.Text, runItm.Bounds))
            Next
            Return New PDFTextRunCollection(runLst)
        End Function
    End Class

End Namespace

Namespace O2S.Components.PDFView4NET.Text

    Public Class PDFTextRunCollection
        Implements IEnumerable(Of PDFTextRun)

        Private ReadOnly Items As List(Of PDFTextRun)

        Friend Sub New(runLst As List(Of PDFTextRun))
            Items = runLst
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return Items.Count
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator(Of PDFTextRun) Implements IEnumerable(Of PDFTextRun).GetEnumerator
            Return Items.GetEnumerator
        End Function

        Private Function GetEnumeratorObj() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Items.GetEnumerator
        End Function
    End Class

    Public Class PDFTextRun
        Public ReadOnly Property Text As String
        ''' <summary>The box around the run's glyphs, in points from the page's top-left corner as the file shows it.</summary>
        Friend ReadOnly Bounds As RectangleF

        Friend Sub New(runTxt As String, runBox As RectangleF)
            Text = runTxt
            Bounds = runBox
        End Sub
    End Class

End Namespace
