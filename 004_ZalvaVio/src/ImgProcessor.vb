' A Windows Forms batch image tool. The user queues image paths in PrcLst, chooses any mix of
' scaling, rotation, format conversion and a grayscale or negative color effect, and Start runs
' ProcessData over each queued file. The CheckedChanged handlers keep each option group's controls
' enabled to match its checkbox, and Load calls them once with Nothing to set the starting state.
' PrcAct is shared by StartStop_Click and ProcessData: a second click clears it, and the loop
' checks it between steps, because DoEvents lets clicks run while the loop is on the UI thread.
Imports System.IO
Imports DotNetSupp.GenSystem
Imports DotNetSupp.GenForms

Public Class ImgProcessor

  ''' <summary>
  ''' True only while a batch runs. ProcessData exits at its next check once a Stop click sets this
  ''' False.
  ''' </summary>
  Private PrcAct As Boolean

  ''' <summary>
  ''' Key passed to ShowHelp to select this tool's help entry.
  ''' </summary>
  Private ObjKey As String = "ImgBatPrc"

  Private Sub ConApp_CheckedChanged(ByVal sender As System.Object, _
                                    ByVal e As System.EventArgs) Handles ConApp.CheckedChanged

    'ENABLE OR DISABLE COMPONENTS BASED ON CHECK

    If ConApp.Checked = False Then
      ConPNG.Enabled = False
      ConTIF.Enabled = False
      ConBMP.Enabled = False
      ConJPG.Enabled = False
    Else
      ConPNG.Enabled = True
      ConTIF.Enabled = True
      ConBMP.Enabled = True
      ConJPG.Enabled = True
    End If

  End Sub
  ''' <summary>
  ''' Builds a new bitmap of the same size, one GetPixel/SetPixel per pixel, with luminance weights
  ''' that sum to 1 so the result stays within 0 to 255. For example, (200,100,50) gives 60 + 59 +
  ''' 5.5 = 124.5, which the Integer assignment rounds to even, 124. Progress advances once per row.
  ''' </summary>
  Private Function GrayScale(ByVal SrcBmp As Bitmap) As Bitmap

    Dim NewBmp As Bitmap
    Dim SrcClr As Color
    Dim GryVal As Integer
    Dim yLoop As UInteger
    Dim xLoop As UInteger

    'CREATE NEW BITMAP

    NewBmp = New Bitmap(SrcBmp.Width, SrcBmp.Height)

    'START PROGRESS

    SupExtEditor.ProgressInit(SupExtEditor.ActEdt, _
                              "Processing: ", SrcBmp.Height)

    'ITERATE THRU PIXELS

    For yLoop = 0 To SrcBmp.Height - 1

      For xLoop = 0 To SrcBmp.Width - 1

        'GET CURRENT

        SrcClr = SrcBmp.GetPixel(xLoop, yLoop)

        'COMPUTE PIXEL

        GryVal = SrcClr.R * 0.3 + SrcClr.G * 0.59 + SrcClr.B * 0.11

        'SET PIXEL

        NewBmp.SetPixel(xLoop, yLoop, Color.FromArgb(GryVal, GryVal, GryVal))

      Next

      'SHOW PROGRESS

      SupExtEditor.ProgressBump(SupExtEditor.ActEdt)

      'YIELD TO SYSTEM

      DoEvents()

    Next

    'END PROGRESS

    SupExtEditor.ProgressStop(SupExtEditor.ActEdt)

    'BITMAP

    Return NewBmp

  End Function
  Private Sub Help_Click(ByVal sender As System.Object, _
                         ByVal e As System.EventArgs) Handles ShoHlp.Click

    'DISPLAY HELP

    SupExtEditor.ShowHelp(SupExtEditor.ActEdt, ObjKey)

  End Sub
  Private Sub MainForm_Load(ByVal sender As System.Object, _
                            ByVal e As System.EventArgs) Handles Me.Load

    ' Applies the editor's dark theme before the enable states are set.
    If SupExtEditor.DarkTheme(SupExtEditor.ActEdt) Then SetDark(Me, AppUseBlu)

    'FINISH CONTROL ENABLES

    SclApp_CheckedChanged(Nothing, Nothing)
    ' Each handler reads its checkbox directly, so calling it with Nothing applies the designer's
    ' initial check state.
    RotApp_CheckedChanged(Nothing, Nothing)
    ConApp_CheckedChanged(Nothing, Nothing)

    'SCALE TYPE

    SclRel_CheckedChanged(Nothing, Nothing)

  End Sub
  Private Sub PrcAdd_Click(ByVal sender As System.Object, _
                           ByVal e As System.EventArgs) Handles PrcAdd.Click

    Dim mFilDlg As OpenFileDialog
    Dim mFilNam As String

    'SET DIALOG

    mFilDlg = New OpenFileDialog()

    'FILETYPE FILTER

    mFilDlg.Filter = "All Supported Formats|*.bmp;*.emf;*.gif;*.ico;*.jpg;*.png;*.tif;*.wmf|Windows Bitmap (*.bmp)|*.bmp|Enhanced Metafile (*.emf)|*.emf|CompuServe Gif (*.gif)|*.gif|Windows Icon (*.ico)|*.ico|Joint Photographic Experts Group (*.jpg)|*.jpg|Portable Network Graphics (*.png)|*.png|Tagged Image File (*.tif)|*.tif|Windows Metafile (*.wmf)|*.wmf"

    'DIALOG TITLE

    mFilDlg.Title = "Select Image File"

    'ENABLE MULTISELECT

    mFilDlg.Multiselect = True

    'SHOW DIALOG

    If mFilDlg.ShowDialog() = DialogResult.OK Then

      ' Duplicates are not filtered, so a file picked twice is processed twice.
      For Each mFilNam In mFilDlg.FileNames()

        'SELECTED FILE

        PrcLst.Items.Add(mFilNam)

      Next

    End If


  End Sub
  Private Sub PrcClr_Click(ByVal sender As System.Object, _
                           ByVal e As System.EventArgs) Handles PrcClr.Click


    'CLEAR ITEMS

    PrcLst.Items.Clear()


  End Sub
  Private Sub RotApp_CheckedChanged(ByVal sender As System.Object, _
                                    ByVal e As System.EventArgs) Handles RotApp.CheckedChanged

    'ENABLE OR DISABLE BASED ON CHECK

    If RotApp.Checked = False Then
      RotLbl.Enabled = False
      RotVal.Enabled = False
    Else
      RotVal.Enabled = True
      RotLbl.Enabled = True
    End If

  End Sub
  ''' <summary>
  ''' Rotates p about the origin by NewAng in radians, which is what Math.Cos and Math.Sin expect.
  ''' For example, (10,0) at pi/2 gives (0,-10) after the Double results are rounded to Integer.
  ''' With screen y pointing down, that point moves toward the top.
  ''' </summary>
  Private Function RotatePoint(ByVal p As Point, ByVal NewAng As Double) As Point

    Dim NewPoint As Point
    Dim xVal As Integer
    Dim yVal As Integer

    xVal = p.X * Math.Cos(NewAng) + p.Y * Math.Sin(NewAng)
    yVal = -p.X * Math.Sin(NewAng) + p.Y * Math.Cos(NewAng)

    NewPoint = New Point(xVal, yVal)

    Return NewPoint
  End Function
  Private Sub SclApp_CheckedChanged(ByVal sender As System.Object, _
                                    ByVal e As System.EventArgs) Handles SclApp.CheckedChanged

    'ENABLE OR DISABLE BASED ON CHECK

    If SclApp.Checked = False Then
      SclRel.Enabled = False
      SclVal.Enabled = False
      SclAbs.Enabled = False
      SclHgt.Enabled = False
      SclWid.Enabled = False
      SclOne.Enabled = False
      SclTwo.Enabled = False
    Else
      SclRel.Enabled = True
      SclVal.Enabled = True
      SclAbs.Enabled = True
      SclHgt.Enabled = True
      SclWid.Enabled = True
      SclOne.Enabled = True
      SclTwo.Enabled = True
    End If

  End Sub
  Private Sub StartStop_Click(ByVal sender As System.Object, _
                              ByVal e As System.EventArgs) Handles StartStop.Click

    'STOP OR START

    If PrcAct = False Then

      'INITIALIZE

      If SclApp.Checked Or RotApp.Checked Or ConApp.Checked Or ColGra.Checked Or ColInv.Checked Then

        'SET STOP

        StartStop.Text = "Stop"

        'SET ACTIVE

        PrcAct = True

        'PROCESS IMAGES

        PrcClr.Enabled = False
        ' Finally restores the cursor, buttons, caption and idle flag even if ProcessData throws,
        ' for example on an unreadable image, or exits early on Stop.
        Try
        ProcessData()
        Finally
        Me.Cursor = Cursors.Default
        PrcClr.Enabled = True
        StartStop.Enabled = True

        'SET START

        StartStop.Text = "Start"

        'SET IDLE

        PrcAct = False
        End Try

      Else
        MsgBox("Nothing To Do!", MsgBoxStyle.Exclamation, Text)
      End If

    Else

      'SET IDLE

      PrcAct = False
      ' Disabled until the running ProcessData returns and the Finally block above re-enables it,
      ' so another batch cannot start inside the one still unwinding.
      StartStop.Enabled = False

      'SET START

      StartStop.Text = "Start"

    End If

  End Sub
  ''' <summary>
  ''' SclRel and SclAbs act as a pair: relative mode uses the factor box, absolute mode the width
  ''' and height boxes.
  ''' </summary>
  Private Sub SclRel_CheckedChanged(ByVal sender As System.Object, _
                                    ByVal e As System.EventArgs) Handles SclRel.CheckedChanged

    'SIZE

    SclVal.Enabled = SclRel.Checked
    SclHgt.Enabled = Not SclRel.Checked
    SclWid.Enabled = Not SclRel.Checked

  End Sub
  Private Sub SclAbs_CheckedChanged(ByVal sender As System.Object, _
                                    ByVal e As System.EventArgs) Handles SclAbs.CheckedChanged

    'SIZE

    SclVal.Enabled = Not SclAbs.Checked
    SclHgt.Enabled = SclAbs.Checked
    SclWid.Enabled = SclAbs.Checked

  End Sub
  ''' <summary>
  ''' Processes the queue in list order. For each file it builds the output path, backs up the
  ''' source to a .bak beside it when BakImg is checked and the output would overwrite it, then
  ''' loads, scales, rotates, recolors and saves. Stop is checked before each file and again after
  ''' the backup.
  ''' </summary>
  Private Sub ProcessData()

    Dim strTmp As String = ""
    Dim strNam As String

    'SHOW CURSOR

    Me.Cursor = Cursors.WaitCursor

    For ndxFil = 0 To PrcLst.Items.Count - 1

      'ABORT

      If PrcAct = False Then Exit Sub

      'SELECT

      PrcLst.SetSelected(ndxFil, True)

      'FILE TO PROCESS

      strTmp = PrcLst.Items(ndxFil)

      'REMOVE EXTENSION

      strNam = Path.GetDirectoryName(strTmp) & "\" & _
        Path.GetFileNameWithoutExtension(strTmp)

      ' Output keeps the source folder and base name. With ConPNG, C:\a\pic.gif becomes
      ' C:\a\pic.png. If conversion is off, or none of the four formats is checked, strTmp stays
      ' the source path.
      If ConApp.Checked Then
        If ConPNG.Checked Then
          strTmp = strNam & ".png"
        ElseIf ConTIF.Checked Then
          strTmp = strNam & ".tif"
        ElseIf ConBMP.Checked Then
          strTmp = strNam & ".bmp"
        ElseIf ConJPG.Checked Then
          strTmp = strNam & ".jpg"
        End If
      End If

      'UPDATE PROGRESS

      ProLbl.Text = CShort(Int(ndxFil / PrcLst.Items.Count * 100)).ToString & "%"
      ' Shows the share of files started before this one. Index 1 of 4 gives 25, so 100 is only
      ' set after the loop.
      ProBar.Value = CShort(Int(ndxFil / PrcLst.Items.Count * 100))

      'YIELD TO SYSTEM

      DoEvents()

      'BACKUP EXISTING

      If BakImg.Checked AndAlso PrcLst.Items(ndxFil).ToString.ToUpper = strTmp.ToUpper Then

        'BACKUP

        Dim outLogPat As String = Path.GetDirectoryName(PrcLst.Items(ndxFil).ToString) & "\" & _
          Path.GetFileNameWithoutExtension(PrcLst.Items(ndxFil).ToString) & ".bak"

        'DELETE EXISTING

        System.IO.File.Delete(outLogPat)

        'COPY

        System.IO.File.Copy(PrcLst.Items(ndxFil).ToString, outLogPat)

        'YIELD TO SYSTEM

        DoEvents()

      End If

      'ABORT

      If PrcAct = False Then Exit Sub

      'OPEN IMAGE

      Dim objOld As FileStream = New FileStream(PrcLst.Items(ndxFil).ToString, FileMode.Open, _
                                                FileAccess.Read, FileShare.ReadWrite)
      ' The stream is opened with FileShare.ReadWrite and disposed below only after scaling,
      ' because the copies are drawn from objImg while it is open.
      Dim objImg As Drawing.Bitmap
      Try
        ' On a load failure the stream is closed and the exception rethrown, which ends the whole
        ' batch through StartStop_Click's Finally.
        objImg = System.Drawing.Bitmap.FromStream(objOld)
      Catch
        objOld.Dispose()
        Throw
      End Try
      ' newImg starts as a copy so it is still usable after objImg is disposed when no rescale
      ' happens. It is drawn in full while the stream is open: a clone would still read the stream.
      Dim newImg As Drawing.Bitmap = New Drawing.Bitmap(objImg)

      'CHECK SCALE

      If SclApp.Checked Then

        'SET SCALE

        Dim tmpWid As Integer
        Dim tmpHgt As Integer

        'CHECK RELATIVE

        If SclRel.Checked Then

          'CALCULATE

          tmpWid = objImg.Width * CDbl(SclVal.Text)
          ' Relative factor: 0.5 on an 800x600 image gives 400x300, with the Double products
          ' rounded to Integer.
          tmpHgt = objImg.Height * CDbl(SclVal.Text)

        Else

          'USE ABSOLUTE

          tmpWid = CInt(SclWid.Text)
          ' Absolute size is taken as typed. CInt throws on non-numeric text.
          tmpHgt = CInt(SclHgt.Text)

        End If

        'CHECK SHAPE

        If Not tmpWid = objImg.Width Or Not tmpHgt = objImg.Height Then

          'NEW SHAPE

          newImg.Dispose()
          ' Only a changed size replaces the copy, redrawing the whole source scaled into the new
          ' canvas.
          newImg = New Drawing.Bitmap(tmpWid, tmpHgt)

          Dim g As System.Drawing.Graphics = Graphics.FromImage(newImg)

          g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBilinear

          g.DrawImage(objImg, New Rectangle(0, 0, newImg.Width, newImg.Height), 0, 0, _
                      objImg.Width, objImg.Height, GraphicsUnit.Pixel)

          g.Dispose()

          If Not objImg.Height = newImg.Height Then

            ' Every occurrence of the old height text in the full path is replaced. For example,
            ' icon_600.png scaled from 600 to 300 high is saved as icon_300.png.
            If strTmp.Contains(objImg.Height.ToString) Then
              strTmp = strTmp.Replace(objImg.Height.ToString, newImg.Height.ToString)
            End If
          End If

        End If

      End If

      'FREE

      objImg.Dispose()
      ' Releases the source file before rotation and saving, so the save can write over it.
      objOld.Dispose()

      'CHECK TILT

      If RotApp.Checked Then

        Dim mAng As Double
        Dim newBmp As Bitmap
        Dim gr As Graphics
        Dim rotPnt As Point
        Dim corPt0 As Point
        Dim corPt1 As Point
        Dim corPt2 As Point
        Dim deskewedImageCorners() As Point

        'GET ANGLE

        mAng = CDbl(RotVal.Text)

        'ROTATE

        If Not mAng = 0 Then

          ' The canvas keeps the unrotated size, so rotated corners outside it are clipped and the
          ' uncovered area stays blank.
          newBmp = New Bitmap(newImg.Width, newImg.Height)

          ' Center of the image, used to shift the origin-based corner points back onto the
          ' canvas.
          rotPnt = New Point(newImg.Width / 2, newImg.Height / 2)

          corPt0 = RotatePoint(New Point(-newImg.Width / 2, -newImg.Height / 2), mAng)
          corPt1 = RotatePoint(New Point(newImg.Width / 2, -newImg.Height / 2), mAng)
          corPt2 = RotatePoint(New Point(-newImg.Width / 2, newImg.Height / 2), mAng)

          ' DrawImage maps the upper-left, upper-right and lower-left corners to these three
          ' points, which rotates the image about rotPnt.
          deskewedImageCorners = New Point() {corPt0 + rotPnt, corPt1 + rotPnt, corPt2 + rotPnt}

          gr = Graphics.FromImage(newBmp)
          gr.DrawImage(newImg, deskewedImageCorners)
          gr.Dispose()
          newImg.Dispose()
          newImg = newBmp

        End If

      End If

      ' Only one effect is applied: grayscale takes precedence when both boxes are checked. Each
      ' effect is handed newImg, and no return value is used.
      If ColGra.Checked Then

        'GRAYSCALE

        DotNetSupp.GenImage.GrayScale(newImg)

      ElseIf ColInv.Checked Then

        'NEGATIVE

        DotNetSupp.GenImage.Negative(newImg)

      End If

      'CHECK CONVERT TYPE

      Select Case Path.GetExtension(strTmp).ToUpper

        'SAVE PNG

        Case ".PNG"

          ' Format follows strTmp's extension. Any other extension, such as .gif with conversion
          ' off, matches no case and nothing is written.
          newImg.Save(strTmp, System.Drawing.Imaging.ImageFormat.Png)

        Case ".TIF"

          'TIF

          newImg.Save(strTmp, System.Drawing.Imaging.ImageFormat.Tiff)

        Case ".BMP"

          'BMP

          newImg.Save(strTmp, System.Drawing.Imaging.ImageFormat.Bmp)

        Case ".JPG"

          'JPG

          newImg.Save(strTmp, System.Drawing.Imaging.ImageFormat.Jpeg)

      End Select

      'FREE

      newImg.Dispose()

    Next

    'SHOW COMPLETE

    ProLbl.Text = "100%"
    ' Reached only when the loop runs to completion, since Stop exits the sub earlier.
    ProBar.Value = 100

    'SHOW ARROW

    Me.Cursor = Cursors.Default

  End Sub

End Class
