' Issue 13, the drawing aids (Drw*, Hat*, Dim*): each job run as AppCommands runs it, behind the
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

  ''' <summary>HatPatGen: the tile's lines become a pattern file (a full line repeats whole, a short one as dash and gap); a name with a slash is refused.</summary>
  <Fact>
  Public Sub MakePatternWritesFile()
    Dim Dwg As New DrwDrawing
    Dim L1, L2 As ObjectId
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim Ms As BlockTableRecord = Tr.GetObject(Dwg.Doc.Database.CurrentSpaceId, OpenMode.ForWrite)
      L1 = Ms.AppendEntity(New Line(New Point3d(100, 105, 0), New Point3d(110, 105, 0)))
      L2 = Ms.AppendEntity(New Line(New Point3d(105, 104, 0), New Point3d(105, 100, 0)))
      Tr.Commit()
    End Using
    Dim OldDir As String = Environment.CurrentDirectory
    Environment.CurrentDirectory = "/tmp/a13"
    Try
      Dim Out As String = Drawing.Feed("a/b" & vbLf, AddressOf HatchCmdUtils.MakePattern)
      Assert.Contains("DS> Invalid Pattern Name !", Out)
      Out = Drawing.Feed("tee" & vbLf & "100,100" & vbLf & "10" & vbLf & H(L1) & " " & H(L2) & " " & H(Dwg.CircleId) & vbLf, AddressOf HatchCmdUtils.MakePattern)
      Assert.Contains("DS> Pattern File: TEE.pat", Out)
      Assert.Equal({"*TEE, TEE (2 lines)", "0,0,5,0,10", "90,5,0,0,-10,4,-6"}, File.ReadAllLines("/tmp/a13/TEE.pat"))
    Finally
      Environment.CurrentDirectory = OldDir
    End Try
  End Sub

  ''' <summary>DimObjJoi: two dimensions end to end become one over both; the same one picked twice is refused.</summary>
  <Fact>
  Public Sub JoinTwoDimsJoins()
    Dim Dwg As New DrwDrawing
    Dim Out As String = Drawing.Feed(H(Dwg.Dim1Id) & vbLf & H(Dwg.Dim1Id) & vbLf, AddressOf DimCmdUtils.JoinTwoDims)
    Assert.Contains("DS> Same Dimension Selected Twice !", Out)
    Drawing.Feed(H(Dwg.Dim1Id) & vbLf & H(Dwg.Dim2Id) & vbLf, AddressOf DimCmdUtils.JoinTwoDims)
    Dim Dims As List(Of AlignedDimension) = Dwg.Added(Of AlignedDimension)
    Assert.Single(Dims)
    Assert.Equal(12.0, Dims(0).Measurement, 6)
    Assert.Equal(New Point3d(12, -7, 0), Dims(0).DimLinePoint)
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
End Class
