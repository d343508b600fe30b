' Stand-in for the CAD host (Teigha.*): the members that BlkInsertOnObj calls (a leader's tip, the
' point its arrow is at).
Imports Teigha.Geometry

Namespace Teigha.DatabaseServices

  Partial Public Class Leader
    ''' <summary>The arrow's point: the first vertex.</summary>
    Public ReadOnly Property TipPoint As Point3d
      Get
        Return _Vertices(0)
      End Get
    End Property
  End Class

  Partial Public Class MLeader
    ''' <summary>The arrow's point of the first leader line.</summary>
    Public ReadOnly Property TipPoint As Point3d
      Get
        Return GetFirstVertex(0)
      End Get
    End Property
  End Class

End Namespace
