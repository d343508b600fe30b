Imports System.Runtime.CompilerServices
Imports Teigha.DatabaseServices

''' <summary>The entity helpers of SupExtEntity that files call bare or as extensions of an entity; each hands on to SupExtEntity.</summary>
Public Module SupExtEntityExt
  ''' <summary>The text of a text, attribute, multiline text or dimension (see SupExtEntity.GetText).</summary>
  <Extension()>
  Public Function GetText(ByVal CurEnt As Entity, ByVal AsStored As Boolean) As String
    Return SupExtEntity.GetText(CurEnt, AsStored)
  End Function

  ''' <summary>Replaces the text of a text, attribute, multiline text or dimension (see SupExtEntity.SetText).</summary>
  <Extension()>
  Public Sub SetText(ByVal CurEnt As Entity, ByVal NewTxt As String)
    SupExtEntity.SetText(CurEnt, NewTxt)
  End Sub

  ''' <summary>Shows the entity's changes on screen now (see SupExtEntity.Update).</summary>
  <Extension()>
  Public Sub Update(ByVal CurEnt As Entity)
    SupExtEntity.Update(CurEnt)
  End Sub

  ''' <summary>True for an entity with a length along it (see SupExtEntity.IsLinear).</summary>
  Public Function IsLinear(ByVal CurEnt As Entity) As Boolean
    Return SupExtEntity.IsLinear(CurEnt)
  End Function

  ''' <summary>True for an entity that carries a text (a text, attribute, multiline text, dimension or multileader).</summary>
  Public Function HasText(ByVal CurEnt As Entity) As Boolean
    Return TypeOf CurEnt Is DBText OrElse TypeOf CurEnt Is MText OrElse TypeOf CurEnt Is Dimension OrElse TypeOf CurEnt Is MLeader
  End Function

  ''' <summary>True for an entity that closes on itself (see SupExtEntity.IsClosed).</summary>
  <Extension()>
  Public Function IsClosed(ByVal CurEnt As Entity) As Boolean
    Return SupExtEntity.IsClosed(CurEnt)
  End Function

  ''' <summary>The entity's public properties, those named in ExlLst left out, in the order its type gives them.</summary>
  <Extension()>
  Public Function PropertyList(ByVal CurEnt As Entity, ByVal ExlLst As List(Of String)) As List(Of Reflection.PropertyInfo)
    Return CurEnt.GetType.GetProperties.Where(Function(Prp) Not ExlLst.Contains(Prp.Name)).ToList
  End Function

  ''' <summary>True for an outline of points (three corners or more) that ends on its first point again.</summary>
  Public Function IsClosed(ByVal PntLst As List(Of Teigha.Geometry.Point3d)) As Boolean
    Return PntLst.Count > 3 AndAlso PntLst(0).IsEqualTo(PntLst(PntLst.Count - 1))
  End Function
End Module
