' Stand-in for the CAD host (issue 15, layers, layouts, line types and xrefs): layout events,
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
        If Not (rec.IsFromExternalReference OrElse rec.IsFromOverlayReference) OrElse rec.Cast(Of ObjectId).Any Then Continue For
        Dim fil As String = rec.PathName
        If Not IO.Path.IsPathRooted(fil) AndAlso Filename <> "" Then fil = IO.Path.Combine(IO.Path.GetDirectoryName(Filename), fil.Replace("\"c, IO.Path.DirectorySeparatorChar))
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

  Partial Public Class Polyline
    ''' <summary>The host's DXF name of a lightweight polyline (a selection filter's "LWPOLYLINE").</summary>
    Friend Overrides ReadOnly Property DxfName As String
      Get
        Return "LWPOLYLINE"
      End Get
    End Property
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
    ''' <summary>The line type new entities take (CELTYPE).</summary>
    Public Property Celtype As ObjectId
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
    ' Added when a drawing opens (as A11.vb does): the line type scale variable.
    Private ReadOnly _A15Vars As Boolean = Application.A15AddVars()
  End Class

  Partial Public NotInheritable Class Application
    Friend Shared Function A15AddVars() As Boolean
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
    <Flags> Public Enum ColorTabs
      AciPalette = 1
      TrueColorPalette = 2
      ColorBookPalette = 4
    End Enum
    Private _Tabs As ColorTabs = ColorTabs.AciPalette Or ColorTabs.TrueColorPalette Or ColorTabs.ColorBookPalette
    Public Property Color As Teigha.Colors.Color = Teigha.Colors.Color.FromColorIndex(Teigha.Colors.ColorMethod.ByLayer, 256)
    Public Sub SetDialogTabs(tabs As ColorTabs)
      _Tabs = tabs
    End Sub
    Public Function ShowDialog() As System.Windows.Forms.DialogResult
      Using dlg As New System.Windows.Forms.ColorDialog With {.Color = Color.ColorValue, .FullOpen = _Tabs.HasFlag(ColorTabs.TrueColorPalette)}
        Dim res As System.Windows.Forms.DialogResult = dlg.ShowDialog
        If res = System.Windows.Forms.DialogResult.OK Then Color = Teigha.Colors.Color.FromRgb(dlg.Color.R, dlg.Color.G, dlg.Color.B)
        Return res
      End Using
    End Function
  End Class

End Namespace
