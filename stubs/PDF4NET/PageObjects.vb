' Stand-in for the licensed PDF component that ZalvaVio names O2S.Components.PDF4NET (not to be
' had): the page objects of an imported page (placed images, paths, text runs), with only the
' members that ZalvaVio calls, filled from what PdfPig 0.1.16 reads (see PageReader.vb).
' Display bounds and path points are in display coordinates: points from the page's top-left
' corner, Y downward. Angles are counterclockwise, in degrees from 0 to 360.
Imports System.Drawing
Imports O2S.Components.PDF4NET.Graphics
Imports Pig = UglyToad.PdfPig
Imports PigPath = UglyToad.PdfPig.Graphics.PdfPath
Imports PigSub = UglyToad.PdfPig.Core.PdfSubpath

Namespace O2S.Components.PDF4NET.PageObjects

    Public Class PDFPageObjectCollection
        Implements IEnumerable(Of PDFPageObject)

        Private ReadOnly Items As List(Of PDFPageObject)

        Friend Sub New(objLst As List(Of PDFPageObject))
            Items = objLst
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return Items.Count
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator(Of PDFPageObject) Implements IEnumerable(Of PDFPageObject).GetEnumerator
            Return Items.GetEnumerator
        End Function

        Private Function GetEnumeratorObj() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Items.GetEnumerator
        End Function
    End Class

    Public MustInherit Class PDFPageObject
        ''' <summary>The name of the layer (optional content group) that holds the object, or "" for none.</summary>
        Public ReadOnly Property LayerName As String

        Friend Sub New(layNam As String)
            LayerName = layNam
        End Sub
    End Class

    ''' <summary>Where an image's corners lie in PDF space (Y upward), on the page before its own turn (/Rotate).</summary>
    Public Class PDFObjectBounds
        ''' <summary>Y of the image's first corner (lower left of the image itself).</summary>
        Public ReadOnly Property LLY As Double
        ''' <summary>Y of the image's opposite corner (upper right of the image itself).</summary>
        Public ReadOnly Property URY As Double

        Friend Sub New(lowY As Double, uppY As Double)
            LLY = lowY : URY = uppY
        End Sub
    End Class

    Public Class PDFImagePageObject
        Inherits PDFPageObject

        ''' <summary>The image as stored, its Tag holding its resource name (for example "/Im1").</summary>
        Public ReadOnly Property Image As Bitmap
        Public ReadOnly Property PDFBounds As PDFObjectBounds
        ''' <summary>The box the image covers on the page before its own turn (/Rotate), Y down from its top.</summary>
        Public ReadOnly Property DisplayBounds As RectangleF
        ''' <summary>The angle of the image's bottom edge on the page before its own turn (0 when drawn upright).</summary>
        Public ReadOnly Property Orientation As Double

        Friend Sub New(pigPag As PigPage, pigImg As Pig.Content.IPdfImage, imgBmp As Bitmap)
            MyBase.New(pigPag.LayerOf(pigImg))
            Image = imgBmp
            ' PdfPig's corners are where the image's own corners land on the page as shown: bottom
            ' left is its (0,0), bottom right its (1,0) and top right its (1,1).
            Dim imgBox = pigImg.BoundingBox
            Dim botLft = pigPag.Unturned(imgBox.BottomLeft), botRgt = pigPag.Unturned(imgBox.BottomRight)
            PDFBounds = New PDFObjectBounds(botLft.Y, pigPag.Unturned(imgBox.TopRight).Y)
            DisplayBounds = pigPag.DisplayBox(PigPage.Corners(imgBox), True)
            Orientation = PigPage.Degrees(botRgt.X - botLft.X, botRgt.Y - botLft.Y)
        End Sub
    End Class

    Public Enum PDFPathPageObjectOperatorType
        MoveTo = 0
        LineTo = 1
        ''' <summary>A cubic curve given by both control points and its end point.</summary>
        CubicBezierCurve1 = 2
        ''' <summary>A cubic curve whose first control point is the current point (second control point, end point).</summary>
        CubicBezierCurve2 = 3
        ''' <summary>A cubic curve whose second control point is its end point (first control point, end point).</summary>
        CubicBezierCurve3 = 4
        ''' <summary>A rectangle by two opposite corners.</summary>
        Rectangle = 5
        ClosePath = 6
    End Enum

    ''' <summary>
    ''' A path that the page fills or strokes. PdfPig gives every curve with both control points
    ''' (a quadratic one is raised to cubic) and every rectangle as its four sides, so the path holds
    ''' MoveTo, LineTo, CubicBezierCurve1 and ClosePath.
    ''' </summary>
    Public Class PDFPathPageObject
        Inherits PDFPageObject

        Public ReadOnly Property PathOperators As PDFPathPageObjectOperatorType()
        ''' <summary>For each operator, its points: one for MoveTo and LineTo, three for a curve, none for ClosePath.</summary>
        Public ReadOnly Property PathPoints As PDFPoint()()
        ''' <summary>The fill color, or Nothing when the path is not filled.</summary>
        Public ReadOnly Property FillColor As PDFColor
        ''' <summary>The stroke color, or Nothing when the path is not stroked.</summary>
        Public ReadOnly Property StrokeColor As PDFColor
        ''' <summary>The width of the stroke, in the units of the path's points.</summary>
        Public ReadOnly Property LineWidth As Double

        Friend Sub New(pigPag As PigPage, pigPth As PigPath, sharpPage As PdfSharp.Pdf.PdfPage)
            MyBase.New(pigPag.LayerOf(pigPth))
            Dim oprLst As New List(Of PDFPathPageObjectOperatorType)
            Dim pntLst As New List(Of PDFPoint())
            Dim Pnt = Function(p As Pig.Core.PdfPoint)
                          Dim dspPnt = pigPag.ToDisplay(p)
                          Return New PDFPoint(dspPnt.X, dspPnt.Y)
                      End Function
            For Each subPth In pigPth
                Dim curPnt As Pig.Core.PdfPoint = Nothing
                For Each pthCmd In subPth.Commands
                    If TypeOf pthCmd Is PigSub.Move Then
                        curPnt = DirectCast(pthCmd, PigSub.Move).Location
                        oprLst.Add(PDFPathPageObjectOperatorType.MoveTo) : pntLst.Add({Pnt(curPnt)})
                    ElseIf TypeOf pthCmd Is PigSub.Line Then
                        curPnt = DirectCast(pthCmd, PigSub.Line).To
                        oprLst.Add(PDFPathPageObjectOperatorType.LineTo) : pntLst.Add({Pnt(curPnt)})
                    ElseIf TypeOf pthCmd Is PigSub.CubicBezierCurve Then
                        Dim cubCrv = DirectCast(pthCmd, PigSub.CubicBezierCurve)
                        curPnt = cubCrv.EndPoint
                        oprLst.Add(PDFPathPageObjectOperatorType.CubicBezierCurve1)
                        pntLst.Add({Pnt(cubCrv.FirstControlPoint), Pnt(cubCrv.SecondControlPoint), Pnt(cubCrv.EndPoint)})
                    ElseIf TypeOf pthCmd Is PigSub.QuadraticBezierCurve Then
                        ' The cubic with control points two thirds of the way from each end to the
                        ' quadratic's control point draws the same curve.
                        Dim quaCrv = DirectCast(pthCmd, PigSub.QuadraticBezierCurve)
                        Dim begPnt = quaCrv.StartPoint, ctlPnt = quaCrv.ControlPoint, endPnt = quaCrv.EndPoint
                        Dim ctlOne As New Pig.Core.PdfPoint(begPnt.X + 2.0 / 3.0 * (ctlPnt.X - begPnt.X), begPnt.Y + 2.0 / 3.0 * (ctlPnt.Y - begPnt.Y))
                        Dim ctlTwo As New Pig.Core.PdfPoint(endPnt.X + 2.0 / 3.0 * (ctlPnt.X - endPnt.X), endPnt.Y + 2.0 / 3.0 * (ctlPnt.Y - endPnt.Y))
                        curPnt = endPnt
                        oprLst.Add(PDFPathPageObjectOperatorType.CubicBezierCurve1)
                        pntLst.Add({Pnt(ctlOne), Pnt(ctlTwo), Pnt(endPnt)})
                    ElseIf TypeOf pthCmd Is PigSub.Close Then
                        oprLst.Add(PDFPathPageObjectOperatorType.ClosePath) : pntLst.Add(New PDFPoint() {})
                    End If
                Next
            Next
            PathOperators = oprLst.ToArray
            PathPoints = pntLst.ToArray
            ' A page that sets no color paints in the initial one, black (PdfPig gives none then).
            If pigPth.IsFilled Then FillColor = If(PDFColor.FromPig(pigPth.FillColor), New PDFGrayColor(0.0))
            If pigPth.IsStroked Then StrokeColor = If(PDFColor.FromPig(pigPth.StrokeColor), New PDFGrayColor(0.0))
            ' PdfPig gives the width in the path's own units, the points in the page's.
            LineWidth = pigPth.LineWidth * pigPag.LineScale(pigPth, sharpPage)
        End Sub
    End Class

    ''' <summary>A run of text: the letters of one text-showing operation.</summary>
    Public Class PDFTextPageObject
        Inherits PDFPageObject

        Public ReadOnly Property Text As String
        ''' <summary>The font's name, without the tag of a subset.</summary>
        Public ReadOnly Property FontName As String
        ''' <summary>The font size in points as shown on the page.</summary>
        Public ReadOnly Property ScaledFontSize As Double
        ''' <summary>The box around the glyphs of the run.</summary>
        Public ReadOnly Property DisplayBounds As RectangleF
        ''' <summary>The angle of the baseline.</summary>
        Public ReadOnly Property Orientation As Double
        Public ReadOnly Property FillColor As PDFColor

        Friend Sub New(pigPag As PigPage, runItm As PigRun)
            MyBase.New(pigPag.LayerOf(runItm.Letters(0)))
            Text = runItm.Text
            FontName = runItm.FontName
            ScaledFontSize = runItm.Size
            DisplayBounds = runItm.Bounds
            Orientation = runItm.Angle
            FillColor = PDFColor.FromPig(runItm.Color)
        End Sub
    End Class

End Namespace
