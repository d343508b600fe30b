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
    ''' <summary>Detaches an external reference: its inserts in every block and its block record are erased.</summary>
    Public Sub DetachXref(xrefId As ObjectId)
      Dim rec As BlockTableRecord = TryCast(RawObject(xrefId), BlockTableRecord)
      If rec Is Nothing OrElse Not rec.IsFromExternalReference Then Throw New Teigha.Runtime.Exception(Teigha.Runtime.ErrorStatus.InvalidInput, "Not an external reference")
      For Each s As DbSlot In Slots.Values.ToList
        Dim br As BlockReference = TryCast(s.Obj, BlockReference)
        If br IsNot Nothing AndAlso Not br.IsErased AndAlso br.BlockTableRecord = xrefId Then br.Erase()
      Next
      rec.Erase()
    End Sub
  End Class

End Namespace
