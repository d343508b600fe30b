Imports Teigha.DatabaseServices
Imports Teigha.Geometry

Namespace SupExt
  ''' <summary>Solid helpers of the plug-in (SupGenSolid3d points here).</summary>
  Public Module SupExtSolid3d
    ''' <summary>The solid's faces as triangles (a face of more corners as a fan from its first), numbered from 0.</summary>
    Public Function ToTriangles(ByVal CurSol As Solid3d) As List(Of Triangle)
      Dim TriLst As New List(Of Triangle)
      For Each FacPts As Point3d() In CurSol.GetFaces
        For PntIdx As Integer = 1 To FacPts.Length - 2
          TriLst.Add(New Triangle(FacPts(0), FacPts(PntIdx), FacPts(PntIdx + 1), TriLst.Count))
        Next
      Next
      Return TriLst
    End Function

    ''' <summary>
    ''' True when the host's engine can give a solid's faces as triangles, as ToTriangles takes them: an
    ''' STL output of the solid (StlOut), or the faceted solid's own faces (GetFaces).
    ''' </summary>
    Public Function StlOutCapable() As Boolean
      Return GetType(Solid3d).GetMethod("StlOut") IsNot Nothing OrElse GetType(Solid3d).GetMethod("GetFaces") IsNot Nothing
    End Function
  End Module
End Namespace
