Imports System.Windows.Forms
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports ZalvaVio

''' <summary>The mesh jobs (MesCmdUtils), each run as AppCommands runs it, behind the licence gate; mesh files are written here.</summary>
Public Class MesTests
  ''' <summary>The test drawing (a line, a circle and a text) with a mesh of one four-sided face: (0,0,0) (10,0,0) (10,10,10) (0,10,10).</summary>
  Private Class MeshDrawing
    Inherits Drawing
    Public MeshId As ObjectId
    Public Sub New()
      Using Tr As Transaction = Doc.Database.TransactionManager.StartTransaction
        Dim Ms As BlockTableRecord = Tr.GetObject(Doc.Database.CurrentSpaceId, OpenMode.ForWrite)
        Dim Msh As New SubDMesh
        Msh.SetSubDMesh(New Point3dCollection({New Point3d(0, 0, 0), New Point3d(10, 0, 0), New Point3d(10, 10, 10), New Point3d(0, 10, 10)}), New Int32Collection From {4, 0, 1, 2, 3}, 0)
        MeshId = Ms.AppendEntity(Msh)
        Tr.Commit()
      End Using
    End Sub
    ''' <summary>The model space's objects of the type.</summary>
    Public Function All(Of T As Entity)() As List(Of T)
      Using Tr As Transaction = Doc.Database.TransactionManager.StartTransaction
        Dim Ms As BlockTableRecord = Tr.GetObject(Doc.Database.CurrentSpaceId, OpenMode.ForRead)
        Return Ms.Cast(Of ObjectId).Select(Function(I) Tr.GetObject(I, OpenMode.ForRead)).OfType(Of T).ToList
      End Using
    End Function
  End Class

  ''' <summary>A member of the plug-in's module MesCmdUtils (a Friend module, as its file declares it).</summary>
  Private Shared Function Mes(Name As String) As Action
    Return Sub() GetType(MeshFile).Assembly.GetType("ZalvaVio.MesCmdUtils").GetMethod(Name).Invoke(Nothing, Nothing)
  End Function

  Private Shared Function Temp(Name As String) As String
    Dim Dir As String = Path.Combine(Path.GetTempPath, "zalvavio-tests-mesh")
    Directory.CreateDirectory(Dir)
    Dim FilNam As String = Path.Combine(Dir, Name)
    If File.Exists(FilNam) Then File.Delete(FilNam)
    Return FilNam
  End Function

  ''' <summary>An ASCII STL of a closed tetrahedron (0,0,0) (10,0,0) (0,10,0) (0,0,10): four facets.</summary>
  Private Shared Function TetraStl(Name As String) As String
    Dim Pts As Double()() = {New Double() {0, 0, 0}, New Double() {10, 0, 0}, New Double() {0, 10, 0}, New Double() {0, 0, 10}}
    Dim Txt As New Text.StringBuilder("solid tetra" & vbLf)
    For Each Fac As Integer() In {New Integer() {0, 2, 1}, New Integer() {0, 1, 3}, New Integer() {1, 2, 3}, New Integer() {0, 3, 2}}
      Txt.Append("facet normal 0 0 0" & vbLf & "outer loop" & vbLf)
      For Each Idx As Integer In Fac
        Txt.Append("vertex " & String.Join(" ", Pts(Idx)) & vbLf)
      Next
      Txt.Append("endloop" & vbLf & "endfacet" & vbLf)
    Next
    Txt.Append("endsolid tetra" & vbLf)
    Dim FilNam As String = Temp(Name)
    File.WriteAllText(FilNam, Txt.ToString)
    Return FilNam
  End Function

  ''' <summary>SurDrwCon: a line is refused; the sloped mesh at interval 5 gives the 0 level once (its bottom edge) and the 5 level across both of its triangles.</summary>
  <Fact>
  Public Sub ContourDrawsTheLevelsAcrossTheMesh()
    Dim Dwg As New MeshDrawing
    Dim Out As String = Drawing.Feed(Dwg.LineId.Handle.ToString & vbLf & Dwg.MeshId.Handle.ToString & vbLf & "5" & vbLf, Mes("Contour"))
    Assert.Contains("DS> Selection Error !", Out)
    Dim Lns As List(Of Line) = Dwg.All(Of Line).Where(Function(L) L.ObjectId <> Dwg.LineId).ToList
    Assert.Equal(3, Lns.Count)
    Assert.Equal(1, Lns.Where(Function(L) L.StartPoint.Z = 0 AndAlso L.EndPoint.Z = 0).Count)
    Assert.True(Lns.Where(Function(L) L.StartPoint.Z = 5).All(Function(L) Math.Abs(L.StartPoint.Y - 5) < 0.000001 AndAlso Math.Abs(L.EndPoint.Y - 5) < 0.000001))
  End Sub

  ''' <summary>SurDrwEdg: a line is refused; a polyface mesh of two faces (a square, one vertex raised) drawn Outer gives its boundary: one 3D polyline of four vertices.</summary>
  <Fact>
  Public Sub EdgesOuterDrawsTheBoundaryOfAPolyfaceMesh()
    Dim Dwg As New MeshDrawing
    Dim Pfm As New PolyFaceMesh
    Dim PfmId As ObjectId = Drawing.Add(Dwg, Pfm)
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Pfm = Tr.GetObject(PfmId, OpenMode.ForWrite)
      For Each P As Point3d In {New Point3d(0, 0, 0), New Point3d(20, 0, 0), New Point3d(20, 20, 4), New Point3d(0, 20, 0)}
        Pfm.AppendVertex(New PolyFaceMeshVertex(P))
      Next
      Pfm.AppendFaceRecord(New FaceRecord(1, 2, -3, 0))
      Pfm.AppendFaceRecord(New FaceRecord(1, 3, 4, 0))
      Tr.Commit()
    End Using
    Assert.Contains("DS> Selection Error !", Drawing.Feed(Dwg.LineId.Handle.ToString & vbLf & PfmId.Handle.ToString & vbLf & "Outer" & vbLf, Mes("Edges")))
    Dim Pl3 As Polyline3d = Dwg.All(Of Polyline3d).Single
    Assert.Equal(4, Pl3.Cast(Of ObjectId).Count)
  End Sub

  ''' <summary>SurMesFrg: the mesh and a polyface mesh picked with the line and a 3D polyline: each triangle becomes a closed outline in plan, the meshes go, the line and the 3D polyline stay.</summary>
  <Fact>
  Public Sub ExplodeMeshTurnsTrianglesIntoOutlines()
    Dim Dwg As New MeshDrawing
    Dim Pfm As New PolyFaceMesh
    Dim PfmId As ObjectId = Drawing.Add(Dwg, Pfm)
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Pfm = Tr.GetObject(PfmId, OpenMode.ForWrite)
      For Each P As Point3d In {New Point3d(30, 0, 0), New Point3d(40, 0, 0), New Point3d(30, 10, 2)}
        Pfm.AppendVertex(New PolyFaceMeshVertex(P))
      Next
      Pfm.AppendFaceRecord(New FaceRecord(1, 2, 3, 0))
      Tr.Commit()
    End Using
    Dim Pl3Id As ObjectId = Drawing.Add(Dwg, New Polyline3d(Poly3dType.SimplePoly, New Point3dCollection({New Point3d(0, 0, 0), New Point3d(5, 0, 1)}), False))
    Drawing.Feed(Dwg.LineId.Handle.ToString & " " & Dwg.MeshId.Handle.ToString & " " & PfmId.Handle.ToString & " " & Pl3Id.Handle.ToString & vbLf, Mes("ExplodeMesh"))
    Dim Pls As List(Of Polyline) = Dwg.All(Of Polyline)
    Assert.Equal(3, Pls.Count)
    Assert.True(Pls.All(Function(P) P.Closed AndAlso P.NumberOfVertices = 3))
    Assert.Equal(150, Pls.Sum(Function(P) P.Area), 6)
    Assert.Empty(Dwg.All(Of SubDMesh))
    Assert.Empty(Dwg.All(Of PolyFaceMesh))
    Assert.Single(Dwg.All(Of Line))
    Assert.Single(Dwg.All(Of Polyline3d))
  End Sub

  ''' <summary>SurMesSta: a line is refused; a 10 x 10 polygon mesh of 2 x 2 vertices gives two triangles of 100 in plan; a polyface mesh of one face, one triangle.</summary>
  <Fact>
  Public Sub StatisticsReportsPolygonAndPolyfaceMeshes()
    Dim Dwg As New MeshDrawing
    Dim Pgm As New PolygonMesh With {.MSize = 2, .NSize = 2}, Pfm As New PolyFaceMesh
    Dim PgmId As ObjectId = Drawing.Add(Dwg, Pgm), PfmId As ObjectId = Drawing.Add(Dwg, Pfm)
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Pgm = Tr.GetObject(PgmId, OpenMode.ForWrite) : Pfm = Tr.GetObject(PfmId, OpenMode.ForWrite)
      For Each P As Point3d In {New Point3d(0, 0, 0), New Point3d(10, 0, 0), New Point3d(0, 10, 0), New Point3d(10, 10, 5)}
        Pgm.AppendVertex(New PolygonMeshVertex(P))
        Pfm.AppendVertex(New PolyFaceMeshVertex(P))
      Next
      Pfm.AppendFaceRecord(New FaceRecord(1, 2, 3, 0))
      Tr.Commit()
    End Using
    Dim Out As String = Drawing.Feed(Dwg.LineId.Handle.ToString & vbLf & PgmId.Handle.ToString & vbLf, Mes("Statistics"))
    Assert.Contains("DS> Selection Error !", Out)
    Assert.Matches("Number of Triangles:\s+2", Out)
    Assert.Matches("Planar \(Flat\) Area:\s+100\.0000", Out)
    Assert.Matches("Number of Triangles:\s+1", Drawing.Feed(PfmId.Handle.ToString & vbLf, Mes("Statistics")))
  End Sub

  ''' <summary>SurMesImp: an ASCII STL of a closed tetrahedron (its corners shared by three facets each) becomes a solid of four faces; the mesh made on the way is erased.</summary>
  <Fact>
  Public Sub ImportFileMakesASolidOfAClosedMesh()
    Dim Dwg As New MeshDrawing
    Dim StlNam As String = TetraStl("tetra.stl")
    Dim Out As String = ""
    Drawing.AnswerFiles({StlNam}, Sub() Out = Drawing.Feed("", Mes("ImportFile")))
    Assert.True(Dwg.All(Of Solid3d).Count = 1, Out)
    Dim Sol As Solid3d = Dwg.All(Of Solid3d).Single
    Assert.Equal(4, Sol.GetFaces.Count)
    Assert.Single(Dwg.All(Of SubDMesh))
  End Sub

  ''' <summary>
  ''' SurMesImp's materials: an OBJ of two triangles (an open mesh, so no solid) with two materials
  ''' of its MTL file colours each face as its material; the mesh stays with the message.
  ''' </summary>
  <Fact>
  Public Sub ImportFileColoursTheFacesByMaterial()
    Dim Dwg As New MeshDrawing
    Dim ObjNam As String = Temp("two.obj")
    File.WriteAllText(Temp("two.mtl"), "newmtl Red" & vbLf & "Kd 1 0 0" & vbLf & "newmtl Blue" & vbLf & "Kd 0 0 1" & vbLf)
    File.WriteAllText(ObjNam, "mtllib two.mtl" & vbLf & "v 0 0 0" & vbLf & "v 10 0 0" & vbLf & "v 10 10 0" & vbLf & "v 0 10 0" & vbLf &
                              "usemtl Red" & vbLf & "f 1 2 3" & vbLf & "usemtl Blue" & vbLf & "f 1/1 3/3 4/4" & vbLf)
    Dim Out As String = ""
    Drawing.AnswerFiles({ObjNam}, Sub() Out = Drawing.Feed("", Mes("ImportFile")))
    Assert.Contains("too complex to turn into a solid", Out)
    Dim Msh As SubDMesh = Dwg.All(Of SubDMesh).Single(Function(M) M.ObjectId <> Dwg.MeshId)
    Dim Red As Teigha.Colors.Color = Msh.GetSubentColor(New SubentityId(SubentityType.Face, New IntPtr(0)))
    Dim Blue As Teigha.Colors.Color = Msh.GetSubentColor(New SubentityId(SubentityType.Face, New IntPtr(1)))
    Assert.Equal({255, 0, 0}, {CInt(Red.Red), CInt(Red.Green), CInt(Red.Blue)})
    Assert.Equal({0, 0, 255}, {CInt(Blue.Red), CInt(Blue.Green), CInt(Blue.Blue)})
  End Sub

  ''' <summary>SurMesCnv: a binary STL of two facets that share an edge, saved as OBJ: four points (the shared corners once) and two faces.</summary>
  <Fact>
  Public Sub ConvertFileWritesTheMeshAsObj()
    Dim StlNam As String = Temp("two.stl"), ObjNam As String = Temp("conv.obj")
    Using Wrt As New BinaryWriter(File.Create(StlNam))
      Wrt.Write(New Byte(79) {}) : Wrt.Write(2UI)
      For Each Fac As Single()() In {New Single()() {New Single() {0, 0, 0}, New Single() {10, 0, 0}, New Single() {10, 10, 1}},
                                     New Single()() {New Single() {0, 0, 0}, New Single() {10, 10, 1}, New Single() {0, 10, 1}}}
        For Each V As Single() In {New Single() {0, 0, 1}}.Concat(Fac)
          For Each C As Single In V : Wrt.Write(C) : Next
        Next
        Wrt.Write(0US)
      Next
    End Using
    Dim Dwg As New MeshDrawing, Out As String = ""
    Drawing.AnswerFiles({StlNam, ObjNam}, Sub() Out = Drawing.Feed("", Mes("ConvertFile")))
    Assert.True(File.Exists(ObjNam), Out)
    Dim Lns As String() = File.ReadAllLines(ObjNam)
    Assert.Equal(4, Lns.Count(Function(L) L.StartsWith("v ")))
    Assert.Equal({"f 1 2 3", "f 1 3 4"}, Lns.Where(Function(L) L.StartsWith("f ")))
  End Sub

  ''' <summary>A triangle's contours: a level through a corner is drawn once, across to the opposite edge; levels at the lowest and highest corner alone give none.</summary>
  <Fact>
  Public Sub ContoursCrossATriangleOncePerLevel()
    Dim Tri As New Triangle(New Point3d(0, 0, 0), New Point3d(10, 0, 10), New Point3d(0, 10, 5), 0)
    Dim Segs As List(Of Segment) = Tri.Contours(5)
    Assert.Single(Segs)
    Assert.True({Segs(0).BegPnt, Segs(0).EndPnt}.Any(Function(P) P.IsEqualTo(New Point3d(0, 10, 5))))
    Assert.True({Segs(0).BegPnt, Segs(0).EndPnt}.Any(Function(P) P.IsEqualTo(New Point3d(5, 0, 5))))
  End Sub
End Class
