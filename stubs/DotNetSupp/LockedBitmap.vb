' Stand-in for the maker's support library DotNetSupp (not to be had): LockedBitmap, fast pixel
' access to a bitmap. The pixels are read once as 32 bit ARGB values; GetPixel and SetPixel work
' on that copy, and Dispose writes it back into the bitmap.
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices

Public Class LockedBitmap
    Implements IDisposable

    Private ReadOnly Bmp As Bitmap
    Private ReadOnly Pix() As Integer
    Private Changed As Boolean
    Private Disposed As Boolean

    Public ReadOnly Property Width As Integer
    Public ReadOnly Property Height As Integer

    ''' <summary>
    ''' Reads the bitmap's pixels. The bitmap must not be in an indexed pixel format for changes
    ''' to be written back.
    ''' </summary>
    Public Sub New(ByVal Source As Bitmap)
        Bmp = Source
        Width = Source.Width
        Height = Source.Height
        ReDim Pix(Width * Height - 1)
        Dim Dat As BitmapData = Bmp.LockBits(New Rectangle(0, 0, Width, Height), ImageLockMode.ReadOnly, PixelFormat.Format32bppArgb)
        For Y As Integer = 0 To Height - 1
            Marshal.Copy(Dat.Scan0 + Y * Dat.Stride, Pix, Y * Width, Width)
        Next
        Bmp.UnlockBits(Dat)
    End Sub

    Public Function GetPixel(ByVal X As Integer, ByVal Y As Integer) As Color
        Return Color.FromArgb(Pix(Y * Width + X))
    End Function

    Public Sub SetPixel(ByVal X As Integer, ByVal Y As Integer, ByVal Col As Color)
        Pix(Y * Width + X) = Col.ToArgb
        Changed = True
    End Sub

    ''' <summary>
    ''' Writes the changed pixels back into the bitmap.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        If Disposed Then Exit Sub
        Disposed = True
        If Not Changed Then Exit Sub
        Dim Dat As BitmapData = Bmp.LockBits(New Rectangle(0, 0, Width, Height), ImageLockMode.WriteOnly, PixelFormat.Format32bppArgb)
        For Y As Integer = 0 To Height - 1
            Marshal.Copy(Pix, Y * Width, Dat.Scan0 + Y * Dat.Stride, Width)
        Next
        Bmp.UnlockBits(Dat)
    End Sub

End Class
