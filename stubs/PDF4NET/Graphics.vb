' Stand-in for the licensed PDF component that ZalvaVio names O2S.Components.PDF4NET (not to be
' had): drawing on a page (images only, which is all ZalvaVio draws), points and colors of page
' objects, with only the members that ZalvaVio calls. Drawing is PDFsharp 6.2.4's XGraphics; an
' image is read with System.Drawing and handed to PDFsharp as JPEG (a JPEG file as it is) or PNG.
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.IO
Imports O2S.Components.PDF4NET.Graphics.ColorSpaces
Imports O2S.Components.PDF4NET.Graphics.Shapes
Imports PigColor = UglyToad.PdfPig.Graphics.Colors
Imports SharpPage = PdfSharp.Pdf.PdfPage
Imports XGfx = PdfSharp.Drawing.XGraphics
Imports XImg = PdfSharp.Drawing.XImage
Imports XPnt = PdfSharp.Drawing.XPoint

Namespace O2S.Components.PDF4NET.Graphics

    ''' <summary>The drawing surface of a page: X to the right and Y downward from the top-left corner, in points.</summary>
    Public Class PDFGraphics
        Private GfxSrf As XGfx

        Friend Sub New(sharpPag As SharpPage)
            GfxSrf = XGfx.FromPdfPage(sharpPag)
        End Sub

        ''' <summary>
        ''' Draws an image in the box x, y, width, height, turned by angle degrees counterclockwise
        ''' about x, y. Both ways of keeping the aspect ratio fit the whole image in the box, centered.
        ''' </summary>
        Public Sub DrawImage(image As PDFImage, x As Double, y As Double, width As Double, height As Double,
                             angle As Double, keepAspectRatio As PDFKeepAspectRatio)
            Place(image, 1.0, x, y, width, height, angle)
        End Sub

        ''' <summary>
        ''' Draws the image in a file (its first frame) as the overload above does. Opacity runs from
        ''' 0 (clear) to 1 (solid). PDFsharp chooses the compression (a JPEG stays JPEG, other images
        ''' are deflated), so the compression asked for is taken and not used.
        ''' </summary>
        Public Sub DrawImage(fileName As String, x As Double, y As Double, width As Double, height As Double,
                             angle As Double, keepAspectRatio As PDFKeepAspectRatio,
                             Optional opacity As Double = 1.0,
                             Optional compression As PDFImageCompression = PDFImageCompression.Default)
            Place(New PDFImage(fileName), opacity, x, y, width, height, angle)
        End Sub

        Private Sub Place(image As PDFImage, opacity As Double, x As Double, y As Double,
                          width As Double, height As Double, angle As Double)
            Dim sclFac As Double = Math.Min(width / image.PixWid, height / image.PixHgt)
            Dim drwWid As Double = image.PixWid * sclFac
            Dim drwHgt As Double = image.PixHgt * sclFac
            Dim gfxSta = GfxSrf.Save()
            ' XGraphics turns clockwise for a positive angle, since its Y points down.
            If angle <> 0.0 Then GfxSrf.RotateAtTransform(-angle, New XPnt(x, y))
            GfxSrf.DrawImage(image.ToXImage(opacity), x + (width - drwWid) / 2.0, y + (height - drwHgt) / 2.0, drwWid, drwHgt)
            GfxSrf.Restore(gfxSta)
        End Sub

        Friend Sub Close()
            If GfxSrf IsNot Nothing Then GfxSrf.Dispose()
            GfxSrf = Nothing
        End Sub
    End Class

    ''' <summary>A point of a page object, in display coordinates (points, Y downward from the top).</summary>
    Public Class PDFPoint
        Public Property X As Double
        Public Property Y As Double

        Friend Sub New(pntX As Double, pntY As Double)
            X = pntX : Y = pntY
        End Sub
    End Class

    ''' <summary>
    ''' The color of a page object. PdfPig gives each color as gray, RGB or CMYK (colors of other
    ''' spaces already turned into one of these), so the stand-in makes those three.
    ''' </summary>
    Public MustInherit Class PDFColor
        Private ReadOnly ClrSpc As PDFColorSpace

        Friend Sub New(spcTyp As PDFColorSpaceType)
            ClrSpc = New PDFColorSpace(spcTyp)
        End Sub

        Public ReadOnly Property ColorSpace As PDFColorSpace
            Get
                Return ClrSpc
            End Get
        End Property

        ''' <summary>The color of a PdfPig color, or Nothing for none (or a pattern that gives no color).</summary>
        Friend Shared Function FromPig(pigClr As PigColor.IColor) As PDFColor
            If pigClr Is Nothing Then Return Nothing
            If TypeOf pigClr Is PigColor.GrayColor Then
                Return New PDFGrayColor(DirectCast(pigClr, PigColor.GrayColor).Gray)
            ElseIf TypeOf pigClr Is PigColor.CMYKColor Then
                Dim cmyClr = DirectCast(pigClr, PigColor.CMYKColor)
                Return New PDFCmykColor(cmyClr.C, cmyClr.M, cmyClr.Y, cmyClr.K)
            End If
            Try
                Dim rgbVal = pigClr.ToRGBValues()
                Return New PDFRgbColor(ToByte(rgbVal.Item1), ToByte(rgbVal.Item2), ToByte(rgbVal.Item3))
            Catch ex As Exception
                Return Nothing
            End Try
        End Function

        Private Shared Function ToByte(clrVal As Double) As Byte
            Return CByte(Math.Max(0.0, Math.Min(255.0, Math.Round(clrVal * 255.0))))
        End Function
    End Class

    Public Class PDFRgbColor
        Inherits PDFColor

        ''' <summary>Red, green and blue from 0 to 255.</summary>
        Public ReadOnly Property R As Byte
        Public ReadOnly Property G As Byte
        Public ReadOnly Property B As Byte

        Friend Sub New(redVal As Byte, grnVal As Byte, bluVal As Byte)
            MyBase.New(PDFColorSpaceType.DeviceRGB)
            R = redVal : G = grnVal : B = bluVal
        End Sub
    End Class

    Public Class PDFGrayColor
        Inherits PDFColor

        ''' <summary>Gray level from 0 (black) to 1 (white).</summary>
        Public ReadOnly Property G As Double

        Friend Sub New(gryVal As Double)
            MyBase.New(PDFColorSpaceType.DeviceGray)
            G = gryVal
        End Sub
    End Class

    Public Class PDFCmykColor
        Inherits PDFColor

        ''' <summary>Cyan, magenta, yellow and black inks from 0 to 1.</summary>
        Public ReadOnly Property C As Double
        Public ReadOnly Property M As Double
        Public ReadOnly Property Y As Double
        Public ReadOnly Property K As Double

        Friend Sub New(cynVal As Double, magVal As Double, yelVal As Double, blkVal As Double)
            MyBase.New(PDFColorSpaceType.DeviceCMYK)
            C = cynVal : M = magVal : Y = yelVal : K = blkVal
        End Sub
    End Class

    ''' <summary>A color of an ICC-based space (not made by the stand-in: PdfPig turns these into gray, RGB or CMYK).</summary>
    Public Class PDFICCColor
        Inherits PDFColor

        ''' <summary>The components from 0 to 1.</summary>
        Public ReadOnly Property ColorComponents As Double()

        Friend Sub New(clrCmp As Double())
            MyBase.New(PDFColorSpaceType.ICC)
            ColorComponents = clrCmp
        End Sub
    End Class

    ''' <summary>A color of a separation space (not made by the stand-in: PdfPig turns these into gray, RGB or CMYK).</summary>
    Public Class PDFSeparationColor
        Inherits PDFColor

        ''' <summary>Tint from 0 (none) to 1 (full).</summary>
        Public ReadOnly Property Tint As Double

        Friend Sub New(tntVal As Double)
            MyBase.New(PDFColorSpaceType.Separation)
            Tint = tntVal
        End Sub
    End Class

    ''' <summary>A color of a CalRGB space (not made by the stand-in: PdfPig turns these into RGB).</summary>
    Public Class PDFCalRgbColor
        Inherits PDFColor

        ''' <summary>Red, green and blue from 0 to 255.</summary>
        Public ReadOnly Property Red As Byte
        Public ReadOnly Property Green As Byte
        Public ReadOnly Property Blue As Byte

        Friend Sub New(redVal As Byte, grnVal As Byte, bluVal As Byte)
            MyBase.New(PDFColorSpaceType.CalRGB)
            Red = redVal : Green = grnVal : Blue = bluVal
        End Sub
    End Class

End Namespace

Namespace O2S.Components.PDF4NET.Graphics.ColorSpaces

    Public Enum PDFColorSpaceType
        DeviceGray = 0
        DeviceRGB = 1
        DeviceCMYK = 2
        CalRGB = 3
        ICC = 4
        Separation = 5
    End Enum

    Public Class PDFColorSpace
        Public ReadOnly Property Type As PDFColorSpaceType

        Friend Sub New(spcTyp As PDFColorSpaceType)
            Type = spcTyp
        End Sub
    End Class

End Namespace

Namespace O2S.Components.PDF4NET.Graphics.Shapes

    ''' <summary>How an image fits its box; both values keep the aspect ratio.</summary>
    Public Enum PDFKeepAspectRatio
        KeepAspectRatio = 1
        Both = 2
    End Enum

    ''' <summary>The compression asked for an image (PDFsharp chooses it, see DrawImage).</summary>
    Public Enum PDFImageCompression
        [Default] = 0
    End Enum

    ''' <summary>An image to draw: one frame of a bitmap or an image file, held as JPEG or PNG data.</summary>
    Public Class PDFImage
        Friend ReadOnly Data As Byte()
        Friend ReadOnly PixWid As Integer
        Friend ReadOnly PixHgt As Integer

        ''' <summary>The image in a file (its first frame); a JPEG file is kept as it is.</summary>
        Public Sub New(fileName As String)
            Dim filDat As Byte() = File.ReadAllBytes(fileName)
            Using memStm As New MemoryStream(filDat), filBmp As New Bitmap(memStm)
                If filDat.Length > 2 AndAlso filDat(0) = &HFF AndAlso filDat(1) = &HD8 Then
                    Data = filDat
                    PixWid = filBmp.Width : PixHgt = filBmp.Height
                Else
                    Data = FramePng(filBmp, 0, PixWid, PixHgt)
                End If
            End Using
        End Sub

        ''' <summary>One frame (from 0) of a bitmap, such as a page of a multi-page TIFF.</summary>
        Public Sub New(image As Bitmap, frameIndex As Integer)
            Data = FramePng(image, frameIndex, PixWid, PixHgt)
        End Sub

        ''' <summary>The frame as PNG data in 24-bit color, or 32-bit where the bitmap has alpha.</summary>
        Private Shared Function FramePng(srcBmp As Bitmap, frmIdx As Integer, ByRef pixWid As Integer, ByRef pixHgt As Integer) As Byte()
            If frmIdx > 0 Then srcBmp.SelectActiveFrame(New FrameDimension(srcBmp.FrameDimensionsList(0)), frmIdx)
            pixWid = srcBmp.Width : pixHgt = srcBmp.Height
            Dim pixFmt As PixelFormat = If(Image.IsAlphaPixelFormat(srcBmp.PixelFormat), PixelFormat.Format32bppArgb, PixelFormat.Format24bppRgb)
            Using frmBmp As New Bitmap(pixWid, pixHgt, pixFmt)
                Using frmGfx As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(frmBmp)
                    frmGfx.DrawImage(srcBmp, New Rectangle(0, 0, pixWid, pixHgt))
                End Using
                Using pngStm As New MemoryStream
                    frmBmp.Save(pngStm, ImageFormat.Png)
                    Return pngStm.ToArray
                End Using
            End Using
        End Function

        ''' <summary>The image for PDFsharp, made see-through to the given opacity (below 1) through PNG alpha.</summary>
        Friend Function ToXImage(opacity As Double) As XImg
            If opacity >= 1.0 Then Return XImg.FromStream(New MemoryStream(Data, False))
            Using srcStm As New MemoryStream(Data), srcBmp As New Bitmap(srcStm), opaBmp As New Bitmap(PixWid, PixHgt, PixelFormat.Format32bppArgb)
                Using opaGfx As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(opaBmp), opaAtt As New ImageAttributes
                    opaAtt.SetColorMatrix(New ColorMatrix With {.Matrix33 = CSng(Math.Max(0.0, opacity))})
                    opaGfx.DrawImage(srcBmp, New Rectangle(0, 0, PixWid, PixHgt), 0, 0, PixWid, PixHgt, GraphicsUnit.Pixel, opaAtt)
                End Using
                Dim pngStm As New MemoryStream
                opaBmp.Save(pngStm, ImageFormat.Png)
                pngStm.Position = 0
                Return XImg.FromStream(pngStm)
            End Using
        End Function
    End Class

End Namespace
