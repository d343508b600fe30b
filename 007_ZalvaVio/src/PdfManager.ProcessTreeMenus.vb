' Handles the PDF manager form's tree view, context menus and option items: it loads PDF files as
' folder nodes, expands them into page nodes, previews the selected page, and turns chosen pages
' into drawing geometry. Each node's state lives in its image key. Folders toggle between "FolCls"
' and "FolOpn". Pages are "PagStd" when unmarked, "PagAdd" when marked, "PagCog" while being
' processed and "PagFnd" when search highlighting applies. GetAllSettings copies the form's
' options into PrcSpc before each PdfReader.ReadFile call. Each page is drawn into its own
' anonymous block, which is inserted and can be exploded, deleted and purged. MouseDown stores the
' button and position that Click uses to pick a menu, and IsInit stops previews while FileAdd
' changes the tree.
#Region "Imports directives"
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Math

Imports Teigha.Colors
Imports Teigha.DatabaseServices
Imports Teigha.Geometry

Imports Bricscad.ApplicationServices
Imports Bricscad.Windows

Imports ZalvaVio.GenOther
Imports ZalvaVio.GenTypeDef
Imports ZalvaVio.SupExtDatabase
Imports ZalvaVio.SupExtEditor

Imports O2S.Components.PDFView4NET
Imports O2S.Components.PDFView4NET.Text

Imports DotNetSupp
Imports DotNetSupp.GenStrings
Imports DotNetSupp.GenSystem
Imports DotNetSupp.GenMath
#End Region  'Imports directives

Partial Public Class PdfManager
    Inherits Form

#Region "Fields"

#End Region    'Fields

#Region "Properties"


#End Region    'Properties

#Region "Methods(General)"

    ''' <summary>
    ''' Imports every page selected in PagLst from PdfFil and lays them out left to right from the
    ''' typed insertion point. Each page is drawn into a block, inserted with a uniform scale and
    ''' rotation, and measured. Its box widens the overall limits, and its width moves the next
    ''' insertion point along.
    ''' </summary>
    Private Sub Process_Click(sender As Object, e As EventArgs) Handles Process.Click
        If IsValid(PdfFil) Then
            GetAllSettings()

            Dim WrkPnt As New PointXYZ With {.X = CDbl(InsHor.Text), .Y = CDbl(InsVer.Text)}
            Dim ObjWid As Double = 0.0
            ' The limits start at opposite extremes so the first page's Min and Max take its box
            ' outright. PrvLim ends as the lower-left corner of all pages and CurLim as the
            ' upper-right, which later bound the zoom.
            Dim PrvLim As New PointXYZ With {.X = Double.MaxValue, .Y = Double.MaxValue}
            Dim CurLim As New PointXYZ With {.X = Double.MinValue, .Y = Double.MinValue}

            Cursor = Cursors.WaitCursor
            DoEvents()

            For Each IdxInt As Integer In PagLst.SelectedIndices
                ' PagLst indices are zero-based while ReadFile takes a page number, so index 0
                ' reads page 1.
                Dim DbjLst As List(Of Object) = PdfReader.ReadFile(PdfFil, IdxInt + 1, PrcSpc)
                If DbjLst.Count > 0 Then
                    ' A new anonymous block for each page keeps that page's geometry apart, so it
                    ' can be exploded and purged on its own.
                    Dim BlkNam As String = BlockAddAnonX()

                    GenDrawObjs.DbDrawObjects(ActDbs, BlkNam, DbjLst, "DSMW_XDATA")

                    Dim DsTyp As New DsInsertX With {
                            .BlkNam = BlkNam,
                            .InsPnt = WrkPnt,
                            .Scale = New PointXYZ(CDbl(InsScl.Text), CDbl(InsScl.Text), CDbl(InsScl.Text)),
                            .Rotate = Deg2Rad(GenStrings.ToDouble(InsRot.Text))}

                    Dim ObjIdx As Long = InsertAddX("", DsTyp, Nothing)

                    Dim PnMn As PointXYZ
                    Dim PnMx As PointXYZ
                    ' PnMn and PnMx receive the extents of the placed insert, so they reflect the
                    ' scale and rotation applied above.
                    ObjBoundingBoxX(ObjIdx, PnMn, PnMx)

                    PrvLim.X = Min(PrvLim.X, PnMn.X)
                    PrvLim.Y = Min(PrvLim.Y, PnMn.Y)
                    CurLim.X = Max(CurLim.X, PnMx.X)
                    CurLim.Y = Max(CurLim.Y, PnMx.Y)

                    ' The width is kept outside the If, so a page that yields no objects reuses
                    ' the last page's width when the insertion point advances.
                    ObjWid = PnMx.X - PnMn.X

                    If InsExp.Checked Then
                        If Not InsertExplodeX(ObjIdx) Then
                            MsgBox("Error Exploding Insert", MsgBoxStyle.Exclamation, ObjKey)
                        Else
                            ' After a successful explode the geometry stays in the drawing, so the
                            ' block references and then the definition can be removed without
                            ' losing it.
                            InsertDeleteAll(BlkNam)
                            BlockPurgeX(BlkNam)
                        End If
                    End If
                Else
                    MsgBox("No Objects Extracted", MsgBoxStyle.Exclamation, Text)
                End If

                PagSta.Text = "Page[" & CStr(IdxInt + 1) & "] Complete"
                ' For example, with X at 0, a page width of 210 and a gap of 10, the next page
                ' starts at 220. If the first selected page yields nothing, ObjWid is still 0 and
                ' only the gap is added.
                WrkPnt.X += (ObjWid + GenStrings.ToDouble(InsGap.Text))
            Next IdxInt

            Cursor = Cursors.Default
            DoEvents()

            ' The zoom uses the corners gathered across all pages, so every inserted page is in
            ' view.
            If ZomExt.Checked Then
                SupExtEditor.ZoomWindow(ActEdt, XYZ2P3D(PrvLim), XYZ2P3D(CurLim), 0.05F)
            End If

            If ClsCom.Checked Then
                Close()
            End If
        Else
            MsgBox("No File Loaded", MsgBoxStyle.Exclamation, Text)
        End If
    End Sub

    ''' <summary>
    ''' Hides the form so the user can pick in the drawing, then shows it again. A cancelled pick
    ''' leaves the coordinate boxes unchanged, and an accepted one writes X and Y with two decimals.
    ''' </summary>
    Private Sub PntPik_Click(sender As Object, e As EventArgs) Handles PntPik.Click
        Hide()

        Dim PntBas As PointXYZ
        Dim SetBas As Boolean = AcdApp.PmtGetPoint("DS> Pick Insertion Point: ", Nothing, PntBas, False, False)

        If SetBas Then
            InsHor.Text = Format(PntBas.X, "0.00")
            InsVer.Text = Format(PntBas.Y, "0.00")
        End If

        Show()
    End Sub

    ''' <summary>
    ''' Must run before any PdfReader.ReadFile call, because the reader takes its options from
    ''' PrcSpc. TotPix falls back to 0 when its box has no valid text.
    ''' </summary>
    Public Sub GetAllSettings()
        PrcSpc.BakSol = BakSol.Checked
        PrcSpc.CnvRnd = CnvRnd.Checked
        PrcSpc.ImgCon = ImgCon.Checked
        PrcSpc.ImgExt = ImgExt.Text
        PrcSpc.ImgOcr = ImgOcr.Checked
        PrcSpc.ImgVec = ImgVec.Checked
        PrcSpc.ImpFil = ImpFil.Checked
        PrcSpc.ImpImg = ImpImg.Checked
        PrcSpc.ImpPth = ImpPth.Checked
        PrcSpc.ImpTxt = ImpTxt.Checked
        PrcSpc.SubFol = SubFol.Text
        PrcSpc.TxtPar = TxtPar.Checked
        PrcSpc.UseWgt = UseWgt.Checked

        If IsValid(TotPix.Text) Then
            PrcSpc.TotPix = CInt(TotPix.Text)
        Else
            PrcSpc.TotPix = 0
        End If
    End Sub

    ''' <summary>
    ''' Works on the children of the selected node, which for the folder menu are that PDF's page
    ''' nodes, and unmarks them all.
    ''' </summary>
    Private Sub PdfPagClrAll_Click(sender As Object, e As EventArgs) Handles PagNon.Click
        For Each PagNod As TreeNode In PdfTre.SelectedNode.Nodes
            PagNod.ImageKey = "PagStd"
            PagNod.SelectedImageKey = "PagStd"
        Next
    End Sub

    ''' <summary>
    ''' Marks every page under the selected folder node for processing.
    ''' </summary>
    Private Sub PdfPagSelAll_Click(sender As Object, e As EventArgs) Handles PagAll.Click
        For Each PagNod As TreeNode In PdfTre.SelectedNode.Nodes
            PagNod.ImageKey = "PagAdd"
            PagNod.SelectedImageKey = "PagAdd"
        Next
    End Sub

    Private Sub PdfExpDwg_Click(sender As Object, e As EventArgs) Handles PdfExpDwg.Click
        ExportDwg(PdfTre.SelectedNode)
    End Sub
    Private Sub PdfExpImg_Click(sender As Object, e As EventArgs) Handles PdfExpImg.Click
        ExportImg(PdfTre.SelectedNode)
    End Sub

    ''' <summary>
    ''' Builds one paper space layout per marked page of the selected PDF. It needs a layout named
    ''' "Source" as the template, and each copy is named after the PDF and the zero-padded page
    ''' number. For example, the third page of "Plan" becomes "Plan (003)". The page is drawn into a
    ''' block, inserted into that layout at the entered scale, exploded and purged.
    ''' </summary>
    Private Sub PdfExpLyo_Click(sender As Object, e As EventArgs) Handles PdfExpLyo.Click
        Dim LstLyo As New List(Of String)
        ' The layout names are read inside a transaction and copied into a plain list, so the
        ' check below does not depend on the transaction.
        Using ActTrn = ActDbs.TransactionManager.StartTransaction
            LstLyo.AddRange(LayoutList(ActEdt).ToArray)
            ActTrn.Commit()
        End Using

        If LstLyo.Contains("Source") Then
            Dim ScpTxt As String = "Enter the scale factor for placing the block into the paper space sheets, this value is usually a very small number."
            Dim SclTxt As String = "0.0066"
            Dim RotTxt As String = "0.0"
            ' The default shown in the box is only a suggestion. Cancelling or entering
            ' non-numeric text fails the check below and ends without changes.
            SclTxt = InputBox(ScpTxt, "Export Layouts", SclTxt)

            If IsValid(SclTxt) AndAlso IsNumeric(SclTxt) Then
                Cursor = Cursors.WaitCursor
                DoEvents()

                Dim SetCnt As Short = 0
                Dim CurNod As TreeNode = PdfTre.SelectedNode
                Dim SrcNam As String = CurNod.Name
                ' The path is rebuilt from the folder stored in Tag and the node name, matching
                ' how FileAdd recorded them.
                Dim SrcFil As String = CStr(CurNod.Tag) & "\" & SrcNam & ".pdf"

                For Each PagNod As TreeNode In CurNod.Nodes
                    If PagNod.ImageKey = "PagAdd" Then
                        ' "PagCog" shows the page as in progress, and DoEvents repaints the tree
                        ' before the long work begins.
                        PagNod.ImageKey = "PagCog" : DoEvents()

                        Dim DesLyo As String = SrcNam & " (" & Format(PagNod.Index + 1, "000") & ")"
                        Dim BlkNam As String = BlockAddAnonX()

                        Using ActTrn = ActDbs.TransactionManager.StartTransaction
                            LayoutCopy(ActEdt, "Source", DesLyo, True)
                            ActTrn.Commit()
                        End Using

                        ' Settings are read again for each page, so they match the form at the
                        ' moment that page is processed.
                        GetAllSettings()

                        Dim DbjLst As List(Of Object) = PdfReader.ReadFile(SrcFil, PagNod.Index + 1, PrcSpc)
                        GenDrawObjs.DbDrawObjects(ActDbs, BlkNam, DbjLst, "DSMW_XDATA")

                        Dim LimVal As List(Of PointXYZ) = BlockExtentsX(BlkNam)

                        Dim DsTyp As New DsInsertX With {.BlkNam = BlkNam}
                        DsTyp.InsPnt.X = 0.0
                        ' LimVal(0) and LimVal(1) are used as two corners of the block. The
                        ' insertion point rises by the scaled page height, so with a height of 800
                        ' and a scale of 0.0066 the insert sits at Y 5.28.
                        DsTyp.InsPnt.Y = Abs(LimVal(1).Y - LimVal(0).Y) * CDbl(SclTxt)
                        DsTyp.Scale = New PointXYZ(CDbl(SclTxt), CDbl(SclTxt), CDbl(SclTxt))
                        DsTyp.Rotate = Deg2Rad(CDbl(RotTxt))

                        Dim ObjIdx As Long = InsertAddX(DesLyo, DsTyp, Nothing)
                        If Not InsertExplodeX(ObjIdx) Then
                            MsgBox("Error Exploding Insert", MsgBoxStyle.Exclamation, Text)
                        Else
                            InsertDeleteAll(BlkNam)
                            BlockPurgeX(BlkNam)
                        End If

                        ' Resetting the page to "PagStd" means a second run will not process it
                        ' again.
                        PagNod.ImageKey = "PagStd"
                        PagNod.SelectedImageKey = "PagStd"
                        DoEvents()
                    End If

                    ' Every child is counted, marked or not, so the bar reaches 100 on the last
                    ' node. With 4 pages it reads 50 after the second.
                    SetCnt += 1S
                    ProBar.Value = CInt((SetCnt / CurNod.Nodes.Count) * 100)
                Next PagNod

                Cursor = Cursors.Default
                DoEvents()
            End If
        Else
            MsgBox("Layout named 'Source' not found", MsgBoxStyle.Exclamation, Text)
        End If
    End Sub

    Private Sub PdfExtImg_Click(sender As Object, e As EventArgs) Handles PdfExtImg.Click
        ExtractImg(PdfTre.SelectedNode)
    End Sub

    Private Sub PdfExtPag_Click(sender As Object, e As EventArgs) Handles PdfExtPag.Click
        ExtractPag(PdfTre.SelectedNode)
    End Sub

    Private Sub PdfExtTxt_Click(sender As Object, e As EventArgs) Handles PdfExtTxt.Click
        ExtractTxt(PdfTre.SelectedNode)
    End Sub

    ''' <summary>
    ''' Unmarks only the single page node the menu was opened on.
    ''' </summary>
    Private Sub DesStd_Click(sender As Object, e As EventArgs) Handles DesStd.Click
        PdfTre.SelectedNode.ImageKey = "PagStd"
        PdfTre.SelectedNode.SelectedImageKey = "PagStd"
    End Sub

    ''' <summary>
    ''' Marks only the single page node the menu was opened on.
    ''' </summary>
    Private Sub DesAdd_Click(sender As Object, e As EventArgs) Handles DesAdd.Click
        PdfTre.SelectedNode.ImageKey = "PagAdd"
        PdfTre.SelectedNode.SelectedImageKey = "PagAdd"
    End Sub

    ''' <summary>
    ''' Previews only page nodes, and only when FileAdd is not changing the tree. The parent PDF is
    ''' loaded only when it differs from LstFil, so moving between pages of the same file reuses the
    ''' open document.
    ''' </summary>
    Private Sub PdfTre_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles PdfTre.AfterSelect
        If PdfTre.SelectedNode.ImageKey.StartsWith("Pag") AndAlso Not IsInit Then
            PdfTre.Cursor = Cursors.WaitCursor : DoEvents()

            Dim ParNode As TreeNode = PdfTre.SelectedNode.Parent
            Dim ParName As String = ParNode.Name
            Dim ParFile As String = CStr(ParNode.Tag) & "\" & ParName & ".pdf"
            If ParFile <> LstFil Then
                VueDoc.Load(ParFile)
                LstFil = ParFile
            End If

            ' The node's zero-based index is passed as the page number.
            VueWin.PageNumber = PdfTre.SelectedNode.Index
            VueWin.ZoomMode = CType(2, PDFZoomMode)
            VueWin.ZoomMode = CType(3, PDFZoomMode)

            ' Search hits are highlighted only on pages tagged "PagFnd", and only when a search
            ' word is present.
            If IsValid(SrcWrd) AndAlso PdfTre.SelectedNode.ImageKey = "PagFnd" Then
                VueWin.SearchText(SrcWrd, CType(1, PDFHighlightSearchResultsMode))
            End If

            PdfTre.Cursor = Cursors.Default : DoEvents()
        End If
    End Sub

    ''' <summary>
    ''' Nothing happens when the click lands on empty space, and the clicked node becomes the
    ''' selection before its menu opens.
    ''' </summary>
    Private Sub PdfTre_Click(sender As Object, e As EventArgs) Handles PdfTre.Click
        ' Click carries no button, so the button and position saved in MouseDown decide whether a
        ' context menu opens. The clicked node's image key prefix picks the menu.
        If LstBtn = MouseButtons.Right Then
            Dim ClkNod As TreeNode = PdfTre.GetNodeAt(LstPnt)
            If ClkNod IsNot Nothing Then
                PdfTre.SelectedNode = ClkNod
                If ClkNod.ImageKey.StartsWith("Top") Then
                    TopMnu.Show(PdfTre, LstPnt)
                ElseIf ClkNod.ImageKey.StartsWith("Fol") Then
                    PdfMnu.Show(PdfTre, LstPnt)
                ElseIf ClkNod.ImageKey.StartsWith("Pag") Then
                    PagMnu.Show(PdfTre, LstPnt)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Double-clicking a closed folder loads its pages once, the first time, by checking that it
    ''' has no children yet. It then opens the folder, and an open folder closes instead. On a page
    ''' node it toggles between "PagStd" and "PagAdd", while other page states stay as they are.
    ''' </summary>
    Private Sub PdfTre_DoubleClick(sender As Object, e As EventArgs) Handles PdfTre.DoubleClick
        Dim CurNod As TreeNode = PdfTre.SelectedNode

        If CurNod.ImageKey.StartsWith("Fol") Then
            If CurNod.ImageKey = "FolCls" Then
                If CurNod.Nodes.Count = 0 Then
                    ExpandPages(PdfTre.SelectedNode)
                End If
                CurNod.ImageKey = "FolOpn" : CurNod.SelectedImageKey = "FolOpn" : CurNod.ExpandAll() : DoEvents()
            Else
                CurNod.ImageKey = "FolCls" : CurNod.SelectedImageKey = "FolCls" : CurNod.Collapse() : DoEvents()
            End If
        ElseIf CurNod.ImageKey.StartsWith("Pag") Then
            If CurNod.ImageKey = "PagStd" Then
                CurNod.ImageKey = "PagAdd" : CurNod.SelectedImageKey = "PagAdd"
            ElseIf CurNod.ImageKey = "PagAdd" Then
                CurNod.ImageKey = "PagStd" : CurNod.SelectedImageKey = "PagStd"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each dropped path goes to FileAdd, which ignores names that do not end in PDF.
    ''' </summary>
    Private Sub PdfTre_DragDrop(sender As Object, e As DragEventArgs) Handles PdfTre.DragDrop
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            Dim PdfFil() As String = CType(e.Data.GetData(DataFormats.FileDrop), String())

            For FilCnt As Integer = 0 To PdfFil.Length - 1
                FileAdd(PdfFil(FilCnt))
            Next
        End If
    End Sub

    ''' <summary>
    ''' Only file drops get the Copy effect, so other dragged data is not accepted.
    ''' </summary>
    Private Sub PdfTre_DragOver(sender As Object, e As DragEventArgs) Handles PdfTre.DragOver
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Copy
        End If
    End Sub

    ''' <summary>
    ''' The button is stored as an integer so Click can compare it with MouseButtons.Right.
    ''' </summary>
    Private Sub PdfTre_MouseDown(sender As Object, e As MouseEventArgs) Handles PdfTre.MouseDown
        LstBtn = CInt(e.Button)
        LstPnt = e.Location
    End Sub

    ''' <summary>
    ''' Moves the selected node up one place by inserting a clone of it before its previous sibling
    ''' and removing the original. TreeNode.Clone copies the whole subtree, so a folder moves with
    ''' its pages. For example, a node at index 3 is cloned into index 2 and the original, pushed to
    ''' 4, is removed. The first node has no previous sibling and stays put.
    ''' </summary>
    Private Sub TooMup_Click(sender As Object, e As EventArgs) Handles TooMup.Click
        Dim CurNod As TreeNode = PdfTre.SelectedNode
        Dim PrvNod As TreeNode = CurNod.PrevNode

        If PrvNod IsNot Nothing Then
            Dim NewNod As TreeNode = CType(CurNod.Clone(), TreeNode)
            If CurNod.Parent Is Nothing Then
                PdfTre.Nodes.Insert(PrvNod.Index, NewNod)
            Else
                CurNod.Parent.Nodes.Insert(PrvNod.Index, NewNod)
            End If
            CurNod.Remove()
            PdfTre.SelectedNode = NewNod
        End If
    End Sub

    ''' <summary>
    ''' Moves the selected node down one place by inserting its clone after the next sibling and
    ''' then removing the original. For example, a node at index 2 with its next sibling at 3 is
    ''' cloned into index 4. Removing the original then leaves the clone at 3. The last node stays
    ''' put.
    ''' </summary>
    Private Sub TooMdn_Click(sender As Object, e As EventArgs) Handles TooMdn.Click
        Dim CurNod As TreeNode = PdfTre.SelectedNode
        Dim NxtNod As TreeNode = CurNod.NextNode

        If NxtNod IsNot Nothing Then
            Dim NewNod As TreeNode = CType(CurNod.Clone(), TreeNode)
            If CurNod.Parent Is Nothing Then
                PdfTre.Nodes.Insert(NxtNod.Index + 1, NewNod)
            Else
                CurNod.Parent.Nodes.Insert(NxtNod.Index + 1, NewNod)
            End If
            CurNod.Remove()
            PdfTre.SelectedNode = NewNod
        End If
    End Sub

    ''' <summary>
    ''' Several PDFs can be picked at once, and each goes through FileAdd, which handles duplicates.
    ''' </summary>
    Private Sub TooOpn_Click(sender As Object, e As EventArgs) Handles TooOpn.Click
        Dim DlgOpn As New OpenFileDialog With {
            .Filter = "Portable Document Files (*.pdf)|*.pdf",
            .Title = "Select Files",
            .Multiselect = True
        }

        If DlgOpn.ShowDialog = DialogResult.OK Then
            For Each FilNam As String In DlgOpn.FileNames
                FileAdd(FilNam)
            Next FilNam
        End If
    End Sub

    Private Sub TooPagClrAll_Click(sender As Object, e As EventArgs) Handles TooNon.Click
        PagesClearAll()
    End Sub

    Private Sub TooPagSrcTxt_Click(sender As Object, e As EventArgs) Handles TooPagSrcTxt.Click
        SearchText()
    End Sub

    Private Sub TooPagSelAll_Click(sender As Object, e As EventArgs) Handles TooAll.Click
        PagesSelectAll()
    End Sub

    ''' <summary>
    ''' TreeView.Sort orders nodes by their text. The zero-padded page names such as "Page 001" keep
    ''' pages in numeric order.
    ''' </summary>
    Private Sub TooSrt_Click(sender As Object, e As EventArgs) Handles TooSrt.Click
        PdfTre.Sort()
    End Sub

    Private Sub TopAssPdf_Click(sender As Object, e As EventArgs) Handles TopAssPdf.Click
        AssemblePdf()
    End Sub

    Private Sub TopAssImg_Click(sender As Object, e As EventArgs) Handles TopAssImg.Click
        AssembleImg()
    End Sub

    Private Sub TopAssTif_Click(sender As Object, e As EventArgs) Handles TopAssTif.Click
        AssembleTif()
    End Sub

    ''' <summary>
    ''' The top menu runs each action on every loaded PDF node under TopNod.
    ''' </summary>
    Private Sub TopExpDwg_Click(sender As Object, e As EventArgs) Handles TopExpDwg.Click
        For Each PdfNod As TreeNode In TopNod.Nodes
            ExportDwg(PdfNod)
        Next
    End Sub

    Private Sub TopExpImg_Click(sender As Object, e As EventArgs) Handles TopExpImg.Click
        For Each PdfNod As TreeNode In TopNod.Nodes
            ExportImg(PdfNod)
        Next
    End Sub

    Private Sub TopExtImg_Click(sender As Object, e As EventArgs) Handles TopExtImg.Click
        For Each PdfNod As TreeNode In TopNod.Nodes
            ExtractImg(PdfNod)
        Next
    End Sub

    Private Sub TopExtPag_Click(sender As Object, e As EventArgs) Handles TopExtPag.Click
        For Each PdfNod As TreeNode In TopNod.Nodes
            ExtractPag(PdfNod)
        Next
    End Sub

    Private Sub TopExtTxt_Click(sender As Object, e As EventArgs) Handles TopExtTxt.Click
        For Each PdfNod As TreeNode In TopNod.Nodes
            ExtractTxt(PdfNod)
        Next
    End Sub

    Private Sub TopPagClrAll_Click(sender As Object, e As EventArgs) Handles TopPagClrAll.Click
        PagesClearAll()
    End Sub

    Private Sub TopPagSelAll_Click(sender As Object, e As EventArgs) Handles TopPagSelAll.Click
        PagesSelectAll()
    End Sub

    ''' <summary>
    ''' Makes the format items behave as one choice: all are cleared, ImgFmt is stored and only the
    ''' matching item is checked. A code with no match leaves every item unchecked but still sets
    ''' ImgFmt.
    ''' </summary>
    Private Sub ImgCheck(UseFmt As String)
        ImgGif.Checked = False
        ImgJpg.Checked = False
        ImgPng.Checked = False
        ImgTif.Checked = False
        ImgBmp.Checked = False

        ImgFmt = UseFmt
        Select Case ImgFmt
            Case "GIF" : ImgGif.Checked = True
            Case "JPG" : ImgJpg.Checked = True
            Case "PNG" : ImgPng.Checked = True
            Case "TIF" : ImgTif.Checked = True
            Case "BMP" : ImgBmp.Checked = True
        End Select
    End Sub
    Private Sub ImgGif_Click(sender As Object, e As EventArgs) Handles ImgGif.Click
        ImgCheck("GIF")
    End Sub
    Private Sub ImgJpg_Click(sender As Object, e As EventArgs) Handles ImgJpg.Click
        ImgCheck("JPG")
    End Sub
    Private Sub ImgPng_Click(sender As Object, e As EventArgs) Handles ImgPng.Click
        ImgCheck("PNG")
    End Sub
    Private Sub ImgTif_Click(sender As Object, e As EventArgs) Handles ImgTif.Click
        ImgCheck("TIF")
    End Sub

    Private Sub ImgBmp_Click(sender As Object, e As EventArgs) Handles ImgBmp.Click
        ImgCheck("BMP")
    End Sub

    ''' <summary>
    ''' Works like ImgCheck for resolution. ImgRes is the code read as a number, so "010" gives 10
    ''' and "400" gives 400.
    ''' </summary>
    Private Sub ResCheck(UseRes As String)
        Res010.Checked = False
        Res025.Checked = False
        Res050.Checked = False
        Res075.Checked = False
        Res100.Checked = False
        Res200.Checked = False
        Res400.Checked = False

        ImgRes = CSng(UseRes)
        Select Case UseRes
            Case "010" : Res010.Checked = True
            Case "025" : Res025.Checked = True
            Case "050" : Res050.Checked = True
            Case "075" : Res075.Checked = True
            Case "100" : Res100.Checked = True
            Case "200" : Res200.Checked = True
            Case "400" : Res400.Checked = True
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
    Private Sub Res200_Click(sender As Object, e As EventArgs) Handles Res200.Click
        ResCheck("200")
    End Sub
    Private Sub Res400_Click(sender As Object, e As EventArgs) Handles Res400.Click
        ResCheck("400")
    End Sub

    ''' <summary>
    ''' Adds a PDF as a closed folder node, keyed by the file name without its extension, and keeps
    ''' the folder in Tag and the full path in the tooltip. Two files with the same name in
    ''' different folders share a key, so the second is refused with a message. The suffix test uses
    ''' the upper-case name, so ".pdf" and ".PDF" both pass. Returns True only when a node was
    ''' added.
    ''' </summary>
    Private Function FileAdd(AddNam As String) As Boolean
        ' IsInit stays set while the tree changes so AfterSelect does not try to preview a page.
        IsInit = True

        Dim RetVal As Boolean = False
        If AddNam.ToUpper.EndsWith("PDF") Then
            Dim PdfPth As String = IO.Path.GetDirectoryName(AddNam)
            Dim PdfNam As String = IO.Path.GetFileNameWithoutExtension(AddNam)

            If Not TopNod.Nodes.ContainsKey(PdfNam) Then
                Dim FilNod As TreeNode = TopNod.Nodes.Add(PdfNam, PdfNam, "FolCls", "FolCls")
                FilNod.Tag = PdfPth
                FilNod.ToolTipText = AddNam
                RetVal = True
            Else
                EchoString(ActEdt, "DS> File Named [" & PdfNam & "] Already Loaded", True)
            End If
        End If

        TopNod.ExpandAll()
        IsInit = False
        Return RetVal
    End Function
    ''' <summary>
    ''' Opens the PDF only to count its pages and adds one "PagStd" child per page named with a
    ''' three-digit number. Layout is suspended so the tree redraws once instead of after every
    ''' node.
    ''' </summary>
    Private Sub ExpandPages(PdfNod As TreeNode)
        Dim PdfNam As String = PdfNod.Name
        Dim PdfFil As String = CStr(PdfNod.Tag) & "\" & PdfNam & ".pdf"

        PdfTre.SuspendLayout()
        Using ActDoc As New O2S.Components.PDF4NET.PDFDocument(PdfFil)
            For PagNum As Int16 = 1S To CShort(ActDoc.Pages.Count)
                Dim PagNam As String = "Page " & Format(PagNum, "000")
                PdfNod.Nodes.Add(PagNam, PagNam, "PagStd", "PagStd")
            Next PagNum
        End Using
        PdfTre.ResumeLayout()
    End Sub
#End Region    'Methods(General)

End Class
