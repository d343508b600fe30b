' Stand-in for the CAD host (Teigha.DatabaseServices): the members that the plug-in's mesh work
' (MesCmdUtils, the mesh triangles of Surfaces) calls: a subentity of a mesh by its kind and
' number, a mesh face's own colour, a polyface mesh's face records and a polygon mesh's size.
Imports Teigha.Colors
Imports Teigha.Geometry

Namespace Teigha.DatabaseServices

  ''' <summary>What a subentity of an entity is.</summary>
  Public Enum SubentityType
    Null = 0
    Face = 1
    Edge = 2
    Vertex = 3
  End Enum

  Partial Public Structure SubentityId
    Public ReadOnly Property Type As SubentityType
    Public Sub New(type As SubentityType, index As IntPtr)
      Me.Type = type : Me.Index = index
    End Sub
  End Structure

  Partial Public Class SubDMesh
    Friend _FaceColors As New Dictionary(Of Integer, Color)
    ''' <summary>A solid of the mesh's faces as they are (not smoothed, not optimized).</summary>
    Public Function ConvertToSolid() As Solid3d
      Return ConvertToSolid(False, False)
    End Function
    ''' <summary>The number of faces of the face list.</summary>
    Private Function FaceCount() As Integer
      Dim i As Integer = 0, n As Integer = 0
      While i < _Faces.Count
        i += _Faces(i) + 1 : n += 1
      End While
      Return n
    End Function
    ''' <summary>Gives a face (numbered as the face list holds them, from 0) a colour of its own.</summary>
    Public Sub SetSubentColor(subentityId As SubentityId, color As Color)
      Dim n As Integer = subentityId.Index.ToInt32
      If subentityId.Type <> SubentityType.Face OrElse n < 0 OrElse n >= FaceCount() Then Throw New Teigha.Runtime.Exception(Teigha.Runtime.ErrorStatus.InvalidInput)
      _FaceColors(n) = color
    End Sub
    ''' <summary>A face's own colour; the mesh's where it has none.</summary>
    Public Function GetSubentColor(subentityId As SubentityId) As Color
      Dim n As Integer = subentityId.Index.ToInt32
      If subentityId.Type <> SubentityType.Face OrElse n < 0 OrElse n >= FaceCount() Then Throw New Teigha.Runtime.Exception(Teigha.Runtime.ErrorStatus.InvalidInput)
      Return If(_FaceColors.ContainsKey(n), _FaceColors(n), Color)
    End Function
  End Class

  ''' <summary>A face of a polyface mesh: up to four vertex numbers (from 1; negative hides the edge that starts there; 0 for none).</summary>
  Partial Public Class FaceRecord
    Inherits Entity
    Private ReadOnly _Idx(3) As Short
    Public Sub New()
    End Sub
    Public Sub New(vertexIndex0 As Short, vertexIndex1 As Short, vertexIndex2 As Short, vertexIndex3 As Short)
      _Idx = {vertexIndex0, vertexIndex1, vertexIndex2, vertexIndex3}
    End Sub
    Public Function GetVertexAt(faceVertexIndex As Integer) As Short
      Return _Idx(faceVertexIndex)
    End Function
    Friend Overrides ReadOnly Property DxfName As String
      Get
        Return "VERTEX"
      End Get
    End Property
    Public Overrides Sub TransformBy(transform As Matrix3d)
    End Sub
  End Class

  Partial Public Class PolyFaceMesh
    ''' <summary>Adds a face after the vertices (the mesh must be in a drawing).</summary>
    Public Function AppendFaceRecord(face As FaceRecord) As ObjectId
      Return AppendVertexObject(face)
    End Function
  End Class

  Partial Public Class PolygonMesh
    ''' <summary>The vertices make MSize rows of NSize each; closed in M or N joins the last row (column) to the first.</summary>
    Public Property MSize As Short
    Public Property NSize As Short
    Public Property IsMClosed As Boolean
    Public Property IsNClosed As Boolean
  End Class

End Namespace
