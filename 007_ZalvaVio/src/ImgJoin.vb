' Builds one composite image by tiling picture files laid out in a grid, where each cell holds a
' file path. Each row takes the height of its tallest image and each column the width of its
' widest, and every image is drawn at those offsets on a white canvas. The grid is filled through
' the row and column buttons, a per-cell file picker, or a multi-select picker that appends one
' row per file. ResGen_Click renders the composite into TmpBmp and shows it in the preview, then
' the rotate and save handlers work on that same bitmap, and closing the form disposes it.
Imports System.Drawing
Imports System.Windows.Forms
Imports DotNetSupp

Public Class ImgJoin

    ''' <summary>
    ''' Holds the last composite and is the same object assigned to PreImg.Image, so in-place
    ''' changes to it show in the preview.
    ''' </summary>
    Private TmpBmp As Bitmap
    Private ObjKey As String = "ImgJoiMul"

    Private Sub CelSel_Click(sender As Object, e As EventArgs) Handles CelSel.Click
        Using Ofd As New OpenFileDialog
            Ofd.Filter = GenImage.ImageFilters
            Ofd.Title = "Select Image File"
            If Ofd.ShowDialog = Windows.Forms.DialogResult.OK AndAlso PrcGrd.CurrentCell IsNot Nothing Then
                ' Writes into the selected cell, so nothing is written when the grid has no current cell.
                PrcGrd(PrcGrd.CurrentCell.ColumnIndex, PrcGrd.CurrentCell.RowIndex).Value = Ofd.FileName
                PrcGrd.EndEdit()
            End If
        End Using
    End Sub

    Private Sub ColAdd_Click(sender As Object, e As EventArgs) Handles ColAdd.Click
        GenDataGrid.ColumnAdd(PrcGrd)
    End Sub

    Private Sub ColDel_Click(sender As Object, e As EventArgs) Handles ColDel.Click
        GenDataGrid.ColumnDelete(PrcGrd)
    End Sub

    Private Sub Help_Click(sender As Object, e As EventArgs) Handles Help.Click
        SupExtEditor.ShowHelp(SupExtEditor.ActEdt, ObjKey)
    End Sub

    Private Sub MainForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If TmpBmp IsNot Nothing Then
            TmpBmp.Dispose()
            TmpBmp = Nothing
        End If
    End Sub

    Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles Me.Load
        If SupExtEditor.DarkTheme(SupExtEditor.ActEdt) Then GenForms.SetDark(Me, AppSupport.AppUseBlu)
    End Sub

    Private Sub ResGen_Click(sender As Object, e As EventArgs) Handles ResGen.Click
        ' Sizes start at zero, so a row or column whose cells name no existing file adds nothing
        ' to the canvas. For example, one row holding images of 100x50 and 80x70 gives a row
        ' height of 70 and a canvas width of 180.
        Dim RowHgt(PrcGrd.RowCount - 1) As Integer
        Dim ColWdt(PrcGrd.ColumnCount - 1) As Integer
        Dim SrcBmp(PrcGrd.RowCount - 1, PrcGrd.ColumnCount - 1) As Bitmap
        Dim TgtHgt As Integer
        Dim TgtWdt As Integer

        For R As Int16 = 0 To PrcGrd.RowCount - 1
            For C As Int16 = 0 To PrcGrd.ColumnCount - 1
                Dim TmpFle As String = System.Convert.ToString(PrcGrd(C, R).Value)
                ' Cells whose text is not an existing file leave their slot as Nothing and are
                ' skipped when drawing.
                If IO.File.Exists(TmpFle) Then
                    SrcBmp(R, C) = Bitmap.FromFile(TmpFle)
                    If SrcBmp(R, C).Height > RowHgt(R) Then RowHgt(R) = SrcBmp(R, C).Height
                    If SrcBmp(R, C).Width > ColWdt(C) Then ColWdt(C) = SrcBmp(R, C).Width
                End If
            Next
        Next
        For R As Int16 = 0 To PrcGrd.RowCount - 1
            TgtHgt += RowHgt(R)
        Next
        For C As Int16 = 0 To PrcGrd.ColumnCount - 1
            TgtWdt += ColWdt(C)
        Next
        ' With no image loaded, the canvas would have a zero dimension, which the Bitmap
        ' constructor rejects.
        If TgtWdt = 0 OrElse TgtHgt = 0 Then Exit Sub
        TmpBmp = New Bitmap(TgtWdt, TgtHgt)
        Using TmpGrp As Graphics = Graphics.FromImage(TmpBmp)
            TmpGrp.Clear(Color.White)
            Dim Tp As Integer = 0
            ' Progress counts one step per row, bumped once each time a row finishes.
            SupExtEditor.ProgressInit(SupExtEditor.ActEdt, "Processing: ", PrcGrd.RowCount)
            For R As Int16 = 0 To PrcGrd.RowCount - 1
                Dim Lf As Integer = 0
                For C As Int16 = 0 To PrcGrd.ColumnCount - 1
                    If SrcBmp(R, C) IsNot Nothing Then
                        ' Lf is the sum of the widths of the columns before this one. A smaller
                        ' image sits at its cell's top-left corner and leaves white space to its
                        ' right and below.
                        TmpGrp.DrawImage(SrcBmp(R, C), New Point(Lf, Tp))
                        ' Disposing each source after it is drawn releases the file that FromFile
                        ' keeps open.
                        SrcBmp(R, C).Dispose()
                    End If
                    Lf += ColWdt(C)
                Next
                Tp += RowHgt(R)
                SupExtEditor.ProgressBump(SupExtEditor.ActEdt)
            Next
            SupExtEditor.ProgressStop(SupExtEditor.ActEdt)
        End Using
        ' The old preview image is the previous composite, so disposing it here frees the earlier
        ' TmpBmp before the new one takes its place.
        If PreImg.Image IsNot Nothing Then
            PreImg.Image.Dispose()
            PreImg.Image = Nothing
        End If
        PreImg.Image = TmpBmp
    End Sub

    Private Sub ResSav_Click(sender As Object, e As EventArgs) Handles ResSav.Click
        If TmpBmp Is Nothing Then Exit Sub
        Using Sfd As New SaveFileDialog
        Sfd.Filter = GenImage.ImageFilters
        Sfd.Title = "Create Image File"
        If Sfd.ShowDialog = Windows.Forms.DialogResult.OK Then
            GenSystem.DoEvents()
            Dim TmpNme As String = Sfd.FileName
            ' The format comes from the last three characters of the name, so "out.png" gives
            ' "png".
            TmpBmp.Save(TmpNme, GenImage.FormatByExt(TmpNme.Substring(TmpNme.Length - 3)))
        End If
        End Using
    End Sub

    Private Sub RotImg_Click(sender As Object, e As EventArgs) Handles RotImg.Click
        If TmpBmp Is Nothing Then Exit Sub
        Cursor = Cursors.WaitCursor
        ' Rotates the shared bitmap in place, so the refreshed preview and any later save both use
        ' the rotated result.
        TmpBmp.RotateFlip(RotateFlipType.Rotate90FlipNone)
        PreImg.Refresh()
        Cursor = Cursors.Default
        GenSystem.DoEvents()
    End Sub

    Private Sub RowAdd_Click(sender As Object, e As EventArgs) Handles RowAdd.Click
        GenDataGrid.RowAdd(PrcGrd)
    End Sub

    Private Sub RowDel_Click(sender As Object, e As EventArgs) Handles RowDel.Click
        GenDataGrid.RowDelete(PrcGrd)
    End Sub

    Private Sub RowUpp_Click(sender As Object, e As EventArgs) Handles RowUpp.Click
        GenDataGrid.MoveRowsUp(PrcGrd)
    End Sub

    Private Sub RowDnn_Click(sender As Object, e As EventArgs) Handles RowDnn.Click
        GenDataGrid.MoveRowsDown(PrcGrd)
    End Sub

    Private Sub TilAdd_Click(sender As Object, e As EventArgs) Handles TilAdd.Click
        Using Ofd As New OpenFileDialog
        Ofd.Filter = GenImage.ImageFilters
        Ofd.Title = "Select Image Files"
        Ofd.Multiselect = True
        If Ofd.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' Makes sure column 0 exists before file paths are written into it.
            If PrcGrd.ColumnCount = 0 Then PrcGrd.Columns.Add("_C01", "C01")
            For Each TmpNam As String In Ofd.FileNames
                PrcGrd.Rows.Add()
                ' Each chosen file gets its own new row with its path in the first column, and any
                ' other columns stay empty.
                PrcGrd(0, PrcGrd.RowCount - 1).Value = TmpNam
            Next
            GenSystem.DoEvents()
        End If
        End Using
    End Sub

End Class
