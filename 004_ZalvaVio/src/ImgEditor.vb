' Runs a WinForms image editor that loads a raster from a file, from the clipboard or from an
' image picked in the current AutoCAD drawing, lets the user change it and saves it back to disk.
' Each editing command pushes a copy of the shown bitmap onto the undo list BakCol before it
' changes PicBox.Image, and the undo button pops from the end of that list. Opening a file or
' picking an image empties the list. The mouse handlers share the drag fields: MouseDown records
' where a drag starts and maps it to an image pixel, MouseMove pans or redraws an XOR preview, and
' MouseUp draws a line or rectangle into the bitmap. Fill and transparency act at the pixel
' recorded by the last MouseDown, and drawing and panning are enabled only at actual size, which
' DisMod_Click sets.
#Region " Namespaces "

Imports System.IO
Imports System.Windows.Forms
Imports System.Drawing
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports acApp = Autodesk.AutoCAD.ApplicationServices.Application
Imports ZalvaVio.SupExtEditor
Imports DotNetSupp.GenRegistry
Imports DotNetSupp.GenForms
Imports DotNetSupp.GenStrings
Imports DotNetSupp.GenOther
Imports DotNetSupp.GenSystem
Imports DotNetSupp.GenImage


#End Region

Public Class ImgEditor

    ''' <summary>
    ''' Point in picture-client coordinates where the button went down; pan drags are measured from
    ''' it.
    ''' </summary>
    Private PanBeg As Point
    ''' <summary>
    ''' Path of the shown image, used for the title and as the save dialog's default name; a paste
    ''' clears it.
    ''' </summary>
    Private FilNam As String
    ''' <summary>
    ''' Undo stack of bitmap copies, newest last; edits add to it before changing the image,
    ''' TbrUnd_Click takes from the end, and the form disposes every entry it removes.
    ''' </summary>
    Private BakCol As New List(Of Bitmap)
    ''' <summary>
    ''' Set from the line mode at MouseDown and cleared once MouseUp has drawn the line; MouseMove
    ''' previews only while it is set.
    ''' </summary>
    Private LinAct As Boolean
    ''' <summary>
    ''' Set from the rectangle mode at MouseDown and cleared once MouseUp has drawn the rectangle.
    ''' </summary>
    Private RecAct As Boolean
    ''' <summary>
    ''' Drag ends in screen coordinates, which the ControlPaint reversible preview needs.
    ''' </summary>
    Private BegScr As Point
    Private EndScr As Point
    ''' <summary>
    ''' Drag ends in picture coordinates, which is where the line or rectangle goes into the bitmap.
    ''' </summary>
    Private BegPic As Point
    Private EndPic As Point
    ''' <summary>
    ''' Screen frame drawn last, kept so the next reversible call can erase it.
    ''' </summary>
    Private ScrRec As Rectangle
    ''' <summary>
    ''' Image pixel under the last MouseDown, mapped through the zoom in fit view; fill and
    ''' transparency use it.
    ''' </summary>
    Private CurPos As Point
    Private CurCol As Color
    ''' <summary>
    ''' Pen width, converted from the width list's text.
    ''' </summary>
    Private CurWid As Single
    ''' <summary>
    ''' Registry subkey for the saved tolerance, also passed as the help key.
    ''' </summary>
    Private ObjKey As String

    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click

        Me.Close()

    End Sub

    Private Sub ClearBackups()

        ' Disposes each undo bitmap, walking from the end so the indices of the entries still to
        ' visit stay valid.
        For I As Int32 = BakCol.Count - 1 To 0 Step -1
            BakCol.Item(I).Dispose()
            BakCol.RemoveAt(I)
        Next
        BakCol.Clear()

    End Sub

    Private Sub ClpPst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClpPst.Click

        If My.Computer.Clipboard.ContainsImage() Then
            Me.Cursor = Cursors.WaitCursor
            DoEvents()
            ' The image being replaced goes on the undo list, so a paste can be undone; unlike
            ' opening a file, the existing history is kept.
            If PicBox.Image IsNot Nothing Then BakCol.Add(New Bitmap(PicBox.Image))
            PicBox.Image = My.Computer.Clipboard.GetImage
            Call ShowImgInfo()
            ' Reapplies the current view mode to the new image, which also resets the tool to pan
            ' at actual size.
            Call DisMod_Click(Nothing, Nothing)
            FilNam = ""
            ImgSav.Enabled = True
            Me.Cursor = Cursors.Default
            DoEvents()
        Else
            MsgBox("Clipboard Does Not Contain Image", MsgBoxStyle.Exclamation, Me.Text)
        End If

    End Sub

    Private Sub DisMod_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DisMod.Click

        ' Actual size puts the box at AutoSize inside the scrolling panel and enables the tools
        ' with pan selected; fit view docks and zooms it and unchecks and disables every tool.
        ' Line and rectangle drawing depend on this, because picture-client coordinates equal
        ' pixel coordinates only at actual size.
        If DisMod.Checked = True Then
            PicBox.SizeMode = PictureBoxSizeMode.AutoSize
            PicBox.Dock = DockStyle.None
            PicBox.Left = 0
            PicBox.Top = 0
            PicPan.AutoScroll = True
            ModPan.Enabled = True
            ModPan.Checked = True
            ModPnt.Enabled = True
            ModPnt.Checked = False
            ModLin.Enabled = True
            ModLin.Checked = False
            ModRec.Enabled = True
            ModRec.Checked = False
            PicBox.Cursor = Cursors.Hand
        Else
            PicBox.SizeMode = PictureBoxSizeMode.Zoom
            PicBox.Dock = DockStyle.Fill
            PicPan.AutoScroll = False
            ModPan.Enabled = False
            ModPan.Checked = False
            ModPnt.Enabled = False
            ModPnt.Checked = False
            ModLin.Enabled = False
            ModLin.Checked = False
            ModRec.Enabled = False
            ModRec.Checked = False
            PicBox.Cursor = Cursors.Cross
        End If

    End Sub

    Private Sub DrwCol_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DrwCol.Click

        ' The dialog opens on the current pen colour; only OK changes the pen colour and the
        ' button swatch.
        Using ACD As New ColorDialog
            With ACD
                .ShowHelp = False
                .Color = CurCol
                If .ShowDialog = Windows.Forms.DialogResult.OK Then
                    CurCol = .Color
                    DrwCol.BackColor = CurCol
                End If
            End With
        End Using

    End Sub

    Private Sub DrwWid_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DrwWid.SelectedIndexChanged

        ' Implicit conversion from the list text, so entries must be numeric; it runs only when a
        ' list item is selected.
        CurWid = DrwWid.Text

    End Sub

    Private Sub ImgOpn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImgOpn.Click

        Using AOF As New OpenFileDialog
            With AOF
                .Filter = ImageFilters()
                .Title = "Select Image File"
                If .ShowDialog = Windows.Forms.DialogResult.OK Then
                    FilNam = .FileName
                    Text = ("ZalvaVio Image Editor [" & FilNam & "]")
                    Me.Cursor = Cursors.WaitCursor
                    DoEvents()
                    ' The file is copied into memory and the image is decoded from that copy,
                    ' because an image read from a stream keeps needing the stream; the file can
                    ' then close at once, so a later save can overwrite it.
                    Using FS As New FileStream(FilNam, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                        Dim MS As New MemoryStream()
                        FS.CopyTo(MS)
                        MS.Position = 0
                        PicBox.Image = Image.FromStream(MS)
                        FS.Close()
                    End Using
                    Call ShowImgInfo()
                    Call DisMod_Click(Nothing, Nothing)
                    Me.Cursor = Cursors.Default
                    DoEvents()
                    ' Undo history belongs to the previous image, so it is dropped once the new
                    ' one is shown.
                    Call ClearBackups()
                    ImgSav.Enabled = True
                End If
            End With
        End Using

    End Sub

    Private Sub ImgPik_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImgPik.Click

        If HasImages(ActEdt) Then
            ' The editor is hidden so the user can pick in the drawing, and it is shown again on
            ' every path below.
            Me.Hide()
            Dim ObjId As Long = 0
            Dim ObjPnt As New GenTypeDef.PointXYZ
            If AcdApp.PmtGetObject("DS> Select Image: ", ObjId, ObjPnt, "IMAGE", "") Then
                Dim ObjFld As Dictionary(Of String, String) = GenOther.ObjPropertiesX(ObjId)
                ' Only types listed in ImageExtensions load; the path comes from the object's
                ' SourceFile property, and the image loads through memory as in ImgOpn_Click.
                If ImageExtensions.Contains(ObjFld.Item("FileType")) Then
                    FilNam = ObjFld.Item("SourceFile")
                    Text = ("ZalvaVio Image Editor [" & FilNam & "]")
                    Me.Cursor = Cursors.WaitCursor
                    DoEvents()
                    Using FS As New FileStream(FilNam, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                        Dim MS As New MemoryStream()
                        FS.CopyTo(MS)
                        MS.Position = 0
                        PicBox.Image = Image.FromStream(MS)
                        FS.Close()
                    End Using
                    Call ShowImgInfo()
                    Call DisMod_Click(Nothing, Nothing)
                    Me.Cursor = Cursors.Default
                    DoEvents()
                    Call ClearBackups()
                    ImgSav.Enabled = True
                Else
                    MsgBox("Unsupported Image Type [" & ObjFld.Item("FileType") & "]", MsgBoxStyle.Exclamation, "ZalvaVio Imaging")
                End If
            End If
            Me.Show()
        Else
            MsgBox("Current Drawing Contains No Images!", MsgBoxStyle.Exclamation, Me.Text)
        End If

    End Sub

    Private Sub ImgSav_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImgSav.Click

        Using ASF As New SaveFileDialog
            With ASF
                .Filter = ImageFilters()
                .Title = "Specify Image File"
                ' Proposes the current path when there is one, otherwise an empty name.
                .FileName = IIf(IsValid(FilNam), FilNam, "")
                If .ShowDialog = Windows.Forms.DialogResult.OK Then
                    Me.Cursor = Cursors.WaitCursor
                    DoEvents()
                    FilNam = .FileName
                    ' RasterUnloadX before the write and RasterReloadX after it bracket the backup
                    ' and save of this path.
                    GenOther.RasterUnloadX(FilNam)
                    ' The old version is kept with .bak appended, e.g. site.png becomes
                    ' site.png.bak; a stale backup is deleted first because File.Copy will not
                    ' overwrite an existing target.
                    Dim BakNam As String = FilNam & ".bak"
                    File.Delete(BakNam)
                    If File.Exists(FilNam) Then
                        File.Copy(FilNam, BakNam)
                    End If
                    ' The encoder comes from the extension chosen in the dialog, not from the
                    ' image's own format.
                    PicBox.Image.Save(FilNam, FormatByExt(Path.GetExtension(FilNam)))
                    GenOther.RasterReloadX(FilNam)
                    Text = ("ZalvaVio Image Editor [" & FilNam & "]")
                    Me.Cursor = Cursors.Default
                    DoEvents()
                End If
            End With
        End Using

    End Sub

    Private Sub MainForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        If BakCol.Count > 0 Then Call ClearBackups()

    End Sub

    Private Sub MainForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Dark theme follows the editor's setting.
        If DarkTheme(ActEdt) Then SetDark(Me, AppSupport.AppUseBlu)
        ' Zero size until an image is loaded and the view mode sizes the box.
        PicBox.Width = 0
        PicBox.Height = 0
        Call ModPan_Click(Nothing, Nothing)
        ' Saving stays off until an image has been loaded or pasted.
        ImgSav.Enabled = False
        DrwWid.Text = "1"

    End Sub

    Private Sub MnuAng_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuAng.Click

        Dim Ang As String = InputBox("Enter (CounterClockwise) Rotation Angle Value (0-360)", "Image Rotate", "0")
        ' Accepts any numeric text except exactly "0"; the angle is converted when it is passed to
        ' RotateCenter, with white as the fill colour.
        If IsValid(Ang) AndAlso Ang <> "0" AndAlso IsNumeric(Ang) Then
            BakCol.Add(New Bitmap(PicBox.Image))
            Using RotBmp As Bitmap = RotateCenter(PicBox.Image, Ang, Color.White)
                ' The box gets its own copy, because RotBmp is disposed at End Using; the size
                ' changes, so the status bar is updated next.
                PicBox.Image = RotBmp.Clone()
            End Using
            Call ShowImgInfo()
        End If

    End Sub

    Private Sub MnuClk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuClk.Click

        BakCol.Add(New Bitmap(PicBox.Image))
        ' Rotates the shown bitmap in place. The box does not notice an in-place change, so
        ' Refresh repaints it; width and height swap, so the status bar is updated.
        PicBox.Image.RotateFlip(RotateFlipType.Rotate90FlipNone)
        PicBox.Refresh()
        Call ShowImgInfo()

    End Sub

    Private Sub MnuCcw_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuCcw.Click

        BakCol.Add(New Bitmap(PicBox.Image))
        ' Rotate270 turns the image a quarter turn counterclockwise, in place like MnuClk_Click.
        PicBox.Image.RotateFlip(RotateFlipType.Rotate270FlipNone)
        PicBox.Refresh()
        Call ShowImgInfo()

    End Sub

    Private Sub MnuCrp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuCrp.Click

        BakCol.Add(New Bitmap(PicBox.Image))
        ' The image shown now is disposed at End Using, after a clone of its crop has replaced it;
        ' the undo copy was taken first.
        Using BakBmp As Bitmap = PicBox.Image
            Dim CrpBmp As Bitmap = BakBmp
            AutoCrop(CrpBmp)
            PicBox.Image = CrpBmp.Clone()
        End Using
        Call ShowImgInfo()

    End Sub

    Private Sub MnuFil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuFil.Click

        ' Acts only when the last clicked pixel lies below the image's width and height; the fill
        ' goes into the shown bitmap at that pixel.
        If CurPos.X < PicBox.Image.Width AndAlso CurPos.Y < PicBox.Image.Height Then
            Using ACD As New ColorDialog
                With ACD
                    .ShowHelp = False
                    .Color = Color.White
                    If .ShowDialog = Windows.Forms.DialogResult.OK Then
                        BakCol.Add(New Bitmap(PicBox.Image))
                        With PicBox
                            FloodFill(.Image, ACD.Color, CurPos)
                        End With
                    End If
                End With
            End Using
        End If

    End Sub

    Private Sub MnuGra_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuGra.Click

        BakCol.Add(New Bitmap(PicBox.Image))
        ' Same pattern as cropping: after GrayScale returns, a clone of the bitmap becomes the
        ' shown image and the old bitmap is disposed at End Using, with the undo copy taken first.
        Using GryBmp As Bitmap = PicBox.Image
            Call GrayScale(GryBmp)
            PicBox.Image = GryBmp.Clone()
        End Using

    End Sub

    Private Sub MnuInv_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuInv.Click

        BakCol.Add(New Bitmap(PicBox.Image))
        ' Same clone-then-dispose pattern as MnuGra_Click, using Negative.
        Using NegBmp As Bitmap = PicBox.Image
            Call Negative(NegBmp)
            PicBox.Image = NegBmp.Clone()
        End Using

    End Sub

    Private Sub MnuScl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuScl.Click

        Using ACD As New ImgEditorScale
        ' The dialog starts with the current size; on OK the new width and height are read as text
        ' from AbsWid and AbsHgt.
        ACD.OrgWid.Text = PicBox.Image.Width.ToString
        ACD.OrgHgt.Text = PicBox.Image.Height.ToString
        ACD.ShowDialog()
        If ACD.DialogResult = Windows.Forms.DialogResult.OK Then
            BakCol.Add(New Bitmap(PicBox.Image))
            Using SImg As Bitmap = ScaleRelative(PicBox.Image, ACD.AbsWid.Text, ACD.AbsHgt.Text)
                PicBox.Image = SImg.Clone
            End Using
            Call ShowImgInfo()
        End If
        End Using

    End Sub

    Private Sub MnuTrn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuTrn.Click

        ' Works on a copy, so sampling and replacement leave the shown bitmap alone until the
        ' result is cloned in.
        Using CurBmp As New Bitmap(PicBox.Image)
            If CurPos.X < PicBox.Image.Width AndAlso CurPos.Y < PicBox.Image.Height Then
                Dim ColBas As Color = CurBmp.GetPixel(CurPos.X, CurPos.Y)
                Dim ColTol As String
                ' The prompt defaults to the last tolerance stored for ObjKey, or 0 when none is
                ' stored.
                ColTol = RegGetValue("ZalvaVio", ObjKey, "ColTol", "0")
                Dim LolKey As String = InputBox("Color Tolerance Value (0-255)", "Make Transparent", ColTol)
                If IsValid(LolKey) AndAlso IsNumeric(LolKey) Then
                    BakCol.Add(New Bitmap(PicBox.Image))
                    ' Implicit conversion rounds a decimal entry, e.g. 12.6 gives 13.
                    Dim TolVal As Integer = LolKey
                    ' The text as typed is stored as the next default.
                    RegPutValue("ZalvaVio", ObjKey, "ColTol", LolKey)
                    ' ReplacePixels builds a new bitmap from the copy with Color.Transparent in
                    ' place of the sampled colour at the given tolerance; its clone outlives the
                    ' bitmap's disposal.
                    Using FndBmp As Bitmap = ReplacePixels(CurBmp, ColBas, Color.Transparent, TolVal)
                        PicBox.Image = FndBmp.Clone()
                    End Using
                End If
            End If
        End Using

    End Sub

    ''' <summary>
    ''' The four mode buttons act as a radio group: each click checks its own button and clears the
    ''' others. Pan shows a hand cursor; the drawing modes show a crosshair.
    ''' </summary>
    Private Sub ModPan_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ModPan.Click

        ModPan.Checked = True
        ModPnt.Checked = False
        ModLin.Checked = False
        ModRec.Checked = False
        PicBox.Cursor = Cursors.Hand

    End Sub

    Private Sub ModPnt_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ModPnt.Click

        ModPan.Checked = False
        ModPnt.Checked = True
        ModLin.Checked = False
        ModRec.Checked = False
        PicBox.Cursor = Cursors.Cross

    End Sub

    Private Sub ModLin_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ModLin.Click

        ModPan.Checked = False
        ModPnt.Checked = False
        ModLin.Checked = True
        ModRec.Checked = False
        PicBox.Cursor = Cursors.Cross

    End Sub

    Private Sub ModRec_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ModRec.Click

        ModPan.Checked = False
        ModPnt.Checked = False
        ModLin.Checked = False
        ModRec.Checked = True
        PicBox.Cursor = Cursors.Cross

    End Sub

    ''' <summary>
    ''' Starts the action of the current mode where the button goes down: the pixel under it becomes
    ''' the current position (fill, transparency), and a line or rectangle drag begins there.
    ''' </summary>
    Private Sub PicBox_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PicBox.MouseDown

        If PicBox.Image Is Nothing Then Exit Sub
        PanBeg = e.Location
        CurPos = e.Location
        ' Fit view scales by the tighter axis and centres the image. For example, a 400x300 box
        ' showing an 800x400 image gives Scl = min(0.5, 0.75) = 0.5, a 400x200 picture with 50 px
        ' bands above and below, and a click at (100,150) maps to pixel (200,200). Clicks in a
        ' band map outside the image.
        If PicBox.SizeMode = PictureBoxSizeMode.Zoom Then
            Dim Scl As Double = Math.Min(PicBox.Width / PicBox.Image.Width, PicBox.Height / PicBox.Image.Height)
            CurPos = New Point(CInt((e.X - (PicBox.Width - PicBox.Image.Width * Scl) / 2) / Scl), CInt((e.Y - (PicBox.Height - PicBox.Image.Height * Scl) / 2) / Scl))
        End If
        BegPic = CurPos : EndPic = CurPos
        ' The preview starts as a zero-size frame at the press point.
        BegScr = PicBox.PointToScreen(e.Location) : EndScr = BegScr
        ScrRec = New Rectangle(BegScr, New Size(0, 0))
        ' Drag flags come from the mode at press time; in fit view every mode is unchecked, so no
        ' drag starts there.
        LinAct = ModLin.Checked
        RecAct = ModRec.Checked

    End Sub

    ''' <summary>
    ''' While the button is down: a pan drag scrolls the panel by the drag from where it began; a line
    ''' or rectangle drag moves its end there and redraws its reversible preview (drawn twice it erases).
    ''' Lines and rectangles are drawn at actual size only, where the picture's pixel is the point.
    ''' </summary>
    Private Sub PicBox_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PicBox.MouseMove

        If PicBox.Image Is Nothing OrElse e.Button = MouseButtons.None Then Exit Sub
        If ModPan.Checked Then
            ' AutoScrollPosition reads back negative offsets but is set with positive ones, hence
            ' the negation. The picture moves with the scroll, so e is measured against the moved
            ' picture and each event applies only the drag still outstanding. Example: scrolled to
            ' 200 with the cursor 30 px right of PanBeg gives 170.
            PicPan.AutoScrollPosition = New Point(-PicPan.AutoScrollPosition.X - (e.X - PanBeg.X), -PicPan.AutoScrollPosition.Y - (e.Y - PanBeg.Y))
        ElseIf LinAct Then
            ' Drawing the old line again erases it before its end moves.
            ControlPaint.DrawReversibleLine(BegScr, EndScr, PicBox.BackColor)
            EndPic = e.Location : EndScr = PicBox.PointToScreen(e.Location)
            ControlPaint.DrawReversibleLine(BegScr, EndScr, PicBox.BackColor)
        ElseIf RecAct Then
            ControlPaint.DrawReversibleFrame(ScrRec, PicBox.BackColor, FrameStyle.Dashed)
            EndPic = e.Location : EndScr = PicBox.PointToScreen(e.Location)
            ' Width and height go negative when dragging up or left of the start.
            ScrRec = New Rectangle(BegScr, New Size(EndScr.X - BegScr.X, EndScr.Y - BegScr.Y))
            ControlPaint.DrawReversibleFrame(ScrRec, PicBox.BackColor, FrameStyle.Dashed)
        End If

    End Sub

    Private Sub PicBox_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PicBox.MouseUp

        If ModPan.Checked = True Then
            'Nothing to do while panning
        ElseIf ModPnt.Checked Then
            'Nothing to do while positioning
        ElseIf ModLin.Checked Then
            If LinAct Then
                BakCol.Add(New Bitmap(PicBox.Image))
                ' The preview is erased before Refresh repaints; after a repaint the same call
                ' would draw a stray line instead of erasing one.
                ControlPaint.DrawReversibleLine(BegScr, EndScr, PicBox.BackColor)
                ' Drawn straight into the shown bitmap in picture coordinates with the current
                ' pen, after an undo copy has been taken.
                Using NewBmP As Graphics = Graphics.FromImage(PicBox.Image)
                    Using LinPen As New Pen(CurCol, CurWid)
                        NewBmP.DrawLine(LinPen, BegPic, EndPic)
                    End Using
                End Using
                PicBox.Refresh()
                LinAct = False
            End If
        ElseIf ModRec.Checked Then
            If RecAct Then
                BakCol.Add(New Bitmap(PicBox.Image))
                ControlPaint.DrawReversibleFrame(ScrRec, PicBox.BackColor, FrameStyle.Dashed)
                Using NewBmP As Graphics = Graphics.FromImage(PicBox.Image)
                    Using LinPen As New Pen(CurCol, CurWid)
                        Dim XStr As Single = BegPic.X
                        Dim YStr As Single = BegPic.Y
                        Dim XStp As Single = EndPic.X
                        Dim YStp As Single = EndPic.Y
                        Dim XPls As Single = XStp - XStr
                        Dim YPls As Single = YStp - YStr
                        ' Normalises a drag up or left. Example: Beg (50,40) to End (20,60) gives
                        ' XPls -30, so XPls becomes 30 and XStr becomes 50-30 = 20, producing the
                        ' rectangle (20,40,30,20).
                        If XPls < 0.0! Then XPls = -XPls : XStr -= XPls
                        If YPls < 0.0! Then YPls = -YPls : YStr -= YPls
                        ' The Single values convert to the Integer rectangle constructor.
                        Dim Rect As New Rectangle(XStr, YStr, XPls, YPls)
                        NewBmP.DrawRectangle(LinPen, Rect)
                    End Using
                End Using
                PicBox.Refresh()
                RecAct = False
            End If
        End If

    End Sub

    Private Sub ShoHlp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShoHlp.Click

        Call ShowHelp(ActEdt, ObjKey)

    End Sub

    Private Sub ShowImgInfo()

        ' Status bar shows width x height and the total pixel count; callers run it after changes
        ' that can alter the size.
        StaDim.Text = (PicBox.Image.Width.ToString & "x" & PicBox.Image.Height.ToString)
        StaTot.Text = Format(PicBox.Image.Height * PicBox.Image.Width, "")
        Dim RgbStr As String = PicBox.Image.PixelFormat.ToString
        ' The label comes from the first listed token found in the PixelFormat name, e.g.
        ' Format32bppArgb gives "32bit"; a name with none of them gives "??bit".
        If RgbStr.Contains("1bpp") Then
            StaBpp.Text = "1bit"
        ElseIf RgbStr.Contains("4bpp") Then
            StaBpp.Text = "4bit"
        ElseIf RgbStr.Contains("8bpp") Then
            StaBpp.Text = "8bit"
        ElseIf RgbStr.Contains("16bpp") Then
            StaBpp.Text = "16bit"
        ElseIf RgbStr.Contains("24bpp") Then
            StaBpp.Text = "24bit"
        ElseIf RgbStr.Contains("32bpp") Then
            StaBpp.Text = "32bit"
        ElseIf RgbStr.Contains("64bpp") Then
            StaBpp.Text = "64bit"
        Else
            StaBpp.Text = "??bit"
        End If

    End Sub

    Private Sub TbrClk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TbrClk.Click

        MsgBox(("Processing functionality is available on the right click menu," & ControlChars.NewLine & "position crosshair over location/color before initializing."), MsgBoxStyle.Information, Me.Text)

    End Sub

    Private Sub TbrUnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TbrUnd.Click

        If BakCol.Count > 0 Then
            ' The old image is held so it can be disposed after the box shows its replacement. The
            ' box gets a clone, so the stack entry can then be disposed and removed.
            Dim OldImg As Image = PicBox.Image
            PicBox.Image = BakCol.Item(BakCol.Count - 1).Clone
            If OldImg IsNot Nothing Then OldImg.Dispose()
            BakCol.Item(BakCol.Count - 1).Dispose()
            BakCol.RemoveAt(BakCol.Count - 1)
        Else
            MsgBox("Undo Stack Empty", MsgBoxStyle.Information, Me.Text)
        End If

    End Sub

End Class
