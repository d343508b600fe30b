' Moves enhanced metafiles between the Windows clipboard, GDI+ Metafile objects and disk files
' through user32, gdi32 and gdiplus calls, and rasterises metafiles into bitmaps saved as PNG. The
' raw clipboard routines open the clipboard, make a private in-memory copy of the clipboard's
' metafile with CopyEnhMetaFile, and close the clipboard on their normal path. This lets the copy
' be freed or handed to a Metafile without the clipboard still owning it. Handles from
' GetHenhmetafile or CopyEnhMetaFile are freed with DeleteEnhMetaFile unless ownership passes to
' the clipboard or to a Metafile built with deleteEmf True.
Imports System.Drawing
Imports System.Runtime.InteropServices
Imports System.Windows.Forms

Public Class ClipboardMetafileHelper

    ''' <summary>
    ''' Returns True only when SetClipboardData returns the same handle it was given, meaning the
    ''' clipboard accepted the copy.
    ''' </summary>
    Public Shared Function PutEnhMetafileOnClipboard(ByVal hWnd As IntPtr, ByVal mf As System.Drawing.Imaging.Metafile) As Boolean
        Dim bResult As Boolean = False
        bResult = False

        Dim hEMF = mf.GetHenhmetafile
        If Not hEMF.Equals(IntPtr.Zero) Then
            ' A second copy is what goes to the clipboard, because the clipboard takes ownership
            ' of a handle given to SetClipboardData; the first handle is deleted at the end
            ' whatever happens.
            Dim hEMF2 = CopyEnhMetaFile(hEMF, IntPtr.Zero)
            If Not hEMF2.Equals(IntPtr.Zero) Then
                If OpenClipboard(hWnd) Then
                    ' EmptyClipboard must succeed before SetClipboardData, and emptying makes hWnd
                    ' the clipboard owner.
                    If EmptyClipboard Then
                        Dim hRes = SetClipboardData(CF_ENHMETAFILE, hEMF2)
                        bResult = hRes.Equals(hEMF2)
                    End If
                    ' Runs whether or not the data was set, since the clipboard was opened.
                    CloseClipboard()
                End If
                ' A handle the clipboard did not accept still belongs to this code and is deleted
                ' so it does not leak.
                If Not bResult Then DeleteEnhMetaFile(hEMF2)
            End If
            DeleteEnhMetaFile(hEMF)
        End If
        Return bResult
    End Function

    ''' <summary>
    ''' Returns a Bitmap of the metafile's Width by Height with the picture drawn over white, or
    ''' Nothing when no enhanced metafile could be copied.
    ''' </summary>
    Public Shared Function GetEnhMetafileFromClipboard(ByVal hWnd As IntPtr) As Image
        OpenClipboard(hWnd)
        ' The clipboard keeps ownership of the handle GetClipboardData returns, so it is copied
        ' before the clipboard closes; a null file name gives an in-memory copy.
        Dim hEMF As IntPtr = CopyEnhMetaFile(GetClipboardData(CF_ENHMETAFILE), IntPtr.Zero)
        CloseClipboard()
        If hEMF <> IntPtr.Zero Then
            ' deleteEmf True makes mf own hEMF, so disposing mf releases the copy.
            Dim mf As New Imaging.Metafile(hEMF, True)
            Dim target As New Bitmap(mf.Width, mf.Height)
            Dim g = Graphics.FromImage(target)
            g.FillRectangle(Brushes.White, 0, 0, target.Width, target.Height) ' Whiteout the background
            Dim srcRect As RectangleF
            Dim srcUnit As GraphicsUnit = GraphicsUnit.Millimeter
            ' The millimetre source bounds are mapped onto the whole pixel rectangle, so the
            ' picture fills the bitmap whatever its logical origin.
            srcRect = mf.GetBounds(srcUnit)
            g.DrawImage(mf, New Rectangle(0, 0, mf.Width, mf.Height), srcRect, srcUnit)
            g.Dispose()
            mf.Dispose()
            Return target
        End If
        Return Nothing
    End Function

    Public Shared Function SaveClipAsEmf(ByVal FilNam As String) As Boolean
        Dim bRet = False
        ' The clipboard is opened against the active window.
        If OpenClipboard(GetActiveWindow) Then
            If IsClipboardFormatAvailable(CF_ENHMETAFILE) Then
                Dim hEMF As IntPtr = CopyEnhMetaFile(GetClipboardData(CF_ENHMETAFILE), IntPtr.Zero)
                If Not hEMF.Equals(IntPtr.Zero) Then
                    ' With a file name, CopyEnhMetaFileA writes the metafile to disk and returns a
                    ' handle to that copy, needed only to confirm success and deleted at once.
                    Dim hEMF2 = CopyEnhMetaFileToFile(hEMF, FilNam)
                    If Not hEMF2.Equals(IntPtr.Zero) Then
                        DeleteEnhMetaFile(hEMF2)
                        bRet = True
                    End If
                    DeleteEnhMetaFile(hEMF)
                End If
            End If
            CloseClipboard()
        End If
        Return bRet
    End Function

    ''' <summary>
    ''' Converts the clipboard's enhanced metafile into placeable Windows metafile bytes and writes
    ''' them to FilNam, replacing any existing file.
    ''' </summary>
    Public Shared Function SaveClipAsWmf(ByVal FilNam As String) As Boolean
        Dim bRet = False
        If OpenClipboard(GetActiveWindow) Then
            If IsClipboardFormatAvailable(CF_ENHMETAFILE) Then
                Dim hEMF As IntPtr = CopyEnhMetaFile(GetClipboardData(CF_ENHMETAFILE), IntPtr.Zero)
                If hEMF <> IntPtr.Zero Then
                    Using metafileBrandNew = New System.Drawing.Imaging.Metafile(hEMF, True)
                        Dim win32Handle As IntPtr = metafileBrandNew.GetHenhmetafile()
                        ' The first call, with size 0 and no buffer, only reports how many bytes
                        ' are needed; the second call fills a buffer of exactly that size.
                        Dim bufferSize As UInt32 = GdipEmfToWmfBits(win32Handle, 0, Nothing, MM_ISOTROPIC, EmfToWmfBitsFlags.EmfToWmfBitsFlagsIncludePlaceable)
                        Dim dataCopy As Byte() = New Byte(bufferSize - 1) {}
                        GdipEmfToWmfBits(win32Handle, bufferSize, dataCopy, MM_ISOTROPIC, EmfToWmfBitsFlags.EmfToWmfBitsFlagsIncludePlaceable)
                        Using fs = New System.IO.FileStream(FilNam, System.IO.FileMode.Create)
                            fs.Write(dataCopy, 0, dataCopy.Length)
                            fs.Close()
                        End Using
                    End Using
                    DeleteEnhMetaFile(hEMF)
                    ' bRet reflects that conversion ran and the file was written, not the value
                    ' GdipEmfToWmfBits returned.
                    bRet = True
                End If
            End If
            CloseClipboard()
        End If
        Return bRet
    End Function

    ''' <summary>
    ''' Uses the managed Clipboard class; autoConvert True lets other image formats on the clipboard
    ''' be converted to Bitmap before saving as PNG.
    ''' </summary>
    Public Shared Function SaveClipAsPng(ByVal FilNam As String) As Boolean
        Dim bRet = False
        If Clipboard.GetDataObject IsNot Nothing Then
            Dim bDOB As IDataObject = Clipboard.GetDataObject()
            If bDOB.GetDataPresent(DataFormats.Bitmap) Then
                Using oIm As Image = DirectCast(bDOB.GetData(DataFormats.Bitmap, True), Image)
                    oIm.Save(FilNam, Imaging.ImageFormat.Png)
                End Using
                bRet = True
            End If
        End If
        Return bRet
    End Function

    ''' <summary>
    ''' Rasterises a metafile file at SclFac times its size onto white. Example: a 400 by 300 image
    ''' with SclFac 2.5 gives a 1000 by 750 bitmap; CInt rounds fractional sizes to the nearest even
    ''' integer on ties.
    ''' </summary>
    Public Shared Function SaveWmfAsPng(ByVal WmfFil As String, ByVal BmpFil As String, ByVal SclFac As Double) As Boolean
        Dim bRet = False
        Using oWmf = System.Drawing.Image.FromFile(WmfFil)
            Dim iWid As Integer = CInt(oWmf.Width * SclFac)
            Dim iHgt As Integer = CInt(oWmf.Height * SclFac)
            Using oBmp As New Bitmap(iWid, iHgt)
                Using Gfx = Graphics.FromImage(oBmp)
                    Gfx.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBilinear
                    Gfx.FillRectangle(Brushes.White, 0, 0, oBmp.Width, oBmp.Height)
                    ' The whole source image, in pixel units, is stretched onto the scaled bitmap.
                    Gfx.DrawImage(oWmf, New Rectangle(0, 0, oBmp.Width, oBmp.Height), 0, 0, oWmf.Width, oWmf.Height, GraphicsUnit.Pixel)
                    oBmp.Save(BmpFil, Imaging.ImageFormat.Png)
                    bRet = True
                End Using
            End Using
        End Using
        Return bRet
    End Function

    <Runtime.InteropServices.DllImport("user32.dll", EntryPoint:="OpenClipboard", ExactSpelling:=True, SetLastError:=True, CallingConvention:=CallingConvention.StdCall)> _
    Private Shared Function OpenClipboard(ByVal hWnd As IntPtr) As Boolean
    End Function

    <Runtime.InteropServices.DllImport("user32.dll", EntryPoint:="EmptyClipboard", ExactSpelling:=True, SetLastError:=True, CallingConvention:=CallingConvention.StdCall)> _
    Private Shared Function EmptyClipboard() As Boolean
    End Function

    <Runtime.InteropServices.DllImport("user32.dll", EntryPoint:="SetClipboardData", ExactSpelling:=True, SetLastError:=True, CallingConvention:=CallingConvention.StdCall)> _
    Private Shared Function SetClipboardData(ByVal uFormat As Integer, ByVal hWnd As IntPtr) As IntPtr
    End Function

    <Runtime.InteropServices.DllImport("user32.dll", EntryPoint:="GetClipboardData", ExactSpelling:=True, SetLastError:=True, CallingConvention:=CallingConvention.StdCall)> _
    Private Shared Function GetClipboardData(ByVal uFormat As Integer) As IntPtr
    End Function

    <Runtime.InteropServices.DllImport("user32.dll", EntryPoint:="CloseClipboard", ExactSpelling:=True, SetLastError:=True, CallingConvention:=CallingConvention.StdCall)> _
    Private Shared Function CloseClipboard() As Boolean
    End Function

    ''' <summary>
    ''' Bound to the ANSI CopyEnhMetaFileA; every call here passes IntPtr.Zero as the second
    ''' argument, so the copy stays in memory.
    ''' </summary>
    <Runtime.InteropServices.DllImport("gdi32.dll", EntryPoint:="CopyEnhMetaFileA", ExactSpelling:=True, SetLastError:=True, CallingConvention:=CallingConvention.StdCall)> _
    Private Shared Function CopyEnhMetaFile(ByVal hemfSrc As IntPtr, ByVal hNULL As IntPtr) As IntPtr
    End Function

    ''' <summary>
    ''' Same entry point, with the second argument marshalled as an ANSI file name for copies
    ''' written to disk.
    ''' </summary>
    Private Declare Ansi Function CopyEnhMetaFileToFile Lib "gdi32.dll" Alias "CopyEnhMetaFileA" (ByVal hemfSrc As IntPtr, ByVal lpszFile As String) As IntPtr

    <Runtime.InteropServices.DllImport("gdi32.dll", EntryPoint:="DeleteEnhMetaFile", ExactSpelling:=True, SetLastError:=True, CallingConvention:=CallingConvention.StdCall)> _
    Private Shared Function DeleteEnhMetaFile(ByVal hemfSrc As IntPtr) As Boolean
    End Function

    ''' <summary>
    ''' Returns the number of bytes written, or, when no buffer is given, the size required.
    ''' </summary>
    <Runtime.InteropServices.DllImport("gdiplus.dll", EntryPoint:="GdipEmfToWmfBits")> _
    Private Shared Function GdipEmfToWmfBits(ByVal _hEmf As IntPtr, ByVal _bufferSize As UInt32, ByVal _buffer As Byte(), ByVal _mappingMode As Integer, ByVal _flags As EmfToWmfBitsFlags) As UInt32
    End Function

    Private Declare Function GetActiveWindow Lib "user32" () As IntPtr
    Private Declare Function IsClipboardFormatAvailable Lib "user32" (ByVal wFormat As UInteger) As Boolean

    Private Const CF_METAFILEPICT As UInteger = 3
    Private Const CF_ENHMETAFILE As UInteger = 14
    Private Const MM_HIMETRIC As Integer = 3
    ''' <summary>
    ''' Mapping mode handed to GdipEmfToWmfBits.
    ''' </summary>
    Private Const MM_ISOTROPIC As Integer = 7
    Private Const MM_ANISOTROPIC As Integer = 8
    ''' <summary>
    ''' Flag values for GdipEmfToWmfBits; IncludePlaceable prefixes the output with a placeable
    ''' metafile header.
    ''' </summary>
    Private Enum EmfToWmfBitsFlags
        EmfToWmfBitsFlagsDefault = &H0
        EmfToWmfBitsFlagsEmbedEmf = &H1
        EmfToWmfBitsFlagsIncludePlaceable = &H2
        EmfToWmfBitsFlagsNoXORClip = &H4
    End Enum

End Class
