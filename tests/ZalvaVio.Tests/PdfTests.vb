Imports System.Reflection
Imports System.Text
Imports System.Windows.Forms
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports ZalvaVio

''' <summary>
''' PDF and plotting jobs: the PDF manager (ImpPdfFil, GenPdfMan), the PDF image import (ImgPdfImp)
''' and the plot dialogs (GenPltFil, GenPltMrg), run behind the licence gate as the commands run them.
''' Test PDFs are written here in plain PDF (Helvetica text, stroked and filled paths, RGB images).
''' </summary>
Public Class PdfTests
  Private Shared ReadOnly WrkDir As String = Path.Combine(Path.GetTempPath, "a11pdf")

  ''' <summary>A PDF of US-letter pages (612 x 792) with the content streams given; Images are square RGB images /Im1, /Im2 ... of the sizes given, on every page.</summary>
  Private Shared Function MakePdf(Name As String, Pages As String(), Optional Images As Integer() = Nothing) As String
    Directory.CreateDirectory(WrkDir)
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
    Dim PdfFil As String = Path.Combine(WrkDir, Name & ".pdf")
    File.WriteAllBytes(PdfFil, Encoding.GetEncoding(28591).GetBytes(Pdf.ToString))
    Return PdfFil
  End Function

  ''' <summary>
  ''' Runs the action and answers the windows it opens: a message box is closed (as by Esc); a file
  ''' dialog takes the next reply as its file name(s) and is accepted (cancelled when none is left);
  ''' an input box takes the next reply (Nothing keeps its default) and is accepted. Returns the
  ''' message texts, file dialog titles and input prompts in the order they came.
  ''' </summary>
  Private Shared Function Answer(Replies As String(), Act As Action) As List(Of String)
    Dim Seen As New List(Of String), Done As New HashSet(Of Form), Nxt As Integer = 0
    Dim Inst As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance
    Using Tmr As New Timer With {.Interval = 50}
      AddHandler Tmr.Tick,
        Sub()
          For Each Frm As Form In Application.OpenForms.Cast(Of Form).ToList
            If Done.Contains(Frm) OrElse Not Frm.Visible Then Continue For
            Dim TxtFld As FieldInfo = Frm.GetType.GetField("msgbox_text", Inst)
            Dim OwnFld As FieldInfo = Frm.GetType.GetField("owner", Inst)
            Dim FilDlg As FileDialog = If(OwnFld Is Nothing, Nothing, TryCast(OwnFld.GetValue(Frm), FileDialog))
            If TxtFld IsNot Nothing Then
              Done.Add(Frm) : Seen.Add(CStr(TxtFld.GetValue(Frm))) : Frm.Close()
            ElseIf FilDlg IsNot Nothing Then
              Done.Add(Frm) : Seen.Add(FilDlg.Title)
              If Nxt < Replies.Length Then
                CType(GetType(FileDialog).GetField("fileNameComboBox", Inst).GetValue(FilDlg), ComboBox).Text = Replies(Nxt) : Nxt += 1
                Frm.BeginInvoke(Sub() GetType(FileDialog).GetMethod("OnClickOpenSaveButton", Inst).Invoke(FilDlg, {Nothing, EventArgs.Empty}))
              Else
                Frm.BeginInvoke(Sub() Frm.Close())
              End If
            ElseIf Frm.GetType Is GetType(Form) AndAlso Frm.AcceptButton IsNot Nothing Then
              Done.Add(Frm) : Seen.Add(Frm.Controls.OfType(Of Label).First.Text)
              If Nxt < Replies.Length Then
                If Replies(Nxt) IsNot Nothing Then Frm.Controls.OfType(Of TextBox).First.Text = Replies(Nxt)
                Nxt += 1
              End If
              Frm.BeginInvoke(Sub() Frm.AcceptButton.PerformClick())
            End If
          Next
        End Sub
      Tmr.Start()
      Act()
    End Using
    Return Seen
  End Function

  ''' <summary>Calls the form's event handler of the name, as its control's event does.</summary>
  Private Shared Sub Handler(Frm As Object, Name As String, Optional Args As EventArgs = Nothing)
    Frm.GetType.GetMethod(Name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).Invoke(Frm, {Nothing, If(Args, EventArgs.Empty)})
  End Sub

  Private Shared Function ModelObjects(Dwg As Drawing) As List(Of Entity)
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim Ms As BlockTableRecord = Tr.GetObject(Dwg.Doc.Database.CurrentSpaceId, OpenMode.ForRead)
      Return Ms.Cast(Of ObjectId).Select(Function(Id) CType(Tr.GetObject(Id, OpenMode.ForRead), Entity)).ToList
    End Using
  End Function

  ''' <summary>
  ''' ImpPdfFil: the page's path and text are drawn into a block inserted at the point given, then
  ''' exploded (the block and its reference go); Process without a file says so.
  ''' </summary>
  <Fact>
  Public Sub ImportDrawsPageAtPoint()
    Dim Dwg As New Drawing
    Dim PdfFil As String = MakePdf("import", {"0 0 1 RG 2 w 72 72 m 172 72 l 172 144 l S BT /F1 10 Tf 72 300 Td (Hello PDF) Tj ET"})
    AppSupport.FrmOpt = "TabIns"
    Using Frm As New PdfManager
      Frm.Show() : Application.DoEvents()
      Assert.Equal({"No File Loaded"}, Answer({}, Sub() Handler(Frm, "Process_Click")))
      Assert.Equal({"Select File"}, Answer({PdfFil}, Sub() Handler(Frm, "FilLod_Click")))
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
    Assert.Contains("Hello PDF", Objs.OfType(Of MText).Single.Contents)
    Assert.Empty(Objs.OfType(Of BlockReference))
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
      Assert.Equal({"Select Files"}, Answer({PdfFil}, Sub() Handler(Frm, "TooOpn_Click")))
      Assert.Contains("DS> File Named [plan] Already Loaded", Drawing.Feed("", Sub() Answer({PdfFil}, Sub() Handler(Frm, "TooOpn_Click"))))
      Dim TopNod As TreeNode = CType(Frm.Controls.Find("PdfTre", True).Single, TreeView).Nodes(0)
      Assert.Equal(1, TopNod.Nodes.Count)
      Answer({"Second"}, Sub() Handler(Frm, "TooPagSrcTxt_Click"))
      Assert.Equal({"PagStd", "PagFnd"}, TopNod.Nodes(0).Nodes.Cast(Of TreeNode).Select(Function(Nod) Nod.ImageKey))
      Handler(Frm, "TooPagSelAll_Click")
      Assert.Equal({"Designate Output File"}, Answer({MrgFil}, Sub() Handler(Frm, "TopAssPdf_Click")))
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
      Answer({PdfFil}, Sub() Handler(Frm, "TooOpn_Click"))
      Dim PdfTre As TreeView = Frm.Controls.Find("PdfTre", True).Single
      PdfTre.SelectedNode = PdfTre.Nodes(0).Nodes(0)
      Handler(Frm, "TooPagSelAll_Click")
      Assert.Equal({"Layout named 'Source' not found"}, Answer({}, Sub() Handler(Frm, "PdfExpLyo_Click")))
      LayoutManager.Current.RenameLayout("Layout1", "Source")
      Assert.Equal({"Enter the scale factor for placing the block into the paper space sheets, this value is usually a very small number."},
                   Answer({"0.5"}, Sub() Handler(Frm, "PdfExpLyo_Click")))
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
  ''' name; OK without a chosen row says so, and a cancelled pick brings the dialog back with nothing
  ''' placed. (Placing writes the PNG by Bitmap.Save with a "\" path, which Mono's native image
  ''' writer takes as part of the file name: MONO_IOMAP does not reach it.)
  ''' </summary>
  <Fact>
  Public Sub ImageImportListsImagesOfMinimumSize()
    Dim Dwg As New Drawing
    Dim PdfFil As String = MakePdf("pics", {"q 100 0 0 100 72 600 cm /Im1 Do Q q 50 0 0 50 300 600 cm /Im2 Do Q"}, {20, 10})
    Using Frm As New ImgPdfImport
      Frm.Show() : Application.DoEvents()
      CType(Frm.Controls.Find("MinSiz", True).Single, TextBox).Text = "256"
      Dim Seen As List(Of String) = Nothing
      Drawing.Feed("", Sub() Seen = Answer({PdfFil}, Sub() Handler(Frm, "FilSel_Click")))
      Assert.Equal({"Select Document File"}, Seen)
      Dim WrkGrd As DataGridView = Frm.Controls.Find("WrkGrd", True).Single
      ' The 10 x 10 image (100 pixels) is under the minimum of 256.
      Assert.Equal({"pics-1-Im1"}, WrkGrd.Rows.Cast(Of DataGridViewRow).Select(Function(Row) CStr(Row.Cells(2).Value)))
      Assert.Equal({"No Record Selected"}, Answer({}, Sub() Handler(Frm, "Accept_Click")))
      WrkGrd.CurrentCell = WrkGrd(2, 0)
      Drawing.Feed("*cancel*" & vbLf, Sub() Handler(Frm, "Accept_Click"))
      Assert.True(Frm.Visible)
    End Using
    Assert.Empty(ModelObjects(Dwg).OfType(Of RasterImage))
  End Sub
End Class
