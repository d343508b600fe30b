' Stand-in for the licensed PDF viewer control that ZalvaVio names O2S.Components.PDFView4NET
' PDFPageView (not to be had): a plain WinForms control, with only the members that ZalvaVio calls.
' It does not render page content: it draws each shown page as a blank white sheet of the page's
' size at the zoom asked, turned as the page's Rotation says, labelled with its page number and the
' page count, with the text runs that SearchText finds marked in yellow where they lie.
' The annotation, image, font and color settings that the form designer sets are kept as set; the
' plain view has no annotations, images or fonts to apply them to.
Imports System.Drawing
Imports System.Windows.Forms
Imports O2S.Components.PDFView4NET.Text

Namespace O2S.Components.PDFView4NET

    Public Class PDFPageView
        Inherits UserControl

        ' Screen pixels for one point at 100 percent, and the gap around a page.
        Private Const PixPnt As Double = 96.0 / 72.0
        Private Const PagGap As Integer = 10

        Private CurDoc As PDFDocument
        Private CurPag As Integer
        Private CurZom As Double = 100.0
        Private CurMod As PDFZoomMode = PDFZoomMode.Custom
        Private CurLyo As PDFPageDisplayLayout = PDFPageDisplayLayout.SinglePage
        Private ReadOnly HitLst As New List(Of RectangleF)

        Public Event ZoomModeChanged As EventHandler
        Public Event PageDisplayLayoutChanged As EventHandler

        Public Sub New()
            DoubleBuffered = True
            BackColor = SystemColors.AppWorkspace
        End Sub

        Public Property Document As PDFDocument
            Get
                Return CurDoc
            End Get
            Set(value As PDFDocument)
                If CurDoc IsNot Nothing Then
                    RemoveHandler CurDoc.Changed, AddressOf DocChanged
                    RemoveHandler CurDoc.Turned, AddressOf PageTurned
                End If
                CurDoc = value
                If CurDoc IsNot Nothing Then
                    AddHandler CurDoc.Changed, AddressOf DocChanged
                    AddHandler CurDoc.Turned, AddressOf PageTurned
                End If
                DocChanged(Me, EventArgs.Empty)
            End Set
        End Property

        ''' <summary>The 0-based index of the page shown.</summary>
        Public Property PageNumber As Integer
            Get
                Return CurPag
            End Get
            Set(value As Integer)
                CurPag = Math.Max(0, Math.Min(value, PagCnt() - 1))
                HitLst.Clear()
                Refit(False)
            End Set
        End Property

        ''' <summary>The zoom in percent (100 shows a page at its real size); setting it makes the zoom mode Custom.</summary>
        Public Property Zoom As Double
            Get
                Return CurZom
            End Get
            Set(value As Double)
                CurZom = Math.Max(1.0, Math.Min(6400.0, value))
                If CurMod <> PDFZoomMode.Custom Then
                    CurMod = PDFZoomMode.Custom
                    RaiseEvent ZoomModeChanged(Me, EventArgs.Empty)
                End If
                Refit(False)
            End Set
        End Property

        Public Property ZoomMode As PDFZoomMode
            Get
                Return CurMod
            End Get
            Set(value As PDFZoomMode)
                CurMod = value
                Refit(True)
                RaiseEvent ZoomModeChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property PageDisplayLayout As PDFPageDisplayLayout
            Get
                Return CurLyo
            End Get
            Set(value As PDFPageDisplayLayout)
                CurLyo = value
                Refit(False)
                RaiseEvent PageDisplayLayoutChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property WorkMode As UserInteractiveWorkMode

        ''' <summary>The scroll offset of the view, in pixels.</summary>
        Public Property ScrollPosition As Point
            Get
                Return New Point(-AutoScrollPosition.X, -AutoScrollPosition.Y)
            End Get
            Set(value As Point)
                AutoScrollPosition = value
            End Set
        End Property

        Public Property DefaultEllipseAnnotationBorderWidth As Double
        Public Property DefaultInkAnnotationWidth As Double
        Public Property DefaultRectangleAnnotationBorderWidth As Double
        Public Property DownscaleLargeImages As Boolean
        Public Property EnableRepeatedKeys As Boolean
        Public Property RenderingProgressColor As Color
        Public Property RequiredFormFieldHighlightColor As Color
        Public Property SubstituteFonts As Object

        ''' <summary>
        ''' Marks the text runs of the shown page that hold the text (case as given); None clears the marks.
        ''' </summary>
        Public Sub SearchText(text As String, highlightMode As PDFHighlightSearchResultsMode)
            HitLst.Clear()
            If highlightMode <> PDFHighlightSearchResultsMode.None AndAlso PagCnt() > 0 AndAlso Not String.IsNullOrEmpty(text) Then
                For Each runItm As PDFTextRun In CurDoc.Pages(CurPag).ExtractTextRuns()
                    If runItm.Text.Contains(text) Then HitLst.Add(runItm.Bounds)
                Next
            End If
            Invalidate()
        End Sub

        Private Function PagCnt() As Integer
            Return If(CurDoc Is Nothing, 0, CurDoc.PageCount)
        End Function

        ''' <summary>The pages shown now: the current one, and with TwoColumnLeft the next one as well.</summary>
        Private Function ShownPages() As List(Of Integer)
            Dim pagLst As New List(Of Integer)
            If PagCnt() = 0 Then Return pagLst
            pagLst.Add(CurPag)
            If CurLyo = PDFPageDisplayLayout.TwoColumnLeft AndAlso CurPag + 1 < PagCnt() Then pagLst.Add(CurPag + 1)
            Return pagLst
        End Function

        ''' <summary>The width (all pages side by side) and height (the tallest) of what is shown, in points.</summary>
        Private Function ShownPoints() As SizeF
            Dim totWid As Single = 0, maxHgt As Single = 0
            For Each pagIdx In ShownPages()
                Dim pagSiz = CurDoc.Pages(pagIdx).ShownSize
                totWid += pagSiz.Width
                maxHgt = Math.Max(maxHgt, pagSiz.Height)
            Next
            Return New SizeF(totWid, maxHgt)
        End Function

        ''' <summary>Sets the zoom that the zoom mode asks (ZoomTo modes only when just chosen), then the scroll size.</summary>
        Private Sub Refit(modSet As Boolean)
            Dim pntSiz As SizeF = ShownPoints()
            If pntSiz.Width > 0 AndAlso pntSiz.Height > 0 Then
                Dim shoCnt As Integer = ShownPages().Count
                Dim widZom As Double = (ClientSize.Width - PagGap * (shoCnt + 1)) / (pntSiz.Width * PixPnt) * 100.0
                Dim hgtZom As Double = (ClientSize.Height - PagGap * 2) / (pntSiz.Height * PixPnt) * 100.0
                Dim fitZom As Double = -1.0
                Select Case CurMod
                    Case PDFZoomMode.FitWidth : fitZom = widZom
                    Case PDFZoomMode.FitHeight : fitZom = hgtZom
                    Case PDFZoomMode.FitVisible : fitZom = Math.Min(widZom, hgtZom)
                    Case PDFZoomMode.ZoomToWidth : If modSet Then fitZom = widZom
                    Case PDFZoomMode.ZoomToHeight : If modSet Then fitZom = hgtZom
                End Select
                If fitZom > 0.0 Then CurZom = Math.Max(1.0, fitZom)
                Dim sclFac As Double = CurZom / 100.0 * PixPnt
                AutoScrollMinSize = New Size(CInt(pntSiz.Width * sclFac) + PagGap * (shoCnt + 1), CInt(pntSiz.Height * sclFac) + PagGap * 2)
            Else
                AutoScrollMinSize = Size.Empty
            End If
            Invalidate()
        End Sub

        Private Sub DocChanged(sender As Object, e As EventArgs)
            CurPag = Math.Max(0, Math.Min(CurPag, PagCnt() - 1))
            HitLst.Clear()
            Refit(False)
        End Sub

        Private Sub PageTurned(sender As Object, e As EventArgs)
            Refit(False)
        End Sub

        Protected Overrides Sub OnResize(e As EventArgs)
            MyBase.OnResize(e)
            Refit(False)
        End Sub

        Protected Overrides Sub OnMouseClick(e As MouseEventArgs)
            MyBase.OnMouseClick(e)
            Dim zomFac As Double = 0.0
            Select Case WorkMode
                Case UserInteractiveWorkMode.ZoomIn, UserInteractiveWorkMode.ZoomMarquee : zomFac = 1.25
                Case UserInteractiveWorkMode.ZoomOut : zomFac = 0.8
                Case UserInteractiveWorkMode.Zoom : zomFac = If(e.Button = MouseButtons.Right, 0.8, 1.25)
            End Select
            If zomFac > 0.0 Then Zoom = CurZom * zomFac
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim gfx As System.Drawing.Graphics = e.Graphics
            If PagCnt() = 0 Then
                TextRenderer.DrawText(gfx, "No document", Font, New Point(PagGap, PagGap), ForeColor)
                Exit Sub
            End If
            Dim sclFac As Double = CurZom / 100.0 * PixPnt
            Dim pagLft As Integer = PagGap + AutoScrollPosition.X
            For Each pagIdx In ShownPages()
                Dim pdfPag As PDFPage = CurDoc.Pages(pagIdx)
                Dim pagSiz As SizeF = pdfPag.ShownSize
                Dim pagBox As New Rectangle(pagLft, PagGap + AutoScrollPosition.Y, CInt(pagSiz.Width * sclFac), CInt(pagSiz.Height * sclFac))
                gfx.FillRectangle(Brushes.White, pagBox)
                gfx.DrawRectangle(Pens.Black, pagBox)
                If pagIdx = CurPag Then
                    Using hitBru As New SolidBrush(Color.FromArgb(128, Color.Yellow))
                        For Each hitBox In HitLst
                            Dim shoBox As RectangleF = TurnBox(hitBox, pdfPag)
                            gfx.FillRectangle(hitBru, CSng(pagBox.X + shoBox.X * sclFac), CSng(pagBox.Y + shoBox.Y * sclFac),
                                              CSng(shoBox.Width * sclFac), CSng(shoBox.Height * sclFac))
                        Next
                    End Using
                End If
                Dim pagTxt As String = "Page " & (pagIdx + 1).ToString & " of " & PagCnt().ToString
                If pdfPag.Rotation <> PDFPageRotation.Clockwise0 Then pagTxt &= " (" & CInt(pdfPag.Rotation).ToString & "°)"
                TextRenderer.DrawText(gfx, pagTxt, Font, New Point(pagBox.X + 4, pagBox.Y + 4), Color.Black)
                pagLft += pagBox.Width + PagGap
            Next
        End Sub

        ''' <summary>A box in the page as the file shows it, moved to where it lies on the page as now turned.</summary>
        Private Shared Function TurnBox(filBox As RectangleF, pdfPag As PDFPage) As RectangleF
            Dim filSiz As SizeF = pdfPag.Read.Size
            Select Case pdfPag.TurnDegrees
                Case 90 : Return New RectangleF(filSiz.Height - filBox.Bottom, filBox.X, filBox.Height, filBox.Width)
                Case 180 : Return New RectangleF(filSiz.Width - filBox.Right, filSiz.Height - filBox.Bottom, filBox.Width, filBox.Height)
                Case 270 : Return New RectangleF(filBox.Y, filSiz.Width - filBox.Right, filBox.Height, filBox.Width)
            End Select
            Return filBox
        End Function

    End Class

End Namespace
