' Stand-in for the CAD host (Teigha.*): the members that the plug-in's drawing and entity support
' (SupExtDatabase, SupExtEntity, SupExtBlockRec, SupExtBlockRef, GenOther ...) needs: attribute
' definitions and the copy of a definition into a reference, text style fonts, the RGB value of a
' colour, and raster image definitions with the drawing's image dictionary.
Imports Teigha.Runtime
Imports Teigha.Geometry

Namespace Teigha.Colors

  Partial Public NotInheritable Class Color
    ''' <summary>The colour as RGB: the index's colour of the host's 256-colour palette, or the true colour.</summary>
    Public ReadOnly Property ColorValue As System.Drawing.Color
      Get
        If ColorMethod = ColorMethod.ByColor Then Return System.Drawing.Color.FromArgb(Red, Green, Blue)
        Return AciRgb(If(ColorMethod = ColorMethod.ByAci OrElse ColorMethod = ColorMethod.Foreground, ColorIndex, 7S))
      End Get
    End Property

    ''' <summary>
    ''' The palette: 1-9 are named colours; 10-249 run through 24 hues 15 degrees apart, ten shades
    ''' each (full and half saturation at five brightness steps); 250-255 are greys.
    ''' </summary>
    Friend Shared Function AciRgb(idx As Short) As System.Drawing.Color
      Select Case idx
        Case 1 : Return System.Drawing.Color.FromArgb(255, 0, 0)
        Case 2 : Return System.Drawing.Color.FromArgb(255, 255, 0)
        Case 3 : Return System.Drawing.Color.FromArgb(0, 255, 0)
        Case 4 : Return System.Drawing.Color.FromArgb(0, 255, 255)
        Case 5 : Return System.Drawing.Color.FromArgb(0, 0, 255)
        Case 6 : Return System.Drawing.Color.FromArgb(255, 0, 255)
        Case 8 : Return System.Drawing.Color.FromArgb(128, 128, 128)
        Case 9 : Return System.Drawing.Color.FromArgb(192, 192, 192)
        Case 10 To 249
          Dim hue As Double = ((idx \ 10) - 1) * 15.0
          Dim bri As Double = {1.0, 0.65, 0.5, 0.3, 0.15}((idx Mod 10) \ 2)
          Dim sat As Double = If(idx Mod 2 = 0, 1.0, 0.5)
          Dim rgb(2) As Double
          For k As Integer = 0 To 2
            ' Each channel of a fully saturated hue (HSV with S = V = 1).
            Dim n As Double = ({5.0, 3.0, 1.0}(k) + hue / 60) Mod 6
            rgb(k) = 1 - Math.Max(0, Math.Min(Math.Min(n, 4 - n), 1))
            rgb(k) = bri * (1 - sat * (1 - rgb(k)))
          Next
          Return System.Drawing.Color.FromArgb(CInt(rgb(0) * 255), CInt(rgb(1) * 255), CInt(rgb(2) * 255))
        Case 250 To 255
          Dim g As Integer = {51, 80, 105, 130, 190, 255}(idx - 250)
          Return System.Drawing.Color.FromArgb(g, g, g)
        Case Else : Return System.Drawing.Color.FromArgb(255, 255, 255)
      End Select
    End Function
  End Class

End Namespace

Namespace Teigha.GraphicsInterface

  ''' <summary>A text style's font: type face, bold, italic.</summary>
  Partial Public Structure FontDescriptor
    Public ReadOnly Property TypeFace As String
    Public ReadOnly Property Bold As Boolean
    Public ReadOnly Property Italic As Boolean
    Public ReadOnly Property CharacterSet As Integer
    Public ReadOnly Property PitchAndFamily As Integer
    Public Sub New(typeFace As String, bold As Boolean, italic As Boolean, characterSet As Integer, pitchAndFamily As Integer)
      Me.TypeFace = typeFace : Me.Bold = bold : Me.Italic = italic : Me.CharacterSet = characterSet : Me.PitchAndFamily = pitchAndFamily
    End Sub
  End Structure

End Namespace

Namespace Teigha.DatabaseServices

  Partial Public Class TextStyleTableRecord
    Friend _FontFace As String = ""
    Friend _FontBold As Boolean
    Friend _FontItalic As Boolean
    ''' <summary>The style's TrueType font; "" as type face means the style uses its font file.</summary>
    Public Property Font As Teigha.GraphicsInterface.FontDescriptor
      Get
        Return New Teigha.GraphicsInterface.FontDescriptor(_FontFace, _FontBold, _FontItalic, 0, 0)
      End Get
      Set(value As Teigha.GraphicsInterface.FontDescriptor)
        _FontFace = If(value.TypeFace, "") : _FontBold = value.Bold : _FontItalic = value.Italic
      End Set
    End Property
  End Class

  ''' <summary>An attribute's definition in a block: its tag, prompt and default text.</summary>
  Partial Public Class AttributeDefinition
    Inherits DBText
    Public Property Tag As String = ""
    Public Property Prompt As String = ""
    Public Property Constant As Boolean
    Public Property Invisible As Boolean
    Public Property Verifiable As Boolean
    Public Property Preset As Boolean
    Public Sub New()
    End Sub
    Public Sub New(position As Point3d, text As String, tag As String, prompt As String, style As ObjectId)
      Me.Position = position : TextString = text : Me.Tag = tag : Me.Prompt = prompt : TextStyleId = style
    End Sub
    Friend Overrides ReadOnly Property ClassName As String
      Get
        Return "AcDbAttributeDefinition"
      End Get
    End Property
    Friend Overrides ReadOnly Property DxfName As String
      Get
        Return "ATTDEF"
      End Get
    End Property
  End Class

  Partial Public Class AttributeReference
    ''' <summary>Takes the definition's tag, text and look (multiline, with its width, where the definition is), placed by the block reference's transform.</summary>
    Public Sub SetAttributeFromBlock(attDef As AttributeDefinition, blkXform As Matrix3d)
      Tag = attDef.Tag : Invisible = attDef.Invisible : TextString = attDef.TextString
      _MText = If(attDef.IsMTextAttributeDefinition, CType(attDef.MTextAttributeDefinition.Clone, MText), Nothing)
      Height = attDef.Height : WidthFactor = attDef.WidthFactor : Oblique = attDef.Oblique : Rotation = attDef.Rotation
      TextStyleId = attDef.TextStyleId : HorizontalMode = attDef.HorizontalMode : VerticalMode = attDef.VerticalMode
      _Layer = attDef._Layer : _Color = attDef._Color : _Linetype = attDef._Linetype
      Position = attDef.Position : AlignmentPoint = attDef.AlignmentPoint
      TransformBy(blkXform)
    End Sub
  End Class

  Partial Public Class BlockTableRecord
    Public ReadOnly Property HasAttributeDefinitions As Boolean
      Get
        Return Me.Any(Function(i) TypeOf i.Slot.Obj Is AttributeDefinition)
      End Get
    End Property
  End Class

  Partial Public Class RasterImageDef
    Friend _Loaded As Boolean
    Public ReadOnly Property IsLoaded As Boolean
      Get
        Return _Loaded
      End Get
    End Property
    ''' <summary>Reads the image file: its size in pixels, colour depth and type; a missing or unreadable file throws eFileNotFound.</summary>
    Public Sub Load()
      Dim fil As String = If(ActiveFileName <> "", ActiveFileName, SourceFileName)
      If Not IO.File.Exists(fil) Then Throw New Teigha.Runtime.Exception(ErrorStatus.FileNotFound)
      Try
        Using fs As New IO.FileStream(fil, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite), img As System.Drawing.Image = System.Drawing.Image.FromStream(fs)
          Size = New Vector2d(img.Width, img.Height)
          ColorDepth = System.Drawing.Image.GetPixelFormatSize(img.PixelFormat)
        End Using
      Catch exc As OutOfMemoryException
        Throw New Teigha.Runtime.Exception(ErrorStatus.FileNotFound)
      End Try
      ActiveFileName = fil
      FileType = IO.Path.GetExtension(fil).TrimStart("."c).ToUpperInvariant
      _Loaded = True
    End Sub
    Public Sub Unload(modifyDatabase As Boolean)
      _Loaded = False
    End Sub
    ''' <summary>The id of the drawing's image dictionary (ACAD_IMAGE_DICT), Null when it has none.</summary>
    Public Shared Function GetImageDictionary(db As Database) As ObjectId
      Dim nod As DBDictionary = db.RawObject(db.NamedObjectsDictionaryId)
      Return If(nod.Contains("ACAD_IMAGE_DICT"), nod.GetAt("ACAD_IMAGE_DICT"), ObjectId.Null)
    End Function
    ''' <summary>Makes the drawing's image dictionary; it must not be there yet.</summary>
    Public Shared Function CreateImageDictionary(db As Database) As ObjectId
      If Not GetImageDictionary(db).IsNull Then Throw New Teigha.Runtime.Exception(ErrorStatus.DuplicateRecordName)
      Dim nod As DBDictionary = db.RawObject(db.NamedObjectsDictionaryId)
      db.TransactionManager.TopTransaction?.OpenForWrite(nod)
      Return nod.SetAt("ACAD_IMAGE_DICT", New DBDictionary)
    End Function
  End Class

End Namespace

Namespace Teigha.DatabaseServices

  Partial Public Class Dimension
    Friend _DimensionText As String = ""
    ''' <summary>The text that replaces the measurement: "" shows the measurement, "&lt;&gt;" stands for it inside other text.</summary>
    Public Property DimensionText As String
      Get
        Return _DimensionText
      End Get
      Set(value As String)
        _DimensionText = If(value, "")
      End Set
    End Property
  End Class

End Namespace

Namespace Teigha.DatabaseServices

  Partial Public MustInherit Class Entity
    ''' <summary>Takes the other entity's layer, colour, line type, line type scale, line weight and visibility.</summary>
    Public Sub SetPropertiesFrom(entity As Entity)
      _Layer = entity._Layer : _Color = entity._Color : _Linetype = entity._Linetype
      _LinetypeScale = entity._LinetypeScale : _LineWeight = entity._LineWeight : _Visible = entity._Visible
    End Sub
  End Class

End Namespace

Namespace Teigha.DatabaseServices

  ''' <summary>A list of objects not (yet) in a drawing, such as the pieces of an exploded entity.</summary>
  Partial Public Class DBObjectCollection
    Inherits System.Collections.ObjectModel.Collection(Of DBObject)
  End Class

  Partial Public Class BlockReference
    ''' <summary>The block's entities (and the reference's constant-free attributes as text) placed by the reference's transform, not in any drawing.</summary>
    Public Sub Explode(entitySet As DBObjectCollection)
      Dim m As Matrix3d = BlockTransform
      For Each id As ObjectId In CType(BlockTableRecord.Slot.Obj, BlockTableRecord)
        Dim e As Entity = CType(id.Slot.Obj, Entity)
        If TypeOf e Is AttributeDefinition Then Continue For
        ' Each piece keeps its own layer and colour (layer 0 and ByBlock too), as the host's Explode gives them.
        entitySet.Add(e.GetTransformedCopy(m))
      Next
    End Sub
  End Class

  ''' <summary>A copy that is in no drawing.</summary>
  Partial Public MustInherit Class Entity
    Public Function Clone() As Object
      Return GetTransformedCopy(Matrix3d.Identity)
    End Function
  End Class

  Public Enum BooleanOperationType
    BoolUnite = 0
    BoolIntersect = 1
    BoolSubtract = 2
  End Enum

  ''' <summary>A plane area: its loops as closed point rings (one inside an odd number of the others a hole), flattened with their sizes.</summary>
  Partial Public Class Region
    Friend _Pts As New List(Of Point3d)
    Friend _LoopSizes As New List(Of Integer)
    Public Sub New()
    End Sub
    Friend Iterator Function Loops() As IEnumerable(Of List(Of Point3d))
      Dim k As Integer = 0
      For Each n As Integer In _LoopSizes
        Yield _Pts.GetRange(k, n) : k += n
      Next
    End Function
    Friend Shared Function RingArea(r As List(Of Point3d)) As Double
      Dim a As Double = 0
      For i As Integer = 0 To r.Count - 1
        Dim p As Point3d = r(i), q As Point3d = r((i + 1) Mod r.Count)
        a += p.X * q.Y - q.X * p.Y
      Next
      Return Math.Abs(a) / 2
    End Function
    Public ReadOnly Property Area As Double
      Get
        Dim lps As List(Of List(Of Point3d)) = Loops.ToList, a As Double = 0
        Dim pds As List(Of Clipper2Lib.PathD) = lps.Select(Function(r) New Clipper2Lib.PathD(r.Select(Function(p) New Clipper2Lib.PointD(p.X, p.Y)))).ToList
        For i As Integer = 0 To lps.Count - 1
          Dim n As Integer = Enumerable.Range(0, pds.Count).Count(Function(k) k <> i AndAlso Clipper2Lib.Clipper.PointInPolygon(pds(i)(0), pds(k)) = Clipper2Lib.PointInPolygonResult.IsInside)
          a += If(n Mod 2 = 1, -1, 1) * RingArea(lps(i))
        Next
        Return a
      End Get
    End Property
    ''' <summary>The points of a closed curve (a circle, a full ellipse, a closed lightweight polyline, or a closed planar 2D or 3D polyline), arcs cut into short chords.</summary>
    Friend Shared Function Ring(c As Curve) As List(Of Point3d)
      Dim r As New List(Of Point3d)
      If TypeOf c Is Circle Then
        Dim ci As Circle = CType(c, Circle)
        For k As Integer = 0 To 63
          r.Add(ci.Center + New Vector3d(ci.Radius * Math.Cos(k * Math.PI / 32), ci.Radius * Math.Sin(k * Math.PI / 32), 0))
        Next
      ElseIf TypeOf c Is Ellipse AndAlso Math.Abs(CType(c, Ellipse).EndAngle - CType(c, Ellipse).StartAngle - 2 * Math.PI) < 0.000000001 Then
        Dim el As Ellipse = CType(c, Ellipse), minor As Vector3d = el.Normal.CrossProduct(el.MajorAxis).GetNormal * el.MinorRadius
        For k As Integer = 0 To 63
          r.Add(el.Center + el.MajorAxis * Math.Cos(k * Math.PI / 32) + minor * Math.Sin(k * Math.PI / 32))
        Next
      ElseIf TypeOf c Is Polyline2d AndAlso c.Closed AndAlso c.IsPlanar Then
        r = Ring(CType(c, Polyline2d).Light)
      ElseIf TypeOf c Is Polyline3d AndAlso c.Closed AndAlso c.IsPlanar Then
        r = CType(c, Polyline3d).Positions
      ElseIf TypeOf c Is Polyline AndAlso CType(c, Polyline).Closed Then
        Dim pl As Polyline = CType(c, Polyline)
        For i As Integer = 0 To pl.NumberOfVertices - 1
          Dim p As Point3d = pl.GetPoint3dAt(i), q As Point3d = pl.GetPoint3dAt((i + 1) Mod pl.NumberOfVertices)
          Dim b As Double = pl.GetBulgeAt(i)
          r.Add(p)
          If b <> 0 Then
            ' The arc through p and q whose bulge is tan(sweep / 4).
            Dim sweep As Double = 4 * Math.Atan(b), chord As Double = p.DistanceTo(q)
            Dim rad As Double = chord / (2 * Math.Sin(Math.Abs(sweep) / 2))
            Dim mid As New Point3d((p.X + q.X) / 2, (p.Y + q.Y) / 2, p.Z)
            Dim nrm As New Vector3d(-(q.Y - p.Y) / chord, (q.X - p.X) / chord, 0)
            Dim cen As Point3d = mid + nrm * (rad * Math.Cos(sweep / 2) * Math.Sign(b))
            Dim a0 As Double = Math.Atan2(p.Y - cen.Y, p.X - cen.X)
            For k As Integer = 1 To 15
              Dim a As Double = a0 + sweep * k / 16
              r.Add(New Point3d(cen.X + rad * Math.Cos(a), cen.Y + rad * Math.Sin(a), p.Z))
            Next
          End If
        Next
      Else
        Throw New Teigha.Runtime.Exception(ErrorStatus.InvalidInput, "Not a closed loop")
      End If
      Return r
    End Function
    ''' <summary>One region per closed curve (circles, full ellipses and closed planar polylines) of the set.</summary>
    Public Shared Function CreateFromCurves(curveSegments As DBObjectCollection) As DBObjectCollection
      Dim res As New DBObjectCollection
      For Each o As DBObject In curveSegments
        Dim r As New Region
        r._Pts = Ring(CType(o, Curve))
        r._LoopSizes.Add(r._Pts.Count)
        r.SetPropertiesFrom(CType(o, Entity))
        res.Add(r)
      Next
      Return res
    End Function
    ''' <summary>Subtract: the other region's outer loop becomes a hole when it lies inside this one's; unite: its loops join when apart, or the outlines merge when they overlap (DrawingAids.vb). Others are not done.</summary>
    Public Sub BooleanOperation(operation As BooleanOperationType, otherRegion As Region)
      Dim mine As Extents3d = GeometricExtents, his As Extents3d = otherRegion.GeometricExtents
      Dim inside As Boolean = his.MinPoint.X >= mine.MinPoint.X AndAlso his.MinPoint.Y >= mine.MinPoint.Y AndAlso his.MaxPoint.X <= mine.MaxPoint.X AndAlso his.MaxPoint.Y <= mine.MaxPoint.Y
      Dim apart As Boolean = his.MinPoint.X > mine.MaxPoint.X OrElse his.MaxPoint.X < mine.MinPoint.X OrElse his.MinPoint.Y > mine.MaxPoint.Y OrElse his.MaxPoint.Y < mine.MinPoint.Y
      If operation = BooleanOperationType.BoolSubtract AndAlso inside Then
        Dim outer As List(Of Point3d) = otherRegion.Loops.First
        _Pts.AddRange(outer) : _LoopSizes.Add(outer.Count)
      ElseIf operation = BooleanOperationType.BoolUnite AndAlso apart Then
        _Pts.AddRange(otherRegion._Pts) : _LoopSizes.AddRange(otherRegion._LoopSizes)
      ElseIf operation = BooleanOperationType.BoolUnite Then
        UniteOverlapping(otherRegion)
      Else
        Throw New Teigha.Runtime.Exception(ErrorStatus.NotImplementedYet)
      End If
      otherRegion._Pts.Clear() : otherRegion._LoopSizes.Clear()
    End Sub
    Friend Overrides ReadOnly Property DxfName As String
      Get
        Return "REGION"
      End Get
    End Property
    Public Overrides ReadOnly Property GeometricExtents As Extents3d
      Get
        If _Pts.Count = 0 Then Throw New Teigha.Runtime.Exception(ErrorStatus.InvalidExtents)
        Return BoxOf(_Pts.ToArray)
      End Get
    End Property
    Public Overrides Sub TransformBy(transform As Matrix3d)
      _Pts = _Pts.Select(Function(p) p.TransformBy(transform)).ToList
    End Sub
  End Class

  Public Enum HatchPatternType
    UserDefined = 0
    PreDefined = 1
    CustomDefined = 2
  End Enum

  <Flags>
  Public Enum HatchLoopTypes
    [Default] = 0
    External = 1
    Polyline = 2
    Derived = 4
    Textbox = 8
    Outermost = 16
  End Enum

  ''' <summary>A hatch: its pattern and its loops, each the ids of its boundary objects; the filled ring of each loop is kept when evaluated.</summary>
  Partial Public Class Hatch
    Friend _Boundary As New List(Of ObjectId)
    Friend _LoopSizes As New List(Of Integer)
    Friend _LoopTypes As New List(Of Integer)
    Friend _Pts As New List(Of Point3d)
    Public Property PatternName As String = ""
    Public Property PatternType As HatchPatternType
    Public Property PatternScale As Double = 1
    Public Property PatternAngle As Double
    Public Property Associative As Boolean
    Public Property Elevation As Double
    Public Property Normal As Vector3d = Vector3d.ZAxis
    Public Sub New()
    End Sub
    Public Sub SetHatchPattern(patType As HatchPatternType, name As String)
      PatternType = patType : PatternName = If(name, "").ToUpperInvariant
    End Sub
    Public ReadOnly Property NumberOfLoops As Integer
      Get
        Return _LoopSizes.Count
      End Get
    End Property
    Public Sub AppendLoop(loopType As HatchLoopTypes, dbObjIds As ObjectIdCollection)
      For Each id As ObjectId In dbObjIds
        If Not TypeOf id.Slot?.Obj Is Curve Then Throw New Teigha.Runtime.Exception(ErrorStatus.InvalidInput)
        _Boundary.Add(id)
      Next
      _LoopSizes.Add(dbObjIds.Count) : _LoopTypes.Add(CInt(loopType))
    End Sub
    ''' <summary>Works out the filled rings from the boundary objects (each loop of one closed circle or polyline).</summary>
    Public Sub EvaluateHatch(underEstimateNumLines As Boolean)
      _Pts.Clear()
      For Each id As ObjectId In _Boundary
        _Pts.AddRange(Region.Ring(CType(id.Slot.Obj, Curve)))
      Next
    End Sub
    Public ReadOnly Property Area As Double
      Get
        Dim a As Double = 0, first As Boolean = True
        For Each id As ObjectId In _Boundary
          Dim r As List(Of Point3d) = Region.Ring(CType(id.Slot.Obj, Curve))
          a += If(first, 1, -1) * Region.RingArea(r) : first = False
        Next
        Return a
      End Get
    End Property
    Friend Overrides ReadOnly Property DxfName As String
      Get
        Return "HATCH"
      End Get
    End Property
    Public Overrides ReadOnly Property GeometricExtents As Extents3d
      Get
        If _Pts.Count = 0 Then Throw New Teigha.Runtime.Exception(ErrorStatus.InvalidExtents)
        Return BoxOf(_Pts.ToArray)
      End Get
    End Property
    Public Overrides Sub TransformBy(transform As Matrix3d)
      _Pts = _Pts.Select(Function(p) p.TransformBy(transform)).ToList
      PatternScale *= UniformScale(transform)
      PatternAngle = TurnAngle(transform, PatternAngle)
    End Sub
  End Class

  ''' <summary>A leader: a line through its vertices, the arrow at the first, its annotation (an MText) at the last.</summary>
  Partial Public Class Leader
    Inherits Curve
    Friend _Vertices As New List(Of Point3d)
    Public Property Annotation As ObjectId
    Public Property HasArrowHead As Boolean = True
    Public Property DimensionStyle As ObjectId
    Public Sub New()
    End Sub
    Public Function AppendVertex(pt As Point3d) As Boolean
      _Vertices.Add(pt) : Return True
    End Function
    Public ReadOnly Property NumVertices As Integer
      Get
        Return _Vertices.Count
      End Get
    End Property
    Public Function VertexAt(index As Integer) As Point3d
      Return _Vertices(index)
    End Function
    Public Overrides Property StartPoint As Point3d
      Get
        Return _Vertices(0)
      End Get
      Set(value As Point3d)
        _Vertices(0) = value
      End Set
    End Property
    Public Overrides Property EndPoint As Point3d
      Get
        Return _Vertices(_Vertices.Count - 1)
      End Get
      Set(value As Point3d)
        _Vertices(_Vertices.Count - 1) = value
      End Set
    End Property
    Friend Overrides ReadOnly Property DxfName As String
      Get
        Return "LEADER"
      End Get
    End Property
    Public Overrides ReadOnly Property GeometricExtents As Extents3d
      Get
        Return BoxOf(_Vertices.ToArray)
      End Get
    End Property
    Public Overrides Sub TransformBy(transform As Matrix3d)
      _Vertices = _Vertices.Select(Function(p) p.TransformBy(transform)).ToList
    End Sub
  End Class

  Public Enum ContentType
    NoneContent = 0
    BlockContent = 1
    MTextContent = 2
    ToleranceContent = 3
  End Enum

  ''' <summary>A multileader: leader lines (each its vertices, the first the arrow) and its text (kept as the text's own fields).</summary>
  Partial Public Class MLeader
    Friend _Pts As New List(Of Point3d)
    Friend _LineSizes As New List(Of Integer)
    Friend _TxtContents As String = ""
    Friend _TxtLocation As Point3d
    Friend _TxtHeight As Double = 0.2
    Friend _TxtWidth As Double
    Friend _TxtRotation As Double
    Friend _TxtAttachment As AttachmentPoint = AttachmentPoint.TopLeft
    Friend _TxtStyleId As ObjectId
    Public Property ContentType As ContentType = ContentType.MTextContent
    Public Sub New()
    End Sub
    ''' <summary>A copy of the text (in no drawing); set it to change the text.</summary>
    Public Property MText As MText
      Get
        Dim m As New MText With {.Contents = _TxtContents, .Location = _TxtLocation, .TextHeight = _TxtHeight, .Width = _TxtWidth,
                                 .Rotation = _TxtRotation, .Attachment = _TxtAttachment, .TextStyleId = _TxtStyleId}
        m._Layer = _Layer : m._Color = _Color
        Return m
      End Get
      Set(value As MText)
        _TxtContents = value.Contents : _TxtLocation = value.Location : _TxtHeight = value.TextHeight : _TxtWidth = value.Width
        _TxtRotation = value.Rotation : _TxtAttachment = value.Attachment : _TxtStyleId = value.TextStyleId
      End Set
    End Property
    ''' <summary>A new leader line with its arrow at the point; returns its index.</summary>
    Public Function AddLeaderLine(point As Point3d) As Integer
      _Pts.Add(point) : _LineSizes.Add(1)
      Return _LineSizes.Count - 1
    End Function
    ''' <summary>Adds a vertex at the end (toward the text) of the leader line.</summary>
    Public Sub AddLastVertex(leaderLineIndex As Integer, point As Point3d)
      Dim k As Integer = _LineSizes.Take(leaderLineIndex + 1).Sum
      _Pts.Insert(k, point) : _LineSizes(leaderLineIndex) += 1
    End Sub
    Public Function GetFirstVertex(leaderLineIndex As Integer) As Point3d
      Return _Pts(_LineSizes.Take(leaderLineIndex).Sum)
    End Function
    Public Function GetLastVertex(leaderLineIndex As Integer) As Point3d
      Return _Pts(_LineSizes.Take(leaderLineIndex + 1).Sum - 1)
    End Function
    Public Overrides ReadOnly Property GeometricExtents As Extents3d
      Get
        Dim e As Extents3d = BoxOf(_Pts.ToArray)
        If _TxtContents <> "" Then e.AddExtents(MText.GeometricExtents)
        Return e
      End Get
    End Property
    Public Overrides Sub TransformBy(transform As Matrix3d)
      Dim s As Double = UniformScale(transform)
      _Pts = _Pts.Select(Function(p) p.TransformBy(transform)).ToList
      _TxtLocation = _TxtLocation.TransformBy(transform)
      _TxtRotation = TurnAngle(transform, _TxtRotation)
      _TxtHeight *= s : _TxtWidth *= s
    End Sub
  End Class

  Partial Public Class Dimension
    Public Property TextPosition As Point3d
    Public Property DimensionStyle As ObjectId
    ''' <summary>The measured value.</summary>
    Public Overridable ReadOnly Property Measurement As Double
      Get
        Throw New Teigha.Runtime.Exception(ErrorStatus.NotImplementedYet)
      End Get
    End Property
  End Class

  ''' <summary>A dimension of the distance between two points, its line through a third.</summary>
  Partial Public Class AlignedDimension
    Inherits Dimension
    Public Property XLine1Point As Point3d
    Public Property XLine2Point As Point3d
    Public Property DimLinePoint As Point3d
    Public Sub New()
    End Sub
    Public Sub New(xLine1Point As Point3d, xLine2Point As Point3d, dimLinePoint As Point3d, dimText As String, dimStyle As ObjectId)
      Me.XLine1Point = xLine1Point : Me.XLine2Point = xLine2Point : Me.DimLinePoint = dimLinePoint
      DimensionText = dimText : DimensionStyle = dimStyle
      ' The text sits at the middle of the dimension line.
      Dim d As Vector3d = xLine1Point.GetVectorTo(xLine2Point)
      Dim off As Vector3d = xLine1Point.GetVectorTo(dimLinePoint)
      If d.Length > 0 Then off = off + d * (-off.DotProduct(d) / d.DotProduct(d))
      TextPosition = xLine1Point + d * 0.5 + off
    End Sub
    Public Overrides ReadOnly Property Measurement As Double
      Get
        Return XLine1Point.DistanceTo(XLine2Point)
      End Get
    End Property
    Public Overrides ReadOnly Property GeometricExtents As Extents3d
      Get
        Return BoxOf(XLine1Point, XLine2Point, DimLinePoint, TextPosition)
      End Get
    End Property
    Public Overrides Sub TransformBy(transform As Matrix3d)
      XLine1Point = XLine1Point.TransformBy(transform) : XLine2Point = XLine2Point.TransformBy(transform)
      DimLinePoint = DimLinePoint.TransformBy(transform) : TextPosition = TextPosition.TransformBy(transform)
    End Sub
  End Class

  ''' <summary>A dimension of a point's X or Y from the origin, with a leader to its text.</summary>
  Partial Public Class OrdinateDimension
    Inherits Dimension
    Public Property UsingXAxis As Boolean
    Public Property DefiningPoint As Point3d
    Public Property LeaderEndPoint As Point3d
    Public Property Origin As Point3d
    Public Sub New()
    End Sub
    Public Sub New(useXAxis As Boolean, definingPoint As Point3d, leaderEndPoint As Point3d, dimText As String, dimStyle As ObjectId)
      UsingXAxis = useXAxis : Me.DefiningPoint = definingPoint : Me.LeaderEndPoint = leaderEndPoint
      DimensionText = dimText : DimensionStyle = dimStyle : TextPosition = leaderEndPoint
    End Sub
    Public Overrides ReadOnly Property Measurement As Double
      Get
        Return If(UsingXAxis, DefiningPoint.X - Origin.X, DefiningPoint.Y - Origin.Y)
      End Get
    End Property
    Public Overrides ReadOnly Property GeometricExtents As Extents3d
      Get
        Return BoxOf(DefiningPoint, LeaderEndPoint)
      End Get
    End Property
    Public Overrides Sub TransformBy(transform As Matrix3d)
      DefiningPoint = DefiningPoint.TransformBy(transform) : LeaderEndPoint = LeaderEndPoint.TransformBy(transform)
      TextPosition = TextPosition.TransformBy(transform) : Origin = Origin.TransformBy(transform)
    End Sub
  End Class

  ''' <summary>A named (or anonymous, "*A1" ...) set of entities, kept in the drawing's group dictionary.</summary>
  Partial Public Class Group
    Inherits DBObject
    Friend _Ids As New List(Of ObjectId)
    Public Property Description As String = ""
    Public Property Selectable As Boolean = True
    Friend _Anonymous As Boolean
    Public Sub New()
    End Sub
    Public Sub New(grpDesc As String, selectable As Boolean)
      Description = If(grpDesc, "") : Me.Selectable = selectable
    End Sub
    Public ReadOnly Property IsAnonymous As Boolean
      Get
        Return _Anonymous
      End Get
    End Property
    ''' <summary>Marks the group anonymous: added to the group dictionary it gets the next "*An" name.</summary>
    Public Sub SetAnonymous()
      _Anonymous = True
    End Sub
    Public Sub Append(id As ObjectId)
      Database?.TransactionManager.TopTransaction?.OpenForWrite(Me)
      If Not _Ids.Contains(id) Then _Ids.Add(id)
    End Sub
    Public Sub Append(ids As ObjectIdCollection)
      For Each id As ObjectId In ids
        Append(id)
      Next
    End Sub
    Public ReadOnly Property NumEntities As Integer
      Get
        Return _Ids.Count
      End Get
    End Property
    Public Function GetAllEntityIds() As ObjectId()
      Return _Ids.Where(Function(i) i.IsValid AndAlso Not i.IsErased).ToArray
    End Function
    Friend Overrides ReadOnly Property DxfName As String
      Get
        Return "GROUP"
      End Get
    End Property
  End Class

  Partial Public Class Database
    ''' <summary>The drawing's insertion base (INSBASE): a block made of it by Insert takes it as its origin.</summary>
    Public Property Insbase As Point3d
    ''' <summary>A new drawing holding copies of the block's entities in its model space (their layers and the blocks that they use made there too), its insertion base the block's origin.</summary>
    Public Function Wblock(blockId As ObjectId) As Database
      Dim db As New Database(True, True)
      Dim src As BlockTableRecord = CType(RawObject(blockId), BlockTableRecord)
      db.Insbase = src.Origin
      Dim ms As BlockTableRecord = CType(db.RawObject(CType(db.RawObject(db.BlockTableId), BlockTable)(BlockTableRecord.ModelSpace)), BlockTableRecord)
      Using tr As Transaction = db.TransactionManager.StartTransaction
        db.CopyBlockEntities(src, ms, tr)
        tr.Commit()
      End Using
      Return db
    End Function
  End Class

End Namespace

Namespace Teigha.DatabaseServices

  Partial Public Class Database
    ''' <summary>The current dimension style: the one set, else the drawing's "Standard" (Null when it has none).</summary>
    Public Property Dimstyle As ObjectId
      Get
        If Header.ContainsKey("Dimstyle") Then Return Header("Dimstyle")
        Dim r As SymbolTableRecord = CType(RawObject(DimStyleTableId), DimStyleTable).Find("Standard")
        Return If(r Is Nothing, ObjectId.Null, r.ObjectId)
      End Get
      Set(value As ObjectId)
        If Not TypeOf value.Slot?.Obj Is DimStyleTableRecord Then Throw New Teigha.Runtime.Exception(ErrorStatus.InvalidInput)
        Header("Dimstyle") = value
      End Set
    End Property
  End Class

End Namespace

Namespace Teigha.DatabaseServices

  Partial Public Class MText
    ''' <summary>The width of the text: its longest line at one text height a letter.</summary>
    Public ReadOnly Property ActualWidth As Double
      Get
        Return Text.Split(New String() {vbCrLf}, StringSplitOptions.None).Max(Function(l) l.Length) * TextHeight
      End Get
    End Property
    ''' <summary>The height of the lines, each line 5/3 of the text height apart.</summary>
    Public ReadOnly Property ActualHeight As Double
      Get
        Dim n As Integer = Text.Split(New String() {vbCrLf}, StringSplitOptions.None).Length
        Return TextHeight * (1 + (n - 1) * 5.0 / 3)
      End Get
    End Property
    ''' <summary>The box of the lines placed by the attachment point at the location, turned by the rotation.</summary>
    Public Overrides ReadOnly Property GeometricExtents As Extents3d
      Get
        Dim w As Double = ActualWidth, h As Double = ActualHeight
        Dim a As Integer = CInt(Attachment) - 1
        Dim tl As Point3d = Location + New Vector3d(-(a Mod 3) * w / 2, (a \ 3) * h / 2, 0)
        Dim m As Matrix3d = Matrix3d.Rotation(Rotation, Vector3d.ZAxis, Location)
        Return BoxOf(tl.TransformBy(m), (tl + New Vector3d(w, 0, 0)).TransformBy(m),
                     (tl + New Vector3d(0, -h, 0)).TransformBy(m), (tl + New Vector3d(w, -h, 0)).TransformBy(m))
      End Get
    End Property
  End Class

End Namespace

Namespace Teigha.DatabaseServices

  Partial Public Class Database
    ''' <summary>The lower left corner of the drawing's extents (as last worked out by UpdateExt).</summary>
    Public Property Extmin As Point3d
    ''' <summary>The upper right corner of the drawing's extents (as last worked out by UpdateExt).</summary>
    Public Property Extmax As Point3d
    ''' <summary>Works out the extents of model space's entities into Extmin and Extmax (unchanged when it has none).</summary>
    Public Sub UpdateExt(findExtents As Boolean)
      Dim ms As BlockTableRecord = CType(RawObject(CType(RawObject(BlockTableId), BlockTable)(BlockTableRecord.ModelSpace)), BlockTableRecord)
      Dim e As New Extents3d, any As Boolean
      For Each id As ObjectId In ms
        Try
          e.AddExtents(CType(id.Slot.Obj, Entity).GeometricExtents) : any = True
        Catch ex As Teigha.Runtime.Exception
        End Try
      Next
      If any Then Extmin = e.MinPoint : Extmax = e.MaxPoint
    End Sub
  End Class

End Namespace


Namespace Teigha.DatabaseServices

  Partial Public Class Polyline
    Public Function GetStartWidthAt(index As Integer) As Double
      Return _StartWidths(index)
    End Function
    Public Function GetEndWidthAt(index As Integer) As Double
      Return _EndWidths(index)
    End Function
  End Class

  ''' <summary>A table style (kept in the drawing's ACAD_TABLESTYLE dictionary): whether its tables show a title row.</summary>
  Partial Public Class TableStyle
    Inherits DBObject
    Public Property IsTitleSuppressed As Boolean
    Public Property Description As String = ""
    Public Sub New()
    End Sub
    Friend Overrides ReadOnly Property DxfName As String
      Get
        Return "TABLESTYLE"
      End Get
    End Property
  End Class

  Partial Public Class Database
    ''' <summary>The id of the drawing's table style dictionary (ACAD_TABLESTYLE), Null when it has none.</summary>
    Public ReadOnly Property TableStyleDictionaryId As ObjectId
      Get
        Dim nod As DBDictionary = RawObject(NamedObjectsDictionaryId)
        ' Every drawing has one; a drawing made without it gets it when first asked for.
        Return If(nod.Contains("ACAD_TABLESTYLE"), nod.GetAt("ACAD_TABLESTYLE"), nod.SetAt("ACAD_TABLESTYLE", New DBDictionary))
      End Get
    End Property
  End Class

End Namespace

Namespace Teigha.DatabaseServices

  Partial Public Class RasterImage
    ''' <summary>The image's place: its lower left corner, U (width) and V (height) vectors.</summary>
    Public Property Orientation As CoordinateSystem3d
      Get
        Return New CoordinateSystem3d(Origin, U, V)
      End Get
      Set(value As CoordinateSystem3d)
        Origin = value.Origin : U = value.Xaxis : V = value.Yaxis
      End Set
    End Property
    ''' <summary>The angle of the image's width direction from the X axis; set, it turns the image about its corner.</summary>
    Public Property Rotation As Double
      Get
        Dim a As Double = Math.Atan2(U.Y, U.X)
        Return If(a < 0, a + 2 * Math.PI, a)
      End Get
      Set(value As Double)
        Dim m As Matrix3d = Matrix3d.Rotation(value - Rotation, Vector3d.ZAxis, Origin)
        U = U.TransformBy(m) : V = V.TransformBy(m)
      End Set
    End Property
    ''' <summary>The name of its image definition in the drawing's image dictionary ("" when it has none).</summary>
    Public ReadOnly Property Name As String
      Get
        Dim d As RasterImageDef = TryCast(ImageDefId.Slot?.Obj, RasterImageDef)
        Return If(d Is Nothing, "", d.OwnerKey)
      End Get
    End Property
  End Class

  Partial Public Class DBObject
    ''' <summary>The key under which the object's owner dictionary holds it ("" when its owner is no dictionary).</summary>
    Friend Function OwnerKey() As String
      Dim d As DBDictionary = TryCast(OwnerId.Slot?.Obj, DBDictionary)
      If d Is Nothing Then Return ""
      Dim i As Integer = d._Values.IndexOf(ObjectId)
      Return If(i < 0, "", d._Keys(i))
    End Function
    ''' <summary>Renames the object in its owner dictionary.</summary>
    Friend Sub OwnerRename(newKey As String)
      Dim d As DBDictionary = TryCast(OwnerId.Slot?.Obj, DBDictionary)
      If d Is Nothing Then Throw New Teigha.Runtime.Exception(ErrorStatus.NullObjectId)
      If d.Contains(newKey) Then Throw New Teigha.Runtime.Exception(ErrorStatus.DuplicateKey)
      Database.TransactionManager.TopTransaction?.OpenForWrite(d)
      d._Keys(d._Values.IndexOf(ObjectId)) = newKey
    End Sub
    ''' <summary>
    ''' Swaps identities with the other object: each takes the other's id, handle and owner (so a new
    ''' object takes an old one's place in the drawing); the extended data and extension dictionaries
    ''' go along with the ids when asked.
    ''' </summary>
    Public Sub SwapIdWith(otherId As ObjectId, swapXdata As Boolean, swapExtDicts As Boolean)
      Dim other As DBObject = otherId.Slot?.Obj
      If other Is Nothing OrElse other Is Me Then Throw New Teigha.Runtime.Exception(ErrorStatus.InvalidInput)
      Dim mySlot As DbSlot = Slot, hisSlot As DbSlot = otherId.Slot
      Dim myOwner As Long = _OwnerHandle
      hisSlot.Obj = Me : Slot = hisSlot : _OwnerHandle = other._OwnerHandle
      other.Slot = mySlot : other._OwnerHandle = myOwner
      If mySlot IsNot Nothing Then mySlot.Obj = other
      If swapXdata Then
        Dim x As List(Of TypedValue) = _XData : _XData = other._XData : other._XData = x
      End If
      If swapExtDicts Then
        Dim e As ObjectId = _ExtDict : _ExtDict = other._ExtDict : other._ExtDict = e
      End If
      ' A block's attributes follow the reference that now owns the id.
      If TypeOf Me Is BlockReference AndAlso TypeOf other Is BlockReference Then
        For Each a As ObjectId In CType(Me, BlockReference)._Attributes
          If a.Slot?.Obj IsNot Nothing Then a.Slot.Obj._OwnerHandle = Slot.Handle
        Next
      End If
    End Sub
  End Class

  Partial Public MustInherit Class Entity
    ''' <summary>The id of the entity's line type (by its name in the drawing's line type table).</summary>
    Public Property LinetypeId As ObjectId
      Get
        If Database Is Nothing Then Return ObjectId.Null
        Dim r As SymbolTableRecord = CType(Database.RawObject(Database.LinetypeTableId), LinetypeTable).Find(_Linetype)
        Return If(r Is Nothing, ObjectId.Null, r.ObjectId)
      End Get
      Set(value As ObjectId)
        Dim r As LinetypeTableRecord = TryCast(value.Slot?.Obj, LinetypeTableRecord)
        If r Is Nothing Then Throw New Teigha.Runtime.Exception(ErrorStatus.InvalidInput)
        _Linetype = r.Name
      End Set
    End Property
    ''' <summary>Gives the entity the working drawing's current settings: current layer, colour and line type by layer, scale 1, and a text its current style.</summary>
    Public Sub SetDatabaseDefaults()
      SetDatabaseDefaults(If(Database, HostApplicationServices.WorkingDatabase))
    End Sub
    Public Sub SetDatabaseDefaults(db As Database)
      If db Is Nothing Then Throw New Teigha.Runtime.Exception(ErrorStatus.NullObjectId)
      _Layer = CType(db.RawObject(db.Clayer), LayerTableRecord).Name
      _Color = Teigha.Colors.Color.FromColorIndex(Teigha.Colors.ColorMethod.ByLayer, 256)
      _Linetype = "ByLayer" : _LinetypeScale = 1 : _LineWeight = LineWeight.ByLayer
      If TypeOf Me Is MText Then CType(Me, MText).TextStyleId = db.Textstyle
      If TypeOf Me Is DBText Then CType(Me, DBText).TextStyleId = db.Textstyle
    End Sub
  End Class

  Partial Public Class BlockTableRecord
    ''' <summary>The file of an external reference's drawing ("" for other blocks).</summary>
    Public Property PathName As String = ""
    ''' <summary>The ids of the drawing's block references to this block (not erased).</summary>
    Public Function GetBlockReferenceIds(directOnly As Boolean, forceValidity As Boolean) As ObjectIdCollection
      Dim r As New List(Of ObjectId)
      If Database IsNot Nothing Then
        For Each s As DbSlot In Database.Slots.Values
          Dim br As BlockReference = TryCast(s.Obj, BlockReference)
          If br IsNot Nothing AndAlso Not br._Erased AndAlso br.BlockTableRecord = ObjectId Then r.Add(br.ObjectId)
        Next
      End If
      Return New ObjectIdCollection(r.ToArray)
    End Function
  End Class

  Partial Public Class Group
    ''' <summary>The group's name (its key in the group dictionary).</summary>
    Public Property Name As String
      Get
        Return OwnerKey()
      End Get
      Set(value As String)
        OwnerRename(value)
      End Set
    End Property
  End Class

  Partial Public Class TableStyle
    ''' <summary>The style's name (its key in the table style dictionary).</summary>
    Public Property Name As String
      Get
        Return OwnerKey()
      End Get
      Set(value As String)
        OwnerRename(value)
      End Set
    End Property
  End Class

  Public Enum DuplicateRecordCloning
    NotApplicable = 0
    Ignore = 1
    Replace = 2
    MangleName = 3
  End Enum

  ''' <summary>A source id and the id of its copy.</summary>
  Partial Public Structure IdPair
    Public ReadOnly Property Key As ObjectId
    Public ReadOnly Property Value As ObjectId
    Public ReadOnly Property IsCloned As Boolean
    Public ReadOnly Property IsPrimary As Boolean
    Public ReadOnly Property IsOwnerXlated As Boolean
    Public Sub New(key As ObjectId, value As ObjectId, isCloned As Boolean)
      Me.New(key, value, isCloned, True, True)
    End Sub
    Public Sub New(key As ObjectId, value As ObjectId, isCloned As Boolean, isPrimary As Boolean, isOwnerXlated As Boolean)
      Me.Key = key : Me.Value = value : Me.IsCloned = isCloned : Me.IsPrimary = isPrimary : Me.IsOwnerXlated = isOwnerXlated
    End Sub
  End Structure

  ''' <summary>The pairs of source and copy ids of a cloning.</summary>
  Partial Public Class IdMapping
    Implements IEnumerable(Of IdPair), IDisposable
    Private ReadOnly _pairs As New List(Of IdPair)
    Public Sub New()
    End Sub
    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub
    Public Sub Add(p As IdPair)
      _pairs.RemoveAll(Function(x) x.Key = p.Key) : _pairs.Add(p)
    End Sub
    Public Function Contains(key As ObjectId) As Boolean
      Return _pairs.Any(Function(x) x.Key = key)
    End Function
    Default Public ReadOnly Property Item(key As ObjectId) As IdPair
      Get
        If Not Contains(key) Then Throw New Teigha.Runtime.Exception(ErrorStatus.KeyNotFound)
        Return _pairs.First(Function(x) x.Key = key)
      End Get
    End Property
    Public Function GetEnumerator() As IEnumerator(Of IdPair) Implements IEnumerable(Of IdPair).GetEnumerator
      Return _pairs.GetEnumerator
    End Function
    Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
      Return _pairs.GetEnumerator
    End Function
  End Class

  Partial Public Class Database
    ''' <summary>A copy of the object, in no drawing.</summary>
    Private Shared Function Copy(o As DBObject) As DBObject
      Dim c As DBObject = o.Snapshot
      c.Slot = Nothing : c._OwnerHandle = 0 : c._ExtDict = ObjectId.Null
      Return c
    End Function
    ''' <summary>Makes the layers (by name) and drops the line types that the entity uses and the drawing lacks.</summary>
    Private Sub Adopt(e As Entity, tr As Transaction)
      Dim lt As LayerTable = CType(RawObject(LayerTableId), LayerTable)
      If e._Layer <> "" AndAlso Not lt.Has(e._Layer) Then
        Dim lay As New LayerTableRecord With {.Name = e._Layer}
        tr.OpenForWrite(lt) : lt.Add(lay) : tr.AddNewlyCreatedDBObject(lay, True)
      End If
      If Not CType(RawObject(LinetypeTableId), LinetypeTable).Has(e._Linetype) Then e._Linetype = "ByLayer"
      If TypeOf e Is MText Then CType(e, MText).TextStyleId = Textstyle
      If TypeOf e Is DBText Then CType(e, DBText).TextStyleId = Textstyle
    End Sub
    ''' <summary>
    ''' Copies the objects (entities, or table records) of this or another drawing into the owner (a block
    ''' or a table of its drawing); a record whose name the table holds is left (Ignore) or written over
    ''' (Replace). An entity from another drawing brings its layer and the block that it uses where the
    ''' owner's drawing has none of that name. The mapping gets each source id with its copy's.
    ''' </summary>
    Public Sub WblockCloneObjects(identifiers As ObjectIdCollection, id As ObjectId, mapping As IdMapping, cloning As DuplicateRecordCloning, deferTranslation As Boolean)
      Dim dst As Database = id.Slot.Database
      Dim owner As DBObject = dst.RawObject(id)
      Using tr As Transaction = dst.TransactionManager.StartTransaction
        For Each src As ObjectId In identifiers
          Dim o As DBObject = src.Slot.Obj
          Dim newId As ObjectId
          If TypeOf owner Is BlockTableRecord AndAlso TypeOf o Is Entity Then
            Dim e As Entity = CType(Copy(o), Entity)
            If src.Slot.Database IsNot dst Then dst.Adopt(e, tr) : dst.AdoptBlock(e, tr)
            tr.OpenForWrite(owner)
            newId = CType(owner, BlockTableRecord).AppendEntity(e) : tr.AddNewlyCreatedDBObject(e, True)
          ElseIf TypeOf owner Is SymbolTable AndAlso TypeOf o Is SymbolTableRecord Then
            Dim t As SymbolTable = CType(owner, SymbolTable)
            Dim old As SymbolTableRecord = t.Find(CType(o, SymbolTableRecord).Name)
            If old IsNot Nothing Then
              If cloning = DuplicateRecordCloning.Replace Then
                tr.OpenForWrite(old) : old.RestoreFrom(o) : old._OwnerHandle = t.Slot.Handle
              End If
              mapping?.Add(New IdPair(src, old.ObjectId, cloning = DuplicateRecordCloning.Replace))
              Continue For
            End If
            Dim r As SymbolTableRecord = CType(Copy(o), SymbolTableRecord)
            tr.OpenForWrite(t) : newId = t.Add(r) : tr.AddNewlyCreatedDBObject(r, True)
          Else
            Throw New Teigha.Runtime.Exception(ErrorStatus.NotApplicable)
          End If
          mapping?.Add(New IdPair(src, newId, True))
        Next
        tr.Commit()
      End Using
    End Sub
    ''' <summary>Makes (or redefines) the block of the name from the other drawing's model space, with the blocks that it uses, its origin the other's insertion base; returns its id.</summary>
    Public Function Insert(blockName As String, dataBase As Database, preserveSourceDatabase As Boolean) As ObjectId
      Dim bt As BlockTable = CType(RawObject(BlockTableId), BlockTable)
      Dim srcMs As BlockTableRecord = CType(dataBase.RawObject(CType(dataBase.RawObject(dataBase.BlockTableId), BlockTable)(BlockTableRecord.ModelSpace)), BlockTableRecord)
      Using tr As Transaction = TransactionManager.StartTransaction
        Dim btr As BlockTableRecord = CType(bt.Find(blockName), BlockTableRecord)
        If btr Is Nothing Then
          btr = New BlockTableRecord With {.Name = blockName}
          tr.OpenForWrite(bt) : bt.Add(btr) : tr.AddNewlyCreatedDBObject(btr, True)
        Else
          tr.OpenForWrite(btr)
          For Each old As ObjectId In btr.Cast(Of ObjectId).ToList
            CType(tr.GetObject(old, OpenMode.ForWrite), Entity).Erase()
          Next
        End If
        btr.Origin = dataBase.Insbase
        CopyBlockEntities(srcMs, btr, tr)
        tr.Commit()
        Return btr.ObjectId
      End Using
    End Function
    ''' <summary>
    ''' Copies the entities of the other drawing's block into the block; a block reference takes this drawing's block of
    ''' its name, the other's copied in first (with the blocks that its own references use) where there is none.
    ''' </summary>
    Private Sub CopyBlockEntities(src As BlockTableRecord, btr As BlockTableRecord, tr As Transaction)
      For Each id As ObjectId In src
        Dim e As Entity = CType(Copy(id.Slot.Obj), Entity)
        Adopt(e, tr)
        AdoptBlock(e, tr)
        btr.AppendEntity(e) : tr.AddNewlyCreatedDBObject(e, True)
      Next
    End Sub
    ''' <summary>Points a block reference copied from the other drawing at this drawing's block of its name, the other's copied in first where there is none.</summary>
    Private Sub AdoptBlock(e As Entity, tr As Transaction)
      If Not TypeOf e Is BlockReference Then Return
      Dim bt As BlockTable = CType(RawObject(BlockTableId), BlockTable)
      Dim def As BlockTableRecord = CType(CType(e, BlockReference).BlockTableRecord.Slot.Obj, BlockTableRecord)
      If Not bt.Has(def.Name) Then
        Dim nb As New BlockTableRecord With {.Name = def.Name, .Origin = def.Origin}
        tr.OpenForWrite(bt) : bt.Add(nb) : tr.AddNewlyCreatedDBObject(nb, True)
        CopyBlockEntities(def, nb, tr)
      End If
      CType(e, BlockReference).BlockTableRecord = bt(def.Name)
    End Sub
    ''' <summary>Leaves in the collection only the ids that nothing uses: layers, line types, text styles and blocks in use (and layer 0, the current layer, the standard records, the spaces) are taken out.</summary>
    Public Sub Purge(ids As ObjectIdCollection)
      Dim used As New HashSet(Of ObjectId)
      Dim layNames As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {"0", CType(RawObject(Clayer), LayerTableRecord).Name}
      Dim ltNames As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {"ByLayer", "ByBlock", "Continuous"}
      For Each s As DbSlot In Slots.Values
        Dim o As DBObject = s.Obj
        If o Is Nothing OrElse o._Erased Then Continue For
        If TypeOf o Is Entity Then
          Dim e As Entity = CType(o, Entity)
          layNames.Add(e.Layer) : ltNames.Add(e._Linetype)
          If TypeOf e Is MText Then used.Add(CType(e, MText).TextStyleId)
          If TypeOf e Is DBText Then used.Add(CType(e, DBText).TextStyleId)
          If TypeOf e Is BlockReference Then used.Add(CType(e, BlockReference).BlockTableRecord)
        ElseIf TypeOf o Is LayerTableRecord Then
          used.Add(CType(o, LayerTableRecord).LinetypeObjectId)
        End If
      Next
      used.Add(Textstyle) : used.Add(Dimtxsty)
      For Each id As ObjectId In ids.Cast(Of ObjectId).ToList
        Dim o As DBObject = id.Slot?.Obj
        Dim keep As Boolean = used.Contains(id)
        If TypeOf o Is LayerTableRecord Then keep = keep OrElse layNames.Contains(CType(o, LayerTableRecord).Name)
        If TypeOf o Is LinetypeTableRecord Then keep = keep OrElse ltNames.Contains(CType(o, LinetypeTableRecord).Name)
        If TypeOf o Is BlockTableRecord Then keep = keep OrElse CType(o, BlockTableRecord).IsLayout
        If TypeOf o Is SymbolTableRecord AndAlso String.Equals(CType(o, SymbolTableRecord).Name, "Standard", StringComparison.OrdinalIgnoreCase) Then keep = True
        If keep Then ids.Remove(id)
      Next
    End Sub
  End Class

End Namespace

Namespace Bricscad.ApplicationServices

  Partial Public NotInheritable Class Application
    ''' <summary>Adds TEXTSIZE (the default text height) to the host's variables when the class starts.</summary>
    Private Shared ReadOnly _TextsizeVar As Boolean = AddTextsizeVar()
    Private Shared Function AddTextsizeVar() As Boolean
      _vars("TEXTSIZE") = 0.2
      Return True
    End Function
  End Class

End Namespace
