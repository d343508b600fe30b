' Stand-in for the CAD host (issue 15, layers, layouts, line types and xrefs): layout events,
' and the other members the layer, layout, line type and xref dialogs and commands call.
Imports Teigha.Runtime
Imports Teigha.Geometry

Namespace Teigha.DatabaseServices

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

  Partial Public Class Viewport
    ''' <summary>Layers frozen in this viewport only (by id).</summary>
    Friend _FrozenLayers As New List(Of ObjectId)
    ''' <summary>Display lock: the view inside can't be panned or zoomed.</summary>
    Public Property Locked As Boolean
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

End Namespace
