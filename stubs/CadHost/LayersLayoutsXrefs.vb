' Stand-in for the CAD host (layers, layouts, line types and xrefs): layout events,
' and the other members the layer, layout, line type and xref dialogs and commands call.
Imports Teigha.Runtime
Imports Teigha.Geometry

Namespace Teigha.DatabaseServices

  Partial Public NotInheritable Class SymbolUtilityServices
    ''' <summary>Throws eInvalidInput for a name the host won't take for a table record: empty, too long, or holding &lt;&gt;/\":;?*,=` (or | unless allowed).</summary>
    Public Shared Sub ValidateSymbolName(name As String, allowVerticalBar As Boolean)
      Dim bad As String = "<>/\"":;?*,=`" & If(allowVerticalBar, "", "|")
      If String.IsNullOrEmpty(name) OrElse name.Length > 255 OrElse name.IndexOfAny(bad.ToCharArray) >= 0 OrElse name.Trim <> name Then
        Throw New Teigha.Runtime.Exception(ErrorStatus.InvalidInput, name)
      End If
    End Sub
  End Class


  Partial Public Class LayoutRenamedEventArgs
    Inherits LayoutEventArgs
    Public ReadOnly Property OldName As String
    Public Sub New(oldName As String, name As String, id As ObjectId)
      MyBase.New(name, id)
      Me.OldName = oldName
    End Sub
  End Class
  Public Delegate Sub LayoutRenamedEventHandler(sender As Object, e As LayoutRenamedEventArgs)
  Public Delegate Sub LayoutsReorderedEventHandler(sender As Object, e As EventArgs)

  Partial Public Class LayoutManager
    Public Event LayoutCreated As LayoutEventHandler
    Public Event LayoutRenamed As LayoutRenamedEventHandler
    Public Event LayoutRemoved As LayoutEventHandler
    Public Event LayoutsReordered As EventHandler
  End Class

  Partial Public Class Database
    ''' <summary>Adds an overlaid external reference (one not carried into drawings that attach this one).</summary>
    Public Function OverlayXref(fileName As String, blockName As String) As ObjectId
      Dim id As ObjectId = AttachXref(fileName, blockName)
      CType(RawObject(id), BlockTableRecord).IsFromOverlayReference = True
      Return id
    End Function
    ''' <summary>
    ''' Loads each external reference not yet loaded: the model space entities of its file (a relative
    ''' path taken from this drawing's folder) become the xref block's, and its layers come in as
    ''' "xref|layer". A file that is missing leaves its xref empty.
    ''' </summary>
    Public Sub ResolveXrefs(useThreadEngine As Boolean, doNewOnly As Boolean)
      Dim bt As BlockTable = CType(RawObject(BlockTableId), BlockTable)
      For Each recId As ObjectId In bt.Cast(Of ObjectId).ToList
        Dim rec As BlockTableRecord = CType(RawObject(recId), BlockTableRecord)
        If Not (rec.IsFromExternalReference OrElse rec.IsFromOverlayReference) OrElse rec._XrefUnloaded OrElse rec.Cast(Of ObjectId).Any Then Continue For
        Dim fil As String = XrefFile(rec)
        If Not IO.File.Exists(fil) Then Continue For
        Using src As New Database(False, True)
          src.ReadDwgFile(fil, IO.FileShare.Read, True, "")
          Using tr As Transaction = TransactionManager.StartTransaction
            Dim lt As LayerTable = CType(RawObject(LayerTableId), LayerTable)
            For Each layId As ObjectId In CType(src.RawObject(src.LayerTableId), LayerTable)
              Dim nam As String = rec.Name & "|" & CType(src.RawObject(layId), LayerTableRecord).Name
              If Not lt.Has(nam) Then
                Dim l As New LayerTableRecord With {.Name = nam}
                tr.OpenForWrite(lt) : lt.Add(l) : tr.AddNewlyCreatedDBObject(l, True)
              End If
            Next
            Dim srcMs As BlockTableRecord = CType(src.RawObject(CType(src.RawObject(src.BlockTableId), BlockTable)(BlockTableRecord.ModelSpace)), BlockTableRecord)
            tr.OpenForWrite(rec)
            For Each e0 As ObjectId In srcMs
              Dim e As Entity = CType(Copy(e0.Slot.Obj), Entity)
              Adopt(e, tr)
              e.Layer = rec.Name & "|" & e.Layer
              rec.AppendEntity(e) : tr.AddNewlyCreatedDBObject(e, True)
            Next
            tr.Commit()
          End Using
        End Using
      Next
    End Sub
  End Class

  Public Enum XrefStatus
    NotAnXref = 0
    Resolved = 1
    Unloaded = 2
    Unreferenced = 3
    FileNotFound = 4
    Unresolved = 5
  End Enum

  Partial Public Class BlockTableRecord
    ''' <summary>Set by UnloadXrefs, cleared by ReloadXrefs.</summary>
    Friend _XrefUnloaded As Boolean
    ''' <summary>An xref's state: loaded (it has entities), unloaded, its file missing, or not loaded yet.</summary>
    Public ReadOnly Property XrefStatus As XrefStatus
      Get
        If Not (IsFromExternalReference OrElse IsFromOverlayReference) Then Return XrefStatus.NotAnXref
        If _XrefUnloaded Then Return XrefStatus.Unloaded
        If Me.Cast(Of ObjectId).Any Then Return XrefStatus.Resolved
        If Database IsNot Nothing AndAlso Not IO.File.Exists(Database.XrefFile(Me)) Then Return XrefStatus.FileNotFound
        Return XrefStatus.Unresolved
      End Get
    End Property
  End Class

  ''' <summary>One drawing of an xref graph: a top-level xref of the host drawing.</summary>
  Partial Public Class XrefGraphNode
    Public ReadOnly Property Name As String
    Public ReadOnly Property BlockTableRecordId As ObjectId
    Public ReadOnly Property XrefStatus As XrefStatus
    Public ReadOnly Property IsNested As Boolean
    ''' <summary>The xref's drawing, read on its own, for a resolved xref (else Nothing).</summary>
    Public ReadOnly Property Database As Database
    Friend Sub New(rec As BlockTableRecord, db As Database)
      Name = rec.Name : BlockTableRecordId = rec.ObjectId : XrefStatus = rec.XrefStatus : Database = db
    End Sub
    ''' <summary>The host drawing's own node (node 0).</summary>
    Friend Sub New(db As Database)
      Name = IO.Path.GetFileNameWithoutExtension(db.Filename) : XrefStatus = XrefStatus.NotAnXref : Database = db
    End Sub
  End Class

  ''' <summary>The xrefs of a drawing, as nodes.</summary>
  Partial Public Class XrefGraph
    Friend ReadOnly Nodes As New List(Of XrefGraphNode)
    Public ReadOnly Property NumNodes As Integer
      Get
        Return Nodes.Count
      End Get
    End Property
    Public Function GetXrefNode(index As Integer) As XrefGraphNode
      Return Nodes(index)
    End Function
  End Class

  Partial Public Class Database
    <NotState> Friend _Tdupdate As DateTime = DateTime.Now
    ''' <summary>When the drawing was last changed and saved (TDUPDATE).</summary>
    Public ReadOnly Property Tdupdate As DateTime
      Get
        Return _Tdupdate
      End Get
    End Property
    ''' <summary>The full file name of an xref (a relative path taken from this drawing's folder).</summary>
    Friend Function XrefFile(rec As BlockTableRecord) As String
      Dim fil As String = rec.PathName
      If Not IO.Path.IsPathRooted(fil) AndAlso Filename <> "" Then fil = IO.Path.Combine(IO.Path.GetDirectoryName(Filename), fil.Replace("\"c, IO.Path.DirectorySeparatorChar))
      Return fil
    End Function
    ''' <summary>The drawing itself (node 0, as the host's graph has it) and its xrefs; a resolved one carries its drawing read from its file.</summary>
    Public Function GetHostDwgXrefGraph(includeGhosts As Boolean) As XrefGraph
      Dim g As New XrefGraph
      g.Nodes.Add(New XrefGraphNode(Me))
      For Each recId As ObjectId In CType(RawObject(BlockTableId), BlockTable)
        Dim rec As BlockTableRecord = CType(RawObject(recId), BlockTableRecord)
        If rec.XrefStatus = XrefStatus.NotAnXref Then Continue For
        Dim db As Database = Nothing
        If rec.XrefStatus = XrefStatus.Resolved Then
          db = New Database(False, True)
          db.ReadDwgFile(XrefFile(rec), IO.FileShare.Read, True, "")
        End If
        g.Nodes.Add(New XrefGraphNode(rec, db))
      Next
      Return g
    End Function
    ''' <summary>Empties the xrefs' blocks and marks them unloaded.</summary>
    Public Sub UnloadXrefs(ids As ObjectIdCollection)
      For Each id As ObjectId In ids
        Dim rec As BlockTableRecord = CType(RawObject(id), BlockTableRecord)
        For Each e As ObjectId In rec.Cast(Of ObjectId).ToList
          RawObject(e)._Erased = True
        Next
        rec._XrefUnloaded = True
      Next
    End Sub
    ''' <summary>Reads the xrefs' drawings again.</summary>
    Public Sub ReloadXrefs(ids As ObjectIdCollection)
      UnloadXrefs(ids)
      For Each id As ObjectId In ids
        CType(RawObject(id), BlockTableRecord)._XrefUnloaded = False
      Next
      ResolveXrefs(False, False)
    End Sub
    ''' <summary>Makes the xrefs ordinary blocks of this drawing; their layers "x|L" become "L" (insert) or "x$0$L" (bind).</summary>
    Public Sub BindXrefs(ids As ObjectIdCollection, insertBind As Boolean)
      For Each id As ObjectId In ids
        Dim rec As BlockTableRecord = CType(RawObject(id), BlockTableRecord)
        Dim pfx As String = rec.Name & "|"
        Dim lt As LayerTable = CType(RawObject(LayerTableId), LayerTable)
        For Each layId As ObjectId In lt.Cast(Of ObjectId).ToList
          Dim lay As LayerTableRecord = CType(RawObject(layId), LayerTableRecord)
          If Not lay.Name.StartsWith(pfx, StringComparison.OrdinalIgnoreCase) Then Continue For
          Dim nam As String = If(insertBind, "", rec.Name & "$0$") & lay.Name.Substring(pfx.Length)
          If lt.Has(nam) Then
            For Each e As ObjectId In rec
              If String.Equals(CType(RawObject(e), Entity).Layer, lay.Name, StringComparison.OrdinalIgnoreCase) Then CType(RawObject(e), Entity).Layer = nam
            Next
            lay._Erased = True
          Else
            lay.Name = nam
          End If
        Next
        rec.IsFromExternalReference = False : rec.IsFromOverlayReference = False : rec.PathName = ""
      Next
    End Sub
  End Class

  Partial Public Class Table
    ''' <summary>Each column's name (for finding a column by what it holds); "" when none is given.</summary>
    Friend _ColumnNames As New List(Of String)
  End Class

  Partial Public Class Column
    Public Property Name As String
      Get
        Return If(_i < _t._ColumnNames.Count, _t._ColumnNames(_i), "")
      End Get
      Set(value As String)
        While _t._ColumnNames.Count <= _i
          _t._ColumnNames.Add("")
        End While
        _t._ColumnNames(_i) = If(value, "")
      End Set
    End Property
  End Class

  Partial Public Class Cell
    ''' <summary>The cell's value, kept as its text.</summary>
    Public Property Value As Object
      Get
        Return TextString
      End Get
      Set(value As Object)
        TextString = If(value Is Nothing, "", Convert.ToString(value, Globalization.CultureInfo.InvariantCulture))
      End Set
    End Property
    Public Property Alignment As CellAlignment?
      Get
        Return _table.Alignment(TopRow, LeftColumn)
      End Get
      Set(value As CellAlignment?)
        _table.SetAlignment(TopRow, LeftColumn, value.Value)
      End Set
    End Property
  End Class

  Partial Public Class Layout
    ''' <summary>Whether the layout's tab is among those selected (several can be).</summary>
    Public Property TabSelected As Boolean
    ''' <summary>Takes the page setup (every plot setting) of another layout or page setup; its name, tab and paper space stay.</summary>
    Public Sub CopyFrom(source As PlotSettings)
      For Each f As Reflection.FieldInfo In StateFields(GetType(PlotSettings))
        f.SetValue(Me, f.GetValue(source))
      Next
    End Sub
  End Class

  Partial Public Class Field
    ''' <summary>The field's text after the last Evaluate.</summary>
    Friend _Value As String = ""
  End Class

  Partial Public Class Viewport
    ''' <summary>Layers frozen in this viewport only (by id).</summary>
    Friend _FrozenLayers As New List(Of ObjectId)
    ''' <summary>Display lock: the view inside can't be panned or zoomed.</summary>
    Public Property Locked As Boolean
    ''' <summary>Its place and size on the sheet.</summary>
    Public Property CenterPoint As Point3d
    Public Property Width As Double
    Public Property Height As Double
    ''' <summary>What it shows: the model point at its centre and the model height seen.</summary>
    Public Property ViewCenter As Point2d
    Public Property ViewHeight As Double = 1
    Public Property [On] As Boolean
    ''' <summary>The closed curve it is clipped by, when NonRectClipOn.</summary>
    Public Property NonRectClipEntityId As ObjectId
    Public Property NonRectClipOn As Boolean
    Public Sub FreezeLayersInViewport(layerIds As IEnumerator)
      While layerIds.MoveNext
        Dim id As ObjectId = CType(layerIds.Current, ObjectId)
        If Not _FrozenLayers.Contains(id) Then _FrozenLayers.Add(id)
      End While
    End Sub
    Public Sub ThawLayersInViewport(layerIds As IEnumerator)
      While layerIds.MoveNext
        _FrozenLayers.Remove(CType(layerIds.Current, ObjectId))
      End While
    End Sub
    Public Function IsLayerFrozenInViewport(layerId As ObjectId) As Boolean
      Return _FrozenLayers.Contains(layerId)
    End Function
  End Class

  Partial Public Class Database
    ''' <summary>Removes an external reference: its block record and every insert of it are erased.</summary>
    Public Sub DetachXref(xrefId As ObjectId)
      Dim rec As BlockTableRecord = TryCast(RawObject(xrefId), BlockTableRecord)
      If rec Is Nothing OrElse Not rec.IsFromExternalReference Then Throw New Teigha.Runtime.Exception(ErrorStatus.InvalidInput)
      For Each sl As DbSlot In Slots.Values
        Dim br As BlockReference = TryCast(sl.Obj, BlockReference)
        If br IsNot Nothing AndAlso br.BlockTableRecord = xrefId Then br._Erased = True
      Next
      rec._Erased = True
    End Sub
  End Class

  Partial Public Class LayerTableRecord
    ''' <summary>The layer's transparency as an alpha (0..255), -1 when none is set.</summary>
    Friend _TransparencyAlpha As Integer = -1
    Public Property Transparency As Teigha.Colors.Transparency
      Get
        Return If(_TransparencyAlpha < 0, New Teigha.Colors.Transparency(Teigha.Colors.TransparencyMethod.ByLayer), New Teigha.Colors.Transparency(CByte(_TransparencyAlpha)))
      End Get
      Set(value As Teigha.Colors.Transparency)
        _TransparencyAlpha = If(value.IsByAlpha, CInt(value.Alpha), -1)
      End Set
    End Property
    ''' <summary>Frozen in viewports made from now on.</summary>
    Public Property ViewportVisibilityDefault As Boolean
  End Class

End Namespace

Namespace Teigha.Colors

  Public Enum TransparencyMethod
    ByLayer = 0
    ByBlock = 1
    ByAlpha = 2
    ErrorValue = 3
  End Enum

  ''' <summary>An entity's or layer's transparency: by layer, by block or an alpha (255 = opaque).</summary>
  Partial Public Structure Transparency
    Private _Method As TransparencyMethod
    Private _Alpha As Byte
    Public Sub New(alpha As Byte)
      _Method = TransparencyMethod.ByAlpha : _Alpha = alpha
    End Sub
    Public Sub New(method As TransparencyMethod)
      _Method = method : _Alpha = 255
    End Sub
    Public ReadOnly Property Alpha As Byte
      Get
        Return _Alpha
      End Get
    End Property
    Public ReadOnly Property IsByAlpha As Boolean
      Get
        Return _Method = TransparencyMethod.ByAlpha
      End Get
    End Property
  End Structure

End Namespace

Namespace Bricscad.ApplicationServices

  Partial Public Class Document
    ' Added when a drawing opens: the line type scale variable.
    Private ReadOnly _LtscaleVar As Boolean = Application.AddLtscaleVar()
  End Class

  Partial Public NotInheritable Class Application
    Friend Shared Function AddLtscaleVar() As Boolean
      If Not _vars.ContainsKey("LTSCALE") Then _vars("LTSCALE") = 1.0
      Return True
    End Function
  End Class

End Namespace

Namespace Bricscad.EditorInput

  Partial Public Class PromptEntityOptions
    ''' <summary>A prompt whose message ends in its keywords in brackets ("Select Object or: [Nested]: ").</summary>
    Public Sub New(messageAndKeywords As String, globalKeywords As String)
      MyBase.New(messageAndKeywords)
      SetMessageAndKeywords(messageAndKeywords, globalKeywords)
    End Sub
  End Class

  Partial Public Class PromptNestedEntityOptions
    Public Sub New(messageAndKeywords As String, globalKeywords As String)
      MyBase.New(messageAndKeywords, globalKeywords)
    End Sub
  End Class

End Namespace

Namespace Bricscad.Windows

  ''' <summary>The host's colour dialog, shown as the system's colour dialog; the colour picked comes back as a true colour.</summary>
  Partial Public Class ColorDialog
    Private _Tabs As ColorTabs = ColorTabs.AciPalette Or ColorTabs.TrueColorPalette Or ColorTabs.ColorBookPalette
  End Class

  ''' <summary>The host's line type dialog, shown as a list of the working drawing's line types; the one picked comes back as Linetype.</summary>
  Partial Public Class LinetypeDialog
    Public Property IncludeByBlockByLayer As Boolean = True
    Public Property Linetype As Teigha.DatabaseServices.ObjectId
    Public Function ShowDialog() As System.Windows.Forms.DialogResult
      Dim db As Teigha.DatabaseServices.Database = Teigha.DatabaseServices.HostApplicationServices.WorkingDatabase
      Using frm As New System.Windows.Forms.Form With {.Text = "Select Linetype", .Width = 300, .Height = 300}
        Dim lst As New System.Windows.Forms.ListBox With {.Dock = System.Windows.Forms.DockStyle.Fill}
        Dim ids As New List(Of Teigha.DatabaseServices.ObjectId)
        For Each id As Teigha.DatabaseServices.ObjectId In CType(db.RawObject(db.LinetypeTableId), Teigha.DatabaseServices.LinetypeTable)
          Dim nam As String = CType(db.RawObject(id), Teigha.DatabaseServices.LinetypeTableRecord).Name
          If Not IncludeByBlockByLayer AndAlso (String.Equals(nam, "ByBlock", StringComparison.OrdinalIgnoreCase) OrElse String.Equals(nam, "ByLayer", StringComparison.OrdinalIgnoreCase)) Then Continue For
          ids.Add(id) : lst.Items.Add(nam)
        Next
        Dim ok As New System.Windows.Forms.Button With {.Text = "OK", .Dock = System.Windows.Forms.DockStyle.Bottom, .DialogResult = System.Windows.Forms.DialogResult.OK}
        frm.Controls.Add(lst) : frm.Controls.Add(ok) : frm.AcceptButton = ok
        Dim res As System.Windows.Forms.DialogResult = frm.ShowDialog
        If res = System.Windows.Forms.DialogResult.OK AndAlso lst.SelectedIndex >= 0 Then Linetype = ids(lst.SelectedIndex) Else res = System.Windows.Forms.DialogResult.Cancel
        Return res
      End Using
    End Function
  End Class

End Namespace
