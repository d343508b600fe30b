' Stand-in for the CAD host (Teigha.*): the members that the plug-in's drawing batch processing
' (DwgProcess, DwgCmdUtils) calls: layer state descriptions and files, plot settings, annotation
' scales, hyperlinks, the records' properties that the table report lists, and attached xrefs.
Imports System.IO
Imports System.Globalization
Imports Teigha.Geometry
Imports Teigha.Runtime

Namespace Teigha.DatabaseServices

  Partial Public Class DBDictionary
    Public Sub Remove(id As ObjectId)
      Dim i As Integer = _Values.IndexOf(id)
      If i < 0 Then Throw New Teigha.Runtime.Exception(ErrorStatus.KeyNotFound)
      _Keys.RemoveAt(i) : _Values.RemoveAt(i)
    End Sub
  End Class

  Partial Public Class Database



    Private Function NodEntry(key As String, create As Boolean) As ObjectId
      Dim nod As DBDictionary = RawObject(NamedObjectsDictionaryId)
      If nod.Contains(key) Then Return nod.GetAt(key)
      If Not create Then Return ObjectId.Null
      Return nod.SetAt(key, New DBDictionary)
    End Function
    ''' <summary>The drawing's object contexts: its annotation scales (ACAD_SCALELIST).</summary>
    Public ReadOnly Property ObjectContextManager As ObjectContextManager
      Get
        Return New ObjectContextManager(Me)
      End Get
    End Property
    Friend Function ScaleListId() As ObjectId
      Return NodEntry("ACAD_SCALELIST", False)
    End Function
  End Class

  ''' <summary>A named page setup.</summary>
  Partial Public Class PlotSettings
    Inherits DBObject
  End Class


  ''' <summary>A context of annotative objects; its identifier is its handle's value (what New ObjectId(IntPtr) reads).</summary>
  Partial Public MustInherit Class ObjectContext
    Inherits DBObject
    Public Property Name As String = ""
    Public ReadOnly Property UniqueIdentifier As Long
      Get
        Return Handle.Value
      End Get
    End Property
  End Class
  Partial Public Class AnnotationScale
    Inherits ObjectContext
    Public Property PaperUnits As Double = 1
    Public Property DrawingUnits As Double = 1
    Friend Overrides ReadOnly Property DxfName As String
      Get
        Return "SCALE"
      End Get
    End Property
  End Class
  Partial Public Class ObjectContextCollection
    Implements IEnumerable(Of ObjectContext)
    Private ReadOnly _items As List(Of ObjectContext)
    Friend Sub New(items As List(Of ObjectContext))
      _items = items
    End Sub
    Public Function GetEnumerator() As IEnumerator(Of ObjectContext) Implements IEnumerable(Of ObjectContext).GetEnumerator
      Return _items.GetEnumerator
    End Function
    Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
      Return GetEnumerator()
    End Function
  End Class
  Partial Public Class ObjectContextManager
    Private ReadOnly _db As Database
    Friend Sub New(db As Database)
      _db = db
    End Sub
    ''' <summary>The annotation scales ("ACDB_ANNOTATIONSCALES") of the drawing; Nothing for another collection or a drawing without a scale list.</summary>
    Public Function GetContextCollection(collectionName As String) As ObjectContextCollection
      If collectionName <> "ACDB_ANNOTATIONSCALES" Then Return Nothing
      Dim id As ObjectId = _db.ScaleListId
      If id.IsNull Then Return Nothing
      Dim d As DBDictionary = _db.RawObject(id)
      Return New ObjectContextCollection(d.Select(Function(e) e.Value.Slot.Obj).OfType(Of ObjectContext).ToList)
    End Function
  End Class

  Partial Public NotInheritable Class SymbolUtilityServices
    Private Sub New()
    End Sub
    Public Shared Function GetLinetypeContinuousId(db As Database) As ObjectId
      Return CType(db.RawObject(db.LinetypeTableId), LinetypeTable)("Continuous")
    End Function
  End Class

  Partial Public Class BlockReference
    ''' <summary>Adds the exploded pieces to the space that holds the reference.</summary>
    Public Function ExplodeToOwnerSpace() As ObjectIdCollection
      Dim pieces As New DBObjectCollection
      Explode(pieces)
      Dim owner As BlockTableRecord = Database.RawObject(OwnerId)
      Dim tr As Transaction = Database.TransactionManager.TopTransaction
      Dim r As New ObjectIdCollection
      For Each p As Entity In pieces
        r.Add(owner.AppendEntity(p))
        tr?.AddNewlyCreatedDBObject(p, True)
      Next
      Return r
    End Function
  End Class

  Partial Public Class BlockTableRecord
    Public Property Explodable As Boolean = True
  End Class

  Partial Public Class LayerTableRecord
    ''' <summary>A layer joins the drawing with the line type Continuous when it names none, as the host's layers do.</summary>
    Friend Overrides Sub OnAdded()
      MyBase.OnAdded()
      If LinetypeObjectId.IsNull Then
        Dim lt As LinetypeTable = Database.RawObject(Database.LinetypeTableId)
        If lt.Has("Continuous") Then LinetypeObjectId = lt("Continuous")
      End If
    End Sub
  End Class

  Partial Public Class Database
    ''' <summary>Entities name their layer and line type: a renamed layer or line type takes its entities along, as the host's ids do.</summary>
    Friend Sub RenameUses(rec As SymbolTableRecord, oldName As String, newName As String)
      If Not (TypeOf rec Is LayerTableRecord OrElse TypeOf rec Is LinetypeTableRecord) Then Return
      For Each s As DbSlot In Slots.Values
        Dim e As Entity = TryCast(s.Obj, Entity)
        If e Is Nothing Then Continue For
        If TypeOf rec Is LayerTableRecord AndAlso String.Equals(e._Layer, oldName, StringComparison.OrdinalIgnoreCase) Then
          TransactionManager.TopTransaction?.OpenForWrite(e) : e._Layer = newName
        ElseIf TypeOf rec Is LinetypeTableRecord AndAlso String.Equals(e._Linetype, oldName, StringComparison.OrdinalIgnoreCase) Then
          TransactionManager.TopTransaction?.OpenForWrite(e) : e._Linetype = newName
        End If
      Next
    End Sub
  End Class

  Partial Public Class LinetypeTableRecord
    Friend _NumDashes As Integer
    Public Property Comments As String = ""
    Public Property IsScaledToFit As Boolean
    Public ReadOnly Property NumDashes As Integer
      Get
        Return _NumDashes
      End Get
    End Property
  End Class

  Partial Public Class TextStyleTableRecord
    Public Property IsShapeFile As Boolean
    Public Property IsVertical As Boolean
  End Class

  Partial Public Class ViewTableRecord
    Public Property CategoryName As String = ""
    Public Property IsPaperspaceView As Boolean
    Public Property IsUcsAssociatedToView As Boolean
    Public Property LayerState As String = ""
  End Class

  Public Enum FlowDirection
    NotSet = 0
    LeftToRight = 1
    RightToLeft = 2
    TopToBottom = 3
    BottomToTop = 4
    ByStyle = 5
  End Enum

  Partial Public Class TableStyle
    Public Property FlowDirection As FlowDirection = FlowDirection.TopToBottom
    Public Property HorizontalCellMargin As Double = 0.06
    Public Property VerticalCellMargin As Double = 0.06
    Public Property IsHeaderSuppressed As Boolean
  End Class

  Public Enum PlotPaperUnit
    Inches = 0
    Millimeters = 1
    Pixels = 2
  End Enum
  Public Enum PlotRotation
    Degrees000 = 0
    Degrees090 = 1
    Degrees180 = 2
    Degrees270 = 3
  End Enum
  Public Structure CustomScale
    Public ReadOnly Property Numerator As Double
    Public ReadOnly Property Denominator As Double
    Public Sub New(numerator As Double, denominator As Double)
      Me.Numerator = numerator : Me.Denominator = denominator
    End Sub
    Public Overrides Function ToString() As String
      Return Fmt.D(Numerator) & ":" & Fmt.D(Denominator)
    End Function
  End Structure
  Public Structure Extents2d
    Public ReadOnly Property MinPoint As Point2d
    Public ReadOnly Property MaxPoint As Point2d
    Public Sub New(min As Point2d, max As Point2d)
      MinPoint = min : MaxPoint = max
    End Sub
    Public Overrides Function ToString() As String
      Return "((" & Fmt.D(MinPoint.X) & "," & Fmt.D(MinPoint.Y) & "),(" & Fmt.D(MaxPoint.X) & "," & Fmt.D(MaxPoint.Y) & "))"
    End Function
  End Structure

  ''' <summary>A layout's plot settings (kept with the layout; the scale and areas in memory only).</summary>
  Partial Public Class Layout
    <NotState> Private _CustomPrintScale As New CustomScale(1, 1)
    <NotState> Private _PlotPaperMargins As Extents2d
    <NotState> Private _PlotWindowArea As Extents2d
    Public Property CurrentStyleSheet As String = ""
    Public Property DrawViewportsFirst As Boolean = True
    Public Property PlotAsRaster As Boolean
    Public Property PlotPaperSize As Point2d
    Public Property PlotPlotStyles As Boolean = True
    Public Property PlotWireframe As Boolean
    Public Property PrintLineweights As Boolean = True
    Public Property ScaleLineweights As Boolean
    Public Property UseStandardScale As Boolean = True
    Public ReadOnly Property CustomPrintScale As CustomScale
      Get
        Return _CustomPrintScale
      End Get
    End Property
    Public ReadOnly Property PlotPaperMargins As Extents2d
      Get
        Return _PlotPaperMargins
      End Get
    End Property
    Public ReadOnly Property PlotWindowArea As Extents2d
      Get
        Return _PlotWindowArea
      End Get
    End Property
  End Class

  ''' <summary>A link of an entity: URL or file, description, and a place inside it.</summary>
  Partial Public Class HyperLink
    Implements IDisposable
    Public Property Name As String = ""
    Public Property Description As String = ""
    Public Property SubLocation As String = ""
    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub
  End Class
  ''' <summary>An entity's links; changes are written straight to the entity.</summary>
  Partial Public Class HyperLinkCollection
    Implements IDisposable
    Private ReadOnly _ent As Entity
    Friend Sub New(ent As Entity)
      _ent = ent
    End Sub
    Public ReadOnly Property Count As Integer
      Get
        Return _ent._Hyperlinks.Count
      End Get
    End Property
    Default Public ReadOnly Property Item(index As Integer) As HyperLink
      Get
        Dim p() As String = _ent._Hyperlinks(index).Split(ControlChars.Tab)
        Return New HyperLink With {.Name = p(0), .Description = p(1), .SubLocation = p(2)}
      End Get
    End Property
    Public Sub Add(value As HyperLink)
      _ent.Database?.TransactionManager.TopTransaction?.OpenForWrite(_ent)
      _ent._Hyperlinks.Add(value.Name & ControlChars.Tab & value.Description & ControlChars.Tab & value.SubLocation)
    End Sub
    Public Sub RemoveAt(index As Integer)
      _ent.Database?.TransactionManager.TopTransaction?.OpenForWrite(_ent)
      _ent._Hyperlinks.RemoveAt(index)
    End Sub
    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub
  End Class
  Partial Public MustInherit Class Entity
    Friend _Hyperlinks As New List(Of String)
    Public ReadOnly Property Hyperlinks As HyperLinkCollection
      Get
        Return New HyperLinkCollection(Me)
      End Get
    End Property
  End Class

  ''' <summary>Layer states: descriptions, renaming, a dictionary entry per state, and .las files (DXF group codes: 1 state name, 91 mask, 301 description, 8 layer, 90 flags, 62 colour, 6 line type, 370 line weight).</summary>
  Partial Public Class LayerStateManager
    Friend ReadOnly _descriptions As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
    Public Sub SetLayerStateDescription(name As String, description As String)
      If Not _states.ContainsKey(name) Then Throw New Teigha.Runtime.Exception(ErrorStatus.KeyNotFound)
      _descriptions(name) = description
    End Sub
    Public Function GetLayerStateDescription(name As String) As String
      Dim d As String = ""
      _descriptions.TryGetValue(name, d)
      Return If(d, "")
    End Function
    Public Sub RenameLayerState(oldName As String, newName As String)
      If Not _states.ContainsKey(oldName) Then Throw New Teigha.Runtime.Exception(ErrorStatus.KeyNotFound)
      If _states.ContainsKey(newName) Then Throw New Teigha.Runtime.Exception(ErrorStatus.DuplicateKey)
      _states(newName) = _states(oldName) : _states.Remove(oldName)
      If _descriptions.ContainsKey(oldName) Then _descriptions(newName) = _descriptions(oldName) : _descriptions.Remove(oldName)
    End Sub
    ''' <summary>The layer table's ACAD_LAYERSTATES dictionary, one entry per state; Null when there is none and it is not to be made.</summary>
    Public Function LayerStatesDictionaryId(createIfNotPresent As Boolean) As ObjectId
      Dim lt As LayerTable = _db.RawObject(_db.LayerTableId)
      If lt.ExtensionDictionary.IsNull Then
        ' The entries made below are empty Xrecords: each state's layers, mask and description
        ' stay only in the manager's own dictionaries, so in this stub the drawing's
        ' ACAD_LAYERSTATES dictionary holds nothing but the state names, unlike the host, whose
        ' layer state entries carry the layer data.
        If Not createIfNotPresent AndAlso _states.Count = 0 Then Return ObjectId.Null
        lt.CreateExtensionDictionary()
      End If
      Dim ext As DBDictionary = _db.RawObject(lt.ExtensionDictionary)
      If Not ext.Contains("ACAD_LAYERSTATES") Then
        If Not createIfNotPresent AndAlso _states.Count = 0 Then Return ObjectId.Null
        ext.SetAt("ACAD_LAYERSTATES", New DBDictionary)
      End If
      Dim d As DBDictionary = _db.RawObject(ext.GetAt("ACAD_LAYERSTATES"))
      For Each e As DBDictionaryEntry In d
        If Not _states.ContainsKey(e.Key) Then d.Remove(e.Key)
      Next
      For Each n As String In _states.Keys
        If Not d.Contains(n) Then d.SetAt(n, New Xrecord)
      Next
      Return d.ObjectId
    End Function
    Public Sub ExportLayerState(name As String, fileName As String)
      If Not _states.ContainsKey(name) Then Throw New Teigha.Runtime.Exception(ErrorStatus.KeyNotFound)
      Dim st = _states(name)
      Using w As New StreamWriter(fileName, False)
        w.WriteLine("0") : w.WriteLine("LAYERSTATEDICTIONARY")
        w.WriteLine("0") : w.WriteLine("LAYERSTATE")
        w.WriteLine("1") : w.WriteLine(name)
        ' Only the state name, mask and description, and per layer its name, flags, colour index,
        ' line type name and line weight, are written. A .las file written by the host carries
        ' further group codes, and ImportLayerState reads lines in pairs and skips any code its
        ' Select Case does not name.
        w.WriteLine("91") : w.WriteLine(CInt(st.Key))
        w.WriteLine("301") : w.WriteLine(GetLayerStateDescription(name))
        For Each l As LayerTableRecord In st.Value.Values
          Dim flags As Integer = If(l.IsOff, 1, 0) Or If(l.IsFrozen, 2, 0) Or If(l.IsLocked, 4, 0) Or If(l.IsPlottable, 0, 8)
          Dim ltName As String = "Continuous"
          If l.LinetypeObjectId.IsValid Then ltName = CType(l.LinetypeObjectId.Slot.Obj, LinetypeTableRecord).Name
          w.WriteLine("8") : w.WriteLine(l.Name)
          w.WriteLine("90") : w.WriteLine(flags)
          w.WriteLine("62") : w.WriteLine(l.Color.ColorIndex)
          w.WriteLine("6") : w.WriteLine(ltName)
          w.WriteLine("370") : w.WriteLine(CInt(l.LineWeight))
        Next
      End Using
    End Sub
    ''' <summary>Adds the states of a .las file; a state of the same name already in the drawing is an error.</summary>
    Public Sub ImportLayerState(fileName As String)
      Dim lines() As String = File.ReadAllLines(fileName).Select(Function(x) x.Trim).ToArray
      Dim lt As LinetypeTable = _db.RawObject(_db.LinetypeTableId)
      Dim name As String = Nothing, mask As LayerStateMasks = LayerStateMasks.All, desc As String = ""
      Dim lays As Dictionary(Of String, LayerTableRecord) = Nothing
      Dim cur As LayerTableRecord = Nothing
      Dim flush = Sub()
                    If name Is Nothing Then Return
                    If _states.ContainsKey(name) Then Throw New Teigha.Runtime.Exception(ErrorStatus.DuplicateKey, name)
                    _states(name) = New KeyValuePair(Of LayerStateMasks, Dictionary(Of String, LayerTableRecord))(mask, lays)
                    _descriptions(name) = desc
                  End Sub
      For n As Integer = 0 To lines.Length - 2 Step 2
        Dim v As String = lines(n + 1)
        Select Case lines(n)
          Case "1"
            flush()
            name = v : mask = LayerStateMasks.All : desc = ""
            lays = New Dictionary(Of String, LayerTableRecord)(StringComparer.OrdinalIgnoreCase)
          Case "91" : mask = CType(CInt(v), LayerStateMasks)
          Case "301" : desc = v
          Case "8" : cur = New LayerTableRecord With {.Name = v} : lays(v) = cur
          Case "90"
            Dim f As Integer = CInt(v)
            cur.IsOff = (f And 1) <> 0 : cur.IsFrozen = (f And 2) <> 0 : cur.IsLocked = (f And 4) <> 0 : cur.IsPlottable = (f And 8) = 0
          Case "62" : cur.Color = Teigha.Colors.Color.FromColorIndex(Teigha.Colors.ColorMethod.ByAci, CShort(v))
          Case "6" : If lt.Has(v) Then cur.LinetypeObjectId = lt(v)
          Case "370" : cur.LineWeight = CType(CInt(v), LineWeight)
        End Select
      Next
      flush()
    End Sub
  End Class

  Partial Public Class DatabaseSummaryInfo
    Friend _HyperlinkBase As String = ""
  End Class


  Partial Public Class Database
    ''' <summary>Adds a block record that refers to another drawing file (an external reference); its entities are not read in.</summary>
    Public Function AttachXref(fileName As String, blockName As String) As ObjectId
      If Not IO.File.Exists(fileName) Then Throw New Teigha.Runtime.Exception(ErrorStatus.FileNotFound, fileName)
      Dim bt As BlockTable = RawObject(BlockTableId)
      If bt.Has(blockName) Then Throw New Teigha.Runtime.Exception(ErrorStatus.DuplicateRecordName, blockName)
      Dim rec As New BlockTableRecord With {.Name = blockName, .PathName = fileName, .IsFromExternalReference = True}
      Dim id As ObjectId = bt.Add(rec)
      TransactionManager.TopTransaction?.AddNewlyCreatedDBObject(rec, True)
      Return id
    End Function
  End Class

End Namespace
