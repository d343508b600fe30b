Imports System.Reflection
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports ZalvaVio

' The test project has no reference to System.Windows.Forms or System.Drawing: the dialogs, their
' controls and bitmaps are reached late-bound (Option Strict Off).
Public Class ImgTests
  Private Const Drw As String = ", System.Drawing, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a"
  Private Const Any As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance

  ''' <summary>A dialog of the plug-in, made (not shown) as its command makes it.</summary>
  Private Shared Function Dialog(Name As String) As Object
    Return Activator.CreateInstance(GetType(AppSupport).Assembly.GetType("ZalvaVio." & Name))
  End Function

  ''' <summary>A dialog's control or private field, by name.</summary>
  Private Shared Function Ctl(Frm As Object, Name As String) As Object
    Dim Prp As PropertyInfo = Frm.GetType.GetProperty(Name, Any)
    If Prp IsNot Nothing Then Return Prp.GetValue(Frm)
    Return Frm.GetType.GetField(Name, Any).GetValue(Frm)
  End Function

  ''' <summary>Runs a dialog's private method.</summary>
  Private Shared Sub Run(Frm As Object, Name As String, ParamArray Args() As Object)
    Frm.GetType.GetMethod(Name, Any).Invoke(Frm, Args)
  End Sub

  ''' <summary>A small PNG file of the pixels given, one string per row: R red, B blue, others white.</summary>
  Private Shared Function ImageFile(ParamArray Rows() As String) As String
    Dim Fil As String = Path.Combine(Path.GetTempPath, "a10img" & Guid.NewGuid.ToString("N").Substring(0, 8) & ".png")
    Dim ClrTyp As Type = Type.GetType("System.Drawing.Color" & Drw)
    Dim Bmp As Object = Activator.CreateInstance(Type.GetType("System.Drawing.Bitmap" & Drw), Rows(0).Length, Rows.Length)
    For y As Integer = 0 To Rows.Length - 1
      For x As Integer = 0 To Rows(y).Length - 1
        Bmp.SetPixel(x, y, ClrTyp.GetProperty(If(Rows(y)(x) = "R"c, "Red", If(Rows(y)(x) = "B"c, "Blue", "White"))).GetValue(Nothing))
      Next
    Next
    Bmp.Save(Fil)
    Bmp.Dispose()
    Return Fil
  End Function

  Private Shared Function BlockRefs(Dwg As Drawing, BlkNam As String) As List(Of BlockReference)
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim Bt As BlockTable = Tr.GetObject(Dwg.Doc.Database.BlockTableId, OpenMode.ForRead)
      Dim Btr As BlockTableRecord = Tr.GetObject(Bt(BlkNam), OpenMode.ForRead)
      Return (From Id As ObjectId In Btr Select Tr.GetObject(Id, OpenMode.ForRead)).OfType(Of BlockReference).ToList
    End Using
  End Function

  ''' <summary>ImgBndBlk: the picture becomes a block of pixel squares; a run of equal pixels, two rows deep, is one scaled square.</summary>
  <Fact>
  Public Sub BindSingleMakesBlockOfMergedPixels()
    Dim Dwg As New Drawing
    Dim Frm As Object = Dialog("ImgBindSng")
    Run(Frm, "MainForm_Load", Nothing, EventArgs.Empty)
    Ctl(Frm, "OptMth").SelectedIndex = 0
    Ctl(Frm, "ColTol").SelectedIndex = 0
    Run(Frm, "ViewLoad", ImageFile("RRB", "RRW"))
    Ctl(Frm, "BlkFld").Text = "Pix"
    Dim Out As String = Drawing.Feed("", Sub() Run(Frm, "Accept_Click", Nothing, EventArgs.Empty))
    Frm.Dispose()
    Assert.Contains("Block Complete: 2 Objects", Out)
    Dim Refs As List(Of BlockReference) = BlockRefs(Dwg, "Pix")
    Assert.Equal(2, Refs.Count)
    Dim Red As BlockReference = Refs.Single(Function(r) r.Position = New Point3d(0, 0, 0))
    Assert.Equal(New Scale3d(2, 2, 1), Red.ScaleFactors)
    Assert.Equal(255, CInt(Red.Color.Red))
    Assert.Equal(New Scale3d(1, 1, 1), Refs.Single(Function(r) r.Position = New Point3d(2, 0, 0)).ScaleFactors)
  End Sub

  ''' <summary>A drawing (a line, a circle, a text) with an image of the file at each lower left corner given, 30 by 20 units.</summary>
  Private Shared Function ImageDrawing(Fil As String, ParamArray Corners() As Point3d) As KeyValuePair(Of Drawing, List(Of ObjectId))
    Dim Dwg As New Drawing
    Dim Ids As New List(Of ObjectId)
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim Def As RasterImageDef = SupExtDatabase.ImageLoad(Dwg.Doc.Database, Fil)
      Dim Ms As BlockTableRecord = Tr.GetObject(Dwg.Doc.Database.CurrentSpaceId, OpenMode.ForWrite)
      For Each Pnt As Point3d In Corners
        Ids.Add(SupExtBlockRec.AddImage(Ms, Def, Pnt, 30, 20).ObjectId)
      Next
      Tr.Commit()
    End Using
    Return New KeyValuePair(Of Drawing, List(Of ObjectId))(Dwg, Ids)
  End Function

  Private Shared Function HandleText(Ids As IEnumerable(Of ObjectId)) As String
    Return String.Join(" ", Ids.Select(Function(i) i.Handle.ToString))
  End Function

  Private Shared Function ModelEntities(Of T As Entity)(Dwg As Drawing) As List(Of T)
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim Ms As BlockTableRecord = Tr.GetObject(Dwg.Doc.Database.CurrentSpaceId, OpenMode.ForRead)
      Return (From Id As ObjectId In Ms Select Tr.GetObject(Id, OpenMode.ForRead)).OfType(Of T).ToList
    End Using
  End Function

  ''' <summary>ImgLabNam: each selected image gets a label of its name, folder, file and pixel size at its middle; no images, a message.</summary>
  <Fact>
  Public Sub InfoLabelLabelsEachImage()
    Dim Fil As String = ImageFile("RRB", "RRW")
    Dim Img = ImageDrawing(Fil, New Point3d(0, 0, 0), New Point3d(100, 0, 0))
    Drawing.Feed(HandleText(Img.Value) & " " & Img.Key.LineId.Handle.ToString & vbLf, AddressOf ImgCmdUtils.InfoLabel)
    Dim Labs As List(Of MText) = ModelEntities(Of MText)(Img.Key)
    Assert.Equal(2, Labs.Count)
    Assert.All(Labs, Sub(m) Assert.EndsWith(Path.GetFileName(Fil) & "\P3x2", m.Contents))
    Assert.Contains(Labs, Function(m) m.Location.DistanceTo(New Point3d(115, 10, 0)) < 0.000001)
    Dim Empty As New Drawing
    Assert.Contains("DS> Current Drawing Contains No Images !!!", Drawing.Feed("", AddressOf ImgCmdUtils.InfoLabel))
  End Sub

  ''' <summary>ImgInfLst: the selected images' definitions are listed on the command line with their pixel sizes.</summary>
  <Fact>
  Public Sub InfoListListsDefinitions()
    Dim Fil As String = ImageFile("RRBW", "RRWW")
    Dim Img = ImageDrawing(Fil, New Point3d(0, 0, 0), New Point3d(100, 0, 0))
    Dim Out As String = Drawing.Feed(HandleText(Img.Value) & vbLf, AddressOf ImgCmdUtils.InfoList)
    Assert.Contains(Path.GetFileName(Fil), Out)
    Assert.Contains("32bpp", Out)
  End Sub

  ''' <summary>ImgLodAll: every definition reads its file again, so a file changed on disk shows its new size.</summary>
  <Fact>
  Public Sub ReloadAllRereadsFiles()
    Dim Fil As String = ImageFile("RB", "RW")
    Dim Img = ImageDrawing(Fil, New Point3d(0, 0, 0), New Point3d(100, 0, 0))
    File.Copy(ImageFile("RRRRR"), Fil, True)
    Drawing.Feed("", AddressOf ImgCmdUtils.ReloadAll)
    Dim Ref As RasterImage = Img.Key.Open(Of RasterImage)(Img.Value(0))
    Assert.Equal(5, Ref.ImageWidth)
    Assert.Equal(1, Ref.ImageHeight)
  End Sub

  ''' <summary>The colour of a pixel of the image's file now.</summary>
  Private Shared Function PixelOf(Dwg As Drawing, ImgId As ObjectId, x As Integer, y As Integer) As Integer
    Dim Ref As RasterImage = Dwg.Open(Of RasterImage)(ImgId)
    Dim Fil As String
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Fil = CType(Tr.GetObject(Ref.ImageDefId, OpenMode.ForRead), RasterImageDef).ActiveFileName
    End Using
    Dim Argb As Integer
    Using Fs As New FileStream(Fil, FileMode.Open, FileAccess.Read)
      Dim Bmp As Object = Activator.CreateInstance(Type.GetType("System.Drawing.Bitmap" & Drw), Fs)
      Argb = Bmp.GetPixel(x, y).ToArgb
      Bmp.Dispose()
    End Using
    Return Argb
  End Function

  Private Shared Function Polygon(Dwg As Drawing, ParamArray Pts() As Point2d) As ObjectId
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim Ms As BlockTableRecord = Tr.GetObject(Dwg.Doc.Database.CurrentSpaceId, OpenMode.ForWrite)
      Dim Pl As New Polyline
      For i As Integer = 0 To Pts.Length - 1
        Pl.AddVertexAt(i, Pts(i), 0, 0, 0)
      Next
      Pl.Closed = True
      Dim Id As ObjectId = Ms.AppendEntity(Pl)
      Tr.Commit()
      Return Id
    End Using
  End Function

  ''' <summary>ImgExtRec: the windowed part of the picture becomes a new file and a new image over the window.</summary>
  <Fact>
  Public Sub ExtractMakesImageOfWindow()
    Dim Img = ImageDrawing(ImageFile("RRB", "RRW"), New Point3d(0, 0, 0), New Point3d(100, 0, 0))
    Drawing.Feed(Img.Value(0).Handle.ToString & vbLf & "0,0" & vbLf & "20,20" & vbLf, AddressOf ImgCmdUtils.Extract)
    Dim Cut As RasterImage = ModelEntities(Of RasterImage)(Img.Key).Single(Function(r) Not Img.Value.Contains(r.ObjectId))
    Assert.Equal(2, Cut.ImageWidth)
    Assert.Equal(2, Cut.ImageHeight)
    Assert.Equal(20.0, Cut.Width, 6)
    Assert.Equal(-65536, PixelOf(Img.Key, Cut.ObjectId, 1, 1))
  End Sub

  ''' <summary>ImgClpBnd and ImgGenBnd: an outline clips the image, and the clip comes back as an outline in the drawing.</summary>
  <Fact>
  Public Sub BoundClipThenBoundGenGivesOutlineBack()
    Dim Img = ImageDrawing(ImageFile("RRB", "RRW"), New Point3d(0, 0, 0), New Point3d(100, 0, 0))
    Dim Bnd As ObjectId = Polygon(Img.Key, New Point2d(0, 0), New Point2d(10, 0), New Point2d(10, 10))
    Drawing.Feed(Img.Value(0).Handle.ToString & vbLf & Bnd.Handle.ToString & vbLf, AddressOf ImgCmdUtils.BoundClip)
    Assert.True(Img.Key.Open(Of RasterImage)(Img.Value(0)).IsClipped)
    Drawing.Feed(Img.Value(0).Handle.ToString & vbLf, AddressOf ImgCmdUtils.BoundGen)
    Dim Gen As Polyline = ModelEntities(Of Polyline)(Img.Key).Single(Function(p) p.ObjectId <> Bnd)
    Assert.Equal(3, Gen.NumberOfVertices)
    Assert.True(Gen.GetPoint3dAt(1).DistanceTo(New Point3d(10, 0, 0)) < 0.000001)
    Assert.True(Gen.GetPoint3dAt(2).DistanceTo(New Point3d(10, 10, 0)) < 0.000001)
  End Sub

  ''' <summary>ImgEraAre: the picture inside the selected outline turns white, saved to a new file of the definition.</summary>
  <Fact>
  Public Sub ClearAreasWhitensInsideOutline()
    Dim Img = ImageDrawing(ImageFile("RRB", "RRW"), New Point3d(0, 0, 0))
    Dim Bnd As ObjectId = Polygon(Img.Key, New Point2d(-1, -1), New Point2d(12, -1), New Point2d(12, 25), New Point2d(-1, 25))
    Dim Out As String = Drawing.Feed(Bnd.Handle.ToString & vbLf, AddressOf ImgCmdUtils.ClearAreas)
    Assert.Contains("Only One Image", Out)
    Assert.Equal(-1, PixelOf(Img.Key, Img.Value(0), 0, 1))
    Assert.Equal(-65536, PixelOf(Img.Key, Img.Value(0), 1, 1))
  End Sub

  ''' <summary>ImgDrwObj: selected objects are drawn into the picture; the Delete keyword toggles whether they are erased.</summary>
  <Fact>
  Public Sub DrawObjectsDrawsIntoPicture()
    Dim Img = ImageDrawing(ImageFile("WWW", "WWW"), New Point3d(0, 0, 0))
    Dim Ln As ObjectId
    Using Tr As Transaction = Img.Key.Doc.Database.TransactionManager.StartTransaction
      Dim Ms As BlockTableRecord = Tr.GetObject(Img.Key.Doc.Database.CurrentSpaceId, OpenMode.ForWrite)
      Dim L As New Line(New Point3d(0, 15, 0), New Point3d(30, 15, 0))
      L.Color = Teigha.Colors.Color.FromRgb(0, 0, 255)
      Ln = Ms.AppendEntity(L)
      Tr.Commit()
    End Using
    Dim Out As String = Drawing.Feed("de" & vbLf & "de" & vbLf & Ln.Handle.ToString & vbLf, AddressOf ImgCmdUtils.DrawObjects)
    Assert.Contains("Delete:True", Out)
    Assert.Contains("Delete:False", Out)
    Assert.Equal(-16776961, PixelOf(Img.Key, Img.Value(0), 1, 0))
  End Sub

  Private Shared Sub Near(Expected As Point3d, Actual As Point3d)
    Assert.True(Expected.DistanceTo(Actual) < 0.000001, "expected " & Expected.ToString & " got " & Actual.ToString)
  End Sub

  ''' <summary>ImgAliFlt: the selected images move, scale and turn so the base/reference pair lands on the new pair.</summary>
  <Fact>
  Public Sub AlignFloatMovesImagesOntoNewPair()
    Dim Img = ImageDrawing(ImageFile("RRB", "RRW"), New Point3d(0, 0, 0), New Point3d(100, 0, 0))
    ' Parallel pairs (the lines don't meet): the turn is the difference of their azimuths, 90 - 270.
    Drawing.Feed("0,0" & vbLf & "10,0" & vbLf & "200,200" & vbLf & "180,200" & vbLf & "No" & vbLf & HandleText(Img.Value) & vbLf, AddressOf ImgCmdUtils.AlignFloat)
    Dim Fst As RasterImage = Img.Key.Open(Of RasterImage)(Img.Value(0))
    Near(New Point3d(200, 200, 0), Fst.Origin)
    Assert.Equal(-60.0, Fst.U.X, 6)
    Near(New Point3d(0, 200, 0), Img.Key.Open(Of RasterImage)(Img.Value(1)).Origin)
  End Sub

  ''' <summary>ImgSclRot: each image scales and turns about the chosen corner; 1 and 0 say there is nothing to do.</summary>
  <Fact>
  Public Sub ScaleRotateAboutCorner()
    Dim Img = ImageDrawing(ImageFile("RRB", "RRW"), New Point3d(0, 0, 0), New Point3d(100, 0, 0))
    Drawing.Feed(HandleText(Img.Value) & vbLf & "upperrighT" & vbLf & "2" & vbLf & "90" & vbLf, AddressOf ImgCmdUtils.ScaleRotate)
    Dim Snd As RasterImage = Img.Key.Open(Of RasterImage)(Img.Value(1))
    Near(New Point3d(170, -40, 0), Snd.Origin)
    Assert.Equal(60.0, Snd.Width, 6)
    Assert.Contains("Nothing To Do", Drawing.Feed(HandleText(Img.Value) & vbLf & vbLf & vbLf & vbLf, AddressOf ImgCmdUtils.ScaleRotate))
  End Sub

  ''' <summary>ImgSclInd: width and height scale by their own factors about the insertion point.</summary>
  <Fact>
  Public Sub ScaleIndependentStretches()
    Dim Img = ImageDrawing(ImageFile("RRB", "RRW"), New Point3d(0, 0, 0), New Point3d(100, 0, 0))
    Drawing.Feed(HandleText(Img.Value) & vbLf & "2" & vbLf & "0.5" & vbLf, AddressOf ImgCmdUtils.ScaleIndependent)
    Dim Snd As RasterImage = Img.Key.Open(Of RasterImage)(Img.Value(1))
    Near(New Point3d(100, 0, 0), Snd.Origin)
    Assert.Equal(60.0, Snd.Width, 6)
    Assert.Equal(10.0, Snd.Height, 6)
  End Sub

  ''' <summary>ImgMakBlk: the windowed part of the image becomes a block of pixel squares, inserted over the window.</summary>
  <Fact>
  Public Sub BlockMakesPixelBlock()
    Dim Img = ImageDrawing(ImageFile("RRB", "RRW"), New Point3d(0, 0, 0), New Point3d(100, 0, 0))
    Dim Out As String = Drawing.Feed(Img.Value(0).Handle.ToString & vbLf & "0,0" & vbLf & "30,20" & vbLf, AddressOf ImgCmdUtils.Block)
    Assert.Contains("inserted at windowed location", Out)
    Dim Ins As BlockReference = ModelEntities(Of BlockReference)(Img.Key).Single
    Assert.NotEmpty(BlockRefs(Img.Key, Ins.Name))
  End Sub

  ''' <summary>ImgFltGeo: what crosses a selected image comes above it in the draw order; what lies apart stays.</summary>
  <Fact>
  Public Sub FloatGeoRaisesCrossingObjects()
    Dim Img = ImageDrawing(ImageFile("RRB", "RRW"), New Point3d(-25, -10, 0))
    Drawing.Feed(HandleText(Img.Value) & vbLf, AddressOf ImgCmdUtils.FloatGeo)
    Using Tr As Transaction = Img.Key.Doc.Database.TransactionManager.StartTransaction
      Dim Ms As BlockTableRecord = Tr.GetObject(Img.Key.Doc.Database.CurrentSpaceId, OpenMode.ForRead)
      Dim Ord As List(Of ObjectId) = CType(Tr.GetObject(Ms.DrawOrderTableId, OpenMode.ForRead), DrawOrderTable).GetFullDrawOrder(0).Cast(Of ObjectId).ToList
      Assert.True(Ord.IndexOf(Img.Key.LineId) > Ord.IndexOf(Img.Value(0)))
      Assert.True(Ord.IndexOf(Img.Key.CircleId) < Ord.IndexOf(Img.Value(0)))
    End Using
  End Sub

  ''' <summary>ImgWldFil: each selected image gets a world file beside its picture (pixel size, turn terms, upper left corner).</summary>
  <Fact>
  Public Sub WorldMakeFileWritesWorldFile()
    Dim Fil As String = ImageFile("RRB", "RRW")
    Dim Img = ImageDrawing(Fil, New Point3d(5, 7, 0))
    Dim Out As String = Drawing.Feed(HandleText(Img.Value) & vbLf, AddressOf ImgCmdUtils.WorldMakeFile)
    Assert.Contains("Total of (1) world files created.", Out)
    Dim Lines() As Double = File.ReadAllLines(Path.ChangeExtension(Fil, ".pgw")).Select(Function(l) Double.Parse(l, Globalization.CultureInfo.InvariantCulture)).ToArray
    Assert.Equal({10.0, 0.0, 0.0, -10.0, 5.0, 27.0}, Lines)
  End Sub
End Class
