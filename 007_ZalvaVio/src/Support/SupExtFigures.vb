Imports System.Runtime.CompilerServices
Imports Teigha.DatabaseServices
Imports Teigha.Geometry

Namespace SupExt
  ''' <summary>
  ''' A figure's points and vertices as extensions of an entity (Ent.Points(0), Ent.GetData); each
  ''' hands on to SupExtEntity or SupGenFigures. Kept in this namespace so that bare calls of these
  ''' names still find the modules of the root namespace.
  ''' </summary>
  Public Module SupExtFigures
    ''' <summary>The entity's points in order, arcs cut as ArcRes says (see SupExtEntity.Points).</summary>
    <Extension()>
    Public Function Points(ByVal CurEnt As Entity, ByVal ArcRes As Double) As List(Of Point3d)
      Return SupExtEntity.Points(CurEnt, ArcRes)
    End Function

    ''' <summary>The figure's vertices (see SupGenFigures.GetData).</summary>
    <Extension()>
    Public Function GetData(ByVal CurEnt As Entity) As List(Of Vertex3d)
      Return SupGenFigures.GetData(CurEnt)
    End Function
  End Module
End Namespace
