' Stand-in for the CAD host (Teigha.*): the members that the plug-in's object commands (ObjCmdUtils,
' ObjUnErase, ObjDataEdit ...) call: an entity's links walked one by one, an external reference detached.
Namespace Teigha.DatabaseServices

  Partial Public Class HyperLinkCollection
    Implements IEnumerable(Of HyperLink)
    Public Function GetEnumerator() As IEnumerator(Of HyperLink) Implements IEnumerable(Of HyperLink).GetEnumerator
      Return Enumerable.Range(0, Count).Select(Function(i) Item(i)).GetEnumerator
    End Function
    Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
      Return GetEnumerator()
    End Function
  End Class

  Partial Public Class BlockTableRecord
    ''' <summary>The ids of the block's entities, the erased ones too.</summary>
    Public Function IncludingErased() As IEnumerable(Of ObjectId)
      Return _Entities.Where(Function(i) i.IsValid).ToList
    End Function
  End Class

  Partial Public Class Database
    ''' <summary>The handle that the next new object gets.</summary>
    Public ReadOnly Property Handseed As Handle
      Get
        Return New Handle(NextHandle)
      End Get
    End Property
    ''' <summary>The colour that new objects take (ByLayer in a new drawing).</summary>
    Public Property Cecolor As Teigha.Colors.Color = Teigha.Colors.Color.FromColorIndex(Teigha.Colors.ColorMethod.ByLayer, 256)
    ''' <summary>The scale of the line type that new objects take.</summary>
    Public Property Celtscale As Double = 1.0
    ''' <summary>The line weight that new objects take.</summary>
    Public Property Celweight As LineWeight = LineWeight.ByLayer
    Private _Celtype As ObjectId
    ''' <summary>The line type that new objects take (ByLayer in a new drawing); it must be a line type of this drawing.</summary>
    Public Property Celtype As ObjectId
      Get
        If _Celtype.IsNull Then Return CType(RawObject(LinetypeTableId), LinetypeTable)("ByLayer")
        Return _Celtype
      End Get
      Set(value As ObjectId)
        If value.Database IsNot Me OrElse Not TypeOf RawObject(value) Is LinetypeTableRecord Then Throw New Teigha.Runtime.Exception(Teigha.Runtime.ErrorStatus.InvalidInput)
        _Celtype = value
      End Set
    End Property
  End Class

End Namespace

Namespace Teigha.DatabaseServices
  Partial Public Class Group
    ''' <summary>True for a group that can't be used (erased).</summary>
    Public ReadOnly Property IsNotAccessible As Boolean
      Get
        Return IsErased
      End Get
    End Property
    ''' <summary>Takes the objects out of the group.</summary>
    Public Sub Remove(ids As ObjectIdCollection)
      Database?.TransactionManager.TopTransaction?.OpenForWrite(Me)
      For Each id As ObjectId In ids
        _Ids.Remove(id)
      Next
    End Sub
  End Class
End Namespace

Namespace Bricscad.EditorInput
  Partial Public Class Editor
    ''' <summary>The newest entity of the current space that is not erased.</summary>
    Public Function SelectLast() As PromptSelectionResult
      Dim db As Teigha.DatabaseServices.Database = _doc.Database
      Dim btr As Teigha.DatabaseServices.BlockTableRecord = db.RawObject(db.CurrentSpaceId)
      Dim ids As List(Of Teigha.DatabaseServices.ObjectId) = btr.Cast(Of Teigha.DatabaseServices.ObjectId).ToList
      If ids.Count = 0 Then Return New PromptSelectionResult(PromptStatus.Error, Nothing)
      Return New PromptSelectionResult(PromptStatus.OK, New SelectionSet(New List(Of Teigha.DatabaseServices.ObjectId) From {ids.Last}))
    End Function
  End Class
End Namespace

Namespace Bricscad.ApplicationServices
  Partial Public NotInheritable Class Application
    ''' <summary>Brings the screen up to date; the stand-in draws nothing, so there is nothing to do.</summary>
    Public Shared Sub UpdateScreen()
    End Sub
  End Class
End Namespace

Namespace Teigha.DatabaseServices
  Partial Public Class DBPoint
    ''' <summary>The point's extrusion direction.</summary>
    Public Property Normal As Teigha.Geometry.Vector3d = Teigha.Geometry.Vector3d.ZAxis
  End Class

  Partial Public Class Solid
    ''' <summary>The solid's extrusion direction.</summary>
    Public Property Normal As Teigha.Geometry.Vector3d = Teigha.Geometry.Vector3d.ZAxis
  End Class

  Partial Public Class Polyline3d
    ''' <summary>Vertices given to the constructor; they become vertex objects once the polyline is in a drawing.</summary>
    Private _NewPoints As List(Of Teigha.Geometry.Point3d)
  End Class
End Namespace
