' Stand-in for the CAD host (Teigha.*, Bricscad.*): the members that the plug-in's image work
' (ImgCmdUtils, ImgEditorObj and the image dialogs) calls.
Imports Teigha.Geometry

Namespace Bricscad.EditorInput

  ''' <summary>Text typed while a selection is running.</summary>
  Public Class SelectionTextInputEventArgs
    Inherits EventArgs
    Public Sub New(input As String)
      Me.Input = input
    End Sub
    Public ReadOnly Property Input As String
  End Class

End Namespace

Namespace Teigha.DatabaseServices

  Partial Public Structure DBDictionaryEntry
    ''' <summary>The entry as a plain dictionary entry (key, boxed object id), as a For Each over the dictionary reads it.</summary>
    Public Shared Widening Operator CType(entry As DBDictionaryEntry) As DictionaryEntry
      Return New DictionaryEntry(entry.Key, entry.Value)
    End Operator
  End Structure

  Partial Public Class Solid
    Public Sub New()
    End Sub
    ''' <summary>A filled shape of four corners; the third and fourth are drawn in zigzag order.</summary>
    Public Sub New(pointer1 As Point3d, pointer2 As Point3d, pointer3 As Point3d, pointer4 As Point3d)
      _Points = New List(Of Point3d) From {pointer1, pointer2, pointer3, pointer4}
    End Sub
  End Class

  <Flags>
  Public Enum ImageDisplayOptions
    Show = 1
    ShowUnAligned = 2
    Clip = 4
    Transparent = 8
  End Enum

  Partial Public Class RasterImage
    Public Property DisplayOptions As ImageDisplayOptions = ImageDisplayOptions.Show
    Public Property ShowImage As Boolean = True
    ''' <summary>Ties the image to its definition.</summary>
    Public Sub AssociateRasterDef(imageDef As RasterImageDef)
      ImageDefId = imageDef.ObjectId
    End Sub
  End Class

  Partial Public Class RasterImageDef
    Friend _MMPerPixel As Vector2d
    ''' <summary>Millimetres per pixel from the image file's resolution (dots per inch), read by Load.</summary>
    Public ReadOnly Property ResolutionMMPerPixel As Vector2d
      Get
        If Not _Loaded Then Return New Vector2d(0, 0)
        Dim fil As String = If(ActiveFileName <> "", ActiveFileName, SourceFileName)
        Using img As System.Drawing.Image = System.Drawing.Image.FromFile(fil)
          Return New Vector2d(25.4 / img.HorizontalResolution, 25.4 / img.VerticalResolution)
        End Using
      End Get
    End Property
  End Class

End Namespace

Namespace Bricscad.Windows
  Partial Public Class Window
    ''' <summary>The native window's handle: the stand-in shows no drawing window, so it is zero.</summary>
    Public ReadOnly Property Handle As IntPtr
      Get
        Return IntPtr.Zero
      End Get
    End Property
  End Class
End Namespace

Namespace Bricscad.ApplicationServices
  Partial Public Class Document
    ''' <summary>The drawing's window; the stand-in has none on screen, so it covers the main window.</summary>
    Public ReadOnly Property Window As Bricscad.Windows.Window
      Get
        Return Application.MainWindow
      End Get
    End Property
  End Class
End Namespace

Namespace Bricscad.EditorInput
  Partial Public Class Editor
    ''' <summary>The pixel of the drawing window's client area where the current view shows the (world) point.</summary>
    Public Function PointToScreen(pt As Point3d, viewportNumber As Integer) As System.Drawing.Point
      Dim vue As Teigha.DatabaseServices.ViewTableRecord = GetCurrentView()
      Dim sz As System.Drawing.Size = Bricscad.ApplicationServices.Application.MainWindow.GetSize
      Dim x As Double = (pt.X - (vue.CenterPoint.X - vue.Width / 2)) / vue.Width * sz.Width
      Dim y As Double = ((vue.CenterPoint.Y + vue.Height / 2) - pt.Y) / vue.Height * sz.Height
      Return New System.Drawing.Point(CInt(Math.Round(x)), CInt(Math.Round(y)))
    End Function
  End Class
End Namespace
