Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports ZalvaVio

''' <summary>Inquiry, display and general jobs (issue 16), each run as AppCommands runs it, behind the licence gate.</summary>
Public Class InqTests

  ''' <summary>InqAreTwo: two corners give the box's size and area; Esc at the first corner ends quietly.</summary>
  <Fact>
  Public Sub Area2PointReportsBox()
    Dim D As New Drawing
    Dim Out As String = Drawing.Feed("0,0" & vbLf & "10,5" & vbLf, Sub() InqCmdUtils.Area2Point())
    Assert.Contains("DS> Size= 10.00 width, 5.00 height.", Out)
    Assert.Contains("DS> Area= 50.000", Out)
    Assert.DoesNotContain("Area=", Drawing.Feed("*cancel*" & vbLf, Sub() InqCmdUtils.Area2Point()))
  End Sub

  ''' <summary>InqDisHvs: horizontal, vertical (signed) and slope distances in the drawing's units.</summary>
  <Fact>
  Public Sub Dist2PointSplitsDistance()
    Dim D As New Drawing
    Dim Out As String = Drawing.Feed("0,0,5" & vbLf & "3,4,3" & vbLf, Sub() InqCmdUtils.Dist2Point())
    Assert.Contains("DS> Horz: 5.0000", Out)
    Assert.Contains("DS> Vert: -2.0000", Out)
    Assert.Contains("DS> Slope: 5.3852", Out)
  End Sub

  ''' <summary>InqCntLay: model space counted by layer and type.</summary>
  <Fact>
  Public Sub CountBylayerListsTypes()
    Dim D As New Drawing
    Dim Out As String = Drawing.Feed("", Sub() InqCmdUtils.CountBylayer())
    Assert.Matches("0\s+Circle\s+1", Out)
    Assert.Matches("0\s+Line\s+1", Out)
    Assert.Matches("0\s+DBText\s+1", Out)
  End Sub

  ''' <summary>InqObjTwo: a line is drawn between the closest points of the picked line and circle.</summary>
  <Fact>
  Public Sub ClosestTwoObjectsDrawsLink()
    Dim D As New Drawing
    Dim Before As Integer = CountIn(D)
    Drawing.Feed(D.CircleId.Handle.ToString & vbLf & D.LineId.Handle.ToString & vbLf, Sub() InqCmdUtils.ClosestTwoObjects())
    Assert.Equal(Before + 1, CountIn(D))
  End Sub

  ''' <summary>InqColPts: numbered markers at the picked points, then their coordinates; Esc erases them.</summary>
  <Fact>
  Public Sub CollectPointsNumbersPoints()
    Dim D As New Drawing
    Dim Before As Integer = CountIn(D)
    Dim Out As String = Drawing.Feed("7" & vbLf & "1,2" & vbLf & "3,4" & vbLf & vbLf, Sub() InqCmdUtils.CollectPoints())
    Assert.Matches("7\s+1\.0+\s+2\.0+", Out)
    Assert.Matches("8\s+3\.0+\s+4\.0+", Out)
    Assert.True(CountIn(D) > Before)
    Dim Mid As Integer = CountIn(D)
    Drawing.Feed("1" & vbLf & "5,5" & vbLf & "*cancel*" & vbLf, Sub() InqCmdUtils.CollectPoints())
    Assert.Equal(Mid, CountIn(D))
  End Sub

  ''' <summary>GenAidLst: the picked objects' registered application names; one without xdata says so.</summary>
  <Fact>
  Public Sub AppIdListNamesApps()
    Dim D As New Drawing
    Using Tr As Transaction = D.Doc.Database.TransactionManager.StartTransaction
      Dim At As RegAppTable = Tr.GetObject(D.Doc.Database.RegAppTableId, OpenMode.ForWrite)
      Dim Ra As New RegAppTableRecord With {.Name = "ZVTEST"}
      At.Add(Ra) : Tr.AddNewlyCreatedDBObject(Ra, True)
      Dim L As Entity = Tr.GetObject(D.LineId, OpenMode.ForWrite)
      L.XData = New ResultBuffer(New TypedValue(1001, "ZVTEST"), New TypedValue(1000, "x"))
      Tr.Commit()
    End Using
    Dim Out As String = Drawing.Feed(D.LineId.Handle.ToString & " " & D.CircleId.Handle.ToString & vbLf, Sub() MiscCmdUtils.AppIdList())
    Assert.Contains("ZVTEST", Out)
    Assert.Contains("DS> Object has no extended entity data", Out)
  End Sub

  Private Shared Function CountIn(D As Drawing) As Integer
    Using Tr As Transaction = D.Doc.Database.TransactionManager.StartTransaction
      Dim Ms As BlockTableRecord = Tr.GetObject(D.Doc.Database.CurrentSpaceId, OpenMode.ForRead)
      Return Ms.Cast(Of ObjectId).Count
    End Using
  End Function
End Class
