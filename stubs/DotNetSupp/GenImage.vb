' Stand-in for the maker's support library DotNetSupp (not to be had): GenImage, the bitmap
' helpers that ZalvaVio calls, with System.Drawing. The filters work on the bitmap given; the
' colour filters change one in an indexed pixel format (a 1 bit TIFF, a GIF) through its palette.
' AutoCrop replaces the bitmap by a new one, so they take the bitmap by reference.
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Runtime.InteropServices

Public Module GenImage

    ' The image formats the helpers know, by extension (upper case, no dot).
    Private ReadOnly ExtFmt As New Dictionary(Of String, ImageFormat)(StringComparer.OrdinalIgnoreCase) From {
        {"BMP", ImageFormat.Bmp}, {"DIB", ImageFormat.Bmp}, {"GIF", ImageFormat.Gif},
        {"JPG", ImageFormat.Jpeg}, {"JPEG", ImageFormat.Jpeg}, {"JPE", ImageFormat.Jpeg},
        {"PNG", ImageFormat.Png}, {"TIF", ImageFormat.Tiff}, {"TIFF", ImageFormat.Tiff},
        {"EMF", ImageFormat.Emf}, {"WMF", ImageFormat.Wmf}}

    ''' <summary>
    ''' The extensions of the image files the program reads, upper case without the dot.
    ''' </summary>
    Public Function ImageExtensions() As List(Of String)
        Return New List(Of String) From {"BMP", "DIB", "GIF", "JPG", "JPEG", "JPE", "PNG", "TIF", "TIFF", "EMF", "WMF"}
    End Function

    ''' <summary>
    ''' A file dialog filter for the image files: all of them first, then one entry per format.
    ''' </summary>
    Public Function ImageFilters() As String
        Return "All Image Files|*.bmp;*.dib;*.gif;*.jpg;*.jpeg;*.jpe;*.png;*.tif;*.tiff;*.emf;*.wmf" &
               "|Bitmap Files (*.bmp;*.dib)|*.bmp;*.dib|GIF Files (*.gif)|*.gif" &
               "|JPEG Files (*.jpg;*.jpeg;*.jpe)|*.jpg;*.jpeg;*.jpe|PNG Files (*.png)|*.png" &
               "|TIFF Files (*.tif;*.tiff)|*.tif;*.tiff|Metafiles (*.emf;*.wmf)|*.emf;*.wmf"
    End Function

    ''' <summary>
    ''' The image format for an extension, with or without the dot, in any case (".png", "tif");
    ''' PNG for one it does not know.
    ''' </summary>
    Public Function FormatByExt(ByVal Ext As String) As ImageFormat
        Dim Key As String = If(Ext, "").Trim.TrimStart("."c)
        Dim Fmt As ImageFormat = Nothing
        If ExtFmt.TryGetValue(Key, Fmt) Then Return Fmt
        Return ImageFormat.Png
    End Function

    ''' <summary>
    ''' The color depth of the image as text: "24 Bit", "1 Bit".
    ''' </summary>
    Public Function BitString(ByVal Img As Image) As String
        Return Image.GetPixelFormatSize(Img.PixelFormat).ToString & " Bit"
    End Function

    ''' <summary>
    ''' The pixel size of an image file, read without decoding its pixels.
    ''' </summary>
    Public Function ImageSize(ByVal FileName As String) As Size
        Using Fs As New FileStream(FileName, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
            Using Img As Image = Image.FromStream(Fs, False, False)
                Return Img.Size
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Loads an image file into a bitmap of its own, leaving the file free (not locked) to be
    ''' replaced or deleted.
    ''' </summary>
    Public Function LoadByStream(ByVal FileName As String) As Bitmap
        Using Fs As New FileStream(FileName, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
            Using Img As Image = Image.FromStream(Fs)
                Return New Bitmap(Img)
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Saves the image to the file, in the format of its extension, through a stream, so a file
    ''' that the image itself was loaded from can be written over.
    ''' </summary>
    Public Sub SaveByStream(ByVal Img As Image, ByVal FileName As String)
        Using Mem As New MemoryStream
            Img.Save(Mem, FormatByExt(Path.GetExtension(FileName)))
            File.WriteAllBytes(FileName, Mem.ToArray)
        End Using
    End Sub

    ''' <summary>
    ''' The image as PNG in base 64, for an HTML "data:image/png;base64," source.
    ''' </summary>
    Public Function ToBase64(ByVal Img As Image) As String
        Using Mem As New MemoryStream
            Img.Save(Mem, ImageFormat.Png)
            Return Convert.ToBase64String(Mem.ToArray)
        End Using
    End Function

    ''' <summary>
    ''' The preview picture stored in a DWG file (its PNG or device independent bitmap), or
    ''' Nothing when the file has none or cannot be read as a drawing.
    ''' </summary>
    Public Function DwgThumbImage(ByVal FileName As String) As Bitmap
        Dim Sentinel() As Byte = {&H1F, &H25, &H6D, &H7, &HD4, &H36, &H28, &H28, &H9D, &H57, &HCA, &H3F, &H9D, &H44, &H10, &H2B}
        Try
            Using Rdr As New BinaryReader(File.OpenRead(FileName))
                If Rdr.BaseStream.Length < 32 OrElse System.Text.Encoding.ASCII.GetString(Rdr.ReadBytes(2)) <> "AC" Then Return Nothing
                Rdr.BaseStream.Position = &HD
                Dim ImgPos As Integer = Rdr.ReadInt32
                If ImgPos <= 0 OrElse ImgPos + 21 > Rdr.BaseStream.Length Then Return Nothing
                Rdr.BaseStream.Position = ImgPos
                If Not Rdr.ReadBytes(16).SequenceEqual(Sentinel) Then Return Nothing
                Rdr.ReadInt32()
                Dim Cnt As Integer = Rdr.ReadByte
                Dim BmpPos, BmpLen, PngPos, PngLen As Integer
                For I As Integer = 1 To Cnt
                    Dim Cod As Integer = Rdr.ReadByte
                    Dim Pos As Integer = Rdr.ReadInt32
                    Dim Len As Integer = Rdr.ReadInt32
                    If Cod = 2 Then BmpPos = Pos : BmpLen = Len
                    If Cod = 6 Then PngPos = Pos : PngLen = Len
                Next
                If PngLen > 0 Then
                    Rdr.BaseStream.Position = PngPos
                    Using Mem As New MemoryStream(Rdr.ReadBytes(PngLen)), Img As Image = Image.FromStream(Mem)
                        Return New Bitmap(Img)
                    End Using
                End If
                If BmpLen > 40 Then
                    Rdr.BaseStream.Position = BmpPos
                    Dim Dib() As Byte = Rdr.ReadBytes(BmpLen)
                    ' The DIB lacks the 14 byte file header; its pixels follow the info header and palette.
                    Dim HdrLen As Integer = BitConverter.ToInt32(Dib, 0)
                    Dim BitCnt As Integer = BitConverter.ToInt16(Dib, 14)
                    Dim ClrUsd As Integer = BitConverter.ToInt32(Dib, 32)
                    Dim PalLen As Integer = If(ClrUsd > 0, ClrUsd, If(BitCnt <= 8, 1 << BitCnt, 0)) * 4
                    Using Mem As New MemoryStream
                        Using Wrt As New BinaryWriter(Mem, System.Text.Encoding.ASCII, True)
                            Wrt.Write(System.Text.Encoding.ASCII.GetBytes("BM"))
                            Wrt.Write(14 + Dib.Length)
                            Wrt.Write(0)
                            Wrt.Write(14 + HdrLen + PalLen)
                            Wrt.Write(Dib)
                        End Using
                        Mem.Position = 0
                        Using Img As Image = Image.FromStream(Mem)
                            Return New Bitmap(Img)
                        End Using
                    End Using
                End If
            End Using
        Catch ex As Exception When TypeOf ex Is IOException OrElse TypeOf ex Is ArgumentException OrElse TypeOf ex Is UnauthorizedAccessException
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Cuts away the border of the background color (the color of the top left pixel), leaving the
    ''' smallest rectangle that holds every other pixel. An image of one color stays as it is.
    ''' </summary>
    Public Sub AutoCrop(ByRef Bmp As Bitmap)
        Dim Pix() As Integer = ReadPixels(Bmp)
        Dim Wid As Integer = Bmp.Width, Hgt As Integer = Bmp.Height
        Dim Bck As Integer = Pix(0)
        Dim MinX As Integer = Wid, MinY As Integer = Hgt, MaxX As Integer = -1, MaxY As Integer = -1
        For Y As Integer = 0 To Hgt - 1
            For X As Integer = 0 To Wid - 1
                If Pix(Y * Wid + X) <> Bck Then
                    If X < MinX Then MinX = X
                    If X > MaxX Then MaxX = X
                    If Y < MinY Then MinY = Y
                    If Y > MaxY Then MaxY = Y
                End If
            Next
        Next
        If MaxX < 0 Then Exit Sub
        Dim Rct As New Rectangle(MinX, MinY, MaxX - MinX + 1, MaxY - MinY + 1)
        Dim Res As New Bitmap(Rct.Width, Rct.Height, PixelFormat.Format32bppArgb)
        If Bmp.HorizontalResolution > 0 AndAlso Bmp.VerticalResolution > 0 Then Res.SetResolution(Bmp.HorizontalResolution, Bmp.VerticalResolution)
        Using Gra As Graphics = Graphics.FromImage(Res)
            Gra.DrawImage(Bmp, New Rectangle(0, 0, Rct.Width, Rct.Height), Rct, GraphicsUnit.Pixel)
        End Using
        Bmp = Res
    End Sub

    ''' <summary>
    ''' Gray tones by luminance (0.299 R + 0.587 G + 0.114 B).
    ''' </summary>
    Public Sub GrayScale(ByRef Bmp As Bitmap)
        MapPixels(Bmp, Function(C)
                           Dim Lum As Integer = CInt(0.299 * C.R + 0.587 * C.G + 0.114 * C.B)
                           Return Color.FromArgb(C.A, Lum, Lum, Lum)
                       End Function)
    End Sub

    ''' <summary>
    ''' Black or white by luminance: a pixel brighter than the threshold (0 to 1) turns white.
    ''' </summary>
    Public Sub BlackWhite(ByRef Bmp As Bitmap, ByVal Threshold As Double)
        MapPixels(Bmp, Function(C)
                           Dim Lum As Double = (0.299 * C.R + 0.587 * C.G + 0.114 * C.B) / 255.0
                           Return If(Lum > Threshold, Color.FromArgb(C.A, 255, 255, 255), Color.FromArgb(C.A, 0, 0, 0))
                       End Function)
    End Sub

    ''' <summary>
    ''' The color negative; alpha stays.
    ''' </summary>
    Public Sub Negative(ByRef Bmp As Bitmap)
        MapPixels(Bmp, Function(C) Color.FromArgb(C.A, 255 - C.R, 255 - C.G, 255 - C.B))
    End Sub

    ''' <summary>
    ''' Sepia tones (the usual 0.393/0.769/0.189 mix, held to 255).
    ''' </summary>
    Public Sub SepiaTone(ByRef Bmp As Bitmap)
        MapPixels(Bmp, Function(C)
                           Dim R As Double = 0.393 * C.R + 0.769 * C.G + 0.189 * C.B
                           Dim G As Double = 0.349 * C.R + 0.686 * C.G + 0.168 * C.B
                           Dim B As Double = 0.272 * C.R + 0.534 * C.G + 0.131 * C.B
                           Return Color.FromArgb(C.A, CInt(Math.Min(255, R)), CInt(Math.Min(255, G)), CInt(Math.Min(255, B)))
                       End Function)
    End Sub

    ''' <summary>
    ''' Makes the white pixels transparent.
    ''' </summary>
    Public Sub Transparent(ByRef Bmp As Bitmap)
        MapPixels(Bmp, Function(C) If(C.R = 255 AndAlso C.G = 255 AndAlso C.B = 255, Color.FromArgb(0, 255, 255, 255), C))
    End Sub

    ''' <summary>
    ''' Edges by the Sobel operator on luminance: strong changes turn light on a black ground.
    ''' </summary>
    Public Sub EdgeDetect(ByRef Bmp As Bitmap)
        Dim Pix() As Integer = ReadPixels(Bmp)
        Dim Wid As Integer = Bmp.Width, Hgt As Integer = Bmp.Height
        Dim Lum(Pix.Length - 1) As Double
        For I As Integer = 0 To Pix.Length - 1
            Dim C As Color = Color.FromArgb(Pix(I))
            Lum(I) = 0.299 * C.R + 0.587 * C.G + 0.114 * C.B
        Next
        Dim Res(Pix.Length - 1) As Integer
        For Y As Integer = 0 To Hgt - 1
            For X As Integer = 0 To Wid - 1
                Dim Val As Integer = 0
                If X > 0 AndAlso Y > 0 AndAlso X < Wid - 1 AndAlso Y < Hgt - 1 Then
                    Dim P As Integer = Y * Wid + X
                    Dim Gx As Double = -Lum(P - Wid - 1) - 2 * Lum(P - 1) - Lum(P + Wid - 1) + Lum(P - Wid + 1) + 2 * Lum(P + 1) + Lum(P + Wid + 1)
                    Dim Gy As Double = -Lum(P - Wid - 1) - 2 * Lum(P - Wid) - Lum(P - Wid + 1) + Lum(P + Wid - 1) + 2 * Lum(P + Wid) + Lum(P + Wid + 1)
                    Val = CInt(Math.Min(255, Math.Sqrt(Gx * Gx + Gy * Gy)))
                End If
                Res(Y * Wid + X) = Color.FromArgb(255, Val, Val, Val).ToArgb
            Next
        Next
        WritePixels(Bmp, Res)
    End Sub

    ''' <summary>
    ''' A copy of the bitmap with every pixel near the find color (each of red, green and blue
    ''' within the tolerance, 0 to 255) set to the new color.
    ''' </summary>
    Public Function ReplacePixels(ByVal Bmp As Bitmap, ByVal FndCol As Color, ByVal NewCol As Color, ByVal Tolerance As Integer) As Bitmap
        Dim Res As New Bitmap(Bmp.Width, Bmp.Height, PixelFormat.Format32bppArgb)
        Using Gra As Graphics = Graphics.FromImage(Res)
            Gra.DrawImage(Bmp, 0, 0, Bmp.Width, Bmp.Height)
        End Using
        MapPixels(Res, Function(C) If(GenColor.IsSimilar(C, FndCol, Tolerance), NewCol, C))
        Return Res
    End Function

    ''' <summary>
    ''' Fills the area of one color around the point with the new color, as a paint bucket does
    ''' (neighbours left, right, up and down). The image must be a bitmap in a pixel format that
    ''' is not indexed.
    ''' </summary>
    Public Sub FloodFill(ByVal Img As Image, ByVal NewCol As Color, ByVal Pnt As Point)
        Dim Bmp As Bitmap = CType(Img, Bitmap)
        Dim Wid As Integer = Bmp.Width, Hgt As Integer = Bmp.Height
        If Pnt.X < 0 OrElse Pnt.Y < 0 OrElse Pnt.X >= Wid OrElse Pnt.Y >= Hgt Then Exit Sub
        Dim Pix() As Integer = ReadPixels(Bmp)
        Dim OldArg As Integer = Pix(Pnt.Y * Wid + Pnt.X)
        Dim NewArg As Integer = NewCol.ToArgb
        If OldArg = NewArg Then Exit Sub
        Dim Que As New Stack(Of Integer)
        Que.Push(Pnt.Y * Wid + Pnt.X)
        Do While Que.Count > 0
            Dim Idx As Integer = Que.Pop
            If Pix(Idx) <> OldArg Then Continue Do
            Pix(Idx) = NewArg
            Dim X As Integer = Idx Mod Wid, Y As Integer = Idx \ Wid
            If X > 0 Then Que.Push(Idx - 1)
            If X < Wid - 1 Then Que.Push(Idx + 1)
            If Y > 0 Then Que.Push(Idx - Wid)
            If Y < Hgt - 1 Then Que.Push(Idx + Wid)
        Loop
        WritePixels(Bmp, Pix)
    End Sub

    ''' <summary>
    ''' A copy of the image drawn at the new pixel width and height (smoothly resampled).
    ''' </summary>
    Public Function ScaleRelative(ByVal Img As Image, ByVal Width As Integer, ByVal Height As Integer) As Bitmap
        Dim Res As New Bitmap(Math.Max(1, Width), Math.Max(1, Height), PixelFormat.Format32bppArgb)
        Using Gra As Graphics = Graphics.FromImage(Res)
            Gra.InterpolationMode = InterpolationMode.HighQualityBicubic
            Gra.DrawImage(Img, 0, 0, Res.Width, Res.Height)
        End Using
        Return Res
    End Function

    ''' <summary>
    ''' A copy of the image turned counterclockwise by the angle in degrees about its center, on a
    ''' canvas large enough for the turned image, the corners filled with the back color.
    ''' </summary>
    Public Function RotateCenter(ByVal Img As Image, ByVal Angle As Double, ByVal BackColor As Color) As Bitmap
        Dim Rad As Double = Angle * Math.PI / 180.0
        Dim Cos As Double = Math.Abs(Math.Cos(Rad)), Sin As Double = Math.Abs(Math.Sin(Rad))
        Dim NewWid As Integer = CInt(Math.Ceiling(Img.Width * Cos + Img.Height * Sin))
        Dim NewHgt As Integer = CInt(Math.Ceiling(Img.Width * Sin + Img.Height * Cos))
        Dim Res As New Bitmap(Math.Max(1, NewWid), Math.Max(1, NewHgt), PixelFormat.Format32bppArgb)
        Using Gra As Graphics = Graphics.FromImage(Res)
            Gra.Clear(BackColor)
            Gra.InterpolationMode = InterpolationMode.HighQualityBicubic
            Gra.TranslateTransform(NewWid / 2.0F, NewHgt / 2.0F)
            ' Screen Y points down, so a counterclockwise turn is a negative angle here.
            Gra.RotateTransform(CSng(-Angle))
            Gra.DrawImage(Img, -Img.Width / 2.0F, -Img.Height / 2.0F, Img.Width, Img.Height)
        End Using
        Return Res
    End Function

    ' Runs every pixel through the mapping; an indexed bitmap's palette, in place.
    Private Sub MapPixels(ByRef Bmp As Bitmap, ByVal Map As Func(Of Color, Color))
        If (Bmp.PixelFormat And PixelFormat.Indexed) <> 0 Then
            Dim Pal As ColorPalette = Bmp.Palette
            For I As Integer = 0 To Pal.Entries.Length - 1
                Pal.Entries(I) = Map(Pal.Entries(I))
            Next
            Bmp.Palette = Pal
            Exit Sub
        End If
        Dim Pix() As Integer = ReadPixels(Bmp)
        For I As Integer = 0 To Pix.Length - 1
            Pix(I) = Map(Color.FromArgb(Pix(I))).ToArgb
        Next
        WritePixels(Bmp, Pix)
    End Sub

    ' The pixels as 32 bit ARGB values, row by row.
    Private Function ReadPixels(ByVal Bmp As Bitmap) As Integer()
        Dim Rct As New Rectangle(0, 0, Bmp.Width, Bmp.Height)
        Dim Dat As BitmapData = Bmp.LockBits(Rct, ImageLockMode.ReadOnly, PixelFormat.Format32bppArgb)
        Dim Pix(Bmp.Width * Bmp.Height - 1) As Integer
        For Y As Integer = 0 To Bmp.Height - 1
            Marshal.Copy(Dat.Scan0 + Y * Dat.Stride, Pix, Y * Bmp.Width, Bmp.Width)
        Next
        Bmp.UnlockBits(Dat)
        Return Pix
    End Function

    ' Writes 32 bit ARGB values back, row by row.
    Private Sub WritePixels(ByVal Bmp As Bitmap, ByVal Pix() As Integer)
        Dim Rct As New Rectangle(0, 0, Bmp.Width, Bmp.Height)
        Dim Dat As BitmapData = Bmp.LockBits(Rct, ImageLockMode.WriteOnly, PixelFormat.Format32bppArgb)
        For Y As Integer = 0 To Bmp.Height - 1
            Marshal.Copy(Pix, Y * Bmp.Width, Dat.Scan0 + Y * Dat.Stride, Bmp.Width)
        Next
        Bmp.UnlockBits(Dat)
    End Sub

End Module
