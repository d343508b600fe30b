Imports System.Reflection
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports ZalvaVio

' The dialogs, their controls and bitmaps are mostly reached late-bound (Option Strict Off).
Public Class ImgTests
  Private Const Drw As String = ", System.Drawing, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a"
  Private Const Any As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance

  ''' <summary>A small PNG file of the pixels given, one string per row: R red, B blue, others white.</summary>
  Private Shared Function ImageFile(ParamArray Rows() As String) As String
    Return Drawing.PngFile(Path.Combine(Path.GetTempPath, "zalvavio-tests-image-" & Guid.NewGuid.ToString("N").Substring(0, 8) & ".png"), Rows)
  End Function

  Private Shared Function BlockRefs(Dwg As Drawing, BlkNam As String) As List(Of BlockReference)
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim Bt As BlockTable = Tr.GetObject(Dwg.Doc.Database.BlockTableId, OpenMode.ForRead)
      Dim Btr As BlockTableRecord = Tr.GetObject(Bt(BlkNam), OpenMode.ForRead)
      Return (From Id As ObjectId In Btr Select Tr.GetObject(Id, OpenMode.ForRead)).OfType(Of BlockReference).ToList
    End Using
  End Function

  ''' <summary>ImgBndBlk: the picture becomes a block of pixel squares (OK clicked in the dialog shown as the command shows it); a run of equal pixels, two rows deep, is one scaled square.</summary>
  <Fact>
  Public Sub BindSingleMakesBlockOfMergedPixels()
    Dim Dwg As New Drawing
    Dim Frm As Object = Drawing.Dialog("ImgBindSng")
    System.Windows.Forms.Clipboard.Clear() 'the dialog opens on a picture of the clipboard where there is one
    Dim Out As String = Drawing.Feed("", Sub() Drawing.WithDialog(Sub() Bricscad.ApplicationServices.Application.ShowModalDialog(Frm),
                                                                  Sub(Dlg)
                                                                    Drawing.Ctl(Dlg, "OptMth").SelectedIndex = 0
                                                                    Drawing.Ctl(Dlg, "ColTol").SelectedIndex = 0
                                                                    Drawing.Run(Dlg, "ViewLoad", ImageFile("RRB", "RRW"))
                                                                    Drawing.Ctl(Dlg, "BlkFld").Text = "Pix"
                                                                    Drawing.Ctl(Dlg, "Accept").PerformClick()
                                                                  End Sub))
    Frm.Dispose()
    Assert.Contains("Block Complete: 2 Objects", Out)
    Dim Refs As List(Of BlockReference) = BlockRefs(Dwg, "Pix")
    Assert.Equal(2, Refs.Count)
    Dim Red As BlockReference = Refs.Single(Function(r) r.Position = New Point3d(0, 0, 0))
    Assert.Equal(New Scale3d(2, 2, 1), Red.ScaleFactors)
    Assert.Equal(255, CInt(Red.Color.Red))
    Assert.Equal(New Scale3d(1, 1, 1), Refs.Single(Function(r) r.Position = New Point3d(2, 0, 0)).ScaleFactors)
    ' A fully transparent pixel (a new bitmap's) is left out, as a white one is.
    Dim Fil As String = ImageFile("R"), Bmp As Object = Activator.CreateInstance(Type.GetType("System.Drawing.Bitmap" & Drw), 2, 1)
    Bmp.SetPixel(0, 0, System.Drawing.Color.Red) : Bmp.Save(Fil) : Bmp.Dispose()
    Frm = Drawing.Dialog("ImgBindSng")
    Drawing.Run(Frm, "MainForm_Load", Nothing, EventArgs.Empty)
    Drawing.Ctl(Frm, "OptMth").SelectedIndex = 0 : Drawing.Ctl(Frm, "ColTol").SelectedIndex = 0
    Drawing.Run(Frm, "ViewLoad", Fil)
    Assert.Contains("Block Complete: 1 Objects", Drawing.Feed("", Sub() Drawing.Run(Frm, "Accept_Click", Nothing, EventArgs.Empty)))
    Frm.Dispose()
  End Sub

  ''' <summary>A drawing (a line, a circle, a text) with an image of the file at each lower left corner given, 30 by 20 units.</summary>
  Private Shared Function ImageDrawing(Fil As String, ParamArray Corners() As Point3d) As KeyValuePair(Of Drawing, List(Of ObjectId))
    Dim Dwg As New Drawing
    Return New KeyValuePair(Of Drawing, List(Of ObjectId))(Dwg, Corners.Select(Function(p) AddImage(Dwg, Fil, p)).ToList)
  End Function

  ''' <summary>Adds an image of the file, 30 by 20 units, at the lower left corner given.</summary>
  Private Shared Function AddImage(Dwg As Drawing, Fil As String, Pnt As Point3d) As ObjectId
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim Def As RasterImageDef = SupExtDatabase.ImageLoad(Dwg.Doc.Database, Fil)
      Dim Ms As BlockTableRecord = Tr.GetObject(Dwg.Doc.Database.CurrentSpaceId, OpenMode.ForWrite)
      Dim Id As ObjectId = SupExtBlockRec.AddImage(Ms, Def, Pnt, 30, 20).ObjectId
      Tr.Commit()
      Return Id
    End Using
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

  ''' <summary>ImgLodAll: every definition reads its file again, so a file changed on disk shows its new size; with no images, it does nothing.</summary>
  <Fact>
  Public Sub ReloadAllRereadsFiles()
    Dim Fil As String = ImageFile("RB", "RW")
    Dim Img = ImageDrawing(Fil, New Point3d(0, 0, 0), New Point3d(100, 0, 0))
    File.Copy(ImageFile("RRRRR"), Fil, True)
    Drawing.Feed("", AddressOf ImgCmdUtils.ReloadAll)
    Dim Ref As RasterImage = Img.Key.Open(Of RasterImage)(Img.Value(0))
    Assert.Equal(5, Ref.ImageWidth)
    Assert.Equal(1, Ref.ImageHeight)
    Dim Empty As New Drawing
    Drawing.Feed("", AddressOf ImgCmdUtils.ReloadAll)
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

  ''' <summary>ImgEraAre: the picture inside the selected outline turns white, saved to a new file of the definition; a picture of a type it doesn't edit stays as it is.</summary>
  <Fact>
  Public Sub ClearAreasWhitensInsideOutline()
    Dim Img = ImageDrawing(ImageFile("RRB", "RRW"), New Point3d(0, 0, 0))
    Dim Bnd As ObjectId = Polygon(Img.Key, New Point2d(-1, -1), New Point2d(12, -1), New Point2d(12, 25), New Point2d(-1, 25))
    Dim Out As String = Drawing.Feed(Bnd.Handle.ToString & vbLf, AddressOf ImgCmdUtils.ClearAreas)
    Assert.Contains("Only One Image", Out)
    Assert.Equal(-1, PixelOf(Img.Key, Img.Value(0), 0, 1))
    Assert.Equal(-65536, PixelOf(Img.Key, Img.Value(0), 1, 1))
    Dim Jpg As String = ImageFile("RRB", "RRW") & ".jpeg" 'a type the editor doesn't take is left as it is
    File.Move(Jpg.Remove(Jpg.Length - 5), Jpg)
    Img = ImageDrawing(Jpg, New Point3d(0, 0, 0))
    Drawing.Feed(Polygon(Img.Key, New Point2d(-1, -1), New Point2d(12, -1), New Point2d(12, 25)).Handle.ToString & vbLf, AddressOf ImgCmdUtils.ClearAreas)
    Assert.Equal(-65536, PixelOf(Img.Key, Img.Value(0), 0, 1))
  End Sub

  ''' <summary>ImgOcrChr's outline option (its dialog needs WPF, which Mono lacks) saves the region as PrcOcr_Click does: the whole 100 x 80 picture, so the OCR's pixel boxes (here a red one at 60..70) stay where they are on the image.</summary>
  <Fact>
  Public Sub OcrOutlineRegionKeepsWholePicture()
    Dim Fil As String = ImageFile(Enumerable.Range(0, 80).Select(Function(y) New String("W"c, 60) & New String(If(y >= 60 AndAlso y <= 70, "R"c, "W"c), 11) & New String("W"c, 29)).ToArray)
    Dim Dwg As New Drawing, Out As String = Fil & ".ocr.png"
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim Ms As BlockTableRecord = Tr.GetObject(Dwg.Doc.Database.CurrentSpaceId, OpenMode.ForWrite)
      Dim Img As RasterImage = SupExtBlockRec.AddImage(Ms, SupExtDatabase.ImageLoad(Dwg.Doc.Database, Fil), Point3d.Origin, 100, 80)
      SupExtRasterRef.SaveRegion(Img, New List(Of Point3d) From {New Point3d(55, 5, 0), New Point3d(75, 5, 0), New Point3d(75, 25, 0), New Point3d(55, 25, 0)}, Out)
    End Using
    Dim Bmp As Object = DotNetSupp.GenImage.LoadByStream(Out)
    Assert.Equal({100, 80}, {Bmp.Width, Bmp.Height})
    Assert.Equal(-65536, Bmp.GetPixel(65, 65).ToArgb)
    Bmp.Dispose()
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
    ' Pairs that meet (at 0,20): east to north, moved by -10,-20, scaled by 2 and turned 90 degrees about the new base.
    Drawing.Feed("10,20" & vbLf & "14,20" & vbLf & "0,0" & vbLf & "0,8" & vbLf & "No" & vbLf & HandleText({Img.Value(0)}) & vbLf, AddressOf ImgCmdUtils.AlignFloat)
    Fst = Img.Key.Open(Of RasterImage)(Img.Value(0))
    Near(New Point3d(-360, 380, 0), Fst.Origin)
    Assert.Equal(-120.0, Fst.U.Y, 6)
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

  ''' <summary>ImgConMul: two tiles side by side become one image of both pictures; the absorbed tile is erased; a lone tile is left with its definition loaded.</summary>
  <Fact>
  Public Sub ConsolidateJoinsTiles()
    Dim Img = ImageDrawing(ImageFile("RRR", "RRR"), New Point3d(0, 0, 0))
    Img.Value.Add(AddImage(Img.Key, ImageFile("BBB", "BBB"), New Point3d(30, 0, 0)))
    Drawing.Feed(HandleText(Img.Value) & vbLf & "0.001" & vbLf, AddressOf ImgCmdUtils.Consolidate)
    Dim Left As RasterImage = ModelEntities(Of RasterImage)(Img.Key).Single
    Assert.Equal(6, Left.ImageWidth)
    Assert.Equal(60.0, Left.Width, 6)
    Assert.Equal(-16776961, PixelOf(Img.Key, Left.ObjectId, 4, 1))
    Drawing.Feed(Left.Handle.ToString & vbLf & "0.001" & vbLf, AddressOf ImgCmdUtils.Consolidate)
    Using Tr As Transaction = Img.Key.Doc.Database.TransactionManager.StartTransaction
      Assert.True(CType(Tr.GetObject(Left.ImageDefId, OpenMode.ForRead), RasterImageDef).IsLoaded)
    End Using
  End Sub

  ''' <summary>ImgMulPrc: the chosen filter runs over each selected image's picture, saved to a new file of its definition; Esc at the second option leaves the files as they are.</summary>
  <Fact>
  Public Sub ProcessorFiltersPictures()
    Dim Img = ImageDrawing(ImageFile("RRB", "RRW"), New Point3d(0, 0, 0))
    Img.Value.Add(AddImage(Img.Key, ImageFile("RRB", "RRW"), New Point3d(100, 0, 0)))
    Drawing.Feed(HandleText(Img.Value) & vbLf & "Color" & vbLf & "Negative" & vbLf, AddressOf ImgCmdUtils.Processor)
    Assert.Equal(-16711681, PixelOf(Img.Key, Img.Value(1), 0, 0))
    Assert.Equal(-16777216, PixelOf(Img.Key, Img.Value(1), 2, 1))
    Dim DefId As ObjectId = Img.Key.Open(Of RasterImage)(Img.Value(0)).ImageDefId
    Dim DefFil As Func(Of String) = Function()
                                      Using Tr As Transaction = Img.Key.Doc.Database.TransactionManager.StartTransaction
                                        Return CType(Tr.GetObject(DefId, OpenMode.ForRead), RasterImageDef).ActiveFileName
                                      End Using
                                    End Function
    Dim Fil As String = DefFil()
    Drawing.Feed(HandleText(Img.Value) & vbLf & "Color" & vbLf & "*cancel*" & vbLf, AddressOf ImgCmdUtils.Processor)
    Assert.Equal(Fil, DefFil())
  End Sub

  ''' <summary>ImgAppEdt: with no editor registered for the picture's type, the command says so.</summary>
  <Fact>
  Public Sub LaunchEditorNeedsRegisteredEditor()
    Dim Img = ImageDrawing(ImageFile("RRB", "RRW"), New Point3d(0, 0, 0), New Point3d(100, 0, 0))
    Assert.Contains("No Editor Application Defined For [PNG] Extension", Drawing.Feed(Img.Value(1).Handle.ToString & vbLf, AddressOf ImgCmdUtils.LaunchEditor))
  End Sub

  ''' <summary>ImgClpCpy: the picked image's picture goes to the clipboard.</summary>
  <Fact>
  Public Sub ClipCopyPutsPictureOnClipboard()
    Dim Img = ImageDrawing(ImageFile("RRB", "RRW"), New Point3d(0, 0, 0), New Point3d(100, 0, 0))
    Assert.Contains("Selected Image Copied to Clipboard", Drawing.Feed(Img.Value(0).Handle.ToString & vbLf, AddressOf ImgCmdUtils.ClipCopy))
  End Sub

  ''' <summary>ImgAttFil: the folder chosen lists its pictures; the one chosen is placed at the point, scale and angle given, sized by its resolution (3 pixels at 96 dpi, scale 96: 3 units), a JPEG that gives none at 96 dpi; with no scale given, at its own size (3 / 96 inches, in millimetres in a millimetre drawing).</summary>
  <Fact>
  Public Sub AttachPlacesPicture()
    Dim Dwg As New Drawing
    Dim Dir As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath, "zalvavio-tests-attach-" & Guid.NewGuid.ToString("N").Substring(0, 8))).FullName
    Drawing.PngFile(Path.Combine(Dir, "pic.png"), "RRB", "RRW")
    Dim Bmp As Object = Activator.CreateInstance(Type.GetType("System.Drawing.Bitmap" & Drw), 3, 2)
    Bmp.Save(Path.Combine(Dir, "pic.jpg"), Type.GetType("System.Drawing.Imaging.ImageFormat" & Drw).GetProperty("Jpeg").GetValue(Nothing)) ' Mono writes no resolution in it
    Bmp.Dispose()
    Dim Attach = Sub(Fil As String, Scl As String)
                   Dim Frm As Object = Drawing.Dialog("ImgAttach")
                   Frm.Show()
                   Dim Tre As Object = Drawing.Ctl(Frm, "DirTre").TreVue, Nod As Object = Tre.Nodes.Add(Dir, Dir)
                   Nod.Tag = Dir : Tre.SelectedNode = Nod
                   CType(Drawing.Ctl(Frm, "LstVue").Items, System.Collections.IEnumerable).Cast(Of Object).Single(Function(I) I.Text = Fil).Selected = True
                   Drawing.Ctl(Frm, "InsHor").Text = "5" : Drawing.Ctl(Frm, "InsVer").Text = "7"
                   Drawing.Ctl(Frm, "RotAng").Text = "90" : Drawing.Ctl(Frm, "SclFac").Text = Scl
                   Drawing.Run(Frm, "Accept_Click", Nothing, EventArgs.Empty)
                   Frm.Dispose()
                 End Sub
    Attach("pic.png", "96") : Attach("pic.jpg", "96")
    For Each Ref As RasterImage In ModelEntities(Of RasterImage)(Dwg)
      Near(New Point3d(5, 7, 0), Ref.Origin)
      Assert.Equal(0.0, Ref.U.X, 6)
      Assert.Equal(1.5, Ref.Width / Ref.Height, 6)
      Assert.Equal(3.0, Ref.Width, 6)
    Next
    Assert.Equal(2, ModelEntities(Of RasterImage)(Dwg).Count)
    Dwg.Doc.Database.Insunits = UnitsValue.Millimeters : Attach("pic.png", "")
    Assert.Equal(3 / 96 * 25.4, ModelEntities(Of RasterImage)(Dwg).Last.Width, 6)
  End Sub

  ''' <summary>ImgSplMul: the picture is cut into row and column tiles saved beside it.</summary>
  <Fact>
  Public Sub SplitCutsPictureIntoTiles()
    Dim Fil As String = ImageFile("RRRRBBBB", "RRRRBBBB", "RRRRBBBB", "RRRRBBBB", "WWWWWWWW", "WWWWWWWW")
    Dim Dwg As New Drawing
    Dim Frm As Object = Drawing.Dialog("ImgSplit")
    Drawing.Run(Frm, "MainForm_Load", Nothing, EventArgs.Empty)
    Frm.GetType.GetField("FilNam", Any).SetValue(Frm, Fil)
    Frm.GetType.GetField("WrkBmp", Any).SetValue(Frm, Activator.CreateInstance(Type.GetType("System.Drawing.Bitmap" & Drw), Fil))
    Drawing.Run(Frm, "AppSpl_Click", Nothing, EventArgs.Empty)
    Drawing.Feed("", Sub() Drawing.Run(Frm, "Accept_Click", Nothing, EventArgs.Empty))
    Frm.Dispose()
    Dim Tiles As List(Of String) = Directory.GetFiles(Path.GetDirectoryName(Fil), Path.GetFileNameWithoutExtension(Fil) & " (R*").ToList
    Assert.Equal(4, Tiles.Count)
    Dim Tile As String = Tiles.Single(Function(f) f.EndsWith("(R01-C02).png"))
    Dim Bmp As Object = Activator.CreateInstance(Type.GetType("System.Drawing.Bitmap" & Drw), Tile)
    Assert.Equal(3, CInt(Bmp.Width))
    Assert.Equal(4, CInt(Bmp.Height))
    Assert.Equal(-16776961, CInt(Bmp.GetPixel(0, 0).ToArgb))
    Bmp.Dispose()
    Tiles.ForEach(AddressOf File.Delete)
  End Sub

  ''' <summary>ImgJoiMul: the grid's pictures are joined into one, each row as tall and each column as wide as its largest picture; with none, nothing is made.</summary>
  <Fact>
  Public Sub JoinComposesGrid()
    Dim Dwg As New Drawing
    Dim Frm As Object = Drawing.Dialog("ImgJoin")
    Drawing.Run(Frm, "ResGen_Click", Nothing, EventArgs.Empty) 'no picture yet: nothing is made
    Assert.Null(Drawing.Ctl(Frm, "TmpBmp"))
    Drawing.Run(Frm, "ColAdd_Click", Nothing, EventArgs.Empty)
    Drawing.Run(Frm, "RowAdd_Click", Nothing, EventArgs.Empty)
    Dim Grd As Object = Drawing.Ctl(Frm, "PrcGrd")
    Grd.Item(0, 0).Value = ImageFile("RRR", "RRR")
    Grd.Item(1, 0).Value = ImageFile("B", "B", "B")
    Drawing.Feed("", Sub() Drawing.Run(Frm, "ResGen_Click", Nothing, EventArgs.Empty))
    Dim Res As Object = Drawing.Ctl(Frm, "TmpBmp")
    Assert.Equal(4, CInt(Res.Width))
    Assert.Equal(3, CInt(Res.Height))
    Assert.Equal(-16776961, CInt(Res.GetPixel(3, 2).ToArgb))
    Assert.Equal(-1, CInt(Res.GetPixel(0, 2).ToArgb))
    Frm.Dispose()
  End Sub

  ''' <summary>ImgBatPrc: each listed picture is processed (here inverted, then turned by an angle in radians) and written back over its file.</summary>
  <Fact>
  Public Sub ProcessorDialogInvertsFiles()
    Dim Dwg As New Drawing
    Dim Fil As String = ImageFile("RRB", "RRW")
    Dim Frm As Object = Drawing.Dialog("ImgProcessor")
    Drawing.Run(Frm, "MainForm_Load", Nothing, EventArgs.Empty)
    Drawing.Ctl(Frm, "PrcLst").Items.Add(Fil)
    Drawing.Ctl(Frm, "ColInv").Checked = True
    Drawing.Feed("", Sub() Drawing.Run(Frm, "StartStop_Click", Nothing, EventArgs.Empty))
    Frm.Dispose()
    Using Fs As New FileStream(Fil, FileMode.Open, FileAccess.Read)
      Dim Bmp As Object = Activator.CreateInstance(Type.GetType("System.Drawing.Bitmap" & Drw), Fs)
      Assert.Equal(-16711681, CInt(Bmp.GetPixel(0, 0).ToArgb))
      Bmp.Dispose()
    End Using
    Dim Old As Byte() = File.ReadAllBytes(Fil)
    Frm = Drawing.Dialog("ImgProcessor")
    Drawing.Run(Frm, "MainForm_Load", Nothing, EventArgs.Empty)
    Drawing.Ctl(Frm, "PrcLst").Items.Add(Fil)
    Drawing.Ctl(Frm, "RotApp").Checked = True : Drawing.Ctl(Frm, "RotVal").Text = "3.14159265"
    Drawing.Feed("", Sub() Drawing.Run(Frm, "StartStop_Click", Nothing, EventArgs.Empty))
    Frm.Dispose()
    Assert.NotEqual(Old, File.ReadAllBytes(Fil))
    Using Fs As New FileStream(Fil, FileMode.Open, FileAccess.Read)
      Dim Bmp As Object = Activator.CreateInstance(Type.GetType("System.Drawing.Bitmap" & Drw), Fs)
      ' Turned half a turn, the upper-left pixel is the former lower-right one (white inverted to black), not a mirror's yellow.
      Assert.Equal(0, CInt(Bmp.GetPixel(0, 0).ToArgb) And &HFFFFFF)
      Bmp.Dispose()
    End Using
    ' A listed file that is no picture stops the run with the cursor put back.
    File.WriteAllText(Fil, "no picture")
    Frm = Drawing.Dialog("ImgProcessor")
    Drawing.Run(Frm, "MainForm_Load", Nothing, EventArgs.Empty)
    Drawing.Ctl(Frm, "PrcLst").Items.Add(Fil)
    Drawing.Ctl(Frm, "ColInv").Checked = True
    Assert.ThrowsAny(Of Exception)(Sub() Drawing.Run(Frm, "StartStop_Click", Nothing, EventArgs.Empty))
    Assert.Equal(System.Windows.Forms.Cursors.Default, Frm.Cursor)
    Frm.Dispose()
    File.Delete(Fil)
  End Sub

  ''' <summary>ImgLnkBro: the palette lists the drawing's image files, found or missing; a missing one is relinked to another file.</summary>
  <Fact>
  Public Sub BrowseListsAndRelinks()
    Dim Img = ImageDrawing(ImageFile("RRB", "RRW"), New Point3d(0, 0, 0))
    Dim Gone As String = ImageFile("B")
    Img.Value.Add(AddImage(Img.Key, Gone, New Point3d(100, 0, 0)))
    File.Delete(Gone)
    Dim Pal As Object = Drawing.Dialog("ImgBrowse")
    Pal.CreateControl()
    Dim Lst As Object = Drawing.Ctl(Pal, "LnkLst")
    Assert.Equal(2, CInt(Lst.Items.Count))
    Dim Row As Object = Enumerable.Range(0, 2).Select(Function(i) Lst.Items(i)).Single(Function(r) r.SubItems(1).Text = "Missing")
    Row.Selected = True
    Dim NewFil As String = ImageFile("BBBB")
    Drawing.Run(Pal, "Relink", NewFil)
    Assert.Equal(0, Enumerable.Range(0, 2).Count(Function(i) Lst.Items(i).SubItems(1).Text = "Missing"))
    Pal.Dispose()
    Assert.Equal(4, Img.Key.Open(Of RasterImage)(Img.Value(1)).ImageWidth)
  End Sub

  ''' <summary>
  ''' ImgExiEdt: Save is off until a picture is chosen; the chosen picture's tags are listed and the
  ''' picture is written back in its format. (Mono's GDI+ reads and writes no Exif tags.)
  ''' </summary>
  <Fact>
  Public Sub ExifEditorLoadsAndSaves()
    Dim Dwg As New Drawing
    Dim Fil As String = ImageFile("RRB", "RRW")
    Dim Frm As Object = Drawing.Dialog("ImgExifEditor")
    Assert.False(CBool(Drawing.Ctl(Frm, "Accept").Enabled))
    Drawing.Run(Frm, "TagsLoad", Fil)
    Assert.True(CBool(Drawing.Ctl(Frm, "Accept").Enabled))
    Assert.Equal(Fil, CStr(Drawing.Ctl(Frm, "FilTxt").Text))
    Drawing.Run(Frm, "Accept_Click", Nothing, EventArgs.Empty)
    Frm.Dispose()
    Using Fs As New FileStream(Fil, FileMode.Open, FileAccess.Read)
      Dim Bmp As Object = Activator.CreateInstance(Type.GetType("System.Drawing.Bitmap" & Drw), Fs)
      Assert.Equal(-16776961, CInt(Bmp.GetPixel(2, 0).ToArgb))
      Bmp.Dispose()
    End Using
  End Sub

  ''' <summary>ImgBndMul: each chosen definition becomes a block of pixel squares; its images, in any block, are replaced by references scaled and turned to their size and angle; an object on a locked layer does not stop it.</summary>
  <Fact>
  Public Sub BindMultipleReplacesImagesByBlocks()
    Dim Img = ImageDrawing(ImageFile("RRB", "RRW"), New Point3d(0, 0, 0), New Point3d(100, 0, 0))
    Using Tr As Transaction = Img.Key.Doc.Database.TransactionManager.StartTransaction 'the second turned a quarter clockwise; a third in a block
      Dim Snd As RasterImage = Tr.GetObject(Img.Value(1), OpenMode.ForWrite)
      Snd.Rotation = 3 * Math.PI / 2
      Dim Nst As New BlockTableRecord With {.Name = "Nest"}
      CType(Tr.GetObject(Img.Key.Doc.Database.BlockTableId, OpenMode.ForWrite), BlockTable).Add(Nst) : Tr.AddNewlyCreatedDBObject(Nst, True)
      SupExtBlockRec.AddImage(Nst, Tr.GetObject(Snd.ImageDefId, OpenMode.ForRead), Point3d.Origin, 30, 20)
      Dim Lr As New LayerTableRecord With {.Name = "Locked"}
      CType(Tr.GetObject(Img.Key.Doc.Database.LayerTableId, OpenMode.ForWrite), LayerTable).Add(Lr) : Tr.AddNewlyCreatedDBObject(Lr, True)
      CType(Tr.GetObject(Img.Key.LineId, OpenMode.ForWrite), Entity).Layer = "Locked" : Lr.IsLocked = True
      Tr.Commit()
    End Using
    Dim Frm As Object = Drawing.Dialog("ImgBindMul")
    Frm.CreateControl()
    Drawing.Run(Frm, "MainForm_Load", Nothing, EventArgs.Empty)
    Drawing.Ctl(Frm, "ColTol").Text = "0"
    Assert.Equal(0, CInt(Drawing.Ctl(Frm, "ColTol").SelectedIndex)) 'the list holds the tolerances 0 to 128 only
    Drawing.Ctl(Frm, "OptMth").SelectedIndex = 0
    Drawing.Feed("", Sub() Drawing.Run(Frm, "Accept_Click", Nothing, EventArgs.Empty))
    Frm.Dispose()
    Assert.Empty(ModelEntities(Of RasterImage)(Img.Key))
    Dim Refs As List(Of BlockReference) = ModelEntities(Of BlockReference)(Img.Key)
    Assert.Equal(2, Refs.Count)
    Near(New Point3d(100, 0, 0), Refs.Single(Function(r) r.Position.X > 50).Position)
    Assert.Equal(3 * Math.PI / 2, Refs.Single(Function(r) r.Position.X > 50).Rotation, 6)
    Assert.Equal(10.0, Refs(0).ScaleFactors.X, 6)
    Assert.Equal(2, BlockRefs(Img.Key, Refs(0).Name).Count)
    Assert.Single(BlockRefs(Img.Key, "Nest"))
  End Sub

  ''' <summary>
  ''' ImgPikEdt, its dialog shown as the command shows it: the picked image's picture (100 x 400, white) opens at actual size
  ''' and is inverted; with red chosen, drags on the picture (PicBox's mouse events) draw a line from 10,10 to 80,80 (one undo
  ''' step; a release with no press draws nothing) and a rectangle there; in pan mode a drag 40 up scrolls the panel 40 down.
  ''' A second picked picture, a GIF (its colours in a palette), is inverted and cropped to what differs from its corner.
  ''' </summary>
  <Fact>
  Public Sub EditorOpensPickedPictureAndDraws()
    Dim Img = ImageDrawing(ImageFile(Enumerable.Repeat(New String("W"c, 100), 400).ToArray), New Point3d(0, 0, 0))
    ' Rows RRB and RRW (red, blue, white) of a palette of red, blue, white and black.
    Dim GifFil As String = Path.Combine(Path.GetTempPath, "zalvavio-tests-image-" & Guid.NewGuid.ToString("N").Substring(0, 8) & ".gif")
    File.WriteAllBytes(GifFil, System.Convert.FromBase64String("R0lGODlhAwACAIEAAP8AAAAA/////wAAACwAAAAAAwACAAACBQTBEARVADs="))
    Dim GifImg As ObjectId = AddImage(Img.Key, GifFil, New Point3d(100, 0, 0))
    Drawing.Feed(Img.Value(0).Handle.ToString & vbLf & GifImg.Handle.ToString & vbLf, Sub() Drawing.WithDialog(Sub() Bricscad.ApplicationServices.Application.ShowModalDialog(Drawing.Dialog("ImgEditor")), Sub(Dlg)
      Drawing.Ctl(Dlg, "ImgPik").PerformClick()
      Dim Pic As Object = Drawing.Ctl(Dlg, "PicBox")
      Drawing.Run(Dlg, "MnuInv_Click", Nothing, EventArgs.Empty)
      Assert.Equal({100, -16777216}, {CInt(Pic.Image.Width), CInt(Pic.Image.GetPixel(0, 0).ToArgb)})
      Drawing.AnswerDialogForm(Sub(Cd)
                                 Cd.Color = System.Drawing.Color.Red
                                 Drawing.AllControls(Cd.GetType.GetField("form", Any).GetValue(Cd)).OfType(Of System.Windows.Forms.Button).First(Function(B) B.Text = "OK").PerformClick()
                               End Sub, Sub() Drawing.Ctl(Dlg, "DrwCol").PerformClick())
      Dim Mouse As Action(Of String, Integer, Integer) = Sub(Evt, X, Y) GetType(System.Windows.Forms.Control).GetMethod("OnMouse" & Evt, Any).Invoke(Pic, {New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, X, Y, 0)})
      Dim Drag As Action(Of String, Integer, Integer) = Sub(Mode, FromY, ToY)
                                                            Drawing.Ctl(Dlg, Mode).PerformClick()
                                                            Mouse("Down", 10, FromY) : Mouse("Move", 80, ToY) : Mouse("Up", 80, ToY)
                                                          End Sub
      Dim Reds As Func(Of Integer) = Function() Enumerable.Range(0, 10000).Count(Function(I) CInt(Pic.Image.GetPixel(I Mod 100, I \ 100).ToArgb) = -65536)
      Dim Bak As Object = Drawing.Ctl(Dlg, "BakCol"), Steps As Integer = Bak.Count
      Drawing.Ctl(Dlg, "ModLin").PerformClick()
      Mouse("Up", 80, 80)
      Drag("ModLin", 10, 80)
      Assert.Equal({Steps + 1, 71}, {CInt(Bak.Count), Reds()})
      Drag("ModRec", 10, 80)
      Assert.Equal(71 + 280 - 2, Reds())
      Drag("ModPan", 200, 160)
      Assert.Equal(-40, CInt(Drawing.Ctl(Dlg, "PicPan").AutoScrollPosition.Y))
      Drawing.Ctl(Dlg, "ImgPik").PerformClick()
      Drawing.Run(Dlg, "MnuInv_Click", Nothing, EventArgs.Empty)
      Assert.Equal(-16711681, CInt(Pic.Image.GetPixel(0, 0).ToArgb))
      Drawing.Run(Dlg, "MnuCrp_Click", Nothing, EventArgs.Empty)
      Assert.Equal({1, 2}, {CInt(Pic.Image.Width), CInt(Pic.Image.Height)})
      Dlg.Close()
    End Sub))
  End Sub

  ''' <summary>Answers the next modal dialog of the type named, once it is up, by the action given (run on its message loop).</summary>
  Private Shared Sub OnDialog(TypNam As String, Act As Action(Of Object))
    Dim Hnd As EventHandler = Nothing
    Hnd = Sub(s, e)
            Dim Frm As System.Windows.Forms.Form = System.Windows.Forms.Application.OpenForms.Cast(Of System.Windows.Forms.Form).FirstOrDefault(Function(f) f.GetType.Name = TypNam AndAlso f.Visible AndAlso f.IsHandleCreated)
            If Frm Is Nothing Then Exit Sub
            RemoveHandler System.Windows.Forms.Application.Idle, Hnd
            Act(Frm)
          End Sub
    AddHandler System.Windows.Forms.Application.Idle, Hnd
  End Sub

  ''' <summary>ImgPurDef: the chosen definitions go, with every image that shows them; an object on a locked layer does not stop the purge.</summary>
  <Fact>
  Public Sub PurgeByDefsRemovesChosenDefinitions()
    Dim Img = ImageDrawing(ImageFile("RRB", "RRW"), New Point3d(0, 0, 0), New Point3d(100, 0, 0))
    Dim Keep As ObjectId = AddImage(Img.Key, ImageFile("B"), New Point3d(200, 0, 0))
    Dim DefNam As String = Img.Key.Open(Of RasterImage)(Img.Value(0)).Name
    OnDialog("GenSelectCls", Sub(f)
                               Drawing.Ctl(f, "LstBox").SelectedItems.Add(DefNam)
                               f.DialogResult = System.Windows.Forms.DialogResult.OK
                             End Sub)
    Dim Out As String = Drawing.Feed("", AddressOf ImgCmdUtils.PurgeByDefs)
    Assert.Contains("Total of (2) Referenced, (0) Orphaned Images Removed", Out)
    Assert.Equal({Keep}, ModelEntities(Of RasterImage)(Img.Key).Select(Function(r) r.ObjectId).ToArray)
    Using Tr As Transaction = Img.Key.Doc.Database.TransactionManager.StartTransaction
      Dim Lr As New LayerTableRecord With {.Name = "Locked"}
      CType(Tr.GetObject(Img.Key.Doc.Database.LayerTableId, OpenMode.ForWrite), LayerTable).Add(Lr) : Tr.AddNewlyCreatedDBObject(Lr, True)
      CType(Tr.GetObject(Img.Key.LineId, OpenMode.ForWrite), Entity).Layer = "Locked" : Lr.IsLocked = True
      Tr.Commit()
    End Using
    DefNam = Img.Key.Open(Of RasterImage)(Keep).Name
    OnDialog("GenSelectCls", Sub(f)
                               Drawing.Ctl(f, "LstBox").SelectedItems.Add(DefNam)
                               f.DialogResult = System.Windows.Forms.DialogResult.OK
                             End Sub)
    Assert.Contains("Total of (1) Referenced", Drawing.Feed("", AddressOf ImgCmdUtils.PurgeByDefs))
    Assert.Empty(ModelEntities(Of RasterImage)(Img.Key))
  End Sub

  ''' <summary>Runs the action; the message box it shows is read and closed. Returns the box's text ("" when none came).</summary>
  Private Shared Function MsgOf(Act As Action) As String
    Dim Txt As String = ""
    OnDialog("MessageBoxForm", Sub(f)
                                 Txt = CStr(f.GetType.GetField("msgbox_text", Any).GetValue(f))
                                 f.Close()
                               End Sub)
    Drawing.Feed("", Act)
    Return Txt
  End Function

  ''' <summary>The image commands that pick one image say so when the drawing has none; the dialogs say so when there is nothing to do.</summary>
  <Fact>
  Public Sub NothingToWorkOnIsSaid()
    Dim Dwg As New Drawing
    Assert.Equal("Current Drawing Contains No Images", MsgOf(AddressOf ImgCmdUtils.ClearAreas))
    Assert.Equal("Current Drawing Contains No Images", MsgOf(AddressOf ImgCmdUtils.WindowsView))
    Dim Spl As Object = Drawing.Dialog("ImgSplit")
    Assert.Equal("Nothing to do!", MsgOf(Sub() Drawing.Run(Spl, "Accept_Click", Nothing, EventArgs.Empty)))
    Spl.Dispose()
    Dim Prc As Object = Drawing.Dialog("ImgProcessor")
    Assert.Equal("Nothing To Do!", MsgOf(Sub() Drawing.Run(Prc, "StartStop_Click", Nothing, EventArgs.Empty)))
    Prc.Dispose()
  End Sub

  ''' <summary>ImgVueWin: an image whose file is gone is reported.</summary>
  <Fact>
  Public Sub WindowsViewNeedsFile()
    Dim Gone As String = ImageFile("B")
    Dim Img = ImageDrawing(Gone, New Point3d(0, 0, 0))
    File.Delete(Gone)
    Assert.Equal("Cannot Find Image", MsgOf(AddressOf ImgCmdUtils.WindowsView))
  End Sub

  ''' <summary>ImgBndBlk: a block name already in the drawing is refused and nothing is built.</summary>
  <Fact>
  Public Sub BindSingleRefusesTakenName()
    Dim Dwg As New Drawing
    Dim Frm As Object = Drawing.Dialog("ImgBindSng")
    Drawing.Run(Frm, "MainForm_Load", Nothing, EventArgs.Empty)
    Drawing.Ctl(Frm, "ColTol").SelectedIndex = 0
    Drawing.Run(Frm, "ViewLoad", ImageFile("RRB", "RRW"))
    Drawing.Ctl(Frm, "BlkFld").Text = "*Model_Space"
    Assert.Equal("Block Name Already Exists!", MsgOf(Sub() Drawing.Run(Frm, "Accept_Click", Nothing, EventArgs.Empty)))
    Frm.Dispose()
  End Sub

  ''' <summary>
  ''' ImgCapIns: the dialog opens on the drawing's extents; the capture copies screen pixels of the
  ''' drawing window and stops at user32's ClientToScreen, which Mono lacks.
  ''' </summary>
  <Fact>
  Public Sub CaptureStopsAtWindowsCall()
    Dim Dwg As New Drawing
    Dim Frm As Object = Drawing.Dialog("ImgCaptureIns")
    Drawing.Run(Frm, "MainForm_Load", Nothing, EventArgs.Empty)
    Assert.Equal("0", CStr(Drawing.Ctl(Frm, "TarLLX").Text))
    Assert.Equal("12", CStr(Drawing.Ctl(Frm, "TarURY").Text))
    Dim Err As Exception = Assert.Throws(Of TargetInvocationException)(Sub() Drawing.Feed("", Sub() Drawing.Run(Frm, "Accept_Click", Nothing, EventArgs.Empty)))
    Assert.IsType(Of EntryPointNotFoundException)(Err.InnerException)
    Frm.Dispose()
  End Sub

  ''' <summary>ImgVecSng: OK wants a picture file.</summary>
  <Fact>
  Public Sub VectorizeNeedsFile()
    Dim Dwg As New Drawing
    Dim Frm As Object = Drawing.Dialog("ImgVecSng")
    Assert.Equal("Select an image file first!", MsgOf(Sub() Drawing.Run(Frm, "Accept_Click", Nothing, EventArgs.Empty)))
    Frm.Dispose()
  End Sub

  ''' <summary>Runs the test in a new folder of the temp folder, with the plug-in's folder on the search path as the runner puts it, imagvect.exe beside the plug-in as loaded (xunit's shadow copy); a message shown fails it.</summary>
  Friend Shared Sub InVectorFolder(Act As Action(Of String))
    Dim DllDir As String = Path.GetDirectoryName(GetType(ImgVecMul).Assembly.Location)
    If Not File.Exists(Path.Combine(DllDir, "imagvect.exe")) Then File.Copy(Path.Combine(Drawing.PlgDir, "imagvect.exe"), Path.Combine(DllDir, "imagvect.exe"))
    Environment.SetEnvironmentVariable("PATH", DllDir & Path.PathSeparator & Environment.GetEnvironmentVariable("PATH"))
    Dim Dir As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath, Guid.NewGuid.ToString("N"))).FullName
    Try
      Assert.Empty(Drawing.AnswerWindows(Dir, {}, Sub() Act(Dir))) 'no message (such as "No vectors were made")
    Finally
      Directory.Delete(Dir, True)
    End Try
  End Sub

  ''' <summary>A picture of 6 by 4 pixels with a dark bar of 4 by 2 pixels one pixel in from its left, top and bottom.</summary>
  Private Shared Function BarPicture(Dir As String) As String
    Return Drawing.PngFile(Path.Combine(Dir, "bar.png"), "      ", " RRRR ", " RRRR ", "      ")
  End Function

  ''' <summary>The insert's block holds the bar's outline in pixels, y up from the picture's lower left corner: one closed polyline.</summary>
  Private Shared Sub AssertBarOutline(Dwg As Drawing, Ref As BlockReference)
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim Btr As BlockTableRecord = Tr.GetObject(Ref.BlockTableRecord, OpenMode.ForRead)
      Dim Pln As Polyline = (From Id As ObjectId In Btr Select Tr.GetObject(Id, OpenMode.ForRead)).OfType(Of Polyline).Single
      Assert.True(Pln.Closed)
      Assert.Equal(8.0, Pln.Area, 6)
      Assert.Equal({"1,1", "1,3", "5,1", "5,3"}, Enumerable.Range(0, Pln.NumberOfVertices).Select(Function(i) Pln.GetPoint2dAt(i).X & "," & Pln.GetPoint2dAt(i).Y).OrderBy(Function(t) t))
    End Using
  End Sub

  ''' <summary>ImgVecSng: the picture's dark region becomes its outline in a block inserted at the dialog's point, scale and rotation (OK clicked in the dialog shown as the command shows it).</summary>
  <Fact>
  Public Sub VectorizeInsertsOutlineBlock()
    InVectorFolder(Sub(Dir)
                     Dim Dwg As New Drawing
                     Dim Frm As Object = Drawing.Dialog("ImgVecSng")
                     Drawing.Feed("", Sub() Drawing.WithDialog(Sub() Bricscad.ApplicationServices.Application.ShowModalDialog(Frm),
                                                               Sub(Dlg)
                                                                 Drawing.Ctl(Dlg, "FilTxt").Text = BarPicture(Dir)
                                                                 Drawing.Ctl(Dlg, "InsHor").Text = "100" : Drawing.Ctl(Dlg, "InsVer").Text = "50"
                                                                 Drawing.Ctl(Dlg, "InsScl").Text = "2" : Drawing.Ctl(Dlg, "InsRot").Text = "90"
                                                                 Drawing.Ctl(Dlg, "Accept").PerformClick() : Dlg.Close() 'where a message left it open
                                                               End Sub))
                     Frm.Dispose()
                     Dim Ref As BlockReference = ModelEntities(Of BlockReference)(Dwg).Single
                     Assert.Equal(New Point3d(100, 50, 0), Ref.Position)
                     Assert.Equal(New Scale3d(2, 2, 2), Ref.ScaleFactors)
                     Assert.Equal(Math.PI / 2, Ref.Rotation, 6)
                     AssertBarOutline(Dwg, Ref)
                   End Sub)
  End Sub

  ''' <summary>ImgVecMul: each checked image's dark region becomes its outline in a block over the image, at its lower left corner and scaled to its size.</summary>
  <Fact>
  Public Sub VectorizeManyOutlinesEachImage()
    InVectorFolder(Sub(Dir)
                     Dim Img = ImageDrawing(BarPicture(Dir), New Point3d(100, 0, 0))
                     Dim Frm As Object = Drawing.Dialog("ImgVecMul")
                     Dim Out As String = Drawing.Feed("", Sub() Drawing.WithDialog(Sub() Bricscad.ApplicationServices.Application.ShowModalDialog(Frm),
                                                                                   Sub(Dlg) Drawing.Ctl(Dlg, "Accept").PerformClick()))
                     Frm.Dispose()
                     Assert.Contains("Total of (1) images vectorized", Out)
                     Dim Ref As BlockReference = ModelEntities(Of BlockReference)(Img.Key).Single
                     Assert.Equal(New Point3d(100, 0, 0), Ref.Position)
                     Assert.Equal(New Scale3d(5, 5, 5), Ref.ScaleFactors)
                     AssertBarOutline(Img.Key, Ref)
                   End Sub)
  End Sub
End Class
