Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports ZalvaVio

''' <summary>PlnEdtDia's dialog (PolyEditor), its toolbar buttons clicked.</summary>
Public Class PlnEdtTests
  ''' <summary>The polyline picked fills the grid; a vertex edited there and saved moves in the drawing.</summary>
  <Fact>
  Public Sub EditorSavesTheEditedVertex()
    Dim Dwg As New Drawing
    Dim PlId As ObjectId
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim Pl As New Polyline
      For Each P As Point2d In {New Point2d(0, 0), New Point2d(10, 0), New Point2d(10, 10)}
        ' Appending at NumberOfVertices keeps the points in order, and the zero bulge and widths
        ' give straight, thin segments.
        Pl.AddVertexAt(Pl.NumberOfVertices, P, 0, 0, 0)
      Next
      PlId = CType(Tr.GetObject(Dwg.Doc.Database.CurrentSpaceId, OpenMode.ForWrite), BlockTableRecord).AppendEntity(Pl)
      Tr.Commit()
    End Using
    Using Frm As New PolyEditor
      Frm.Show()
      Dim Btn = Function(Nam As String) CType(Frm.Controls.Find("TopBar", True).First, System.Windows.Forms.ToolStrip).Items(Nam)
      ' The load click prompts for a pick, which is answered with the polyline's handle followed
      ' by a line feed.
      Drawing.Feed(PlId.Handle.ToString & vbLf, Sub() Btn("PlnLod").PerformClick())
      Dim Grd = CType(Frm.Controls.Find("PrcGrd", True).First, System.Windows.Forms.DataGridView)
      ' Three vertices give four rows, the last being the grid's blank row for new entries.
      Assert.Equal(4, Grd.RowCount)
      ' Row 1 is the vertex at (10,0); setting its VtxVer column to 4 should move it to (10,4).
      Grd("VtxVer", 1).Value = 4.0
      Drawing.Feed("", Sub() Btn("PlnSav").PerformClick())
    End Using
    ' The drawing is read after the form is disposed, so only a saved edit can pass.
    Assert.Equal(New Point2d(10, 4), Dwg.Open(Of Polyline)(PlId).GetPoint2dAt(1))
  End Sub

  ''' <summary>New 3D Polyline: the rows' vertices, each at its own elevation, are saved as a 3D polyline.</summary>
  <Fact>
  Public Sub EditorSavesANew3DPolyline()
    Dim Dwg As New Drawing
    Dim Pts As Point3d() = {New Point3d(0, 0, 0), New Point3d(10, 0, 5), New Point3d(10, 10, 12)}
    Using Frm As New PolyEditor
      Frm.Show()
      Dim Btn = Function(Nam As String) CType(Frm.Controls.Find("TopBar", True).First, System.Windows.Forms.ToolStrip).Items(Nam)
      CType(Btn("TbrNew"), System.Windows.Forms.ToolStripDropDownItem).DropDownItems("New3DP").PerformClick()
      Dim Grd = CType(Frm.Controls.Find("PrcGrd", True).First, System.Windows.Forms.DataGridView)
      For Each P As Point3d In Pts
        ' Rows.Add puts the row above the blank entry row, so the new row sits at RowCount - 2.
        Grd.Rows.Add()
        Grd("VtxHor", Grd.RowCount - 2).Value = P.X : Grd("VtxVer", Grd.RowCount - 2).Value = P.Y : Grd("VtxElv", Grd.RowCount - 2).Value = P.Z
      Next
      Drawing.Feed("", Sub() Btn("PlnSav").PerformClick())
    End Using
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      ' Single fails unless the save made exactly one 3D polyline in the current space.
      Dim Pl3 As Polyline3d = CType(Tr.GetObject(Dwg.Doc.Database.CurrentSpaceId, OpenMode.ForRead), BlockTableRecord).Cast(Of ObjectId).Select(Function(I) Tr.GetObject(I, OpenMode.ForRead)).OfType(Of Polyline3d).Single
      ' The vertices are compared in order, so both their sequence and each elevation must survive
      ' the save.
      Assert.Equal(Pts, Pl3.Cast(Of ObjectId).Select(Function(V) CType(Tr.GetObject(V, OpenMode.ForRead), PolylineVertex3d).Position).ToArray)
    End Using
  End Sub
End Class
