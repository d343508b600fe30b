' Loads a multi-page TIFF, lists each page with its pixel size, previews one selected page, and
' inserts the selected pages into the current drawing as PNG images. FaxFil holds the loaded path,
' and every handler reopens the bitmap from it, so a file must be loaded before previewing or
' inserting. IsInit suppresses the preview while all pages are being selected after a load.
' Inserted pages start at a picked or typed point, are scaled, and are laid out across or
' downward.
Imports System.Collections.Generic
Imports System.Drawing
Imports System.Linq
Imports System.Windows.Forms

Public Class ImgFax
    '
    Dim FaxFil As String                    'The currently displayed fax file
    Dim IsInit As Boolean                   'Initializing list box
    '
    Private ObjKey As String = "ImgFaxIns"
    '
    Private Sub FilLod_Click(sender As System.Object, e As System.EventArgs) Handles FilLod.Click
        Dim FilDlg As New OpenFileDialog                                'Open a file dialog
        With FilDlg
            .Filter = "Tagged Image File (*.tif)|*.tif"                 'Filter for tiff files
            .Title = "Select Image File"                              'Give it a title
        End With
        If FilDlg.ShowDialog() = Windows.Forms.DialogResult.OK Then     'Load the selected file
            PagLst.Items.Clear()
            FaxFil = FilDlg.FileName
            ImgFrm.Text = "Images [" & FaxFil & "]"
            Using FaxBit As New Bitmap(FaxFil)
                ' Pages are counted and selected along the first frame dimension the bitmap
                ' reports.
                Dim FaxDim As New System.Drawing.Imaging.FrameDimension(FaxBit.FrameDimensionsList(0))
                Dim FaxPgs As Integer = FaxBit.GetFrameCount(FaxDim)
                PagFrm.Text = "(" & FaxPgs & ") Pages"
                For FaxItr As Integer = 0 To FaxPgs - 1
                    FaxBit.SelectActiveFrame(FaxDim, FaxItr)
                    ' Each entry starts with a two-digit page number that
                    ' PagLst_SelectedIndexChanged parses back, e.g. page 3 at 1728x2200 becomes
                    ' "03: 1728 x 2200".
                    PagLst.Items.Add(Format(FaxItr + 1, "00") & ": " & FaxBit.Width.ToString & " x " & FaxBit.Height.ToString)
                Next FaxItr
            End Using
            ' Selecting the first item while IsInit is False previews page 1; the later selection
            ' changes from SelectAll are then ignored.
            PagLst.SelectedIndex = 0
            IsInit = True
            DotNetSupp.GenForms.SelectAll(PagLst)
            IsInit = False
        End If
    End Sub
    '
    Private Sub Help_Click(sender As System.Object, e As System.EventArgs) Handles Help.Click
        SupExtEditor.ShowHelp(SupExtEditor.ActEdt(), ObjKey)
    End Sub
    '
    Private Sub ImgFax_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Image.FromFile keeps the temporary PNG locked until the image is disposed.
        If PreImg.Image IsNot Nothing Then
            PreImg.Image.Dispose()
            PreImg.Image = Nothing
        End If
    End Sub
    Private Sub InsPik_Click(sender As System.Object, e As System.EventArgs) Handles InsPik.Click
        Dim InsPnt As GenTypeDef.PointXYZ           'A variable to store the picked point
        ' The dialog is hidden so the point can be picked in the drawing, and it is shown again
        ' whether or not the pick succeeds; a cancelled pick leaves the text boxes unchanged.
        Me.Hide()                                   'Hide this dialog
        If AcdApp.PmtGetPoint("DS> Pick Initial Point (Upper Left Corner): ", Nothing, InsPnt, False, False) = True Then
            InsHor.Text = InsPnt.X.ToString.Trim
            InsVer.Text = InsPnt.Y.ToString.Trim
        End If
        Me.Show()                                   'Show this dialog
    End Sub
    '
    Private Sub InsSelected_Click(sender As System.Object, e As System.EventArgs) Handles InsSelected.Click
        If PagLst.Items.Count > 0 Then
            Dim FaxItr As Short                                                             'Pagelist loop iterator
            Me.Cursor = Cursors.WaitCursor                                                  'Set wait cursor
            ' Pages are saved next to the source file as base-NN.png, so page 2 of scan.tif
            ' becomes scan-02.png.
            Dim ImgFil As String = IO.Path.Combine(IO.Path.GetDirectoryName(FaxFil), _
            IO.Path.GetFileNameWithoutExtension(FaxFil))
            ' The progress total counts every list item, and the bar is bumped for each one,
            ' selected or not.
            SupExtEditor.ProgressInit(SupExtEditor.ActEdt(), "Processing", PagLst.Items.Count)
            Try
            Using FaxBit As New Bitmap(FaxFil)
                Dim ImgVal As New GenTypeDef.DsImageX
                ImgVal.InsPnt.X = CDbl(InsHor.Text)
                ImgVal.InsPnt.Y = CDbl(InsVer.Text)
                Dim FaxDim As New System.Drawing.Imaging.FrameDimension(FaxBit.FrameDimensionsList(0))
                For FaxItr = 0 To PagLst.Items.Count - 1
                    If PagLst.GetSelected(FaxItr) = True Then                                       'If this page is selected
                        Dim BmpFil As String = ImgFil & "-" & Format(FaxItr + 1, "00") & ".png"     'The temporary file name
                        FaxBit.SelectActiveFrame(FaxDim, FaxItr)                                    'Select the active frame
                        FaxBit.Save(BmpFil, System.Drawing.Imaging.ImageFormat.Png)                 'Save the temp file
                        ImgVal.ImgFil = BmpFil
                        ' Size in drawing units is pixels times the scale text, e.g. 1728 pixels
                        ' at 0.01 gives 17.28.
                        ImgVal.Width = FaxBit.Width * CDbl(InsScl.Text)
                        ImgVal.Height = FaxBit.Height * CDbl(InsScl.Text)
                        ' Only a non-negative result advances the insertion point; a failed add
                        ' leaves the point where it is, so the next page takes the same spot.
                        If GenOther.ImageAddX("Current", ImgVal) > -1 Then                          'Add this image to the drawing
                            If ArrAcr.Checked = True Then
                                ImgVal.InsPnt.X += ImgVal.Width
                            Else
                                ImgVal.InsPnt.Y -= ImgVal.Height
                            End If
                        End If
                    End If
                    SupExtEditor.ProgressBump(SupExtEditor.ActEdt())                                'Bump the progress bar
                Next FaxItr
            End Using
            Finally
            ' Runs even when CDbl rejects a text box or a save fails, so the progress bar and
            ' cursor are always reset.
            SupExtEditor.ProgressStop(SupExtEditor.ActEdt())                                        'Turn off the progress bar
            Me.Cursor = Cursors.Default
            End Try
            ' Reached only when the loop finishes without an exception.
            SupExtEditor.EchoString(SupExtEditor.ActEdt(), "DS> Fax pages inserted, zoom extents may be necessary.", True)
        End If
    End Sub
    '
    Private Sub PagLst_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles PagLst.SelectedIndexChanged
        '
        'Show the selected image in the [Preview] window
        '
        If IsInit = False AndAlso PagLst.SelectedItems.Count = 1 Then
            Using FaxBit As New Bitmap(FaxFil)
                ' Page index comes from the two-digit prefix of the entry text, e.g. "03: ..."
                ' gives index 2.
                Dim ActPag As Short = CInt(Mid(PagLst.Text, 1, 2)) - 1
                Dim FaxDim As New System.Drawing.Imaging.FrameDimension(FaxBit.FrameDimensionsList(0))
                ' Every preview reuses one fixed temporary file and overwrites it.
                Dim BmpFil As String = System.IO.Path.GetTempPath & "tempfile.png"
                ' The old preview must be disposed first, because otherwise its lock on the
                ' temporary file would block the Save below.
                If PreImg.Image IsNot Nothing Then
                    PreImg.Image.Dispose()
                    PreImg.Image = Nothing
                End If
                FaxBit.SelectActiveFrame(FaxDim, ActPag)            'Select the active page 
                FaxBit.Save(BmpFil, System.Drawing.Imaging.ImageFormat.Png)
                PreImg.Image = Image.FromFile(BmpFil)
            End Using
        End If
    End Sub
    '
End Class
