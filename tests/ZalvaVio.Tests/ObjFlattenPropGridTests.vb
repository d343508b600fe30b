Imports System.Reflection
Imports System.Windows.Forms
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports ZalvaVio

''' <summary>ObjModFlt (ObjCmdUtils.Flatten) and ObjPrpGrd (the property grid dialog), as AppCommands runs them.</summary>
Public Class ObjFlattenPropGridTests
  Private Shared Function Ctl(Of T)(Frm As Object, Name As String) As T
    Return CType(Frm.GetType.GetProperty(Name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(Frm), T)
  End Function

  ''' <summary>ObjModFlt: with the UCS check, the tilted circle leaves the set; the rest (a dimension and a mesh too) go to elevation 3. The check only reads, so a line on a locked layer passes it and is flattened.</summary>
  <Fact>
  Public Sub FlattenSetsElevationAndDropsTiltedObjects()
    Dim Dwg As New Drawing
    Dim TltId As ObjectId = Drawing.Add(Dwg, New Circle(New Point3d(0, 20, 7), Vector3d.XAxis, 1))
    Dim DimId As ObjectId = Drawing.Add(Dwg, New RotatedDimension With {.XLine1Point = New Point3d(0, 0, 2), .XLine2Point = New Point3d(5, 0, 2), .DimLinePoint = New Point3d(0, 2, 2)})
    Dim Msh As New SubDMesh
    Msh.SetSubDMesh(New Point3dCollection({New Point3d(0, 0, 1), New Point3d(1, 0, 2), New Point3d(0, 1, 4)}), New Int32Collection From {3, 0, 1, 2}, 0)
    Dim MshId As ObjectId = Drawing.Add(Dwg, Msh)
    Dim Hnd As String = String.Join(" ", {Dwg.HandleList, TltId.Handle.ToString, DimId.Handle.ToString, MshId.Handle.ToString})
    Dim Out As String = Drawing.Feed(Hnd & vbLf & "Yes" & vbLf & "3" & vbLf, AddressOf ObjCmdUtils.Flatten)
    Assert.Contains("Total of (1) Objects Removed", Out)
    Dim Lin As Line = Dwg.Open(Of Line)(Dwg.LineId)
    Assert.Equal(3.0, Lin.StartPoint.Z) : Assert.Equal(3.0, Lin.EndPoint.Z)
    Assert.Equal(3.0, Dwg.Open(Of Circle)(Dwg.CircleId).Center.Z)
    Assert.Equal(3.0, Dwg.Open(Of DBText)(Dwg.TextId).Position.Z)
    Assert.Equal(7.0, Dwg.Open(Of Circle)(TltId).Center.Z)
    Dim Rdm As RotatedDimension = Dwg.Open(Of RotatedDimension)(DimId)
    Assert.Equal(3.0, Rdm.XLine2Point.Z) : Assert.Equal(3.0, Rdm.Elevation)
    Assert.All(Dwg.Open(Of SubDMesh)(MshId).Vertices.Cast(Of Point3d), Sub(P) Assert.Equal(3.0, P.Z))
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      CType(Tr.GetObject(Dwg.Doc.Database.LayerTableId, OpenMode.ForWrite), LayerTable).Add(New LayerTableRecord With {.Name = "LCK", .IsLocked = True})
      CType(Tr.GetObject(Dwg.LineId, OpenMode.ForWrite), Entity).Layer = "LCK"
      Tr.Commit()
    End Using
    Drawing.Feed(Dwg.HandleList & vbLf & "Yes" & vbLf & "5" & vbLf, AddressOf ObjCmdUtils.Flatten)
    Assert.Equal(5.0, Dwg.Open(Of Line)(Dwg.LineId).EndPoint.Z)
  End Sub

  ''' <summary>ObjPrpGrd: the picked objects' properties fill one table per class; Zoom opens the current row's object and waits for Enter; an edited cell reaches the entity on Accept.</summary>
  <Fact>
  Public Sub PropertyGridListsAndAppliesProperties()
    Dim Dwg As New Drawing
    Using Frm As New ObjPropGrid
      Frm.Show()
      Drawing.Feed(Dwg.HandleList & vbLf, Sub() Ctl(Of ToolStripButton)(Frm, "ObjSel").PerformClick())
      Dim TblLst As ToolStripComboBox = Ctl(Of ToolStripComboBox)(Frm, "TblLst")
      Assert.Equal({"AcDbCircle", "AcDbLine", "AcDbText"}, TblLst.Items.Cast(Of String).OrderBy(Function(S) S))
      TblLst.SelectedItem = "AcDbLine"
      Dim Grd As DataGridView = Ctl(Of DataGridView)(Frm, "WrkGrd")
      Assert.Equal(Dwg.LineId.Handle.ToString, Grd.Item("Handle", 0).Value)
      Assert.Equal(Math.Sqrt(125), CDbl(Grd.Item("Length", 0).Value), 6)
      Grd.CurrentCell = Grd.Item("Handle", 0)
      Assert.Contains("Press ENTER to continue", Drawing.Feed(vbLf, Sub() Ctl(Of ToolStripButton)(Frm, "TbrZom").PerformClick()))
      Grd.CurrentCell = Grd.Item("StartPoint.Y", 0)
      Grd.CurrentCell.Value = 4.0
      Dim Out As String = Drawing.Feed("", Sub() Ctl(Of ToolStripButton)(Frm, "Accept").PerformClick())
      Assert.Contains("(3) Valid Handles (1) Changes", Out)
    End Using
    Assert.Equal(4.0, Dwg.Open(Of Line)(Dwg.LineId).StartPoint.Y)
  End Sub
End Class
