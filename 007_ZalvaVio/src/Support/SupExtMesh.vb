Imports Teigha.DatabaseServices
Imports Teigha.Geometry

''' <summary>
''' Mesh helpers of the plug-in: a subdivision mesh laid flat at one elevation.
''' </summary>
Public Module SupExtMesh
  ''' <summary>
  ''' Sets the Z of every vertex of the mesh to the elevation; faces and smoothing level are kept.
  ''' </summary>
  Public Sub Flatten(ByVal SubMsh As SubDMesh, ByVal Elev As Double)
    Dim VtxCol As New Point3dCollection
    For Each Vtx As Point3d In SubMsh.Vertices
      VtxCol.Add(New Point3d(Vtx.X, Vtx.Y, Elev))
    Next
    SubMsh.SetSubDMesh(VtxCol, SubMsh.FaceArray, SubMsh.SmoothLevel)
  End Sub
End Module
