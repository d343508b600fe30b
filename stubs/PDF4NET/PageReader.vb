' Stand-in for the licensed PDF components that ZalvaVio names O2S.Components.PDF4NET and
' PDFView4NET: the shared reading work behind them (not public). A PDF file is held in memory;
' PDFsharp 6.2.4 opens it for importing pages and for the names of its image resources, and PdfPig
' 0.1.16 reads what each page shows: text runs, paths, placed images and their layers.
'
' Coordinates handed out are display coordinates: points from the top-left corner of the page as
' it is shown (PdfPig already turns a page that its /Rotate turns), X to the right and Y downward.
Imports System.Drawing
Imports System.IO
Imports Pig = UglyToad.PdfPig
Imports PigColor = UglyToad.PdfPig.Graphics.Colors
Imports PigPoint = UglyToad.PdfPig.Core.PdfPoint
Imports PigRect = UglyToad.PdfPig.Core.PdfRectangle
Imports SharpDoc = PdfSharp.Pdf.PdfDocument
Imports SharpDict = PdfSharp.Pdf.PdfDictionary
Imports SharpOpen = PdfSharp.Pdf.IO.PdfDocumentOpenMode
Imports SharpReader = PdfSharp.Pdf.IO.PdfReader
Imports PdfSharp.Pdf.Content
Imports PdfSharp.Pdf.Content.Objects

Namespace O2S.Components.PDF4NET

    ''' <summary>
    ''' One PDF file read into memory: the PDFsharp document (opened for import, so its pages can be
    ''' added to another document) and, when first asked for, the PdfPig document of the same bytes.
    ''' </summary>
    Friend Class PdfSource
        Implements IDisposable

        Friend ReadOnly Bytes As Byte()
        Friend ReadOnly Sharp As SharpDoc
        Private PigDoc As Pig.PdfDocument
        Private ReadOnly PigPages As New Dictionary(Of Integer, PigPage)

        Friend Sub New(fileBytes As Byte())
            Bytes = fileBytes
            Sharp = SharpReader.Open(New MemoryStream(fileBytes, False), SharpOpen.Import)
        End Sub

        Friend Shared Function FromFile(fileName As String) As PdfSource
            Return New PdfSource(File.ReadAllBytes(fileName))
        End Function

        Friend Shared Function FromStream(stream As Stream) As PdfSource
            Using memStm As New MemoryStream
                stream.CopyTo(memStm)
                Return New PdfSource(memStm.ToArray)
            End Using
        End Function

        ''' <summary>The page of the given 0-based index as PdfPig reads it (read once).</summary>
        Friend Function Page(index As Integer) As PigPage
            If PigDoc Is Nothing Then PigDoc = Pig.PdfDocument.Open(Bytes)
            Dim pigPag As PigPage = Nothing
            If Not PigPages.TryGetValue(index, pigPag) Then
                pigPag = New PigPage(PigDoc.GetPage(index + 1))
                PigPages.Add(index, pigPag)
            End If
            Return pigPag
        End Function

        Friend Sub Dispose() Implements IDisposable.Dispose
            PigPages.Clear()
            If PigDoc IsNot Nothing Then PigDoc.Dispose()
            PigDoc = Nothing
            Sharp.Dispose()
        End Sub
    End Class

    ''' <summary>One run of text: the letters of one text-showing operation.</summary>
    Friend Class PigRun
        Friend Text As String
        Friend FontName As String
        Friend Size As Double
        Friend Angle As Double
        Friend Color As PigColor.IColor
        Friend Bounds As RectangleF
        Friend Letters As List(Of Pig.Content.Letter)
    End Class

    ''' <summary>One page as PdfPig reads it, with what the page objects and text runs are made of.</summary>
    Friend Class PigPage
        Friend ReadOnly Page As Pig.Content.Page
        Private SclDic As Dictionary(Of Pig.Graphics.PdfPath, Double)
        Private ImgLst As List(Of Pig.Content.IPdfImage)
        Private RunLst As List(Of PigRun)
        Private LayLst As Dictionary(Of Object, String)
        Private LayImg As List(Of KeyValuePair(Of PigRect, String))

        Friend Sub New(pigPag As Pig.Content.Page)
            Page = pigPag
        End Sub

        ''' <summary>Width and height of the page as shown, in points.</summary>
        Friend ReadOnly Property Size As SizeF
            Get
                Return New SizeF(CSng(Page.Width), CSng(Page.Height))
            End Get
        End Property

        ''' <summary>A point as PdfPig gives it (from the lower left corner of the crop box as shown, Y upward) in display coordinates.</summary>
        Friend Function ToDisplay(pnt As PigPoint) As PointF
            Return New PointF(CSng(pnt.X), CSng(Page.Height - pnt.Y))
        End Function

        ''' <summary>Where a point as PdfPig gives it lies on the page before the page's own turn (/Rotate), from the crop box's lower left corner.</summary>
        Friend Function Unturned(pnt As PigPoint) As PigPoint
            Select Case Page.Rotation.Value
                Case 90 : Return New PigPoint(Page.Height - pnt.Y, pnt.X)
                Case 180 : Return New PigPoint(Page.Width - pnt.X, Page.Height - pnt.Y)
                Case 270 : Return New PigPoint(pnt.Y, Page.Width - pnt.X)
            End Select
            Return pnt
        End Function

        ''' <summary>The axis-parallel box around the given points, in display coordinates (of the page before its own turn where unturn).</summary>
        Friend Function DisplayBox(pnts As IEnumerable(Of PigPoint), Optional unturn As Boolean = False) As RectangleF
            Dim minX = Double.MaxValue, minY = Double.MaxValue, maxX = Double.MinValue, maxY = Double.MinValue
            For Each pnt In pnts
                Dim dsp = ToDisplay(pnt)
                If unturn Then dsp = New PointF(CSng(Unturned(pnt).X), CSng(If(Page.Rotation.Value Mod 180 = 0, Page.Height, Page.Width) - Unturned(pnt).Y))
                minX = Math.Min(minX, dsp.X) : maxX = Math.Max(maxX, dsp.X)
                minY = Math.Min(minY, dsp.Y) : maxY = Math.Max(maxY, dsp.Y)
            Next
            If minX > maxX Then Return RectangleF.Empty
            Return New RectangleF(CSng(minX), CSng(minY), CSng(maxX - minX), CSng(maxY - minY))
        End Function

        Friend Shared Function Corners(rect As PigRect) As PigPoint()
            Return {rect.BottomLeft, rect.BottomRight, rect.TopRight, rect.TopLeft}
        End Function

        ''' <summary>The placed images, in the order the page draws them (read once).</summary>
        Friend Function Images() As List(Of Pig.Content.IPdfImage)
            If ImgLst Is Nothing Then ImgLst = New List(Of Pig.Content.IPdfImage)(Page.GetImages())
            Return ImgLst
        End Function

        ''' <summary>
        ''' The text runs of the page: letters in the order the page shows them, one run for each
        ''' text-showing operation.
        ''' </summary>
        Friend Function TextRuns() As List(Of PigRun)
            If RunLst IsNot Nothing Then Return RunLst
            RunLst = New List(Of PigRun)
            Dim curRun As PigRun = Nothing
            Dim curSeq As Integer = -1
            For Each ltr In Page.Letters
                If curRun Is Nothing OrElse ltr.TextSequence <> curSeq Then
                    curRun = New PigRun With {.Letters = New List(Of Pig.Content.Letter)}
                    curSeq = ltr.TextSequence
                    RunLst.Add(curRun)
                End If
                curRun.Letters.Add(ltr)
            Next
            For Each run In RunLst
                Dim fstLtr = run.Letters(0)
                run.Text = String.Concat(run.Letters.Select(Function(l) l.Value))
                run.FontName = BaseFontName(fstLtr.FontName)
                run.Size = fstLtr.PointSize
                run.Color = If(fstLtr.FillColor, fstLtr.Color)
                ' The angle of the baseline of the first letter that has a width, counterclockwise
                ' in degrees from 0 to 360.
                Dim basLtr = run.Letters.FirstOrDefault(Function(l) l.StartBaseLine <> l.EndBaseLine)
                If basLtr IsNot Nothing Then
                    run.Angle = Degrees(basLtr.EndBaseLine.X - basLtr.StartBaseLine.X, basLtr.EndBaseLine.Y - basLtr.StartBaseLine.Y)
                End If
                ' The bounds hold the glyphs that show ink, or all of them in a run of blanks.
                Dim inkLtr = run.Letters.Where(Function(l) Not String.IsNullOrWhiteSpace(l.Value)).ToList
                If inkLtr.Count = 0 Then inkLtr = run.Letters
                run.Bounds = DisplayBox(inkLtr.SelectMany(Function(l) Corners(l.BoundingBox)))
            Next
            Return RunLst
        End Function

        ''' <summary>
        ''' How much the page enlarges the path's own units where it paints the path (the square root of
        ''' the area scale of the transformation then in force), for its line width; 1 for a path not found.
        ''' The page's content is read from the same page as PDFsharp holds it.
        ''' </summary>
        Friend Function LineScale(pigPth As Pig.Graphics.PdfPath, sharpPage As PdfSharp.Pdf.PdfPage) As Double
            If SclDic Is Nothing Then
                ' The painting operators (a form's own where the form is drawn) meet the painted paths in order.
                Dim sclLst As New List(Of Double)
                PaintScales(ContentReader.ReadContent(sharpPage), sharpPage.Elements.GetDictionary("/Resources"), 1.0, sclLst, 0)
                Dim pthLst = Page.Paths.Where(Function(p) p.IsFilled OrElse p.IsStroked).ToList
                SclDic = New Dictionary(Of Pig.Graphics.PdfPath, Double)
                For pthIdx As Integer = 0 To Math.Min(pthLst.Count, sclLst.Count) - 1
                    SclDic(pthLst(pthIdx)) = sclLst(pthIdx)
                Next
            End If
            Dim pthScl As Double
            Return If(SclDic.TryGetValue(pigPth, pthScl), pthScl, 1.0)
        End Function

        ''' <summary>Adds the scale where each painting operator of the content paints, those of the forms it draws included.</summary>
        Private Shared Sub PaintScales(oprSeq As CSequence, resDic As SharpDict, curScl As Double, sclLst As List(Of Double), depth As Integer)
            Dim sclStk As New Stack(Of Double)
            For Each oprItm In oprSeq.OfType(Of COperator)
                Dim oprNum As Double() = oprItm.Operands.OfType(Of CNumber).Select(Function(n) If(TypeOf n Is CReal, DirectCast(n, CReal).Value, DirectCast(n, CInteger).Value)).ToArray
                ' OpCodeName by its name: VB doesn't tell the members q and Q apart.
                Select Case oprItm.OpCode.OpCodeName.ToString
                    Case "q" : sclStk.Push(curScl)
                    Case "Q" : If sclStk.Count > 0 Then curScl = sclStk.Pop
                    Case "cm" : curScl *= Math.Sqrt(Math.Abs(oprNum(0) * oprNum(3) - oprNum(1) * oprNum(2)))
                    Case "S", "s", "f", "F", "fx", "B", "Bx", "b", "bx" : sclLst.Add(curScl)
                    Case "Do"
                        Dim xobDic As SharpDict = If(resDic Is Nothing, Nothing, resDic.Elements.GetDictionary("/XObject"))
                        Dim frmDic As SharpDict = If(xobDic Is Nothing, Nothing, xobDic.Elements.GetDictionary(oprItm.Operands.OfType(Of CName).First.Name))
                        If frmDic IsNot Nothing AndAlso frmDic.Elements.GetName("/Subtype") = "/Form" AndAlso depth < 8 Then
                            Dim frmMtx As PdfSharp.Pdf.PdfArray = frmDic.Elements.GetArray("/Matrix")
                            Dim frmScl As Double = If(frmMtx Is Nothing, 1.0, Math.Sqrt(Math.Abs(frmMtx.Elements.GetReal(0) * frmMtx.Elements.GetReal(3) - frmMtx.Elements.GetReal(1) * frmMtx.Elements.GetReal(2))))
                            PaintScales(ContentReader.ReadContent(frmDic.Stream.UnfilteredValue), If(frmDic.Elements.GetDictionary("/Resources"), resDic), curScl * frmScl, sclLst, depth + 1)
                        End If
                End Select
            Next
        End Sub

        ''' <summary>
        ''' The name of the layer (optional content group) that holds a letter, path or image, or an
        ''' empty string for content outside any layer.
        ''' </summary>
        Friend Function LayerOf(item As Object) As String
            If LayLst Is Nothing Then
                LayLst = New Dictionary(Of Object, String)
                LayImg = New List(Of KeyValuePair(Of PigRect, String))
                For Each ocgSet In Page.GetOptionalContents()
                    For Each ocgElm In ocgSet.Value
                        AddLayer(ocgElm.MarkedContent, If(ocgElm.Name, ocgSet.Key))
                    Next
                Next
            End If
            Dim layNam As String = Nothing
            If TypeOf item Is Pig.Content.IPdfImage Then
                ' Images are read anew on each call, so they are known by their placement.
                Dim imgBox = DirectCast(item, Pig.Content.IPdfImage).BoundingBox
                For Each layPar In LayImg
                    If layPar.Key.Equals(imgBox) Then layNam = layPar.Value
                Next
            Else
                LayLst.TryGetValue(item, layNam)
            End If
            Return If(layNam, "")
        End Function

        Private Sub AddLayer(mrkCon As Pig.Content.MarkedContentElement, layNam As String)
            If mrkCon Is Nothing Then Exit Sub
            For Each ltr In mrkCon.Letters
                LayLst(ltr) = layNam
            Next
            For Each pth In mrkCon.Paths
                LayLst(pth) = layNam
            Next
            For Each img In mrkCon.Images
                LayImg.Add(New KeyValuePair(Of PigRect, String)(img.BoundingBox, layNam))
            Next
            ' Content nested in an inner group belongs to the inner group.
            For Each chlCon In mrkCon.Children
                Dim chlNam As String = layNam
                If chlCon.Tag = "OC" AndAlso chlCon.Properties IsNot Nothing Then
                    Dim namTok As Pig.Tokens.IToken = Nothing
                    If chlCon.Properties.TryGet(Pig.Tokens.NameToken.Create("Name"), namTok) AndAlso TypeOf namTok Is Pig.Tokens.StringToken Then
                        chlNam = DirectCast(namTok, Pig.Tokens.StringToken).Data
                    End If
                End If
                AddLayer(chlCon, chlNam)
            Next
        End Sub

        ''' <summary>
        ''' The name under which the page's resources hold an image (for example "/Im1"), found by
        ''' its stored bytes among the page's image resources and those of its forms; an image drawn
        ''' in the page itself is "/Inline".
        ''' </summary>
        Friend Shared Function ImageName(img As Pig.Content.IPdfImage, sharpPage As PdfSharp.Pdf.PdfPage) As String
            If img.IsInlineImage Then Return "/Inline"
            Dim rawImg As Byte() = img.RawMemory.ToArray
            Dim resNam As String = FindImage(sharpPage.Elements.GetDictionary("/Resources"), rawImg, 0)
            Return If(resNam, "/Image")
        End Function

        Private Shared Function FindImage(resDic As SharpDict, rawImg As Byte(), depth As Integer) As String
            If resDic Is Nothing OrElse depth > 8 Then Return Nothing
            Dim xobDic As SharpDict = resDic.Elements.GetDictionary("/XObject")
            If xobDic Is Nothing Then Return Nothing
            For Each xobKey As String In xobDic.Elements.Keys
                Dim xobItm As SharpDict = xobDic.Elements.GetDictionary(xobKey)
                If xobItm Is Nothing Then Continue For
                Dim subTyp As String = xobItm.Elements.GetName("/Subtype")
                If subTyp = "/Image" Then
                    If xobItm.Stream IsNot Nothing AndAlso xobItm.Stream.Value.SequenceEqual(rawImg) Then Return xobKey
                ElseIf subTyp = "/Form" Then
                    Dim frmNam As String = FindImage(xobItm.Elements.GetDictionary("/Resources"), rawImg, depth + 1)
                    If frmNam IsNot Nothing Then Return frmNam
                End If
            Next
            Return Nothing
        End Function

        ''' <summary>
        ''' The image as a bitmap: JPEG data as stored, other data through PdfPig's PNG conversion (an
        ''' image of 1 bit as a 1-bit bitmap); Nothing for data that neither reads (JPEG 2000, JBIG2 and
        ''' the like).
        ''' </summary>
        Friend Shared Function ImageBitmap(img As Pig.Content.IPdfImage) As Bitmap
            Dim imgDat As Byte() = img.RawMemory.ToArray
            Try
                If imgDat.Length > 2 AndAlso imgDat(0) = &HFF AndAlso imgDat(1) = &HD8 Then
                    Return LoadBitmap(imgDat)
                End If
                Dim pngDat As Byte() = Nothing
                If img.TryGetPng(pngDat) Then Return If(img.BitsPerComponent = 1, OneBit(LoadBitmap(pngDat)), LoadBitmap(pngDat))
            Catch ex As Exception
            End Try
            Return Nothing
        End Function

        ''' <summary>A bitmap that owns its pixels, so the stream it was read from may go.</summary>
        Friend Shared Function LoadBitmap(imgDat As Byte()) As Bitmap
            Using memStm As New MemoryStream(imgDat), tmpBmp As New Bitmap(memStm)
                Return New Bitmap(tmpBmp)
            End Using
        End Function

        ''' <summary>The bitmap as a 1-bit bitmap (black and white): white where a pixel is light.</summary>
        Private Shared Function OneBit(srcBmp As Bitmap) As Bitmap
            Dim bitBmp As New Bitmap(srcBmp.Width, srcBmp.Height, Imaging.PixelFormat.Format1bppIndexed)
            Dim bitDat As Imaging.BitmapData = bitBmp.LockBits(New Rectangle(0, 0, srcBmp.Width, srcBmp.Height), Imaging.ImageLockMode.WriteOnly, Imaging.PixelFormat.Format1bppIndexed)
            Dim rowDat(bitDat.Stride - 1) As Byte
            For y As Integer = 0 To srcBmp.Height - 1
                Array.Clear(rowDat, 0, rowDat.Length)
                For x As Integer = 0 To srcBmp.Width - 1
                    If srcBmp.GetPixel(x, y).GetBrightness >= 0.5 Then rowDat(x \ 8) = rowDat(x \ 8) Or CByte(&H80 >> (x Mod 8))
                Next
                Runtime.InteropServices.Marshal.Copy(rowDat, 0, bitDat.Scan0 + y * bitDat.Stride, rowDat.Length)
            Next
            bitBmp.UnlockBits(bitDat)
            srcBmp.Dispose()
            Return bitBmp
        End Function

        ''' <summary>A font's name without the six-letter tag of a subset ("ABCDEF+Arial" gives "Arial").</summary>
        Friend Shared Function BaseFontName(fntNam As String) As String
            If fntNam Is Nothing Then Return Nothing
            Dim plsPos As Integer = fntNam.IndexOf("+"c)
            If plsPos = 6 AndAlso fntNam.Substring(0, 6).All(Function(c) Char.IsUpper(c)) Then Return fntNam.Substring(7)
            Return fntNam
        End Function

        ''' <summary>The counterclockwise angle of a direction, in degrees from 0 up to 360.</summary>
        Friend Shared Function Degrees(dx As Double, dy As Double) As Double
            Dim angDeg As Double = Math.Atan2(dy, dx) * 180.0 / Math.PI
            angDeg = Math.Round(angDeg, 6)
            If angDeg < 0.0 Then angDeg += 360.0
            If angDeg >= 360.0 Then angDeg -= 360.0
            Return angDeg
        End Function
    End Class

End Namespace
