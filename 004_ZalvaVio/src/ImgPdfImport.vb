' Lists the images embedded in a chosen PDF in a grid with thumbnails, then places the selected
' image in the AutoCAD drawing as a raster image. UpdateGrid fills the grid and ImgDic together,
' with each row's name in column 2 serving as the dictionary key. Accept_Click looks up that key,
' writes the full-size bitmap as a PNG into OutPth, and attaches it to model space. MinSiz and
' PreSiz are restored from the registry on load and saved back on closing.
Imports System.ComponentModel

Imports form = System.Windows.Forms
Imports draw = System.Drawing
Imports imaging = System.Drawing.Imaging

Imports O2S.Components.PDF4NET
Imports O2S.Components.PDF4NET.PDFFile

Imports ac = Autodesk.AutoCAD.ApplicationServices.Application
Imports acEd = Autodesk.AutoCAD.EditorInput
Imports acDb = Autodesk.AutoCAD.DatabaseServices
Imports dn = DotNetSupp

Public Class ImgPdfImport
	''' <summary>
	''' Set by UpdateGrid to the PDF's folder. Accept_Click only writes a file after finding a key
	''' in ImgDic, and ImgDic is only filled by UpdateGrid, so this path is set by then.
	''' </summary>
	Private OutPth As String = ""
	Private ObjKey As String = "RasPdfImp"
	''' <summary>
	''' Holds the full-size extracted bitmaps. UpdateGrid disposes all of them before refilling.
	''' </summary>
	Private ImgDic As New Dictionary(Of String, draw.Bitmap)

	'***********************************************************************

	Private Sub Accept_Click(ByVal sender As System.Object, ByVal e As _
			System.EventArgs) Handles Accept.Click
		Dim imgPtr As acEd.PromptPointResult
		Dim imgPrm As acEd.PromptPointOptions
		Dim imgNam As String
		Dim imgFil As String
		Dim imgScl As Double

		' Exactly one selected row is required, but the image name is read from the row of the
		' current cell.
		If WrkGrd.SelectedRows.Count = 1 Then
			' The form is hidden so the user can pick a point in the drawing. If the pick does not
			' return OK, the form is shown again. If it does, the form closes even when the name
			' is not in ImgDic.
			FormHide(ActEdt(), Me, False)
			imgPrm = New acEd.PromptPointOptions(vbCrLf & "DS> Insertion " & _
				"Point (Lower Left):")
			imgPtr = ActEdt.GetPoint(imgPrm)
			If imgPtr.Status = acEd.PromptStatus.OK Then
				imgNam = CType(WrkGrd.Item(2, WrkGrd.CurrentCell.RowIndex).Value, String)
				If ImgDic.ContainsKey(imgNam) Then
					imgFil = OutPth & "\" & imgNam & ".png"
					ImgDic.Item(imgNam).Save(imgFil, imaging.ImageFormat.Png)
					' The current DIMSCALE value is passed to AddImage as the scale.
					imgScl = CType(ac.GetSystemVariable("DIMSCALE"), Double)
					' Without Commit, disposing the transaction discards the added image and
					' definition.
					Using acTrn As acDb.Transaction = ActDbs.TransactionManager.StartTransaction
						Dim acRcd As acDb.BlockTableRecord = ModelSpace(ActDbs, _
							acDb.OpenMode.ForWrite)
						Dim imgDef As acDb.RasterImageDef = ImageLoad(ActDbs, imgFil)
						Dim imgRef As acDb.RasterImage = AddImage(acRcd, imgDef, _
							imgPtr.Value, imgScl)
						acTrn.Commit()
					End Using
				End If
				Me.Close()
			Else
				FormShow(ActEdt(), Me, False)
			End If
		Else
			MsgBox("No Record Selected", MsgBoxStyle.Exclamation, Me.Text)
		End If
	End Sub

	'***********************************************************************

	Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As _
			System.EventArgs) Handles Cancel.Click
		Me.Close()
	End Sub

	'***********************************************************************

	Private Sub MainForm_FormClosing(ByVal sender As Object, ByVal e As _
			System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		dn.GenRegistry.RegPutValue("ZalvaVio", ObjKey, "MinSiz", MinSiz.Text)
		dn.GenRegistry.RegPutValue("ZalvaVio", ObjKey, "PreSiz", PreSiz.Text)
	End Sub

	'***********************************************************************

	Private Sub MainForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) _
			Handles MyBase.Load
		' Defaults are 256 for the minimum pixel area and 100 for the preview box size.
		MinSiz.Text = CType(dn.GenRegistry.RegGetValue("ZalvaVio", _
			ObjKey, "MinSiz", "256"), String)
		PreSiz.Text = CType(dn.GenRegistry.RegGetValue("ZalvaVio", _
			ObjKey, "PreSiz", "100"), String)
	End Sub

	'***********************************************************************

	Private Sub FilNam_Validating(ByVal sender As Object, ByVal e As _
			System.ComponentModel.CancelEventArgs) Handles FilNam.Validating
		' Runs on every validation, even if the path is unchanged, so the grid and ImgDic are
		' rebuilt each time.
		UpdateGrid()
	End Sub

	'***********************************************************************

	Private Sub FilSel_Click(ByVal sender As System.Object, ByVal e As _
			System.EventArgs) Handles FilSel.Click
		Using OpnDlg As New form.OpenFileDialog
			OpnDlg.Filter = "Portable Document Files (*.pdf)|*.pdf"
			OpnDlg.Title = "Select Document File"
			If OpnDlg.ShowDialog = form.DialogResult.OK Then
				Me.FilNam.Text = OpnDlg.FileName
				UpdateGrid()
			End If
		End Using
	End Sub

	'***********************************************************************

	Private Sub ShoHlp_Click(ByVal sender As System.Object, ByVal e As _
			System.EventArgs) Handles ShoHlp.Click
		ShowHelp(ActEdt, Me.ObjKey)
	End Sub

	'***********************************************************************

	Private Sub TbrCpy_Click(ByVal sender As System.Object, ByVal e As _
			System.EventArgs) Handles TbrCpy.Click
		dn.GenDataGrid.SendToClipboard(WrkGrd)
	End Sub

	'***********************************************************************

	Private Sub TbrExl_Click(ByVal sender As System.Object, ByVal e As _
			System.EventArgs) Handles TbrExl.Click
		dn.GenDataGrid.SendToExcel(WrkGrd, False)
	End Sub

	'***********************************************************************

	Private Sub TbrPrt_Click(ByVal sender As System.Object, ByVal e As _
			System.EventArgs) Handles TbrPrt.Click
		SendToBrowser(WrkGrd)
	End Sub

	'***********************************************************************

	Private Sub TbrTbl_Click(ByVal sender As System.Object, ByVal e As _
			System.EventArgs) Handles TbrTbl.Click
		SendToTable(WrkGrd)
	End Sub

	'***********************************************************************

	Private Sub TbrWrd_Click(ByVal sender As System.Object, ByVal e As _
			System.EventArgs) Handles TbrWrd.Click
		dn.GenDataGrid.SendToWord(WrkGrd, False)
	End Sub

	'***********************************************************************

	Private Sub UpdateGrid()
		Dim pdfFil As String
		Dim imgSiz As draw.Size
		Dim pagImg As List(Of draw.Bitmap)
		Dim pagNum As Integer
		Dim pagPdf As PDFFile.PDFImportedPage
		Dim imgName As String
		Dim imgRec As Integer
		Dim imgThb As draw.Bitmap
		Dim sizTxt As String

		If dn.GenStrings.IsValid(FilNam.Text) Then  'checks if valid not empty
			If IO.File.Exists(FilNam.Text) Then
				' Thumbnails are collected before Rows.Clear drops the references. They are
				' disposed only after the rows are gone, so the grid never holds a disposed image.
				Dim oldThb As New List(Of draw.Image)
				For Each oldRow As form.DataGridViewRow In WrkGrd.Rows
					If TypeOf oldRow.Cells(1).Value Is draw.Image Then
						oldThb.Add(CType(oldRow.Cells(1).Value, draw.Image))
					End If
				Next
				For Each oldBmp As draw.Bitmap In ImgDic.Values
					oldBmp.Dispose()
				Next
				ImgDic.Clear()
				WrkGrd.Rows.Clear()
				For Each oldImg As draw.Image In oldThb
					oldImg.Dispose()
				Next
				OutPth = IO.Path.GetDirectoryName(Me.FilNam.Text)
				EchoString(ActEdt, "DS> Extracting Embedded Images ... ", False)
				' The preview box is square, PreSiz by PreSiz.
				imgSiz = New draw.Size(dn.GenStrings.ToInteger(Me.PreSiz.Text), _
					dn.GenStrings.ToInteger(Me.PreSiz.Text))
				pdfFil = IO.Path.GetFileNameWithoutExtension(FilNam.Text)
				Using pdfDoc As New PDFDocument(FilNam.Text)  'new document
					pdfDoc.SerialNumber = My.Resources.PdfVueSer
					' Pages are numbered from 1 for display and naming, while the collection index
					' is pagNum - 1.
					For pagNum = 1 To pdfDoc.Pages.Count  'steps through pages
						pagPdf = CType(pdfDoc.Pages(pagNum - 1), PDFFile.PDFImportedPage)
						pagImg = New List(Of draw.Bitmap)(pagPdf.ExtractImages)  'get embedded images
						For Each imgSrc As draw.Bitmap In pagImg  'step thru images on page
							' MinSiz is a pixel-area threshold. With 256, a 16x16 image is kept,
							' while a 15x17 image (255) is disposed.
							If imgSrc.Width * imgSrc.Height >= dn.GenStrings.ToInteger(Me.MinSiz.Text) Then
								' The image is scaled to fit the box by its larger ratio. For
								' example, 1000x500 in a 100 box gives max(10, 5) = 10, so the
								' thumbnail is 100x50. Small images are enlarged: 50x20 gives 0.5,
								' so the thumbnail is 100x40.
								Dim fctImg = Math.Max(imgSrc.Width / imgSiz.Width, _
									imgSrc.Height / imgSiz.Height)
								Dim imgWid As Integer = imgSrc.Width / fctImg
								Dim imgHgt As Integer = imgSrc.Height / fctImg
								imgThb = imgSrc.GetThumbnailImage(imgWid, imgHgt, Nothing, IntPtr.Zero)
								sizTxt = imgSrc.Width & "w" & vbCrLf & imgSrc.Height & "h"
								' Slashes are removed so the name can serve as a file name in
								' Accept_Click. If two images produce the same name, ImgDic.Add
								' throws after the row has already been added.
								imgName = pdfFil & "-" & pagNum & "-" & _
									imgSrc.Tag.ToString.Replace("\", "").Replace("/", "")
								imgRec = WrkGrd.Rows.Add(pagNum, imgThb, imgName, sizTxt)
								ImgDic.Add(imgName, imgSrc)
							Else
								imgSrc.Dispose()
							End If
						Next
					Next
				End Using
				WrkGrd.AutoResizeColumns()
				WrkGrd.AutoResizeRows()
				WrkGrd.Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
				' Clearing the current cell leaves no row current after loading.
				WrkGrd.CurrentCell = Nothing
				EchoString(ActEdt, "DS> Extracting Embedded Images ... Done.", True)
			End If
		End If
	End Sub

End Class
