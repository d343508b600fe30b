' Stand-in for the CAD host (Teigha.*), for the drawing dialogs: UCS and view record details, the
' viewport table, underlays (DGN, DWF, PDF), fields, feature control frames, multileader block
' content, table cell text, DXF input, explode into the owner space, line type files, summary
' hyperlink base and the drawing's thumbnail.
Imports Teigha.Runtime
Imports Teigha.Geometry

Namespace Teigha.DatabaseServices

  Partial Public Class UcsTableRecord
    Public Property Origin As Point3d
    Public Property XAxis As Vector3d = Vector3d.XAxis
    Public Property YAxis As Vector3d = Vector3d.YAxis
  End Class

  Partial Public Class ViewTableRecord
    Public Property ViewDirection As Vector3d = Vector3d.ZAxis
    Public Property Target As Point3d
    ''' <summary>The layout the view was saved in (null for a view of no layout).</summary>
    Public Property Layout As ObjectId
    ''' <summary>The view's preview picture; Nothing when none was saved.</summary>
    <NotState> Friend _Thumbnail As System.Drawing.Bitmap
    Public Property Thumbnail As System.Drawing.Bitmap
      Get
        Return _Thumbnail
      End Get
      Set(value As System.Drawing.Bitmap)
        _Thumbnail = value
      End Set
    End Property
  End Class

  ''' <summary>The table of viewport configurations, made in a drawing when first asked for.</summary>
  Partial Public Class ViewportTable
    Inherits SymbolTable
    Friend Overrides Function Accepts(rec As SymbolTableRecord) As Boolean
      Return TypeOf rec Is ViewportTableRecord
    End Function
  End Class
  Partial Public Class ViewportTableRecord
    Inherits SymbolTableRecord
  End Class

  Partial Public Class Database
    ''' <summary>The viewport table; a drawing without one gets one holding "*Active".</summary>
    Public ReadOnly Property ViewportTableId As ObjectId
      Get
        Dim id As ObjectId
        If Header.TryGetValue("ViewportTable", id) Then Return id
        Dim vt As New ViewportTable
        id = AddObject(vt, 0)
        Header("ViewportTable") = id
        vt.Add(New ViewportTableRecord With {.Name = "*Active"})
        Return id
      End Get
    End Property

    ''' <summary>Kept the picture as read when saved (the stand-in keeps it either way).</summary>
    Public Property RetainOriginalThumbnailBitmap As Boolean
    Private _Thumbnail As System.Drawing.Bitmap
    ''' <summary>The drawing's preview picture; a drawing given none has a blank one (180 by 120), as every host drawing has one.</summary>
    Public Property ThumbnailBitmap As System.Drawing.Bitmap
      Get
        If _Thumbnail Is Nothing Then _Thumbnail = New System.Drawing.Bitmap(180, 120)
        Return _Thumbnail
      End Get
      Set(value As System.Drawing.Bitmap)
        _Thumbnail = value
      End Set
    End Property

    ''' <summary>Reads a drawing exchange file: here the stand-in's own plain-text drawing form; a log of the read goes to logFilename.</summary>
    Public Sub DxfIn(fileName As String, logFilename As String)
      If Not IO.File.Exists(fileName) Then Throw New Teigha.Runtime.Exception(ErrorStatus.FileNotFound)
      Try
        DrawingFile.Read(Me, fileName)
        Me.Filename = fileName
        If Not String.IsNullOrEmpty(logFilename) Then IO.File.WriteAllText(logFilename, "Read " & fileName & ": " & Slots.Count & " objects" & vbCrLf)
      Catch ex As System.Exception
        If Not String.IsNullOrEmpty(logFilename) Then IO.File.WriteAllText(logFilename, ex.Message & vbCrLf)
        Throw
      End Try
    End Sub

    ''' <summary>
    ''' Adds a line type from a line type file (found as given, beside the drawing or in the
    ''' current folder): a "*NAME,description" line followed by its "A,dash,gap,..." pattern.
    ''' A name not in the file throws eKeyNotFound; "*" loads every one not yet here.
    ''' </summary>
    Public Sub LoadLineTypeFile(ltName As String, fileName As String)
      Dim pth As String = fileName
      If Not IO.File.Exists(pth) AndAlso Me.Filename <> "" Then pth = IO.Path.Combine(IO.Path.GetDirectoryName(Me.Filename), fileName)
      If Not IO.File.Exists(pth) Then Throw New Teigha.Runtime.Exception(ErrorStatus.FileNotFound)
      Dim lt As LinetypeTable = RawObject(LinetypeTableId)
      Dim lines() As String = IO.File.ReadAllLines(pth)
      Dim found As Boolean = False
      For i As Integer = 0 To lines.Length - 1
        If Not lines(i).StartsWith("*") Then Continue For
        Dim head() As String = lines(i).Substring(1).Split(","c)
        Dim nam As String = head(0).Trim
        If ltName <> "*" AndAlso Not String.Equals(nam, ltName, StringComparison.OrdinalIgnoreCase) Then Continue For
        found = True
        If lt.Has(nam) Then Continue For
        Dim len As Double = 0
        If i + 1 < lines.Length AndAlso lines(i + 1).StartsWith("A,", StringComparison.OrdinalIgnoreCase) Then
          For Each p As String In lines(i + 1).Substring(2).Split(","c)
            Dim d As Double
            If Double.TryParse(p.Trim, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, d) Then len += Math.Abs(d)
          Next
        End If
        lt.Add(New LinetypeTableRecord With {.Name = nam, .AsciiDescription = If(head.Length > 1, head(1).Trim, ""), .PatternLength = len})
      Next
      If Not found Then Throw New Teigha.Runtime.Exception(ErrorStatus.KeyNotFound)
    End Sub
  End Class

  Partial Public Class DatabaseSummaryInfo
    Public ReadOnly Property HyperlinkBase As String
      Get
        Return _HyperlinkBase
      End Get
    End Property
  End Class
  Partial Public Class DatabaseSummaryInfoBuilder
    Public Property HyperlinkBase As String
  End Class

  ''' <summary>Where the host keeps the ids of its standard blocks.</summary>
  Partial Public NotInheritable Class SymbolUtilityServices
    Public Shared Function GetBlockModelSpaceId(db As Database) As ObjectId
      Return CType(db.RawObject(db.BlockTableId), BlockTable)(BlockTableRecord.ModelSpace)
    End Function
  End Class

  Partial Public Class DBText
    ''' <summary>Places the text by its alignment point for its justification (the stand-in's glyphs are height x width factor wide).</summary>
    Public Sub AdjustAlignment(alignmentDb As Database)
      If IsDefaultAlignment Then
        _Alignment = _Position
        Return
      End If
      Dim w As Double = Height * WidthFactor * TextString.Length
      Dim dx As Double = 0, dy As Double = 0
      Select Case HorizontalMode
        Case TextHorizontalMode.TextCenter, TextHorizontalMode.TextMid : dx = -w / 2
        Case TextHorizontalMode.TextRight : dx = -w
      End Select
      Select Case VerticalMode
        Case TextVerticalMode.TextVerticalMid : dy = -Height / 2
        Case TextVerticalMode.TextTop : dy = -Height
      End Select
      If HorizontalMode = TextHorizontalMode.TextMid Then dy = -Height / 2
      Dim m As Matrix3d = Matrix3d.Rotation(Rotation, Vector3d.ZAxis, _Alignment)
      _Position = (_Alignment + New Vector3d(dx, dy, 0)).TransformBy(m)
    End Sub
  End Class


  '--- fields: kept in the entity's extension dictionary, "ACAD_FIELD" then "TEXT"

  <Flags>
  Public Enum FieldCodeFlags
    FieldCode = 1
    EvaluatedText = 2
    EvaluatedChildren = 4
    ObjectReference = 8
    AddMarkers = 16
    EscapeBackslash = 32
    StripOptions = 64
    PreserveFields = 128
    TextField = 256
    ForExpression = 512
    DetachChildren = 1024
  End Enum

  ''' <summary>A field: its code, "%&lt;\AcVar ...&gt;%" and the like.</summary>
  Partial Public Class Field
    Inherits DBObject
    Friend _Code As String = ""
    Public Sub New()
    End Sub
    Public Sub New(code As String)
      _Code = If(code, "")
    End Sub
    Public Function GetFieldCode(flags As FieldCodeFlags) As String
      Return _Code
    End Function
    Public Sub SetFieldCode(code As String)
      _Code = If(code, "")
    End Sub
    Friend Overrides ReadOnly Property DxfName As String
      Get
        Return "FIELD"
      End Get
    End Property
  End Class

  ''' <summary>A geometric tolerance frame with its text.</summary>
  Partial Public Class FeatureControlFrame
    Inherits Entity
    Public Property Text As String = ""
    Public Property Location As Point3d
    Friend Overrides ReadOnly Property DxfName As String
      Get
        Return "TOLERANCE"
      End Get
    End Property
  End Class

  Partial Public Class MLeader
    ''' <summary>The block shown as the leader's content (with ContentType BlockContent).</summary>
    Public Property BlockContentId As ObjectId
    Friend _BlockAttTexts As New List(Of String)
    ''' <summary>The attribute of the content block for the definition given, with the text the leader keeps for it (the definition's own text until set).</summary>
    Public Function GetBlockAttribute(attDefId As ObjectId) As AttributeReference
      Dim def As AttributeDefinition = CType(Database.RawObject(attDefId), AttributeDefinition)
      Dim txt As String = def.TextString
      For Each s As String In _BlockAttTexts
        If s.StartsWith(attDefId.Handle.ToString & "|") Then txt = s.Substring(s.IndexOf("|"c) + 1)
      Next
      Return New AttributeReference With {.Tag = def.Tag, .TextString = txt, .Height = def.Height, .Position = def.Position}
    End Function
    Public Sub SetBlockAttribute(attDefId As ObjectId, att As AttributeReference)
      _BlockAttTexts.RemoveAll(Function(s) s.StartsWith(attDefId.Handle.ToString & "|"))
      _BlockAttTexts.Add(attDefId.Handle.ToString & "|" & att.TextString)
    End Sub
  End Class


  Partial Public Class Table
    ''' <summary>A cell's text; IgnoreMtextFormat strips the MText format codes.</summary>
    Public Function TextString(row As Integer, column As Integer, nOption As FormatOption) As String
      FitTexts()
      Dim t As String = _CellTexts(row * _CellColumns + column)
      If (nOption And FormatOption.IgnoreMtextFormat) <> 0 Then
        t = Text.RegularExpressions.Regex.Replace(t, "\\[A-Za-z][^;\\{}]*;|\\[PLlOoKk]|[{}]", "")
      End If
      Return t
    End Function
  End Class

  Partial Public Structure DBDictionaryEntry
    Public Shared Widening Operator CType(e As DBDictionaryEntry) As DictionaryEntry
      Return New DictionaryEntry(e.Key, e.Value)
    End Operator
  End Structure

  '--- underlays: a definition (the file) in the named-objects dictionary, a reference (entity) placing it

  Partial Public MustInherit Class UnderlayDefinition
    Inherits DBObject
    Public Property SourceFileName As String = ""
    Public Property ItemName As String = ""
    ''' <summary>The named-objects dictionary key under which definitions of the type are kept.</summary>
    Public Shared Function GetDictionaryKey(underlayDefinitionType As Type) As String
      If underlayDefinitionType Is GetType(DgnDefinition) Then Return "ACAD_DGNDEFINITIONS"
      If underlayDefinitionType Is GetType(DwfDefinition) Then Return "ACAD_DWFDEFINITIONS"
      If underlayDefinitionType Is GetType(PdfDefinition) Then Return "ACAD_PDFDEFINITIONS"
      Throw New Teigha.Runtime.Exception(ErrorStatus.InvalidInput)
    End Function
  End Class
  Partial Public Class DgnDefinition
    Inherits UnderlayDefinition
    Friend Overrides ReadOnly Property DxfName As String
      Get
        Return "DGNDEFINITION"
      End Get
    End Property
  End Class
  Partial Public Class DwfDefinition
    Inherits UnderlayDefinition
    Friend Overrides ReadOnly Property DxfName As String
      Get
        Return "DWFDEFINITION"
      End Get
    End Property
  End Class
  Partial Public Class PdfDefinition
    Inherits UnderlayDefinition
    Friend Overrides ReadOnly Property DxfName As String
      Get
        Return "PDFDEFINITION"
      End Get
    End Property
  End Class

  Partial Public MustInherit Class UnderlayReference
    Inherits Entity
    Public Property DefinitionId As ObjectId
    Public Property Position As Point3d
    Public Property ScaleFactors As Scale3d = New Scale3d(1)
    Public Property Rotation As Double
  End Class
  Partial Public Class DgnReference
    Inherits UnderlayReference
    Friend Overrides ReadOnly Property DxfName As String
      Get
        Return "DGNUNDERLAY"
      End Get
    End Property
  End Class
  Partial Public Class DwfReference
    Inherits UnderlayReference
    Friend Overrides ReadOnly Property DxfName As String
      Get
        Return "DWFUNDERLAY"
      End Get
    End Property
  End Class
  Partial Public Class PdfReference
    Inherits UnderlayReference
    Friend Overrides ReadOnly Property DxfName As String
      Get
        Return "PDFUNDERLAY"
      End Get
    End Property
  End Class

  '--- plot settings: each layout's own, and named page setups in the "ACAD_PLOTSETTINGS" dictionary

  Public Enum PlotType
    Display = 0
    Extents = 1
    Limits = 2
    View = 3
    Window = 4
    Layout = 5
  End Enum

  ''' <summary>A page setup: the plotter, paper and how the drawing goes on it.</summary>
  Partial Public Class PlotSettings
    Inherits DBObject
    Public Sub New()
    End Sub
    Public Sub New(modelType As Boolean)
    End Sub
    Public Property PlotSettingsName As String = ""
    Public Property PlotConfigurationName As String = "None"
    Public Property CanonicalMediaName As String = ""
    Public Property PlotCentered As Boolean
    Public Property PlotHidden As Boolean
    Public Property PlotOrigin As Point2d
    Public Property PlotPaperUnits As PlotPaperUnit = PlotPaperUnit.Millimeters
    Public Property PlotRotation As PlotRotation = PlotRotation.Degrees000
    Public Property PlotType As PlotType = PlotType.Layout
    Public Property PlotViewportBorders As Boolean
    Public Property StdScale As Double = 1
    ''' <summary>Takes the plot settings of another page setup or layout (the settings only, not a layout's name, tab or space).</summary>
    Public Sub CopyFrom(other As DBObject)
      Dim src As PlotSettings = TryCast(other, PlotSettings)
      If src Is Nothing Then Throw New Teigha.Runtime.Exception(ErrorStatus.InvalidInput)
      For Each p As Reflection.PropertyInfo In GetType(PlotSettings).GetProperties(Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.DeclaredOnly)
        If p.CanRead AndAlso p.CanWrite Then p.SetValue(Me, p.GetValue(src))
      Next
    End Sub
    Friend Overrides ReadOnly Property DxfName As String
      Get
        Return "PLOTSETTINGS"
      End Get
    End Property
  End Class

  Partial Public Class Database
    ''' <summary>The named page setups, a dictionary made in the named-objects dictionary when first asked for.</summary>
    Public ReadOnly Property PlotSettingsDictionaryId As ObjectId
      Get
        Dim nod As DBDictionary = RawObject(NamedObjectsDictionaryId)
        If nod.Contains("ACAD_PLOTSETTINGS") Then Return nod.GetAt("ACAD_PLOTSETTINGS")
        Return nod.SetAt("ACAD_PLOTSETTINGS", New DBDictionary)
      End Get
    End Property
  End Class

  Partial Public Class LayoutManager
    Implements IDisposable
    ''' <summary>Adds a layout with its own empty paper space (a new tab at the end).</summary>
    Public Function CreateLayout(newName As String) As ObjectId
      Dim db As Database = WorkingDatabase
      If String.IsNullOrEmpty(newName) Then Throw New Teigha.Runtime.Exception(ErrorStatus.InvalidInput)
      If Layouts.Any(Function(x) String.Equals(x.LayoutName, newName, StringComparison.OrdinalIgnoreCase)) Then Throw New Teigha.Runtime.Exception(ErrorStatus.DuplicateKey)
      Dim bt As BlockTable = db.RawObject(db.BlockTableId)
      Dim n As Integer = 0
      While bt.Has(BlockTableRecord.PaperSpace & n)
        n += 1
      End While
      Dim psId As ObjectId = bt.Add(New BlockTableRecord With {.Name = BlockTableRecord.PaperSpace & n})
      Dim l As New Layout With {._LayoutName = newName, ._TabOrder = Layouts.Max(Function(x) x.TabOrder) + 1, ._BlockTableRecordId = psId}
      Dim id As ObjectId = CType(db.RawObject(db.LayoutDictionaryId), DBDictionary).SetAt(newName, l)
      CType(db.RawObject(psId), BlockTableRecord)._LayoutId = id
      Return id
    End Function
    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub
  End Class

  Partial Public Class LayerTableRecord
    Public Property PlotStyleName As String = "Normal"
    ''' <summary>True when an entity of the drawing (in any block) is on the layer, or it is the current layer.</summary>
    Public ReadOnly Property IsUsed As Boolean
      Get
        If Database Is Nothing Then Return False
        If Database.Clayer = ObjectId Then Return True
        For Each s As DbSlot In Database.Slots.Values
          Dim e As Entity = TryCast(s.Obj, Entity)
          If e IsNot Nothing AndAlso Not e.IsErased AndAlso String.Equals(e._Layer, Name, StringComparison.OrdinalIgnoreCase) Then Return True
        Next
        Return False
      End Get
    End Property
  End Class

  Partial Public Class TextStyleTableRecord
    Public Property BigFontFileName As String = ""
    ''' <summary>The height last used with the style.</summary>
    Public Property PriorSize As Double = 0.2
  End Class

End Namespace

Namespace Teigha.Colors
  Partial Public NotInheritable Class Color
    ''' <summary>The colour as shown to the user: ByLayer, ByBlock, the name of the first seven indexes, else the index or r,g,b.</summary>
    Public ReadOnly Property ColorNameForDisplay As String
      Get
        Select Case ColorMethod
          Case ColorMethod.ByLayer : Return "ByLayer"
          Case ColorMethod.ByBlock : Return "ByBlock"
          Case ColorMethod.ByColor : Return Red & "," & Green & "," & Blue
        End Select
        Dim Nam() As String = {"", "red", "yellow", "green", "cyan", "blue", "magenta", "white"}
        Return If(ColorIndex >= 1 AndAlso ColorIndex <= 7, Nam(ColorIndex), ColorIndex.ToString)
      End Get
    End Property
  End Class
End Namespace

Namespace Teigha.Geometry
  Partial Public Structure Point2d
    Public Shared Operator =(a As Point2d, b As Point2d) As Boolean
      Return a.GetDistanceTo(b) <= Tolerance.Global.EqualPoint
    End Operator
    Public Shared Operator <>(a As Point2d, b As Point2d) As Boolean
      Return Not a = b
    End Operator
  End Structure
  Partial Public Structure Vector3d
    Public Shared Operator =(a As Vector3d, b As Vector3d) As Boolean
      Return Math.Sqrt((a.X - b.X) ^ 2 + (a.Y - b.Y) ^ 2 + (a.Z - b.Z) ^ 2) <= Tolerance.Global.EqualVector
    End Operator
    Public Shared Operator <>(a As Vector3d, b As Vector3d) As Boolean
      Return Not a = b
    End Operator
  End Structure
End Namespace

Namespace Teigha.LayerManager
  ''' <summary>A named layer filter: its expression (such as NAME=="A*") and the filters nested in it.</summary>
  Partial Public Class LayerFilter
    Public Property Name As String = ""
    Public Property FilterExpression As String = ""
    Public Property AllowDelete As Boolean = True
    Public ReadOnly Property NestedFilters As New LayerFilterCollection
  End Class
  Partial Public Class LayerFilterCollection
    Inherits System.Collections.ObjectModel.Collection(Of LayerFilter)
  End Class
  ''' <summary>A drawing's layer filters under one root.</summary>
  Partial Public Class LayerFilterTree
    Public ReadOnly Property Root As LayerFilter
    Public ReadOnly Property Current As LayerFilter
    Public Sub New(root As LayerFilter, current As LayerFilter)
      Me.Root = root : Me.Current = current
    End Sub
  End Class
End Namespace

Namespace Teigha.DatabaseServices
  Partial Public Class Database
    ''' <summary>
    ''' The drawing's layer filters (the root's own filters), kept in the layer table's extension
    ''' dictionary, "ACAD_LAYERFILTERS", one Xrecord (text 1: the expression) per name. Setting it
    ''' writes the root's filters in their place.
    ''' </summary>
    Public Property LayerFilters As Teigha.LayerManager.LayerFilterTree
      Get
        Dim root As New Teigha.LayerManager.LayerFilter With {.Name = "All"}
        Dim lt As LayerTable = RawObject(LayerTableId)
        If Not lt.ExtensionDictionary.IsNull Then
          Dim ext As DBDictionary = RawObject(lt.ExtensionDictionary)
          If ext.Contains("ACAD_LAYERFILTERS") Then
            For Each e As DBDictionaryEntry In CType(RawObject(ext.GetAt("ACAD_LAYERFILTERS")), DBDictionary)
              Dim x As Xrecord = RawObject(e.Value)
              root.NestedFilters.Add(New Teigha.LayerManager.LayerFilter With {.Name = e.Key, .FilterExpression = CStr(x._Data.FirstOrDefault.Value)})
            Next
          End If
        End If
        Return New Teigha.LayerManager.LayerFilterTree(root, Nothing)
      End Get
      Set(value As Teigha.LayerManager.LayerFilterTree)
        Dim lt As LayerTable = RawObject(LayerTableId)
        If lt.ExtensionDictionary.IsNull Then lt.CreateExtensionDictionary()
        Dim ext As DBDictionary = RawObject(lt.ExtensionDictionary)
        If ext.Contains("ACAD_LAYERFILTERS") Then CType(RawObject(ext.GetAt("ACAD_LAYERFILTERS")), DBDictionary).Erase()
        Dim d As New DBDictionary
        ext.SetAt("ACAD_LAYERFILTERS", d)
        For Each f As Teigha.LayerManager.LayerFilter In value.Root.NestedFilters
          Dim x As New Xrecord
          x._Data.Add(New TypedValue(DxfCode.Text, f.FilterExpression))
          d.SetAt(f.Name, x)
        Next
      End Set
    End Property
  End Class
End Namespace
