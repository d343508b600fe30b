' Builds an HTML catalog of the DWG drawings in a chosen folder and shows it in an embedded
' browser. Selecting a folder runs four steps in order: previews are rendered to temporary PNG
' files and mapped by drawing path, properties are read into a cache, the file list is refilled
' with every drawing selected, and the report is regenerated from those caches. Option and
' selection events rebuild only the parts they affect, and the IsInit flag blocks report building
' during setup and bulk list changes. Settings persist in the registry, and temporary files are
' deleted on close unless the user keeps them.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices.Marshal
Imports System.Text
Imports DotNetSupp
Imports SupExtEditor
Imports SupExtWebBrowser

Public Class DwgCatalog
   ''' <summary>
   ''' Fixed path of the HTML file that each report overwrites and the browser loads; the Load
   ''' handler sets it.
   ''' </summary>
   Private TmpHtm As String = ""
   Private LstPth As String = ""
   ''' <summary>
   ''' Starts True so that control changes made while saved settings load do not trigger reports.
   ''' The Load handler clears it at the end, and bulk selection code sets it briefly to suppress
   ''' per-item events.
   ''' </summary>
   Private IsInit As Boolean = True
   ''' <summary>
   ''' Every PNG written during the session, including ones replaced by later renders, so that all
   ''' of them can be deleted at close.
   ''' </summary>
   Private PngLst As New List(Of String)
   ''' <summary>
   ''' Maps a drawing's full path, as returned by Directory.GetFiles, to its latest preview PNG.
   ''' BuildReport rebuilds the same path form with Path.Combine so that the lookups match.
   ''' </summary>
   Private ImgDic As New Dictionary(Of String, String)
   ''' <summary>
   ''' Property cache keyed by full drawing path. It stays empty when no property column was enabled
   ''' at the last read, and BuildReport then shows blanks.
   ''' </summary>
   Private PrpDic As New Dictionary(Of String, DsProps)
   ''' <summary>
   ''' Names of the property menu items. BuildProperties looks them up in OptMnu by these names, so
   ''' each entry must match a menu item name.
   ''' </summary>
   Private PrpLst As New List(Of String)({"ShoTit", "ShoSub", "ShoAut", "ShoKey", "ShoCom", "ShoLsb", "ShoRev", "ShoEdt", "ShoCre", "ShoMod", "ShoHyp", "ShoCus"})
   ''' <summary>
   ''' Per-drawing property text, reassigned for each row inside the report loop.
   ''' </summary>
   Private TitStr, SubStr, AutStr, KeyStr, ComStr, LsbStr, RevStr, EdtStr, CreStr, ModStr, HypStr, CusStr As String
   ''' <summary>
   ''' Registry section for this form's own settings, kept apart from the shared AppGenSet section
   ''' that holds HTML style settings.
   ''' </summary>
   Private ObjKey As String = "DwgCatGen"

   ''' <summary>
   ''' Column count changes only the layout, so cached previews and properties are reused and just
   ''' the report is rebuilt.
   ''' </summary>
   Private Sub ColCnt_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ColCnt.SelectedIndexChanged
      If Not IsInit Then
         BuildReport()
      End If
   End Sub

   ''' <summary>
   ''' Order matters: previews and properties are cached before the file list is refilled, and the
   ''' report comes last so that it sees the new list with every drawing selected.
   ''' </summary>
   Private Sub DirTre_PathSelected(sender As Object, e As EventArgs) Handles DirTre.PathSelected
      If Not IsInit Then
         BuildImages()
         BuildProperties()
         BuildFileList()
         BuildReport()
      End If
   End Sub

   ''' <summary>
   ''' IsInit is raised around the bulk change so that each selection change does not rebuild the
   ''' report; a single rebuild follows.
   ''' </summary>
   Private Sub FilAll_Click(sender As Object, e As EventArgs) Handles FilAll.Click
      IsInit = True
      GenForms.SelectAll(FilLst)
      IsInit = False
      BuildReport()
   End Sub

   Private Sub FilInv_Click(sender As Object, e As EventArgs) Handles FilInv.Click
      IsInit = True
      GenForms.SelectInvert(FilLst)
      IsInit = False
      BuildReport()
   End Sub

   ''' <summary>
   ''' Fires for user clicks in the list; during bulk changes and list refills, IsInit suppresses
   ''' it.
   ''' </summary>
   Private Sub FilLst_SelectedValueChanged(sender As Object, e As EventArgs) Handles FilLst.SelectedValueChanged
      If Not IsInit Then
         BuildReport()
      End If
   End Sub

   ''' <summary>
   ''' Same suppression as select all, because clearing the selection raises selection events too.
   ''' </summary>
   Private Sub FilNon_Click(sender As Object, e As EventArgs) Handles FilNon.Click
      IsInit = True
      FilLst.ClearSelected()
      IsInit = False
      BuildReport()
   End Sub

   ''' <summary>
   ''' Style options change only the generated HTML, so these handlers rebuild just the report.
   ''' </summary>
   Private Sub HtmBrd_CheckedChanged(sender As Object, e As EventArgs) Handles HtmBrd.CheckedChanged
      If Not IsInit Then
         BuildReport()
      End If
   End Sub

   Private Sub HtmNam_SelectedIndexChanged(sender As Object, e As EventArgs) Handles HtmFnt.SelectedIndexChanged
      If Not IsInit Then
         BuildReport()
      End If
   End Sub

   Private Sub HtmPad_SelectedIndexChanged(sender As Object, e As EventArgs) Handles HtmPad.SelectedIndexChanged
      If Not IsInit Then
         BuildReport()
      End If
   End Sub

   Private Sub HtmSiz_SelectedIndexChanged(sender As Object, e As EventArgs) Handles HtmSiz.SelectedIndexChanged
      If Not IsInit Then
         BuildReport()
      End If
   End Sub

   ''' <summary>
   ''' Style settings go to the shared AppGenSet section and the rest go under ObjKey; the Load
   ''' handler reads the same keys back with defaults.
   ''' </summary>
   Private Sub MainForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
      GenRegistry.RegPutValue("ZalvaVio", "AppGenSet", "HtmBrd", HtmBrd.Checked)
      GenRegistry.RegPutValue("ZalvaVio", "AppGenSet", "HtmFnt", HtmFnt.Text)
      GenRegistry.RegPutValue("ZalvaVio", "AppGenSet", "HtmPad", HtmPad.Text)
      GenRegistry.RegPutValue("ZalvaVio", "AppGenSet", "HtmSiz", HtmSiz.Text)
      GenRegistry.RegPutValue("ZalvaVio", ObjKey, "ColCnt", ColCnt.Text)
      GenRegistry.RegPutValue("ZalvaVio", ObjKey, "SclFac", SclFac.Text)
      GenRegistry.RegPutValue("ZalvaVio", ObjKey, "ShoBmp", ShoBmp.Checked)
      GenRegistry.RegPutValue("ZalvaVio", ObjKey, "ShoVer", ShoVer.Checked)
      GenRegistry.RegPutValue("ZalvaVio", ObjKey, "ShoSiz", ShoSiz.Checked)
      GenRegistry.RegPutValue("ZalvaVio", ObjKey, "ShoDat", ShoDat.Checked)
      GenRegistry.RegPutValue("ZalvaVio", ObjKey, "ShoTim", ShoTim.Checked)
      GenRegistry.RegPutValue("ZalvaVio", ObjKey, "ShoTit", ShoTit.Checked)
      GenRegistry.RegPutValue("ZalvaVio", ObjKey, "ShoSub", ShoSub.Checked)
      GenRegistry.RegPutValue("ZalvaVio", ObjKey, "ShoAut", ShoAut.Checked)
      GenRegistry.RegPutValue("ZalvaVio", ObjKey, "ShoKey", ShoKey.Checked)
      GenRegistry.RegPutValue("ZalvaVio", ObjKey, "ShoCom", ShoCom.Checked)
      GenRegistry.RegPutValue("ZalvaVio", ObjKey, "ShoLsb", ShoLsb.Checked)
      GenRegistry.RegPutValue("ZalvaVio", ObjKey, "ShoRev", ShoRev.Checked)
      GenRegistry.RegPutValue("ZalvaVio", ObjKey, "ShoEdt", ShoEdt.Checked)
      GenRegistry.RegPutValue("ZalvaVio", ObjKey, "ShoCre", ShoCre.Checked)
      GenRegistry.RegPutValue("ZalvaVio", ObjKey, "ShoMod", ShoMod.Checked)
      GenRegistry.RegPutValue("ZalvaVio", ObjKey, "ShoHyp", ShoHyp.Checked)
      GenRegistry.RegPutValue("ZalvaVio", ObjKey, "ShoCus", ShoCus.Checked)
      GenRegistry.RegPutValue("ZalvaVio", ObjKey, "RetBmp", RetBmp.Checked)
      GenRegistry.RegPutValue("ZalvaVio", ObjKey, "InvBmp", InvBmp.Checked)
      ' The left panel width is saved here and restored later as the splitter distance.
      GenRegistry.RegPutValue("ZalvaVio", ObjKey, "VerSpl", VerSpl.Panel1.Width)
      ' Unless RetBmp is checked, every preview written this session is deleted together with the
      ' report file that references them.
      If Not RetBmp.Checked Then
         For Each PngStr In PngLst
            IO.File.Delete(PngStr)
         Next
         IO.File.Delete(TmpHtm)
      End If
   End Sub

   Private Sub MainForm_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
      ' Closing runs FormClosing, which saves the settings and removes temporary files.
      If e.KeyCode = Keys.Escape Then
         Me.Close()
      End If
   End Sub

   Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
      If DarkTheme(ActEdt) Then
         GenForms.SetDark(Me, AppUseBlu)
         DirTre.TreVue.ImageList = DirTre.ImgLgt
      End If
      ' Column choices run from 1 to 20. BuildReport treats "1" as a table layout and any other
      ' value as a grid of that width.
      For J As Int32 = 1 To 20
         ColCnt.Items.Add(J.ToString)
      Next
      ' Every installed font family is offered, and the saved choice is applied next.
      For Each tbxFnt As FontFamily In FontFamily.Families
         HtmFnt.Items.Add(tbxFnt.Name)
      Next
      ' Defaults apply on first run. For the size setting, only the first character of the text is
      ' used later as the font size attribute.
      HtmBrd.Checked = GenRegistry.RegGetValue("ZalvaVio", "AppGenSet", "HtmBrd", False)
      HtmFnt.Text = GenRegistry.RegGetValue("ZalvaVio", "AppGenSet", "HtmFnt", "Arial")
      HtmPad.Text = GenRegistry.RegGetValue("ZalvaVio", "AppGenSet", "HtmPad", "2")
      HtmSiz.Text = GenRegistry.RegGetValue("ZalvaVio", "AppGenSet", "HtmSiz", "2 (10 pt)")
      ColCnt.Text = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "ColCnt", "1")
      SclFac.Text = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "SclFac", "0.5")
      ShoBmp.Checked = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "ShoBmp", True)
      ShoVer.Checked = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "ShoVer", True)
      ShoSiz.Checked = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "ShoSiz", True)
      ShoDat.Checked = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "ShoDat", True)
      ShoTim.Checked = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "ShoTim", True)
      ShoTit.Checked = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "ShoTit", False)
      ShoSub.Checked = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "ShoSub", False)
      ShoAut.Checked = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "ShoAut", False)
      ShoKey.Checked = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "ShoKey", False)
      ShoCom.Checked = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "ShoCom", False)
      ShoLsb.Checked = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "ShoLsb", False)
      ShoRev.Checked = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "ShoRev", False)
      ShoEdt.Checked = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "ShoEdt", False)
      ShoCre.Checked = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "ShoCre", False)
      ShoMod.Checked = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "ShoMod", False)
      ShoHyp.Checked = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "ShoHyp", False)
      ShoCus.Checked = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "ShoCus", False)
      RetBmp.Checked = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "RetBmp", False)
      InvBmp.Checked = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "InvBmp", False)
      ' The default is the current panel width, so a missing key leaves the layout unchanged.
      VerSpl.SplitterDistance = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "VerSpl", VerSpl.Panel1.Width)
      TmpHtm = IO.Path.GetTempPath & "tempfile.htm"
      ' Lets the form receive key presses before the focused control, so the Escape handler works
      ' anywhere.
      KeyPreview = True
      ' From this point on, control events rebuild the report.
      IsInit = False
   End Sub

   Private Sub MainForm_Shown(sender As Object, e As EventArgs) Handles Me.Shown
      ' Processes pending messages so the form paints before the first build, which can take long.
      DoEvents()
      ' Runs the folder build only when the tree already points at an existing folder, reusing the
      ' path handler without a sender.
      If IO.Directory.Exists(DirTre.Path) Then
         DirTre_PathSelected(Nothing, Nothing)
      End If
   End Sub

   Private Sub MenuReact(sender As Object, e As EventArgs) Handles ShoBmp.Click, ShoCom.Click, ShoCre.Click,
         ShoCus.Click, ShoDat.Click, ShoEdt.Click, ShoHyp.Click, ShoLsb.Click, ShoMod.Click, ShoRev.Click, ShoSiz.Click,
         ShoSub.Click, ShoTim.Click, ShoTit.Click, ShoVer.Click, ShoAut.Click, ShoKey.Click
      ' Each handled menu item is identified by Name through late binding. The preview toggle
      ' re-renders images. Property toggles trigger a read only when the cache is empty, because
      ' BuildProperties stores every property of each drawing and later toggles can reuse them.
      If sender.Name = "ShoBmp" Then
         BuildImages()
      ElseIf PrpLst.Contains(sender.Name) AndAlso PrpDic.Count = 0 Then
         BuildProperties()
      End If
      BuildReport()
   End Sub

   ''' <summary>
   ''' A new scale makes earlier previews stale, so images are re-rendered before the report.
   ''' </summary>
   Private Sub SclFac_SelectedIndexChanged(sender As Object, e As EventArgs) Handles SclFac.SelectedIndexChanged
      If Not IsInit Then
         WebWin.Focus()
         BuildImages()
         BuildReport()
      End If
   End Sub

   Private Sub ShoHlp_Click(sender As Object, e As EventArgs) Handles ShoHlp.Click
      ShowHelp(ActEdt, ObjKey)
   End Sub

   ''' <summary>
   ''' Each toolbar action passes the browser control to a shared helper, so it acts on the report
   ''' currently loaded.
   ''' </summary>
   Private Sub TbrCpy_Click(sender As Object, e As EventArgs) Handles TbrCpy.Click
      SendToClipboard(WebWin)
   End Sub

   Private Sub TbrExl_Click(sender As Object, e As EventArgs) Handles TbrExl.Click
      SendToExcel(WebWin)
   End Sub

   Private Sub TbrPrt_Click(sender As Object, e As EventArgs) Handles TbrPrt.Click
      WebWin.ShowPrintDialog()
   End Sub

   Private Sub TbrSav_Click(sender As Object, e As EventArgs) Handles TbrSav.Click
      WebWin.ShowSaveAsDialog()
   End Sub

   Private Sub TbrWrd_Click(sender As Object, e As EventArgs) Handles TbrWrd.Click
      SendToWord(WebWin)
   End Sub

   ''' <summary>
   ''' Inversion is applied at render time, so existing previews are re-rendered; when none exist,
   ''' only the report is rebuilt.
   ''' </summary>
   Private Sub InvBmp_Click(sender As Object, e As EventArgs) Handles InvBmp.Click
      If ImgDic.Count > 0 Then
         BuildImages()
      End If
      BuildReport()
   End Sub

   ''' <summary>
   ''' Renders a preview for each drawing in the folder when ShoBmp is checked, saves it as a PNG in
   ''' the temp folder, and records it in ImgDic and PngLst. It also updates the drawing count and
   ''' folder labels.
   ''' </summary>
   Private Sub BuildImages()
      Dim Idx As Int32 = 0
      ' The parsed scale is kept in Tag and passed to DwgBitmap; text that is not a number throws
      ' here before any work starts.
      SclFac.Tag = CDbl(SclFac.Text)
      Dim DwgLst As String() = IO.Directory.GetFiles(DirTre.Path, "*.dwg")
      StaLab.Text = "(" & DwgLst.Length.ToString & ") Drawings"
      SelFol.Text = DirTre.Path
      ' A timestamp to the second plus a four-digit index gives each file its name, so index 7
      ' ends in 0007. Renders from different runs therefore do not share names.
      Dim TimStr As String = Now.ToString("yyyyMMddHHmmss")
      ProgressInit(ActEdt, "Generating Previews:", DwgLst.Length)
      For Each DwgStr In DwgLst
         Dim FilStr As String = IO.Path.GetFileNameWithoutExtension(DwgStr)
         Dim TmpStr As String = TimStr & Format(Idx, "0000")
         If ShoBmp.Checked Then
            ' A failure on one drawing is discarded so the rest still render, and that drawing
            ' keeps whatever ImgDic entry it had before.
            Try
               Dim TmpBmp As Bitmap = DwgBitmap(DwgStr, SclFac.Tag)
               If TmpBmp IsNot Nothing Then
                  If InvBmp.Checked Then
                     ' Inversion changes the bitmap before saving, so the PNG itself holds the
                     ' inverted image.
                     GenImage.Negative(TmpBmp)
                  End If
                  Dim PngStr As String = IO.Path.GetTempPath & TmpStr & ".png"
                  TmpBmp.Save(PngStr, ImageFormat.Png)
                  ' Replacing an existing entry makes the report point at the newest file, while
                  ' the older file stays in PngLst for cleanup.
                  If Not ImgDic.ContainsKey(DwgStr) Then
                     ImgDic.Add(DwgStr, PngStr)
                  Else
                     ImgDic(DwgStr) = PngStr
                  End If
                  PngLst.Add(PngStr)
               End If
               If TmpBmp IsNot Nothing Then
                  TmpBmp.Dispose()
               End If
            Catch ex As Exception
            End Try
         End If
         ' Progress advances for every drawing, including unchecked, skipped or failed ones, so it
         ' reaches the total given to ProgressInit.
         ProgressBump(ActEdt)
         Idx += 1
      Next
      ProgressStop(ActEdt)
   End Sub

   ''' <summary>
   ''' Refills the list with the folder's drawing names and selects each one. IsInit is held so
   ''' these selections do not rebuild the report.
   ''' </summary>
   Private Sub BuildFileList()
      IsInit = True
      FilLst.Items.Clear()
      For Each DwgStr In IO.Directory.GetFiles(DirTre.Path, "*.dwg")
         FilLst.Items.Add(IO.Path.GetFileName(DwgStr))
         FilLst.SetSelected(FilLst.Items.Count - 1, True)
      Next
      IsInit = False
   End Sub

   ''' <summary>
   ''' Reads the properties of every drawing only when at least one property column is enabled;
   ''' otherwise the cache stays empty after the clear.
   ''' </summary>
   Private Sub BuildProperties()
      PrpDic.Clear()
      Dim Nam As Boolean = False
      For Each PrpStr In PrpLst
         ' The cast requires each named item to be a ToolStripMenuItem in OptMnu.
         If CType(OptMnu.DropDownItems(PrpStr), ToolStripMenuItem).Checked Then
            Nam = True
            Exit For
         End If
      Next
      If Nam Then
         Dim DwgLst As String() = IO.Directory.GetFiles(DirTre.Path, "*.dwg")
         StaLab.Text = "(" & DwgLst.Length.ToString & ") Drawings"
         ProgressInit(ActEdt, "Reading Properties:", DwgLst.Length)
         For Each DwgStr In DwgLst
            Dim Prp As DsProps = Nothing
            ' Whatever DwgPropDirect leaves in Prp is stored, so after a read every drawing in the
            ' folder has a key.
            DwgPropDirect(DwgStr, Prp)
            PrpDic.Add(DwgStr, Prp)
            ProgressBump(ActEdt)
         Next
         ProgressStop(ActEdt)
      End If
   End Sub

   ''' <summary>
   ''' Writes the report HTML for the selected drawings and loads it into the browser. It does
   ''' nothing while IsInit is set, so callers need no check of their own.
   ''' </summary>
   Private Sub BuildReport()
      If Not IsInit Then
         ' The size attribute is the first character of the size choice, so "2 (10 pt)" gives
         ' size='2'.
         Dim Bef As String = "<font face='" & HtmFnt.Text & "' size='" & HtmSiz.Text.Substring(0, 1) & "'>"
         Dim Aft As String = "</font>"
         Dim Bth As String = "<th>" & Bef
         Dim Ath As String = Aft & "</th>"
         ' Image cells use the PNG path directly as the src.
         Dim Btd As String = "<td align='center'><img border='0' src='"
         Dim Atd As String = "'></td>"
         Dim Btt As String = "<td align='right' valign='top'>" & Bef
         Dim Btl As String = "<td valign='top'>" & Bef
         Dim Atd2 As String = Aft & "</td>"
         Dim TxtStr As New StringBuilder(100000)
         TxtStr.Append("<html><body>")
         TxtStr.Append("<title>Drawing Catalog</title>")
         TxtStr.Append("<div align='center'>")
         TxtStr.Append(Bef & "<b>Drawing Catalog</b>" & Aft & "<br>")
         TxtStr.Append(Bef & Format(Now(), "Long Date") & "  " & Format(Now(), "Long Time") & Aft & "<br>")
         TxtStr.Append(Bef & "<b>" & Net.WebUtility.HtmlEncode(DirTre.Path) & "</b>" & Aft & "<br>")
         TxtStr.Append(Bef & "(" & FilLst.SelectedItems.Count.ToString & ") Drawings" & Aft & "<br>")
         If FilLst.SelectedItems.Count > 0 Then
            Dim ColIdx As Int32 = 0
            ColCnt.Tag = CInt(ColCnt.Text)
            If ColCnt.Text <> "1" Then TxtStr.Append("<br>")
            ' CInt(True) is -1 in Visual Basic, so Abs turns a checked border option into
            ' border='1' and an unchecked one into border='0'.
            TxtStr.Append("<table style='border-collapse: collapse' border='" & Math.Abs(CInt(HtmBrd.Checked)) & "' bordercolor='#000000' cellpadding='" & HtmPad.Text & "'>")
            ' With a single column, a header row of the enabled columns is written and then one
            ' row per drawing. Any other count writes no header and lays drawings out as cells,
            ' ColCnt to a row.
            If ColCnt.Text = "1" Then
               TxtStr.Append("<tr>")
               If ShoBmp.Checked Then
                  TxtStr.Append(Bth & "Preview" & Ath)
               End If
               TxtStr.Append(Bth & "File" & Ath)
               If ShoVer.Checked Then
                  TxtStr.Append(Bth & "Vers" & Ath)
               End If
               If ShoSiz.Checked Then
                  TxtStr.Append(Bth & "Size" & Ath)
               End If
               If ShoDat.Checked Then
                  TxtStr.Append(Bth & "Date" & Ath)
               End If
               If ShoTim.Checked Then
                  TxtStr.Append(Bth & "Time" & Ath)
               End If
               If ShoTit.Checked Then
                  TxtStr.Append(Bth & "Title" & Ath)
               End If
               If ShoSub.Checked Then
                  TxtStr.Append(Bth & "Subject" & Ath)
               End If
               If ShoAut.Checked Then
                  TxtStr.Append(Bth & "Author" & Ath)
               End If
               If ShoKey.Checked Then
                  TxtStr.Append(Bth & "Keywords" & Ath)
               End If
               If ShoCom.Checked Then
                  TxtStr.Append(Bth & "Comments" & Ath)
               End If
               If ShoLsb.Checked Then
                  TxtStr.Append(Bth & "Saved&nbsp;By" & Ath)
               End If
               If ShoRev.Checked Then
                  TxtStr.Append(Bth & "Revision" & Ath)
               End If
               If ShoEdt.Checked Then
                  TxtStr.Append(Bth & "Edit&nbsp;Time" & Ath)
               End If
               If ShoCre.Checked Then
                  TxtStr.Append(Bth & "Created" & Ath)
               End If
               If ShoMod.Checked Then
                  TxtStr.Append(Bth & "Modified" & Ath)
               End If
               If ShoHyp.Checked Then
                  TxtStr.Append(Bth & "Hyperlink&nbsp;Base" & Ath)
               End If
               If ShoCus.Checked Then
                  TxtStr.Append(Bth & "Custom" & Ath)
               End If
               TxtStr.Append("</tr>")
               TxtStr.Append("<br>")
            Else
               TxtStr.Append("<tr>")
            End If
            Dim RecCnt As Int32 = 0
            ' Selected items are walked in list order. ColIdx counts cells in the current grid
            ' row, and RecCnt counts drawings written so far.
            For Each FilStr As String In FilLst.SelectedItems
               Dim DwgStr As String = IO.Path.Combine(DirTre.Path, FilStr)
               Dim ImgStr As String = ""
               If ShoBmp.Checked AndAlso ImgDic.ContainsKey(DwgStr) Then
                  ImgStr = ImgDic(DwgStr).Trim
               End If
               Dim NamStr As String = Net.WebUtility.HtmlEncode(IO.Path.GetFileNameWithoutExtension(DwgStr))
               Dim VerStr As String = DwgVersStr(DwgStr)
               ' Size in kilobytes with thousands separators, so 2,560,000 bytes is 2500 and shows
               ' as 2,500KB.
               Dim SizStr As String = Format(FileLen(DwgStr) / 1024, "###,###,###") & "KB"
               Dim FilDat As Date = FileDateTime(DwgStr)
               ' The formats "d" and "t" give the short date and short time of the file's
               ' timestamp in the current culture.
               Dim DatStr As String = Format(FilDat, "d")
               Dim TimCnt As String = Format(FilDat, "t")
               ' Property text is HTML-encoded. With an empty cache, every property field becomes
               ' a non-breaking space so the cells keep their height.
               If PrpDic.Count > 0 Then
                  If PrpDic.ContainsKey(DwgStr) Then
                     TitStr = Net.WebUtility.HtmlEncode(PrpDic(DwgStr).Title)
                     SubStr = Net.WebUtility.HtmlEncode(PrpDic(DwgStr).Subject)
                     AutStr = Net.WebUtility.HtmlEncode(PrpDic(DwgStr).Author)
                     KeyStr = Net.WebUtility.HtmlEncode(PrpDic(DwgStr).Keywords)
                     ComStr = Net.WebUtility.HtmlEncode(PrpDic(DwgStr).Comments)
                     LsbStr = Net.WebUtility.HtmlEncode(PrpDic(DwgStr).LastSavedBy)
                     RevStr = Net.WebUtility.HtmlEncode(PrpDic(DwgStr).RevisionNumber)
                     EdtStr = Net.WebUtility.HtmlEncode(PrpDic(DwgStr).TotalEditingTime)
                     CreStr = Net.WebUtility.HtmlEncode(PrpDic(DwgStr).Created)
                     ModStr = Net.WebUtility.HtmlEncode(PrpDic(DwgStr).Modified)
                     HypStr = Net.WebUtility.HtmlEncode(PrpDic(DwgStr).HyperlinkBase)
                     CusStr = ""
                     ' Custom entries are joined into one cell, and IsValid on the text gathered
                     ' so far decides whether a <br> goes before each entry.
                     If PrpDic(DwgStr).Custom IsNot Nothing AndAlso PrpDic(DwgStr).Custom.Length > 0 Then
                        For J As Int32 = 0 To PrpDic(DwgStr).Custom.Length - 1
                           CusStr &= IIf(IsValid(CusStr), "<br>", "") & Net.WebUtility.HtmlEncode(PrpDic(DwgStr).Custom(J))
                        Next
                     End If
                  End If
               Else
                  TitStr = "&nbsp;"
                  SubStr = "&nbsp;"
                  AutStr = "&nbsp;"
                  KeyStr = "&nbsp;"
                  ComStr = "&nbsp;"
                  LsbStr = "&nbsp;"
                  RevStr = "&nbsp;"
                  EdtStr = "&nbsp;"
                  CreStr = "&nbsp;"
                  ModStr = "&nbsp;"
                  HypStr = "&nbsp;"
                  CusStr = "&nbsp;"
               End If
               RecCnt += 1
               If ColCnt.Text = "1" Then
                  TxtStr.Append("<tr>")
                  If ShoBmp.Checked Then
                     TxtStr.Append(IIf(IsValid(ImgStr), Btd & ImgStr & Atd, "<td>&nbsp;</td>"))
                  End If
                  TxtStr.Append(Btl & NamStr & Atd2)
                  If ShoVer.Checked Then
                     TxtStr.Append(Btt & VerStr & Atd2)
                  End If
                  If ShoSiz.Checked Then
                     TxtStr.Append(Btt & SizStr & Atd2)
                  End If
                  If ShoDat.Checked Then
                     TxtStr.Append(Btt & DatStr & Atd2)
                  End If
                  If ShoTim.Checked Then
                     TxtStr.Append(Btt & TimCnt & Atd2)
                  End If
                  If ShoTit.Checked Then
                     TxtStr.Append(Btl & TitStr & Atd2)
                  End If
                  If ShoSub.Checked Then
                     TxtStr.Append(Btl & SubStr & Atd2)
                  End If
                  If ShoAut.Checked Then
                     TxtStr.Append(Btl & AutStr & Atd2)
                  End If
                  If ShoKey.Checked Then
                     TxtStr.Append(Btl & KeyStr & Atd2)
                  End If
                  If ShoCom.Checked Then
                     TxtStr.Append(Btl & ComStr & Atd2)
                  End If
                  If ShoLsb.Checked Then
                     TxtStr.Append(Btl & LsbStr & Atd2)
                  End If
                  If ShoRev.Checked Then
                     TxtStr.Append(Btl & RevStr & Atd2)
                  End If
                  If ShoEdt.Checked Then
                     TxtStr.Append(Btl & EdtStr & Atd2)
                  End If
                  If ShoCre.Checked Then
                     TxtStr.Append(Btl & CreStr & Atd2)
                  End If
                  If ShoMod.Checked Then
                     TxtStr.Append(Btl & ModStr & Atd2)
                  End If
                  If ShoHyp.Checked Then
                     TxtStr.Append(Btl & HypStr & Atd2)
                  End If
                  If ShoCus.Checked Then
                     TxtStr.Append(Btl & CusStr & Atd2)
                  End If
                  TxtStr.Append("</tr>")
               Else
                  ColIdx += 1
                  Dim CelStr As String = ""
                  ' Cell width splits the row evenly, so 4 columns give 25% each.
                  CelStr &= "<td align='center' valign='top' width='" & Format(100.0 / ColCnt.Tag, "") & "%'>"
                  If ShoBmp.Checked Then
                     CelStr &= IIf(IsValid(ImgStr), "<img border='0' src='" & ImgStr & "'><br>", "")
                  End If
                  CelStr &= Bef
                  CelStr &= NamStr & "<br>"
                  If ShoVer.Checked Then
                     CelStr &= VerStr & "<br>"
                  End If
                  If ShoSiz.Checked Then
                     CelStr &= SizStr & "<br>"
                  End If
                  If ShoDat.Checked Then
                     CelStr &= DatStr & "<br>"
                  End If
                  If ShoTim.Checked Then
                     CelStr &= TimCnt & "<br>"
                  End If
                  If ShoTit.Checked Then
                     CelStr &= TitStr & "<br>"
                  End If
                  If ShoSub.Checked Then
                     CelStr &= SubStr & "<br>"
                  End If
                  If ShoAut.Checked Then
                     CelStr &= AutStr & "<br>"
                  End If
                  If ShoKey.Checked Then
                     CelStr &= KeyStr & "<br>"
                  End If
                  If ShoCom.Checked Then
                     CelStr &= ComStr & "<br>"
                  End If
                  If ShoLsb.Checked Then
                     CelStr &= LsbStr & "<br>"
                  End If
                  If ShoRev.Checked Then
                     CelStr &= RevStr & "<br>"
                  End If
                  If ShoEdt.Checked Then
                     CelStr &= EdtStr & "<br>"
                  End If
                  If ShoCre.Checked Then
                     CelStr &= CreStr & "<br>"
                  End If
                  If ShoMod.Checked Then
                     CelStr &= ModStr & "<br>"
                  End If
                  If ShoHyp.Checked Then
                     CelStr &= HypStr & "<br>"
                  End If
                  If ShoCus.Checked Then
                     CelStr &= CusStr & "<br>"
                  End If
                  ' Removes the final four-character <br> so the cell does not end with an empty
                  ' line.
                  If CelStr.EndsWith("<br>") Then
                     CelStr = CelStr.Substring(0, CelStr.Length - 4)
                  End If
                  TxtStr.Append(CelStr)
                  TxtStr.Append(Aft)
                  TxtStr.Append("</td>")
                  ' A full row is closed, and a new row opens only if drawings remain. For
                  ' example, 6 drawings in 3 columns give exactly two rows with no empty row after
                  ' them.
                  If ColIdx = ColCnt.Tag Then
                     TxtStr.Append("</tr>")
                     If RecCnt < FilLst.SelectedItems.Count Then
                        TxtStr.Append("<tr>")
                     End If
                     ColIdx = 0
                  End If
               End If
            Next
            TxtStr.Append("</table>")
         End If
         TxtStr.Append("</div></body></html>")
         ' The file is overwritten each time and written in the system's default encoding.
         Using TxtHTM As New IO.StreamWriter(TmpHtm, False, Encoding.Default)
            TxtHTM.Write(TxtStr.ToString)
            TxtHTM.Close()
         End Using
         WebWin.SuspendLayout()
         WebWin.Navigate(TmpHtm)
         ' Pumps messages until the browser finishes loading, so the method returns with the new
         ' report on screen.
         While WebWin.IsBusy
            DoEvents()
         End While
         WebWin.ResumeLayout()
      End If
   End Sub
End Class
