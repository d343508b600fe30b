' Lets a user open a multi-page TIFF, list its pages, preview one page and place the chosen pages
' as images in a drawing. Loading the file fills the page list with one "NN: width x height" entry
' per frame and stores the path in FaxFil. The preview and insert handlers later reopen that path
' as a fresh Bitmap each time, and every handler disposes its Bitmap in a Finally block. The
' insert point is typed in or picked, and each selected page is saved as a PNG beside the TIFF
' before it is added.
Imports System.Drawing.Imaging
Imports System.IO
Imports DotNetSupp

Public Class ImgFax
    Private FaxFil As String
    Private IsInit As Boolean
    ''' <summary>
    ''' Passed to ShowHelp by the Help button.
    ''' </summary>
    Private ObjKey As String = "ImgFaxIns"
    Private FrmTxt As String

    Private Sub FilLod_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles FilLod.Click
        Dim bitMAP As Bitmap
        Dim frameDimensions As FrameDimension
        Dim frameNum As Integer
        Dim frms As Integer
        Dim funcResult As Boolean                       ' Not used...keeps compiler quiet, unfortunately
        Dim NewOpn As OpenFileDialog = New OpenFileDialog()
        NewOpn.Filter = "Tagged Image File (*.tif)|*.tif"
        NewOpn.Title = "Select Image File"
        If NewOpn.ShowDialog() = Windows.Forms.DialogResult.OK Then
            PagLst.Items.Clear()
            FaxFil = NewOpn.FileName
            ' The caption is captured only once, so a second load replaces the bracketed file name
            ' instead of stacking another one.
            If FrmTxt Is Nothing Then FrmTxt = ImgFrm.Text
            ImgFrm.Text = FrmTxt & " [" & FaxFil & "]"
            bitMAP = New Bitmap(FaxFil)
            Try
                ' Frames are counted along the first dimension the image reports, and each frame
                ' becomes one page entry.
                frameDimensions = New FrameDimension(bitMAP.FrameDimensionsList(0))
                frms = bitMAP.GetFrameCount(frameDimensions)
                PagFrm.Text = "(" & frms & ") Pages"
                For frameNum = 0 To frms - 1
                    bitMAP.SelectActiveFrame(frameDimensions, frameNum)
                    ' PagLst_SelectedIndexChanged parses the two-digit prefix back into a frame
                    ' index, so "03: 1728 x 2200" selects frame 2.
                    PagLst.Items.Add(
                        Format(frameNum + 1, "00") & ": " &
                        bitMAP.Width.ToString & " x " & bitMAP.Height.ToString
                        )
                Next
            Finally
                If bitMAP IsNot Nothing Then bitMAP.Dispose()
            End Try
            PagLst.SelectedIndex = 0
            ' IsInit is raised around the select-all so the SelectedIndexChanged events it fires
            ' skip the preview rendering.
            IsInit = True
            funcResult = SelectAll(PagLst)
            IsInit = False
        End If
    End Sub
    Private Sub Help_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Help.Click
        ShowHelp(ActEdt, ObjKey)
    End Sub
    Private Sub ImgFax_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Releases the preview image, which Image.FromFile keeps tied to the temp PNG.
        If PreImg.Image IsNot Nothing Then
            PreImg.Image.Dispose()
            PreImg.Image = Nothing
        End If
    End Sub
    Private Sub InsPik_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InsPik.Click
        Dim First As Boolean
        Dim Last As PointXYZ
        Dim NewPnt As PointXYZ
        Me.Hide()
        ' The form stays hidden while the point is picked. Only a successful pick overwrites the
        ' insert fields.
        First = PmtGetPoint("DS> Pick Initial Point (Upper Left Corner): ", Last, NewPnt, False, False)
        If First Then
            InsHor.Text = NewPnt.X.ToString.Trim
            InsVer.Text = NewPnt.Y.ToString.Trim
        End If
        Me.Show()
    End Sub
    Private Sub InsSelected_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InsSelected.Click
        If PagLst.Items.Count > 0 Then
            Dim bitMAP As Bitmap
            Dim frameDimensions As FrameDimension
            Dim FilNam0 As String
            Dim LclImg As DsImageX
            Dim LayNam As String
            Dim itm As Short
            Dim iad As Long
            Me.Cursor = Cursors.WaitCursor
            ' Output files share the TIFF's folder and base name, so page 3 of scan.tif becomes
            ' scan-03.png.
            FilNam0 = Path.GetDirectoryName(FaxFil) & "\" & Path.GetFileNameWithoutExtension(FaxFil)
            ProgressInit(ActEdt, "Processing", PagLst.Items.Count)
            bitMAP = New Bitmap(FaxFil)
            Try
                ' One DsImageX is reused for every page, so its InsPnt carries over from page to
                ' page and advances after each successful add.
                LclImg = New DsImageX
                LclImg.InsPnt.X = CDbl(InsHor.Text)
                LclImg.InsPnt.Y = CDbl(InsVer.Text)
                frameDimensions = New FrameDimension(bitMAP.FrameDimensionsList(0))
                For itm = 0 To PagLst.Items.Count - 1
                    If PagLst.GetSelected(itm) Then
                        LayNam = FilNam0 & "-" & Format(itm + 1, "00") & ".png"
                        bitMAP.SelectActiveFrame(frameDimensions, itm)
                        bitMAP.Save(LayNam, Imaging.ImageFormat.Png)
                        LclImg.ImgFil = LayNam
                        ' Size is the pixel count times the scale field; for example, 1728 pixels
                        ' at scale 0.01 gives a width of 17.28.
                        LclImg.Width = bitMAP.Width * CDbl(InsScl.Text)
                        LclImg.Height = bitMAP.Height * CDbl(InsScl.Text)
                        iad = ImageAddX("Current", LclImg)
                        ' The next page shifts only when the add succeeds. It moves right by one
                        ' width when ArrAcr is checked, otherwise down by one height, which lays
                        ' the pages out in a row or a column.
                        If iad > -1 Then
                            If ArrAcr.Checked Then
                                LclImg.InsPnt.X += LclImg.Width
                            Else
                                LclImg.InsPnt.Y -= LclImg.Height
                            End If
                        End If
                    End If
                    ' The progress bar is bumped for every list item, selected or not, which
                    ' matches the count given to ProgressInit.
                    ProgressBump(ActEdt)
                Next
            Finally
                If bitMAP IsNot Nothing Then bitMAP.Dispose()
            ProgressStop(ActEdt)
            Me.Cursor = Cursors.Default
            End Try
            EchoString(ActEdt, "DS> Fax pages inserted, zoom extents may be necessary.", True)
        End If
    End Sub
    Private Sub PagLst_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PagLst.SelectedIndexChanged
        Dim bitMAP As Bitmap
        Dim frameDimensions As FrameDimension
        Dim imgNam As String
        Dim pagNum As Short
        ' Skips during the load's select-all and whenever zero or several pages are selected.
        If IsInit OrElse PagLst.SelectedItems.Count <> 1 Then Exit Sub
        pagNum = CInt(Mid(PagLst.Text, 1, 2)) - 1
        bitMAP = New Bitmap(FaxFil)
        Try
            frameDimensions = New FrameDimension(bitMAP.FrameDimensionsList(0))
            imgNam = System.IO.Path.GetTempPath & "tempfile.png"
            ' The old preview is disposed first because Image.FromFile keeps its file open, which
            ' would block the save below from overwriting the same temp file.
            If PreImg.Image IsNot Nothing Then
                PreImg.Image.Dispose()
                PreImg.Image = Nothing
            End If
            bitMAP.SelectActiveFrame(frameDimensions, pagNum)
            bitMAP.Save(imgNam, Imaging.ImageFormat.Png)
            PreImg.Image = Image.FromFile(imgNam)
        Finally
            If bitMAP IsNot Nothing Then bitMAP.Dispose()
        End Try
    End Sub

End Class
