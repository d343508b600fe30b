Imports System.Reflection
Imports System.Data
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports ZalvaVio

Public Class ObjTests
  Private Shared Function LayerOf(Dwg As Drawing, Id As ObjectId) As String
    Return Dwg.Open(Of Entity)(Id).Layer
  End Function

  ''' <summary>ObjLayTyp: each object goes onto a layer named after its DXF class.</summary>
  <Fact>
  Public Sub LayerByTypeMovesEachObjectToItsClassLayer()
    Dim Dwg As New Drawing
    Drawing.Feed(Dwg.HandleList & vbLf, AddressOf ObjCmdUtils.LayerByType)
    Assert.Equal("LINE", LayerOf(Dwg, Dwg.LineId))
    Assert.Equal("CIRCLE", LayerOf(Dwg, Dwg.CircleId))
    Assert.Equal("TEXT", LayerOf(Dwg, Dwg.TextId))
  End Sub

  ''' <summary>ObjLayCol: objects go onto prefix + colour index layers and turn ByLayer; a bad prefix is refused; a ByLayer object stays.</summary>
  <Fact>
  Public Sub LayerByColorMakesPrefixedColourLayers()
    Dim Dwg As New Drawing
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      CType(Tr.GetObject(Dwg.LineId, OpenMode.ForWrite), Entity).ColorIndex = 1
      CType(Tr.GetObject(Dwg.CircleId, OpenMode.ForWrite), Entity).ColorIndex = 32
      Tr.Commit()
    End Using
    Dim Out As String = Drawing.Feed(Dwg.HandleList & vbLf & "A*" & vbLf, AddressOf ObjCmdUtils.LayerByColor)
    Assert.Contains("Invalid Character in Specified Prefix", Out)
    Assert.Equal("0", LayerOf(Dwg, Dwg.LineId))
    Drawing.Feed(Dwg.HandleList & vbLf & "P-" & vbLf, AddressOf ObjCmdUtils.LayerByColor)
    Assert.Equal("P-001", LayerOf(Dwg, Dwg.LineId))
    Assert.Equal("P-032", LayerOf(Dwg, Dwg.CircleId))
    Assert.Equal(256, Dwg.Open(Of Entity)(Dwg.LineId).ColorIndex)
    Assert.Equal("0", LayerOf(Dwg, Dwg.TextId))
  End Sub
End Class

Public Class ObjSelectTests
  Private Shared Function Picked(Dwg As Drawing) As ObjectId()
    Dim Res = Dwg.Doc.Editor.SelectImplied
    Return If(Res.Value Is Nothing, New ObjectId() {}, Res.Value.GetObjectIds)
  End Function

  ''' <summary>ObjSelAre: only closed curves with an area in range are picked; open ones never.</summary>
  <Fact>
  Public Sub SelectByAreaPicksClosedCurvesInRange()
    Dim Dwg As New Drawing
    Dim Out As String = Drawing.Feed(Dwg.HandleList & vbLf & "10" & vbLf & "13" & vbLf, AddressOf ObjCmdUtils.SelectByArea)
    Assert.Contains("Total of (1) Objects Selected", Out)
    Assert.Equal({Dwg.CircleId}, Picked(Dwg))
  End Sub

  ''' <summary>ObjSelElv: the whole Z range must lie inside the bounds.</summary>
  <Fact>
  Public Sub SelectByElevNeedsWholeRangeInside()
    Dim Dwg As New Drawing
    Drawing.Feed(Dwg.HandleList & vbLf & "0" & vbLf & "1" & vbLf, AddressOf ObjCmdUtils.SelectByElev)
    Assert.DoesNotContain(Dwg.LineId, Picked(Dwg))
    Assert.Contains(Dwg.CircleId, Picked(Dwg))
  End Sub

  ''' <summary>ObjSelNon: an object whose normal is not +Z is picked; none such gives the message.</summary>
  <Fact>
  Public Sub SelectNonPicksTiltedObjects()
    Dim Dwg As New Drawing
    Assert.Contains("No Qualifying Objects Found", Drawing.Feed("", AddressOf ObjCmdUtils.SelectNon))
    Dim TiltId As ObjectId
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim Ms As BlockTableRecord = Tr.GetObject(Dwg.Doc.Database.CurrentSpaceId, OpenMode.ForWrite)
      TiltId = Ms.AppendEntity(New Circle(New Point3d(0, 0, 0), Vector3d.XAxis, 1))
      Tr.Commit()
    End Using
    Assert.Contains("Total of (1) Objects Selected", Drawing.Feed("", AddressOf ObjCmdUtils.SelectNon))
    Assert.Equal({TiltId}, Picked(Dwg))
  End Sub

  ''' <summary>ObjSetCur: the current layer goes onto the objects; those on a locked layer are counted instead.</summary>
  <Fact>
  Public Sub SetCurrentSkipsLockedLayers()
    Dim Dwg As New Drawing
    Dim Db As Database = Dwg.Doc.Database
    Using Tr As Transaction = Db.TransactionManager.StartTransaction
      Dim Lt As LayerTable = Tr.GetObject(Db.LayerTableId, OpenMode.ForWrite)
      Dim Cur As New LayerTableRecord With {.Name = "CUR"}
      Db.Clayer = Lt.Add(Cur)
      Dim Lck As New LayerTableRecord With {.Name = "LCK", .IsLocked = True}
      Lt.Add(Lck)
      CType(Tr.GetObject(Dwg.TextId, OpenMode.ForWrite), Entity).Layer = "LCK"
      Tr.Commit()
    End Using
    Dim Out As String = Drawing.Feed(Dwg.HandleList & vbLf, AddressOf ObjCmdUtils.SetCurrent)
    Assert.Contains("Total of (1) Locked Objects Ignored", Out)
    Assert.Equal("CUR", Dwg.Open(Of Entity)(Dwg.LineId).Layer)
    Assert.Equal("LCK", Dwg.Open(Of Entity)(Dwg.TextId).Layer)
  End Sub

  ''' <summary>ObjXdaStr: every application's extended data leaves the selected objects.</summary>
  <Fact>
  Public Sub XDataStripRemovesAllApps()
    Dim Dwg As New Drawing
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      CType(Tr.GetObject(Dwg.LineId, OpenMode.ForWrite), Entity).XData = New ResultBuffer(New TypedValue(DxfCode.ExtendedDataRegAppName, "ACAD"), New TypedValue(DxfCode.ExtendedDataAsciiString, "x"))
      Tr.Commit()
    End Using
    Drawing.Feed(Dwg.HandleList & vbLf, AddressOf ObjCmdUtils.XDataStrip)
    Assert.Null(Dwg.Open(Of Entity)(Dwg.LineId).XData)
  End Sub
End Class

Public Class ObjTransformTests
  Private Shared Sub Near(Expected As Point3d, Actual As Point3d)
    Assert.True(Expected.DistanceTo(Actual) < 0.000001, "expected " & Expected.ToString & " got " & Actual.ToString)
  End Sub

  ''' <summary>ObjSclUni: feet to inches scales by 12 about the base point; equal units stop with the message.</summary>
  <Fact>
  Public Sub ScaleUnitsScalesByUnitFactor()
    Dim Dwg As New Drawing
    Assert.Contains("Resulting Scale Factor is 1.0, Aborting", Drawing.Feed("4" & vbLf & "4" & vbLf, AddressOf ObjCmdUtils.ScaleUnits))
    Drawing.Feed("2" & vbLf & "1" & vbLf & Dwg.HandleList & vbLf & "0,0,0" & vbLf, AddressOf ObjCmdUtils.ScaleUnits)
    Near(New Point3d(120, 0, 60), Dwg.Open(Of Line)(Dwg.LineId).EndPoint)
    Assert.Equal(24.0, Dwg.Open(Of Circle)(Dwg.CircleId).Radius, 6)
  End Sub

  ''' <summary>ObjRotCtr: each object turns about the centre of its own extents; a zero angle does nothing.</summary>
  <Fact>
  Public Sub RotateMiddleTurnsAboutOwnCentre()
    Dim Dwg As New Drawing
    Assert.Contains("Zero Rotation Angle", Drawing.Feed(Dwg.HandleList & vbLf & "0" & vbLf, AddressOf ObjCmdUtils.RotateMiddle))
    Drawing.Feed(Dwg.HandleList & vbLf & "90" & vbLf, AddressOf ObjCmdUtils.RotateMiddle)
    Dim Ln As Line = Dwg.Open(Of Line)(Dwg.LineId)
    Near(New Point3d(5, -5, 0), Ln.StartPoint)
    Near(New Point3d(5, 5, 5), Ln.EndPoint)
    Near(New Point3d(10, 10, 0), Dwg.Open(Of Circle)(Dwg.CircleId).Center)
  End Sub

  ''' <summary>ObjSclCtr: each object scales about the centre of its own extents; a factor of one does nothing.</summary>
  <Fact>
  Public Sub ScaleMiddleScalesAboutOwnCentre()
    Dim Dwg As New Drawing
    Assert.Contains("Scale Factor One", Drawing.Feed(Dwg.HandleList & vbLf & "1" & vbLf, AddressOf ObjCmdUtils.ScaleMiddle))
    Drawing.Feed(Dwg.HandleList & vbLf & "2" & vbLf, AddressOf ObjCmdUtils.ScaleMiddle)
    Dim Ci As Circle = Dwg.Open(Of Circle)(Dwg.CircleId)
    Near(New Point3d(10, 10, 0), Ci.Center)
    Assert.Equal(4.0, Ci.Radius, 6)
    Near(New Point3d(-5, 0, -2.5), Dwg.Open(Of Line)(Dwg.LineId).StartPoint)
  End Sub

  ''' <summary>ObjOfsTwo: a line gets an offset on each side (a 3D polyline), on the current layer; the circle is filtered out; a multiline is no curve and is passed over.</summary>
  <Fact>
  Public Sub OffsetsDualOffsetsBothSides()
    Dim Dwg As New Drawing
    Dim Db As Database = Dwg.Doc.Database
    Using Tr As Transaction = Db.TransactionManager.StartTransaction
      Dim Lt As LayerTable = Tr.GetObject(Db.LayerTableId, OpenMode.ForWrite)
      Db.Clayer = Lt.Add(New LayerTableRecord With {.Name = "OFS"})
      CType(Tr.GetObject(Dwg.LineId, OpenMode.ForWrite), Line).EndPoint = New Point3d(10, 0, 0)
      Tr.Commit()
    End Using
    Drawing.Feed(Dwg.HandleList & vbLf & "1" & vbLf & "Current" & vbLf, AddressOf ObjCmdUtils.OffsetsDual)
    Dim Ys As New List(Of Double)
    Using Tr As Transaction = Db.TransactionManager.StartTransaction
      For Each Id As ObjectId In CType(Tr.GetObject(Db.CurrentSpaceId, OpenMode.ForRead), BlockTableRecord)
        Dim Ent As Entity = Tr.GetObject(Id, OpenMode.ForRead)
        If Ent.Layer = "OFS" Then Ys.Add(Math.Round(Ent.GeometricExtents.MinPoint.Y, 6))
      Next
    End Using
    Ys.Sort()
    Assert.Equal({-1.0, 1.0}, Ys)
    Dim MlnId As ObjectId = Drawing.Add(Dwg, New Mline)
    Using Tr As Transaction = Db.TransactionManager.StartTransaction
      CType(Tr.GetObject(MlnId, OpenMode.ForWrite), Mline).AppendSegment(New Point3d(0, 50, 0))
      CType(Tr.GetObject(MlnId, OpenMode.ForWrite), Mline).AppendSegment(New Point3d(10, 50, 0))
      Tr.Commit()
    End Using
    Drawing.Feed(MlnId.Handle.ToString & " " & Dwg.LineId.Handle.ToString & vbLf & "1" & vbLf & "Current" & vbLf, AddressOf ObjCmdUtils.OffsetsDual)
    Using Tr As Transaction = Db.TransactionManager.StartTransaction
      Assert.Equal(8, CType(Tr.GetObject(Db.CurrentSpaceId, OpenMode.ForRead), BlockTableRecord).Cast(Of ObjectId).Count)
    End Using
  End Sub
End Class

Public Class ObjMoreTests
  ''' <summary>ObjRotObj: Horizontal levels the text; objects outside the filter (line, circle) are not taken; Relative turns the text by the angle given, the same way as a block.</summary>
  <Fact>
  Public Sub RotateOptionsLevelsText()
    Dim Dwg As New Drawing
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      CType(Tr.GetObject(Dwg.TextId, OpenMode.ForWrite), DBText).Rotation = 1.0
      Tr.Commit()
    End Using
    Drawing.Feed("Horizontal" & vbLf & Dwg.HandleList & vbLf, AddressOf ObjCmdUtils.RotateOptions)
    Assert.Equal(0.0, Dwg.Open(Of DBText)(Dwg.TextId).Rotation, 9)
    Drawing.Feed("Relative" & vbLf & "30" & vbLf & Dwg.TextId.Handle.ToString & vbLf, AddressOf ObjCmdUtils.RotateOptions)
    Assert.Equal(Math.PI / 6, Dwg.Open(Of DBText)(Dwg.TextId).Rotation, 9)
  End Sub

  ''' <summary>ObjOidCmd: Obtain prints the handle of the object picked; List lists the object of the id given; List and Highlight pass over an id of no object or of no entity (no crash).</summary>
  <Fact>
  Public Sub HandleCmdsObtainPrintsHandle()
    Dim Dwg As New Drawing
    Dim Out As String = Drawing.Feed("Obtain" & vbLf & Dwg.CircleId.Handle.ToString & vbLf, AddressOf ObjCmdUtils.HandleCmds)
    Assert.Contains("DS> Handle: " & Dwg.CircleId.Handle.ToString & ", ObjectId: ", Out)
    Assert.Contains("Handle = " & Dwg.CircleId.Handle.ToString, Drawing.Feed("List" & vbLf & Dwg.CircleId.Handle.Value & vbLf, AddressOf ObjCmdUtils.HandleCmds))
    Drawing.Feed("List" & vbLf & "99999" & vbLf, AddressOf ObjCmdUtils.HandleCmds)
    Drawing.Feed("Highlight" & vbLf & Dwg.Doc.Database.LayerTableId.Handle.Value & vbLf, AddressOf ObjCmdUtils.HandleCmds)
  End Sub

  ''' <summary>ObjGluLin Grid: overlapping lines on one horizontal become one line from the lowest to the highest X; a slanted line stays.</summary>
  <Fact>
  Public Sub GlueLinesGridJoinsCollinearLines()
    Dim Dwg As New Drawing
    Dim Db As Database = Dwg.Doc.Database
    Dim SecId, SlnId As ObjectId
    Using Tr As Transaction = Db.TransactionManager.StartTransaction
      Dim Ms As BlockTableRecord = Tr.GetObject(Db.CurrentSpaceId, OpenMode.ForWrite)
      SecId = Ms.AppendEntity(New Line(New Point3d(8, 0, 0), New Point3d(15, 0, 0)))
      SlnId = Ms.AppendEntity(New Line(New Point3d(0, 0, 0), New Point3d(5, 5, 0)))
      Tr.Commit()
    End Using
    Drawing.Feed("Grid" & vbLf & Dwg.HandleList & " " & SecId.Handle.ToString & " " & SlnId.Handle.ToString & vbLf, AddressOf ObjCmdUtils.GlueLines)
    Dim Lns As New List(Of Line)
    Using Tr As Transaction = Db.TransactionManager.StartTransaction
      For Each Id As ObjectId In CType(Tr.GetObject(Db.CurrentSpaceId, OpenMode.ForRead), BlockTableRecord)
        Dim Ln As Line = TryCast(Tr.GetObject(Id, OpenMode.ForRead), Line)
        If Ln IsNot Nothing AndAlso Id <> SlnId Then Lns.Add(Ln)
      Next
    End Using
    Assert.False(SlnId.IsErased)
    Assert.Single(Lns)
    Assert.Equal(0.0, Lns(0).StartPoint.X, 6)
    Assert.Equal(15.0, Lns(0).EndPoint.X, 6)
  End Sub

  ''' <summary>ObjSnpOpt Ends: only the line's end nearer the pick moves onto it. Grid: a multileader's arrow goes to the grid.</summary>
  <Fact>
  Public Sub SnapOptionsEndsMovesNearerEnd()
    Dim Dwg As New Drawing
    Drawing.Feed("Ends" & vbLf & Dwg.LineId.Handle.ToString & " " & Dwg.CircleId.Handle.ToString & vbLf & "-1,1,0" & vbLf, AddressOf ObjCmdUtils.SnapOptions)
    Dim Ln As Line = Dwg.Open(Of Line)(Dwg.LineId)
    Assert.True(New Point3d(-1, 1, 0).DistanceTo(Ln.StartPoint) < 0.000001, Ln.StartPoint.ToString)
    Assert.True(New Point3d(10, 0, 5).DistanceTo(Ln.EndPoint) < 0.000001, Ln.EndPoint.ToString)
    Dim Ldr As New MLeader
    Ldr.AddLeaderLine(New Point3d(1.2, 0.9, 0))
    Dim LdrId As ObjectId = Drawing.Add(Dwg, Ldr)
    Drawing.Feed("Grid" & vbLf & LdrId.Handle.ToString & vbLf, AddressOf ObjCmdUtils.SnapOptions)
    Assert.Equal(New Point3d(1, 1, 0), Dwg.Open(Of MLeader)(LdrId).GetFirstVertex(0))
  End Sub

  ''' <summary>ObjHypOpn: each link of the object picked is named on the command line and started.</summary>
  <Fact>
  Public Sub HyperLaunchStartsEachLink()
    Dim Dwg As New Drawing
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      CType(Tr.GetObject(Dwg.CircleId, OpenMode.ForWrite), Entity).Hyperlinks.Add(New HyperLink With {.Name = "/bin/true"})
      Tr.Commit()
    End Using
    Dim Out As String = Drawing.Feed(Dwg.CircleId.Handle.ToString & vbLf, AddressOf ObjCmdUtils.HyperLaunch)
    Assert.Contains("DS> [/bin/true]", Out)
    Assert.DoesNotContain("DS> [", Drawing.Feed(Dwg.LineId.Handle.ToString & vbLf, AddressOf ObjCmdUtils.HyperLaunch))
  End Sub

  ''' <summary>ObjUcsFix: an upside-down circle gets the +Z normal in place, an upside-down arc and polyline keep their place in the world (the polyline's arcs bowing the same way); a tilted circle becomes a closed 3D polyline through its start under its own id, with its xdata; a tilted line and a tilted polyline with an arc become 3D polylines that keep their ends in place, and a tilted line that lies flat becomes a polyline with its colour.</summary>
  <Fact>
  Public Sub FixExtrusionFlipsAndConverts()
    Dim Dwg As New Drawing
    Dim TiltId, ArcId, PlId As ObjectId
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      CType(Tr.GetObject(Dwg.CircleId, OpenMode.ForWrite), Circle).Normal = -Vector3d.ZAxis
      Dim Ms As BlockTableRecord = Tr.GetObject(Dwg.Doc.Database.CurrentSpaceId, OpenMode.ForWrite)
      TiltId = Ms.AppendEntity(New Circle(New Point3d(0, 0, 0), Vector3d.XAxis, 1))
      CType(Tr.GetObject(TiltId, OpenMode.ForWrite), Entity).XData = New ResultBuffer(New TypedValue(DxfCode.ExtendedDataRegAppName, "ACAD"), New TypedValue(DxfCode.ExtendedDataAsciiString, "x"))
      ArcId = Ms.AppendEntity(New Arc(New Point3d(10, 10, 0), 5, 0, Math.PI / 2) With {.Normal = -Vector3d.ZAxis})
      Dim Pl As New Polyline With {.Normal = -Vector3d.ZAxis, .Elevation = 5}
      Pl.AddVertexAt(0, New Point2d(1, 2), 0.5, 0, 0) : Pl.AddVertexAt(1, New Point2d(3, 2), 0, 0, 0)
      PlId = Ms.AppendEntity(Pl)
      Tr.Commit()
    End Using
    Dim Out As String = Drawing.Feed(Dwg.HandleList & " " & TiltId.Handle.ToString & " " & ArcId.Handle.ToString & " " & PlId.Handle.ToString & vbLf, AddressOf ObjCmdUtils.FixExtrusion)
    Assert.Contains("Total of (4) Objects Processed, (1) Objects Converted to 3dPolylines.", Out)
    Dim Ar As Arc = Dwg.Open(Of Arc)(ArcId)
    Assert.Equal(Math.PI / 2, Ar.StartAngle, 9) : Assert.Equal(Math.PI, Ar.EndAngle, 9)
    Dim P2 As Polyline = Dwg.Open(Of Polyline)(PlId)
    Assert.Equal({New Point2d(-1, 2), New Point2d(-3, 2)}, {P2.GetPoint2dAt(0), P2.GetPoint2dAt(1)})
    Assert.Equal(-5.0, P2.Elevation)
    Assert.Equal(-0.5, P2.GetBulgeAt(0))
    Dim Ci As Circle = Dwg.Open(Of Circle)(Dwg.CircleId)
    Assert.Equal(Vector3d.ZAxis, Ci.Normal)
    Assert.True(New Point3d(10, 10, 0).DistanceTo(Ci.Center) < 0.000001)
    Dim P3 As Polyline3d = Dwg.Open(Of Polyline3d)(TiltId)
    Assert.True(P3.Closed)
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim Pts As List(Of Point3d) = SupExtEntity.Points(P3, 0)
      Assert.Equal(Pts(0).DistanceTo(Pts(1)), Pts(Pts.Count - 1).DistanceTo(Pts(0)), 9)
    End Using
    Assert.Equal("ACAD", Dwg.Open(Of Entity)(TiltId).XData.AsArray(0).Value)
    Dim LnId As ObjectId = Drawing.Add(Dwg, New Line(New Point3d(0, 0, 0), New Point3d(10, 0, 5)) With {.Normal = Vector3d.XAxis})
    Dim Pl2 As New Polyline With {.Normal = Vector3d.XAxis}
    Pl2.AddVertexAt(0, New Point2d(0, 0), 1, 0, 0) : Pl2.AddVertexAt(1, New Point2d(2, 2), 0, 0, 0)
    Dim Pl2Id As ObjectId = Drawing.Add(Dwg, Pl2)
    Dim FlId As ObjectId = Drawing.Add(Dwg, New Line(New Point3d(0, 0, 1), New Point3d(10, 0, 1)) With {.Normal = Vector3d.XAxis, .ColorIndex = 1})
    Out = Drawing.Feed(LnId.Handle.ToString & " " & Pl2Id.Handle.ToString & " " & FlId.Handle.ToString & vbLf, AddressOf ObjCmdUtils.FixExtrusion)
    Assert.Contains("Total of (3) Objects Processed, (2) Objects Converted to 3dPolylines.", Out)
    Assert.Equal(1, Dwg.Open(Of Polyline)(FlId).ColorIndex)
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Assert.Equal(New Point3d(10, 0, 5), SupExtEntity.Points(Tr.GetObject(LnId, OpenMode.ForRead), 0).Last)
      Assert.True(New Point3d(0, 2, 2).DistanceTo(SupExtEntity.Points(Tr.GetObject(Pl2Id, OpenMode.ForRead), 0).Last) < 0.000001)
    End Using
  End Sub
End Class

Public Class ObjDialogTests
  Private Shared Function Ctl(Frm As Object, Name As String) As Object
    Dim Flg As BindingFlags = BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance
    Dim Prp As PropertyInfo = Frm.GetType.GetProperty(Name, Flg)
    Return If(Prp IsNot Nothing, Prp.GetValue(Frm), Frm.GetType.GetField(Name, Flg).GetValue(Frm))
  End Function
  ''' <summary>Calls a button's Click handler as the button does.</summary>
  Private Shared Sub Click(Frm As Object, Handler As String)
    Frm.GetType.GetMethod(Handler, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Frm, {Frm, EventArgs.Empty})
  End Sub

  ''' <summary>ObjUndDel: the scan lists the erased objects; Restore brings back the checked ones onto the layer given.</summary>
  <Fact>
  Public Sub UnEraseRestoresCheckedObjects()
    Dim Dwg As New Drawing
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Tr.GetObject(Dwg.LineId, OpenMode.ForWrite).Erase()
      Tr.GetObject(Dwg.CircleId, OpenMode.ForWrite).Erase()
      Tr.Commit()
    End Using
    Using Frm As New ObjUnErase
      Click(Frm, "ObjScn_Click")
      Dim Grd As System.Windows.Forms.DataGridView = Ctl(Frm, "ResGrd")
      Assert.Equal(2, Grd.RowCount)
      For Each Row As System.Windows.Forms.DataGridViewRow In Grd.Rows
        Row.Cells(0).Value = (CLng(Row.Cells(1).Value) = Dwg.LineId.Handle.Value)
      Next
      Ctl(Frm, "ResLay").Text = "BACK"
      Click(Frm, "ObjUne_Click")
      Assert.Equal(1, Grd.RowCount)
      ' An erased construction line has no extents; the scan still lists it.
      Dim Xl As New Xline With {.BasePoint = Point3d.Origin, .SecondPoint = New Point3d(1, 1, 0)}
      Drawing.Add(Dwg, Xl)
      Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
        Tr.GetObject(Xl.ObjectId, OpenMode.ForWrite).Erase()
        Tr.Commit()
      End Using
      Click(Frm, "ObjScn_Click")
      Assert.Equal(2, Grd.RowCount)
    End Using
    Dim Ln As Entity = Dwg.Open(Of Entity)(Dwg.LineId)
    Assert.False(Ln.IsErased)
    Assert.Equal("BACK", Ln.Layer)
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Assert.True(Tr.GetObject(Dwg.CircleId, OpenMode.ForRead, True).IsErased)
    End Using
  End Sub

  ''' <summary>ObjNudMov: the objects picked move by the step of the arrow pressed.</summary>
  <Fact>
  Public Sub NudgeMovesSelectionByStep()
    Dim Dwg As New Drawing
    Using Frm As New ObjNudge
      Frm.Show()
      Drawing.Feed(Dwg.LineId.Handle.ToString & " " & Dwg.CircleId.Handle.ToString & vbLf, Sub() Click(Frm, "SelObj_Click"))
      Ctl(Frm, "RelDis").Text = "2"
      Click(Frm, "BUR_Click")
      Frm.Close()
    End Using
    Assert.True(New Point3d(2, 2, 0).DistanceTo(Dwg.Open(Of Line)(Dwg.LineId).StartPoint) < 0.000001)
    Assert.True(New Point3d(12, 12, 0).DistanceTo(Dwg.Open(Of Circle)(Dwg.CircleId).Center) < 0.000001)
    Assert.True(New Point3d(20, 0, 0).DistanceTo(Dwg.Open(Of DBText)(Dwg.TextId).Position) < 0.000001)
  End Sub

  ''' <summary>ObjDatMgr: New + Export link the objects picked into one table per type; the set goes to a spreadsheet and back; Export before any New starts the set itself.</summary>
  <Fact>
  Public Sub DataEditExportsSavesAndLoads()
    Dim Dwg As New Drawing
    Dim XlsFil As String = IO.Path.Combine(IO.Path.GetTempPath, "ObjDatMgr" & Guid.NewGuid.ToString("N") & ".xlsx")
    Using Frm As New ObjDataEdit, Pal As New System.Windows.Forms.Form
      Pal.Text = SupExtEditor.Caption(Dwg.Doc.Editor)
      Pal.Controls.Add(Frm)
      Pal.Show()
      Click(Frm, "DatNew_Click")
      Drawing.Feed(Dwg.HandleList & vbLf, Sub() Click(Frm, "DatExp_Click"))
      Dim DatSet As DataSet = Ctl(Frm, "ActDatSet")
      Assert.Equal(3, DatSet.Tables.Count)
      Dim TxtRow As DataRow = DatSet.Tables("DBText").Rows(0)
      Assert.Equal(Dwg.TextId.Handle.ToString, TxtRow("HANDLE"))
      Assert.Equal("ABC", TxtRow("TEXT"))
      Frm.GetType.GetMethod("CheckSaveData", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Frm, {XlsFil})
      Frm.GetType.GetMethod("CheckLoadData", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Frm, {XlsFil})
      DatSet = Ctl(Frm, "ActDatSet")
      Assert.Equal("ABC", DatSet.Tables("DBText").Rows(0)("TEXT"))
      Assert.Equal(3, Ctl(Frm, "ShtSel").Items.Count)
      Using Frm2 As New ObjDataEdit
        Pal.Controls.Add(Frm2)
        Drawing.Feed(Dwg.HandleList & vbLf, Sub() Click(Frm2, "DatExp_Click"))
        Assert.Equal(3, CType(Ctl(Frm2, "ActDatSet"), DataSet).Tables.Count)
      End Using
      Pal.Close()
    End Using
    IO.File.Delete(XlsFil)
  End Sub

  ''' <summary>ObjPurExt: after Yes, the external reference (and its insert) and the image definitions are gone; No leaves them.</summary>
  <Fact>
  Public Sub PurgeExternalsDetachesXrefsAndImages()
    Dim Dwg As New Drawing
    Dim Db As Database = Dwg.Doc.Database
    Dim XrfFil As String = IO.Path.GetTempFileName
    Dim XrfId, InsId, ImgDicId As ObjectId
    Using Tr As Transaction = Db.TransactionManager.StartTransaction
      XrfId = Db.AttachXref(XrfFil, "XPLAN")
      Dim Ms As BlockTableRecord = Tr.GetObject(Db.CurrentSpaceId, OpenMode.ForWrite)
      InsId = Ms.AppendEntity(New BlockReference(Point3d.Origin, XrfId))
      Dim Nod As DBDictionary = Tr.GetObject(Db.NamedObjectsDictionaryId, OpenMode.ForWrite)
      ImgDicId = Nod.SetAt("ACAD_IMAGE_DICT", New DBDictionary)
      Tr.Commit()
    End Using
    Drawing.WithDialog(AddressOf ObjCmdUtils.PurgeExternals, Sub(D) D.DialogResult = System.Windows.Forms.DialogResult.No, "MessageBoxForm")
    Assert.False(XrfId.IsErased)
    Drawing.WithDialog(AddressOf ObjCmdUtils.PurgeExternals, Sub(D) D.DialogResult = System.Windows.Forms.DialogResult.Yes, "MessageBoxForm")
    Assert.True(XrfId.IsErased)
    Assert.True(InsId.IsErased)
    Assert.True(ImgDicId.IsErased)
    IO.File.Delete(XrfFil)
  End Sub

  ''' <summary>ObjHypEdt: the picked object's links fill the grid and the edited rows replace them; Save before a pick does nothing.</summary>
  <Fact>
  Public Sub HyperEditReplacesLinks()
    Dim Dwg As New Drawing
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      CType(Tr.GetObject(Dwg.CircleId, OpenMode.ForWrite), Entity).Hyperlinks.Add(New HyperLink With {.Name = "old.pdf", .Description = "Old"})
      Tr.Commit()
    End Using
    Using Frm As New ObjHyperEdit
      Frm.Show()
      Assert.DoesNotContain("Saved", Drawing.Feed("", Sub() Click(Frm, "HypSav_Click")))
      Drawing.Feed(Dwg.CircleId.Handle.ToString & vbLf, Sub() Click(Frm, "ObjSel_Click"))
      Dim Grd As System.Windows.Forms.DataGridView = Ctl(Frm, "HypGrd")
      Assert.Equal("old.pdf", Grd.Rows(0).Cells(0).Value)
      Grd.Rows(0).Cells(0).Value = "new.pdf"
      Grd.Rows.Add(New Object() {"plan.dwg", "Plan", ""})
      Assert.Contains("Hyperlinks Saved (2)", Drawing.Feed("", Sub() Click(Frm, "HypSav_Click")))
      Frm.Close()
    End Using
    Dim Lnk As HyperLinkCollection = Dwg.Open(Of Entity)(Dwg.CircleId).Hyperlinks
    Assert.Equal("new.pdf", Lnk(0).Name)
    Assert.Equal("Old", Lnk(0).Description)
    Assert.Equal("plan.dwg", Lnk(1).Name)
  End Sub

  Private Shared Function Groups(Dwg As Drawing) As Dictionary(Of String, Integer)
    Dim Res As New Dictionary(Of String, Integer)
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      For Each Ent As DBDictionaryEntry In CType(Tr.GetObject(Dwg.Doc.Database.GroupDictionaryId, OpenMode.ForRead), DBDictionary)
        Res(Ent.Key) = CType(Tr.GetObject(Ent.Value, OpenMode.ForRead), Group).GetAllEntityIds.Length
      Next
    End Using
    Return Res
  End Function

  ''' <summary>ObjGrpCmd: the objects selected become one unnamed group; an empty selection makes none.</summary>
  <Fact>
  Public Sub GroupCmdGroupsSelection()
    Dim Dwg As New Drawing
    Drawing.Feed(vbLf, AddressOf ObjGroupCmd.ObjGrpCmd)
    Assert.Empty(Groups(Dwg))
    Assert.Contains("of (2) Objects", Drawing.Feed(Dwg.LineId.Handle.ToString & " " & Dwg.CircleId.Handle.ToString & vbLf, AddressOf ObjGroupCmd.ObjGrpCmd))
    Assert.Equal(2, Groups(Dwg).Values.Single)
  End Sub

  ''' <summary>ObjGrpMgr: after Mark, New groups the objects drawn since; OK keeps it.</summary>
  <Fact>
  Public Sub GroupManagerNewGroupsObjectsAfterMark()
    Dim Dwg As New Drawing
    Drawing.Feed(Dwg.LineId.Handle.ToString & vbLf, AddressOf ObjGroupCmd.ObjGrpCmd)
    Dim Frm As New ObjGroupDia
    Frm.Show()
    Assert.Equal(1, CType(Ctl(Frm, "GrpGrd"), System.Windows.Forms.DataGridView).RowCount)
    Drawing.Feed("", Sub() Click(Frm, "GrpMrk_Click"))
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim Ms As BlockTableRecord = Tr.GetObject(Dwg.Doc.Database.CurrentSpaceId, OpenMode.ForWrite)
      Ms.AppendEntity(New Line(New Point3d(0, 5, 0), New Point3d(5, 5, 0)))
      Ms.AppendEntity(New Circle(New Point3d(0, 5, 0), Vector3d.ZAxis, 1))
      Tr.Commit()
    End Using
    Assert.Contains("Selecting (2) Objects", Drawing.Feed("", Sub() Click(Frm, "GrpNew_Click")))
    Click(Frm, "Accept_Click")
    Assert.Equal({1, 2}, Groups(Dwg).Values.OrderBy(Function(N) N))
  End Sub
End Class
