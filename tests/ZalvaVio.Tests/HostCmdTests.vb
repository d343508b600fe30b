Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports Bricscad.ApplicationServices
Imports ZalvaVio

''' <summary>Jobs that run a host command through the plug-in's RunCommand (FILLET, -BOUNDARY), behind the licence gate.</summary>
Public Class HostCmdTests
  ''' <summary>A new drawing holding the entities given; their ids in that order.</summary>
  Private Shared Function Draw(ParamArray Ents() As Entity) As List(Of ObjectId)
    Dim Doc As Document = Application.DocumentManager.Add("")
    Draw = New List(Of ObjectId)
    Using Tr As Transaction = Doc.Database.TransactionManager.StartTransaction
      Dim Ms As BlockTableRecord = Tr.GetObject(Doc.Database.CurrentSpaceId, OpenMode.ForWrite)
      For Each Ent As Entity In Ents
        Draw.Add(Ms.AppendEntity(Ent))
      Next
      Tr.Commit()
    End Using
  End Function

  ''' <summary>The entities of the active drawing's model space.</summary>
  Private Shared Function Entities() As List(Of Entity)
    Dim Db As Database = Application.DocumentManager.MdiActiveDocument.Database
    Using Tr As Transaction = Db.TransactionManager.StartTransaction
      Dim Ms As BlockTableRecord = Tr.GetObject(Db.CurrentSpaceId, OpenMode.ForRead)
      Return Ms.Cast(Of ObjectId).Select(Function(Id) CType(Tr.GetObject(Id, OpenMode.ForRead), Entity)).ToList
    End Using
  End Function

  ''' <summary>PthVtxFil: the 3D polyline's corner becomes an arc of radius 5 between its trimmed segments; the temporary lines and arc go.</summary>
  <Fact>
  Public Sub FilletRoundsThe3dPolylineCorner()
    Dim Pl3 As New Polyline3d
    Dim Ids As List(Of ObjectId) = Draw(Pl3)
    For Each P As Point3d In {New Point3d(0, 0, 0), New Point3d(20, 0, 0), New Point3d(20, 20, 0)}
      Pl3.AppendVertex(New PolylineVertex3d(P))
    Next
    Drawing.Feed(Ids(0).Handle.ToString & vbLf & "5" & vbLf & "0.1" & vbLf, AddressOf PathCmdUtils.Fillet)
    Dim Ents As List(Of Entity) = Entities()
    Assert.Equal(1, Ents.Count)
    Dim Pts As List(Of Point3d)
    Using Tr As Transaction = Ids(0).Database.TransactionManager.StartTransaction
      Pts = CType(Ents(0), Polyline3d).Cast(Of ObjectId).Select(Function(V) CType(Tr.GetObject(V, OpenMode.ForRead), PolylineVertex3d).Position).ToList
    End Using
    Assert.True(Pts.Count > 4)
    Assert.Equal(New Point3d(15, 0, 0), Pts(1))
    Assert.True(Pts(Pts.Count - 2).DistanceTo(New Point3d(20, 5, 0)) < 0.000001)
    Assert.All(Pts.Skip(1).Take(Pts.Count - 2), Sub(P) Assert.Equal(5, P.DistanceTo(New Point3d(15, 5, 0)), 6))
  End Sub

  ''' <summary>ObjShrWrp: a square and a circle on its corner get one outline around both; the temporary rectangle and its trace go. A circle on a locked layer is only read, so it is wrapped too.</summary>
  <Fact>
  Public Sub ShrinkWrapOutlinesTheObjects()
    Dim Sqr As New Polyline
    For Each P As Point2d In {New Point2d(0, 0), New Point2d(40, 0), New Point2d(40, 40), New Point2d(0, 40)}
      Sqr.AddVertexAt(Sqr.NumberOfVertices, P, 0, 0, 0)
    Next
    Sqr.Closed = True
    Dim Ids As List(Of ObjectId) = Draw(Sqr, New Circle(New Point3d(40, 40, 0), Vector3d.ZAxis, 10))
    Drawing.Feed(String.Join(" ", Ids.Select(Function(Id) Id.Handle.ToString)) & vbLf, AddressOf ObjCmdUtils.ShrinkWrap)
    Dim Ents As List(Of Entity) = Entities()
    Assert.Equal(3, Ents.Count)
    Dim Wrp As Polyline = Ents(2)
    Assert.True(Wrp.Closed)
    ' The stand-in traces the circle as 64 chords.
    Assert.InRange(Wrp.Area, (1600 + 0.75 * Math.PI * 100) * 0.999, 1600 + 0.75 * Math.PI * 100)
    Assert.True(Wrp.GeometricExtents.MinPoint.DistanceTo(Point3d.Origin) < 0.000001 AndAlso Wrp.GeometricExtents.MaxPoint.DistanceTo(New Point3d(50, 50, 0)) < 0.000001)
    Using Tr As Transaction = Ids(1).Database.TransactionManager.StartTransaction
      CType(Tr.GetObject(Ids(1).Database.LayerTableId, OpenMode.ForWrite), LayerTable).Add(New LayerTableRecord With {.Name = "LCK", .IsLocked = True})
      CType(Tr.GetObject(Ids(1), OpenMode.ForWrite), Entity).Layer = "LCK"
      Tr.Commit()
    End Using
    Drawing.Feed(Ids(1).Handle.ToString & vbLf, AddressOf ObjCmdUtils.ShrinkWrap)
    Assert.Equal(4, Entities().Count)
  End Sub
End Class
