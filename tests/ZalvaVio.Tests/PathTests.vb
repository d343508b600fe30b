Imports System.Windows.Forms
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports ZalvaVio

''' <summary>Path, polyline, surface, solid and mesh jobs, each run as AppCommands runs it, behind the licence gate.</summary>
Public Class PathTests
  ''' <summary>A dialog's control by its name; the designer keeps them Friend.</summary>
  Private Shared Function Ctl(Of T)(Frm As Form, Name As String) As T
    Return CType(Frm.GetType.GetProperty(Name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic).GetValue(Frm), T)
  End Function

  ''' <summary>The test drawing (a line, a circle and a text) with a 3D polyline (0,0,0)-(50,0,2)-(50,30,2) and a 10 x 10 square polyline.</summary>
  Private Class PathDrawing
    Inherits Drawing
    Public Pl3Id, SqrId As ObjectId
    Public Sub New()
      Using Tr As Transaction = Doc.Database.TransactionManager.StartTransaction
        Dim Ms As BlockTableRecord = Tr.GetObject(Doc.Database.CurrentSpaceId, OpenMode.ForWrite)
        Dim Pl3 As New Polyline3d
        Pl3Id = Ms.AppendEntity(Pl3)
        For Each P As Point3d In {New Point3d(0, 0, 0), New Point3d(50, 0, 2), New Point3d(50, 30, 2)}
          Pl3.AppendVertex(New PolylineVertex3d(P))
        Next
        Dim Sqr As New Polyline
        For Each P As Point2d In {New Point2d(0, 0), New Point2d(10, 0), New Point2d(10, 10), New Point2d(0, 10)}
          Sqr.AddVertexAt(Sqr.NumberOfVertices, P, 0, 0, 0)
        Next
        Sqr.Closed = True
        SqrId = Ms.AppendEntity(Sqr)
        Tr.Commit()
      End Using
    End Sub
  End Class

  ''' <summary>PlnGrdRep: a wrong pick is refused; the 3D polyline picked gives vertex and segment rows (50 units at 4.0 %).</summary>
  <Fact>
  Public Sub GradeReportListsTheSegments()
    Dim Dwg As New PathDrawing
    Using Frm As New PolyGradeRep
      Frm.Show()
      Dim Out As String = Drawing.Feed(Dwg.LineId.Handle.ToString & vbLf & Dwg.Pl3Id.Handle.ToString & vbLf, Sub() Ctl(Of ToolStripButton)(Frm, "SelPol").PerformClick())
      Assert.Contains("Select only 3DPOLYLINE objects !!!", Out)
      Dim Grd As DataGridView = Ctl(Of DataGridView)(Frm, "ResGrd")
      Assert.Equal(5, Grd.Rows.Count)
      Assert.Equal("4.0%", Grd(2, 1).Value)
      Assert.Equal("50.040", Grd(7, 1).Value)
      Assert.Equal("80.00", Grd(0, 4).Value)
    End Using
  End Sub

  ''' <summary>PlnMetBnd: the square gives four sides of 10.00 with the closing side last.</summary>
  <Fact>
  Public Sub MetesAndBoundsListsTheSides()
    Dim Dwg As New PathDrawing
    Using Frm As New PolyMetsBnds
      Frm.Show()
      Dim Out As String = Drawing.Feed(Dwg.CircleId.Handle.ToString & vbLf & Dwg.SqrId.Handle.ToString & vbLf, Sub() Ctl(Of Button)(Frm, "SelPol").PerformClick())
      Assert.Contains("Select only POLYLINE,LWPOLYLINE objects !!!", Out)
      Dim Grd As DataGridView = Ctl(Of DataGridView)(Frm, "ResGrd")
      Assert.Equal(4, Grd.Rows.Count)
      Assert.All(Grd.Rows.Cast(Of DataGridViewRow), Sub(R) Assert.Equal("10.00", R.Cells(1).Value))
    End Using
  End Sub

  ''' <summary>PlnSetDir: an empty selection leaves OK off; the counter-clockwise square is made clockwise and the uphill 3D polyline downhill, the line selected with them is filtered out.</summary>
  <Fact>
  Public Sub DirectionReversesThePolylines()
    Dim Dwg As New PathDrawing
    Using Frm As New PolyDirection
      Frm.Show()
      Drawing.Feed(vbLf, Sub() Frm.ObjSel.PerformClick())
      Assert.False(Frm.Accept.Enabled)
      Ctl(Of RadioButton)(Frm, "ClsClk").Checked = True : Ctl(Of RadioButton)(Frm, "OpnDnh").Checked = True
      Drawing.Feed(Dwg.LineId.Handle.ToString & " " & Dwg.SqrId.Handle.ToString & " " & Dwg.Pl3Id.Handle.ToString & vbLf, Sub() Frm.ObjSel.PerformClick())
      Assert.Equal("(2) Objects Selected", Frm.ObjRes.Text)
      Frm.Accept.PerformClick()
    End Using
    Dim Sqr As Polyline = Dwg.Open(Of Polyline)(Dwg.SqrId)
    Assert.Equal(New Point2d(0, 10), Sqr.GetPoint2dAt(0))
    Assert.Equal(New Point2d(10, 10), Sqr.GetPoint2dAt(1))
    Assert.True(Sqr.Closed)
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim Pl3 As Polyline3d = Tr.GetObject(Dwg.Pl3Id, OpenMode.ForRead)
      Dim Pts = Pl3.Cast(Of ObjectId).Select(Function(V) CType(Tr.GetObject(V, OpenMode.ForRead), PolylineVertex3d).Position).ToList
      Assert.Equal({New Point3d(50, 30, 2), New Point3d(50, 0, 2), New Point3d(0, 0, 0)}, Pts)
    End Using
  End Sub

  ''' <summary>The ids' points (SupExtEntity.Points, arcs by their ends) read in a transaction of their own.</summary>
  Private Shared Function PointsOf(Dwg As Drawing, Id As ObjectId) As List(Of Point3d)
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Return SupExtEntity.Points(Tr.GetObject(Id, OpenMode.ForRead), 0)
    End Using
  End Function

  ''' <summary>Adds a multiline (0,20)-(10,20): the path jobs' filters take it, though it is no curve.</summary>
  Private Shared Function AddMline(Dwg As Drawing) As ObjectId
    Dim Mln As New Mline
    Mln.AppendSegment(New Point3d(0, 20, 0)) : Mln.AppendSegment(New Point3d(10, 20, 0))
    Return Drawing.Add(Dwg, Mln)
  End Function

  ''' <summary>PthSetClk: the counter-clockwise square turns clockwise keeping its start, the 3D polyline (counter-clockwise) is reversed, the line (west to east, no area) stays; closed, the 3D polyline turns counter-clockwise with its three vertices (none repeated).</summary>
  <Fact>
  Public Sub SetClockwiseReversesWhatRunsTheOtherWay()
    Dim Dwg As New PathDrawing
    Dim Out As String = Drawing.Feed(Dwg.LineId.Handle.ToString & " " & Dwg.SqrId.Handle.ToString & " " & Dwg.Pl3Id.Handle.ToString & vbLf & "clockWise" & vbLf, AddressOf PathCmdUtils.SetClkWise)
    Assert.Contains("DS> Processed (1) Closed Figures, (1) Open Figures.", Out)
    Assert.Equal({New Point3d(0, 0, 0), New Point3d(0, 10, 0), New Point3d(10, 10, 0), New Point3d(10, 0, 0)}, PointsOf(Dwg, Dwg.SqrId))
    ' A 3D polyline is read at its vertices' parameters moved 1e-8 inside its ends (SupGenFigures.GetData).
    Assert.True(PointsOf(Dwg, Dwg.Pl3Id)(0).DistanceTo(New Point3d(50, 30, 2)) < 0.000001)
    Assert.Equal(New Point3d(0, 0, 0), PointsOf(Dwg, Dwg.LineId)(0))
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      CType(Tr.GetObject(Dwg.Pl3Id, OpenMode.ForWrite), Polyline3d).Closed = True
      Tr.Commit()
    End Using
    Drawing.Feed(Dwg.Pl3Id.Handle.ToString & vbLf & "Counterclockwise" & vbLf, AddressOf PathCmdUtils.SetClkWise)
    Assert.Equal(3, PointsOf(Dwg, Dwg.Pl3Id).Count)
  End Sub

  ''' <summary>PthInqSta: the table of the figures picked on the command line (the square's area, the lengths).</summary>
  <Fact>
  Public Sub StatsListsAreasAndLengths()
    Dim Dwg As New PathDrawing
    Dim Out As String = Drawing.Feed(Dwg.LineId.Handle.ToString & " " & Dwg.SqrId.Handle.ToString & vbLf, AddressOf PathCmdUtils.Stats)
    Assert.Matches("Object Count: +2", Out)
    Assert.Matches("Area2D Total: +100.000", Out)
    Assert.Matches("Length2D Total: +50.000", Out)
    Assert.Matches("Length3D Maximum: +40.000", Out)
    ' A multiline and a figure on a locked layer are read too.
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      CType(Tr.GetObject(Dwg.Doc.Database.LayerTableId, OpenMode.ForWrite), LayerTable).Add(New LayerTableRecord With {.Name = "LCK", .IsLocked = True})
      CType(Tr.GetObject(Dwg.SqrId, OpenMode.ForWrite), Entity).Layer = "LCK"
      Tr.Commit()
    End Using
    Assert.Matches("Area2D Total: +100.000", Drawing.Feed(AddMline(Dwg).Handle.ToString & " " & Dwg.SqrId.Handle.ToString & vbLf, AddressOf PathCmdUtils.Stats))
  End Sub

  ''' <summary>PthClsOpt: the open 3D polyline picked is closed (the line picked with it is filtered out).</summary>
  <Fact>
  Public Sub CloseClosesTheOpenFigure()
    Dim Dwg As New PathDrawing
    Drawing.Feed(Dwg.LineId.Handle.ToString & " " & Dwg.Pl3Id.Handle.ToString & vbLf & "Standard" & vbLf, AddressOf PathCmdUtils.Close)
    Assert.True(Dwg.Open(Of Polyline3d)(Dwg.Pl3Id).Closed)
    Assert.False(SupExtEntity.IsClosed(Dwg.Open(Of Line)(Dwg.LineId)))
  End Sub

  ''' <summary>PthSegRev: the square runs the other way from the same start (PathCmdUtils' FigReverse keeps a figure's first vertex).</summary>
  <Fact>
  Public Sub ReverseTurnsTheFigures()
    Dim Dwg As New PathDrawing
    Drawing.Feed(Dwg.CircleId.Handle.ToString & " " & Dwg.SqrId.Handle.ToString & vbLf, AddressOf PathCmdUtils.Reverse)
    Assert.Equal({New Point3d(0, 0, 0), New Point3d(0, 10, 0), New Point3d(10, 10, 0), New Point3d(10, 0, 0)}, PointsOf(Dwg, Dwg.SqrId))
  End Sub

  ''' <summary>PthChgOrg: an open figure is refused with its message; the square starts at the corner picked.</summary>
  <Fact>
  Public Sub OriginMovesTheStart()
    Dim Dwg As New PathDrawing
    Assert.Contains("DS> Selected Figure is Not Closed !!!", Drawing.Feed(Dwg.LineId.Handle.ToString & vbLf, AddressOf PathCmdUtils.Origin))
    Drawing.Feed(Dwg.SqrId.Handle.ToString & vbLf & "10,10" & vbLf, AddressOf PathCmdUtils.Origin)
    Assert.Equal({New Point3d(10, 10, 0), New Point3d(0, 10, 0), New Point3d(0, 0, 0), New Point3d(10, 0, 0)}, PointsOf(Dwg, Dwg.SqrId))
  End Sub

  ''' <summary>PthDatOut: each figure's handle, then its vertices as northing, easting, elevation; a spline without fit points by its control points.</summary>
  <Fact>
  Public Sub OutputListsTheVertices()
    Dim Dwg As New PathDrawing
    Dim Out As String = Drawing.Feed(Dwg.LineId.Handle.ToString & " " & Dwg.SqrId.Handle.ToString & vbLf, AddressOf PathCmdUtils.Output)
    Assert.Contains(Dwg.SqrId.Handle.ToString, Out)
    Assert.Matches("\n +0 +10 +5\s*\n", Out)
    Assert.Matches("\n +10 +10 +0\s*\n", Out)
    Dim SplId As ObjectId = Drawing.Add(Dwg, New Spline(3, False, False, False, New Point3dCollection({New Point3d(0, 0, 0), New Point3d(2, 3, 0), New Point3d(8, 3, 0), New Point3d(10, 0, 0)}), New DoubleCollection({0.0, 0, 0, 0, 1, 1, 1, 1}), New DoubleCollection, 0, 0))
    Assert.Matches("\n +3 +8 +0\s*\n", Drawing.Feed(SplId.Handle.ToString & vbLf, AddressOf PathCmdUtils.Output))
  End Sub

  ''' <summary>PthGeoAud: the square has no duplicate vertices; a polyline with one repeated is marked; a closed square 3D polyline makes a region.</summary>
  <Fact>
  Public Sub AuditFindsDuplicateVertices()
    Dim Dwg As New PathDrawing
    Assert.Contains("DS> No errors detected in selected geometry.", Drawing.Feed(Dwg.SqrId.Handle.ToString & vbLf & "Duplicates" & vbLf, AddressOf PathCmdUtils.Audit))
    Dim DupId, SqrId As ObjectId
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim Ms As BlockTableRecord = Tr.GetObject(Dwg.Doc.Database.CurrentSpaceId, OpenMode.ForWrite)
      SqrId = Ms.AppendEntity(New Polyline3d(Poly3dType.SimplePoly, New Point3dCollection({New Point3d(0, 0, 1), New Point3d(10, 0, 1), New Point3d(10, 10, 1), New Point3d(0, 10, 1)}), True))
      Dim Dup As New Polyline
      For Each P As Point2d In {New Point2d(0, 0), New Point2d(5, 0), New Point2d(5, 0), New Point2d(5, 5)}
        Dup.AddVertexAt(Dup.NumberOfVertices, P, 0, 0, 0)
      Next
      DupId = Ms.AppendEntity(Dup)
      Tr.Commit()
    End Using
    Assert.Contains("DS> Use the REGENALL command to remove markers.", Drawing.Feed(Dwg.SqrId.Handle.ToString & " " & DupId.Handle.ToString & vbLf & "Duplicates" & vbLf, AddressOf PathCmdUtils.Audit))
    Assert.Contains("DS> No errors detected in selected geometry.", Drawing.Feed(SqrId.Handle.ToString & vbLf & "Region" & vbLf, AddressOf PathCmdUtils.Audit))
  End Sub

  ''' <summary>A member of the plug-in's module SurCmdUtils (a Friend module, as its file declares it) as AppCommands calls it.</summary>
  Private Shared Function Sur(Name As String) As Action
    Return Sub() GetType(PathCmdUtils).Assembly.GetType("ZalvaVio.SurCmdUtils").GetMethod(Name).Invoke(Nothing, Nothing)
  End Function

  ''' <summary>Five points (a 10 x 10 square at elevations 0-3 and its middle at 1) and a 3D line through them, added to the drawing; SurMakNew run on the points: the id of the surface it leaves.</summary>
  Private Shared Function MakeSurface(Dwg As PathDrawing, ByRef CrsId As ObjectId, ByRef Out As String) As ObjectId
    Dim PntIds As New List(Of ObjectId)
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim Ms As BlockTableRecord = Tr.GetObject(Dwg.Doc.Database.CurrentSpaceId, OpenMode.ForWrite)
      For Each P As Point3d In {New Point3d(0, 0, 0), New Point3d(10, 0, 1), New Point3d(10, 10, 2), New Point3d(0, 10, 3), New Point3d(5, 5, 1)}
        PntIds.Add(Ms.AppendEntity(New DBPoint(P)))
      Next
      CrsId = Ms.AppendEntity(New Line(New Point3d(2, 3, -10), New Point3d(2, 3, 10)))
      Tr.Commit()
    End Using
    Out = Drawing.Feed(String.Join(" ", PntIds.Select(Function(I) I.Handle.ToString)) & vbLf, Sur("Create"))
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim Ms As BlockTableRecord = Tr.GetObject(Dwg.Doc.Database.CurrentSpaceId, OpenMode.ForRead)
      Return Ms.Cast(Of ObjectId).FirstOrDefault(Function(I) TypeOf Tr.GetObject(I, OpenMode.ForRead) Is Surface)
    End Using
  End Function

  ''' <summary>SurMakNew: five points make a surface of their four triangles (the mesh it is made from goes).</summary>
  <Fact>
  Public Sub CreateMakesASurface()
    Dim Dwg As New PathDrawing
    Dim Out As String = Nothing
    Dim SurId As ObjectId = MakeSurface(Dwg, Nothing, Out)
    Assert.False(SurId.IsNull)
    Assert.Equal(4, Surfaces.Triangles(Dwg.Open(Of Surface)(SurId)).Count)
    Assert.Contains("Committing ... ", Out)
  End Sub

  ''' <summary>SurInqRep: the surface's triangle statistics on the command line.</summary>
  <Fact>
  Public Sub ReportListsTheTriangles()
    Dim Dwg As New PathDrawing
    Dim SurId As ObjectId = MakeSurface(Dwg, Nothing, Nothing)
    Dim Out As String = Drawing.Feed(SurId.Handle.ToString & vbLf, Sur("Report"))
    Assert.Matches("Number of Triangles: +4", Out)
    Assert.Matches("Planar \(Flat\) Area: +100.0000", Out)
  End Sub

  ''' <summary>SurBrkObj: a line is not a surface; the 3D line and a 3D polyline along it through the surface are broken where they meet it.</summary>
  <Fact>
  Public Sub BreakCutsAtTheSurface()
    Dim Dwg As New PathDrawing
    Dim CrsId As ObjectId
    Dim SurId As ObjectId = MakeSurface(Dwg, CrsId, Nothing)
    Dim PlnId As ObjectId = Drawing.Add(Dwg, New Polyline3d(Poly3dType.SimplePoly, New Point3dCollection({New Point3d(2, 3, -10), New Point3d(2, 3, 10)}), False))
    Dim Out As String = Drawing.Feed(Dwg.LineId.Handle.ToString & vbLf & SurId.Handle.ToString & vbLf & CrsId.Handle.ToString & vbLf, Sur("Break"))
    Assert.Contains("DS> Selection Error !", Out)
    Drawing.Feed(SurId.Handle.ToString & vbLf & PlnId.Handle.ToString & vbLf, Sur("Break"))
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim Ms As BlockTableRecord = Tr.GetObject(Dwg.Doc.Database.CurrentSpaceId, OpenMode.ForRead)
      Dim Ends = Ms.Cast(Of ObjectId).Select(Function(I) Tr.GetObject(I, OpenMode.ForRead)).OfType(Of Line).Where(Function(L) L.StartPoint.X = 2).Select(Function(L) Math.Round(L.EndPoint.Z, 6)).OrderBy(Function(Z) Z).ToList
      Assert.Equal(2, Ends.Count)
      Assert.Equal(10, Ends(1))
      Assert.True(PlnId.IsErased)
      Dim Pcs = Ms.Cast(Of ObjectId).Where(Function(I) Not I.IsErased).Select(Function(I) Tr.GetObject(I, OpenMode.ForRead)).OfType(Of Polyline3d).Select(Function(P) SupExtEntity.Points(P, 0)).Where(Function(P) P(0).X = 2).ToList
      Assert.Equal({Ends(0), 10}, Pcs.Select(Function(P) Math.Round(P.Last.Z, 6)).OrderBy(Function(Z) Z))
    End Using
  End Sub

  ''' <summary>A member of the plug-in's module SolCmdUtils (a Friend module, as its file declares it).</summary>
  Private Shared Function Sol(Name As String) As Action
    Return Sub() GetType(PathCmdUtils).Assembly.GetType("ZalvaVio.SolCmdUtils").GetMethod(Name).Invoke(Nothing, Nothing)
  End Function

  ''' <summary>The ids of the model space's objects of the type.</summary>
  Private Shared Function IdsOf(Of T As Entity)(Dwg As Drawing) As List(Of ObjectId)
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim Ms As BlockTableRecord = Tr.GetObject(Dwg.Doc.Database.CurrentSpaceId, OpenMode.ForRead)
      Return Ms.Cast(Of ObjectId).Where(Function(I) TypeOf Tr.GetObject(I, OpenMode.ForRead) Is T).ToList
    End Using
  End Function

  ''' <summary>SolConHul then SolExpFac: the hull of a tetrahedron's corners and a point inside is a solid of four faces; exploded, it gives four 3D faces; an empty solid picked with it gives none and stays (DELOBJ erases only the solids turned into faces).</summary>
  <Fact>
  Public Sub ConvexHullMakesASolidThatExplodesToFaces()
    Dim Dwg As New PathDrawing
    Dim PntIds As New List(Of ObjectId)
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim Ms As BlockTableRecord = Tr.GetObject(Dwg.Doc.Database.CurrentSpaceId, OpenMode.ForWrite)
      For Each P As Point3d In {New Point3d(0, 0, 0), New Point3d(10, 0, 0), New Point3d(0, 10, 0), New Point3d(0, 0, 10), New Point3d(1, 1, 1)}
        PntIds.Add(Ms.AppendEntity(New DBPoint(P)))
      Next
      Tr.Commit()
    End Using
    Drawing.Feed(String.Join(" ", PntIds.Select(Function(I) I.Handle.ToString)) & vbLf, Sol("ConvexHull"))
    Dim SolId As ObjectId = IdsOf(Of Solid3d)(Dwg).Single
    Assert.Equal(4, SupExt.SupExtSolid3d.ToTriangles(Dwg.Open(Of Solid3d)(SolId)).Count)
    Dim EmpId As ObjectId = Drawing.Add(Dwg, New Solid3d)
    Drawing.Feed(SolId.Handle.ToString & " " & EmpId.Handle.ToString & vbLf, Sol("ExplodeToFaces"))
    Assert.Equal(4, IdsOf(Of Face)(Dwg).Count)
    Assert.False(EmpId.IsErased)
  End Sub

  ''' <summary>SolExtPth: a square profile 1 x 1, then an ellipse, then the ellipse turned by 30 degrees, swept along the 3D polyline makes a solid reaching its far end; the square and the 1 x 2 ellipse reach 0.5 to the side of the path's first segment. A square (polygon) has four sides, so two spans give ten faces; a 1 x 2 ellipse on a second path picked in the same run sits at that path's start (100,0).</summary>
  <Fact>
  Public Sub ExtrudePathSweepsTheProfile()
    Dim Dwg As New PathDrawing
    Dim Out As String = Drawing.Feed(Dwg.Pl3Id.Handle.ToString & vbLf & "Rectangle" & vbLf & "1" & vbLf & "1" & vbLf & "0" & vbLf, Sol("ExtrudePath"))
    Out &= Drawing.Feed(Dwg.Pl3Id.Handle.ToString & vbLf & "Ellipse" & vbLf & "1" & vbLf & "2" & vbLf & "0" & vbLf, Sol("ExtrudePath"))
    Out &= Drawing.Feed(Dwg.Pl3Id.Handle.ToString & vbLf & "Ellipse" & vbLf & "1" & vbLf & "2" & vbLf & "30" & vbLf, Sol("ExtrudePath"))
    Dim Sols As List(Of ObjectId) = IdsOf(Of Solid3d)(Dwg)
    Assert.Equal(3, Sols.Count)
    Assert.All(Sols, Sub(S) Assert.True(Dwg.Open(Of Solid3d)(S).GeometricExtents.MaxPoint.Y >= 30, Out))
    Assert.All({Sols(0), Sols(1)}, Sub(S) Assert.Equal(-0.5, Dwg.Open(Of Solid3d)(S).GeometricExtents.MinPoint.Y, 3))
    Drawing.Feed(Dwg.Pl3Id.Handle.ToString & vbLf & "Polygon" & vbLf & "4" & vbLf & "1" & vbLf & "0" & vbLf, Sol("ExtrudePath"))
    Assert.Equal(10, Dwg.Open(Of Solid3d)(IdsOf(Of Solid3d)(Dwg).Last).GetFaces.Count)
    Dim Pln As New Polyline
    For Each P As Point2d In {New Point2d(100, 0), New Point2d(100, 20), New Point2d(120, 20)}
      Pln.AddVertexAt(Pln.NumberOfVertices, P, 0, 0, 0)
    Next
    Dim PlnId As ObjectId = Drawing.Add(Dwg, Pln)
    Drawing.Feed(Dwg.Pl3Id.Handle.ToString & " " & PlnId.Handle.ToString & vbLf & "Ellipse" & vbLf & "1" & vbLf & "2" & vbLf & "0" & vbLf & "1" & vbLf & "2" & vbLf & "0" & vbLf, Sol("ExtrudePath"))
    Assert.Equal(99.5, Dwg.Open(Of Solid3d)(IdsOf(Of Solid3d)(Dwg).Last).GeometricExtents.MinPoint.X, 3)
  End Sub

  ''' <summary>PthElvOpt: Raise lifts the line's and the 3D polyline's vertices by the value.</summary>
  <Fact>
  Public Sub ElevationsRaiseTheVertices()
    Dim Dwg As New PathDrawing
    Drawing.Feed(Dwg.LineId.Handle.ToString & " " & Dwg.Pl3Id.Handle.ToString & vbLf & "Raise" & vbLf & "2.5" & vbLf, AddressOf PathCmdUtils.Elevations)
    Assert.Equal({2.5, 7.5}, PointsOf(Dwg, Dwg.LineId).Select(Function(P) P.Z))
    Assert.Equal({2.5, 4.5, 4.5}, PointsOf(Dwg, Dwg.Pl3Id).Select(Function(P) Math.Round(P.Z, 6)))
  End Sub

  ''' <summary>PthDifCmp: the sloped line (0 to 5 high) against a flat line 2 to its side at 1 high.</summary>
  <Fact>
  Public Sub DifferenceComparesTwoFigures()
    Dim Dwg As New PathDrawing
    Dim SecId As ObjectId
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      SecId = CType(Tr.GetObject(Dwg.Doc.Database.CurrentSpaceId, OpenMode.ForWrite), BlockTableRecord).AppendEntity(New Line(New Point3d(0, 2, 1), New Point3d(10, 2, 1)))
      Tr.Commit()
    End Using
    Dim Out As String = Drawing.Feed(Dwg.LineId.Handle.ToString & vbLf & SecId.Handle.ToString & vbLf, AddressOf PathCmdUtils.Difference)
    Assert.Contains("DS> Deviation 2.000 Minimum, 2.000 Maximum", Out)
    Assert.Contains("4.000 Maximum", Out)
    Assert.Contains("DS> Select a curve.", Drawing.Feed(Dwg.TextId.Handle.ToString & vbLf & Dwg.LineId.Handle.ToString & vbLf & SecId.Handle.ToString & vbLf, AddressOf PathCmdUtils.Difference))
  End Sub

  ''' <summary>PthSegStr: the square's vertices between the two picked are dropped.</summary>
  <Fact>
  Public Sub StraightenDropsTheVerticesBetween()
    Dim Dwg As New PathDrawing
    Drawing.Feed(Dwg.SqrId.Handle.ToString & vbLf & "10,0" & vbLf & "0,10" & vbLf, AddressOf PathCmdUtils.Straighten)
    Assert.Equal({New Point3d(0, 0, 0), New Point3d(10, 0, 0), New Point3d(0, 10, 0)}, PointsOf(Dwg, Dwg.SqrId))
  End Sub

  ''' <summary>PthSclOpt: the closed 10 x 10 square's length offered is 40; a circle is refused; the square scaled about its corner to area 400 is found by trials and doubles.</summary>
  <Fact>
  Public Sub ScaleFindsTheFactorForTheArea()
    Dim Dwg As New PathDrawing
    Assert.Contains("DS> Target Length <40.0000>", Drawing.Feed(Dwg.SqrId.Handle.ToString & vbLf & "0,0" & vbLf & "Length" & vbLf & vbLf, AddressOf PathCmdUtils.Scale))
    Dim Out As String = Drawing.Feed(Dwg.CircleId.Handle.ToString & vbLf & Dwg.SqrId.Handle.ToString & vbLf & "0,0" & vbLf & "Area" & vbLf & "400" & vbLf, AddressOf PathCmdUtils.Scale)
    Assert.Contains("DS> Selection Error !", Out)
    Assert.Contains("DS> Final Area ", Out)
    Assert.True(PointsOf(Dwg, Dwg.SqrId)(2).DistanceTo(New Point3d(20, 20, 0)) < 0.01)
  End Sub

  ''' <summary>PthSelCmd: by length 20 to 45 only the square (40) qualifies of it and the line (10 in plan); a range nothing meets says so.</summary>
  <Fact>
  Public Sub SelectByKeepsWhatFitsTheRange()
    Dim Dwg As New PathDrawing
    Dim Pick As String = Dwg.LineId.Handle.ToString & " " & Dwg.SqrId.Handle.ToString & vbLf & "Length" & vbLf
    Assert.Contains("DS> Total of (1) Figures Selected", Drawing.Feed(Pick & "20" & vbLf & "45" & vbLf, AddressOf PathCmdUtils.SelectBy))
    Assert.Contains("DS> No Qualifying Figures Found !!!", Drawing.Feed(Pick & "50" & vbLf & "60" & vbLf, AddressOf PathCmdUtils.SelectBy))
  End Sub

  ''' <summary>PthGrdElv: a circle is refused; Elevations from 0 to 8 along the 3D polyline (50 then 30 long) put its middle vertex at 5; Report lists each segment's grade.</summary>
  <Fact>
  Public Sub GradeSetsElevationsByDistance()
    Dim Dwg As New PathDrawing
    Dim Out As String = Drawing.Feed(Dwg.CircleId.Handle.ToString & vbLf & Dwg.Pl3Id.Handle.ToString & vbLf & "Elevations" & vbLf & vbLf & vbLf & "0" & vbLf & "8" & vbLf, AddressOf PathCmdUtils.Grade)
    Assert.Contains("DS> Selection Error !", Out)
    Assert.Equal({0.0, 5.0, 8.0}, PointsOf(Dwg, Dwg.Pl3Id).Select(Function(P) Math.Round(P.Z, 4)))
    Assert.Contains("10.0%", Drawing.Feed(Dwg.Pl3Id.Handle.ToString & vbLf & "Report" & vbLf, AddressOf PathCmdUtils.Grade))
    ' A level segment runs INF:1.
    Assert.Contains("INF:1", Drawing.Feed(New PathDrawing().Pl3Id.Handle.ToString & vbLf & "Report" & vbLf, AddressOf PathCmdUtils.Grade))
    ' A span stored with a bulge is measured along its arc: a half circle on a chord of 10 puts the next station at 15.71.
    Dim ArcDwg As New PathDrawing
    Using Tr As Transaction = ArcDwg.Doc.Database.TransactionManager.StartTransaction
      SupGenFigures.SetData(Tr.GetObject(ArcDwg.Pl3Id, OpenMode.ForWrite), New List(Of Vertex3d) From {New Vertex3d(New Point3d(0, 0, 0), 1), New Vertex3d(New Point3d(10, 0, 0)), New Vertex3d(New Point3d(10, 10, 0))})
      Tr.Commit()
    End Using
    Assert.Contains("15.71", Drawing.Feed(ArcDwg.Pl3Id.Handle.ToString & vbLf & "Report" & vbLf, AddressOf PathCmdUtils.Grade))
  End Sub

  ''' <summary>PthDrwOfs: Both draws an offset of the line on each side, 3 away in plan and 1 up.</summary>
  <Fact>
  Public Sub OffsetsDrawBothSides()
    Dim Dwg As New PathDrawing
    Dim Before As Integer = IdsOf(Of Entity)(Dwg).Count
    Drawing.Feed(Dwg.LineId.Handle.ToString & vbLf & "3" & vbLf & "1" & vbLf & "Both" & vbLf, AddressOf PathCmdUtils.Offsets)
    Dim NewIds As List(Of ObjectId) = IdsOf(Of Entity)(Dwg).Skip(Before).ToList
    Assert.Equal(2, NewIds.Count)
    Dim Firsts = NewIds.Select(Function(I) PointsOf(Dwg, I)(0)).OrderBy(Function(P) P.Y).ToList
    Assert.Equal(New Point3d(0, -3, 1), Firsts(0))
    Assert.Equal(New Point3d(0, 3, 1), Firsts(1))
    ' A multiline gets no offsets.
    Before = IdsOf(Of Entity)(Dwg).Count + 1
    Drawing.Feed(AddMline(Dwg).Handle.ToString & vbLf & "3" & vbLf & "1" & vbLf & "Both" & vbLf, AddressOf PathCmdUtils.Offsets)
    Assert.Equal(Before, IdsOf(Of Entity)(Dwg).Count)
  End Sub

  ''' <summary>PthMrkOpt: with the symbol set to Point (Type), Vertices marks the square's corners with drawing points.</summary>
  <Fact>
  Public Sub MarkPutsPointsOnTheVertices()
    Dim Dwg As New PathDrawing
    Drawing.Feed(Dwg.SqrId.Handle.ToString & vbLf & "Type" & vbLf & "Point" & vbLf, AddressOf PathCmdUtils.Mark)
    Drawing.Feed(Dwg.SqrId.Handle.ToString & vbLf & "Vertices" & vbLf, AddressOf PathCmdUtils.Mark)
    Dim Pts = IdsOf(Of DBPoint)(Dwg).Select(Function(I) Dwg.Open(Of DBPoint)(I).Position).ToList
    Assert.Equal(PointsOf(Dwg, Dwg.SqrId), Pts)
  End Sub

  ''' <summary>PthCnvTyp: the line and the square become 3D polylines through their vertices; the originals go (DELOBJ).</summary>
  <Fact>
  Public Sub ConvertMakes3dPolylines()
    Dim Dwg As New PathDrawing
    Dim Out As String = Drawing.Feed(Dwg.LineId.Handle.ToString & " " & Dwg.SqrId.Handle.ToString & vbLf & "3dPoly" & vbLf, AddressOf PathCmdUtils.Convert)
    Assert.Contains("DS> Selected Types: Line,Polyline", Out)
    Assert.True(Dwg.LineId.IsErased AndAlso Dwg.SqrId.IsErased)
    Dim NewIds = IdsOf(Of Polyline3d)(Dwg).Where(Function(I) I <> Dwg.Pl3Id).ToList
    Assert.Equal(2, NewIds.Count)
    Assert.Equal(New Point3d(10, 0, 5), PointsOf(Dwg, NewIds(0))(1))
    Assert.True(Dwg.Open(Of Polyline3d)(NewIds(1)).Closed)
    ' A 3D polyline is already one: it stays.
    Drawing.Feed(Dwg.Pl3Id.Handle.ToString & vbLf & "3dPoly" & vbLf, AddressOf PathCmdUtils.Convert)
    Assert.False(Dwg.Pl3Id.IsErased)
  End Sub

  ''' <summary>PthRemArc then PthResArc: a polyline's half circle (bulge 1, 20 across) becomes straight pieces, and the pieces are made one arc again; the closed square's closing half circle (bulge 1 on its last vertex) becomes pieces out to x -5.</summary>
  <Fact>
  Public Sub RemoveArcsThenRestoreThem()
    Dim Dwg As New PathDrawing
    Dim ArcId As ObjectId
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim Pln As New Polyline
      Pln.AddVertexAt(0, New Point2d(0, 0), 1, 0, 0)
      Pln.AddVertexAt(1, New Point2d(20, 0), 0, 0, 0)
      Pln.AddVertexAt(2, New Point2d(40, 0), 0, 0, 0)
      ArcId = CType(Tr.GetObject(Dwg.Doc.Database.CurrentSpaceId, OpenMode.ForWrite), BlockTableRecord).AppendEntity(Pln)
      CType(Tr.GetObject(Dwg.SqrId, OpenMode.ForWrite), Polyline).SetBulgeAt(3, 1)
      Tr.Commit()
    End Using
    Drawing.Feed(ArcId.Handle.ToString & " " & Dwg.SqrId.Handle.ToString & vbLf & "0.25" & vbLf, AddressOf PathCmdUtils.RemoveArcs)
    Dim Pln1 As Polyline = Dwg.Open(Of Polyline)(ArcId)
    Assert.True(Pln1.NumberOfVertices > 5)
    Assert.All(Enumerable.Range(0, Pln1.NumberOfVertices), Sub(I) Assert.Equal(0.0, Pln1.GetBulgeAt(I)))
    Dim Sqr As Polyline = Dwg.Open(Of Polyline)(Dwg.SqrId)
    Assert.All(Enumerable.Range(0, Sqr.NumberOfVertices), Sub(I) Assert.Equal(0.0, Sqr.GetBulgeAt(I)))
    Assert.True(Enumerable.Range(0, Sqr.NumberOfVertices).Min(Function(I) Sqr.GetPoint2dAt(I).X) < -4.75)
    Assert.Contains("DS> Restored (1) Arcs on (1) Figures.", Drawing.Feed(ArcId.Handle.ToString & vbLf & "5" & vbLf, AddressOf PathCmdUtils.RestoreArcs))
    Dim Pln2 As Polyline = Dwg.Open(Of Polyline)(ArcId)
    Assert.Equal(3, Pln2.NumberOfVertices)
    Assert.Equal(1.0, Math.Abs(Pln2.GetBulgeAt(0)), 2)
    ' A multiline, and one short span between two long ones (no arc to make), are left as they are.
    Dim OneId As ObjectId = Drawing.Add(Dwg, New Polyline3d(Poly3dType.SimplePoly, New Point3dCollection({New Point3d(0, 50, 0), New Point3d(20, 50, 0), New Point3d(21, 50, 0), New Point3d(41, 50, 0)}), False))
    Assert.Contains("DS> Restored (0) Arcs on (2) Figures.", Drawing.Feed(AddMline(Dwg).Handle.ToString & " " & OneId.Handle.ToString & vbLf & "5" & vbLf, AddressOf PathCmdUtils.RestoreArcs))
  End Sub

  ''' <summary>The id of a new lightweight polyline through the points.</summary>
  Private Shared Function AddPolyline(Dwg As Drawing, ParamArray Pts() As Point2d) As ObjectId
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim Pln As New Polyline
      For Each P As Point2d In Pts
        Pln.AddVertexAt(Pln.NumberOfVertices, P, 0, 0, 0)
      Next
      AddPolyline = CType(Tr.GetObject(Dwg.Doc.Database.CurrentSpaceId, OpenMode.ForWrite), BlockTableRecord).AppendEntity(Pln)
      Tr.Commit()
    End Using
  End Function

  ''' <summary>PthVtxLin: a vertex on the straight between its neighbours goes; the corner stays.</summary>
  <Fact>
  Public Sub LinearDropsStraightThroughVertices()
    Dim Dwg As New PathDrawing
    Dim PlnId As ObjectId = AddPolyline(Dwg, New Point2d(0, 0), New Point2d(10, 0), New Point2d(20, 0), New Point2d(20, 10))
    Drawing.Feed(PlnId.Handle.ToString & " " & Dwg.SqrId.Handle.ToString & vbLf & "0.05" & vbLf, AddressOf PathCmdUtils.Linear)
    Assert.Equal({New Point3d(0, 0, 0), New Point3d(20, 0, 0), New Point3d(20, 10, 0)}, PointsOf(Dwg, PlnId))
    Assert.Equal(4, PointsOf(Dwg, Dwg.SqrId).Count)
  End Sub

  ''' <summary>PthVtxWed: of a run of vertices 1 apart along a straight line, those closer than the minimum distance go.</summary>
  <Fact>
  Public Sub WeedThinsTheVertices()
    Dim Dwg As New PathDrawing
    Dim PlnId As ObjectId = AddPolyline(Dwg, Enumerable.Range(0, 21).Select(Function(I) New Point2d(I, 0)).ToArray)
    Dim Out As String = Drawing.Feed(PlnId.Handle.ToString & vbLf & "2" & vbLf & "5" & vbLf & "10" & vbLf, AddressOf PathCmdUtils.Weed)
    Assert.Contains("DS> Weeded 21 vertices to ", Out)
    Dim Pts As List(Of Point3d) = PointsOf(Dwg, PlnId)
    Assert.True(Pts.Count < 21 AndAlso Pts.Count >= 3, Out)
    Assert.Equal(New Point3d(20, 0, 0), Pts.Last)
  End Sub

  ''' <summary>PthBrkOpt: Elevation 1 breaks the line (0 to 5 high) and the 3D polyline (0 to 2 high) where they pass that height.</summary>
  <Fact>
  Public Sub BreakAtAnElevation()
    Dim Dwg As New PathDrawing
    Drawing.Feed(Dwg.LineId.Handle.ToString & " " & Dwg.Pl3Id.Handle.ToString & vbLf & "Elevation" & vbLf & "1" & vbLf, AddressOf PathCmdUtils.Break)
    Assert.True(Dwg.LineId.IsErased)
    Dim Ends = IdsOf(Of Line)(Dwg).Select(Function(I) Dwg.Open(Of Line)(I)).Select(Function(L) L.EndPoint).OrderBy(Function(P) P.Z).ToList
    Assert.Equal({New Point3d(2, 0, 1), New Point3d(10, 0, 5)}, Ends)
    Assert.True(Dwg.Pl3Id.IsErased)
    Dim Pcs = IdsOf(Of Polyline3d)(Dwg).Where(Function(I) Not I.IsErased).Select(Function(I) String.Join(" ", PointsOf(Dwg, I).Select(Function(P) P.ToString))).ToList
    Assert.Equal({"(0,0,0) (25,0,1)", "(25,0,1) (50,0,2) (50,30,2)"}, Pcs)
    ' Distance passes over a multiline.
    Dim MlnId As ObjectId = AddMline(Dwg)
    Drawing.Feed(MlnId.Handle.ToString & vbLf & "Distance" & vbLf & "4" & vbLf, AddressOf PathCmdUtils.Break)
    Assert.False(MlnId.IsErased)
  End Sub

  ''' <summary>PthVtxDen: the half circle's arc is cut into vertices no farther apart than the distance.</summary>
  <Fact>
  Public Sub DensifyAddsVerticesAlongTheArc()
    Dim Dwg As New PathDrawing
    Dim ArcId As ObjectId
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim Pln As New Polyline
      Pln.AddVertexAt(0, New Point2d(0, 0), 1, 0, 0)
      Pln.AddVertexAt(1, New Point2d(20, 0), 0, 0, 0)
      ArcId = CType(Tr.GetObject(Dwg.Doc.Database.CurrentSpaceId, OpenMode.ForWrite), BlockTableRecord).AppendEntity(Pln)
      Tr.Commit()
    End Using
    Assert.Contains("DS> Warning: Removes arc segments", Drawing.Feed(ArcId.Handle.ToString & vbLf & "5" & vbLf, AddressOf PathCmdUtils.Densify))
    Dim Pts As List(Of Point3d) = PointsOf(Dwg, ArcId)
    Assert.True(Pts.Count >= 7)
    Assert.All(Enumerable.Range(0, Pts.Count - 1), Sub(I) Assert.True(Pts(I).DistanceTo(Pts(I + 1)) <= 5.0001))
  End Sub

  ''' <summary>PFV: from corner (0,0) to corner (10,10) of the square the three corners on the way are fed to the command; a point off the figure is refused.</summary>
  <Fact>
  Public Sub FollowFeedsThePointsBetween()
    Dim Dwg As New PathDrawing
    Assert.Contains("DS> Could not find figure entry/exit points !!!", Drawing.Feed(Dwg.SqrId.Handle.ToString & vbLf & "0,0" & vbLf & "5,5" & vbLf, AddressOf PathCmdUtils.Follow))
    Assert.Matches("DS> Following \(.*\) Object \(3\) Total Points\.", Drawing.Feed(Dwg.SqrId.Handle.ToString & vbLf & "0,0" & vbLf & "10,10" & vbLf, AddressOf PathCmdUtils.Follow))
    ' The snap mode set before is put back.
    Dim Osm As Object = Bricscad.ApplicationServices.Application.GetSystemVariable("OSMODE")
    Bricscad.ApplicationServices.Application.SetSystemVariable("OSMODE", 33)
    Drawing.Feed(Dwg.SqrId.Handle.ToString & vbLf & "0,0" & vbLf & "10,10" & vbLf, AddressOf PathCmdUtils.Follow)
    Assert.Equal(33, CInt(Bricscad.ApplicationServices.Application.GetSystemVariable("OSMODE")))
    Bricscad.ApplicationServices.Application.SetSystemVariable("OSMODE", Osm)
  End Sub

  ''' <summary>PthPrjSur: a pick that is no surface is refused; from a line 10 high beside the surface a 100 % grade down is drawn to where it meets the surface, until Enter.</summary>
  <Fact>
  Public Sub ProjectDrawsGradesToTheSurface()
    Dim Dwg As New PathDrawing
    Dim SurId As ObjectId = MakeSurface(Dwg, Nothing, Nothing)
    Dim BasId As ObjectId
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      BasId = CType(Tr.GetObject(Dwg.Doc.Database.CurrentSpaceId, OpenMode.ForWrite), BlockTableRecord).AppendEntity(New Line(New Point3d(-5, 0, 10), New Point3d(-5, 10, 10)))
      Tr.Commit()
    End Using
    Dim Before As Integer = IdsOf(Of Polyline3d)(Dwg).Count
    Dim Out As String = Drawing.Feed(Dwg.LineId.Handle.ToString & vbLf & SurId.Handle.ToString & vbLf & BasId.Handle.ToString & vbLf & "100" & vbLf & "5,5" & vbLf & vbLf, AddressOf PathCmdUtils.Project)
    Assert.Contains("DS> Selection Error !", Out)
    Dim NewIds As List(Of ObjectId) = IdsOf(Of Polyline3d)(Dwg).Skip(Before).ToList
    Assert.Single(NewIds)
    Dim Pts As List(Of Point3d) = PointsOf(Dwg, NewIds(0))
    Assert.True(Pts(0).DistanceTo(New Point3d(-5, 5, 10)) < 0.000001)
    ' The end lies on the 100 % grade down from the start.
    Assert.Equal(10 - (Pts(1).X + 5), Pts(1).Z, 4)
    ' Point: the grade starts at the base point picked.
    Drawing.Feed(SurId.Handle.ToString & vbLf & "Point" & vbLf & "-5,5,10" & vbLf & "100" & vbLf & "5,5" & vbLf & vbLf, AddressOf PathCmdUtils.Project)
    Assert.Equal(Before + 2, IdsOf(Of Polyline3d)(Dwg).Count)
  End Sub

  ''' <summary>PthSegAdj: a circle is refused; picked near the end of its first span, the 3D polyline's second vertex is moved on that span's slope to twice its 3D length.</summary>
  <Fact>
  Public Sub SegmentStretchesThePickedEnd()
    Dim Dwg As New PathDrawing
    Dim Twice As String = (2 * Math.Sqrt(2504)).ToString(Globalization.CultureInfo.InvariantCulture)
    Dim Out As String = Drawing.Feed(Dwg.CircleId.Handle.ToString & vbLf & Dwg.Pl3Id.Handle.ToString & " 45,0,1.8" & vbLf & "Distance" & vbLf & Twice & vbLf, AddressOf PathCmdUtils.Segment)
    Assert.Contains("DS> Selection Error !", Out)
    Assert.Contains("DS> Current Segment (3D): 50.040", Out)
    Dim Pts As List(Of Point3d) = PointsOf(Dwg, Dwg.Pl3Id)
    Assert.True(Pts(1).DistanceTo(New Point3d(100, 0, 4)) < 0.0001, Pts(1).ToString)
  End Sub

  ''' <summary>PthVtxIns: a circle is refused; Picked puts the point after the vertex named, until Enter.</summary>
  <Fact>
  Public Sub InsertPutsThePickedPointAfterTheVertex()
    Dim Dwg As New PathDrawing
    Dim Out As String = Drawing.Feed(Dwg.CircleId.Handle.ToString & vbLf & Dwg.SqrId.Handle.ToString & vbLf & "Picked" & vbLf & "5,-2" & vbLf & "0,0" & vbLf & vbLf, AddressOf PathCmdUtils.Insert)
    Assert.Contains("DS> Selection Error !", Out)
    Assert.Equal({New Point3d(0, 0, 0), New Point3d(5, -2, 0), New Point3d(10, 0, 0), New Point3d(10, 10, 0), New Point3d(0, 10, 0)}, PointsOf(Dwg, Dwg.SqrId))
    ' A second pick on no vertex inserts nothing.
    Out = Drawing.Feed(Dwg.SqrId.Handle.ToString & vbLf & "Picked" & vbLf & "5,12" & vbLf & "3,3" & vbLf & vbLf, AddressOf PathCmdUtils.Insert)
    Assert.Contains("DS> Picked Point Is Not a Vertex !", Out)
    Assert.Equal(5, PointsOf(Dwg, Dwg.SqrId).Count)
  End Sub
End Class
