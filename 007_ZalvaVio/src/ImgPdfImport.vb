' Extracts embedded images from a PDF, lists them with thumbnails in a grid, and inserts the
' chosen image into model space. UpdateGrid fills ImgDic and WrkGrd together, keyed by the string
' in grid column 2. Accept_Click looks that key up, saves the full bitmap as a PNG beside the PDF,
' and inserts it at a picked point. OutPth is set by UpdateGrid, so Accept relies on a prior grid
' load.
Imports System.Drawing.Imaging
Imports DotNetSupp.GenDialog
Imports Bricscad.ApplicationServices
Imports Bricscad.EditorInput
Imports Teigha.DatabaseServices
Imports Teigha.Geometry

Public Class ImgPdfImport

    Private OutPth As String = ""
    Private ObjKey As String = "RasPdfImp"
    Private ImgDic As New Dictionary(Of String, Bitmap)

    Private Sub Accept_Click(sender As Object, e As EventArgs) Handles Accept.Click
        ' Exactly one row must be selected, because only the first selected row's key is read
        ' below.
        If Not WrkGrd.SelectedRows.Count = 1 Then
            MsgBox("No Record Selected", vbOKOnly + vbExclamation, Me.Text)
            Exit Sub
        End If
        ' The form is hidden so the user can pick a point in the drawing.
        SupExtEditor.FormHide(SupExtEditor.ActEdt, Me, False)

        Dim PtiOpt As New PromptPointOptions(vbCrLf & "DS> Insertion Point (Lower Left):")
        Dim PtiRes As PromptPointResult = SupExtEditor.ActEdt().GetPoint(PtiOpt)

        If PtiRes.Status <> PromptStatus.OK Then
            ' On a cancelled or failed pick the form is shown again, so another pick can be made.
            SupExtEditor.FormShow(SupExtEditor.ActEdt, Me, False)
        Else
            ' This local ObjKey hides the field of the same name that serves as the registry and
            ' help key.
            Dim ObjKey As String = WrkGrd.Item(2, WrkGrd.SelectedRows(0).Index).Value
            If ImgDic.ContainsKey(ObjKey) Then
                Dim BitImg As Bitmap = ImgDic.Item(ObjKey)
                Dim BitPth As String = IO.Path.Combine(OutPth, ObjKey & ".png")
                BitImg.Save(BitPth, ImageFormat.Png)

                ' The image height given to AddImage is the current DIMSCALE value.
                Dim ImgHgt As Double = CDbl(Application.GetSystemVariable("DIMSCALE"))

                Using Trans As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
                    Dim Spc As BlockTableRecord = SupExtDatabase.ModelSpace(SupExtDatabase.ActDbs, OpenMode.ForWrite)
                    Dim Def As RasterImageDef = SupExtDatabase.ImageLoad(SupExtDatabase.ActDbs, BitPth)
                    SupExtBlockRec.AddImage(Spc, Def, PtiRes.Value, ImgHgt)
                    Trans.Commit()
                End Using
            End If
            ' The form closes after a successful pick, even when the key is not found in ImgDic.
            Me.Close()
        End If
    End Sub

    Private Sub Cancel_Click(sender As Object, e As EventArgs) Handles Cancel.Click
        Me.Close()
    End Sub

    Private Sub MainForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        ' Both size fields are saved under the ObjKey section and restored on load, with defaults
        ' of 256 and 100.
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", ObjKey, "MinSiz", MinSiz.Text)
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", ObjKey, "PreSiz", PreSiz.Text)

    End Sub

    Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles Me.Load

        MinSiz.Text = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", ObjKey, "MinSiz", "256")
        PreSiz.Text = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", ObjKey, "PreSiz", "100")

    End Sub

    Private Sub FilNam_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles FilNam.Validating

        UpdateGrid()

    End Sub

    Private Sub FilSel_Click(sender As Object, e As EventArgs) Handles FilSel.Click

        Using Dialog As New OpenFileDialog
            Dialog.Filter = "Portable Document Files (*.pdf)|*.pdf"
            Dialog.Title = "Select Document File"

            If Not Dialog.ShowDialog() = DialogResult.OK Then Exit Sub
            FilNam.Text = Dialog.FileName
            UpdateGrid()
        End Using

    End Sub

    Private Sub ShoHlp_Click(sender As Object, e As EventArgs) Handles ShoHlp.Click

        SupExtEditor.ShowHelp(SupExtEditor.ActEdt, ObjKey)

    End Sub

    Private Sub TbrCpy_Click(sender As Object, e As EventArgs) Handles TbrCpy.Click

        DotNetSupp.GenDataGrid.SendToClipboard(WrkGrd)

    End Sub

    Private Sub TbrExl_Click(sender As Object, e As EventArgs) Handles TbrExl.Click

        DotNetSupp.GenDataGrid.SendToExcel(WrkGrd, False)

    End Sub

    Private Sub TbrPrt_Click(sender As Object, e As EventArgs) Handles TbrPrt.Click

        SupExtDataGrid.SendToBrowser(WrkGrd)

    End Sub

    Private Sub TbrTbl_Click(sender As Object, e As EventArgs) Handles TbrTbl.Click

        SupExtDataGrid.SendToTable(WrkGrd)

    End Sub

    Private Sub TbrWrd_Click(sender As Object, e As EventArgs) Handles TbrWrd.Click

        DotNetSupp.GenDataGrid.SendToWord(WrkGrd, False)

    End Sub

    Private Sub UpdateGrid()

        ' A blank or missing file name leaves the current grid and images unchanged.
        If Not (DotNetSupp.GenStrings.IsValid(FilNam.Text) AndAlso System.IO.File.Exists(FilNam.Text)) Then Exit Sub

        ' Thumbnails are collected before the rows are cleared and disposed only afterwards, so
        ' the grid never holds disposed images.
        Dim OldThu As List(Of Image) = WrkGrd.Rows.Cast(Of DataGridViewRow).Select(Function(Row) TryCast(Row.Cells(1).Value, Image)).Where(Function(Img) Img IsNot Nothing).ToList
        ' Full-size bitmaps from the previous load are released before the dictionary is refilled.
        For Each OldBmp As Bitmap In ImgDic.Values : OldBmp.Dispose() : Next
        ImgDic.Clear()
        WrkGrd.Rows.Clear()
        OldThu.ForEach(Sub(Img) Img.Dispose())

        OutPth = System.IO.Path.GetDirectoryName(FilNam.Text)
        SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Extracting Embedded Images ... ", False)

        ' The preview box is square, with both sides set by PreSiz.
        Dim ImgSiz As Size = New Size(DotNetSupp.GenStrings.ToInteger(PreSiz.Text), DotNetSupp.GenStrings.ToInteger(PreSiz.Text))

        Dim FilBas As String = System.IO.Path.GetFileNameWithoutExtension(FilNam.Text)

        Using Document As New O2S.Components.PDF4NET.PDFDocument(FilNam.Text)
            Document.SerialNumber = My.Resources.PdfVueSer
            Dim ColPag As Integer = Document.Pages.Count

            For PagCnt As Integer = 1 To ColPag

                Dim PDFPage As O2S.Components.PDF4NET.PDFFile.PDFImportedPage = Document.Pages(PagCnt - 1)
                Dim ColAll As List(Of Bitmap) = New List(Of Bitmap)(PDFPage.ExtractImages())

                For Each ImgGrp As Bitmap In ColAll
                    ' Images whose pixel area is below MinSiz are dropped. With the default of
                    ' 256, a 15x15 image (225 pixels) is skipped.
                    If (ImgGrp.Width * ImgGrp.Height) < DotNetSupp.GenStrings.ToInteger(MinSiz.Text) Then ImgGrp.Dispose() : Continue For

                    ' The larger ratio fits the thumbnail inside the preview box while keeping its
                    ' aspect. For example, 800x400 with PreSiz 100 gives Scale 8 and a 100x50
                    ' thumbnail. Images smaller than the box get a Scale below 1 and are enlarged.
                    Dim Scale = Math.Max(CDbl(ImgGrp.Width) / CDbl(ImgSiz.Width), CDbl(ImgGrp.Height) / CDbl(ImgSiz.Height))
                    Dim ThuWid As Integer = ImgGrp.Width / Scale
                    Dim ThuHgt As Integer = ImgGrp.Height / Scale

                    Dim ImgThu As Bitmap = ImgGrp.GetThumbnailImage(ThuWid, ThuHgt, Nothing, Nothing)

                    Dim ImgInf As String = ImgGrp.Width & "w" & vbCrLf & ImgGrp.Height & "h"
                    ' The key joins file name, page and image tag, with slashes stripped so it can
                    ' serve as a file name. A repeated key gets a numeric suffix.
                    Dim ImgKey As String = FilBas & "-" & PagCnt & "-" & ImgGrp.Tag.ToString.Replace("\", "").Replace("/", "")
                    Dim KeyBas As String = ImgKey
                    Dim DupCnt As Integer = 1
                    ' If "plan-2-Im1" is already taken, the loop tries "plan-2-Im1-2", then "-3",
                    ' and so on until a key is free.
                    Do While ImgDic.ContainsKey(ImgKey)
                        DupCnt += 1
                        ImgKey = KeyBas & "-" & DupCnt
                    Loop

                    ' The column order matters: column 2 holds the key that Accept_Click reads
                    ' back.
                    WrkGrd.Rows.Add(PagCnt, ImgThu, ImgKey, ImgInf)
                    ' The dictionary keeps the full bitmap until the next reload, and Accept saves
                    ' it from here.
                    ImgDic.Add(ImgKey, ImgGrp)

                Next ImgGrp
            Next PagCnt
        End Using

        WrkGrd.AutoResizeColumns()
        WrkGrd.AutoResizeRows()

        WrkGrd.Columns.Item(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        ' Clearing the current cell leaves no row preselected, so Accept needs an explicit choice.
        WrkGrd.CurrentCell = Nothing
        SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Extracting Embedded Images ... Done.", True)

    End Sub

End Class
