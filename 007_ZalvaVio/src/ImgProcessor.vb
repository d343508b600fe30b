' Batch-processes a user-built list of image files: each file is loaded, optionally rescaled,
' rotated, turned grayscale or negative, and saved under its own name or a converted extension.
' The checkbox handlers enable dependent inputs only while their option is on, and the load
' handler runs them once so the controls match the starting check states. StartStop_Click runs
' ProcessData and restores the buttons afterwards, while the shared PrcAct flag is the stop
' signal. ProcessData reads PrcAct before each file and again before loading it, so a stop takes
' effect between files.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging

Imports System.IO
Imports DotNetSupp
Imports DotNetSupp45
Imports SupExten

Public Class ImgProcessor
    ''' <summary>
    ''' True only while a batch run is active; StartStop_Click sets and clears it, and ProcessData
    ''' reads it to end early.
    ''' </summary>
    Private PrcAct As Boolean
    Private ObjKey As String = "ImgBatPrc"

    ''' <summary>
    ''' The format choices matter only when conversion is on, so their enabled state follows this
    ''' checkbox.
    ''' </summary>
    Private Sub ConApp_CheckedChanged(sender As Object, e As EventArgs) Handles ConApp.CheckedChanged
        If ConApp.Checked Then
            ConPNG.Enabled = True
            ConTIF.Enabled = True
            ConBMP.Enabled = True
            ConJPG.Enabled = True
        Else
            ConPNG.Enabled = False
            ConTIF.Enabled = False
            ConBMP.Enabled = False
            ConJPG.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Builds a separate grayscale bitmap pixel by pixel and leaves the source unchanged. The
    ''' weights are 0.3, 0.59 and 0.11, so a pixel (200, 100, 50) gives 60 + 59 + 5.5 = 124.5, which
    ''' CInt rounds to even, giving 124.
    ''' </summary>
    Private Function GrayScale(SrcBmp As Bitmap) As Bitmap
        Dim Clr As Color
        Dim Itx As UInteger
        Dim Ity As UInteger
        Dim Ivl As Integer
        Dim DstBmp As Bitmap

        DstBmp = New Bitmap(SrcBmp.Width, SrcBmp.Height)

        SupExtEditor.ProgressInit(SupExtEditor.ActEdt(), "Processing: ", SrcBmp.Height)
        For Ity = 0 To SrcBmp.Height - 1
            For Itx = 0 To SrcBmp.Width - 1
                Clr = SrcBmp.GetPixel(Itx, Ity)
                Ivl = CInt((Clr.R * 0.3 + Clr.G * 0.59 + Clr.B * 0.11))
                DstBmp.SetPixel(Itx, Ity, Color.FromArgb(Ivl, Ivl, Ivl))
            Next
            ' One bump per row matches the Height count passed to ProgressInit.
            SupExtEditor.ProgressBump(SupExtEditor.ActEdt())
            GenSystem.DoEvents()
        Next

        SupExtEditor.ProgressStop(SupExtEditor.ActEdt())
        GrayScale = DstBmp
    End Function

    Private Sub Help_Click(sender As Object, e As EventArgs) Handles ShoHlp.Click
        SupExtEditor.ShowHelp(SupExtEditor.ActEdt(), ObjKey)
    End Sub

    Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If SupExtEditor.DarkTheme(SupExtEditor.ActEdt()) Then
            GenForms.SetDark(Me, AppSupport.AppUseBlu)
        End If

        ' Running each handler once makes the enabled states agree with the initial check states
        ' before the user changes anything.
        SclApp_CheckedChanged(Nothing, Nothing)
        RotApp_CheckedChanged(Nothing, Nothing)
        ConApp_CheckedChanged(Nothing, Nothing)
        SclRel_CheckedChanged(Nothing, Nothing)
    End Sub

    Private Sub PrcAdd_Click(sender As Object, e As EventArgs) Handles PrcAdd.Click
        Dim Opn As OpenFileDialog
        Dim Fle As String

        Opn = New OpenFileDialog

        ' Any of these types can be loaded, but ProcessData writes only .png, .tif, .bmp and .jpg,
        ' so other types are saved only when conversion picks one of those.
        Opn.Filter = "All Supported Formats|*.bmp;*.emf;*.gif;*.ico;*.jpg;*.png;*.tif;*.wmf|Windows Bitmap (*.bmp)|*.bmp|Enhanced Metafile (*.emf)|*.emf|CompuServe Gif (*.gif)|*.gif|Windows Icon (*.ico)|*.ico|Joint Photographic Experts Group (*.jpg)|*.jpg|Portable Network Graphics (*.png)|*.png|Tagged Image File (*.tif)|*.tif|Windows Metafile (*.wmf)|*.wmf"
        Opn.Title = "Select Image File"
        Opn.Multiselect = True
        If Opn.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' Names are added as picked, with no duplicate check, so a file added twice is
            ' processed twice.
            For Each Fle In Opn.FileNames
                PrcLst.Items.Add(Fle)
            Next
        End If
    End Sub

    Private Sub PrcClr_Click(sender As Object, e As EventArgs) Handles PrcClr.Click
        PrcLst.Items.Clear()
    End Sub

    Private Sub RotApp_CheckedChanged(sender As Object, e As EventArgs) Handles RotApp.CheckedChanged
        If RotApp.Checked Then
            RotVal.Enabled = True
            RotLbl.Enabled = True
        Else
            RotLbl.Enabled = False
            RotVal.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Rotates a point about the origin by NewAng radians, and the results are rounded to whole
    ''' pixels when assigned to integers. For example, (-50, -25) at π/2 gives (-25, 50).
    ''' </summary>
    Private Function RotatePoint(p As Point, NewAng As Double) As Point
        Dim NewX As Integer
        Dim NewY As Integer
        NewX = p.X * Math.Cos(NewAng) + p.Y * Math.Sin(NewAng)
        NewY = -p.X * Math.Sin(NewAng) + p.Y * Math.Cos(NewAng)
        Return New Point(NewX, NewY)
    End Function

    Private Sub SclApp_CheckedChanged(sender As Object, e As EventArgs) Handles SclApp.CheckedChanged
        If SclApp.Checked Then
            SclRel.Enabled = True
            SclVal.Enabled = True
            SclAbs.Enabled = True
            SclHgt.Enabled = True
            SclWid.Enabled = True
            SclOne.Enabled = True
            SclTwo.Enabled = True
        Else
            SclRel.Enabled = False
            SclVal.Enabled = False
            SclAbs.Enabled = False
            SclHgt.Enabled = False
            SclWid.Enabled = False
            SclOne.Enabled = False
            SclTwo.Enabled = False
        End If
    End Sub

    Private Sub StartStop_Click(sender As Object, e As EventArgs) Handles StartStop.Click
        If PrcAct = False Then
            ' A run needs at least one operation; otherwise the user is told and nothing starts.
            If SclApp.Checked = True Or RotApp.Checked = True Or ConApp.Checked = True Or ColGra.Checked = True Or ColInv.Checked = True Then
                StartStop.Text = "Stop"
                PrcAct = True
                PrcClr.Enabled = False
                ' Finally puts the buttons, label and flag back even when ProcessData throws, for
                ' example on an unreadable file.
                Try
                ProcessData()
                Finally
                PrcClr.Enabled = True
                StartStop.Enabled = True
                StartStop.Text = "Start"
                PrcAct = False
                End Try
            Else
                MsgBox("Nothing To Do!", MsgBoxStyle.Exclamation, Text)
            End If
        Else
            ' A second click only requests a stop. The button stays disabled until the running
            ' ProcessData returns and the Finally block above enables it again.
            PrcAct = False
            StartStop.Enabled = False
            StartStop.Text = "Start"
        End If
    End Sub

    ''' <summary>
    ''' This handler and the next one set the same three controls in opposite ways, so relative
    ''' scaling uses SclVal and absolute scaling uses width and height.
    ''' </summary>
    Private Sub SclRel_CheckedChanged(sender As Object, e As EventArgs) Handles SclRel.CheckedChanged
        SclVal.Enabled = SclRel.Checked
        SclHgt.Enabled = Not SclRel.Checked
        SclWid.Enabled = Not SclRel.Checked
    End Sub

    Private Sub SclAbs_CheckedChanged(sender As Object, e As EventArgs) Handles SclAbs.CheckedChanged
        SclVal.Enabled = Not SclAbs.Checked
        SclHgt.Enabled = SclAbs.Checked
        SclWid.Enabled = SclAbs.Checked
    End Sub

    ''' <summary>
    ''' Runs the chosen operations on each listed file in order, selecting the list entry and
    ''' updating the progress bar and label as it goes.
    ''' </summary>
    Private Sub ProcessData()
        Dim Ivl As Integer
        Dim NewWid As Integer
        Dim NewHgt As Integer
        Dim ProVal As Short
        Dim Opt As String
        Dim NewNme As String
        Dim Fle As String
        Dim ActImg As Bitmap
        Dim NewImg As Bitmap
        Dim Ang As Double
        Dim NewBmp As Bitmap
        Dim TPnt As Point
        Dim LPnt As Point
        Dim RPnt As Point
        Dim BPnt As Point

        Dim Dst() As Point

        Cursor = Cursors.WaitCursor

        Opt = ""

        For Ivl = 0 To PrcLst.Items.Count - 1
            ' A cleared flag ends the run before the next file starts, leaving the files not yet
            ' reached unchanged.
            If PrcAct = False Then
                Cursor = Cursors.Default
                Exit Sub
            Else
                PrcLst.SetSelected(Ivl, True)
                Fle = PrcLst.Items(Ivl)
                ' Directory plus base name, without an extension, so a new extension can be added
                ' below.
                NewNme = Path.GetDirectoryName(Fle) + "\" + Path.GetFileNameWithoutExtension(Fle)
                If ConApp.Checked Then
                    ' If more than one format is checked, the first in this order is used.
                    If ConPNG.Checked Then
                        Opt = NewNme + ".png"
                    ElseIf ConTIF.Checked Then
                        Opt = NewNme + ".tif"
                    ElseIf ConBMP.Checked Then
                        Opt = NewNme + ".bmp"
                    ElseIf ConJPG.Checked Then
                        Opt = NewNme + ".jpg"
                    End If
                Else
                    Opt = Fle
                End If

                ' Progress is the share of files already finished: the second of four files (Ivl =
                ' 1) shows 25%. The final 100% is set after the loop.
                ProVal = Int((Ivl / PrcLst.Items.Count) * 100)
                ProLbl.Text = ProVal.ToString + "%"
                ProBar.Value = ProVal
                GenSystem.DoEvents()

                If BakImg.Checked Then
                    ' A backup is made only when the output path equals the input, ignoring case,
                    ' so that the original is about to be overwritten. The delete clears any
                    ' earlier .bak, because File.Copy without an overwrite flag fails if the
                    ' target exists.
                    If Fle.ToUpper = Opt.ToUpper Then
                        NewNme = Path.GetDirectoryName(Fle) + "\" + Path.GetFileNameWithoutExtension(Fle) + ".bak"
                        File.Delete(NewNme)
                        File.Copy(Fle, NewNme)
                        GenSystem.DoEvents()
                    End If
                End If
                If PrcAct = False Then
                    Cursor = Cursors.Default
                    Exit Sub
                Else
                    ' load the source file to a bitmap object
                    Dim fs As New FileStream(Fle, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                    Try
                    ' The stream has to stay open while ActImg is in use, because a GDI+ image
                    ' created from a stream reads from it. On failure the stream is closed and the
                    ' cursor reset before rethrowing.
                    ActImg = Bitmap.FromStream(fs)
                    Catch
                        fs.Dispose()
                        Cursor = Cursors.Default
                        Throw
                    End Try

                    ' The copy keeps an image to save when no scaling happens, because ActImg is
                    ' disposed before the rotate and colour steps. It is drawn in full here, while
                    ' the stream is open, since a clone would still read the stream once it is shut.
                    NewImg = New Bitmap(ActImg)
                    If SclApp.Checked Then
                        If SclRel.Checked Then
                            ' Relative example: with 0.5, an 800x600 image becomes 400x300.
                            NewWid = ActImg.Width * CDbl(SclVal.Text)
                            NewHgt = ActImg.Height * CDbl(SclVal.Text)
                        Else
                            NewWid = CInt(SclWid.Text)
                            NewHgt = CInt(SclHgt.Text)
                        End If

                        ' Redrawing happens only on a real size change, so a scale of 1.0 keeps
                        ' the unaltered copy.
                        If NewWid <> ActImg.Width Or NewHgt <> ActImg.Height Then
                            ' create a new bitmap at the desired size
                            NewImg.Dispose()
                            NewImg = New Bitmap(NewWid, NewHgt)

                            ' create a drawing area within that bitmap and draw the
                            ' resized image inside it
                            Dim NewGfx As Graphics = Graphics.FromImage(NewImg)
                            NewGfx.InterpolationMode = InterpolationMode.HighQualityBilinear
                            NewGfx.DrawImage(ActImg, New Rectangle(0, 0, NewImg.Width, NewImg.Height), 0, 0, ActImg.Width, ActImg.Height, GraphicsUnit.Pixel)
                            NewGfx.Dispose()

                            ' replace the old file name reference with a new name including
                            ' the new image size
                            If ActImg.Height <> NewImg.Height Then
                                ' Every occurrence of the old height text in the full output path
                                ' is replaced, so "photo_600.png" scaled to height 300 is saved as
                                ' "photo_300.png".
                                If Opt.Contains(ActImg.Height.ToString) Then
                                    Opt = Opt.Replace(ActImg.Height.ToString, NewImg.Height.ToString)
                                End If
                            End If
                        End If
                    End If
                    ' From here on only NewImg is needed, so the source image and its stream are
                    ' released.
                    ActImg.Dispose()
                    fs.Dispose()

                    If RotApp.Checked Then
                        ' The text is converted to Double and passed to Math.Sin and Math.Cos, so
                        ' it is read as radians, and zero skips rotation.
                        Ang = RotVal.Text
                        If Ang <> 0 Then
                            NewBmp = New Bitmap(NewImg.Width, NewImg.Height)
                            ' find 3 points of reference for the rotated image
                            TPnt = New Point(NewImg.Width / 2, NewImg.Height / 2)
                            LPnt = RotatePoint(New Point(-NewImg.Width / 2, -NewImg.Height / 2), Ang)
                            RPnt = RotatePoint(New Point(NewImg.Width / 2, -NewImg.Height / 2), Ang)
                            BPnt = RotatePoint(New Point(-NewImg.Width / 2, NewImg.Height / 2), Ang)
                            ' DrawImage maps the upper-left, upper-right and lower-left corners to
                            ' these points. The canvas keeps the old size, so rotated corners
                            ' outside it are cut off.
                            Dst = {LPnt + TPnt, RPnt + TPnt, BPnt + TPnt}

                            Dim NewGfx As Graphics = Graphics.FromImage(NewBmp)
                            NewGfx.DrawImage(NewImg, Dst)

                            NewGfx.Dispose()
                            NewImg.Dispose()
                            NewImg = NewBmp
                        End If
                    End If

                    ' Grayscale and negative exclude each other, and grayscale is used if both are
                    ' checked.
                    If ColGra.Checked Then
                        GenImage.GrayScale(NewImg)
                    ElseIf ColInv.Checked Then
                        GenImage.Negative(NewImg)
                    End If

                    ' The output extension chooses the encoder. A file whose extension is none of
                    ' these four is not written.
                    Select Case Path.GetExtension(Opt).ToUpper
                        Case Is = ".PNG"
                            NewImg.Save(Opt, System.Drawing.Imaging.ImageFormat.Png)
                        Case Is = ".TIF"
                            NewImg.Save(Opt, System.Drawing.Imaging.ImageFormat.Tiff)
                        Case Is = ".BMP"
                            NewImg.Save(Opt, System.Drawing.Imaging.ImageFormat.Bmp)
                        Case Is = ".JPG"
                            NewImg.Save(Opt, System.Drawing.Imaging.ImageFormat.Jpeg)
                    End Select
                    NewImg.Dispose()
                End If
            End If
        Next

        ' The loop's last update is below 100%, so completion is set here once every file is done.
        ProLbl.Text = "100%"
        ProBar.Value = 100

        Cursor = Cursors.Default
    End Sub

End Class
