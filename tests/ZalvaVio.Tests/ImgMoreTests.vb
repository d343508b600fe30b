Imports System.Reflection
Imports System.Windows.Forms
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports ZalvaVio

''' <summary>
''' More image jobs, the PDF pages import and the drawing catalog,
''' each run as AppCommands runs it, behind the licence gate. System.Drawing is reached late-bound.
''' </summary>
Public Class ImgMoreTests
  Private Const Any As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance
  Private Shared ReadOnly WrkDir As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath, "zalvavio-tests-imgmore")).FullName

  ''' <summary>A fresh folder of the test folder.</summary>
  Private Shared Function NewDir(Name As String) As String
    Dim Dir As String = Path.Combine(WrkDir, Name)
    If Directory.Exists(Dir) Then Directory.Delete(Dir, True)
    Return Directory.CreateDirectory(Dir).FullName
  End Function

  Private Shared Function ModelEntities(Of T As Entity)(Dbs As Database) As List(Of T)
    Using Tr As Transaction = Dbs.TransactionManager.StartTransaction
      Dim Ms As BlockTableRecord = Tr.GetObject(Dbs.CurrentSpaceId, OpenMode.ForRead)
      Return (From Id As ObjectId In Ms Select Tr.GetObject(Id, OpenMode.ForRead)).OfType(Of T).ToList
    End Using
  End Function

  ''' <summary>A picture of 3 by 2 pixels with its world file: 10 units a pixel, the upper left pixel's middle at (5,27), so its lower left corner is at (0,12).</summary>
  Private Shared Function WorldPicture(Dir As String) As String
    Dim Fil As String = Drawing.PngFile(Path.Combine(Dir, "site.png"), "RRB", "RRW")
    File.WriteAllText(Path.ChangeExtension(Fil, ".pgw"), "10" & vbCrLf & "0" & vbCrLf & "0" & vbCrLf & "-10" & vbCrLf & "5" & vbCrLf & "27" & vbCrLf)
    Return Fil
  End Function

  ''' <summary>ImgWldIns: the chosen picture is placed where its world file says, answering No too (its definition left unloaded); a picture without one is named.</summary>
  <Fact>
  Public Sub WorldInsertPlacesPictureByWorldFile()
    Dim Dwg As New Drawing
    Dim Fil As String = WorldPicture(NewDir("wldins"))
    Dim Out As String = ""
    Assert.Equal({"Select Image Files"}, Drawing.AnswerWindows(WrkDir, {Fil}, Sub() Out = Drawing.Feed("Yes" & vbLf, AddressOf ImgCmdUtils.WorldInsert)))
    Assert.Contains("Total of (1) images inserted", Out)
    Dim Img As RasterImage = ModelEntities(Of RasterImage)(Dwg.Doc.Database).Single
    Assert.True(Img.Orientation.Origin.DistanceTo(New Point3d(0, 12, 0)) < 0.000001, Img.Orientation.Origin.ToString)
    Assert.Equal(New Vector3d(30, 0, 0), Img.Orientation.Xaxis)
    Dim Nod As New Drawing
    Drawing.AnswerWindows(WrkDir, {Fil}, Sub() Out = Drawing.Feed("No" & vbLf, AddressOf ImgCmdUtils.WorldInsert))
    Assert.Contains("Total of (1) images inserted", Out)
    Img = ModelEntities(Of RasterImage)(Nod.Doc.Database).Single
    Assert.Equal(New Vector3d(30, 0, 0), Img.Orientation.Xaxis)
    Using Tr As Transaction = Nod.Doc.Database.TransactionManager.StartTransaction
      Assert.False(CType(Tr.GetObject(Img.ImageDefId, OpenMode.ForRead), RasterImageDef).IsLoaded)
    End Using
    Dim Bare As String = Drawing.PngFile(Path.Combine(Path.GetDirectoryName(Fil), "bare.png"), "R")
    Drawing.AnswerWindows(WrkDir, {Bare}, Sub() Out = Drawing.Feed("Yes" & vbLf, AddressOf ImgCmdUtils.WorldInsert))
    Assert.Contains("DS> [bare] World File Not Found !!!", Out)
  End Sub

  ''' <summary>ImgWldKey: a drawing is made beside the picture, holding the picture placed by its world file.</summary>
  <Fact>
  Public Sub WorldMakeDwgsWritesDrawingBesidePicture()
    Dim Dwg As New Drawing
    Dim Fil As String = WorldPicture(NewDir("wldkey"))
    Dim Out As String = ""
    Drawing.AnswerWindows(WrkDir, {Fil}, Sub() Out = Drawing.Feed("", AddressOf ImgCmdUtils.WorldMakeDwgs))
    Assert.Contains("Total of (1) drawings created from world files.", Out)
    Using Dbs As New Database(False, True)
      Dbs.ReadDwgFile(Path.ChangeExtension(Fil, ".dwg"), FileShare.Read, True, "")
      Dim Img As RasterImage = ModelEntities(Of RasterImage)(Dbs).Single
      Assert.True(Img.Orientation.Origin.DistanceTo(New Point3d(0, 12, 0)) < 0.000001, Img.Orientation.Origin.ToString)
      Assert.Equal(New Vector3d(0, 20, 0), Img.Orientation.Yaxis)
    End Using
  End Sub

  ''' <summary>
  ''' ImgClpPst and ImgClpUpd: with no picture on the clipboard, each says so. (A picture that the
  ''' test puts there doesn't come back under Mono: its X11 clipboard hands on text only, so
  ''' Clipboard.GetImage gives Nothing while ContainsImage is True.)
  ''' </summary>
  <Fact>
  Public Sub ClipPasteAndUpdateNeedPictureOnClipboard()
    Dim Dwg As New Drawing
    Clipboard.Clear()
    Assert.Contains("DS> Clipboard Does Not Appear to Contain an Image !!!", Drawing.Feed("", AddressOf ImgCmdUtils.ClipPaste))
    Assert.Contains("DS> Clipboard Does Not Appear to Contain an Image !!!", Drawing.Feed("", AddressOf ImgCmdUtils.ClipUpdate))
  End Sub

  ''' <summary>A TIFF file of grey pages of the sizes given (width, height, width, height ...): GDI+ here writes no second page, so its bytes are laid out here.</summary>
  Private Shared Sub TiffFile(Fil As String, ParamArray Sizes() As Integer)
    Dim Out As New List(Of Byte)({73, 73, 42, 0, 8, 0, 0, 0})
    Dim Put = Sub(Val As Integer, Len As Integer) Out.AddRange(BitConverter.GetBytes(Val).Take(Len))
    For Pag As Integer = 0 To Sizes.Length \ 2 - 1
      Dim Wid As Integer = Sizes(2 * Pag), Hgt As Integer = Sizes(2 * Pag + 1)
      Dim IfdEnd As Integer = Out.Count + 2 + 9 * 12 + 4
      Put(9, 2)
      For Each Tag As Integer() In {({256, Wid}), ({257, Hgt}), ({258, 8}), ({259, 1}), ({262, 1}), ({273, IfdEnd}), ({277, 1}), ({278, Hgt}), ({279, Wid * Hgt})}
        Put(Tag(0), 2) : Put(If({258, 259, 262, 277}.Contains(Tag(0)), 3, 4), 2) : Put(1, 4) : Put(Tag(1), 4)
      Next
      Put(If(Pag = Sizes.Length \ 2 - 1, 0, IfdEnd + Wid * Hgt), 4)
      Out.AddRange(Enumerable.Repeat(CByte(128), Wid * Hgt))
    Next
    File.WriteAllBytes(Fil, Out.ToArray)
  End Sub

  ''' <summary>ImgFaxIns: each page of the fax file chosen becomes a picture beside it, placed across from the point given at the scale given.</summary>
  <Fact>
  Public Sub FaxInsertsEachPage()
    Dim Dwg As New Drawing
    Dim Fax As String = Path.Combine(NewDir("fax"), "fax.tif")
    TiffFile(Fax, 3, 2, 4, 1)
    Using Frm As Form = Drawing.Dialog("ImgFax")
      Assert.Equal({"Select Image File"}, Drawing.AnswerWindows(WrkDir, {Fax}, Sub() Drawing.Run(Frm, "FilLod_Click", Nothing, EventArgs.Empty)))
      Assert.Equal(2, CInt(Drawing.Ctl(Frm, "PagLst").SelectedItems.Count))
      Drawing.Ctl(Frm, "InsHor").Text = "100" : Drawing.Ctl(Frm, "InsVer").Text = "50" : Drawing.Ctl(Frm, "InsScl").Text = "2"
      Drawing.Ctl(Frm, "ArrAcr").Checked = True
      Assert.Contains("DS> Fax pages inserted", Drawing.Feed("", Sub() Drawing.Run(Frm, "InsSelected_Click", Nothing, EventArgs.Empty)))
    End Using
    Assert.True(File.Exists(Path.Combine(Path.GetDirectoryName(Fax), "fax-02.png")))
    Dim Imgs As List(Of RasterImage) = ModelEntities(Of RasterImage)(Dwg.Doc.Database)
    Assert.Equal(2, Imgs.Count)
    Assert.Equal(New Point3d(106, 50, 0), Imgs(1).Orientation.Origin)
    Assert.Equal(8.0, Imgs(1).Orientation.Xaxis.Length, 6)
  End Sub

  ''' <summary>A PDF of the pages given (width and height in points), each its own media box.</summary>
  Private Shared Function PdfFile(Fil As String, ParamArray Sizes As Integer()()) As String
    Dim Objs As New List(Of String) From {"<< /Type /Catalog /Pages 2 0 R >>", ""}
    Dim Kids As New List(Of String)
    For Each Siz As Integer() In Sizes
      Objs.Add("<< /Type /Page /Parent 2 0 R /MediaBox [0 0 " & Siz(0) & " " & Siz(1) & "] >>")
      Kids.Add(Objs.Count & " 0 R")
    Next
    Return PdfTests.WritePdf(Objs, Kids, Fil)
  End Function

  ''' <summary>ImpPdfUnd: every page of the PDF chosen is placed as an underlay, one row a column here, each column right of the widest page and 1 apart.</summary>
  <Fact>
  Public Sub PdfPagesPlacesEveryPage()
    Dim Dwg As New Drawing
    Dim Fil As String = PdfFile(Path.Combine(NewDir("pdfund"), "plan.pdf"), {612, 792}, {792, 612})
    Assert.Equal({"Select File"}, Drawing.AnswerWindows(WrkDir, {Fil}, Sub() Drawing.Feed("2,3" & vbLf & vbLf & "1" & vbLf, AddressOf MiscCmdUtils.PdfPages)))
    Dim Refs As List(Of PdfReference) = ModelEntities(Of PdfReference)(Dwg.Doc.Database)
    Assert.Equal({New Point3d(2, 3, 0), New Point3d(11.5, 3, 0)}, Refs.Select(Function(r) r.Position).ToArray)
  End Sub

  ''' <summary>Ends a catalog's wait on its browser: Mono's WebBrowser has no engine here and never says it is done, so each tick of the loop that waits says so.</summary>
  Private Shared Function BrowserDone(Frm As Form) As Timer
    Dim Tmr As New Timer With {.Interval = 50}
    Dim Web As Object = Drawing.Ctl(Frm, "WebWin")
    Dim Rdy As FieldInfo = GetType(WebBrowserBase).GetField("documentReady", BindingFlags.NonPublic Or BindingFlags.Instance)
    AddHandler Tmr.Tick, Sub() Rdy.SetValue(Web, True)
    Tmr.Start()
    Return Tmr
  End Function

  ''' <summary>The preview files that a report shows.</summary>
  Private Shared Function Previews(Htm As String) As String()
    Return Text.RegularExpressions.Regex.Matches(Htm, "src='([^']*)'").Cast(Of Text.RegularExpressions.Match).Select(Function(m) m.Groups(1).Value).ToArray
  End Function

  ''' <summary>ImgCatGen: the report of the pictures listed is written, with each one's name, pixel size and preview; closing deletes the previews (not kept).</summary>
  <Fact>
  Public Sub ImageCatalogWritesReport()
    Dim Dir As String = NewDir("imgcat")
    Dim Fils As String() = {Drawing.PngFile(Path.Combine(Dir, "one.png"), "RRB", "RRW"), Drawing.PngFile(Path.Combine(Dir, "two.png"), "BBBB")}
    Using Frm As Form = Drawing.Dialog("ImgCatalog"), Tmr As Timer = BrowserDone(Frm)
      Drawing.Run(Frm, "MainForm_Load", Nothing, EventArgs.Empty)
      Drawing.Ctl(Frm, "ShoBmp").Checked = True : Drawing.Ctl(Frm, "ShoDim").Checked = True : Drawing.Ctl(Frm, "RetBmp").Checked = False : Drawing.Ctl(Frm, "PreWid").Text = "40"
      Drawing.Ctl(Frm, "PrcLst").Items.AddRange(Fils)
      Drawing.Feed("", Sub() Drawing.Run(Frm, "PrcGen_Click", Nothing, EventArgs.Empty))
      Dim Htm As String = File.ReadAllText(CStr(Drawing.Ctl(Frm, "TmpHtm")))
      Assert.Contains("one.png", Htm)
      Assert.Contains("&nbsp;3x2&nbsp;", Htm)
      Assert.Contains("&nbsp;4x1&nbsp;", Htm)
      Assert.Equal(2, Previews(Htm).Length)
      Assert.All(Previews(Htm), Sub(p) Assert.True(File.Exists(p)))
      Drawing.Run(Frm, "MainForm_FormClosing", Frm, New FormClosingEventArgs(CloseReason.UserClosing, False))
      Assert.All(Previews(Htm), Sub(p) Assert.False(File.Exists(p)))
    End Using
  End Sub

  ''' <summary>DwgCatGen: the report of the folder chosen in the tree is written, with each drawing's name and preview; closing deletes the previews (not kept).</summary>
  <Fact>
  Public Sub DrawingCatalogWritesReport()
    Dim Dwg As New Drawing
    Dim Dir As String = NewDir("dwgcat")
    For Each Nam As String In {"first", "second"}
      Using Dbs As New Database(True, True)
        Using Tr As Transaction = Dbs.TransactionManager.StartTransaction
          Dim Ms As BlockTableRecord = Tr.GetObject(CType(Tr.GetObject(Dbs.BlockTableId, OpenMode.ForRead), BlockTable)(BlockTableRecord.ModelSpace), OpenMode.ForWrite)
          Ms.AppendEntity(New Line(New Point3d(0, 0, 0), New Point3d(10, 10, 0)))
          Tr.Commit()
        End Using
        Dbs.SaveAs(Path.Combine(Dir, Nam & ".dwg"), DwgVersion.Current)
      End Using
    Next
    Using Frm As Form = Drawing.Dialog("DwgCatalog"), Tmr As Timer = BrowserDone(Frm)
      Drawing.Run(Frm, "MainForm_Load", Nothing, EventArgs.Empty)
      Drawing.Ctl(Frm, "ShoBmp").Checked = True : Drawing.Ctl(Frm, "RetBmp").Checked = False
      Dim Tre As TreeView = Drawing.Ctl(Frm, "DirTre").TreVue
      Tre.Nodes.Add(Dir, Dir).Tag = Dir
      Drawing.Feed("", Sub() Tre.SelectedNode = Tre.Nodes(Dir))
      Dim Htm As String = File.ReadAllText(CStr(Drawing.Ctl(Frm, "TmpHtm")))
      Assert.Contains("(2) Drawings", Htm)
      Assert.Contains("second", Htm)
      Assert.Contains("'></td>", Htm)
      Assert.Equal(2, Previews(Htm).Length)
      Assert.All(Previews(Htm), Sub(p) Assert.True(File.Exists(p)))
      Drawing.Run(Frm, "MainForm_FormClosing", Frm, New FormClosingEventArgs(CloseReason.UserClosing, False))
      Assert.All(Previews(Htm), Sub(p) Assert.False(File.Exists(p)))
    End Using
  End Sub
End Class
