Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports ZalvaVio

''' <summary>PlnPrjVtx, PlnPrpSla, PlnSplCom (PolyCmdUtils.Project, Slant, Commit), each run as AppCommands runs it.</summary>
Public Class PolyMoreTests
  ''' <summary>Adds the entity to model space.</summary>
  Private Shared Function Add(Dwg As Drawing, Ent As Entity) As ObjectId
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim Ms As BlockTableRecord = Tr.GetObject(Dwg.Doc.Database.CurrentSpaceId, OpenMode.ForWrite)
      Dim Id As ObjectId = Ms.AppendEntity(Ent)
      Tr.AddNewlyCreatedDBObject(Ent, True)
      Tr.Commit()
      Return Id
    End Using
  End Function

  ''' <summary>A 3D polyline of the vertices given (with their kinds) in model space.</summary>
  Private Shared Function Add3d(Dwg As Drawing, Typ As Poly3dType, ParamArray Vtx As PolylineVertex3d()) As ObjectId
    Dim Pl3 As New Polyline3d With {.PolyType = Typ}
    Dim Id As ObjectId = Add(Dwg, Pl3)
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Pl3 = Tr.GetObject(Id, OpenMode.ForWrite)
      For Each V As PolylineVertex3d In Vtx
        Pl3.AppendVertex(V)
      Next
      Tr.Commit()
    End Using
    Return Id
  End Function

  ''' <summary>The vertices of the 3D polyline (the last one in model space when no id is given).</summary>
  Private Shared Function Pl3Points(Dwg As Drawing, Optional Id As ObjectId = Nothing) As List(Of Point3d)
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim Ms As BlockTableRecord = Tr.GetObject(Dwg.Doc.Database.CurrentSpaceId, OpenMode.ForRead)
      If Id.IsNull Then Id = Ms.Cast(Of ObjectId).Last(Function(I) TypeOf Tr.GetObject(I, OpenMode.ForRead) Is Polyline3d)
      Return CType(Tr.GetObject(Id, OpenMode.ForRead), Polyline3d).Cast(Of ObjectId).Select(Function(V) CType(Tr.GetObject(V, OpenMode.ForRead), PolylineVertex3d).Position).ToList
    End Using
  End Function

  ''' <summary>PlnPrjVtx: a 2D polyline at elevation 7 over the plane z = x becomes a 3D polyline on it; its vertex off the surface keeps 7.</summary>
  <Fact>
  Public Sub ProjectTakesTheSurfaceElevations()
    Dim Dwg As New Drawing
    Dim Msh As New SubDMesh
    Dim Idx As New Int32Collection
    For Each I As Integer In {4, 0, 1, 2, 3} : Idx.Add(I) : Next
    Msh.SetSubDMesh(New Point3dCollection({New Point3d(-5, -5, -5), New Point3d(25, -5, 25), New Point3d(25, 25, 25), New Point3d(-5, 25, -5)}), Idx, 0)
    Dim SurId As ObjectId = Add(Dwg, Msh.ConvertToSurface(False, False))
    Dim Pl As New Polyline With {.Elevation = 7}
    For Each P As Point2d In {New Point2d(0, 0), New Point2d(10, 0), New Point2d(10, 10), New Point2d(30, 0)}
      Pl.AddVertexAt(Pl.NumberOfVertices, P, 0, 0, 0)
    Next
    Dim PlId As ObjectId = Add(Dwg, Pl)
    Dim Out As String = Drawing.Feed(PlId.Handle.ToString & vbLf & SurId.Handle.ToString & vbLf, AddressOf PolyCmdUtils.Project)
    Assert.Contains("DS> Vertices off the surface: 1", Out)
    Assert.True(PlId.IsErased)
    Assert.Equal({0.0, 10.0, 10.0, 7.0}, Pl3Points(Dwg).Select(Function(P) Math.Round(P.Z, 6)).ToArray)
  End Sub

  ''' <summary>PlnPrpSla: a 3D polyline 5 + 6 long slopes from 2 to 13, its middle vertex at 7.</summary>
  <Fact>
  Public Sub SlantSlopesInProportion()
    Dim Dwg As New Drawing
    Dim PlId As ObjectId = Add3d(Dwg, Poly3dType.SimplePoly, New PolylineVertex3d(New Point3d(0, 0, 0)), New PolylineVertex3d(New Point3d(3, 4, 9)), New PolylineVertex3d(New Point3d(3, 10, 0)))
    Drawing.Feed(PlId.Handle.ToString & vbLf & "2" & vbLf & "13" & vbLf, AddressOf PolyCmdUtils.Slant)
    Assert.Equal({2.0, 7.0, 13.0}, Pl3Points(Dwg, PlId).Select(Function(P) Math.Round(P.Z, 6)).ToArray)
  End Sub

  ''' <summary>PlnSplCom: the spline-fit 3D polyline becomes a simple one through its fit vertices; the simple one selected with it stays.</summary>
  <Fact>
  Public Sub CommitKeepsTheFitVertices()
    Dim Dwg As New Drawing
    Dim Ctl = Function(X As Double, Y As Double) New PolylineVertex3d(New Point3d(X, Y, 0)) With {.VertexType = Vertex3dType.ControlVertex}
    Dim Fit = Function(X As Double, Y As Double) New PolylineVertex3d(New Point3d(X, Y, 0)) With {.VertexType = Vertex3dType.FitVertex}
    Dim SplId As ObjectId = Add3d(Dwg, Poly3dType.CubicSplinePoly, Ctl(0, 0), Fit(0, 0), Ctl(10, 0), Fit(6, 1), Fit(9, 4), Ctl(10, 10), Fit(10, 10))
    Dim SmpId As ObjectId = Add3d(Dwg, Poly3dType.SimplePoly, New PolylineVertex3d(New Point3d(0, 0, 0)), New PolylineVertex3d(New Point3d(1, 1, 0)))
    Dim Out As String = Drawing.Feed(SplId.Handle.ToString & " " & SmpId.Handle.ToString & vbLf, AddressOf PolyCmdUtils.Commit)
    Assert.Contains("DS> Polylines committed: 1", Out)
    Assert.True(SplId.IsErased)
    Assert.False(SmpId.IsErased)
    Assert.Equal({New Point3d(0, 0, 0), New Point3d(6, 1, 0), New Point3d(9, 4, 0), New Point3d(10, 10, 0)}, Pl3Points(Dwg).ToArray)
  End Sub
End Class

''' <summary>ObjMgrDia's dialog (ObjManager), its buttons clicked.</summary>
Public Class ObjManagerTests
  ''' <summary>The drawing's objects by type; with no type picked Erase gives its message; the two lines are erased, then the circle selected.</summary>
  <Fact>
  Public Sub ManagerErasesAndSelectsByType()
    Dim Dwg As New Drawing
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      CType(Tr.GetObject(Dwg.Doc.Database.CurrentSpaceId, OpenMode.ForWrite), BlockTableRecord).AppendEntity(New Line(New Point3d(0, 5, 0), New Point3d(5, 5, 0)))
      Tr.Commit()
    End Using
    Using Frm As New ObjManager
      Frm.Show()
      Dim Btn = Function(Nam As String) CType(Frm.Controls.Find(Nam, True).First, System.Windows.Forms.Button)
      Dim Grd = CType(Frm.Controls.Find("ResGrd", True).First, System.Windows.Forms.DataGridView)
      Dim Rows = Function() Grd.Rows.Cast(Of System.Windows.Forms.DataGridViewRow).Select(Function(R) R.Cells(0).Value & " " & R.Cells(1).Value).ToArray
      Assert.Equal({"Circle 1", "DBText 1", "Line 2"}, Rows())
      Grd.ClearSelection()
      Assert.Contains("DS> No Object Type Selected !!!", Drawing.Feed("", Sub() Btn("ObjErs").PerformClick()))
      Grd.Rows(2).Selected = True
      Assert.Contains("DS> Objects Erased: 2", Drawing.Feed("", Sub() Btn("ObjErs").PerformClick()))
      Assert.Equal({"Circle 1", "DBText 1"}, Rows())
      Grd.ClearSelection()
      Grd.Rows(0).Selected = True
      Drawing.Feed("", Sub() Btn("ObjSel").PerformClick())
    End Using
    Assert.True(Dwg.LineId.IsErased)
    Assert.Equal({Dwg.CircleId}, Dwg.Doc.Editor.SelectImplied().Value.GetObjectIds)
  End Sub
End Class
