' The drawing aids (Drw*, Hat*, Dim*): each job run as AppCommands runs it, behind the
' licence gate, on the test drawing with the objects each needs; dialogs made under Xvfb and their
' handlers called as a click calls them.
Imports System.Reflection
Imports System.Windows.Forms
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports CadApp = Bricscad.ApplicationServices.Application
Imports ZalvaVio

Public Class DrwTests
  ''' <summary>The test drawing (a line, a circle, a text) with a 10 by 10 square hatched from 0,0 and two aligned dimensions end to end.</summary>
  Private Class DrwDrawing
    Inherits Drawing
    Public SquareId, HatchId, Dim1Id, Dim2Id As ObjectId
    Public Sub New()
      Using Tr As Transaction = Doc.Database.TransactionManager.StartTransaction
        Dim Ms As BlockTableRecord = Tr.GetObject(Doc.Database.CurrentSpaceId, OpenMode.ForWrite)
        Dim Sq As New Polyline
        For Each P As Point2d In {New Point2d(0, 0), New Point2d(10, 0), New Point2d(10, 10), New Point2d(0, 10)}
          Sq.AddVertexAt(Sq.NumberOfVertices, P, 0, 0, 0)
        Next
        Sq.Closed = True
        SquareId = Ms.AppendEntity(Sq)
        Dim Hat As New Hatch
        HatchId = Ms.AppendEntity(Hat)
        Hat.SetHatchPattern(HatchPatternType.PreDefined, "ANSI37")
        Hat.PatternScale = 2
        Hat.AppendLoop(HatchLoopTypes.External, New ObjectIdCollection({SquareId}))
        Hat.EvaluateHatch(True)
        Dim1Id = Ms.AppendEntity(New AlignedDimension(New Point3d(0, -5, 0), New Point3d(5, -5, 0), New Point3d(5, -7, 0), "", Doc.Database.Dimstyle))
        Dim2Id = Ms.AppendEntity(New AlignedDimension(New Point3d(5, -5, 0), New Point3d(12, -5, 0), New Point3d(12, -7, 0), "ABC", Doc.Database.Dimstyle))
        Tr.Commit()
      End Using
    End Sub
    Public Function Added(Of T As Entity)() As List(Of T)
      Using Tr As Transaction = Doc.Database.TransactionManager.StartTransaction
        Dim Ms As BlockTableRecord = Tr.GetObject(Doc.Database.CurrentSpaceId, OpenMode.ForRead)
        Return Ms.Cast(Of ObjectId).Select(Function(i) Tr.GetObject(i, OpenMode.ForRead)).OfType(Of T).ToList
      End Using
    End Function
  End Class

  Private Shared Function H(Id As ObjectId) As String
    Return Id.Handle.ToString
  End Function
  ''' <summary>A form's control (a WithEvents property) or field.</summary>
  Private Shared Function Fld(Of T)(Frm As Object, Name As String) As T
    Dim Prp As PropertyInfo = Frm.GetType.GetProperty(Name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public)
    If Prp IsNot Nothing Then Return CType(Prp.GetValue(Frm), T)
    Return CType(Frm.GetType.GetField(Name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(Frm), T)
  End Function
  ''' <summary>Calls a form's event handler as the event does.</summary>
  Private Shared Sub Fire(Frm As Object, Handler As String)
    Frm.GetType.GetMethod(Handler, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Frm, {Frm, EventArgs.Empty})
  End Sub

  ''' <summary>HatResBnd: each hatch loop comes back as a closed polyline on the hatch's layer; a pick of no hatch restores none.</summary>
  <Fact>
  Public Sub RestoreBoundsDrawsLoops()
    Dim Dwg As New DrwDrawing
    Dim Out As String = Drawing.Feed(Dwg.HandleList & " " & H(Dwg.HatchId) & vbLf, AddressOf HatchCmdUtils.RestoreBounds)
    Assert.Contains("DS> 1 Boundaries Restored", Out)
    Dim Pl As Polyline = Dwg.Added(Of Polyline).Last
    Assert.Equal(4, Pl.NumberOfVertices)
    Assert.True(Pl.Closed)
    Assert.Equal(New Point2d(10, 10), Pl.GetPoint2dAt(2))
    Out = Drawing.Feed(Dwg.HandleList & vbLf, AddressOf HatchCmdUtils.RestoreBounds)
    Assert.DoesNotContain("Restored", Out)
  End Sub

  ''' <summary>HatBufOfs: the hatch's outline offset outward by the distance (the 10 square becomes a 12 square).</summary>
  <Fact>
  Public Sub BufferOffsetDrawsOutline()
    Dim Dwg As New DrwDrawing
    Drawing.Feed(H(Dwg.HatchId) & " " & H(Dwg.LineId) & vbLf & "1" & vbLf, AddressOf HatchCmdUtils.BufferOffset)
    Dim Pl As Polyline = Dwg.Added(Of Polyline).Last
    Assert.NotEqual(Dwg.SquareId, Pl.ObjectId)
    Assert.Equal(4, Pl.NumberOfVertices)
    Assert.True(Pl.GetPoint2dAt(0).IsEqualTo(New Point2d(-1, -1)))
    Assert.True(Pl.GetPoint2dAt(2).IsEqualTo(New Point2d(11, 11)))
  End Sub

  ''' <summary>HatSetCur: the picked hatch's pattern and scale become current; a pick of a line is refused.</summary>
  <Fact>
  Public Sub SetCurrentTakesPattern()
    Dim Dwg As New DrwDrawing
    Dim Out As String = Drawing.Feed(H(Dwg.LineId) & vbLf & H(Dwg.HatchId) & vbLf, AddressOf HatchCmdUtils.SetCurrent)
    Assert.Contains("DS> Selection Error !", Out)
    Assert.Equal("ANSI37", CadApp.GetSystemVariable("HPNAME"))
    Assert.Equal(2.0, CDbl(CadApp.GetSystemVariable("HPSCALE")))
  End Sub

  ''' <summary>HatPatGen: the tile's lines become a pattern file (a full line repeats whole, a short one as dash and gap, a slanted one is skipped); a name with a slash is refused.</summary>
  <Fact>
  Public Sub MakePatternWritesFile()
    Dim Dwg As New DrwDrawing
    Dim L1, L2, L3 As ObjectId
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim Ms As BlockTableRecord = Tr.GetObject(Dwg.Doc.Database.CurrentSpaceId, OpenMode.ForWrite)
      L1 = Ms.AppendEntity(New Line(New Point3d(100, 105, 0), New Point3d(110, 105, 0)))
      L2 = Ms.AppendEntity(New Line(New Point3d(105, 104, 0), New Point3d(105, 100, 0)))
      L3 = Ms.AppendEntity(New Line(New Point3d(100, 100, 0), New Point3d(101, 101, 0)))
      Tr.Commit()
    End Using
    Dim OldDir As String = Environment.CurrentDirectory
    Dim Dir As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath, "zalvavio-tests-pattern-" & Guid.NewGuid.ToString("N").Substring(0, 8))).FullName
    Environment.CurrentDirectory = Dir
    Try
      Dim Out As String = Drawing.Feed("a/b" & vbLf, AddressOf HatchCmdUtils.MakePattern)
      Assert.Contains("DS> Invalid Pattern Name !", Out)
      Out = Drawing.Feed("tee" & vbLf & "100,100" & vbLf & "10" & vbLf & H(L1) & " " & H(L2) & " " & H(L3) & " " & H(Dwg.CircleId) & vbLf, AddressOf HatchCmdUtils.MakePattern)
      Assert.Contains("DS> Line [" & H(L3) & "] Not Across or Up, Skipped !", Out)
      Assert.Contains("DS> Pattern File: TEE.pat", Out)
      Assert.Equal({"*TEE, TEE (3 lines)", "0,0,5,0,10", "90,5,0,0,-10,4,-6"}, File.ReadAllLines(Path.Combine(Dir, "TEE.pat")))
    Finally
      Environment.CurrentDirectory = OldDir
      Directory.Delete(Dir, True)
    End Try
  End Sub

  ''' <summary>DimObjJoi: two dimensions end to end become one over both; the same one picked twice, or two apart, are refused.</summary>
  <Fact>
  Public Sub JoinTwoDimsJoins()
    Dim Dwg As New DrwDrawing
    Dim Out As String = Drawing.Feed(H(Dwg.Dim1Id) & vbLf & H(Dwg.Dim1Id) & vbLf, AddressOf DimCmdUtils.JoinTwoDims)
    Assert.Contains("DS> Same Dimension Selected Twice !", Out)
    Dim FarId As ObjectId
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      FarId = CType(Tr.GetObject(Dwg.Doc.Database.CurrentSpaceId, OpenMode.ForWrite), BlockTableRecord).AppendEntity(New AlignedDimension(New Point3d(50, 0, 0), New Point3d(60, 0, 0), New Point3d(60, 2, 0), "", Dwg.Doc.Database.Dimstyle))
      Tr.Commit()
    End Using
    Out = Drawing.Feed(H(Dwg.Dim1Id) & vbLf & H(FarId) & vbLf, AddressOf DimCmdUtils.JoinTwoDims)
    Assert.Contains("DS> Dimensions Do Not Share a Point !", Out)
    Drawing.Feed(H(Dwg.Dim1Id) & vbLf & H(Dwg.Dim2Id) & vbLf, AddressOf DimCmdUtils.JoinTwoDims)
    Dim Dims As List(Of AlignedDimension) = Dwg.Added(Of AlignedDimension)
    Assert.Equal(2, Dims.Count)
    Assert.Equal(12.0, Dims(1).Measurement, 6)
    Assert.Equal(New Point3d(12, -7, 0), Dims(1).DimLinePoint)
  End Sub

  ''' <summary>DimOvrFlg: only the dimension whose text replaces the measurement is flagged red.</summary>
  <Fact>
  Public Sub FlagOverrideFlagsReplacedText()
    Dim Dwg As New DrwDrawing
    Dim Out As String = Drawing.Feed(H(Dwg.Dim1Id) & " " & H(Dwg.Dim2Id) & " " & H(Dwg.LineId) & vbLf, AddressOf DimCmdUtils.FlagOverride)
    Assert.Contains("DS> 1 of 2 Dimensions Overridden", Out)
    Assert.Equal(1, Dwg.Open(Of Entity)(Dwg.Dim2Id).ColorIndex)
    Assert.NotEqual(1, Dwg.Open(Of Entity)(Dwg.Dim1Id).ColorIndex)
  End Sub

  ''' <summary>DimOvrAdd: Accept writes the boxes' text (above, left, centre, right, below) to the selected dimensions.</summary>
  <Fact>
  Public Sub DimOverrideWritesText()
    Dim Dwg As New DrwDrawing
    Using Frm As New DimOverride
      Fire(Frm, "MainForm_Load")
      Frm.GetType.GetField("OidCol", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(Frm, New List(Of ObjectId)({Dwg.Dim1Id}))
      Fld(Of TextBox)(Frm, "TopTxt").Text = "TOP"
      Fld(Of TextBox)(Frm, "LftTxt").Text = "L="
      Fld(Of TextBox)(Frm, "CenTxt").Text = "<>"
      Fld(Of TextBox)(Frm, "RgtTxt").Text = ""
      Fld(Of TextBox)(Frm, "BotTxt").Text = ""
      Fire(Frm, "Accept_Click")
    End Using
    Assert.Equal("TOP\PL=<>", Dwg.Open(Of Dimension)(Dwg.Dim1Id).DimensionText)
  End Sub

  ''' <summary>DimStyRep: the report lists each variable of the ticked styles; none ticked leaves only the variable names.</summary>
  <Fact>
  Public Sub DimReportListsStyles()
    Dim Dwg As New DrwDrawing
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim Tbl As DimStyleTable = Tr.GetObject(Dwg.Doc.Database.DimStyleTableId, OpenMode.ForWrite)
      Tbl.Add(New DimStyleTableRecord With {.Name = "Standard"})
      Tbl.Add(New DimStyleTableRecord With {.Name = "Arch", .Dimtxt = 0.25})
      Tr.Commit()
    End Using
    Using Frm As New DimReport
      Fire(Frm, "MainForm_Load")
      Dim Rep As TextBox = Fld(Of TextBox)(Fld(Of CtlDataReport)(Frm, "DatRep"), "RepTxt")
      Assert.Matches("Variable +Arch +Standard", Rep.Text)
      Assert.Matches("DIMTXT +0.25 +0.18", Rep.Text)
      Assert.Matches("DIMTXSTY +Standard +Standard", Rep.Text)
      Fire(Frm, "SelNon_Click")
      Assert.DoesNotContain("Standard", Rep.Text)
      Assert.Contains("DIMTXSTY", Rep.Text)
    End Using
  End Sub
  ''' <summary>DrwBezSpl: the four points (ends and their handles) make one cubic spline.</summary>
  <Fact>
  Public Sub BezierSplineDrawsSpline()
    Dim Dwg As New DrwDrawing
    Drawing.Feed("0,0" & vbLf & "2,3" & vbLf & "10,0" & vbLf & "8,3" & vbLf, AddressOf DrawCmdUtils.BezierSpline)
    Dim Spl As Spline = Dwg.Added(Of Spline).Single
    Assert.Equal(4, Spl.NumControlPoints)
    Assert.Equal(New Point3d(8, 3, 0), Spl.GetControlPointAt(2))
  End Sub

  ''' <summary>DrwBndBox: each picked object gets its bounding box (the circle of radius 2 at 10,10 a 4 square).</summary>
  <Fact>
  Public Sub BoundBoxDrawsBoxes()
    Dim Dwg As New DrwDrawing
    Drawing.Feed(H(Dwg.CircleId) & " " & H(Dwg.LineId) & vbLf & "Box" & vbLf, AddressOf DrawCmdUtils.BoundBox)
    Dim Boxes As List(Of Polyline) = Dwg.Added(Of Polyline).Skip(1).ToList
    Assert.Equal(2, Boxes.Count)
    Assert.Equal(New Point2d(8, 8), Boxes(0).GetPoint2dAt(0))
    Assert.Equal(New Point2d(12, 12), Boxes(0).GetPoint2dAt(2))
  End Sub

  ''' <summary>DrwBndCpt: a point at the centre of each picked object's box.</summary>
  <Fact>
  Public Sub BoundCenterAddsPoints()
    Dim Dwg As New DrwDrawing
    Drawing.Feed(H(Dwg.CircleId) & " " & H(Dwg.LineId) & vbLf, AddressOf DrawCmdUtils.BoundCenter)
    Assert.Equal({New Point3d(10, 10, 0), New Point3d(5, 0, 2.5)}, Dwg.Added(Of DBPoint).Select(Function(p) p.Position))
  End Sub

  ''' <summary>DrwArcCmp: the arc's complement (the rest of its circle) is drawn; a line is refused.</summary>
  <Fact>
  Public Sub ComplementDrawsRestOfCircle()
    Dim Dwg As New DrwDrawing
    Dim ArcId As ObjectId
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      ArcId = CType(Tr.GetObject(Dwg.Doc.Database.CurrentSpaceId, OpenMode.ForWrite), BlockTableRecord).AppendEntity(New Arc(New Point3d(0, 0, 0), 5, 0, Math.PI / 2))
      Tr.Commit()
    End Using
    Dim Out As String = Drawing.Feed(H(Dwg.LineId) & vbLf & H(ArcId) & vbLf, AddressOf DrawCmdUtils.Complement)
    Assert.Contains("DS> Selection Error !", Out)
    Dim Cmp As Arc = Dwg.Added(Of Arc).Last
    Assert.Equal(Math.PI / 2, Cmp.StartAngle, 9)
    Assert.Equal(0.0, Cmp.EndAngle, 9)
  End Sub

  ''' <summary>DrwConCir: the number of circles asked, their radii growing by the spacing.</summary>
  <Fact>
  Public Sub ConcentricDrawsCircles()
    Dim Dwg As New DrwDrawing
    Drawing.Feed("0,0" & vbLf & "5" & vbLf & "3" & vbLf & "2" & vbLf, AddressOf DrawCmdUtils.Concentric)
    Assert.Equal({2.0, 5, 7, 9}, Dwg.Added(Of Circle).Select(Function(c) c.Radius))
  End Sub

  ''' <summary>DrwLinFra: a line from the first point to the fraction of the way to the second.</summary>
  <Fact>
  Public Sub FractionalDrawsPartLine()
    Dim Dwg As New DrwDrawing
    Drawing.Feed("0,0" & vbLf & "8,0" & vbLf & "1" & vbLf & "4" & vbLf, AddressOf DrawCmdUtils.Fractional)
    Assert.Equal(New Point3d(2, 0, 0), Dwg.Added(Of Line).Last.EndPoint)
  End Sub

  ''' <summary>DrwLabXyz: an ordinate label of the point's X and Y (2dimensions).</summary>
  <Fact>
  Public Sub CoordLabelLabelsPoint()
    Dim Dwg As New DrwDrawing
    Drawing.Feed("2dimensions" & vbLf & "1.5,2.25,3" & vbLf & "5,5" & vbLf, AddressOf DrawCmdUtils.CoordLabel)
    Assert.Matches("^X:1\.50*  Y:2\.250*$", Dwg.Added(Of OrdinateDimension).Single.DimensionText)
  End Sub

  ''' <summary>DrwLabCrd: an ordinate label of the point's northing over its easting.</summary>
  <Fact>
  Public Sub LabelCoordLabelsNorthEast()
    Dim Dwg As New DrwDrawing
    Drawing.Feed("1.5,2.25" & vbLf & "5,5" & vbLf, AddressOf DrawCmdUtils.LabelCoord)
    Assert.Matches("^N:2\.250*\\PE:1\.50*$", Dwg.Added(Of OrdinateDimension).Single.DimensionText)
  End Sub

  ''' <summary>DrwLeaBas: a leader from the first point to the second.</summary>
  <Fact>
  Public Sub LeaderBasicDrawsLeader()
    Dim Dwg As New DrwDrawing
    Drawing.Feed("1,1" & vbLf & "4,5" & vbLf, AddressOf DrawCmdUtils.LeaderBasic)
    Assert.Equal(New Point3d(1, 1, 0), Dwg.Added(Of MLeader).Single.GetFirstVertex(0))
  End Sub

  ''' <summary>DrwLeaCrd: a leader labelled with the point's northing and easting.</summary>
  <Fact>
  Public Sub LeaderCoordAddLabels()
    Dim Dwg As New DrwDrawing
    Drawing.Feed("1.5,2.25" & vbLf & "5,5" & vbLf, AddressOf DrawCmdUtils.LeaderCoordAdd)
    Assert.Matches("^N:2\.250*\\PE:1\.50*$", Dwg.Added(Of MLeader).Single.MText.Contents)
  End Sub

  ''' <summary>DrwLeaSpl: a splined leader with the text given.</summary>
  <Fact>
  Public Sub LeaderSplinedDrawsSpline()
    Dim Dwg As New DrwDrawing
    Drawing.Feed("1,1" & vbLf & "4,5" & vbLf & "Note" & vbLf, AddressOf DrawCmdUtils.LeaderSplined)
    Dim Ml As MLeader = Dwg.Added(Of MLeader).Single
    Assert.Equal(LeaderType.SplineLeader, Ml.LeaderLineType)
    Assert.Equal("Note", Ml.MText.Contents)
  End Sub

  ''' <summary>DrwLeaTxt: a leader with the text given.</summary>
  <Fact>
  Public Sub LeaderTextDrawsLeader()
    Dim Dwg As New DrwDrawing
    Drawing.Feed("1,1" & vbLf & "4,5" & vbLf & "Note" & vbLf, AddressOf DrawCmdUtils.LeaderText)
    Assert.Equal("Note", Dwg.Added(Of MLeader).Single.MText.Contents)
  End Sub

  ''' <summary>DrwLabBds, DrwLabAzd: the picked segment labelled with its bearing (or azimuth) on one side and its length on the other.</summary>
  <Fact>
  Public Sub LabelDirDisLabelsBearing()
    Dim Dwg As New DrwDrawing
    Drawing.Feed(H(Dwg.LineId) & " 3,0" & vbLf, Sub() DrawCmdUtils.LabelDirDis("B"))
    Dim Txt As List(Of String) = Dwg.Added(Of MText).Select(Function(m) m.Contents).ToList
    Assert.Equal(2, Txt.Count)
    Assert.Contains("90°00'00", Txt(0))
    Assert.StartsWith("10.0", Txt(1))
    ' DrwLabAzd: the same with the direction in degrees, minutes and seconds.
    Drawing.Feed(H(Dwg.LineId) & " 3,0" & vbLf, Sub() DrawCmdUtils.LabelDirDis("A"))
    Assert.DoesNotContain("S ", Dwg.Added(Of MText)(2).Contents)
    Assert.Contains("°", Dwg.Added(Of MText)(2).Contents)
  End Sub

  ''' <summary>DrwLabDis: the picked segment gets a dimension of its length with its lines hidden; a circle is refused.</summary>
  <Fact>
  Public Sub LabelDistanceDimensions()
    Dim Dwg As New DrwDrawing
    Dim Out As String = Drawing.Feed(H(Dwg.CircleId) & vbLf & H(Dwg.LineId) & " 1,0" & vbLf, AddressOf DrawCmdUtils.LabelDistance)
    Assert.Contains("DS> Selection Error !", Out)
    Dim D As AlignedDimension = Dwg.Added(Of AlignedDimension).Last
    Assert.True(D.Dimse1 AndAlso D.Dimsd2)
    Assert.Equal(New Point3d(10, 0, 5).DistanceTo(Point3d.Origin), D.Measurement, 6)
  End Sub
  ''' <summary>DrwLabDsp: a dimension from the point to each picked curve, labelled with the distance along it; a text is named as not linear.</summary>
  <Fact>
  Public Sub LabelDisObjLabelsCurves()
    Dim Dwg As New DrwDrawing
    Dim Out As String = Drawing.Feed("3,-2" & vbLf & H(Dwg.SquareId) & " " & H(Dwg.TextId) & vbLf, AddressOf DrawCmdUtils.LabelDisObj)
    Assert.Contains("] Not Linear !!!", Out)
    Dim D As AlignedDimension = Dwg.Added(Of AlignedDimension).Last
    Assert.Equal("D:3.000\PO:<>", D.DimensionText)
    Assert.Equal(2.0, D.Measurement, 6)
    ' A point beyond the line's start: the foot stays on the line, at its start.
    Drawing.Feed("-3,0" & vbLf & H(Dwg.LineId) & vbLf, AddressOf DrawCmdUtils.LabelDisObj)
    Assert.Equal("D:0.000\PO:<>", Dwg.Added(Of AlignedDimension).Last.DimensionText)
  End Sub

  ''' <summary>DrwLabDso: each picked point labelled with its distance along the curve and its offset; a text as the curve is refused.</summary>
  <Fact>
  Public Sub LabelDisOffLabelsPoints()
    Dim Dwg As New DrwDrawing
    Dim PntId As ObjectId
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      PntId = CType(Tr.GetObject(Dwg.Doc.Database.CurrentSpaceId, OpenMode.ForWrite), BlockTableRecord).AppendEntity(New DBPoint(New Point3d(4, -3, 0)))
      Tr.Commit()
    End Using
    Dim Out As String = Drawing.Feed(H(Dwg.TextId) & vbLf & H(PntId) & vbLf, AddressOf DrawCmdUtils.LabelDisOff)
    Assert.Contains("DS> Selected Object Not Linear !!!", Out)
    Drawing.Feed(H(Dwg.SquareId) & vbLf & H(PntId) & " " & H(Dwg.LineId) & vbLf, AddressOf DrawCmdUtils.LabelDisOff)
    Assert.Equal("D:4.000\PO:<>", Dwg.Added(Of AlignedDimension).Last.DimensionText)
    ' A point beyond the line's start: the foot stays on the line, at its start.
    Dim BeyId As ObjectId = Drawing.Add(Dwg, New DBPoint(New Point3d(-3, 0, 0)))
    Drawing.Feed(H(Dwg.LineId) & vbLf & H(BeyId) & vbLf, AddressOf DrawCmdUtils.LabelDisOff)
    Assert.Equal("D:0.000\PO:<>", Dwg.Added(Of AlignedDimension).Last.DimensionText)
  End Sub

  ''' <summary>DrwPntPer: a point at each percent of the curve's length until Enter.</summary>
  <Fact>
  Public Sub PointsAtPercAddsPoints()
    Dim Dwg As New DrwDrawing
    Drawing.Feed(H(Dwg.SquareId) & vbLf & "25" & vbLf & "60" & vbLf & vbLf, AddressOf DrawCmdUtils.PointsAtPerc)
    Dim Pts As List(Of Point3d) = Dwg.Added(Of DBPoint).Select(Function(p) p.Position).ToList
    Assert.Equal(2, Pts.Count)
    Assert.True(Pts(1).IsEqualTo(New Point3d(6, 10, 0)))
  End Sub

  ''' <summary>DrwMskInt: a wipeout the shape of the picked object is put under it.</summary>
  <Fact>
  Public Sub MaskInteriorAddsWipeout()
    Dim Dwg As New DrwDrawing
    Drawing.Feed("Wipeout" & vbLf & H(Dwg.SquareId) & vbLf & "No" & vbLf, AddressOf DrawCmdUtils.MaskInterior)
    Dim Wpo As Wipeout = Dwg.Added(Of Wipeout).Single
    Assert.Equal(New Point2d(10, 10), Wpo.GetVertices(2))
  End Sub

  ''' <summary>DrwLeaCru: a leader's text is rewritten with its arrow point's northing and easting.</summary>
  <Fact>
  Public Sub LeaderCoordUpdRewrites()
    Dim Dwg As New DrwDrawing
    Drawing.Feed("1.5,2.25" & vbLf & "5,5" & vbLf & "Old" & vbLf, AddressOf DrawCmdUtils.LeaderText)
    Drawing.Feed(H(Dwg.Added(Of MLeader).Single.ObjectId) & " " & H(Dwg.LineId) & vbLf, AddressOf DrawCmdUtils.LeaderCoordUpd)
    Assert.Matches("^N:2\.250*\\PE:1\.50*$", Dwg.Added(Of MLeader).Single.MText.Contents)
  End Sub

  ''' <summary>DrwLeaDis: a leader from the picked point labelled with the segment's length.</summary>
  <Fact>
  Public Sub LeaderDistLabelsLength()
    Dim Dwg As New DrwDrawing
    Drawing.Feed(H(Dwg.SquareId) & " 4,0" & vbLf & "4,-5" & vbLf, AddressOf DrawCmdUtils.LeaderDist)
    Dim Ml As MLeader = Dwg.Added(Of MLeader).Single
    Assert.Matches("^10\.0*$", Ml.MText.Contents)
    Assert.Equal(New Point3d(4, 0, 0), Ml.GetFirstVertex(0))
  End Sub
  ''' <summary>DrwShaRec: a squared shadow rectangle over the two corners (its outline and shadow as one polyline).</summary>
  <Fact>
  Public Sub ShadowRectangleDraws()
    Dim Dwg As New DrwDrawing
    Drawing.Feed("Squared" & vbLf & "0.1" & vbLf & "4,3" & vbLf & "0,0" & vbLf, AddressOf DrawCmdUtils.ShadowRectangle)
    Dim Pl As Polyline = Dwg.Added(Of Polyline).Last
    Assert.NotEqual(Dwg.SquareId, Pl.ObjectId)
    Dim Ext As Extents3d = Pl.GeometricExtents
    Assert.Equal(0.0, Ext.MinPoint.X, 6)
    Assert.Equal(3.0, Ext.MaxPoint.Y, 1)
  End Sub

  ''' <summary>DrwPlnTrv: the distances along the chosen directions make a polyline, closed by Close.</summary>
  <Fact>
  Public Sub TraverseDrawsPolyline()
    Dim Dwg As New DrwDrawing
    Drawing.Feed("0,0" & vbLf & "East" & vbLf & "5" & vbLf & "North" & vbLf & "3" & vbLf & "Close" & vbLf, AddressOf DrawCmdUtils.Traverse)
    Dim Pl As Polyline = Dwg.Added(Of Polyline).Last
    Assert.True(Pl.Closed)
    Assert.Equal(3, Pl.NumberOfVertices)
    Assert.True(Pl.GetPoint2dAt(2).IsEqualTo(New Point2d(5, 3)))
  End Sub

  ''' <summary>DrwWrpPts: a closed outline round the picked points (the inner one left inside).</summary>
  <Fact>
  Public Sub ShrinkPointsWraps()
    Dim Dwg As New DrwDrawing
    Dim Ids As New List(Of ObjectId)
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim Ms As BlockTableRecord = Tr.GetObject(Dwg.Doc.Database.CurrentSpaceId, OpenMode.ForWrite)
      For Each P As Point3d In {New Point3d(50, 50, 0), New Point3d(60, 50, 0), New Point3d(60, 60, 0), New Point3d(50, 60, 0), New Point3d(54, 55, 0)}
        Ids.Add(Ms.AppendEntity(New DBPoint(P)))
      Next
      Tr.Commit()
    End Using
    Drawing.Feed(String.Join(" ", Ids.Select(AddressOf H)) & vbLf, AddressOf DrawCmdUtils.ShrinkPoints)
    Dim Pl As Polyline = Dwg.Added(Of Polyline).Last
    Assert.True(Pl.Closed)
    Assert.Equal(4, Pl.NumberOfVertices)
  End Sub
  ''' <summary>DrwGrdGen: Accept draws the grid (lines every interval, eastings labelled below) as one block inserted at the window's corner.</summary>
  <Fact>
  Public Sub GridGenDrawsGridBlock()
    Dim Dwg As New DrwDrawing
    Using Frm As New DrawGridGen
      Fire(Frm, "MainForm_Load")
      For Each Nam As String In {"LowEas=100", "HghEas=120", "LowNor=50", "HghNor=60", "HorInt=10", "VerInt=10", "TxtSiz=1", "TicSiz=1", "HorPre=", "HorSuf= E"}
        Fld(Of TextBox)(Frm, Nam.Split("="c)(0)).Text = Nam.Split("="c)(1)
      Next
      Fld(Of ComboBox)(Frm, "NumDec").Text = "0"
      Fld(Of RadioButton)(Frm, "IntLin").Checked = True
      For Each Nam As String In {"LabTop", "LabLft", "LabRgt", "UseCom"}
        Fld(Of CheckBox)(Frm, Nam).Checked = False
      Next
      Fld(Of CheckBox)(Frm, "LabBot").Checked = True
      Fire(Frm, "Accept_Click")
    End Using
    Dim Ins As BlockReference = Dwg.Added(Of BlockReference).Single
    Assert.Equal(New Point3d(100, 50, 0), Ins.Position)
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim Ents As List(Of Entity) = CType(Tr.GetObject(Ins.BlockTableRecord, OpenMode.ForRead), BlockTableRecord).Cast(Of ObjectId).Select(Function(i) CType(Tr.GetObject(i, OpenMode.ForRead), Entity)).ToList
      Assert.Equal(5, Ents.OfType(Of Line).Count)
      Assert.Equal({"100 E", "110 E", "120 E"}, Ents.OfType(Of MText).Select(Function(m) m.Contents))
    End Using
    ' The northings' draw box cleared: only the lines at the eastings are drawn.
    Using Frm As New DrawGridGen
      Fire(Frm, "MainForm_Load")
      For Each Nam As String In {"LowEas=100", "HghEas=120", "LowNor=50", "HghNor=60", "HorInt=10", "VerInt=10", "TicSiz=1"}
        Fld(Of TextBox)(Frm, Nam.Split("="c)(0)).Text = Nam.Split("="c)(1)
      Next
      Fld(Of RadioButton)(Frm, "IntLin").Checked = True
      Fld(Of CheckBox)(Frm, "VerDrw").Checked = False
      Fire(Frm, "Accept_Click")
    End Using
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Assert.Equal(3, CType(Tr.GetObject(Dwg.Added(Of BlockReference).Last.BlockTableRecord, OpenMode.ForRead), BlockTableRecord).Cast(Of ObjectId).Count(Function(i) TypeOf Tr.GetObject(i, OpenMode.ForRead) Is Line))
    End Using
  End Sub
  ''' <summary>DrwTxtOut: Accept draws the text's outlines as closed polylines (curved letters' too), a capital as tall as the size given.</summary>
  <Fact>
  Public Sub TextOutlineDrawsOutlines()
    Dim Dwg As New DrwDrawing
    Dim Before As Integer = Dwg.Added(Of Polyline).Count
    Using Frm As New DrawTextOutline
      Fire(Frm, "MainForm_Load")
      Dim Fnt As ComboBox = Fld(Of ComboBox)(Frm, "FntNam")
      Fnt.SelectedIndex = Math.Max(0, Fnt.Items.IndexOf("DejaVu Sans"))
      Fld(Of TextBox)(Frm, "FntTxt").Text = "OB"
      ' A size that is no number is told, and the dialog stays.
      Fld(Of TextBox)(Frm, "FntSiz").Text = "ten"
      Assert.Equal("Invalid numeric value !!!", Drawing.MessageOf(Sub() Fire(Frm, "Accept_Click")))
      Fld(Of TextBox)(Frm, "FntSiz").Text = "10"
      Fld(Of TextBox)(Frm, "InsHor").Text = "200"
      Fld(Of TextBox)(Frm, "InsVer").Text = "0"
      Fld(Of RadioButton)(Frm, "OutPln").Checked = True
      Fld(Of CheckBox)(Frm, "GrpRes").Checked = False
      Fire(Frm, "Accept_Click")
    End Using
    Dim Outs As List(Of Polyline) = Dwg.Added(Of Polyline).Skip(Before).ToList
    Assert.True(Outs.Count >= 3)
    Assert.True(Outs.All(Function(o) o.Closed))
    Dim Hgt As Double = Outs.Max(Function(o) o.GeometricExtents.MaxPoint.Y - o.GeometricExtents.MinPoint.Y)
    Assert.InRange(Hgt, 9.5, 10.5)
  End Sub
  ''' <summary>DrwTxtOut as solids: the outlines, curved letters' too, become a region extruded to the height given (every letter, a top face each, its holes left out), and the outlines go.</summary>
  <Fact>
  Public Sub TextOutlineExtrudesSolid()
    Dim Dwg As New DrwDrawing
    Dim Before As Integer = Dwg.Added(Of Polyline).Count
    Using Frm As New DrawTextOutline
      Fire(Frm, "MainForm_Load")
      Dim Fnt As ComboBox = Fld(Of ComboBox)(Frm, "FntNam")
      Fnt.SelectedIndex = Math.Max(0, Fnt.Items.IndexOf("DejaVu Sans"))
      Fld(Of TextBox)(Frm, "FntTxt").Text = "OB"
      Fld(Of TextBox)(Frm, "FntSiz").Text = "10"
      Fld(Of TextBox)(Frm, "InsHor").Text = "200"
      Fld(Of TextBox)(Frm, "InsVer").Text = "0"
      Fld(Of RadioButton)(Frm, "OutSol").Checked = True
      Fld(Of TextBox)(Frm, "SolHgt").Text = "5"
      Fire(Frm, "Accept_Click")
    End Using
    Assert.Equal(Before, Dwg.Added(Of Polyline).Count)
    Dim Sol As Solid3d = Dwg.Added(Of Solid3d).Single, Ext As Extents3d = Sol.GeometricExtents
    Assert.Equal(5.0, Ext.MaxPoint.Z - Ext.MinPoint.Z, 9)
    Assert.InRange(Ext.MaxPoint.Y - Ext.MinPoint.Y, 9.5, 10.5)
    Assert.InRange(Ext.MaxPoint.X - Ext.MinPoint.X, 17, 20)
    ' A top face each letter, its holes left out: the middle of the O is on no part of its face.
    Dim Tps As List(Of Point3d()) = Sol.GetFaces.Where(Function(f) f.All(Function(p) Math.Abs(p.Z - Ext.MaxPoint.Z) < 0.000000001)).ToList
    Assert.Equal(2, Tps.Count)
    Dim O As List(Of GenTypeDef.PointXYZ) = Tps.OrderBy(Function(f) f.Min(Function(p) p.X)).First.Select(Function(p) New GenTypeDef.PointXYZ(p.X, p.Y)).ToList
    Assert.False(PntInPolyX(New GenTypeDef.PointXYZ((O.Min(Function(p) p.X) + O.Max(Function(p) p.X)) / 2, (Ext.MinPoint.Y + Ext.MaxPoint.Y) / 2), O, False))
  End Sub
  ''' <summary>DrwLabPrp: the chosen property (1, Area, always offered) labels each picked object with its field until Enter.</summary>
  <Fact>
  Public Sub LabelPropertiesAddsField()
    Dim Dwg As New DrwDrawing
    Dim Out As String = Drawing.Feed("1" & vbLf & H(Dwg.SquareId) & vbLf & "5,5" & vbLf & vbLf, AddressOf DrawCmdUtils.LabelProperties)
    Assert.Contains("DS> Field: Area", Out)
    Dim Mt As MText = Dwg.Added(Of MText).Single
    Assert.Equal("%<\AcObjProp Object(%<\_ObjId " & Dwg.SquareId.ToString.Trim("("c, ")"c) & ">%).Area>%", Mt.Contents)
    Assert.Equal(New Point3d(5, 5, 0), Mt.Location)
  End Sub
  ''' <summary>DrwLinJmp: a boxed jump of the gap's width is put in the picked polyline where the other crosses it.</summary>
  <Fact>
  Public Sub LineJumpAddsBoxedJump()
    Dim Dwg As New DrwDrawing
    Dim JmpId, CrsId As ObjectId
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim Ms As BlockTableRecord = Tr.GetObject(Dwg.Doc.Database.CurrentSpaceId, OpenMode.ForWrite)
      Dim Jmp As New Polyline, Crs As New Polyline
      Jmp.AddVertexAt(0, New Point2d(0, 20), 0, 0, 0) : Jmp.AddVertexAt(1, New Point2d(10, 20), 0, 0, 0)
      Crs.AddVertexAt(0, New Point2d(5, 15), 0, 0, 0) : Crs.AddVertexAt(1, New Point2d(5, 25), 0, 0, 0)
      JmpId = Ms.AppendEntity(Jmp) : CrsId = Ms.AppendEntity(Crs)
      Tr.Commit()
    End Using
    Drawing.Feed("Gap" & vbLf & "2" & vbLf & "Style" & vbLf & "Boxed" & vbLf & "Begin" & vbLf & H(JmpId) & vbLf & H(CrsId) & vbLf, AddressOf DrawCmdUtils.LineJump)
    Dim Pl As Polyline = Dwg.Open(Of Polyline)(JmpId)
    Assert.Equal(6, Pl.NumberOfVertices)
    Assert.True(Pl.GetPoint2dAt(1).IsEqualTo(New Point2d(4, 20)))
    Assert.Equal(1.0, Math.Abs(Pl.GetPoint2dAt(2).Y - 20), 9)
    Assert.True(Pl.GetPoint2dAt(4).IsEqualTo(New Point2d(6, 20)))
  End Sub
  ''' <summary>DrwNetBuf: one outline round the picked line, the distance away from its points and its length.</summary>
  <Fact>
  Public Sub BufferDrawsOutline()
    Dim Dwg As New DrwDrawing
    Dim LinId As ObjectId
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      LinId = CType(Tr.GetObject(Dwg.Doc.Database.CurrentSpaceId, OpenMode.ForWrite), BlockTableRecord).AppendEntity(New Line(New Point3d(100, 0, 0), New Point3d(110, 0, 0)))
      Tr.Commit()
    End Using
    Dim Before As Integer = Dwg.Added(Of Polyline).Count
    Drawing.Feed(H(LinId) & vbLf & "1" & vbLf, AddressOf DrawCmdUtils.Buffer)
    Dim Outs As List(Of Polyline) = Dwg.Added(Of Polyline).Skip(Before).ToList
    Assert.Single(Outs)
    Dim Ext As Extents3d = Outs(0).GeometricExtents
    Assert.Equal(99.0, Ext.MinPoint.X, 2)
    Assert.Equal(111.0, Ext.MaxPoint.X, 2)
    Assert.Equal(1.0, Ext.MaxPoint.Y, 2)
    ' A line from the world origin: its segment is covered too, one outline.
    Before = Dwg.Added(Of Polyline).Count
    Drawing.Feed(H(Dwg.LineId) & vbLf & "1" & vbLf, AddressOf DrawCmdUtils.Buffer)
    Assert.Single(Dwg.Added(Of Polyline).Skip(Before))
  End Sub
  ''' <summary>DrwLinJmp with style None: the polyline is cut at the crossing into two pieces that stop half the gap short of it.</summary>
  <Fact>
  Public Sub LineJumpNoneSplits()
    Dim Dwg As New DrwDrawing
    Dim JmpId, CrsId As ObjectId
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim Ms As BlockTableRecord = Tr.GetObject(Dwg.Doc.Database.CurrentSpaceId, OpenMode.ForWrite)
      Dim Jmp As New Polyline, Crs As New Polyline
      Jmp.AddVertexAt(0, New Point2d(0, 20), 0, 0, 0) : Jmp.AddVertexAt(1, New Point2d(10, 20), 0, 0, 0)
      Crs.AddVertexAt(0, New Point2d(5, 15), 0, 0, 0) : Crs.AddVertexAt(1, New Point2d(5, 25), 0, 0, 0)
      JmpId = Ms.AppendEntity(Jmp) : CrsId = Ms.AppendEntity(Crs)
      Tr.Commit()
    End Using
    Dim Before As Integer = Dwg.Added(Of Polyline).Count
    Drawing.Feed("Gap" & vbLf & "2" & vbLf & "Style" & vbLf & "None" & vbLf & "Begin" & vbLf & H(JmpId) & vbLf & H(CrsId) & vbLf, AddressOf DrawCmdUtils.LineJump)
    Dim Pcs As List(Of Polyline) = Dwg.Added(Of Polyline).Skip(Before - 1).ToList
    Assert.Equal(2, Pcs.Count)
    Assert.True(Pcs(0).GetPoint2dAt(1).IsEqualTo(New Point2d(4, 20)))
    Assert.True(Pcs(1).GetPoint2dAt(0).IsEqualTo(New Point2d(6, 20)))
    ' At an elevation the crossing is measured in plan, and the cut is the same.
    Dim ElvJmp As New Polyline With {.Elevation = 3}, ElvCrs As New Polyline With {.Elevation = 3}
    ElvJmp.AddVertexAt(0, New Point2d(0, 40), 0, 0, 0) : ElvJmp.AddVertexAt(1, New Point2d(10, 40), 0, 0, 0)
    ElvCrs.AddVertexAt(0, New Point2d(5, 35), 0, 0, 0) : ElvCrs.AddVertexAt(1, New Point2d(5, 45), 0, 0, 0)
    JmpId = Drawing.Add(Dwg, ElvJmp) : CrsId = Drawing.Add(Dwg, ElvCrs)
    Before = Dwg.Added(Of Polyline).Count
    Drawing.Feed("Gap" & vbLf & "2" & vbLf & "Style" & vbLf & "None" & vbLf & "Begin" & vbLf & H(JmpId) & vbLf & H(CrsId) & vbLf, AddressOf DrawCmdUtils.LineJump)
    Assert.Equal(2, Dwg.Added(Of Polyline).Skip(Before - 1).Count)
  End Sub
  ''' <summary>HatBufOfs goes outward whichever way the loop runs (a clockwise loop as a counter-clockwise one).</summary>
  <Fact>
  Public Sub BufferOffsetOutwardForClockwiseLoop()
    Dim Dwg As New DrwDrawing
    Dim HatId As ObjectId
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim Ms As BlockTableRecord = Tr.GetObject(Dwg.Doc.Database.CurrentSpaceId, OpenMode.ForWrite)
      Dim Sq As New Polyline
      For Each P As Point2d In {New Point2d(20, 0), New Point2d(20, 4), New Point2d(24, 4), New Point2d(24, 0)}
        Sq.AddVertexAt(Sq.NumberOfVertices, P, 0, 0, 0)
      Next
      Sq.Closed = True
      Dim SqId As ObjectId = Ms.AppendEntity(Sq)
      Dim Hat As New Hatch
      HatId = Ms.AppendEntity(Hat)
      Hat.AppendLoop(HatchLoopTypes.External, New ObjectIdCollection({SqId}))
      Tr.Commit()
    End Using
    Drawing.Feed(H(HatId) & vbLf & "0.5" & vbLf, AddressOf HatchCmdUtils.BufferOffset)
    Dim Ext As Extents3d = Dwg.Added(Of Polyline).Last.GeometricExtents
    Assert.True(Ext.MinPoint.IsEqualTo(New Point3d(19.5, -0.5, 0)))
    Assert.True(Ext.MaxPoint.IsEqualTo(New Point3d(24.5, 4.5, 0)))
  End Sub
End Class
