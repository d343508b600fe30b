Imports System.IO
Imports DotNetSupp.GenCompression
Imports DotNetSupp.GenForms
Imports DotNetSupp.GenRegistry
Imports DotNetSupp.GenStrings
Imports DotNetSupp.GenSystem
Imports O2S.Components.PDFView4NET
Imports O2S.Components.PDFView4NET.Text


Partial Public Class PdfManager
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Restores every control from the registry under the "ZalvaVio" key and ObjKey, using the
    ''' literal second-to-last argument as the default when a value is missing. IsInit is cleared
    ''' only at the end, so the PagLst, PdfTre and TabCon handlers that test it skip their work
    ''' while these assignments raise change events.
    ''' </summary>
    Private Sub MainForm_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

        If DarkTheme(ActEdt) Then SetDark(Me, AppUseBlu)

        VueDoc.SerialNumber = My.Resources.PdfVueSer

        ' Falls back to the panel's current width, so the splitter stays where it is when no saved
        ' position exists.
        SplCon.SplitterDistance = RegGetValue("ZalvaVio", ObjKey, "SplCon", SplCon.Panel1.Width)

        With ImgExt.Items
            .AddRange(New String() {"BMP", "GIF", "JPG", "PNG", "TIF"})
        End With

        ' The "TopNod" image key begins with "Top", which PdfTre_Click uses to pick TopMnu for
        ' this root node; the Top* menu handlers act on its direct children.
        TopNod = PdfTre.Nodes.Add("Main", "PDF Files", "TopNod", "TopNod")

        ' ImgFmt and ImgRes must be read before ImgCheck and ResCheck run, because those calls
        ' store their argument back into the same fields.
        ImgFmt = RegGetValue("ZalvaVio", ObjKey, "ImgFmt", "PNG")
        ImgRes = RegGetValue("ZalvaVio", ObjKey, "ImgRes", "100")

        ImgCheck(ImgFmt)
        ' ResCheck matches only three-digit strings such as "050" or "100". A value that matches
        ' no case leaves every resolution item unchecked but is still stored in ImgRes.
        ResCheck(Format(ImgRes, "000"))

        RotAng.Text = "0"

        ImgExt.Text = RegGetValue("ZalvaVio", ObjKey, "ImgExt", "PNG")
        InsGap.Text = RegGetValue("ZalvaVio", ObjKey, "InsGap", "25.0")
        InsScl.Text = RegGetValue("ZalvaVio", ObjKey, "InsScl", "1.0")
        InsRot.Text = RegGetValue("ZalvaVio", ObjKey, "InsRot", "0.0")
        SubFol.Text = RegGetValue("ZalvaVio", ObjKey, "SubFol", "")
        TotPix.Text = RegGetValue("ZalvaVio", ObjKey, "TotPix", "")
        BakSol.Checked = RegGetValue("ZalvaVio", ObjKey, "BakSol", False)
        ClsCom.Checked = RegGetValue("ZalvaVio", ObjKey, "ClsCom", False)
        CnvRnd.Checked = RegGetValue("ZalvaVio", ObjKey, "CnvRnd", False)
        ImgCon.Checked = RegGetValue("ZalvaVio", ObjKey, "ImgCon", False)
        ImgOcr.Checked = RegGetValue("ZalvaVio", ObjKey, "ImgOcr", False)
        ImgVec.Checked = RegGetValue("ZalvaVio", ObjKey, "ImgVec", False)
        ImpFil.Checked = RegGetValue("ZalvaVio", ObjKey, "ImpFil", True)
        ImpImg.Checked = RegGetValue("ZalvaVio", ObjKey, "ImpImg", True)
        ImpPth.Checked = RegGetValue("ZalvaVio", ObjKey, "ImpPth", True)
        ImpTxt.Checked = RegGetValue("ZalvaVio", ObjKey, "ImpTxt", True)
        InsExp.Checked = RegGetValue("ZalvaVio", ObjKey, "InsExp", False)
        TxtPar.Checked = RegGetValue("ZalvaVio", ObjKey, "TxtPar", False)
        UseWgt.Checked = RegGetValue("ZalvaVio", ObjKey, "UseWgt", False)
        ZomExt.Checked = RegGetValue("ZalvaVio", ObjKey, "ZomExt", True)

        VueWin.ZoomMode = PDFZoomMode.ZoomToPage
        KeyPreview = True
        ' LstPag must hold the starting tab's text before TabCon_Selected first runs, since that
        ' handler compares the previous and new tab names.
        TabCon.SelectedTab = TabCon.TabPages(FrmOpt)
        LstPag = TabCon.SelectedTab.Text
        Process.Enabled = False
        IsInit = False

        ' OCR is offered only when tesseract.exe sits beside the executable. Otherwise the OCR
        ' checkbox is disabled and the download button stays enabled; WebLod_Click reverses both
        ' once the files are extracted.
        If IO.File.Exists(My.Application.Info.DirectoryPath & "\tesseract.exe") Then
            WebLod.Enabled = False
        Else
            ImgOcr.Enabled = False
        End If

    End Sub

    Private Sub MainForm_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        ' Runs the splitter handler once the form is visible, so the progress bar is sized against
        ' the final status strip width.
        MainSplit_SplitterMoved(Nothing, Nothing)
    End Sub

    Private Sub MainSplit_SplitterMoved(sender As Object, e As System.Windows.Forms.SplitterEventArgs) Handles SplCon.SplitterMoved
        ' The progress bar takes whatever the status strip leaves after the label, less a 6-pixel
        ' margin. For example, an 800-pixel strip and a 150-pixel label give 644.
        ProBar.Width = PdfSta.Width - ProLab.Width - 6
    End Sub

    Private Sub ShoHlp_Click(sender As Object, e As System.EventArgs) Handles ShoHlp.Click
        ShowHelp(ActEdt, ObjKey)
    End Sub

    Private Sub TabCon_Selected(sender As Object, e As System.Windows.Forms.TabControlEventArgs) Handles TabCon.Selected
        ' The viewer document is closed only when moving between two tabs that are not "Settings".
        ' Switching from "Settings" to another tab, or back to it, keeps the loaded PDF open, and
        ' the check is skipped entirely while IsInit is set.
        If Not IsInit AndAlso LstPag <> "Settings" AndAlso TabCon.SelectedTab.Text <> "Settings" Then VueWin.Document.Close()
        LstPag = TabCon.SelectedTab.Text
    End Sub

    Private Sub WebLod_Click(sender As Object, e As System.EventArgs) Handles WebLod.Click
        ' The two CR/LF pairs put a blank line between the explanation and the question. Any
        ' answer other than OK leaves the form unchanged.
        Dim AnsTxt As MsgBoxResult = MsgBox("This will download additional files to your ZalvaVio program folder necessary for optical character recognition.   These files are 17.5mb zipped and require a (non firewalled) internet connection to download." & Chr(13) & Chr(10) & Chr(13) & Chr(10) & "Do you want to continue?", MsgBoxStyle.OkCancel, "Download OCR Support")
        If AnsTxt = MsgBoxResult.Ok Then
            Dim FilUrl As String = "https://downloads.example/patches/zalvavio/tesseract.zip"
            ' GetTempPath already ends with a directory separator, so the file name is appended
            ' directly.
            Dim FilNam As String = Path.GetTempPath() & "tesseract.zip"
            Dim OrgTim As DateTime

            Try
            ' Clears any zip left from an earlier run. File.Delete does not throw when the file is
            ' absent, so a first download proceeds normally.
            File.Delete(FilNam)

            OrgTim = Now
            ' The same prefix is echoed again after the download with the elapsed time appended.
            ' For example, 2.5 seconds prints as "2.500 Seconds".
            EchoString(ActEdt, "DS> Downloading OCR Support ... ", False)
            DoEvents()

            My.Computer.Network.DownloadFile(FilUrl, FilNam)

            EchoString(ActEdt, "DS> Downloading OCR Support ... " & Now.Subtract(OrgTim).TotalSeconds.ToString("0.000 Seconds"), True)
            DoEvents()

            ' Extraction and the button swap happen only when the zip actually exists. The zip is
            ' unpacked into the program folder, where MainForm_Load looks for tesseract.exe on the
            ' next start.
            If File.Exists(FilNam) = True Then
                OrgTim = Now
                EchoString(ActEdt, "DS> Extracting OCR Support ... ", False)
                DoEvents()

                DecompressZip(FilNam, My.Application.Info.DirectoryPath)
                File.Delete(FilNam)

                EchoString(ActEdt, "DS> Extracting OCR Support ... " & Now.Subtract(OrgTim).TotalSeconds.ToString("0.000 Seconds"), True)
                DoEvents()

                WebLod.Enabled = False
                ImgOcr.Enabled = True
            End If
            Catch ex As System.Exception
                MsgBox(ex.Message, MsgBoxStyle.OkOnly, "Download OCR Support")
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Loads one PDF into VueDoc and lists its pages as "Page 1", "Page 2" and so on. The list is
    ''' 1-based for display, while its indexes are 0-based like the viewer's page numbers.
    ''' </summary>
    Private Sub FilLod_Click(sender As Object, e As System.EventArgs) Handles FilLod.Click
        Dim NewOpn As New OpenFileDialog
        NewOpn.Filter = "Adobe Portable Document Files (*.pdf)|*.pdf"
        NewOpn.Title = "Select File"

        If NewOpn.ShowDialog() = DialogResult.OK Then
            Dim FilNam As String = NewOpn.FileName

            Me.Cursor = Cursors.WaitCursor
            DoEvents()

            VueWin.Cursor = Cursors.WaitCursor
            DoEvents()

            Try
                PdfFil = FilNam

                PagLst.Items.Clear()
                VueDoc.Load(FilNam)
                For PntLop As Short = 1 To VueDoc.PageCount
                    PagLst.Items.Add("Page " & PntLop.ToString)
                Next

                ' Selecting the first entry raises PagLst_SelectedIndexChanged, which moves the
                ' viewer to that page and updates the rotation and page labels.
                PagLst.SelectedIndex = 0
                Me.Text = "ZalvaVio PDF Import" & " [" & PdfFil & "]"
                Process.Enabled = True
            Catch ex As System.Exception
                MsgBox(ex.ToString, MsgBoxStyle.OkOnly)
                PagLst.Items.Clear()
            Finally
                ' Runs whether or not the load succeeded, so the zoom box always shows the
                ' viewer's current zoom rounded to a whole number.
                ZomPer.Text = CInt(VueWin.Zoom)
            End Try

            VueWin.Cursor = Cursors.Default
            DoEvents()

            Me.Cursor = Cursors.Default
            DoEvents()

            ' Recomputed after the Try, so Process ends up enabled only when at least one page was
            ' listed, even though the Try already set it True.
            Process.Enabled = PagLst.Items.Count > 0
        End If
    End Sub

    ''' <summary>
    ''' Navigates the viewer only when exactly one page is selected. With several pages selected,
    ''' only the count shown in PagSta changes.
    ''' </summary>
    Private Sub PagLst_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles PagLst.SelectedIndexChanged
        If Not IsInit Then
            If PagLst.SelectedItems.Count = 1 Then
                Me.Cursor = Cursors.WaitCursor
                DoEvents()

                ' Layout is suspended while the zoom mode is stepped through three values, ending
                ' on ZoomToPage, and the page is set. ResumeLayout then applies them together.
                VueWin.SuspendLayout()
                VueWin.ZoomMode = PDFZoomMode.ZoomToPageHeight
                VueWin.ZoomMode = PDFZoomMode.ZoomToPageWidth
                VueWin.ZoomMode = PDFZoomMode.ZoomToPage
                ' Both the list index and the viewer's PageNumber are zero-based, so index 0 shows
                ' the first page.
                VueWin.PageNumber = PagLst.SelectedIndex
                VueWin.ResumeLayout()

                Me.Cursor = Cursors.Default
                DoEvents()

                ' Cases 180 and 270 compare the enum's underlying value with those numbers. A
                ' rotation matching no case leaves RotAng showing the previous page's angle.
                Select Case VueWin.Document.Pages(VueWin.PageNumber).Rotation
                    Case PDFPageRotation.NoRotation
                        RotAng.Text = "0"
                    Case PDFPageRotation.RotateRight
                        RotAng.Text = "90"
                    Case 180
                        RotAng.Text = "180"
                    Case 270
                        RotAng.Text = "270"
                End Select

                ' Displays the 1-based page number, so list index 0 shows as 1.
                PagLab.Text = (PagLst.SelectedIndex + 1)
                PagSta.Text = "(1) Page Selected"
            End If
            ' Always runs after the single-page branch, so the count shown comes from this line,
            ' for example "(3) Pages Selected".
            PagSta.Text = "(" & PagLst.SelectedItems.Count & ") Pages Selected"
        End If
    End Sub

    ''' <summary>
    ''' The form is hidden during the point pick and shown again whether or not a point was picked.
    ''' The fields change only when PmtGetPoint returns True, and its X and Y are rounded to two
    ''' decimals, so 12.345 becomes "12.35" in the text box.
    ''' </summary>
    Private Sub PntPik_Click(sender As Object, e As System.EventArgs) Handles PntPik.Click
        Me.Hide()

        Dim InpPnt, OutPnt As GenTypeDef.PointXYZ

        If PmtGetPoint("DS> Pick Insertion Point: ", InpPnt, OutPnt, False, False) Then
            InsHor.Text = Format(OutPnt.X, "0.00")
            InsVer.Text = Format(OutPnt.Y, "0.00")
        End If

        Me.Show()
    End Sub


    ''' <summary>
    ''' Copies the form's options into PrcSpc. TotPix falls back to 0 whenever IsValid rejects the
    ''' text, which includes the empty default that MainForm_Load uses.
    ''' </summary>
    Public Sub GetAllSettings()
        With PrcSpc
            .BakSol = BakSol.Checked
            .CnvRnd = CnvRnd.Checked
            .ImgCon = ImgCon.Checked
            .ImgExt = ImgExt.Text
            .ImgOcr = ImgOcr.Checked
            .ImgVec = ImgVec.Checked
            .ImpFil = ImpFil.Checked
            .ImpImg = ImpImg.Checked
            .ImpPth = ImpPth.Checked
            .ImpTxt = ImpTxt.Checked
            .SubFol = SubFol.Text
            .TxtPar = TxtPar.Checked
            .UseWgt = UseWgt.Checked

            If IsValid(TotPix.Text) Then .TotPix = TotPix.Text Else .TotPix = 0
        End With
    End Sub

    ''' <summary>
    ''' Page nodes carry their marked state in the image key: "PagAdd" marks a page and "PagStd"
    ''' unmarks it. This handler and PdfPagSelAll_Click rewrite both keys for every child of the
    ''' selected node, so a node must be selected, as PdfTre_Click ensures before it opens a menu.
    ''' </summary>
    Private Sub PdfPagClrAll_Click(sender As Object, e As System.EventArgs) Handles PagNon.Click
        Dim PntNod As TreeNode

        For Each PntNod In PdfTre.SelectedNode.Nodes
            PntNod.ImageKey = "PagStd"
            PntNod.SelectedImageKey = "PagStd"
        Next
    End Sub

    Private Sub PdfPagSelAll_Click(sender As Object, e As System.EventArgs) Handles PagAll.Click
        Dim PntNod As TreeNode

        For Each PntNod In PdfTre.SelectedNode.Nodes
            PntNod.ImageKey = "PagAdd"
            PntNod.SelectedImageKey = "PagAdd"
        Next
    End Sub

    ''' <summary>
    ''' The Pdf* menu handlers act on the single selected node, whereas the Top* handlers below loop
    ''' over every child of TopNod.
    ''' </summary>
    Private Sub PdfExpDwg_Click(sender As Object, e As System.EventArgs) Handles PdfExpDwg.Click
        ExportDwg(PdfTre.SelectedNode)
    End Sub

    Private Sub PdfExpImg_Click(sender As Object, e As System.EventArgs) Handles PdfExpImg.Click
        ExportImg(PdfTre.SelectedNode)
    End Sub

    Private Sub PdfExtImg_Click(sender As Object, e As System.EventArgs) Handles PdfExtImg.Click
        ExtractImg(PdfTre.SelectedNode)
    End Sub

    Private Sub PdfExtPag_Click(sender As Object, e As System.EventArgs) Handles PdfExtPag.Click
        ExtractPag(PdfTre.SelectedNode)
    End Sub

    Private Sub PdfExtTxt_Click(sender As Object, e As System.EventArgs) Handles PdfExtTxt.Click
        ExtractTxt(PdfTre.SelectedNode)
    End Sub

    Private Sub DesStd_Click(sender As Object, e As System.EventArgs) Handles DesStd.Click
        PdfTre.SelectedNode.ImageKey = "PagStd"
        PdfTre.SelectedNode.SelectedImageKey = "PagStd"
    End Sub

    Private Sub DesAdd_Click(sender As Object, e As System.EventArgs) Handles DesAdd.Click
        PdfTre.SelectedNode.ImageKey = "PagAdd"
        PdfTre.SelectedNode.SelectedImageKey = "PagAdd"
    End Sub

    ''' <summary>
    ''' Handles any node whose image key starts with "Pag", including "PagFnd". Its parent folder
    ''' node holds the file's base name in Name and its directory in Tag, so Tag "D:\Scans" and Name
    ''' "Plan" open "D:\Scans\Plan.pdf".
    ''' </summary>
    Private Sub PdfTre_AfterSelect(sender As Object, e As System.Windows.Forms.TreeViewEventArgs) Handles PdfTre.AfterSelect
        If PdfTre.SelectedNode.ImageKey.StartsWith("Pag") AndAlso Not IsInit Then
            PdfTre.Cursor = Cursors.WaitCursor
            DoEvents()

            Dim FolNam, FolPth As String
            Dim FolNod As TreeNode = PdfTre.SelectedNode.Parent
            FolNam = FolNod.Name
            FolPth = FolNod.Tag
            Dim DspFil As String = FolPth & "\" & FolNam & ".pdf"

            ' LstFil remembers the last file loaded, so stepping between pages of the same PDF
            ' does not reload it.
            If DspFil <> LstFil Then
                VueDoc.Load(DspFil)
                LstFil = DspFil
            End If

            ' The page is chosen purely by the node's position under its folder, so node 0 shows
            ' the first page.
            VueWin.PageNumber = PdfTre.SelectedNode.Index '<-- Zero based 
            VueWin.ZoomMode = PDFZoomMode.ZoomToPageWidth
            VueWin.ZoomMode = PDFZoomMode.ZoomToPage

            ' Search hits are highlighted only on nodes marked "PagFnd" and only when a search
            ' word is set.
            If IsValid(SrcWrd) AndAlso PdfTre.SelectedNode.ImageKey = "PagFnd" Then
                VueWin.SearchText(SrcWrd, PDFHighlightSearchResultsMode.All)
            End If

            PdfTre.Cursor = Cursors.Default
            DoEvents()
        End If
    End Sub

    ''' <summary>
    ''' Click carries no mouse data, so the button and position come from PdfTre_MouseDown, which
    ''' fires first. A right-click selects the node under the pointer and opens the menu that
    ''' matches its image key prefix: Top, Fol or Pag.
    ''' </summary>
    Private Sub PdfTre_Click(sender As Object, e As System.EventArgs) Handles PdfTre.Click
        If LstBtn = MouseButtons.Right Then
            Dim PntTre As TreeNode = PdfTre.GetNodeAt(LstPnt)
            If Not PntTre Is Nothing Then
                PdfTre.SelectedNode = PntTre
                If PntTre.ImageKey.StartsWith("Top") Then
                    TopMnu.Show(PdfTre, LstPnt)
                ElseIf PntTre.ImageKey.StartsWith("Fol") Then
                    PdfMnu.Show(PdfTre, LstPnt)
                ElseIf PntTre.ImageKey.StartsWith("Pag") Then
                    PagMnu.Show(PdfTre, LstPnt)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' On a closed folder, double-clicking builds the page nodes only the first time, when the
    ''' folder has no children, and then expands it. On an open folder it collapses without removing
    ''' the pages. On a page it toggles between "PagStd" and "PagAdd"; "PagFnd" nodes are left as
    ''' they are.
    ''' </summary>
    Private Sub PdfTre_DoubleClick(sender As Object, e As System.EventArgs) Handles PdfTre.DoubleClick
        Dim SelNod As TreeNode = PdfTre.SelectedNode
        If SelNod.ImageKey.StartsWith("Fol") Then
            If SelNod.ImageKey = "FolCls" Then
                If SelNod.Nodes.Count = 0 Then ExpandPages(PdfTre.SelectedNode)
                SelNod.ImageKey = "FolOpn"
                SelNod.SelectedImageKey = "FolOpn"
                SelNod.ExpandAll()
                DoEvents()
            Else
                SelNod.ImageKey = "FolCls"
                SelNod.SelectedImageKey = "FolCls"
                SelNod.Collapse()
                DoEvents()
            End If
        ElseIf SelNod.ImageKey.StartsWith("Pag") Then
            If SelNod.ImageKey = "PagStd" Then
                SelNod.ImageKey = "PagAdd"
                SelNod.SelectedImageKey = "PagAdd"
            ElseIf SelNod.ImageKey = "PagAdd" Then
                SelNod.ImageKey = "PagStd"
                SelNod.SelectedImageKey = "PagStd"
            End If
        End If
    End Sub

    Private Sub PdfTre_DragDrop(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles PdfTre.DragDrop
        ' Every dropped path goes to FileAdd in the order given, and no extension check is made
        ' here.
        If (e.Data.GetDataPresent(DataFormats.FileDrop)) Then
            Dim FilArr() As String = e.Data.GetData(DataFormats.FileDrop)
            Dim PntFil As Integer
            For PntFil = 0 To FilArr.Length - 1
                FileAdd(FilArr(PntFil))
            Next
        End If
    End Sub

    Private Sub PdfTre_DragOver(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles PdfTre.DragOver
        ' Only file drops get the Copy effect. Any other data keeps the default effect, so the
        ' tree refuses it.
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then e.Effect = DragDropEffects.Copy
    End Sub

    Private Sub PdfTre_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles PdfTre.MouseDown
        LstBtn = e.Button
        LstPnt = e.Location
    End Sub

    ''' <summary>
    ''' Moves the selected node up by inserting a clone before its previous sibling and then
    ''' removing the original. With A, B, C and C selected, the clone goes in at index 1, giving A,
    ''' C', B, C, and removing C leaves A, C', B.
    ''' </summary>
    Private Sub TooMup_Click(sender As Object, e As System.EventArgs) Handles TooMup.Click
        Dim OrgNod As TreeNode = PdfTre.SelectedNode
        Dim PrvNod As TreeNode = OrgNod.PrevNode
        If Not PrvNod Is Nothing Then
            Dim CopNod As TreeNode = OrgNod.Clone

            ' Root-level nodes live in PdfTre.Nodes rather than in a parent's collection, so the
            ' insert must target the right list.
            If OrgNod.Parent Is Nothing Then
                PdfTre.Nodes.Insert(PrvNod.Index, CopNod)
            Else
                OrgNod.Parent.Nodes.Insert(PrvNod.Index, CopNod)
            End If

            OrgNod.Remove()
            PdfTre.SelectedNode = CopNod
        End If
    End Sub

    ''' <summary>
    ''' Moves the node down in the same way, inserting past the next sibling. With A, B, C and A
    ''' selected, the clone goes in at index 2, giving A, B, A', C, and removing A leaves B, A', C.
    ''' The last node has no NextNode and stays put.
    ''' </summary>
    Private Sub TooMdn_Click(sender As Object, e As System.EventArgs) Handles TooMdn.Click
        Dim NxtNod As TreeNode
        Dim OrgNod As TreeNode = PdfTre.SelectedNode
        NxtNod = OrgNod.NextNode
        If Not NxtNod Is Nothing Then
            Dim CopNod As TreeNode = OrgNod.Clone

            If OrgNod.Parent Is Nothing Then
                PdfTre.Nodes.Insert(NxtNod.Index + 1, CopNod)
            Else
                OrgNod.Parent.Nodes.Insert(NxtNod.Index + 1, CopNod)
            End If

            OrgNod.Remove()
            PdfTre.SelectedNode = CopNod
        End If
    End Sub

    ''' <summary>
    ''' Each chosen file is passed to FileAdd in the order the dialog returns them.
    ''' </summary>
    Private Sub TooOpn_Click(sender As Object, e As System.EventArgs) Handles TooOpn.Click
        Dim NewOpn As New OpenFileDialog
        NewOpn.Filter = "Portable Document Files (*.pdf)|*.pdf"
        NewOpn.Title = "Select Files"
        NewOpn.Multiselect = True

        If NewOpn.ShowDialog() = DialogResult.OK Then
            Dim FilNam As String
            For Each FilNam In NewOpn.FileNames
                FileAdd(FilNam)
            Next
        End If
    End Sub

    Private Sub TooPagClrAll_Click(sender As Object, e As System.EventArgs) Handles TooNon.Click
        PagesClearAll()
    End Sub

    Private Sub TooPagSrcTxt_Click(sender As Object, e As EventArgs) Handles TooPagSrcTxt.Click
        SearchText()
    End Sub

    Private Sub TooPagSelAll_Click(sender As Object, e As System.EventArgs) Handles TooAll.Click
        PagesSelectAll()
    End Sub

    Private Sub TooSrt_Click(sender As Object, e As System.EventArgs) Handles TooSrt.Click
        ' TreeView.Sort orders the nodes at every level of the tree by their text.
        PdfTre.Sort()
    End Sub

    Private Sub TopAssPdf_Click(sender As Object, e As System.EventArgs) Handles TopAssPdf.Click
        AssemblePdf()
    End Sub

    Private Sub TopAssImg_Click(sender As Object, e As System.EventArgs) Handles TopAssImg.Click
        AssembleImg()
    End Sub

    Private Sub TopAssTif_Click(sender As Object, e As System.EventArgs) Handles TopAssTif.Click
        AssembleTif()
    End Sub

    ''' <summary>
    ''' Runs ExportDwg once for each direct child of TopNod, in tree order.
    ''' </summary>
    Private Sub TopExpDwg_Click(sender As Object, e As System.EventArgs) Handles TopExpDwg.Click
        Dim PntNod As TreeNode

        For Each PntNod In TopNod.Nodes
            ExportDwg(PntNod)
        Next
    End Sub

    Private Sub TopExpImg_Click(sender As Object, e As System.EventArgs) Handles TopExpImg.Click
        Dim PntNod As TreeNode

        For Each PntNod In TopNod.Nodes
            ExportImg(PntNod)
        Next
    End Sub

    Private Sub TopExtImg_Click(sender As Object, e As System.EventArgs) Handles TopExtImg.Click
        Dim PntNod As TreeNode

        For Each PntNod In TopNod.Nodes
            ExtractImg(PntNod)
        Next
    End Sub

    Private Sub TopExtPag_Click(sender As Object, e As System.EventArgs) Handles TopExtPag.Click
        Dim PntNod As TreeNode

        For Each PntNod In TopNod.Nodes
            ExtractPag(PntNod)
        Next
    End Sub

    Private Sub TopExtTxt_Click(sender As Object, e As System.EventArgs) Handles TopExtTxt.Click
        Dim PntNod As TreeNode

        For Each PntNod In TopNod.Nodes
            ExtractTxt(PntNod)
        Next
    End Sub

    Private Sub TopPagClrAll_Click(sender As Object, e As System.EventArgs) Handles TopPagClrAll.Click
        PagesClearAll()
    End Sub

    Private Sub TopPagSelAll_Click(sender As Object, e As System.EventArgs) Handles TopPagSelAll.Click
        PagesSelectAll()
    End Sub

    ''' <summary>
    ''' Clears all five format items and then checks the one matching UseFmt. An unknown code leaves
    ''' none checked but is still stored in ImgFmt.
    ''' </summary>
    Private Sub ImgCheck(UseFmt As String)
        ImgGif.Checked = False
        ImgJpg.Checked = False
        ImgPng.Checked = False
        ImgTif.Checked = False
        ImgBmp.Checked = False

        ImgFmt = UseFmt

        Select Case ImgFmt
            Case "GIF"
                ImgGif.Checked = True
            Case "JPG"
                ImgJpg.Checked = True
            Case "PNG"
                ImgPng.Checked = True
            Case "TIF"
                ImgTif.Checked = True
            Case "BMP"
                ImgBmp.Checked = True
        End Select
    End Sub

    Private Sub ImgGif_Click(sender As Object, e As System.EventArgs) Handles ImgGif.Click
        ImgCheck("GIF")
    End Sub

    Private Sub ImgJpg_Click(sender As Object, e As System.EventArgs) Handles ImgJpg.Click
        ImgCheck("JPG")
    End Sub

    Private Sub ImgPng_Click(sender As Object, e As System.EventArgs) Handles ImgPng.Click
        ImgCheck("PNG")
    End Sub

    Private Sub ImgTif_Click(sender As Object, e As System.EventArgs) Handles ImgTif.Click
        ImgCheck("TIF")
    End Sub

    Private Sub ImgBmp_Click(sender As Object, e As System.EventArgs) Handles ImgBmp.Click
        ImgCheck("BMP")
    End Sub

    ''' <summary>
    ''' Works like ImgCheck for the seven resolution items. The three-digit string is stored in
    ''' ImgRes whether or not any case matches.
    ''' </summary>
    Private Sub ResCheck(UseRes As String)
        Res010.Checked = False
        Res025.Checked = False
        Res050.Checked = False
        Res075.Checked = False
        Res100.Checked = False
        Res200.Checked = False
        Res400.Checked = False

        ImgRes = UseRes
        Select Case UseRes
            Case "010"
                Res010.Checked = True
            Case "025"
                Res025.Checked = True
            Case "050"
                Res050.Checked = True
            Case "075"
                Res075.Checked = True
            Case "100"
                Res100.Checked = True
            Case "200"
                Res200.Checked = True
            Case "400"
                Res400.Checked = True
        End Select
    End Sub

    Private Sub Res010_Click(sender As Object, e As EventArgs) Handles Res010.Click
        ResCheck("010")
    End Sub

    Private Sub Res025_Click(sender As Object, e As EventArgs) Handles Res025.Click
        ResCheck("025")
    End Sub

    Private Sub Res050_Click(sender As Object, e As EventArgs) Handles Res050.Click
        ResCheck("050")
    End Sub

    Private Sub Res075_Click(sender As Object, e As EventArgs) Handles Res075.Click
        ResCheck("075")
    End Sub

    Private Sub Res100_Click(sender As Object, e As EventArgs) Handles Res100.Click
        ResCheck("100")
    End Sub


End Class
