' Stand-in for the CAD host's symbol tables and their records (Teigha.DatabaseServices): blocks
' (model and paper space), layers, text styles, line types, registered apps, dim styles, views,
' UCS; layouts, the layout manager, layer states and the draw order.
Imports Teigha.Runtime
Imports Teigha.Colors
Imports Teigha.Geometry

Namespace Teigha.DatabaseServices

  ''' <summary>A table of named records; names are case-insensitive, as the host's are.</summary>
  Partial Public MustInherit Class SymbolTable
    Inherits DBObject
    Implements IEnumerable(Of ObjectId)
    Friend _Records As New List(Of ObjectId)
    Friend MustOverride Function Accepts(rec As SymbolTableRecord) As Boolean
    Private Function Live() As List(Of ObjectId)
      Return _Records.Where(Function(i) i.IsValid AndAlso Not i.IsErased).ToList
    End Function
    Public Function Has(name As String) As Boolean
      Return Find(name) IsNot Nothing
    End Function
    Public Function Has(id As ObjectId) As Boolean
      Return Live.Contains(id)
    End Function
    Friend Function Find(name As String) As SymbolTableRecord
      For Each i As ObjectId In Live()
        Dim r As SymbolTableRecord = i.Slot.Obj
        If String.Equals(r.Name, name, StringComparison.OrdinalIgnoreCase) Then Return r
      Next
      Return Nothing
    End Function
    Default Public ReadOnly Property Item(name As String) As ObjectId
      Get
        Dim r As SymbolTableRecord = Find(name)
        If r Is Nothing Then Throw New Teigha.Runtime.Exception(ErrorStatus.KeyNotFound)
        Return r.ObjectId
      End Get
    End Property
    ''' <summary>Adds a record: the name must be new to the table.</summary>
    Public Function Add(rec As SymbolTableRecord) As ObjectId
      If Database Is Nothing Then Throw New Teigha.Runtime.Exception(ErrorStatus.NullObjectId)
      If Not Accepts(rec) Then Throw New Teigha.Runtime.Exception(ErrorStatus.InvalidInput)
      If String.IsNullOrEmpty(rec.Name) Then Throw New Teigha.Runtime.Exception(ErrorStatus.InvalidInput)
      If Has(rec.Name) Then Throw New Teigha.Runtime.Exception(ErrorStatus.DuplicateRecordName)
      ' This stub opens the table for write through the top transaction itself, so adding to a
      ' table opened only for read succeeds here, unlike the host, which throws eNotOpenForWrite.
      Database.TransactionManager.TopTransaction?.OpenForWrite(Me)
      Dim id As ObjectId = Database.AddObject(rec, Slot.Handle)
      _Records.Add(id)
      Return id
    End Function
    Public Function GetEnumerator() As IEnumerator(Of ObjectId) Implements IEnumerable(Of ObjectId).GetEnumerator
      Return Live.GetEnumerator
    End Function
    Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
      Return GetEnumerator()
    End Function
  End Class

  Partial Public MustInherit Class SymbolTableRecord
    Inherits DBObject
    Friend _Name As String = ""
    ''' <summary>A record's name; a name already used by another record of its table throws eDuplicateRecordName.</summary>
    Public Property Name As String
      Get
        Return _Name
      End Get
      Set(value As String)
        If Slot IsNot Nothing Then
          Dim t As SymbolTable = TryCast(OwnerId.Slot?.Obj, SymbolTable)
          Dim other As SymbolTableRecord = t?.Find(value)
          If other IsNot Nothing AndAlso other IsNot Me Then Throw New Teigha.Runtime.Exception(ErrorStatus.DuplicateRecordName)
          If _Name <> "" Then Database.RenameUses(Me, _Name, value)
        End If
        _Name = value
      End Set
    End Property
    Public ReadOnly Property IsDependent As Boolean
      Get
        Return _Name.Contains("|")
      End Get
    End Property
  End Class

  Partial Public Class BlockTable
    Inherits SymbolTable
    Friend Overrides Function Accepts(rec As SymbolTableRecord) As Boolean
      Return TypeOf rec Is BlockTableRecord
    End Function
  End Class
  Partial Public Class LayerTable
    Inherits SymbolTable
    Friend Overrides Function Accepts(rec As SymbolTableRecord) As Boolean
      Return TypeOf rec Is LayerTableRecord
    End Function
  End Class
  Partial Public Class TextStyleTable
    Inherits SymbolTable
    Friend Overrides Function Accepts(rec As SymbolTableRecord) As Boolean
      Return TypeOf rec Is TextStyleTableRecord
    End Function
  End Class
  Partial Public Class LinetypeTable
    Inherits SymbolTable
    Friend Overrides Function Accepts(rec As SymbolTableRecord) As Boolean
      Return TypeOf rec Is LinetypeTableRecord
    End Function
  End Class
  Partial Public Class RegAppTable
    Inherits SymbolTable
    Friend Overrides Function Accepts(rec As SymbolTableRecord) As Boolean
      Return TypeOf rec Is RegAppTableRecord
    End Function
  End Class
  Partial Public Class DimStyleTable
    Inherits SymbolTable
    Friend Overrides Function Accepts(rec As SymbolTableRecord) As Boolean
      Return TypeOf rec Is DimStyleTableRecord
    End Function
  End Class
  Partial Public Class ViewTable
    Inherits SymbolTable
    Friend Overrides Function Accepts(rec As SymbolTableRecord) As Boolean
      Return TypeOf rec Is ViewTableRecord
    End Function
  End Class
  Partial Public Class UcsTable
    Inherits SymbolTable
    Friend Overrides Function Accepts(rec As SymbolTableRecord) As Boolean
      Return TypeOf rec Is UcsTableRecord
    End Function
  End Class

  Partial Public Class LayerTableRecord
    Inherits SymbolTableRecord
    Friend _Color As Color = Color.FromColorIndex(ColorMethod.ByAci, 7)
    Public Property IsOff As Boolean
    Public Property IsFrozen As Boolean
    Public Property IsLocked As Boolean
    Public Property IsPlottable As Boolean = True
    Public Property Description As String = ""
    ''' <summary>The layer's line type; a layer given none has Continuous, as the host gives a new layer.</summary>
    Public Property LinetypeObjectId As ObjectId
      Get
        If _LinetypeObjectId.IsNull AndAlso Database IsNot Nothing Then
          Dim c As SymbolTableRecord = CType(Database.RawObject(Database.LinetypeTableId), LinetypeTable).Find("Continuous")
          If c IsNot Nothing Then Return c.ObjectId
        End If
        Return _LinetypeObjectId
      End Get
      Set(value As ObjectId)
        _LinetypeObjectId = value
      End Set
    End Property
    Public Property LineWeight As LineWeight = LineWeight.ByLineWeightDefault
    Public Property Color As Color
      Get
        Return _Color
      End Get
      Set(value As Color)
        _Color = value
      End Set
    End Property
    Friend Overrides ReadOnly Property DxfName As String
      Get
        Return "LAYER"
      End Get
    End Property
    Friend _LinetypeObjectId As ObjectId
  End Class

  Partial Public Class TextStyleTableRecord
    Inherits SymbolTableRecord
    Public Property FileName As String = ""
    Public Property TextSize As Double
    Public Property XScale As Double = 1
    Public Property ObliquingAngle As Double
  End Class
  Partial Public Class LinetypeTableRecord
    Inherits SymbolTableRecord
    Public Property AsciiDescription As String = ""
    Public Property PatternLength As Double
  End Class
  Partial Public Class RegAppTableRecord
    Inherits SymbolTableRecord
  End Class
  Partial Public Class DimStyleTableRecord
    Inherits SymbolTableRecord
  End Class
  Partial Public Class ViewTableRecord
    Inherits SymbolTableRecord
  End Class
  Partial Public Class UcsTableRecord
    Inherits SymbolTableRecord
  End Class

  ''' <summary>A block definition, model space or a paper space: owns its entities in drawing order.</summary>
  Partial Public Class BlockTableRecord
    Inherits SymbolTableRecord
    Implements IEnumerable(Of ObjectId)
    Public Const ModelSpace As String = "*Model_Space"
    Public Const PaperSpace As String = "*Paper_Space"
    Friend _Entities As New List(Of ObjectId)
    Friend _LayoutId As ObjectId
    Friend _DrawOrder As ObjectId
    Public Property Origin As Point3d
    Public Property Comments As String = ""
    Public Property IsFromExternalReference As Boolean
    Public Property IsFromOverlayReference As Boolean
    Public ReadOnly Property IsLayout As Boolean
      Get
        Return Not _LayoutId.IsNull
      End Get
    End Property
    Public ReadOnly Property LayoutId As ObjectId
      Get
        Return _LayoutId
      End Get
    End Property
    Public ReadOnly Property IsAnonymous As Boolean
      Get
        Return Name.StartsWith("*") AndAlso Not IsLayout
      End Get
    End Property
    ''' <summary>Adds an entity to this block (the block must be in a drawing).</summary>
    Public Function AppendEntity(ent As Entity) As ObjectId
      If Database Is Nothing Then Throw New Teigha.Runtime.Exception(ErrorStatus.NullObjectId)
      ' This stub opens the block for write through the top transaction itself, so appending to a
      ' block opened only for read succeeds here, unlike the host, which throws eNotOpenForWrite.
      Database.TransactionManager.TopTransaction?.OpenForWrite(Me)
      If String.IsNullOrEmpty(ent._Layer) Then ent._Layer = CType(Database.RawObject(Database.Clayer), LayerTableRecord).Name
      Dim id As ObjectId = Database.AddObject(ent, Slot.Handle)
      _Entities.Add(id)
      Return id
    End Function
    Public Function GetEnumerator() As IEnumerator(Of ObjectId) Implements IEnumerable(Of ObjectId).GetEnumerator
      Return _Entities.Where(Function(i) i.IsValid AndAlso Not i.IsErased).ToList.GetEnumerator
    End Function
    Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
      Return GetEnumerator()
    End Function
    ''' <summary>The block's draw-order table, made when first asked for.</summary>
    Public ReadOnly Property DrawOrderTableId As ObjectId
      Get
        If _DrawOrder.IsNull OrElse Not _DrawOrder.IsValid Then
          CreateExtensionDictionary()
          Dim dot As New DrawOrderTable
          _DrawOrder = CType(Database.RawObject(ExtensionDictionary), DBDictionary).SetAt("ACAD_SORTENTS", dot)
        End If
        Return _DrawOrder
      End Get
    End Property
    Friend Overrides ReadOnly Property DxfName As String
      Get
        Return "BLOCK_RECORD"
      End Get
    End Property
  End Class

  ''' <summary>The draw order of a block's entities: the block's own order with the moves made here.</summary>
  Partial Public Class DrawOrderTable
    Inherits DBObject
    Friend _Order As New List(Of ObjectId)
    Private Function Btr() As BlockTableRecord
      Return CType(Database.RawObject(Database.RawObject(OwnerId).OwnerId), BlockTableRecord)
    End Function
    ''' <summary>
    ''' honorSortentsMask is ignored in this stub, which always returns the sorted order, unlike the
    ''' host, where the mask decides whether the SORTENTS setting is honored.
    ''' </summary>
    Public Function GetFullDrawOrder(honorSortentsMask As Byte) As ObjectIdCollection
      Dim own As List(Of ObjectId) = Btr().ToList
      Dim r As New List(Of ObjectId)(_Order.Where(Function(i) own.Contains(i)))
      For Each i As ObjectId In own
        If Not r.Contains(i) Then r.Add(i)
      Next
      Return New ObjectIdCollection(r.ToArray)
    End Function
    Public Sub MoveToBottom(ids As ObjectIdCollection)
      Dim cur As List(Of ObjectId) = GetFullDrawOrder(0).ToList
      For Each i As ObjectId In ids
        If Not cur.Contains(i) Then Throw New Teigha.Runtime.Exception(ErrorStatus.InvalidInput)
      Next
      _Order = ids.ToList.Concat(cur.Where(Function(i) Not ids.Contains(i))).ToList
    End Sub
    Public Sub MoveToTop(ids As ObjectIdCollection)
      Dim cur As List(Of ObjectId) = GetFullDrawOrder(0).ToList
      _Order = cur.Where(Function(i) Not ids.Contains(i)).Concat(ids).ToList
    End Sub
    Friend Overrides ReadOnly Property DxfName As String
      Get
        Return "SORTENTSTABLE"
      End Get
    End Property
  End Class

  Partial Public Class Layout
    Inherits PlotSettings
    Friend _LayoutName As String = ""
    Friend _TabOrder As Integer
    Friend _BlockTableRecordId As ObjectId
    Public Property LayoutName As String
      Get
        Return _LayoutName
      End Get
      Set(value As String)
        _LayoutName = value
      End Set
    End Property
    Public Property TabOrder As Integer
      Get
        Return _TabOrder
      End Get
      Set(value As Integer)
        _TabOrder = value
      End Set
    End Property
    Public ReadOnly Property BlockTableRecordId As ObjectId
      Get
        Return _BlockTableRecordId
      End Get
    End Property
    Public ReadOnly Property ModelType As Boolean
      Get
        Return _TabOrder = 0
      End Get
    End Property
  End Class

  Partial Public Class LayoutEventArgs
    Inherits EventArgs
    Public ReadOnly Property Name As String
    Public ReadOnly Property Id As ObjectId
    Public Sub New(name As String, id As ObjectId)
      Me.Name = name : Me.Id = id
    End Sub
  End Class
  Public Delegate Sub LayoutEventHandler(sender As Object, e As LayoutEventArgs)

  ''' <summary>The layouts of the working (active) drawing; switching one changes the drawing's current space.</summary>
  Partial Public Class LayoutManager
    Private Shared ReadOnly _current As New LayoutManager
    Public Shared ReadOnly Property Current As LayoutManager
      Get
        Return _current
      End Get
    End Property
    Public Event LayoutSwitched As LayoutEventHandler
    Friend Shared Property WorkingDatabase As Database
    Private Function Layouts() As List(Of Layout)
      Dim db As Database = WorkingDatabase
      Dim d As DBDictionary = db.RawObject(db.LayoutDictionaryId)
      Return d.Select(Function(e) CType(db.RawObject(e.Value), Layout)).ToList
    End Function
    Public Property CurrentLayout As String
      Get
        Dim db As Database = WorkingDatabase
        Return Layouts.First(Function(l) l.BlockTableRecordId = db.CurrentSpaceId).LayoutName
      End Get
      Set(value As String)
        Dim l As Layout = Layouts.FirstOrDefault(Function(x) String.Equals(x.LayoutName, value, StringComparison.OrdinalIgnoreCase))
        If l Is Nothing Then Throw New Teigha.Runtime.Exception(ErrorStatus.InvalidInput)
        WorkingDatabase.SetCurrentSpace(l.BlockTableRecordId)
        RaiseEvent LayoutSwitched(Me, New LayoutEventArgs(l.LayoutName, l.ObjectId))
      End Set
    End Property
    Public Function GetLayoutId(name As String) As ObjectId
      Dim l As Layout = Layouts.FirstOrDefault(Function(x) String.Equals(x.LayoutName, name, StringComparison.OrdinalIgnoreCase))
      Return If(l Is Nothing, ObjectId.Null, l.ObjectId)
    End Function
    Public ReadOnly Property LayoutCount As Integer
      Get
        Return Layouts.Count
      End Get
    End Property
  End Class

  <Flags>
  Public Enum LayerStateMasks
    None = 0
    [On] = 1
    Frozen = 2
    Locked = 4
    Plot = 8
    NewViewport = 16
    Color = 32
    LineType = 64
    LineWeight = 128
    PlotStyle = 256
    CurrentViewport = 512
    Transparency = 1024
    All = 2047
  End Enum

  ''' <summary>Named layer states of a drawing: each keeps the properties named by its mask, per layer.</summary>
  Partial Public Class LayerStateManager
    Implements IDisposable
    Private ReadOnly _db As Database
    Friend ReadOnly _states As New Dictionary(Of String, KeyValuePair(Of LayerStateMasks, Dictionary(Of String, LayerTableRecord)))(StringComparer.OrdinalIgnoreCase)
    Friend Sub New(db As Database)
      _db = db
    End Sub
    Public Function HasLayerState(name As String) As Boolean
      Return _states.ContainsKey(name)
    End Function
    Public Sub DeleteLayerState(name As String)
      If Not _states.Remove(name) Then Throw New Teigha.Runtime.Exception(ErrorStatus.KeyNotFound)
    End Sub
    ''' <summary>
    ''' viewportId is ignored in this stub and each layer's properties are saved whole, unlike the
    ''' host, which uses the viewport for per-viewport layer overrides.
    ''' </summary>
    Public Sub SaveLayerState(name As String, mask As LayerStateMasks, viewportId As ObjectId)
      Dim copy As New Dictionary(Of String, LayerTableRecord)(StringComparer.OrdinalIgnoreCase)
      For Each id As ObjectId In CType(_db.RawObject(_db.LayerTableId), LayerTable)
        Dim l As LayerTableRecord = _db.RawObject(id)
        copy(l.Name) = CType(l.Snapshot, LayerTableRecord)
      Next
      _states(name) = New KeyValuePair(Of LayerStateMasks, Dictionary(Of String, LayerTableRecord))(mask, copy)
    End Sub
    ''' <summary>
    ''' restoreFlags and viewportId are ignored in this stub. Only the On, Frozen, Locked, Plot,
    ''' Color, LineType and LineWeight bits of the mask take effect, so PlotStyle, Transparency and
    ''' the viewport bits restore nothing here, unlike the host.
    ''' </summary>
    Public Sub RestoreLayerState(name As String, viewportId As ObjectId, restoreFlags As Integer, mask As LayerStateMasks)
      If Not _states.ContainsKey(name) Then Throw New Teigha.Runtime.Exception(ErrorStatus.KeyNotFound)
      Dim st = _states(name)
      Dim m As LayerStateMasks = mask And st.Key
      For Each id As ObjectId In CType(_db.RawObject(_db.LayerTableId), LayerTable)
        Dim l As LayerTableRecord = _db.RawObject(id)
        Dim s As LayerTableRecord = Nothing
        If Not st.Value.TryGetValue(l.Name, s) Then Continue For
        _db.TransactionManager.TopTransaction?.OpenForWrite(l)
        If m.HasFlag(LayerStateMasks.On) Then l.IsOff = s.IsOff
        If m.HasFlag(LayerStateMasks.Frozen) Then l.IsFrozen = s.IsFrozen
        If m.HasFlag(LayerStateMasks.Locked) Then l.IsLocked = s.IsLocked
        If m.HasFlag(LayerStateMasks.Plot) Then l.IsPlottable = s.IsPlottable
        If m.HasFlag(LayerStateMasks.Color) Then l.Color = s.Color
        If m.HasFlag(LayerStateMasks.LineType) Then l.LinetypeObjectId = s.LinetypeObjectId
        If m.HasFlag(LayerStateMasks.LineWeight) Then l.LineWeight = s.LineWeight
      Next
    End Sub
    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub
  End Class

End Namespace
