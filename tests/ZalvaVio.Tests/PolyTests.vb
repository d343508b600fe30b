Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports ZalvaVio

''' <summary>Polyline jobs (PolyCmdUtils), each run as AppCommands runs it.</summary>
Public Class PolyTests
  ''' <summary>The test drawing with an open square whose last vertex lies on the first, and a polyline (0,0)-(10,0)-(10,10).</summary>
  Private Class PolyDrawing
    Inherits Drawing
    Public RingId, OpnId As ObjectId
    Public Sub New()
      Using Tr As Transaction = Doc.Database.TransactionManager.StartTransaction
        Dim Ms As BlockTableRecord = Tr.GetObject(Doc.Database.CurrentSpaceId, OpenMode.ForWrite)
        RingId = Ms.AppendEntity(Pline({New Point2d(0, 0), New Point2d(10, 0), New Point2d(10, 10), New Point2d(0, 10), New Point2d(0, 0)}))
        OpnId = Ms.AppendEntity(Pline({New Point2d(0, 0), New Point2d(10, 0), New Point2d(10, 10)}))
        Tr.Commit()
      End Using
    End Sub
    Private Shared Function Pline(Pts As Point2d()) As Polyline
      Dim Pl As New Polyline
      For Each P As Point2d In Pts
        Pl.AddVertexAt(Pl.NumberOfVertices, P, 0, 0, 0)
      Next
      Return Pl
    End Function
  End Class

  ''' <summary>PlnClsChk: the square ending on its start is closed with four vertices; the other stays open.</summary>
  <Fact>
  Public Sub FixCloseClosesTheRing()
    Dim Dwg As New PolyDrawing
    Dim Out As String = Drawing.Feed(Dwg.RingId.Handle.ToString & " " & Dwg.OpnId.Handle.ToString & vbLf, AddressOf PolyCmdUtils.FixClose)
    Assert.Contains("DS> Polylines closed: 1", Out)
    Assert.True(Dwg.Open(Of Polyline)(Dwg.RingId).Closed)
    Assert.Equal(4, Dwg.Open(Of Polyline)(Dwg.RingId).NumberOfVertices)
    Assert.False(Dwg.Open(Of Polyline)(Dwg.OpnId).Closed)
  End Sub

  ''' <summary>PlnVtxDel: a wrong pick is refused; the vertex nearest the point is removed.</summary>
  <Fact>
  Public Sub VertexDeleteRemovesTheNearest()
    Dim Dwg As New PolyDrawing
    Dim Out As String = Drawing.Feed(Dwg.LineId.Handle.ToString & vbLf & Dwg.RingId.Handle.ToString & vbLf & "9,1" & vbLf, AddressOf PolyCmdUtils.VertexDelete)
    Assert.Contains("Select only POLYLINE,LWPOLYLINE objects !!!", Out)
    Dim Pl As Polyline = Dwg.Open(Of Polyline)(Dwg.RingId)
    Assert.Equal(4, Pl.NumberOfVertices)
    Assert.Equal(New Point2d(10, 10), Pl.GetPoint2dAt(1))
  End Sub

  ''' <summary>PlnVtxIns: the point goes into the segment nearest to it; on the 3D polyline (0,0,0)-(10,0,10) at the segment's elevation, 5; on a half circle (bulge 1) it makes two quarter arcs.</summary>
  <Fact>
  Public Sub VertexInsertSplitsTheNearestSegment()
    Dim Dwg As New PolyDrawing
    Drawing.Feed(Dwg.OpnId.Handle.ToString & vbLf & "11,5" & vbLf, AddressOf PolyCmdUtils.VertexInsert)
    Dim Pl As Polyline = Dwg.Open(Of Polyline)(Dwg.OpnId)
    Assert.Equal(4, Pl.NumberOfVertices)
    Assert.Equal(New Point2d(11, 5), Pl.GetPoint2dAt(2))
    Dim Pl3Id As ObjectId = Drawing.Add(Dwg, New Polyline3d(Poly3dType.SimplePoly, New Point3dCollection({Point3d.Origin, New Point3d(10, 0, 10)}), False))
    Drawing.Feed(Pl3Id.Handle.ToString & vbLf & "5,0" & vbLf, AddressOf PolyCmdUtils.VertexInsert)
    Dim ArcPl As New Polyline
    ArcPl.AddVertexAt(0, Point2d.Origin, 1, 0, 0) : ArcPl.AddVertexAt(1, New Point2d(10, 0), 0, 0, 0)
    Dim ArcId As ObjectId = Drawing.Add(Dwg, ArcPl)
    Drawing.Feed(ArcId.Handle.ToString & vbLf & "5,-5" & vbLf, AddressOf PolyCmdUtils.VertexInsert)
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Assert.Equal(New Point3d(5, 0, 5), CType(Tr.GetObject(Pl3Id, OpenMode.ForRead), Polyline3d).GetPointAtParameter(1))
    End Using
    Pl = Dwg.Open(Of Polyline)(ArcId)
    Assert.Equal({0.414213562, 0.414213562}, {Pl.GetBulgeAt(0), Pl.GetBulgeAt(1)}.Select(Function(B) Math.Round(B, 9)))
  End Sub

  ''' <summary>PlnVtxDel refuses a polyline of two vertices.</summary>
  <Fact>
  Public Sub VertexDeleteKeepsTwoVertices()
    Dim Dwg As New PolyDrawing
    Drawing.Feed(Dwg.OpnId.Handle.ToString & vbLf & "10,10" & vbLf, AddressOf PolyCmdUtils.VertexDelete)
    Dim Out As String = Drawing.Feed(Dwg.OpnId.Handle.ToString & vbLf & "10,10" & vbLf, AddressOf PolyCmdUtils.VertexDelete)
    Assert.Contains("DS> Polyline has only two vertices", Out)
    Assert.Equal(2, Dwg.Open(Of Polyline)(Dwg.OpnId).NumberOfVertices)
  End Sub
End Class

''' <summary>PlnVtxEdt, whose dialog (PolyVtxEditDia) is answered while it shows.</summary>
Public Class PolyVtxEdtTests

  ''' <summary>The vertex picked near (9,1) is moved to easting 12, northing 3; a text in a box gives its message.</summary>
  <Fact>
  Public Sub VertexEditMovesTheVertex()
    Dim Dwg As New Drawing
    Dim PlId As ObjectId
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim Ms As BlockTableRecord = Tr.GetObject(Dwg.Doc.Database.CurrentSpaceId, OpenMode.ForWrite)
      Dim Pl As New Polyline
      For Each P As Point2d In {New Point2d(0, 0), New Point2d(10, 0), New Point2d(10, 10)}
        Pl.AddVertexAt(Pl.NumberOfVertices, P, 0, 0, 0)
      Next
      PlId = Ms.AppendEntity(Pl)
      Tr.Commit()
    End Using
    Dim Answer = Sub(Nor As String, Eas As String) Drawing.WithDialog(Sub() Drawing.Feed(PlId.Handle.ToString & vbLf & "9,1" & vbLf, AddressOf PolyCmdUtils.VertexEdit),
      Sub(Dlg)
        Dlg.Controls.Find("VtxNor", True).First.Text = Nor
        Dlg.Controls.Find("VtxEas", True).First.Text = Eas
        CType(Dlg.Controls.Find("Accept", True).First, System.Windows.Forms.Button).PerformClick()
      End Sub)
    Dim Out As String = Nothing
    Drawing.WithDialog(Sub() Out = Drawing.Feed(PlId.Handle.ToString & vbLf & "9,1" & vbLf, AddressOf PolyCmdUtils.VertexEdit),
      Sub(Dlg)
        Dlg.Controls.Find("VtxNor", True).First.Text = "abc"
        CType(Dlg.Controls.Find("Accept", True).First, System.Windows.Forms.Button).PerformClick()
      End Sub)
    Assert.Contains("DS> Coordinates must be numbers", Out)
    Answer("3", "12")
    Assert.Equal(New Point2d(12, 3), Dwg.Open(Of Polyline)(PlId).GetPoint2dAt(1))
  End Sub
End Class

''' <summary>PlnEdtElv's dialog, its buttons clicked.</summary>
Public Class PolyEditElevTests
  ''' <summary>OK before a pick gives its message; the 3D polyline picked gets the elevation typed for its second vertex.</summary>
  <Fact>
  Public Sub EditElevationsWritesTheGrid()
    Dim Dwg As New Drawing
    Dim PlId As ObjectId
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim Ms As BlockTableRecord = Tr.GetObject(Dwg.Doc.Database.CurrentSpaceId, OpenMode.ForWrite)
      Dim Pl3 As New Polyline3d
      PlId = Ms.AppendEntity(Pl3)
      For Each P As Point3d In {New Point3d(0, 0, 1), New Point3d(5, 0, 2), New Point3d(5, 5, 3)}
        Pl3.AppendVertex(New PolylineVertex3d(P))
      Next
      Tr.Commit()
    End Using
    Using Frm As New PolyEditElev
      Frm.Show()
      Dim Btn = Function(Nam As String) CType(Frm.Controls.Find(Nam, True).First, System.Windows.Forms.Button)
      Assert.Contains("DS> No polyline selected", Drawing.Feed("", Sub() Btn("Accept").PerformClick()))
      Drawing.Feed(PlId.Handle.ToString & vbLf, Sub() Btn("SelPol").PerformClick())
      Dim Grd = CType(Frm.Controls.Find("ResGrd", True).First, System.Windows.Forms.DataGridView)
      Assert.Equal(3, Grd.Rows.Count)
      Grd(1, 1).Value = "7.5"
      Btn("Accept").PerformClick()
    End Using
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim Zs = CType(Tr.GetObject(PlId, OpenMode.ForRead), Polyline3d).Cast(Of ObjectId).Select(Function(V) CType(Tr.GetObject(V, OpenMode.ForRead), PolylineVertex3d).Position.Z).ToList
      Assert.Equal({1.0, 7.5, 3.0}, Zs)
    End Using
  End Sub
End Class

''' <summary>SurFacCon on 3D faces.</summary>
Public Class FaceContourTests
  ''' <summary>Two faces rising 0 to 3 along X give lines at 1 and 2 on each (the line and circle are filtered out); no answer gives nothing.</summary>
  <Fact>
  Public Sub FaceContoursCrossTheFaces()
    Dim Dwg As New Drawing
    Dim Ids As New List(Of ObjectId)
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim Ms As BlockTableRecord = Tr.GetObject(Dwg.Doc.Database.CurrentSpaceId, OpenMode.ForWrite)
      For Each Crn As Point3d() In {({New Point3d(0, 0, 0), New Point3d(3, 0, 3), New Point3d(3, 3, 3), New Point3d(0, 3, 0)}), ({New Point3d(0, 3, 0), New Point3d(3, 3, 3), New Point3d(3, 6, 3), New Point3d(3, 6, 3)})}
        Dim Fac As New Face
        For I As Short = 0 To 3
          Fac.SetVertexAt(I, Crn(I))
        Next
        Ids.Add(Ms.AppendEntity(Fac))
      Next
      Tr.Commit()
    End Using
    Dim Sel As String = String.Join(" ", Ids.Concat({Dwg.LineId, Dwg.CircleId}).Select(Function(I) I.Handle.ToString))
    Dim Out As String = Drawing.Feed(Sel & vbLf & "1" & vbLf, AddressOf FacCmdUtils.FaceCmds)
    ' The square gives two triangles with a line at 1 and at 2 each, the triangle one at each.
    Assert.Contains("DS> Contour lines drawn: 6", Out)
  End Sub
End Class

''' <summary>Polyline jobs that make 3D polylines.</summary>
Public Class Poly3dTests
  ''' <summary>The drawing with the polyline (0,0)-(10,0)-(10,10) and nodes at its last two vertices, elevations 5 and 7.</summary>
  Private Class NodeDrawing
    Inherits Drawing
    Public PlId, NodIds(1) As ObjectId
    Public Sub New()
      Using Tr As Transaction = Doc.Database.TransactionManager.StartTransaction
        Dim Ms As BlockTableRecord = Tr.GetObject(Doc.Database.CurrentSpaceId, OpenMode.ForWrite)
        Dim Pl As New Polyline
        For Each P As Point2d In {New Point2d(0, 0), New Point2d(10, 0), New Point2d(10, 10)}
          Pl.AddVertexAt(Pl.NumberOfVertices, P, 0, 0, 0)
        Next
        PlId = Ms.AppendEntity(Pl)
        NodIds(0) = Ms.AppendEntity(New DBPoint(New Point3d(10, 0, 5)))
        NodIds(1) = Ms.AppendEntity(New DBPoint(New Point3d(10, 10, 7)))
        Tr.Commit()
      End Using
    End Sub
    ''' <summary>The vertices of the 3D polylines in the drawing.</summary>
    Public Function Poly3dPoints() As List(Of List(Of Point3d))
      Using Tr As Transaction = Doc.Database.TransactionManager.StartTransaction
        Dim Ms As BlockTableRecord = Tr.GetObject(Doc.Database.CurrentSpaceId, OpenMode.ForRead)
        Return Ms.Cast(Of ObjectId).Select(Function(I) Tr.GetObject(I, OpenMode.ForRead)).OfType(Of Polyline3d).Select(Function(P) P.Cast(Of ObjectId).Select(Function(V) CType(Tr.GetObject(V, OpenMode.ForRead), PolylineVertex3d).Position).ToList).ToList
      End Using
    End Function
  End Class

  ''' <summary>PlnOfs3dp: a zero distance is refused; 2 to the right of the first side gives (0,-2)-(12,-2)-(12,10).</summary>
  <Fact>
  Public Sub Offset3dMitresTheCorner()
    Dim Dwg As New NodeDrawing
    Assert.Contains("DS> Offset distance must be positive", Drawing.Feed(Dwg.PlId.Handle.ToString & vbLf & "0" & vbLf, AddressOf PolyCmdUtils.Offset3d))
    Drawing.Feed(Dwg.PlId.Handle.ToString & vbLf & "2" & vbLf & "5,-3" & vbLf, AddressOf PolyCmdUtils.Offset3d)
    Dim Pts As List(Of Point3d) = Dwg.Poly3dPoints.Single
    Assert.Equal({New Point3d(0, -2, 0), New Point3d(12, -2, 0), New Point3d(12, 10, 0)}, Pts.Select(Function(P) New Point3d(Math.Round(P.X, 6), Math.Round(P.Y, 6), P.Z)))
  End Sub

  ''' <summary>PlnDrwMid: one pair is too few; two pairs give a 3D polyline through their midpoints.</summary>
  <Fact>
  Public Sub DrawMidwayJoinsTheMidpoints()
    Dim Dwg As New NodeDrawing
    Assert.Contains("DS> Two pairs of points at least are needed", Drawing.Feed("0,0,0" & vbLf & "0,4,2" & vbLf & vbLf, AddressOf PolyCmdUtils.DrawMidway))
    Drawing.Feed("0,0,0" & vbLf & "0,4,2" & vbLf & "10,0,4" & vbLf & "10,4,4" & vbLf & vbLf, AddressOf PolyCmdUtils.DrawMidway)
    Assert.Equal({New Point3d(0, 2, 1), New Point3d(10, 2, 4)}, Dwg.Poly3dPoints.Single)
  End Sub

  ''' <summary>PlnCnvInt: contours at 2 (x=5, a line) and 4 (x=10, crossing the second side's start) give vertices; the ends take the nearest crossing, (10,10) stays at 4.</summary>
  <Fact>
  Public Sub ConvertByIntersectionsInterpolates()
    Dim Dwg As New NodeDrawing
    Dim ConIds As New List(Of ObjectId), FarId As ObjectId
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim Ms As BlockTableRecord = Tr.GetObject(Dwg.Doc.Database.CurrentSpaceId, OpenMode.ForWrite)
      ConIds.Add(Ms.AppendEntity(New Line(New Point3d(5, -5, 2), New Point3d(5, 5, 2))))
      ConIds.Add(Ms.AppendEntity(New Line(New Point3d(8, 2, 4), New Point3d(12, 2, 4))))
      FarId = Ms.AppendEntity(New Line(New Point3d(20, 20, 1), New Point3d(30, 20, 1)))
      Tr.Commit()
    End Using
    Assert.Contains("DS> Polyline crosses no contour", Drawing.Feed(Dwg.PlId.Handle.ToString & vbLf & Dwg.CircleId.Handle.ToString & " " & FarId.Handle.ToString & vbLf, AddressOf PolyCmdUtils.ConvTo3dByIsect))
    Drawing.Feed(Dwg.PlId.Handle.ToString & vbLf & String.Join(" ", ConIds.Select(Function(I) I.Handle.ToString)) & vbLf, AddressOf PolyCmdUtils.ConvTo3dByIsect)
    Assert.Equal({New Point3d(0, 0, 2), New Point3d(5, 0, 2), New Point3d(10, 0, 2 + 2 * 5 / 7.0), New Point3d(10, 2, 4), New Point3d(10, 10, 4)}, Dwg.Poly3dPoints.Single)
  End Sub

  ''' <summary>PlnCnvNod: nodes alone give the message; with the polyline it becomes a 3D one at 0, 5 and 7.</summary>
  <Fact>
  Public Sub ConvertByNodesTakesTheirElevations()
    Dim Dwg As New NodeDrawing
    Dim Nods As String = Dwg.NodIds(0).Handle.ToString & " " & Dwg.NodIds(1).Handle.ToString
    Assert.Contains("DS> Select polylines and the nodes on them", Drawing.Feed(Nods & vbLf, AddressOf PolyCmdUtils.ConvTo3dByNodes))
    Dim Out As String = Drawing.Feed(Dwg.PlId.Handle.ToString & " " & Dwg.LineId.Handle.ToString & " " & Nods & vbLf, AddressOf PolyCmdUtils.ConvTo3dByNodes)
    Assert.Contains("DS> Polylines converted: 1", Out)
    Assert.Equal({0.0, 5.0, 7.0}, Dwg.Poly3dPoints.Single.Select(Function(P) P.Z))
    Assert.True(Dwg.PlId.IsErased)
  End Sub
End Class

''' <summary>Polyline jobs that draw on and round 2D polylines.</summary>
Public Class PolyDrawTests
  Private Shared Function Square(Dwg As Drawing, Closed As Boolean) As ObjectId
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim Ms As BlockTableRecord = Tr.GetObject(Dwg.Doc.Database.CurrentSpaceId, OpenMode.ForWrite)
      Dim Pl As New Polyline
      For Each P As Point2d In {New Point2d(0, 0), New Point2d(10, 0), New Point2d(10, 10), New Point2d(0, 10)}
        Pl.AddVertexAt(Pl.NumberOfVertices, P, 0, 0, 0)
      Next
      Pl.Closed = Closed
      Square = Ms.AppendEntity(Pl)
      Tr.Commit()
    End Using
  End Function

  ''' <summary>PlnDrwCon: picked near its start, the open polyline gets the two points given before it; a closed one is refused.</summary>
  <Fact>
  Public Sub DrawContinueAddsAtTheNearEnd()
    Dim Dwg As New Drawing
    Dim OpnId As ObjectId = Square(Dwg, False), ClsId As ObjectId = Square(Dwg, True)
    Assert.Contains("DS> Polyline is closed", Drawing.Feed(ClsId.Handle.ToString & vbLf, AddressOf PolyCmdUtils.DrawContinue))
    Drawing.Feed(OpnId.Handle.ToString & " 1,0" & vbLf & "-5,0" & vbLf & "-5,5" & vbLf & vbLf, AddressOf PolyCmdUtils.DrawContinue)
    Dim Pl As Polyline = Dwg.Open(Of Polyline)(OpnId)
    Assert.Equal(6, Pl.NumberOfVertices)
    Assert.Equal(New Point2d(-5, 5), Pl.GetPoint2dAt(0))
    Assert.Equal(New Point2d(0, 0), Pl.GetPoint2dAt(2))
  End Sub

  ''' <summary>PlnProWid: a negative width is refused; the open square (30 long) tapers 0 to 3, a width of 1 at its second vertex.</summary>
  <Fact>
  Public Sub ProportionalTapersTheWidth()
    Dim Dwg As New Drawing
    Dim OpnId As ObjectId = Square(Dwg, False)
    Assert.Contains("DS> Widths cannot be negative", Drawing.Feed(OpnId.Handle.ToString & vbLf & "-1" & vbLf & "3" & vbLf, AddressOf PolyCmdUtils.Proportional))
    Drawing.Feed(OpnId.Handle.ToString & " " & Dwg.LineId.Handle.ToString & vbLf & "0" & vbLf & "3" & vbLf, AddressOf PolyCmdUtils.Proportional)
    Dim Pl As Polyline = Dwg.Open(Of Polyline)(OpnId)
    Assert.Equal(0, Pl.GetStartWidthAt(0))
    Assert.Equal(1, Pl.GetEndWidthAt(0), 9)
    Assert.Equal(3, Pl.GetEndWidthAt(2), 9)
  End Sub

  ''' <summary>PlnFilMul: the closed square with radius 2 gets four quarter arcs (bulge tan 22.5 deg, turning left), its width of 0.5 (PlnProWid) kept; a radius of 6 is too big for sides of 10.</summary>
  <Fact>
  Public Sub FilletRoundsEveryCorner()
    Dim Dwg As New Drawing
    Dim ClsId As ObjectId = Square(Dwg, True), OpnId As ObjectId = Square(Dwg, False)
    Drawing.Feed(ClsId.Handle.ToString & vbLf & "0.5" & vbLf & "0.5" & vbLf, AddressOf PolyCmdUtils.Proportional)
    Assert.Contains("DS> Corners filleted: 0", Drawing.Feed(ClsId.Handle.ToString & vbLf & "6" & vbLf, AddressOf PolyCmdUtils.Fillet))
    Dim Out As String = Drawing.Feed(ClsId.Handle.ToString & " " & OpnId.Handle.ToString & vbLf & "2" & vbLf, AddressOf PolyCmdUtils.Fillet)
    Assert.Contains("DS> Corners filleted: 6", Out)
    Dim Pl As Polyline = Dwg.Open(Of Polyline)(ClsId)
    Assert.Equal(8, Pl.NumberOfVertices)
    Assert.Equal(2, Pl.GetPoint2dAt(0).Y, 9)
    Assert.Equal(2, Pl.GetPoint2dAt(1).X, 9)
    Assert.Equal(Math.Tan(Math.PI / 8), Pl.GetBulgeAt(0), 9)
    Assert.Equal(0, Pl.GetBulgeAt(1))
    Assert.All(Enumerable.Range(0, 8), Sub(I) Assert.Equal({0.5, 0.5}, {Pl.GetStartWidthAt(I), Pl.GetEndWidthAt(I)}))
  End Sub
End Class
