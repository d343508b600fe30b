Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports System.Reflection
Imports System.Windows.Forms
Imports ZalvaVio

''' <summary>Inquiry, display and general jobs, each run as AppCommands runs it, behind the licence gate.</summary>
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
    ' Architectural units: 30 units show as feet and inches.
    Dim Old As Object = Bricscad.ApplicationServices.Application.GetSystemVariable("LUNITS")
    Bricscad.ApplicationServices.Application.SetSystemVariable("LUNITS", 4)
    Try
      Assert.Contains("DS> Horz: 2'-6""", Drawing.Feed("0,0" & vbLf & "30,0" & vbLf, Sub() InqCmdUtils.Dist2Point()))
    Finally
      Bricscad.ApplicationServices.Application.SetSystemVariable("LUNITS", Old)
    End Try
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
      L.XData = New ResultBuffer(New TypedValue(DxfCode.ExtendedDataRegAppName, "ZVTEST"), New TypedValue(DxfCode.ExtendedDataAsciiString, "x"))
      Tr.Commit()
    End Using
    Dim Out As String = Drawing.Feed(D.LineId.Handle.ToString & " " & D.CircleId.Handle.ToString & vbLf, Sub() MiscCmdUtils.AppIdList())
    Assert.Contains("ZVTEST", Out)
    Assert.Contains("DS> Object has no extended entity data", Out)
  End Sub

  ''' <summary>GenAidDel: the checked unused name is deleted, the one that xdata uses is kept; nothing checked gives a message.</summary>
  <Fact>
  Public Sub AppIdDeleteKeepsUsedNames()
    Dim D As New Drawing
    AddApp(D, "ZVUSED", True) : AddApp(D, "ZVFREE", False)
    Using F As New AppIdDelete
      Fire(F, "MainForm_Load")
      Dim Lst As CheckedListBox = Fld(Of CheckedListBox)(F, "AppLst")
      Assert.Contains("DS> No Application Names Checked", Drawing.Feed("", Sub() Fire(F, "Accept_Click")))
      Lst.SetItemChecked(Lst.Items.IndexOf("ZVUSED"), True)
      Lst.SetItemChecked(Lst.Items.IndexOf("ZVFREE"), True)
      Dim Out As String = Drawing.Feed("", Sub() Fire(F, "Accept_Click"))
      Assert.Contains("ZVUSED is in use", Out)
      Assert.Contains("DS> 1 Application Name(s) Deleted.", Out)
      Assert.Contains("ZVUSED", Lst.Items.Cast(Of String))
      Assert.DoesNotContain("ZVFREE", Lst.Items.Cast(Of String))
    End Using
  End Sub

  ''' <summary>GenAidRen: the picked name takes the typed one; an empty new name gives a message.</summary>
  <Fact>
  Public Sub AppIdRenameRenames()
    Dim D As New Drawing
    AddApp(D, "ZVOLD", False)
    Using F As New AppIdRename
      Fire(F, "MainForm_Load")
      Dim Cmb As ComboBox = Fld(Of ComboBox)(F, "OldNam")
      Cmb.SelectedItem = "ZVOLD"
      Assert.Contains("DS> Pick an Application Name", Drawing.Feed("", Sub() Fire(F, "Accept_Click")))
      Fld(Of TextBox)(F, "NewNam").Text = "ZVNEW"
      Drawing.Feed("", Sub() Fire(F, "Accept_Click"))
      Assert.Contains("ZVNEW", Cmb.Items.Cast(Of String))
      Assert.DoesNotContain("ZVOLD", Cmb.Items.Cast(Of String))
    End Using
  End Sub

  ''' <summary>GenPtsExp: the selected objects' points are written by the template.</summary>
  <Fact>
  Public Sub PntExportWritesTemplate()
    Dim D As New Drawing
    Dim FilNam As String = Path.Combine(Path.GetTempPath, "zalvavio-tests-pointexport.csv")
    Using F As New PntExport
      ' The pick shows the form again, which loads it (its saved settings) the first time.
      Drawing.Feed(D.LineId.Handle.ToString & vbLf, Sub() Fire(F, "SelObj_Click"))
      Fld(Of TextBox)(F, "FilNam").Text = FilNam
      Fld(Of TextBox)(F, "FmtStr").Text = "P [X];[Y];[Z]"
      Fld(Of ComboBox)(F, "NumDec").Text = "TrimZero"
      Drawing.Feed("", Sub() Fire(F, "Accept_Click"))
    End Using
    Dim Lines As String() = File.ReadAllLines(FilNam)
    Assert.Contains("P 0;0;0", Lines)
    Assert.Contains("P 10;0;5", Lines)
  End Sub

  ''' <summary>InqColUse: the picked objects' colours other than ByLayer, each with its layers.</summary>
  <Fact>
  Public Sub ColorsUsedListsColours()
    Dim D As New Drawing
    Using Tr As Transaction = D.Doc.Database.TransactionManager.StartTransaction
      CType(Tr.GetObject(D.LineId, OpenMode.ForWrite), Entity).ColorIndex = 1
      Tr.Commit()
    End Using
    Using F As New InqColorsUsed
      ' Showing the form loads it as the modal dialog does (the load shows it, then asks for the selection).
      Drawing.Feed(D.HandleList & vbLf, Sub() F.Show())
      Dim Grd As DataGridView = Fld(Of DataGridView)(F, "PrcGrd")
      Assert.Equal(1, Grd.Rows.Cast(Of DataGridViewRow).Count(Function(R) Not R.IsNewRow))
      Assert.Equal("0", CStr(Grd.Rows(0).Cells(1).Value))
    End Using
  End Sub

  ''' <summary>InqObjClo: the nearest of the picked curves to the point is reported and LASTPOINT set to it; the text (not linear) is passed over.</summary>
  <Fact>
  Public Sub ClosestObjectMeasuresNearest()
    Dim D As New Drawing
    Dim Out As String = Drawing.Feed("5,3,2.5" & vbLf & D.HandleList & vbLf, Sub() InqCmdUtils.ClosestObject())
    Assert.Matches("DS> Closest Object: 3\.0+", Out)
    Dim Lst As Point3d = CType(Bricscad.ApplicationServices.Application.GetSystemVariable("LASTPOINT"), Point3d)
    Assert.Equal(5.0, Lst.X, 6) : Assert.Equal(0.0, Lst.Y, 6)
  End Sub

  ''' <summary>InqDisObj: the distance along the object between two points on it; OSMODE is put back after.</summary>
  <Fact>
  Public Sub DistOnObjectMeasuresAlong()
    Dim D As New Drawing
    Dim Osm As Object = Bricscad.ApplicationServices.Application.GetSystemVariable("OSMODE")
    Dim Out As String = Drawing.Feed(D.CircleId.Handle.ToString & vbLf & "12,10" & vbLf & "8,10" & vbLf, Sub() InqCmdUtils.DistOnObject())
    Assert.Matches("DS> Distance Between Points: 6\.28", Out)
    Assert.Equal(Osm, Bricscad.ApplicationServices.Application.GetSystemVariable("OSMODE"))
  End Sub

  ''' <summary>InqCrdPre and InqDisPre: a point's coordinates and a distance with 16 decimals.</summary>
  <Fact>
  Public Sub PrecisionShowsSixteenPlaces()
    Dim D As New Drawing
    Assert.Contains("DS> X: 1.5000000000000000 Y: 2.0000000000000000", Drawing.Feed("1.5,2" & vbLf, Sub() InqCmdUtils.CoordPrecision()))
    Assert.Contains("DS> Distance: 5.0000000000000000", Drawing.Feed("0,0" & vbLf & "3,4" & vbLf, Sub() InqCmdUtils.DistPrecision()))
  End Sub

  ''' <summary>DisSpcTog: on the Model tab there is no paper space to switch to, and it says so.</summary>
  <Fact>
  Public Sub SpaceToggleOnModelTabExplains()
    Dim D As New Drawing
    Assert.Contains("DS> Set TILEMODE Variable to 0", Drawing.Feed("", Sub() DisCmdUtils.SpaceToggle()))
  End Sub

  ''' <summary>AU: a unitless drawing has no alternate; in metres the alternate (feet) and its scale are shown.</summary>
  <Fact>
  Public Sub AltUnitsNeedsDrawingUnits()
    Dim D As New Drawing
    D.Doc.Database.Insunits = 0
    Assert.Contains("Unitless (INSUNITS=0)", Drawing.Feed("", Sub() MiscCmdUtils.AltUnits()))
    D.Doc.Database.Insunits = 6
    Assert.Contains("Current (", Drawing.Feed("*cancel*" & vbLf, Sub() MiscCmdUtils.AltUnits()))
  End Sub

  ''' <summary>InqRecLst: a closed four-point polyline is listed with its area and sides; one of five points is named as not a rectangle.</summary>
  <Fact>
  Public Sub RectangleListReportsRectangles()
    Dim D As New Drawing
    Dim Rec As ObjectId = AddPoly(D, {New Point2d(0, 0), New Point2d(4, 0), New Point2d(4, 2), New Point2d(0, 2)})
    Dim Fiv As ObjectId = AddPoly(D, {New Point2d(0, 0), New Point2d(4, 0), New Point2d(4, 2), New Point2d(2, 3), New Point2d(0, 2)})
    Dim Out As String = Drawing.Feed(Rec.Handle.ToString & " " & Fiv.Handle.ToString & vbLf & "No" & vbLf, Sub() InqCmdUtils.RectangleList())
    Assert.Matches("2\.00,1\.00,0\.00\s+8\.000\s+12\.000", Out)
    Assert.Contains("has more or less than 4 points", Out)
  End Sub

  ''' <summary>InqDwgSta: the drawing report (HTML in the temp folder) counts the tables and each layout's objects.</summary>
  <Fact>
  Public Sub DrawingReportCountsObjects()
    Dim D As New Drawing
    Dim FilNam As String = Path.Combine(Path.GetTempPath, "tempfile.htm")
    If File.Exists(FilNam) Then File.Delete(FilNam)
    Try
      Drawing.Feed("", Sub() InqCmdUtils.DrawingReport())
    Catch Ex As System.ComponentModel.Win32Exception
      ' Opening the report in a browser (Process.Start) has no program here.
    End Try
    Dim Htm As String = File.ReadAllText(FilNam)
    Assert.Contains("Layers", Htm)
    Assert.Contains("Circle", Htm)
  End Sub

  Private Shared Function AddPoly(D As Drawing, Pts As Point2d()) As ObjectId
    Using Tr As Transaction = D.Doc.Database.TransactionManager.StartTransaction
      Dim Ms As BlockTableRecord = Tr.GetObject(D.Doc.Database.CurrentSpaceId, OpenMode.ForWrite)
      Dim Pl As New Polyline
      For I As Integer = 0 To Pts.Length - 1
        Pl.AddVertexAt(I, Pts(I), 0, 0, 0)
      Next
      Pl.Closed = True
      Dim Id As ObjectId = Ms.AppendEntity(Pl)
      Tr.AddNewlyCreatedDBObject(Pl, True)
      Tr.Commit()
      Return Id
    End Using
  End Function

  ''' <summary>GenDwgNot: the notes typed are kept as the drawing's comments and shown again on the next opening.</summary>
  <Fact>
  Public Sub DwgNotesKeepsComments()
    Dim D As New Drawing
    Using F As New GenDwgNotes
      Fire(F, "MainForm_Load")
      Fld(Of TextBox)(F, "NotTxt").Text = "check levels"
      Drawing.Feed("", Sub() Fire(F, "Accept_Click"))
    End Using
    Using F As New GenDwgNotes
      Fire(F, "MainForm_Load")
      Assert.Equal("check levels", Fld(Of TextBox)(F, "NotTxt").Text)
    End Using
  End Sub

  ''' <summary>DisOrdLay: the layer moved to the head of the list is drawn on top.</summary>
  <Fact>
  Public Sub OrderByLayerPutsFirstOnTop()
    Dim D As New Drawing
    LayerAdd(D.Doc.Database, "Top")
    Using Tr As Transaction = D.Doc.Database.TransactionManager.StartTransaction
      CType(Tr.GetObject(D.LineId, OpenMode.ForWrite), Entity).Layer = "Top"
      Tr.Commit()
    End Using
    Using F As New DisOrderByLayer
      Fire(F, "MainForm_Load")
      Dim Lst As ListBox = Fld(Of ListBox)(F, "LayLst")
      Lst.SelectedItem = "Top"
      Fire(F, "MovUp_Click")
      Assert.Equal("Top", CStr(Lst.Items(0)))
      Drawing.Feed("", Sub() Fire(F, "Accept_Click"))
    End Using
    Using Tr As Transaction = D.Doc.Database.TransactionManager.StartTransaction
      Dim Ms As BlockTableRecord = Tr.GetObject(D.Doc.Database.CurrentSpaceId, OpenMode.ForRead)
      Dim Ord As DrawOrderTable = Tr.GetObject(Ms.DrawOrderTableId, OpenMode.ForRead)
      Dim Ids As ObjectIdCollection = Ord.GetFullDrawOrder(0)
      Assert.Equal(D.LineId, Ids(Ids.Count - 1))
    End Using
  End Sub

  ''' <summary>DisFmtScr: Check All then OK switches every screen element on.</summary>
  <Fact>
  Public Sub FormatScreenSetsVariables()
    Dim D As New Drawing
    Bricscad.ApplicationServices.Application.SetSystemVariable("UCSICON", 0)
    Using F As New DisFormatScreen
      Fire(F, "MainForm_Load")
      Fire(F, "ChkAll_Click")
      Drawing.Feed("", Sub() Fire(F, "Accept_Click"))
    End Using
    Assert.Equal(1, CInt(Bricscad.ApplicationServices.Application.GetSystemVariable("UCSICON")))
    Assert.Equal(3, CInt(Bricscad.ApplicationServices.Application.GetSystemVariable("DYNMODE")))
  End Sub

  ''' <summary>InqDotNet: the loaded assemblies are listed with their versions, the plug-in among them.</summary>
  <Fact>
  Public Sub DotNetListsAssemblies()
    Dim D As New Drawing
    Using F As New InqDotNet
      Fire(F, "MainForm_Load")
      Dim Grd As DataGridView = Fld(Of DataGridView)(F, "DisGrd")
      Assert.Contains(Grd.Rows.Cast(Of DataGridViewRow), Function(R) CStr(R.Cells(0).Value) = "ZalvaVio.dll")
    End Using
  End Sub

  ''' <summary>DisFltNum and DisFltKey: a key sends its character to the command line.</summary>
  <Fact>
  Public Sub KeyPadsSendCharacters()
    Dim D As New Drawing
    Using P As New DisFltNumPad
      Assert.Contains("Command: 5", Drawing.Queued(Sub() Fire(P, "N5_Click")))
    End Using
    Using P As New DisFltKeyboard
      Fire(P, "MainForm_Load")
      Dim Btn As Button = Fld(Of FlowLayoutPanel)(P, "KeyPnl").Controls.Cast(Of Button).First(Function(B) B.Text = "Q")
      Assert.Contains("Command: Q", Drawing.Queued(Sub() Btn.PerformClick()))
    End Using
  End Sub

  ''' <summary>DisFltRel: a direction button sends @distance&lt;angle; without a distance it says so.</summary>
  <Fact>
  Public Sub RelativeSendsPolarPoint()
    Dim D As New Drawing
    Using P As New DisFltRelative
      Fire(P, "MainForm_Load")
      Dim Btn As Button = Fld(Of FlowLayoutPanel)(P, "DirPnl").Controls.Cast(Of Button).First(Function(B) CInt(B.Tag) = 90)
      Assert.Contains("DS> Enter a Distance first", Drawing.Queued(Sub() Btn.PerformClick()))
      Fld(Of TextBox)(P, "DisTxt").Text = "2.5"
      Assert.Contains("Command: @2.5<90", Drawing.Queued(Sub() Btn.PerformClick()))
    End Using
  End Sub

  ''' <summary>DisFltDwg: a drawing's button makes it the active drawing.</summary>
  <Fact>
  Public Sub DwgStripActivatesDrawing()
    Dim D1 As New Drawing
    Dim D2 As New Drawing
    Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument = D2.Doc
    Using P As New DisFltDwgStrip
      Fire(P, "MainForm_Load")
      Dim Btn As Button = Fld(Of FlowLayoutPanel)(P, "DwgPnl").Controls.Cast(Of Button).First(Function(B) B.Tag Is D1.Doc)
      Btn.PerformClick()
      Assert.Same(D1.Doc, Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument)
    End Using
  End Sub

  ''' <summary>DisFltOsn: Clear All then Endpoint sets OSMODE 1; OSMODE set elsewhere ticks its boxes.</summary>
  <Fact>
  Public Sub OsnapsFollowOsmode()
    Dim D As New Drawing
    Using P As New DisFltOsnaps
      Fire(P, "MainForm_Load")
      Fire(P, "ClrAll_Click")
      Fld(Of CheckBox)(P, "Endpoint").Checked = True
      Assert.Equal(1, CInt(Bricscad.ApplicationServices.Application.GetSystemVariable("OSMODE")) And 16383)
      Bricscad.ApplicationServices.Application.SetSystemVariable("OSMODE", 2)
      Assert.True(Fld(Of CheckBox)(P, "Midpoint").Checked)
      Assert.False(Fld(Of CheckBox)(P, "Endpoint").Checked)
    End Using
  End Sub

  ''' <summary>DisZomCmd: Objects zooms to the picked objects' extents with a 5% margin.</summary>
  <Fact>
  Public Sub ZoomCommandZoomsToObjects()
    Dim D As New Drawing
    Dim Out As String = Drawing.Queued(Sub() Drawing.Feed("Objects" & vbLf & D.CircleId.Handle.ToString & vbLf, Sub() DisCmdUtils.ZoomCommand()))
    Assert.Contains("Command: _.ZOOM _Window 7.8,7.8 12.2,12.2", Out)
  End Sub

  ''' <summary>QTR: the quarter point of the picked line is entered on the command line.</summary>
  <Fact>
  Public Sub QuarterSnapEntersQuarterPoint()
    Dim D As New Drawing
    Dim Lin As ObjectId
    Using Tr As Transaction = D.Doc.Database.TransactionManager.StartTransaction
      Dim Ms As BlockTableRecord = Tr.GetObject(D.Doc.Database.CurrentSpaceId, OpenMode.ForWrite)
      Lin = Ms.AppendEntity(New Line(New Point3d(0, 20, 0), New Point3d(8, 20, 0)))
      Tr.Commit()
    End Using
    Dim Out As String = Drawing.Queued(Sub() Drawing.Feed(Lin.Handle.ToString & " 1,20" & vbLf, Sub() InqCmdUtils.QuarterSnap()))
    Assert.Matches("Command: 2,20,0", Out)
  End Sub

  ''' <summary>DO2: the point at a station and offset from the picked object is entered on the command line.</summary>
  <Fact>
  Public Sub PntStaOffsetEntersPoint()
    Dim D As New Drawing
    Dim Lin As ObjectId
    Using Tr As Transaction = D.Doc.Database.TransactionManager.StartTransaction
      Dim Ms As BlockTableRecord = Tr.GetObject(D.Doc.Database.CurrentSpaceId, OpenMode.ForWrite)
      Lin = Ms.AppendEntity(New Line(New Point3d(0, 20, 0), New Point3d(8, 20, 0)))
      Tr.Commit()
    End Using
    Dim Out As String = Drawing.Queued(Sub() Drawing.Feed(Lin.Handle.ToString & vbLf & "3" & vbLf & "2" & vbLf, Sub() InqCmdUtils.PntStaOffset()))
    Assert.Matches("Command: 3(\.0+\d*)?,(18|22)(\.0+\d*|\.9+\d*|,)", Out)
  End Sub

  ''' <summary>GenVarEdt: the picked variable's value is shown (a point's as x,y,z), and Change sets the typed one.</summary>
  <Fact>
  Public Sub VariableEditChangesValue()
    Dim D As New Drawing
    Dim Old As Object = Bricscad.ApplicationServices.Application.GetSystemVariable("LUPREC")
    Try
      Using F As New VariableEdit
        Drawing.Queued(Sub() Fire(F, "MainForm_Load"))
        Dim Lst As ListBox = Fld(Of ListBox)(F, "VarLst")
        Assert.Equal(DwgVariables.AllVarDetails.Where(Function(v) v.Split(","c)(3) <> "D").Select(Function(v) v.Split(","c)(4)), Lst.Items.Cast(Of String))
        Lst.SelectedItem = "LUPREC"
        Assert.Equal(CStr(Old), Fld(Of TextBox)(F, "VarVal").Text)
        Fld(Of TextBox)(F, "VarVal").Text = "6"
        Fire(F, "VarChg_Click")
        Assert.Equal(6, CInt(Bricscad.ApplicationServices.Application.GetSystemVariable("LUPREC")))
        Assert.Empty(Drawing.AnswerWindows(IO.Path.Combine(IO.Path.GetTempPath, "zalvavio-tests-varedit"), {}, Sub() Lst.SelectedItem = "EXTMIN"))
        Dim Ext As Point3d = Bricscad.ApplicationServices.Application.GetSystemVariable("EXTMIN")
        Assert.Equal({Ext.X, Ext.Y, Ext.Z}, Fld(Of TextBox)(F, "VarVal").Text.Split(","c).Select(Function(v) CDbl(v)))
        Drawing.Queued(Sub() Fire(F, "Accept_Click"))
      End Using
    Finally
      Bricscad.ApplicationServices.Application.SetSystemVariable("LUPREC", Old)
    End Try
  End Sub

  ''' <summary>ImpGraFil and ImpShpFil read the picked file with LoadFileData (after the file dialog): a CGM polyline (32-bit points) becomes a polyline in the block; an SVG small arc from 0,0 to 2,0 (radius 2) rises to 0.268 only; an unknown extension is refused; CGM polygons close and arcs keep their angles; SVG paths, polylines, rects and styled text are read as drawn.</summary>
  <Fact>
  Public Sub LoadFileDataReadsCgmPolyline()
    Dim D As New Drawing
    Dim FilNam As String = Path.Combine(Path.GetTempPath, "zalvavio-tests-graphic.cgm")
    Dim Byts As New List(Of Byte)
    Dim Wrd As Action(Of Integer) = Sub(W) Byts.AddRange({CByte((W >> 8) And 255), CByte(W And 255)})
    Dim Int As Action(Of Integer) = Sub(V) Byts.AddRange(BitConverter.GetBytes(V).Reverse)
    Wrd((4 << 12) Or (1 << 5) Or 16) : Int(0) : Int(0) : Int(100) : Int(-50)
    Wrd(2 << 5)
    File.WriteAllBytes(FilNam, Byts.ToArray)
    Using Tr As Transaction = D.Doc.Database.TransactionManager.StartTransaction
      Dim Blk As New BlockTableRecord With {.Name = "IMPORTED"}
      CType(Tr.GetObject(D.Doc.Database.BlockTableId, OpenMode.ForWrite), BlockTable).Add(Blk)
      Tr.AddNewlyCreatedDBObject(Blk, True)
      Assert.True(LoadFileData(Blk, FilNam))
      Dim Pl As Polyline = Blk.Cast(Of ObjectId).Select(Function(I) Tr.GetObject(I, OpenMode.ForRead)).OfType(Of Polyline).Single
      Assert.Equal(New Point2d(100, -50), Pl.GetPoint2dAt(1))
      File.WriteAllText(Path.ChangeExtension(FilNam, ".svg"), "<svg><path d=""M 0 0 A 2 2 0 0 1 2 0""/></svg>")
      Assert.True(LoadFileData(Blk, Path.ChangeExtension(FilNam, ".svg")))
      Dim Arc As Polyline = Blk.Cast(Of ObjectId).Select(Function(I) Tr.GetObject(I, OpenMode.ForRead)).OfType(Of Polyline).Last
      Assert.Equal({0.0, 0.268}, {Arc.GeometricExtents.MinPoint.Y, Arc.GeometricExtents.MaxPoint.Y}.Select(Function(Y) Math.Round(Y, 3)))
      Assert.False(LoadFileData(Blk, Path.ChangeExtension(FilNam, ".xyz")))
      ' A CGM polygon is closed; the arc through (10,0), (0,10) and (-10,0) runs from 0 to pi.
      Byts.Clear()
      Wrd((4 << 12) Or (7 << 5) Or 24) : Int(0) : Int(0) : Int(10) : Int(0) : Int(10) : Int(10)
      Wrd((4 << 12) Or (13 << 5) Or 24) : Int(10) : Int(0) : Int(0) : Int(10) : Int(-10) : Int(0)
      Wrd(2 << 5)
      File.WriteAllBytes(FilNam, Byts.ToArray)
      Dim Blk2 As New BlockTableRecord With {.Name = "IMPORTED2"}
      CType(Tr.GetObject(D.Doc.Database.BlockTableId, OpenMode.ForWrite), BlockTable).Add(Blk2)
      Tr.AddNewlyCreatedDBObject(Blk2, True)
      Assert.True(LoadFileData(Blk2, FilNam))
      Dim Ents As List(Of DBObject) = Blk2.Cast(Of ObjectId).Select(Function(I) Tr.GetObject(I, OpenMode.ForRead)).ToList
      Assert.True(Ents.OfType(Of Polyline).Single.Closed)
      Assert.Equal({0.0, Math.Round(Math.PI, 6)}, {Ents.OfType(Of Arc).Single.StartAngle, Ents.OfType(Of Arc).Single.EndAngle}.Select(Function(A) Math.Round(A, 6)))
      ' SVG: pairs after a move are lines and Z goes back to the subpath's start; polyline points split
      ' by spaces alone stay open; a style of several properties sets the text height; a rect with a
      ' translate is read; an empty path ends.
      File.WriteAllText(Path.ChangeExtension(FilNam, ".svg"), "<svg><path d=""M 0 0 10 0 10 10 Z m 0 -20 l 5 0""/><polyline points=""0 0 4 0 4 4""/>" &
        "<text style=""font-size:10px;font-family:Arial"">Hi</text><rect width=""2"" height=""1"" transform=""translate(5,5)""/><path d=""""/></svg>")
      Dim Blk3 As New BlockTableRecord With {.Name = "IMPORTED3"}
      CType(Tr.GetObject(D.Doc.Database.BlockTableId, OpenMode.ForWrite), BlockTable).Add(Blk3)
      Tr.AddNewlyCreatedDBObject(Blk3, True)
      Dim Run As Threading.Tasks.Task(Of Boolean) = Threading.Tasks.Task.Run(Function() LoadFileData(Blk3, Path.ChangeExtension(FilNam, ".svg")))
      Assert.True(Run.Wait(20000) AndAlso Run.Result)
      Ents = Blk3.Cast(Of ObjectId).Select(Function(I) Tr.GetObject(I, OpenMode.ForRead)).ToList
      Assert.Equal({"3 True", "2 False", "3 False", "4 True"}, Ents.OfType(Of Polyline).Select(Function(P) P.NumberOfVertices & " " & P.Closed))
      Assert.Equal(New Point2d(0, 20), Ents.OfType(Of Polyline).ElementAt(1).GetPoint2dAt(0))
      Assert.Equal(6.9, Math.Round(Ents.OfType(Of MText).Single.TextHeight, 3))
    End Using
  End Sub

  ''' <summary>DisFltPik: on "Layer On/Off" the layers are listed ticked when on, and clearing a tick turns the layer off.</summary>
  <Fact>
  Public Sub PickListTurnsLayerOff()
    Dim D As New Drawing
    LayerAdd(D.Doc.Database, "Walls")
    Using P As New DisFltPickList
      Fire(P, "MainForm_Load")
      Fld(Of ComboBox)(P, "OptPop").Text = "Layer On/Off"
      Dim Chk As CheckedListBox = Fld(Of CheckedListBox)(P, "ChkBox")
      Dim Idx As Integer = Chk.Items.IndexOf("Walls")
      Assert.True(Chk.GetItemChecked(Idx))
      Chk.SetItemChecked(Idx, False)
    End Using
    Using Tr As Transaction = D.Doc.Database.TransactionManager.StartTransaction
      Dim Lt As LayerTable = Tr.GetObject(D.Doc.Database.LayerTableId, OpenMode.ForRead)
      Assert.True(CType(Tr.GetObject(Lt("Walls"), OpenMode.ForRead), LayerTableRecord).IsOff)
    End Using
  End Sub

  ''' <summary>DisFltSta: the layer-state list opens with its empty entry chosen, and is made again when another drawing becomes current.</summary>
  <Fact>
  Public Sub LayerStateListsOnLoad()
    Dim D1 As New Drawing
    Using P As New DisFltLayerState
      Fire(P, "MainForm_Load")
      Dim Cmb As ComboBox = Fld(Of ComboBox)(P, "StaLst")
      Assert.Equal(0, Cmb.SelectedIndex)
      Cmb.Items.Add("stale")
      Dim D2 As New Drawing
      Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument = D2.Doc
      Assert.Equal(1, Cmb.Items.Count)
    End Using
  End Sub

  ''' <summary>InqDetLst: the picked object's properties are listed with their values.</summary>
  <Fact>
  Public Sub DetailListShowsProperties()
    Dim D As New Drawing
    Using F As New InqDetailList
      Drawing.Feed(D.CircleId.Handle.ToString & vbLf, Sub() Fire(F, "SelObj_Click"))
      Dim Itm As List(Of String) = Fld(Of ListBox)(F, "DetLst").Items.Cast(Of String).ToList
      Assert.Contains("Type: Circle", Itm)
      Assert.Contains("Radius: 2", Itm)
    End Using
  End Sub

  ''' <summary>InqGrdLst: the selected objects in a grid, written to the command line by List; List with none says so.</summary>
  <Fact>
  Public Sub GridListListsSelection()
    Dim D As New Drawing
    Using F As New InqGridList
      Assert.Contains("DS> No Objects Listed", Drawing.Feed("", Sub() Fire(F, "PrtCmd_Click")))
      Drawing.Feed(D.HandleList & vbLf, Sub() Fire(F, "SelObj_Click"))
      Dim Out As String = Drawing.Feed("", Sub() Fire(F, "PrtCmd_Click"))
      Assert.Matches(D.CircleId.Handle.ToString & "\s+Circle\s+0", Out)
      Assert.Matches(D.TextId.Handle.ToString & "\s+DBText\s+0", Out)
    End Using
  End Sub

  ''' <summary>DisVueLyo: the picked view is shown in the picked layout, made current; with no view picked it says so.</summary>
  <Fact>
  Public Sub VueSetLayoutShowsView()
    Dim D As New Drawing
    Using Tr As Transaction = D.Doc.Database.TransactionManager.StartTransaction
      Dim Vt As ViewTable = Tr.GetObject(D.Doc.Database.ViewTableId, OpenMode.ForWrite)
      Dim Vr As New ViewTableRecord With {.Name = "Plan", .CenterPoint = New Point2d(5, 6), .Height = 4, .Width = 8}
      Vt.Add(Vr) : Tr.AddNewlyCreatedDBObject(Vr, True)
      Tr.Commit()
    End Using
    Using F As New DisVueSetLayout
      Fire(F, "MainForm_Load")
      Assert.Contains("DS> Pick a View and a Layout", Drawing.Feed("", Sub() Fire(F, "Accept_Click")))
      Fld(Of ListBox)(F, "VueLst").SelectedItem = "Plan"
      Fld(Of ListBox)(F, "LyoLst").SelectedItem = "Model"
      Drawing.Feed("", Sub() Fire(F, "Accept_Click"))
    End Using
    Assert.Equal(New Point2d(5, 6), D.Doc.Editor.GetCurrentView.CenterPoint)
    Assert.Equal("Model", CStr(Bricscad.ApplicationServices.Application.GetSystemVariable("CTAB")))
  End Sub

  ''' <summary>InqPstLst: each layout with its plot style table, listed on the command line.</summary>
  <Fact>
  Public Sub PstListShowsStyleSheets()
    Dim D As New Drawing
    Using Tr As Transaction = D.Doc.Database.TransactionManager.StartTransaction
      For Each Ent As DBDictionaryEntry In CType(Tr.GetObject(D.Doc.Database.LayoutDictionaryId, OpenMode.ForRead), DBDictionary)
        Dim Lo As Layout = Tr.GetObject(Ent.Value, OpenMode.ForWrite)
        If Lo.LayoutName = "Model" Then Lo.CurrentStyleSheet = "mono.ctb"
      Next
      Tr.Commit()
    End Using
    Using F As New InqPstList
      Fire(F, "MainForm_Load")
      Assert.Matches("Model\s+mono\.ctb", Drawing.Feed("", Sub() Fire(F, "PrtCmd_Click")))
    End Using
  End Sub

  ''' <summary>InqPstCmp: the lines in which two plot style tables (in the host's form) differ are listed; without two files it says so.</summary>
  <Fact>
  Public Sub PstCompListsDifferences()
    Dim D As New Drawing
    Dim One As String = PlotTable("zalvavio-tests-styles1.ctb", "description=""one""" & vbLf & "scale_factor=1.0")
    Dim Two As String = PlotTable("zalvavio-tests-styles2.ctb", "description=""one""" & vbLf & "scale_factor=2.0")
    Using F As New InqPstComp
      Assert.Contains("DS> Select Two Plot Style Tables", Drawing.Feed("", Sub() Fire(F, "Compare_Click")))
      Fld(Of TextBox)(F, "FilNm1").Text = One
      Fld(Of TextBox)(F, "FilNm2").Text = Two
      Fire(F, "Compare_Click")
      Assert.Equal({"2: scale_factor=1.0  |  scale_factor=2.0"}, Fld(Of ListBox)(F, "DifLst").Items.Cast(Of String).ToArray)
    End Using
  End Sub

  ''' <summary>A plot style table file in the host's form: the 48-byte header (no line break after pmzlibcodec), three 4-byte numbers (checksum, text size, packed size), then the text packed by zlib (header, deflate data, Adler-32).</summary>
  Private Shared Function PlotTable(Name As String, Txt As String) As String
    Dim FilNam As String = Path.Combine(Path.GetTempPath, Name)
    Dim Dat As Byte() = System.Text.Encoding.ASCII.GetBytes(Txt), Zip As New MemoryStream, A As Integer = 1, B As Integer = 0
    For Each Byt As Byte In Dat
      A = (A + Byt) Mod 65521 : B = (B + A) Mod 65521
    Next
    Dim Adl As Byte() = BitConverter.GetBytes(B << 16 Or A).Reverse.ToArray
    Zip.Write({&H78, &H9C}, 0, 2)
    Using Def As New IO.Compression.DeflateStream(Zip, IO.Compression.CompressionMode.Compress, True)
      Def.Write(Dat, 0, Dat.Length)
    End Using
    Zip.Write(Adl, 0, 4)
    Dim Hdr As Byte() = System.Text.Encoding.ASCII.GetBytes("PIAFILEVERSION_2.0,CTBVER1,compress" & vbCrLf & "pmzlibcodec")
    File.WriteAllBytes(FilNam, {Hdr, Adl, BitConverter.GetBytes(Dat.Length), BitConverter.GetBytes(CInt(Zip.Length)), Zip.ToArray}.SelectMany(Function(P) P).ToArray)
    Return FilNam
  End Function

  ''' <summary>InqDisCal: distances picked are added to the running value, and after Subtract taken from it, until eXit; an object adds its length (a heavy polyline's arcs measured along); a fragment adds the picked segment of a lightweight polyline, a line picked for it is refused.</summary>
  <Fact>
  Public Sub DistCalculatorKeepsRunningValue()
    Dim D As New Drawing
    Dim Pl As New Polyline2d
    Using Tr As Transaction = D.Doc.Database.TransactionManager.StartTransaction
      CType(Tr.GetObject(D.Doc.Database.CurrentSpaceId, OpenMode.ForWrite), BlockTableRecord).AppendEntity(Pl)
      For Each Vx As Vertex2d In {New Vertex2d(New Point3d(0, 0, 0), 1, 0, 0, 0), New Vertex2d(New Point3d(10, 0, 0), 0, 0, 0, 0)}
        Pl.AppendVertex(Vx) : Tr.AddNewlyCreatedDBObject(Vx, True)
      Next
      Tr.Commit()
    End Using
    Dim Lw As New Polyline
    Lw.AddVertexAt(0, New Point2d(0, 0), 0, 0, 0) : Lw.AddVertexAt(1, New Point2d(4, 0), 0, 0, 0)
    Drawing.Add(D, Lw)
    Dim Ans As String = String.Join(vbLf, {"Points", "0,0", "3,4", "", "Subtract", "Points", "0,0", "1,0", "", "Add", "Objects", Pl.Handle.ToString, "Fragment", D.LineId.Handle.ToString, Lw.Handle.ToString & " 2,0", "eXit"}) & vbLf
    Dim Out As String = Drawing.Feed(Ans, Sub() InqCmdUtils.DistCalculator())
    Assert.Contains("DS> Running Distance Value: 5.0000", Out)
    Assert.Contains("DS> Running Distance Value: 4.0000", Out)
    Assert.Contains("DS> Running Distance Value: 19.7080", Out)
    Assert.Contains("Select only polylines !!!", Out)
    Assert.Contains("DS> Running Distance Value: 23.7080", Out)
  End Sub

  ''' <summary>InqPntClo: the picked inserts by their ID attribute with their distance to the line (its extension beyond its ends too).</summary>
  <Fact>
  Public Sub ClosestToListsInsertDistances()
    Dim D As New Drawing
    Dim Lin As ObjectId, Ins As New List(Of String)
    Using Tr As Transaction = D.Doc.Database.TransactionManager.StartTransaction
      Dim Bt As BlockTable = Tr.GetObject(D.Doc.Database.BlockTableId, OpenMode.ForWrite)
      Dim Def As New BlockTableRecord With {.Name = "PT"}
      Dim DefId As ObjectId = Bt.Add(Def) : Tr.AddNewlyCreatedDBObject(Def, True)
      Dim Ms As BlockTableRecord = Tr.GetObject(D.Doc.Database.CurrentSpaceId, OpenMode.ForWrite)
      Lin = Ms.AppendEntity(New Line(New Point3d(0, 20, 0), New Point3d(10, 20, 0)))
      For Each Pt As Point3d In {New Point3d(2, 23, 0), New Point3d(5, 16, 0), New Point3d(12, 21, 0)}
        Dim Br As New BlockReference(Pt, DefId)
        Ins.Add(Ms.AppendEntity(Br).Handle.ToString) : Tr.AddNewlyCreatedDBObject(Br, True)
        Dim Ar As New AttributeReference With {.Tag = "ID", .TextString = "P" & Ins.Count, .Position = Pt}
        Br.AttributeCollection.AppendAttribute(Ar) : Tr.AddNewlyCreatedDBObject(Ar, True)
      Next
      Tr.Commit()
    End Using
    Dim Out As String = Drawing.Feed(Lin.Handle.ToString & vbLf & String.Join(" ", Ins) & vbLf, Sub() InqCmdUtils.ClosestTo())
    Assert.Matches("P1\s+3\.0+\s+2\.0+\s+23\.0+", Out)
    Assert.Matches("P2\s+4\.0+\s+5\.0+\s+16\.0+", Out)
    Assert.Matches("P3\s+1\.0+\s+12\.0+\s+21\.0+", Out)
  End Sub

  ''' <summary>ImpShpFil reads the picked shapefile with LoadFileData: each point record becomes a point on a layer named after the file.</summary>
  <Fact>
  Public Sub LoadFileDataReadsShapePoints()
    Dim D As New Drawing
    Dim FilNam As String = Path.Combine(Path.GetTempPath, "zalvavio-tests-shapepoints.shp")
    Using Bw As New BinaryWriter(File.Create(FilNam))
      Dim Big As Action(Of Integer) = Sub(V) Bw.Write(BitConverter.GetBytes(V).Reverse.ToArray)
      Big(9994)
      For I As Integer = 1 To 5 : Bw.Write(0) : Next
      Big((100 + 2 * 28) \ 2) : Bw.Write(1000) : Bw.Write(1)
      For I As Integer = 1 To 8 : Bw.Write(0.0) : Next
      For Each Pt As Double() In {New Double() {1, 2}, New Double() {3, 4}}
        Big(1) : Big(10) : Bw.Write(1) : Bw.Write(Pt(0)) : Bw.Write(Pt(1))
      Next
    End Using
    Using Tr As Transaction = D.Doc.Database.TransactionManager.StartTransaction
      Dim Ms As BlockTableRecord = Tr.GetObject(D.Doc.Database.CurrentSpaceId, OpenMode.ForWrite)
      Assert.True(LoadFileData(Ms, FilNam))
      Dim Pts As List(Of DBPoint) = Ms.Cast(Of ObjectId).Select(Function(I) Tr.GetObject(I, OpenMode.ForRead)).OfType(Of DBPoint).ToList
      Assert.Equal({New Point3d(1, 2, 0), New Point3d(3, 4, 0)}, Pts.Select(Function(P) P.Position).ToArray)
      Assert.All(Pts, Sub(P) Assert.Equal("zalvavio-tests-shapepoints", P.Layer))
    End Using
  End Sub

  ''' <summary>ImpCmdUtils.LoadFileData (the module is Friend).</summary>
  Private Shared Function LoadFileData(Blk As BlockTableRecord, FilNam As String) As Boolean
    Return CBool(GetType(InqCmdUtils).Assembly.GetType("ZalvaVio.ImpCmdUtils").GetMethod("LoadFileData").Invoke(Nothing, {Blk, FilNam}))
  End Function

  Private Shared Sub AddApp(D As Drawing, Name As String, Used As Boolean)
    Using Tr As Transaction = D.Doc.Database.TransactionManager.StartTransaction
      Dim At As RegAppTable = Tr.GetObject(D.Doc.Database.RegAppTableId, OpenMode.ForWrite)
      Dim Ra As New RegAppTableRecord With {.Name = Name}
      At.Add(Ra) : Tr.AddNewlyCreatedDBObject(Ra, True)
      If Used Then CType(Tr.GetObject(D.CircleId, OpenMode.ForWrite), Entity).XData = New ResultBuffer(New TypedValue(DxfCode.ExtendedDataRegAppName, Name), New TypedValue(DxfCode.ExtendedDataAsciiString, "x"))
      Tr.Commit()
    End Using
  End Sub
  Private Shared Function Fld(Of T)(Frm As Object, Name As String) As T
    Dim Prp As PropertyInfo = Frm.GetType.GetProperty(Name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public)
    Return CType(Prp.GetValue(Frm), T)
  End Function
  Private Shared Sub Fire(Frm As Object, Handler As String)
    Frm.GetType.GetMethod(Handler, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Frm, {Frm, EventArgs.Empty})
  End Sub

  Private Shared Function CountIn(D As Drawing) As Integer
    Using Tr As Transaction = D.Doc.Database.TransactionManager.StartTransaction
      Dim Ms As BlockTableRecord = Tr.GetObject(D.Doc.Database.CurrentSpaceId, OpenMode.ForRead)
      Return Ms.Cast(Of ObjectId).Count
    End Using
  End Function
End Class
