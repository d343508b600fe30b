Imports System.Reflection
Imports System.Text
Imports System.Windows.Forms
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports ZalvaVio

''' <summary>
''' PDF and plotting jobs: the PDF manager (ImpPdfFil, GenPdfMan), the PDF image import (ImgPdfImp),
''' images to PDF (ImgPdfExp, ImgPdfToo) and the plot dialogs (GenPltFil, GenPltMrg), run behind the
''' licence gate as the commands run them.
''' Test PDFs are written here in plain PDF (Helvetica text, stroked and filled paths, RGB images).
''' </summary>
Public Class PdfTests
  Private Shared ReadOnly WrkDir As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath, "zalvavio-tests-pdf")).FullName

  ''' <summary>A PDF of US-letter pages (612 x 792) with the content streams given; Images are square RGB images /Im1, /Im2 ... of the sizes given, on every page.</summary>
  Private Shared Function MakePdf(Name As String, Pages As String(), Optional Images As Integer() = Nothing) As String
    Images = If(Images, New Integer() {})
    Dim Objs As New List(Of String) From {"<< /Type /Catalog /Pages 2 0 R >>", "", "<< /Type /Font /Subtype /Type1 /BaseFont /Helvetica >>"}
    Dim XObj As New StringBuilder
    For ImgIdx As Integer = 0 To Images.Length - 1
      Dim Siz As Integer = Images(ImgIdx)
      Dim Pix As New StringBuilder
      For PixIdx As Integer = 1 To Siz * Siz
        Pix.Append(ChrW(40 * (ImgIdx + 1))).Append(ChrW(PixIdx Mod 256)).Append(ChrW(200))
      Next
      Objs.Add("<< /Type /XObject /Subtype /Image /Width " & Siz & " /Height " & Siz & " /ColorSpace /DeviceRGB /BitsPerComponent 8 /Length " & Pix.Length & " >>" & vbLf & "stream" & vbLf & Pix.ToString & vbLf & "endstream")
      XObj.Append("/Im" & (ImgIdx + 1) & " " & Objs.Count & " 0 R ")
    Next
    Dim Kids As New List(Of String)
    For Each Content As String In Pages
      Objs.Add("<< /Length " & Content.Length & " >>" & vbLf & "stream" & vbLf & Content & vbLf & "endstream")
      Objs.Add("<< /Type /Page /Parent 2 0 R /MediaBox [0 0 612 792] /Contents " & Objs.Count & " 0 R /Resources << /Font << /F1 3 0 R >> /XObject << " & XObj.ToString & ">> >> >>")
      Kids.Add(Objs.Count & " 0 R")
    Next
    Return WritePdf(Objs, Kids, Path.Combine(WrkDir, Name & ".pdf"))
  End Function

  ''' <summary>Writes the PDF of the objects given (the first the catalog, the second set here to the pages of Kids), with its cross-reference table.</summary>
  Friend Shared Function WritePdf(Objs As List(Of String), Kids As List(Of String), PdfFil As String) As String
    Objs(1) = "<< /Type /Pages /Kids [" & String.Join(" ", Kids) & "] /Count " & Kids.Count & " >>"
    Dim Pdf As New StringBuilder("%PDF-1.4" & vbLf)
    Dim Offsets As New List(Of Integer)
    For ObjIdx As Integer = 0 To Objs.Count - 1
      Offsets.Add(Pdf.Length)
      Pdf.Append(ObjIdx + 1 & " 0 obj" & vbLf & Objs(ObjIdx) & vbLf & "endobj" & vbLf)
    Next
    Dim XrfPos As Integer = Pdf.Length
    Pdf.Append("xref" & vbLf & "0 " & Objs.Count + 1 & vbLf & "0000000000 65535 f " & vbLf)
    For Each Off As Integer In Offsets
      Pdf.Append(Off.ToString("0000000000") & " 00000 n " & vbLf)
    Next
    Pdf.Append("trailer" & vbLf & "<< /Size " & Objs.Count + 1 & " /Root 1 0 R >>" & vbLf & "startxref" & vbLf & XrfPos & vbLf & "%%EOF" & vbLf)
    File.WriteAllBytes(PdfFil, Encoding.GetEncoding(28591).GetBytes(Pdf.ToString))
    Return PdfFil
  End Function

  ''' <summary>Calls the form's event handler of the name, as its control's event does.</summary>
  Private Shared Sub Handler(Frm As Object, Name As String)
    Frm.GetType.GetMethod(Name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).Invoke(Frm, {Nothing, EventArgs.Empty})
  End Sub

  Private Shared Function ModelObjects(Dwg As Drawing) As List(Of Entity)
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim Ms As BlockTableRecord = Tr.GetObject(Dwg.Doc.Database.CurrentSpaceId, OpenMode.ForRead)
      Return Ms.Cast(Of ObjectId).Select(Function(Id) CType(Tr.GetObject(Id, OpenMode.ForRead), Entity)).ToList
    End Using
  End Function

  ''' <summary>
  ''' ImpPdfFil: the page's path (in its blue) and text are drawn into a block inserted at the point
  ''' given, then exploded (the block and its reference go); Process without a file says so.
  ''' </summary>
  <Fact>
  Public Sub ImportDrawsPageAtPoint()
    Dim Dwg As New Drawing
    Dim PdfFil As String = MakePdf("import", {"0 0 1 RG 2 w 72 72 m 172 72 l 172 144 l S BT /F1 10 Tf 72 300 Td (Hello PDF) Tj ET"})
    AppSupport.FrmOpt = "TabIns"
    Using Frm As New PdfManager
      Frm.Show() : Application.DoEvents()
      Assert.Equal({"No File Loaded"}, Drawing.AnswerWindows(WrkDir, {}, Sub() Handler(Frm, "Process_Click")))
      Assert.Equal({"Select File"}, Drawing.AnswerWindows(WrkDir, {PdfFil}, Sub() Handler(Frm, "FilLod_Click")))
      Assert.Equal(1, Frm.PagLst.SelectedIndices.Count)
      Frm.InsHor.Text = "100" : Frm.InsVer.Text = "50" : Frm.InsScl.Text = "2"
      Frm.InsExp.Checked = True : Frm.ZomExt.Checked = False : Frm.ImpFil.Checked = False
      Drawing.Feed("", Sub() Handler(Frm, "Process_Click"))
      Frm.Close()
    End Using
    Dim Objs As List(Of Entity) = ModelObjects(Dwg)
    Dim Pln As Polyline = Objs.OfType(Of Polyline).Single
    ' PDF (72,72) is 720 below the top of the page: (72,-720), doubled and moved to (100,50).
    Assert.True(Pln.GetPoint3dAt(0).DistanceTo(New Point3d(244, -1390, 0)) < 0.001, Pln.GetPoint3dAt(0).ToString)
    Assert.True(Pln.GetPoint3dAt(2).DistanceTo(New Point3d(444, -1246, 0)) < 0.001, Pln.GetPoint3dAt(2).ToString)
    Assert.Equal({0, 0, 255}, {Pln.Color.Red, Pln.Color.Green, Pln.Color.Blue})
    Assert.Contains("Hello PDF", Objs.OfType(Of MText).Single.Contents)
    Assert.Empty(Objs.OfType(Of BlockReference))
  End Sub

  ''' <summary>
  ''' ImpPdfFil's viewer bar: its buttons set the viewer's mouse mode, zoom, zoom mode and page layout,
  ''' and the fit and layout buttons show the viewer's modes as they change.
  ''' </summary>
  <Fact>
  Public Sub ViewerBarSetsZoomAndLayout()
    Dim Dwg As New Drawing
    AppSupport.FrmOpt = "TabIns"
    Drawing.WithDialog(Sub() Bricscad.ApplicationServices.Application.ShowModalDialog(New PdfManager),
                       Sub(Dlg)
                         Dim Vue As O2S.Components.PDFView4NET.PDFPageView = Drawing.Ctl(Dlg, "VueWin")
                         Dim Prs = Sub(Nam As String) CType(Drawing.Ctl(Dlg, Nam), ToolStripItem).PerformClick()
                         Dim Chk = Function(Nams As String()) String.Join(" ", Nams.Where(Function(Nam) CType(Drawing.Ctl(Dlg, Nam), ToolStripButton).Checked))
                         For Each Pair As String() In {"ZomInn ZoomIn", "ZomOut ZoomOut", "ZomWin Zoom"}.Select(Function(P) P.Split(" "c))
                           Prs(Pair(0))
                           Assert.Equal(Pair(1), Vue.WorkMode.ToString)
                         Next
                         Dim Fits As String() = {"ZomWid", "ZomHgt", "ZomVis"}, Lyos As String() = {"ZomSng", "ZomOne", "ZomTwo"}
                         For Each Nam As String In {"ZomWid", "ZomHgt", "ZomVis", "ZomTwo", "ZomOne", "ZomSng"}
                           Prs(Nam)
                           Assert.Equal(Nam, Chk(If(Fits.Contains(Nam), Fits, Lyos)))
                         Next
                         Prs("ZomAct")
                         Assert.Equal(100.0, Vue.Zoom)
                         Assert.Equal("", Chk(Fits))
                         Drawing.Ctl(Dlg, "ZomPer").Text = "200"
                         Prs("ZomPer")
                         Assert.Equal(200.0, Vue.Zoom)
                         Drawing.Ctl(Dlg, "ZomPer").Text = "150%"
                         Prs("ZomPer")
                         Assert.Equal(200.0, Vue.Zoom)
                         Dlg.Close()
                       End Sub)
  End Sub

  ''' <summary>
  ''' GenPdfMan: files are listed (a second file of the same name is refused), a search marks the
  ''' pages that hold the words, the marked pages are merged into a new file that joins the list,
  ''' and the text of marked pages is written beside each file.
  ''' </summary>
  <Fact>
  Public Sub ManagerSearchesMergesAndExtractsText()
    Dim Dwg As New Drawing
    Dim PdfFil As String = MakePdf("plan", {"BT /F1 10 Tf 72 700 Td (First sheet) Tj ET", "BT /F1 10 Tf 72 700 Td (Second sheet) Tj ET"})
    Dim MrgFil As String = Path.Combine(WrkDir, "merged.pdf")
    For Each OldFil As String In Directory.GetFiles(WrkDir, "*.txt").Concat({MrgFil})
      File.Delete(OldFil)
    Next
    AppSupport.FrmOpt = "TabToo"
    Using Frm As New PdfManager
      Frm.Show() : Application.DoEvents()
      Assert.Equal({"Select Files"}, Drawing.AnswerWindows(WrkDir, {PdfFil}, Sub() Handler(Frm, "TooOpn_Click")))
      Assert.Contains("DS> File Named [plan] Already Loaded", Drawing.Feed("", Sub() Drawing.AnswerWindows(WrkDir, {PdfFil}, Sub() Handler(Frm, "TooOpn_Click"))))
      Dim TopNod As TreeNode = CType(Frm.Controls.Find("PdfTre", True).Single, TreeView).Nodes(0)
      Assert.Equal(1, TopNod.Nodes.Count)
      Drawing.AnswerWindows(WrkDir, {"Second"}, Sub() Handler(Frm, "TooPagSrcTxt_Click"))
      Assert.Equal({"PagStd", "PagFnd"}, TopNod.Nodes(0).Nodes.Cast(Of TreeNode).Select(Function(Nod) Nod.ImageKey))
      Handler(Frm, "TooPagSelAll_Click")
      Assert.Equal({"Designate Output File"}, Drawing.AnswerWindows(WrkDir, {MrgFil}, Sub() Handler(Frm, "TopAssPdf_Click")))
      Assert.Equal({"plan", "merged"}, TopNod.Nodes.Cast(Of TreeNode).Select(Function(Nod) Nod.Name))
      Assert.Equal(2, TopNod.Nodes(1).Nodes.Count)
      Handler(Frm, "TooPagSelAll_Click")
      Handler(Frm, "TopExtTxt_Click")
      Frm.Close()
    End Using
    Assert.Equal("First sheet", File.ReadAllText(Path.Combine(WrkDir, "plan (001).txt")).Trim)
    Assert.Equal("Second sheet", File.ReadAllText(Path.Combine(WrkDir, "merged (002).txt")).Trim)
  End Sub

  ''' <summary>
  ''' The file menu's Export Layouts (PdfExpLyo, joined by Handles): each marked page gets a copy of
  ''' the layout "Source" named after the file and page, holding the page scaled by the factor given
  ''' and set on its lower edge; without a layout "Source" it says so.
  ''' </summary>
  <Fact>
  Public Sub ExportLayoutsPlacesPagesOnSheets()
    Dim Dwg As New Drawing
    Dim PdfFil As String = MakePdf("sheets", {"0 0 1 RG 72 72 m 172 72 l 172 144 l S"})
    AppSupport.FrmOpt = "TabToo"
    Using Frm As New PdfManager
      Frm.Show() : Application.DoEvents()
      Drawing.AnswerWindows(WrkDir, {PdfFil}, Sub() Handler(Frm, "TooOpn_Click"))
      Dim PdfTre As TreeView = Frm.Controls.Find("PdfTre", True).Single
      PdfTre.SelectedNode = PdfTre.Nodes(0).Nodes(0)
      Handler(Frm, "TooPagSelAll_Click")
      Assert.Equal({"Layout named 'Source' not found"}, Drawing.AnswerWindows(WrkDir, {}, Sub() Handler(Frm, "PdfExpLyo_Click")))
      LayoutManager.Current.RenameLayout("Layout1", "Source")
      ' A scale that is no number exports nothing.
      Drawing.AnswerWindows(WrkDir, {"half"}, Sub() Handler(Frm, "PdfExpLyo_Click"))
      Assert.Equal("PagAdd", PdfTre.Nodes(0).Nodes(0).Nodes(0).ImageKey)
      Assert.Equal({"Enter the scale factor for placing the block into the paper space sheets, this value is usually a very small number."},
                   Drawing.AnswerWindows(WrkDir, {"0.5"}, Sub() Handler(Frm, "PdfExpLyo_Click")))
      Assert.Equal("PagStd", PdfTre.Nodes(0).Nodes(0).Nodes(0).ImageKey)
      Frm.Close()
    End Using
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim Lyo As Layout = Tr.GetObject(LayoutManager.Current.GetLayoutId("sheets (001)"), OpenMode.ForRead)
      Dim Ps As BlockTableRecord = Tr.GetObject(Lyo.BlockTableRecordId, OpenMode.ForRead)
      Dim Pln As Polyline = Ps.Cast(Of ObjectId).Select(Function(Id) Tr.GetObject(Id, OpenMode.ForRead)).OfType(Of Polyline).Single
      ' The page path (72,-720) (172,-720) (172,-648) is 72 high: halved and lifted by 36.
      Assert.True(Pln.GetPoint3dAt(0).DistanceTo(New Point3d(36, -324, 0)) < 0.001, Pln.GetPoint3dAt(0).ToString)
      Assert.True(Pln.GetPoint3dAt(2).DistanceTo(New Point3d(86, -288, 0)) < 0.001, Pln.GetPoint3dAt(2).ToString)
    End Using
  End Sub

  ''' <summary>
  ''' ImgPdfImp: the file's images of at least the minimum pixel count are listed with their page and
  ''' name; OK without a chosen row says so, a cancelled pick brings the dialog back with nothing
  ''' placed, and a point places the chosen image, written as a PNG beside the PDF.
  ''' </summary>
  <Fact>
  Public Sub ImageImportListsImagesOfMinimumSize()
    Dim Dwg As New Drawing
    Dim PdfFil As String = MakePdf("pics", {"q 100 0 0 100 72 600 cm /Im1 Do Q q 50 0 0 50 300 600 cm /Im2 Do Q"}, {20, 10})
    Using Frm As New ImgPdfImport
      Frm.Show() : Application.DoEvents()
      CType(Frm.Controls.Find("MinSiz", True).Single, TextBox).Text = "256"
      Dim Seen As List(Of String) = Nothing
      Drawing.Feed("", Sub() Seen = Drawing.AnswerWindows(WrkDir, {PdfFil}, Sub() Handler(Frm, "FilSel_Click")))
      Assert.Equal({"Select Document File"}, Seen)
      Dim WrkGrd As DataGridView = Frm.Controls.Find("WrkGrd", True).Single
      ' The 10 x 10 image (100 pixels) is under the minimum of 256.
      Assert.Equal({"pics-1-Im1"}, WrkGrd.Rows.Cast(Of DataGridViewRow).Select(Function(Row) CStr(Row.Cells(2).Value)))
      Assert.Equal({"No Record Selected"}, Drawing.AnswerWindows(WrkDir, {}, Sub() Handler(Frm, "Accept_Click")))
      WrkGrd.CurrentCell = WrkGrd(2, 0)
      Drawing.Feed("*cancel*" & vbLf, Sub() Handler(Frm, "Accept_Click"))
      Assert.True(Frm.Visible)
      Assert.Empty(ModelObjects(Dwg).OfType(Of RasterImage))
      File.Delete(Path.Combine(WrkDir, "pics-1-Im1.png"))
      ' The row chosen is placed, with or without a current cell.
      WrkGrd.CurrentCell = Nothing : WrkGrd.Rows(0).Selected = True
      Drawing.Feed("1,2" & vbLf, Sub() Handler(Frm, "Accept_Click"))
    End Using
    Assert.Single(ModelObjects(Dwg).OfType(Of RasterImage))
    Assert.True(File.Exists(Path.Combine(WrkDir, "pics-1-Im1.png")))
  End Sub

  ''' <summary>Adds blocks to the drawing, each with the attribute tags given, and one reference to each; returns the references' handles.</summary>
  Private Shared Function AddInserts(Dwg As Drawing, Blocks As Dictionary(Of String, String())) As List(Of String)
    Dim Hnds As New List(Of String)
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim Bt As BlockTable = Tr.GetObject(Dwg.Doc.Database.BlockTableId, OpenMode.ForWrite)
      Dim Ms As BlockTableRecord = Tr.GetObject(Dwg.Doc.Database.CurrentSpaceId, OpenMode.ForWrite)
      For Each Blk In Blocks
        Dim BlkRec As New BlockTableRecord With {.Name = Blk.Key}
        Bt.Add(BlkRec) : Tr.AddNewlyCreatedDBObject(BlkRec, True)
        BlkRec.AppendEntity(New Circle(Point3d.Origin, Vector3d.ZAxis, 1))
        For Each Tag As String In Blk.Value
          BlkRec.AppendEntity(New AttributeDefinition(Point3d.Origin, "?", Tag, Tag, ObjectId.Null))
        Next
        Hnds.Add(SupExtBlockRec.AddInsert(Ms, BlkRec, New Point3d(Hnds.Count * 10, 50, 0), 1, 0, Nothing).Handle.ToString)
      Next
      Tr.Commit()
    End Using
    Return Hnds
  End Function

  ''' <summary>
  ''' GenPltFil's dialog (PlotFileMgr): plot files join the list with the port, copies and pause set;
  ''' the list is saved to a file and read back; OK skips a plot file that is not there and closes.
  ''' (Sending a file to a port runs "cmd /c copy" and lists ports with winspool.drv: Windows only.)
  ''' </summary>
  <Fact>
  Public Sub PlotFileListIsSavedAndReadBack()
    Dim Dwg As New Drawing
    Dim PltOne As String = Path.Combine(WrkDir, "one.plt"), PltTwo As String = Path.Combine(WrkDir, "two.plt"), LstFil As String = Path.Combine(WrkDir, "plots.pfd")
    File.WriteAllText(PltOne, "plot") : File.WriteAllText(PltTwo, "plot")
    File.Delete(LstFil)
    Using Frm As New PlotFileMgr
      Frm.PrtLst.Text = "LPT1:" : Frm.NumCpy.Text = "2" : Frm.PauSec.Text = "0"
      Dim PrcGrd As DataGridView = Frm.Controls.Find("PrcGrd", True).Single
      Assert.Equal({"Select Files"}, Drawing.AnswerWindows(WrkDir, {"""" & PltOne & """ """ & PltTwo & """"}, Sub() Handler(Frm, "AddPlt_Click")))
      ' A list file with a short line fails, and is closed all the same: the list saves next.
      Dim Bad As String = Path.Combine(WrkDir, "bad.pfd")
      File.WriteAllLines(Bad, {"ZalvaVio Plot File Data 1.0", "1", "short"})
      Assert.ThrowsAny(Of Exception)(Sub() Drawing.AnswerWindows(WrkDir, {Bad}, Sub() Handler(Frm, "OpnLst_Click")))
      Assert.Equal({"Designate Output File"}, Drawing.AnswerWindows(WrkDir, {LstFil}, Sub() Handler(Frm, "SavLst_Click")))
      Handler(Frm, "NewLst_Click")
      Assert.Equal(0, PrcGrd.Rows.Cast(Of DataGridViewRow).Count(Function(Row) Not Row.IsNewRow))
      Assert.Equal({"Select Data Source"}, Drawing.AnswerWindows(WrkDir, {LstFil}, Sub() Handler(Frm, "OpnLst_Click")))
      Assert.Equal({PltOne, "LPT1:", "2", "0"}, PrcGrd.Rows(0).Cells.Cast(Of DataGridViewCell).Select(Function(Cel) CStr(Cel.Value)))
      Assert.Equal(PltTwo, PrcGrd(0, 1).Value)
      File.Delete(PltOne) : File.Delete(PltTwo)
      Assert.Contains("Sending Plot Files", Drawing.Feed("", Sub() Handler(Frm, "Accept_Click")))
      Assert.True(Frm.IsDisposed)
    End Using
  End Sub

  ''' <summary>
  ''' GenPltMrg's dialog (PlotMailMerge): the blocks of the current space whose references carry
  ''' attributes are listed; a pick of a reference chooses its block (other objects are refused);
  ''' a data source's first table fills the grid and the file-name field list; a drawing without such
  ''' references says so and keeps OK off.
  ''' </summary>
  <Fact>
  Public Sub MailMergeListsAttributedBlocksAndData()
    Dim Dwg As New Drawing
    Dim Hnds As List(Of String) = AddInserts(Dwg, New Dictionary(Of String, String()) From {{"NORTH", {}}, {"TITLE", {"WELL", "DATE"}}, {"STAMP", {"BY"}}})
    Dim CsvFil As String = Path.Combine(WrkDir, "wells.csv")
    File.WriteAllText(CsvFil, "WellName,Depth" & vbCrLf & "W-1,120" & vbCrLf & "W-2,80" & vbCrLf)
    Using Frm As New PlotMailMerge
      Frm.Show() : Application.DoEvents()
      Dim BlkLst As ComboBox = Frm.Controls.Find("BlkLst", True).Single
      Assert.Equal({"STAMP", "TITLE"}, BlkLst.Items.Cast(Of String))
      Assert.Equal("STAMP", BlkLst.Text)
      Dim Out As String = Drawing.Feed(Dwg.LineId.Handle.ToString & vbLf & Hnds(1) & vbLf, Sub() Handler(Frm, "InsSel_Click"))
      Assert.Contains("Select only INSERT objects !!!", Out)
      Assert.Equal("TITLE", BlkLst.Text)
      Drawing.Feed("", Sub() Drawing.AnswerWindows(WrkDir, {CsvFil}, Sub() Handler(Frm, "TbrOpn_Click")))
      Dim PltFld As ComboBox = Frm.Controls.Find("PltFld", True).Single
      Assert.Equal({"Depth", "WellName"}, PltFld.Items.Cast(Of String))
      Assert.Equal(2, CType(Frm.Controls.Find("PrcGrd", True).Single, DataGridView).Rows.Cast(Of DataGridViewRow).Count(Function(Row) Not Row.IsNewRow))
    End Using
    Dim Empty As New Drawing
    Using Frm As New PlotMailMerge
      Assert.Equal({"No inserts with attributes found"}, Drawing.AnswerWindows(WrkDir, {}, Sub() Frm.Show()))
      Assert.False(Frm.Accept.Enabled)
    End Using
  End Sub

  ''' <summary>What the import reads by default: paths, fills, texts and images, each of more than TotPix pixels, as PNG beside the PDF.</summary>
  Private Shared Function Specs(Optional CnvRnd As Boolean = False, Optional BakSol As Boolean = False, Optional TotPix As Integer = 0) As PdfReader.PdfProcSpecs
    Return New PdfReader.PdfProcSpecs With {.ImpPth = True, .ImpFil = True, .ImpTxt = True, .ImpImg = True, .ImgExt = "PNG", .SubFol = "",
                                            .CnvRnd = CnvRnd, .BakSol = BakSol, .TotPix = TotPix}
  End Function

  Private Shared Sub Near(X As Double, Y As Double, Pnt As GenTypeDef.PointXYZ)
    Assert.True(Math.Abs(Pnt.X - X) < 0.01 AndAlso Math.Abs(Pnt.Y - Y) < 0.01, "expected " & X & "," & Y & " got " & Pnt.X & "," & Pnt.Y)
  End Sub

  ''' <summary>
  ''' With CnvRnd a closed round path is read as a circle (centre, mean radius) and an open one as an
  ''' arc through its first, middle and last point, drawn over its top; a square stays a polyline.
  ''' </summary>
  <Fact>
  Public Sub RoundPathsBecomeCirclesAndArcs()
    Dim Dwg As New Drawing
    Dim PdfFil As String = MakePdf("round", {"350 400 m 350 427.614 327.614 450 300 450 c 272.386 450 250 427.614 250 400 c 250 372.386 272.386 350 300 350 c 327.614 350 350 372.386 350 400 c S " &
                                             "400 100 m 400 127.614 422.386 150 450 150 c 477.614 150 500 127.614 500 100 c S 50 50 m 80 50 l 80 80 l 50 80 l h S"})
    Dim Objs As List(Of Object) = Nothing
    Drawing.Feed("", Sub() Objs = PdfReader.ReadFile(PdfFil, 1, Specs(CnvRnd:=True)))
    ' Page Y runs up from the foot of the 792 high page, drawing Y up from its top.
    Dim Cir As GenTypeDef.DsCircleX = Objs.OfType(Of GenTypeDef.DsCircleX).Single
    Near(300, -392, Cir.CenPnt)
    Assert.Equal(50, Cir.Radius, 1)
    Dim Arc As GenTypeDef.DsArcX = Objs.OfType(Of GenTypeDef.DsArcX).Single
    Near(450, -692, Arc.CenPnt)
    Near(400, -692, Arc.BegPnt)
    Near(500, -692, Arc.EndPnt)
    Assert.Equal(50, Arc.Radius, 1)
    Assert.True(Arc.ClkWis)
    Assert.Equal(4, Objs.OfType(Of GenTypeDef.DsPolylineX).Single.VtxPts.Length)
    GenDrawObjs.DbDrawObjects(Dwg.Doc.Database, "Model", Objs, "DSMW_XDATA")
    Dim DrwArc As Arc = ModelObjects(Dwg).OfType(Of Arc).Single
    Assert.Equal(0, DrwArc.StartAngle, 3)
    Assert.Equal(Math.PI, DrwArc.EndAngle, 3)
  End Sub

  ''' <summary>A filled path is read as a solid hatch in its colour; a fill in the drawing's background colour only with BakSol; a fill in CMYK black (K 1) is black.</summary>
  <Fact>
  Public Sub FillsInBackgroundColourNeedBakSol()
    Dim Dwg As New Drawing
    Dim PdfFil As String = MakePdf("fills", {"1 0 0 rg 100 100 50 50 re f 0 g 300 100 50 50 re f"})
    Dim Objs As List(Of Object) = Nothing
    Drawing.Feed("", Sub() Objs = PdfReader.ReadFile(PdfFil, 1, Specs()))
    Dim Hat As GenTypeDef.DsHatchX = Objs.OfType(Of GenTypeDef.DsHatchX).Single
    Assert.Equal("SOLID", Hat.HpName)
    Assert.Equal(RGB(255, 0, 0), Hat.Color)
    Assert.Equal(5, Hat.PtsOut(0).Count)
    Drawing.Feed("", Sub() Objs = PdfReader.ReadFile(PdfFil, 1, Specs(BakSol:=True)))
    Assert.Equal({RGB(255, 0, 0), 0}, Objs.OfType(Of GenTypeDef.DsHatchX).Select(Function(H) H.Color))
    PdfFil = MakePdf("cmyk", {"1 0 0 rg 100 100 50 50 re f 0 0 0 1 k 300 100 50 50 re f"})
    Drawing.Feed("", Sub() Objs = PdfReader.ReadFile(PdfFil, 1, Specs(BakSol:=True)))
    Assert.Equal({RGB(255, 0, 0), 0}, Objs.OfType(Of GenTypeDef.DsHatchX).Select(Function(H) H.Color))
  End Sub

  ''' <summary>Images of more than TotPix pixels are written beside the PDF, named by page and image, and read at the box the page shows them in.</summary>
  <Fact>
  Public Sub ImagesOverMinimumAreWrittenBesideFile()
    Dim Dwg As New Drawing
    Dim PdfFil As String = MakePdf("tiles", {"q 100 0 0 100 72 600 cm /Im1 Do Q q 50 0 0 50 300 600 cm /Im2 Do Q"}, {20, 10})
    Dim ImgFil As String = Path.Combine(WrkDir, "tiles (001-IM1).png")
    File.Delete(ImgFil)
    Dim Objs As List(Of Object) = Nothing
    Drawing.Feed("", Sub() Objs = PdfReader.ReadFile(PdfFil, 1, Specs(TotPix:=300)))
    Dim Img As GenTypeDef.DsImageX = Objs.OfType(Of GenTypeDef.DsImageX).Single
    Assert.Equal(ImgFil, Img.ImgFil.Replace("\", "/"))
    Assert.True(File.Exists(ImgFil))
    Near(72, -192, Img.InsPnt)
    Assert.Equal(100, Img.Width, 3)
    Assert.Equal(100, Img.Height, 3)
    ' Joining images of a row (ImgCon) keeps two that do not touch apart.
    PdfFil = MakePdf("apart", {"q 100 0 0 100 72 600 cm /Im1 Do Q q 100 0 0 100 300 600 cm /Im2 Do Q"}, {10, 10})
    Dim Spc As PdfReader.PdfProcSpecs = Specs() : Spc.ImgCon = True
    Drawing.Feed("", Sub() Objs = PdfReader.ReadFile(PdfFil, 1, Spc))
    Assert.Equal(2, Objs.OfType(Of GenTypeDef.DsImageX).Count)
    ' Its files go again, so that the image dialogs of the other tests list no more pictures than before.
    For Each Fil As String In Directory.GetFiles(WrkDir, "apart*") : File.Delete(Fil) : Next
  End Sub

  ''' <summary>
  ''' The import reads a page as it shows: on a page whose crop box starts at 100,100 an image, a 1-bit
  ''' image over it (its white keyed out), a path scaled by half (its width too) and text turned 270
  ''' degrees, placed from the crop box's corner; on a page turned a quarter, an image drawn upright,
  ''' turned with the page.
  ''' </summary>
  <Fact>
  Public Sub ImportReadsPagesAsShown()
    Dim Dwg As New Drawing
    ' Object 4 is a 4 x 2 RGB image, object 5 an 8 x 2 image of 1 bit, half black, half white.
    Dim Objs As New List(Of String) From {"<< /Type /Catalog /Pages 2 0 R >>", "", "<< /Type /Font /Subtype /Type1 /BaseFont /Helvetica >>",
      "<< /Type /XObject /Subtype /Image /Width 4 /Height 2 /ColorSpace /DeviceRGB /BitsPerComponent 8 /Length 24 >>" & vbLf & "stream" & vbLf & New String(ChrW(200), 24) & vbLf & "endstream",
      "<< /Type /XObject /Subtype /Image /Width 8 /Height 2 /ColorSpace /DeviceGray /BitsPerComponent 1 /Length 2 >>" & vbLf & "stream" & vbLf & ChrW(&HF0) & ChrW(&HF) & vbLf & "endstream"}
    Dim Kids As New List(Of String)
    For Each Pag As String() In {New String() {"/CropBox [100 100 512 692]", "q 100 0 0 100 150 150 cm /Im1 Do Q q 80 0 0 20 150 200 cm /Im2 Do Q q 0.5 0 0 0.5 0 0 cm 4 w 400 400 m 600 400 l S Q BT /F1 10 Tf 0 -1 1 0 300 500 Tm (Down) Tj ET"},
                                       New String() {"/Rotate 90", "q 200 0 0 100 0 0 cm /Im1 Do Q"}}
      Objs.Add("<< /Length " & Pag(1).Length & " >>" & vbLf & "stream" & vbLf & Pag(1) & vbLf & "endstream")
      Objs.Add("<< /Type /Page /Parent 2 0 R /MediaBox [0 0 612 792] " & Pag(0) & " /Contents " & Objs.Count & " 0 R /Resources << /Font << /F1 3 0 R >> /XObject << /Im1 4 0 R /Im2 5 0 R >> >> >>")
      Kids.Add(Objs.Count & " 0 R")
    Next
    Dim PdfFil As String = WritePdf(Objs, Kids, Path.Combine(WrkDir, "shown.pdf"))
    Dim Spc As PdfReader.PdfProcSpecs = Specs() : Spc.UseWgt = True
    Dim PagObj As List(Of Object) = Nothing
    Drawing.Feed("", Sub() PagObj = PdfReader.ReadFile(PdfFil, 1, Spc))
    ' Y runs up from the top of the 592 high crop box: the image's corner at 150,150 is 50,-542.
    Near(50, -542, PagObj.OfType(Of GenTypeDef.DsImageX).First.InsPnt)
    ' White is keyed out of the 1-bit image over the first.
    Assert.Equal({False, True}, PagObj.OfType(Of GenTypeDef.DsImageX).Select(Function(Img) Img.UseTrn))
    Dim Pln As GenTypeDef.DsPolylineX = PagObj.OfType(Of GenTypeDef.DsPolylineX).Single
    Near(100, -492, Pln.VtxPts(0))
    Near(200, -492, Pln.VtxPts(1))
    Assert.Equal(2.0, Pln.Width, 3)
    ' Drawn, the polyline takes that width at each vertex.
    GenDrawObjs.DbDrawObjects(Dwg.Doc.Database, "Model", New List(Of Object) From {Pln}, "DSMW_XDATA")
    Assert.Equal(2.0, ModelObjects(Dwg).OfType(Of Polyline).Single.GetStartWidthAt(0), 3)
    ' The text runs down the page: turned 270 degrees, in radians.
    Assert.Equal(1.5 * Math.PI, PagObj.OfType(Of GenTypeDef.DsMtextX).Single.Rotation, 3)
    ' The page turned a quarter turns the 4 x 2 image drawn upright on it: it is written 2 wide, 4 high (the PNG header's width and height), in the 100 x 200 box the page shows at its top left corner.
    Dim PngFil As String = Path.Combine(WrkDir, "shown (002-IM1).png")
    File.Delete(PngFil)
    Drawing.Feed("", Sub() PagObj = PdfReader.ReadFile(PdfFil, 2, Spc))
    Dim PngDat As Byte() = File.ReadAllBytes(PngFil)
    Assert.Equal({2, 4}, {BitConverter.ToInt32(PngDat.Skip(16).Take(4).Reverse.ToArray, 0), BitConverter.ToInt32(PngDat.Skip(20).Take(4).Reverse.ToArray, 0)})
    Dim TrnImg As GenTypeDef.DsImageX = PagObj.OfType(Of GenTypeDef.DsImageX).Single
    Near(0, -200, TrnImg.InsPnt)
    Assert.Equal({100.0, 200.0}, {Math.Round(TrnImg.Width, 3), Math.Round(TrnImg.Height, 3)})
  End Sub

  ''' <summary>With ImgVec each image is traced by the vectorizer and read as an insert of its outlines in pixels, at the image's lower left corner and scaled to its box (this picture is dark all over: its frame).</summary>
  <Fact>
  Public Sub VectorizeReplacesImageByOutlines()
    ImgTests.InVectorFolder(Sub(Dir)
                              Dim Dwg As New Drawing
                              Dim PdfFil As String = MakePdf("vector", {"q 100 0 0 100 72 600 cm /Im1 Do Q"}, {10})
                              Dim Spc As PdfReader.PdfProcSpecs = Specs() : Spc.ImgVec = True
                              Dim Objs As List(Of Object) = Nothing
                              Drawing.Feed("", Sub() Objs = PdfReader.ReadFile(PdfFil, 1, Spc))
                              Dim Ins As GenTypeDef.DsInsertX = Objs.OfType(Of GenTypeDef.DsInsertX).Single
                              Assert.Empty(Objs.OfType(Of GenTypeDef.DsImageX))
                              Near(72, -192, Ins.InsPnt)
                              Assert.Equal(10, Ins.Scale.Y, 6)
                              Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
                                Dim Btr As BlockTableRecord = Tr.GetObject(CType(Tr.GetObject(Dwg.Doc.Database.BlockTableId, OpenMode.ForRead), BlockTable)(Ins.BlkNam), OpenMode.ForRead)
                                Dim Pln As Polyline = Tr.GetObject(Btr.Cast(Of ObjectId).Single, OpenMode.ForRead)
                                Assert.Equal({"0,0", "0,10", "10,0", "10,10"}, Enumerable.Range(0, Pln.NumberOfVertices).Select(Function(i) Pln.GetPoint2dAt(i).X & "," & Pln.GetPoint2dAt(i).Y).OrderBy(Function(t) t))
                              End Using
                            End Sub)
  End Sub

  ''' <summary>A PNG file of one pixel, beside the test PDFs.</summary>
  Private Shared Function MakePng(Name As String) As String
    Dim PngFil As String = Path.Combine(WrkDir, Name & ".png")
    File.WriteAllBytes(PngFil, System.Convert.FromBase64String("iVBORw0KGgoAAAANSUhEUgAAAAEAAAABCAYAAAAfFcSJAAAADUlEQVR42mP8z8DwHwAFBQIAX8jx0gAAAABJRU5ErkJggg=="))
    Return PngFil
  End Function

  ''' <summary>
  ''' ImgPdfExp: each selected image becomes a page of the PDF named; an object that is no image is not
  ''' taken, and with nothing taken the command stops before asking for a file.
  ''' </summary>
  <Fact>
  Public Sub ImageExportMakesPagePerImage()
    Dim Dwg As New Drawing
    Dim OutPdf As String = Path.Combine(WrkDir, "tiles-out.pdf")
    File.Delete(OutPdf)
    Dim Hnds As New List(Of String)
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim Ms As BlockTableRecord = Tr.GetObject(Dwg.Doc.Database.CurrentSpaceId, OpenMode.ForWrite)
      For Each Nam As String In {"tileA", "tileB"}
        Dim ImgDef As RasterImageDef = SupExtDatabase.ImageLoad(Dwg.Doc.Database, MakePng(Nam))
        Hnds.Add(SupExtBlockRec.AddImage(Ms, ImgDef, New Point3d(Hnds.Count * 10, 0, 0), 10).Handle.ToString)
      Next
      Tr.Commit()
    End Using
    Dim Seen As List(Of String) = Nothing
    Drawing.Feed(Dwg.LineId.Handle.ToString & vbLf, Sub() Seen = Drawing.AnswerWindows(WrkDir, {OutPdf}, AddressOf ImgCmdUtils.PdfExport))
    Assert.Empty(Seen)
    Drawing.Feed(String.Join(" ", Hnds) & vbLf, Sub() Seen = Drawing.AnswerWindows(WrkDir, {OutPdf}, AddressOf ImgCmdUtils.PdfExport))
    Assert.Equal({"Specify Document File"}, Seen)
    Using PdfDoc As New O2S.Components.PDF4NET.PDFDocument(OutPdf)
      Assert.Equal(2, PdfDoc.Pages.Count)
    End Using
  End Sub

  ''' <summary>
  ''' ImgPdfToo, option 1: the image files chosen become the pages of the PDF named (opening it with
  ''' the program for PDF files then fails here: there is none); an option other than 1 or 2 does nothing.
  ''' </summary>
  <Fact>
  Public Sub PdfToolsBuildsFileFromImages()
    Dim Dwg As New Drawing
    Dim OutPdf As String = Path.Combine(WrkDir, "images-out.pdf")
    File.Delete(OutPdf)
    Dim ImgOne As String = MakePng("imgOne"), ImgTwo As String = MakePng("imgTwo")
    Dim Seen As List(Of String) = Nothing
    Drawing.Feed("3" & vbLf, Sub() Seen = Drawing.AnswerWindows(WrkDir, {}, AddressOf ImgCmdUtils.PdfTools))
    Assert.Empty(Seen)
    Dim Err As Exception = Nothing
    Seen = New List(Of String)
    Dim Out As String = Drawing.Feed("1" & vbLf, Sub() Err = Record.Exception(Sub() Drawing.AnswerWindows(WrkDir, {"""" & ImgOne & """ """ & ImgTwo & """", OutPdf}, AddressOf ImgCmdUtils.PdfTools, Seen)))
    Assert.Equal({"Select Image Files", "Specify Document File"}, Seen)
    Assert.Contains("DS> Building PDF File ... ", Out)
    Using PdfDoc As New O2S.Components.PDF4NET.PDFDocument(OutPdf)
      Assert.Equal(2, PdfDoc.Pages.Count)
    End Using
    Assert.IsType(Of System.ComponentModel.Win32Exception)(Err)
  End Sub
End Class
