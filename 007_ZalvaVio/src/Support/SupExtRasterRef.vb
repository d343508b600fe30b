Imports System.Drawing.Drawing2D
Imports Teigha.DatabaseServices
Imports Teigha.Geometry

''' <summary>Image (raster reference) helpers of the plug-in: drawing points to and from the picture's pixels, and a part of the picture saved to a file (SupGenRasterRef points here).</summary>
Public NotInheritable Class SupExtRasterRef
  ''' <summary>The size of the image's picture in pixels.</summary>
  Private Shared Function PixelSize(ByVal RasImg As RasterImage) As Vector2d
    Dim ImgDef As RasterImageDef = RasImg.ImageDefId.GetObject(OpenMode.ForRead)
    Return ImgDef.Size
  End Function

  ''' <summary>The pixel (column, row from the top) of the picture under the drawing point.</summary>
  Public Shared Function PixelCoord(ByVal RasImg As RasterImage, ByVal DwgPnt As Point3d) As Point
    ' The point as shares a and b of the image's U and V vectors from its origin.
    Dim U As Vector3d = RasImg.U, V As Vector3d = RasImg.V
    Dim D As Vector3d = RasImg.Origin.GetVectorTo(DwgPnt)
    Dim Det As Double = U.X * V.Y - U.Y * V.X
    Dim A As Double = (D.X * V.Y - D.Y * V.X) / Det
    Dim B As Double = (U.X * D.Y - U.Y * D.X) / Det
    Dim PixSiz As Vector2d = PixelSize(RasImg)
    Return New Point(CInt(Math.Round(A * PixSiz.X)), CInt(Math.Round((1 - B) * PixSiz.Y)))
  End Function

  ''' <summary>The pixels of the picture under the drawing points.</summary>
  Public Shared Function PixelCoords(ByVal RasImg As RasterImage, ByVal PntLst As List(Of Point3d)) As List(Of Point)
    Return PntLst.Select(Function(P) PixelCoord(RasImg, P)).ToList
  End Function

  ''' <summary>The drawing point of the picture's pixel (column, row from the top).</summary>
  Public Shared Function WorldCoord(ByVal RasImg As RasterImage, ByVal PixPnt As Point) As Point3d
    Dim PixSiz As Vector2d = PixelSize(RasImg)
    Return RasImg.Origin + RasImg.U * (PixPnt.X / PixSiz.X) + RasImg.V * (1 - PixPnt.Y / PixSiz.Y)
  End Function

  ''' <summary>
  ''' Saves the part of the image's picture inside the drawing outline to the file (its type by the
  ''' extension): with CutBox only the outline's box of pixels is kept, else (by default) the picture keeps
  ''' its size; pixels outside the outline are white.
  ''' </summary>
  Public Shared Sub SaveRegion(ByVal RasImg As RasterImage, ByVal BndPts As List(Of Point3d), ByVal FilNam As String, Optional ByVal CutBox As Boolean = False)
    Dim ImgDef As RasterImageDef = RasImg.ImageDefId.GetObject(OpenMode.ForRead)
    Dim PixPts() As Point = PixelCoords(RasImg, BndPts).ToArray
    ' Read and written through streams: Mono maps a Windows path (\ separators) for streams, not for GDI+ file calls.
    Using SrcBmp As Bitmap = DotNetSupp.GenImage.LoadByStream(ImgDef.ActiveFileName)
      Dim CutRec As New Rectangle(0, 0, SrcBmp.Width, SrcBmp.Height)
      If CutBox Then
        Dim MinX As Integer = PixPts.Min(Function(P) P.X), MinY As Integer = PixPts.Min(Function(P) P.Y)
        CutRec = Rectangle.Intersect(CutRec, New Rectangle(MinX, MinY, PixPts.Max(Function(P) P.X) - MinX, PixPts.Max(Function(P) P.Y) - MinY))
      End If
      If CutRec.Width <= 0 OrElse CutRec.Height <= 0 Then Throw New ArgumentException("The outline lies outside the image.")
      Using NewBmp As New Bitmap(CutRec.Width, CutRec.Height)
        Using NewGra As Graphics = Graphics.FromImage(NewBmp)
          NewGra.Clear(System.Drawing.Color.White)
          Using ClpPth As New GraphicsPath
            ClpPth.AddPolygon(PixPts.Select(Function(P) New Point(P.X - CutRec.X, P.Y - CutRec.Y)).ToArray)
            NewGra.SetClip(ClpPth)
          End Using
          NewGra.DrawImage(SrcBmp, New Rectangle(0, 0, CutRec.Width, CutRec.Height), CutRec, GraphicsUnit.Pixel)
        End Using
        Using OutStm As New IO.FileStream(FilNam, IO.FileMode.Create)
          NewBmp.Save(OutStm, ImageFormatOf(FilNam))
        End Using
      End Using
    End Using
  End Sub

  ''' <summary>Saves the part of the image's picture inside the drawing box to the file (see the outline's SaveRegion).</summary>
  Public Shared Sub SaveRegion(ByVal RasImg As RasterImage, ByVal BndExt As Extents3d, ByVal FilNam As String, Optional ByVal CutBox As Boolean = True)
    Dim MinPnt As Point3d = BndExt.MinPoint, MaxPnt As Point3d = BndExt.MaxPoint
    SaveRegion(RasImg, New List(Of Point3d) From {MinPnt, New Point3d(MaxPnt.X, MinPnt.Y, 0), MaxPnt, New Point3d(MinPnt.X, MaxPnt.Y, 0)}, FilNam, CutBox)
  End Sub

  ''' <summary>The picture format of the file's extension (PNG when unknown).</summary>
  Private Shared Function ImageFormatOf(ByVal FilNam As String) As Imaging.ImageFormat
    Select Case IO.Path.GetExtension(FilNam).ToLowerInvariant
      Case ".jpg", ".jpeg" : Return Imaging.ImageFormat.Jpeg
      Case ".bmp" : Return Imaging.ImageFormat.Bmp
      Case ".gif" : Return Imaging.ImageFormat.Gif
      Case ".tif", ".tiff" : Return Imaging.ImageFormat.Tiff
      Case Else : Return Imaging.ImageFormat.Png
    End Select
  End Function
End Class
