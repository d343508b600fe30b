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

  Public Delegate Sub SelectionTextInputEventHandler(sender As Object, e As SelectionTextInputEventArgs)

  Partial Public Class PromptSelectionOptions
    ''' <summary>A keyword typed at the selection prompt: the handler gets it in capitals.</summary>
    Public Event KeywordInput As SelectionTextInputEventHandler
    ''' <summary>Raises KeywordInput when the answer names one of the keywords; True when it did.</summary>
    Friend Function TakeKeyword(answer As String) As Boolean
      If Keywords.Count = 0 OrElse answer.Trim = "" Then Return False
      Dim kw As Keyword = Keywords.Match(answer.Trim)
      If kw Is Nothing Then Return False
      RaiseEvent KeywordInput(Me, New SelectionTextInputEventArgs(kw.GlobalName.ToUpperInvariant))
      Return True
    End Function
  End Class

  Partial Public Class KeywordCollection
    ''' <summary>The keywords as the prompt shows them, "[A/B]".</summary>
    Public Function GetDisplayString(showNoDefault As Boolean) As String
      Return Display()
    End Function
  End Class

End Namespace

Namespace Teigha.DatabaseServices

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
    ''' <summary>Millimetres per pixel from the image file's resolution (dots per inch), read by Load; 96 dpi where the file gives none.</summary>
    Public ReadOnly Property ResolutionMMPerPixel As Vector2d
      Get
        If Not _Loaded Then Return New Vector2d(0, 0)
        Dim fil As String = If(ActiveFileName <> "", ActiveFileName, SourceFileName)
        Using fs As New IO.FileStream(fil, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite), img As System.Drawing.Image = System.Drawing.Image.FromStream(fs)
          Return New Vector2d(25.4 / If(img.HorizontalResolution > 0, img.HorizontalResolution, 96), 25.4 / If(img.VerticalResolution > 0, img.VerticalResolution, 96))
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

Namespace Teigha.Geometry

  Partial Public Structure Point3d
    ''' <summary>The coordinate by index: 0 X, 1 Y, 2 Z.</summary>
    Default Public ReadOnly Property Item(index As Integer) As Double
      Get
        Select Case index
          Case 0 : Return X
          Case 1 : Return Y
          Case 2 : Return Z
        End Select
        Throw New IndexOutOfRangeException()
      End Get
    End Property
  End Structure

  Partial Public Structure Matrix3d
    ''' <summary>The transform that undoes this one.</summary>
    Public Function Inverse() As Matrix3d
      Return Inverse(Me)
    End Function
    ''' <summary>Where the transform takes the world's axes: its translation and the images of the X, Y and Z unit vectors.</summary>
    Public ReadOnly Property CoordinateSystem3d As CoordinateSystem3d
      Get
        Return New CoordinateSystem3d(New Point3d(Me(0, 3), Me(1, 3), Me(2, 3)), New Vector3d(Me(0, 0), Me(1, 0), Me(2, 0)), New Vector3d(Me(0, 1), Me(1, 1), Me(2, 1)))
      End Get
    End Property
  End Structure

  ''' <summary>A straight piece between two points.</summary>
  Public Class LineSegment3d
    Public ReadOnly Property StartPoint As Point3d
    Public ReadOnly Property EndPoint As Point3d
    Public Sub New(startPoint As Point3d, endPoint As Point3d)
      Me.StartPoint = startPoint : Me.EndPoint = endPoint
    End Sub
    Public ReadOnly Property Length As Double
      Get
        Return StartPoint.DistanceTo(EndPoint)
      End Get
    End Property
  End Class

End Namespace

Namespace Teigha.DatabaseServices

  Public Enum ClipBoundaryType
    Invalid = 0
    Rect = 1
    Poly = 2
  End Enum

  Partial Public Class RasterImage
    Friend _ClipBoundary As Point2dCollection
    ''' <summary>The picture's size in pixels, from its definition.</summary>
    Private ReadOnly Property PixelSize As Vector2d
      Get
        Dim d As RasterImageDef = TryCast(ImageDefId.Slot?.Obj, RasterImageDef)
        Return If(d Is Nothing, New Vector2d(0, 0), d.Size)
      End Get
    End Property
    ''' <summary>The placed width (length of U) in drawing units.</summary>
    Public ReadOnly Property Width As Double
      Get
        Return U.Length
      End Get
    End Property
    ''' <summary>The placed height (length of V) in drawing units.</summary>
    Public ReadOnly Property Height As Double
      Get
        Return V.Length
      End Get
    End Property
    Public ReadOnly Property ImageWidth As Integer
      Get
        Return CInt(PixelSize.X)
      End Get
    End Property
    Public ReadOnly Property ImageHeight As Integer
      Get
        Return CInt(PixelSize.Y)
      End Get
    End Property
    ''' <summary>The insertion point: the lower left corner.</summary>
    Public ReadOnly Property Position As Point3d
      Get
        Return Origin
      End Get
    End Property
    ''' <summary>
    ''' From pixels (column, row from the top; the picture's upper left corner is 0,0 and its lower
    ''' right corner is width,height) to the drawing.
    ''' </summary>
    Public ReadOnly Property PixelToModelTransform As Matrix3d
      Get
        Dim sz As Vector2d = PixelSize
        If sz.X <= 0 OrElse sz.Y <= 0 Then Throw New Teigha.Runtime.Exception(Teigha.Runtime.ErrorStatus.NotApplicable)
        Dim x As Vector3d = U * (1 / sz.X), y As Vector3d = V * (-1 / sz.Y), z As Vector3d = U.CrossProduct(V).GetNormal
        Dim o As Point3d = Origin + V
        Return New Matrix3d(New Double() {x.X, y.X, z.X, o.X, x.Y, y.Y, z.Y, o.Y, x.Z, y.Z, z.Z, o.Z, 0, 0, 0, 1})
      End Get
    End Property
    ''' <summary>Sets the clip outline, in pixels (see PixelToModelTransform), and clips the image; a rectangle is given by two corners.</summary>
    Public Sub SetClipBoundary(type As ClipBoundaryType, points As Point2dCollection)
      If type = ClipBoundaryType.Rect AndAlso points.Count = 2 Then
        Dim a As Point2d = points(0), b As Point2d = points(1)
        _ClipBoundary = New Point2dCollection({a, New Point2d(b.X, a.Y), b, New Point2d(a.X, b.Y)})
      ElseIf type = ClipBoundaryType.Poly AndAlso points.Count > 2 Then
        _ClipBoundary = New Point2dCollection(points.ToArray)
      Else
        Throw New Teigha.Runtime.Exception(Teigha.Runtime.ErrorStatus.InvalidInput)
      End If
      IsClipped = True
    End Sub
    ''' <summary>The clip outline in pixels; unclipped, the picture's frame from its lower left corner, up its left edge first.</summary>
    Public Function GetClipBoundary() As Point2dCollection
      If _ClipBoundary IsNot Nothing Then Return New Point2dCollection(_ClipBoundary.ToArray)
      Dim sz As Vector2d = PixelSize
      Return New Point2dCollection({New Point2d(0, sz.Y), New Point2d(0, 0), New Point2d(sz.X, 0), New Point2d(sz.X, sz.Y)})
    End Function
    ''' <summary>The clip outline (or frame) in the drawing, closed: the first point repeated at the end.</summary>
    Public Function GetVertices() As Point3dCollection
      Dim m As Matrix3d = PixelToModelTransform
      Dim r As New Point3dCollection
      For Each p As Point2d In GetClipBoundary()
        r.Add(New Point3d(p.X, p.Y, 0).TransformBy(m))
      Next
      r.Add(r(0))
      Return r
    End Function
  End Class

  Partial Public MustInherit Class Entity
    ''' <summary>The pieces of the entity, not in any drawing: a block reference gives its block's entities; others are not broken up here.</summary>
    Public Sub Explode(entitySet As DBObjectCollection)
      If TypeOf Me Is BlockReference Then
        CType(Me, BlockReference).Explode(entitySet)
      Else
        Throw New Teigha.Runtime.Exception(Teigha.Runtime.ErrorStatus.NotApplicable)
      End If
    End Sub
  End Class

End Namespace
