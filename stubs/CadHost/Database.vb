' Stand-in for the CAD host's drawing database (Teigha.DatabaseServices): object ids and handles,
' DBObject, the Database with its tables and named-objects dictionary, transactions with
' commit/abort, and the stand-in's own plain-text drawing file (DrawingFile.vb), not DWG.
Imports System.Reflection
Imports Teigha.Runtime

Namespace Teigha.DatabaseServices

  Public Enum OpenMode
    ForRead = 0
    ForWrite = 1
    ForNotify = 2
  End Enum

  Public Enum DwgVersion
    Current = 0
    Newest = 0
    AC1015 = 23
    AC1018 = 25
    AC1021 = 27
    AC1024 = 29
    AC1027 = 31
    AC1032 = 33
  End Enum

  ''' <summary>One slot per handle of a database; the object in it (Nothing once an aborted creation is undone).</summary>
  Partial Friend NotInheritable Class DbSlot
    Friend ReadOnly Database As Database
    Friend ReadOnly Handle As Long
    Friend Obj As DBObject
    Friend Sub New(db As Database, h As Long)
      Database = db : Handle = h
    End Sub
  End Class

  Partial Public Structure Handle
    Public ReadOnly Property Value As Long
    Public Sub New(value As Long)
      Me.Value = value
    End Sub
    Public Overrides Function ToString() As String
      Return Value.ToString("X")
    End Function
    Public Shared Operator =(a As Handle, b As Handle) As Boolean
      Return a.Value = b.Value
    End Operator
    Public Shared Operator <>(a As Handle, b As Handle) As Boolean
      Return a.Value <> b.Value
    End Operator
  End Structure

  ''' <summary>The run-time class of an object, named as the host names it (AcDbLine ...).</summary>
  Partial Public NotInheritable Class RXClass
    Public ReadOnly Property Name As String
    Public ReadOnly Property DxfName As String
    Friend Sub New(name As String, dxfName As String)
      Me.Name = name : Me.DxfName = dxfName
    End Sub
    Public Shared Function GetClass(t As Type) As RXClass
      Dim o As DBObject = TryCast(Activator.CreateInstance(t, True), DBObject)
      Return New RXClass(o.ClassName, o.DxfName)
    End Function
  End Class

  Partial Public Structure ObjectId
    Friend ReadOnly Slot As DbSlot
    Friend Sub New(slot As DbSlot)
      Me.Slot = slot
    End Sub
    Public Shared ReadOnly Property Null As ObjectId
      Get
        Return New ObjectId
      End Get
    End Property
    Public ReadOnly Property IsNull As Boolean
      Get
        Return Slot Is Nothing
      End Get
    End Property
    Public ReadOnly Property IsValid As Boolean
      Get
        Return Slot IsNot Nothing AndAlso Slot.Obj IsNot Nothing
      End Get
    End Property
    Public ReadOnly Property IsErased As Boolean
      Get
        Return Slot IsNot Nothing AndAlso (Slot.Obj Is Nothing OrElse Slot.Obj.IsErased)
      End Get
    End Property
    Public ReadOnly Property Handle As Handle
      Get
        Return New Handle(If(Slot Is Nothing, 0, Slot.Handle))
      End Get
    End Property
    Public ReadOnly Property Database As Database
      Get
        Return Slot?.Database
      End Get
    End Property
    Public ReadOnly Property ObjectClass As RXClass
      Get
        If Not IsValid Then Return Nothing
        Return New RXClass(Slot.Obj.ClassName, Slot.Obj.DxfName)
      End Get
    End Property
    ''' <summary>Opens the object in the database's top transaction.</summary>
    Public Function GetObject(mode As OpenMode) As DBObject
      Return GetObject(mode, False, False)
    End Function
    Public Function GetObject(mode As OpenMode, openErased As Boolean) As DBObject
      Return GetObject(mode, openErased, False)
    End Function
    Public Function GetObject(mode As OpenMode, openErased As Boolean, forceOpenOnLockedLayer As Boolean) As DBObject
      If Slot Is Nothing Then Throw New Teigha.Runtime.Exception(ErrorStatus.NullObjectId)
      Dim tr As Transaction = Slot.Database.TransactionManager.TopTransaction
      If tr Is Nothing Then Throw New Teigha.Runtime.Exception(ErrorStatus.NoActiveTransactions)
      Return tr.GetObject(Me, mode, openErased, forceOpenOnLockedLayer)
    End Function
    Public Shared Operator =(a As ObjectId, b As ObjectId) As Boolean
      Return a.Slot Is b.Slot
    End Operator
    Public Shared Operator <>(a As ObjectId, b As ObjectId) As Boolean
      Return a.Slot IsNot b.Slot
    End Operator
    Public Overrides Function Equals(obj As Object) As Boolean
      Return TypeOf obj Is ObjectId AndAlso CType(obj, ObjectId).Slot Is Slot
    End Function
    Public Overrides Function GetHashCode() As Integer
      Return If(Slot Is Nothing, 0, Slot.GetHashCode)
    End Function
    Public Overrides Function ToString() As String
      Return "(" & Handle.Value.ToString & ")"
    End Function
  End Structure

  Partial Public Class ObjectIdCollection
    Inherits System.Collections.ObjectModel.Collection(Of ObjectId)
    Public Sub New()
    End Sub
    Public Sub New(ids() As ObjectId)
      For Each id As ObjectId In ids
        Add(id)
      Next
    End Sub
  End Class

  Partial Public Class ObjectEventArgs
    Inherits EventArgs
    Public ReadOnly Property DBObject As DBObject
    Public Sub New(obj As DBObject)
      DBObject = obj
    End Sub
  End Class
  Public Delegate Sub ObjectEventHandler(sender As Object, e As ObjectEventArgs)

  Partial Public Class DatabaseIOEventArgs
    Inherits EventArgs
    Public ReadOnly Property FileName As String
    Public Sub New(fileName As String)
      Me.FileName = fileName
    End Sub
  End Class
  Public Delegate Sub DatabaseIOEventHandler(sender As Object, e As DatabaseIOEventArgs)

  ''' <summary>Marks a field that is no part of an object's state (left out of undo and of the drawing file).</summary>
  <AttributeUsage(AttributeTargets.Field)>
  Partial Friend NotInheritable Class NotStateAttribute
    Inherits Attribute
  End Class

  ''' <summary>
  ''' Base of every object of a drawing. State lives in instance fields: the transaction's undo and the
  ''' drawing file copy fields by reflection, so a subclass only declares its fields (List(Of T) fields are
  ''' copied deep). Fields marked NotState are left out of both.
  ''' </summary>
  Partial Public MustInherit Class DBObject
    Implements IDisposable
    <NotState> Friend Slot As DbSlot
    <NotState> Friend OpenedForWrite As Boolean
    Friend _OwnerHandle As Long
    Friend _Erased As Boolean
    Friend _XData As New List(Of TypedValue)
    Friend _ExtDict As ObjectId

    ''' <summary>The host's class name (AcDbLine ...).</summary>
    Friend Overridable ReadOnly Property ClassName As String
      Get
        Return "AcDb" & Me.GetType.Name
      End Get
    End Property
    ''' <summary>The DXF name that selection filters match (LINE ...).</summary>
    Friend Overridable ReadOnly Property DxfName As String
      Get
        Return Me.GetType.Name.ToUpperInvariant
      End Get
    End Property

    Public ReadOnly Property ObjectId As ObjectId
      Get
        Return New ObjectId(Slot)
      End Get
    End Property
    Public ReadOnly Property Id As ObjectId
      Get
        Return ObjectId
      End Get
    End Property
    Public ReadOnly Property Handle As Handle
      Get
        Return New Handle(If(Slot Is Nothing, 0, Slot.Handle))
      End Get
    End Property
    Public ReadOnly Property Database As Database
      Get
        Return Slot?.Database
      End Get
    End Property
    Public ReadOnly Property IsNewObject As Boolean
      Get
        Return Slot Is Nothing
      End Get
    End Property
    Public ReadOnly Property OwnerId As ObjectId
      Get
        If Slot Is Nothing OrElse _OwnerHandle = 0 Then Return ObjectId.Null
        Return Slot.Database.IdOf(_OwnerHandle)
      End Get
    End Property
    Public ReadOnly Property IsErased As Boolean
      Get
        Return _Erased
      End Get
    End Property
    Public ReadOnly Property IsWriteEnabled As Boolean
      Get
        Return Slot Is Nothing OrElse OpenedForWrite
      End Get
    End Property
    ''' <summary>
    ''' This stub always answers True, unlike the host, where IsReadEnabled is True only while the
    ''' object is open for read.
    ''' </summary>
    Public ReadOnly Property IsReadEnabled As Boolean
      Get
        Return True
      End Get
    End Property
    Public Sub UpgradeOpen()
      Dim tr As Transaction = Database?.TransactionManager.TopTransaction
      If tr IsNot Nothing Then tr.OpenForWrite(Me)
      OpenedForWrite = True
    End Sub
    Public Sub DowngradeOpen()
      OpenedForWrite = False
    End Sub
    Public Sub [Erase]()
      [Erase](True)
    End Sub
    Public Overridable Sub [Erase](eraseIt As Boolean)
      If Slot Is Nothing Then Throw New Teigha.Runtime.Exception(ErrorStatus.NullObjectId)
      Database.TransactionManager.TopTransaction?.OpenForWrite(Me)
      _Erased = eraseIt
    End Sub
    Public ReadOnly Property ExtensionDictionary As ObjectId
      Get
        Return _ExtDict
      End Get
    End Property
    Public Sub CreateExtensionDictionary()
      If Not _ExtDict.IsNull Then Return
      If Slot Is Nothing Then Throw New Teigha.Runtime.Exception(ErrorStatus.NullObjectId)
      Dim d As New DBDictionary
      _ExtDict = Database.AddObject(d, Slot.Handle)
    End Sub
    ''' <summary>All extended data; setting it replaces the groups of the applications named in the value.</summary>
    Public Property XData As ResultBuffer
      Get
        If _XData.Count = 0 Then Return Nothing
        Return New ResultBuffer(_XData.ToArray)
      End Get
      Set(value As ResultBuffer)
        If value Is Nothing Then Return
        Dim groups As List(Of List(Of TypedValue)) = SplitXData(value.AsArray)
        Dim keep As List(Of List(Of TypedValue)) = SplitXData(_XData.ToArray)
        For Each g As List(Of TypedValue) In groups
          Dim app As String = CStr(g(0).Value)
          If Database IsNot Nothing Then
            Dim rat As RegAppTable = Database.RawObject(Database.RegAppTableId)
            If Not rat.Has(app) Then Throw New Teigha.Runtime.Exception(ErrorStatus.RegappIdNotFound)
          End If
          keep.RemoveAll(Function(k) String.Equals(CStr(k(0).Value), app, StringComparison.OrdinalIgnoreCase))
          If g.Count > 1 Then keep.Add(g)
        Next
        _XData = keep.SelectMany(Function(k) k).ToList
      End Set
    End Property
    Public Function GetXDataForApplication(appName As String) As ResultBuffer
      For Each g As List(Of TypedValue) In SplitXData(_XData.ToArray)
        If String.Equals(CStr(g(0).Value), appName, StringComparison.OrdinalIgnoreCase) Then Return New ResultBuffer(g.ToArray)
      Next
      Return Nothing
    End Function
    Private Shared Function SplitXData(items() As TypedValue) As List(Of List(Of TypedValue))
      Dim r As New List(Of List(Of TypedValue))
      For Each tv As TypedValue In items
        If tv.TypeCode = DxfCode.ExtendedDataRegAppName Then
          r.Add(New List(Of TypedValue) From {tv})
        ElseIf r.Count = 0 Then
          Throw New Teigha.Runtime.Exception(ErrorStatus.BadDxfSequence)
        Else
          r(r.Count - 1).Add(tv)
        End If
      Next
      Return r
    End Function
    ''' <summary>Called when the object joins a database (records set up their children here).</summary>
    Friend Overridable Sub OnAdded()
    End Sub
    ''' <summary>
    ''' The body is empty in this stub, so disposing changes nothing and the object stays usable.
    ''' The host's Dispose releases the native object, and deletes one that was never added to a
    ''' database.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub

    '--- field copy used by undo (Transaction) and the drawing file (DrawingFile)
    Friend Shared Function StateFields(t As Type) As List(Of FieldInfo)
      Dim r As New List(Of FieldInfo)
      While t IsNot Nothing AndAlso t IsNot GetType(Object)
        For Each f As FieldInfo In t.GetFields(BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.DeclaredOnly)
          If f.IsDefined(GetType(NotStateAttribute), False) OrElse GetType([Delegate]).IsAssignableFrom(f.FieldType) Then Continue For
          r.Add(f)
        Next
        t = t.BaseType
      End While
      Return r
    End Function
    Friend Function Snapshot() As DBObject
      Dim c As DBObject = CType(MemberwiseClone(), DBObject)
      For Each f As FieldInfo In StateFields(Me.GetType)
        Dim v As Object = f.GetValue(Me)
        If TypeOf v Is IList AndAlso v.GetType.IsGenericType Then
          f.SetValue(c, Activator.CreateInstance(v.GetType, v))
        End If
      Next
      Return c
    End Function
    Friend Sub RestoreFrom(snap As DBObject)
      For Each f As FieldInfo In StateFields(Me.GetType)
        f.SetValue(Me, f.GetValue(snap))
      Next
    End Sub
  End Class

  ''' <summary>An object that lives in a dictionary and holds data only.</summary>
  Partial Public Class Xrecord
    Inherits DBObject
    Friend _Data As New List(Of TypedValue)
    Public Property Data As ResultBuffer
      Get
        Return New ResultBuffer(_Data.ToArray)
      End Get
      Set(value As ResultBuffer)
        _Data = If(value Is Nothing, New List(Of TypedValue), value.AsArray.ToList)
      End Set
    End Property
    Friend Overrides ReadOnly Property DxfName As String
      Get
        Return "XRECORD"
      End Get
    End Property
  End Class

  Partial Public Structure DBDictionaryEntry
    Public ReadOnly Property Key As String
    Public ReadOnly Property Value As ObjectId
    Public Sub New(key As String, value As ObjectId)
      Me.Key = key : Me.Value = value
    End Sub
    Public ReadOnly Property m_key As String
      Get
        Return Key
      End Get
    End Property
    Public ReadOnly Property m_value As ObjectId
      Get
        Return Value
      End Get
    End Property
  End Structure

  ''' <summary>A dictionary of named objects; keys are case-insensitive, as the host's are.</summary>
  Partial Public Class DBDictionary
    Inherits DBObject
    Implements IEnumerable(Of DBDictionaryEntry)
    Friend _Keys As New List(Of String)
    Friend _Values As New List(Of ObjectId)
    Friend Overrides ReadOnly Property DxfName As String
      Get
        Return "DICTIONARY"
      End Get
    End Property
    Private Function IndexOf(key As String) As Integer
      For i As Integer = 0 To _Keys.Count - 1
        If String.Equals(_Keys(i), key, StringComparison.OrdinalIgnoreCase) AndAlso Not _Values(i).IsErased Then Return i
      Next
      Return -1
    End Function
    Public Function Contains(key As String) As Boolean
      Return IndexOf(key) >= 0
    End Function
    Public Function Contains(id As ObjectId) As Boolean
      Return _Values.Contains(id) AndAlso Not id.IsErased
    End Function
    Public Function GetAt(key As String) As ObjectId
      Dim i As Integer = IndexOf(key)
      If i < 0 Then Throw New Teigha.Runtime.Exception(ErrorStatus.KeyNotFound)
      Return _Values(i)
    End Function
    Default Public ReadOnly Property Item(key As String) As ObjectId
      Get
        Return GetAt(key)
      End Get
    End Property
    Public Function SetAt(key As String, value As DBObject) As ObjectId
      If Database Is Nothing Then Throw New Teigha.Runtime.Exception(ErrorStatus.NullObjectId)
      ' A group set at "*" is anonymous and gets the next free "*An" name.
      If key = "*" AndAlso TypeOf value Is Group Then
        Dim n As Integer = 1
        While IndexOf("*A" & n) >= 0 : n += 1 : End While
        key = "*A" & n
        CType(value, Group)._Anonymous = True
      End If
      Dim id As ObjectId = If(value.Slot Is Nothing, Database.AddObject(value, Slot.Handle), value.ObjectId)
      value._OwnerHandle = Slot.Handle
      Dim i As Integer = IndexOf(key)
      If i >= 0 Then
        _Values(i) = id
      Else
        _Keys.Add(key) : _Values.Add(id)
      End If
      Return id
    End Function
    ''' <summary>
    ''' The stub's Remove is a Sub and gives back nothing, whereas the host's Remove(key) returns
    ''' the ObjectId of the removed entry.
    ''' </summary>
    Public Sub Remove(key As String)
      Dim i As Integer = IndexOf(key)
      If i < 0 Then Throw New Teigha.Runtime.Exception(ErrorStatus.KeyNotFound)
      _Keys.RemoveAt(i) : _Values.RemoveAt(i)
    End Sub
    Public ReadOnly Property Count As Integer
      Get
        Return Entries.Count
      End Get
    End Property
    Private Function Entries() As List(Of DBDictionaryEntry)
      Dim r As New List(Of DBDictionaryEntry)
      For i As Integer = 0 To _Keys.Count - 1
        If Not _Values(i).IsErased Then r.Add(New DBDictionaryEntry(_Keys(i), _Values(i)))
      Next
      Return r
    End Function
    Public Function GetEnumerator() As IEnumerator(Of DBDictionaryEntry) Implements IEnumerable(Of DBDictionaryEntry).GetEnumerator
      Return Entries.GetEnumerator
    End Function
    Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
      Return GetEnumerator()
    End Function
  End Class

  Partial Public Class DatabaseSummaryInfo
    Friend _Title As String = "", _Subject As String = "", _Author As String = "", _Keywords As String = ""
    Friend _Comments As String = "", _LastSavedBy As String = "", _RevisionNumber As String = ""
    Friend _Custom As New Specialized.OrderedDictionary
    Public ReadOnly Property Title As String
      Get
        Return _Title
      End Get
    End Property
    Public ReadOnly Property CustomProperties As IDictionaryEnumerator
      Get
        Return _Custom.GetEnumerator
      End Get
    End Property
  End Class

  Partial Public Class DatabaseSummaryInfoBuilder
    Public Property Title As String
    Public Property Subject As String
    Public Property Author As String
    Public Property Keywords As String
    Public Property Comments As String
    Public Property LastSavedBy As String
    Public Property RevisionNumber As String
    Public ReadOnly Property CustomPropertyTable As IDictionary = New Specialized.OrderedDictionary
    Public Sub New()
    End Sub
    Public Sub New(info As DatabaseSummaryInfo)
      Title = info._Title : Subject = info._Subject : Author = info._Author : Keywords = info._Keywords
      Comments = info._Comments : LastSavedBy = info._LastSavedBy : RevisionNumber = info._RevisionNumber : HyperlinkBase = info._HyperlinkBase
      For Each e As DictionaryEntry In info._Custom
        CustomPropertyTable.Add(e.Key, e.Value)
      Next
    End Sub
    Public Function ToDatabaseSummaryInfo() As DatabaseSummaryInfo
      Dim r As New DatabaseSummaryInfo With {._Title = Title, ._Subject = Subject, ._Author = Author, ._Keywords = Keywords,
        ._Comments = Comments, ._LastSavedBy = LastSavedBy, ._RevisionNumber = RevisionNumber, ._HyperlinkBase = HyperlinkBase}
      For Each e As DictionaryEntry In CustomPropertyTable
        r._Custom.Add(e.Key, e.Value)
      Next
      Return r
    End Function
  End Class

  ''' <summary>A drawing in memory.</summary>
  Partial Public Class Database
    Implements IDisposable
    Friend ReadOnly Slots As New Dictionary(Of Long, DbSlot)
    Friend NextHandle As Long = 1
    Friend Header As New Dictionary(Of String, ObjectId)(StringComparer.OrdinalIgnoreCase)
    Public ReadOnly Property TransactionManager As TransactionManager
    Public Property SummaryInfo As New DatabaseSummaryInfo
    Public ReadOnly Property FingerprintGuid As String = "{" & Guid.NewGuid.ToString.ToUpperInvariant & "}"
    Public ReadOnly Property VersionGuid As String = "{" & Guid.NewGuid.ToString.ToUpperInvariant & "}"
    Public Property Filename As String = ""
    Public Property Insunits As Integer = 0
    Public ReadOnly Property LayerStateManager As LayerStateManager
    Public Event BeginSave As DatabaseIOEventHandler
    Public Event SaveComplete As DatabaseIOEventHandler
    Public Event ObjectAppended As ObjectEventHandler

    Public Sub New()
      Me.New(True, False)
    End Sub
    ''' <summary>
    ''' noDocument is ignored here, so every database is built the same way. The host uses it to
    ''' decide whether the new database is tied to a document.
    ''' </summary>
    Public Sub New(buildDefaultDrawing As Boolean, noDocument As Boolean)
      TransactionManager = New TransactionManager(Me)
      LayerStateManager = New LayerStateManager(Me)
      If buildDefaultDrawing Then BuildDefault()
    End Sub

    ''' <summary>What a new drawing holds: the tables, model and paper space, layer 0, the standard line types, text style and app, the named-objects dictionary with its layouts and the "Standard" table style.</summary>
    Private Sub BuildDefault()
      Dim nod As New DBDictionary
      Header("NamedObjectsDictionary") = AddObject(nod, 0)
      Header("BlockTable") = AddObject(New BlockTable, 0)
      Header("LayerTable") = AddObject(New LayerTable, 0)
      Header("TextStyleTable") = AddObject(New TextStyleTable, 0)
      Header("LinetypeTable") = AddObject(New LinetypeTable, 0)
      Header("RegAppTable") = AddObject(New RegAppTable, 0)
      Header("DimStyleTable") = AddObject(New DimStyleTable, 0)
      Header("ViewTable") = AddObject(New ViewTable, 0)
      Header("UcsTable") = AddObject(New UcsTable, 0)
      Dim lt As LinetypeTable = RawObject(LinetypeTableId)
      For Each n As String In {"ByBlock", "ByLayer", "Continuous"}
        lt.Add(New LinetypeTableRecord With {.Name = n})
      Next
      Dim lay As LayerTable = RawObject(LayerTableId)
      Header("Clayer") = lay.Add(New LayerTableRecord With {.Name = "0"})
      Dim ts As TextStyleTable = RawObject(TextStyleTableId)
      Header("Textstyle") = ts.Add(New TextStyleTableRecord With {.Name = "Standard", .FileName = "txt"})
      Header("Dimtxsty") = Header("Textstyle")
      CType(RawObject(RegAppTableId), RegAppTable).Add(New RegAppTableRecord With {.Name = "ACAD"})
      Dim bt As BlockTable = RawObject(BlockTableId)
      Dim ms As ObjectId = bt.Add(New BlockTableRecord With {.Name = BlockTableRecord.ModelSpace})
      Dim ps As ObjectId = bt.Add(New BlockTableRecord With {.Name = BlockTableRecord.PaperSpace})
      Dim lyd As New DBDictionary
      nod.SetAt("ACAD_LAYOUT", lyd)
      Dim lm As New Layout With {._LayoutName = "Model", ._TabOrder = 0, ._BlockTableRecordId = ms}
      Dim l1 As New Layout With {._LayoutName = "Layout1", ._TabOrder = 1, ._BlockTableRecordId = ps}
      CType(RawObject(ms), BlockTableRecord)._LayoutId = lyd.SetAt("Model", lm)
      CType(RawObject(ps), BlockTableRecord)._LayoutId = lyd.SetAt("Layout1", l1)
      nod.SetAt("ACAD_GROUP", New DBDictionary)
      CType(RawObject(nod.SetAt("ACAD_TABLESTYLE", New DBDictionary)), DBDictionary).SetAt("Standard", New TableStyle)
      Header("CurrentSpace") = ms
    End Sub

    Private Function HeaderId(key As String) As ObjectId
      Dim id As ObjectId
      If Header.TryGetValue(key, id) Then Return id
      Return ObjectId.Null
    End Function
    Public ReadOnly Property BlockTableId As ObjectId
      Get
        Return HeaderId("BlockTable")
      End Get
    End Property
    Public ReadOnly Property LayerTableId As ObjectId
      Get
        Return HeaderId("LayerTable")
      End Get
    End Property
    Public ReadOnly Property TextStyleTableId As ObjectId
      Get
        Return HeaderId("TextStyleTable")
      End Get
    End Property
    Public ReadOnly Property LinetypeTableId As ObjectId
      Get
        Return HeaderId("LinetypeTable")
      End Get
    End Property
    Public ReadOnly Property RegAppTableId As ObjectId
      Get
        Return HeaderId("RegAppTable")
      End Get
    End Property
    Public ReadOnly Property DimStyleTableId As ObjectId
      Get
        Return HeaderId("DimStyleTable")
      End Get
    End Property
    Public ReadOnly Property ViewTableId As ObjectId
      Get
        Return HeaderId("ViewTable")
      End Get
    End Property
    Public ReadOnly Property UcsTableId As ObjectId
      Get
        Return HeaderId("UcsTable")
      End Get
    End Property
    Public ReadOnly Property NamedObjectsDictionaryId As ObjectId
      Get
        Return HeaderId("NamedObjectsDictionary")
      End Get
    End Property
    Public ReadOnly Property LayoutDictionaryId As ObjectId
      Get
        Dim nod As DBDictionary = RawObject(NamedObjectsDictionaryId)
        Return If(nod.Contains("ACAD_LAYOUT"), nod.GetAt("ACAD_LAYOUT"), ObjectId.Null)
      End Get
    End Property
    Public ReadOnly Property GroupDictionaryId As ObjectId
      Get
        Dim nod As DBDictionary = RawObject(NamedObjectsDictionaryId)
        Return If(nod.Contains("ACAD_GROUP"), nod.GetAt("ACAD_GROUP"), ObjectId.Null)
      End Get
    End Property
    ''' <summary>The current layer; it must be a layer of this drawing.</summary>
    Public Property Clayer As ObjectId
      Get
        Return HeaderId("Clayer")
      End Get
      Set(value As ObjectId)
        If value.Database IsNot Me OrElse Not TypeOf RawObject(value) Is LayerTableRecord Then Throw New Teigha.Runtime.Exception(ErrorStatus.InvalidInput)
        Header("Clayer") = value
      End Set
    End Property
    Public Property Textstyle As ObjectId
      Get
        Return HeaderId("Textstyle")
      End Get
      Set(value As ObjectId)
        If value.Database IsNot Me OrElse Not TypeOf RawObject(value) Is TextStyleTableRecord Then Throw New Teigha.Runtime.Exception(ErrorStatus.InvalidInput)
        Header("Textstyle") = value
      End Set
    End Property
    ''' <summary>The drawing's own DIMTXSTY (the text style of new dimensions); the host's variable of that name stands for the active drawing's.</summary>
    Public Property Dimtxsty As ObjectId
      Get
        Return HeaderId("Dimtxsty")
      End Get
      Set(value As ObjectId)
        If value.Database IsNot Me OrElse Not TypeOf RawObject(value) Is TextStyleTableRecord Then Throw New Teigha.Runtime.Exception(ErrorStatus.InvalidInput)
        Header("Dimtxsty") = value
      End Set
    End Property
    Public ReadOnly Property CurrentSpaceId As ObjectId
      Get
        Return HeaderId("CurrentSpace")
      End Get
    End Property
    Friend Sub SetCurrentSpace(btrId As ObjectId)
      Header("CurrentSpace") = btrId
    End Sub
    Public Property TileMode As Boolean
      Get
        Return CurrentSpaceId = CType(RawObject(BlockTableId), BlockTable)(BlockTableRecord.ModelSpace)
      End Get
      Set(value As Boolean)
        Dim bt As BlockTable = RawObject(BlockTableId)
        SetCurrentSpace(bt(If(value, BlockTableRecord.ModelSpace, BlockTableRecord.PaperSpace)))
      End Set
    End Property

    ''' <summary>The id of a handle; with createIfNotFound False a handle that is not in the drawing throws eInvalidKey.</summary>
    Public Function GetObjectId(createIfNotFound As Boolean, objHandle As Handle, identifier As Integer) As ObjectId
      Dim s As DbSlot = Nothing
      If Slots.TryGetValue(objHandle.Value, s) Then Return New ObjectId(s)
      If Not createIfNotFound Then Throw New Teigha.Runtime.Exception(ErrorStatus.InvalidKey)
      Return New ObjectId(SlotFor(objHandle.Value))
    End Function
    Friend Function TryGetObjectId(h As Long, ByRef id As ObjectId) As Boolean
      Dim s As DbSlot = Nothing
      If Not Slots.TryGetValue(h, s) OrElse s.Obj Is Nothing Then Return False
      id = New ObjectId(s)
      Return True
    End Function
    Friend Function IdOf(h As Long) As ObjectId
      Return New ObjectId(SlotFor(h))
    End Function
    Friend Function SlotFor(h As Long) As DbSlot
      Dim s As DbSlot = Nothing
      If Not Slots.TryGetValue(h, s) Then
        s = New DbSlot(Me, h)
        Slots(h) = s
        If h >= NextHandle Then NextHandle = h + 1
      End If
      Return s
    End Function
    ''' <summary>The object of an id without a transaction (the stand-in's own access).</summary>
    Friend Function RawObject(id As ObjectId) As DBObject
      If id.Slot Is Nothing OrElse id.Slot.Obj Is Nothing Then Throw New Teigha.Runtime.Exception(ErrorStatus.NullObjectId)
      Return id.Slot.Obj
    End Function
    ''' <summary>Makes the object resident: gives it a handle, records it as new in the top transaction, and tells the ObjectAppended handlers.</summary>
    Friend Function AddObject(obj As DBObject, ownerHandle As Long) As ObjectId
      If obj.Slot IsNot Nothing Then Throw New Teigha.Runtime.Exception(ErrorStatus.InvalidInput, "Object is already in a database")
      Dim s As New DbSlot(Me, NextHandle)
      NextHandle += 1
      Slots(s.Handle) = s
      s.Obj = obj
      obj.Slot = s
      obj.OpenedForWrite = True
      obj._OwnerHandle = ownerHandle
      TransactionManager.TopTransaction?.Created.Add(obj)
      obj.OnAdded()
      RaiseEvent ObjectAppended(Me, New ObjectEventArgs(obj))
      Return obj.ObjectId
    End Function
    Friend Sub RemoveObject(obj As DBObject)
      If obj.Slot Is Nothing Then Return
      obj.Slot.Obj = Nothing
      obj.Slot = Nothing
    End Sub

    '--- files
    ''' <summary>Writes the drawing in the stand-in's plain-text form.</summary>
    Public Sub SaveAs(fileName As String, version As DwgVersion)
      RaiseEvent BeginSave(Me, New DatabaseIOEventArgs(fileName))
      DrawingFile.Write(Me, fileName)
      Me.Filename = fileName
      RaiseEvent SaveComplete(Me, New DatabaseIOEventArgs(fileName))
    End Sub
    ''' <summary>
    ''' bBakAndRename and security are ignored, so no backup file is made and nothing is secured.
    ''' The call simply forwards to the two-argument SaveAs.
    ''' </summary>
    Public Sub SaveAs(fileName As String, bBakAndRename As Boolean, version As DwgVersion, security As Object)
      SaveAs(fileName, version)
    End Sub
    ''' <summary>
    ''' fileSharing, allowCPConversion and password are ignored, and the file is read in the stub's
    ''' plain-text form. The host reads DWG, honours the sharing mode and uses the password for
    ''' protected drawings.
    ''' </summary>
    Public Sub ReadDwgFile(fileName As String, fileSharing As IO.FileShare, allowCPConversion As Boolean, password As String)
      If Not IO.File.Exists(fileName) Then Throw New Teigha.Runtime.Exception(ErrorStatus.FileNotFound)
      DrawingFile.Read(Me, fileName)
      Me.Filename = fileName
    End Sub
    ''' <summary>
    ''' The body is empty in this stub, unlike the host, where CloseInput finishes loading all
    ''' objects from the file and, with closeFile True, closes it.
    ''' </summary>
    Public Sub CloseInput(closeFile As Boolean)
    End Sub
    ''' <summary>
    ''' The body is empty, so no resources are freed, whereas the host's Dispose releases the native
    ''' database.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub
  End Class

  Partial Public Class TransactionManager
    Private ReadOnly _db As Database
    Friend ReadOnly Stack As New List(Of Transaction)
    Friend Sub New(db As Database)
      _db = db
    End Sub
    Public Function StartTransaction() As Transaction
      Dim t As New Transaction(_db, Me)
      Stack.Add(t)
      Return t
    End Function
    ''' <summary>
    ''' The host's open-close transaction stays off the manager's stack and never becomes
    ''' TopTransaction. In this stub it is an ordinary transaction. It becomes TopTransaction,
    ''' snapshots the objects opened for write, and on Abort or Dispose undoes changes like any
    ''' other.
    ''' </summary>
    Public Function StartOpenCloseTransaction() As Transaction
      Return StartTransaction()
    End Function
    Public ReadOnly Property TopTransaction As Transaction
      Get
        Return If(Stack.Count = 0, Nothing, Stack(Stack.Count - 1))
      End Get
    End Property
    Public ReadOnly Property NumberOfActiveTransactions As Integer
      Get
        Return Stack.Count
      End Get
    End Property
    Public Function GetObject(id As ObjectId, mode As OpenMode, openErased As Boolean) As DBObject
      If TopTransaction Is Nothing Then Throw New Teigha.Runtime.Exception(ErrorStatus.NoActiveTransactions)
      Return TopTransaction.GetObject(id, mode, openErased)
    End Function
    Public Sub AddNewlyCreatedDBObject(obj As DBObject, add As Boolean)
      If TopTransaction Is Nothing Then Throw New Teigha.Runtime.Exception(ErrorStatus.NoActiveTransactions)
      TopTransaction.AddNewlyCreatedDBObject(obj, add)
    End Sub
  End Class

  ''' <summary>
  ''' A transaction: keeps the state each object had when it was first opened for write, and the objects
  ''' made in it; Abort (or Dispose without Commit) puts the state back and removes the new objects.
  ''' A nested transaction hands both to its parent when it commits.
  ''' </summary>
  Partial Public Class Transaction
    Implements IDisposable
    Private ReadOnly _db As Database
    Private ReadOnly _mgr As TransactionManager
    Friend ReadOnly Snapshots As New Dictionary(Of DBObject, DBObject)
    Friend ReadOnly Created As New List(Of DBObject)
    Private _done As Boolean
    Friend Sub New(db As Database, mgr As TransactionManager)
      _db = db : _mgr = mgr
    End Sub
    Public ReadOnly Property TransactionManager As TransactionManager
      Get
        Return _mgr
      End Get
    End Property
    Public Function GetObject(id As ObjectId, mode As OpenMode) As DBObject
      Return GetObject(id, mode, False, False)
    End Function
    Public Function GetObject(id As ObjectId, mode As OpenMode, openErased As Boolean) As DBObject
      Return GetObject(id, mode, openErased, False)
    End Function
    Public Function GetObject(id As ObjectId, mode As OpenMode, openErased As Boolean, forceOpenOnLockedLayer As Boolean) As DBObject
      If _done Then Throw New Teigha.Runtime.Exception(ErrorStatus.NoActiveTransactions)
      If id.Slot Is Nothing Then Throw New Teigha.Runtime.Exception(ErrorStatus.NullObjectId)
      Dim obj As DBObject = id.Slot.Obj
      If obj Is Nothing Then Throw New Teigha.Runtime.Exception(ErrorStatus.WasErased)
      If obj.IsErased AndAlso Not openErased Then Throw New Teigha.Runtime.Exception(ErrorStatus.WasErased)
      If mode = OpenMode.ForWrite Then
        Dim ent As Entity = TryCast(obj, Entity)
        If ent IsNot Nothing AndAlso Not forceOpenOnLockedLayer AndAlso ent.OnLockedLayer Then Throw New Teigha.Runtime.Exception(ErrorStatus.OnLockedLayer)
        OpenForWrite(obj)
      Else
        obj.OpenedForWrite = False
      End If
      Return obj
    End Function
    Friend Sub OpenForWrite(obj As DBObject)
      If Not Created.Contains(obj) AndAlso Not Snapshots.ContainsKey(obj) Then Snapshots(obj) = obj.Snapshot
      obj.OpenedForWrite = True
    End Sub
    ''' <summary>With add True the transaction takes the new object in; with False the object leaves the drawing.</summary>
    Public Sub AddNewlyCreatedDBObject(obj As DBObject, add As Boolean)
      If obj.Slot Is Nothing Then Throw New Teigha.Runtime.Exception(ErrorStatus.NullObjectId)
      If add Then
        If Not Created.Contains(obj) Then Created.Add(obj)
      Else
        _db.RemoveObject(obj)
      End If
    End Sub
    Public Sub Commit()
      If _done Then Throw New Teigha.Runtime.Exception(ErrorStatus.NoActiveTransactions)
      Dim i As Integer = _mgr.Stack.IndexOf(Me)
      If i > 0 Then
        Dim parent As Transaction = _mgr.Stack(i - 1)
        For Each kv In Snapshots
          If Not parent.Snapshots.ContainsKey(kv.Key) AndAlso Not parent.Created.Contains(kv.Key) Then parent.Snapshots(kv.Key) = kv.Value
        Next
        parent.Created.AddRange(Created)
      End If
      If i = 0 Then DrawTables()
      Finish()
    End Sub
    Public Sub Abort()
      If _done Then Return
      For Each kv In Snapshots
        kv.Key.RestoreFrom(kv.Value)
      Next
      For Each o As DBObject In Created
        _db.RemoveObject(o)
      Next
      Finish()
    End Sub
    Private Sub Finish()
      ' Closing a transaction closes the ones started inside it.
      Dim i As Integer = _mgr.Stack.IndexOf(Me)
      If i >= 0 Then _mgr.Stack.RemoveRange(i, _mgr.Stack.Count - i)
      _done = True
    End Sub
    Public Sub Dispose() Implements IDisposable.Dispose
      If Not _done Then Abort()
    End Sub
  End Class

End Namespace
