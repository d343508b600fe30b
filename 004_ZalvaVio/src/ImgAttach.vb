' Lets the user browse a folder of image files, preview one, and attach it to model space of the
' active drawing as a raster image at a typed insertion point, rotation and scale. Choosing a file
' loads its preview and details and stores its full path in ImgFil. Accept then reads the form
' fields, builds the image inside one transaction and closes the form. IsLoad and IsInit stay True
' until the Load handler finishes, so list filling is skipped until setup is done, and Shown then
' fills the list. The splitter width is written to the registry on closing and read back on load.
Imports System.IO
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.ApplicationServices
Imports AcadApp = Autodesk.AutoCAD.ApplicationServices.Application

Imports DotNetSupp.GenSystem
Imports DotNetSupp.GenForms
Imports DotNetSupp.GenImage
Imports DotNetSupp.GenMath
Imports DotNetSupp.GenStrings
Imports DotNetSupp.GenRegistry

Public Class ImgAttach
    Private LstPth As String
    Private LstPag As String

    ''' <summary>
    ''' Both flags block FileListFill and the folder-change handler until MainForm_Load clears them.
    ''' </summary>
    Private IsInit As Boolean = True
    Private IsLoad As Boolean = True

    ''' <summary>
    ''' Stays empty until a list item is selected, and Accept attaches whatever path it holds.
    ''' </summary>
    Private ImgFil As String = ""
    Private ObjKey As String = "ImgAttFil"

    Private Sub Accept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Accept.Click
        Dim AcdDbs As Database
        Dim InsPnt As Point3d
        Dim RotVal As Double
        Dim SclVal As Double
        Dim ImgTra As Boolean

        Dim BlkTrn As BlockTableRecord
        Dim RasImgDef As RasterImageDef

        Dim xSclVal As Double
        Dim ySclVal As Double

        Dim xLen As Vector3d
        Dim yLen As Vector3d

        Dim rLen As Double
        Dim hLen As Double
        Dim ThePnt As Double

        Dim RelPth As String

        ' Z is fixed at 0, so the image always lies in the XY plane.
        InsPnt = New Point3d(ToDouble(InsHor.Text), ToDouble(InsVer.Text), 0.0#)
        RotVal = ToDouble(RotAng.Text)
        SclVal = ToDouble(SclFac.Text)
        ImgTra = ImgTrn.Checked

        AcdDbs = AcadApp.DocumentManager.MdiActiveDocument.Database

        Using AcdTrn As Transaction = ActDbs.TransactionManager.StartTransaction()

            BlkTrn = ModelSpace(ActDbs, OpenMode.ForWrite)

            RasImgDef = ImageLoad(ActDbs, ImgFil)

            Using RasImg As New RasterImage()

                RasImg.SetDatabaseDefaults(ActDbs)
                RasImg.ImageDefId = RasImgDef.ObjectId

                    RasImgDef = AcdTrn.GetObject(RasImgDef.ObjectId, OpenMode.ForWrite)

                    ' Gives the image size in inches. For example, 0.254 mm per pixel is 25.4 /
                    ' 0.254 = 100 pixels per inch, so a 1000-pixel-wide image gives xSclVal = 10.
                    xSclVal = RasImgDef.Size.X / (25.4 / RasImgDef.ResolutionMMPerPixel.X)
                    ySclVal = RasImgDef.Size.Y / (25.4 / RasImgDef.ResolutionMMPerPixel.Y)

                ' A zero or negative factor keeps the native size, while 2 turns the 10 above into
                ' 20.
                If SclVal > 0 Then
                    xSclVal = xSclVal * SclVal
                    ySclVal = ySclVal * SclVal

                End If

                '************************************************************************************
                ' Determine Lengths relative to X & Y using scales and Rotation
                '************************************************************************************

                If RotVal = 0.0# Then
                    xLen = New Vector3d(xSclVal, 0.0#, 0.0#)
                    yLen = New Vector3d(0.0#, ySclVal, 0.0#)
                Else

                    'Define rotation angle in radians
                    rLen = Deg2Rad(RotVal)

                    ' Rotates the width vector (xSclVal, 0) by the angle, so at 90 degrees it
                    ' becomes about (0, xSclVal).
                    ThePnt = Math.Cos(rLen) * xSclVal - Math.Sin(rLen) * 0.0#
                    hLen = Math.Sin(rLen) * xSclVal + Math.Cos(rLen) * 0.0#
                    xLen = New Vector3d(ThePnt, hLen, 0.0#)

                    ' Rotates the height vector (0, ySclVal), giving (-sin·y, cos·y). At 90
                    ' degrees that is about (-ySclVal, 0), so the two vectors stay perpendicular.
                    ThePnt = Math.Cos(rLen) * 0.0# - Math.Sin(rLen) * ySclVal
                    hLen = Math.Sin(rLen) * 0.0# + Math.Cos(rLen) * ySclVal
                    yLen = New Vector3d(ThePnt, hLen, 0.0#)

                End If

                '************************************************************************************
                ' Set Origin & Scale / Rotation on Raster Image
                '************************************************************************************

                With RasImg
                    ' The insertion point is the image origin, and the two vectors set both its
                    ' drawn size and its rotation.
                    .Orientation = New CoordinateSystem3d(InsPnt, xLen, yLen)
                    ' The entity is appended and registered with the transaction first, so it
                    ' belongs to the database before it is tied to its definition.
                    BlkTrn.AppendEntity(RasImg)
                    AcdTrn.AddNewlyCreatedDBObject(RasImg, True)
                    RasImg.AssociateRasterDef(RasImgDef)
                    RasImg.ImageTransparency = ImgTra
                    ' Index 1 is "Relative" in the list filled by Load. Only then is the
                    ' definition's source path replaced by one relative to the drawing file.
                    If PthTyp.SelectedIndex = 1 Then
                        RelPth = GetRelativePath(DwgFull(ActEdt), ImgFil)
                        RasImgDef.SourceFileName = GetRelativePath(DwgFull(ActEdt), ImgFil)
                    End If
                End With

            End Using

            ' Without the commit, disposing the transaction discards the new image.
            AcdTrn.Commit()
        End Using

        Close()

    End Sub

    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
        Close()
    End Sub

    Private Sub DirTre_PathSelected(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If IsInit = True Then Exit Sub

        FileListFill()

    End Sub

    Private Sub FileListFill()

        If IsLoad = True Then Exit Sub
        If IsInit = True Then Exit Sub
        If Directory.Exists(DirTre.Path) = False Then Exit Sub

        LstVue.Items.Clear()

        Dim NamDir As New DirectoryInfo(DirTre.Path)

        For Each NamFil As FileInfo In NamDir.GetFiles("*.*")
            ' Extensions ending in "MF", such as ".EMF" or ".WMF", are skipped even if
            ' ImageExtensions lists them. Others are uppercased and stripped of the dot, so ".png"
            ' is matched as "PNG".
            If NamFil.Extension.ToUpper.EndsWith("MF") = False Then
                If ImageExtensions.Contains(NamFil.Extension.ToUpper.Replace(".", "")) Then
                    LstVue.Items.Add(NamFil.Name, "IMAGE")
                End If
            End If
        Next NamFil

    End Sub

    Private Sub LstVue_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstVue.SelectedIndexChanged

        Dim AryPrp() As String

        If LstVue.SelectedItems.Count <= 0 Then Exit Sub
        Me.Cursor = Cursors.WaitCursor
        DoEvents()

        ImgFil = DirTre.Path & "\" & LstVue.SelectedItems(0).Text

        If File.Exists(ImgFil) = True Then

            Using BmpFil As Bitmap = Image.FromFile(ImgFil)
                If BmpFil Is Nothing = False Then

                    ' The pixels are copied into a new bitmap so that the preview does not hold
                    ' the file open after BmpFil is disposed.
                    Dim BmpTmp As New Bitmap(BmpFil)
                    Dim NewBmp As Object = New Bitmap(BmpTmp.Width, BmpTmp.Height)
                    ImgHgt.Text = BmpFil.Height
                    ImgWid.Text = BmpFil.Width

                    ImgBit.Text = BitString(BmpFil)

                    Dim TmpGfx As Graphics = Graphics.FromImage(NewBmp)
                    TmpGfx.DrawImage(BmpTmp, 0, 0)
                    TmpGfx.Dispose()

                    BmpTmp.Dispose()

                    ' Frees the previous preview before it is replaced.
                    If PreImg.Image IsNot Nothing Then PreImg.Image.Dispose()
                    PreImg.Image = NewBmp
                    PreImg.Visible = True

                Else
                    PreImg.Visible = False
                End If
            End Using

            ImgNam.Text = Path.GetFileNameWithoutExtension(ImgFil)

            ' Converts bytes to kilobytes. For example, 2,560,000 bytes shows as "2,500KB".
            FilSiz.Text = Format(FileLen(ImgFil) / 1024, "###,###,###") & "KB"
            ' Splits the date-time text on spaces into a date part and an optional time part. The
            ' time is left blank when no space is present.
            AryPrp = Split(FileDateTime(ImgFil), " ")

            FilDat.Text = AryPrp(0)
            If UBound(AryPrp) >= 1 Then
                FilTim.Text = AryPrp(1)
            Else
                FilTim.Text = ""
            End If

        End If

        Me.Cursor = Cursors.Default
        DoEvents()

    End Sub

    Private Sub MainForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' Load reads this value back, defaulting to the form width minus 120.
        RegPutValue("ZalvaVio", "AppGenSet", "FrmSpl", FrmSpl.Panel1.Width)

    End Sub

    Private Sub MainForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' In dark theme the tree switches to its light icon set.
        If DarkTheme(ActEdt) = True Then
            SetDark(Me, AppUseBlu)
            DirTre.TreVue.ImageList = DirTre.ImgLgt
        End If

        FrmSpl.SplitterDistance = CInt(RegGetValue("ZalvaVio", "AppGenSet", "FrmSpl", Me.Width - 120))

        PthTyp.Items.AddRange(New String() {"Absolute", "Relative"})
        PthTyp.Text = "Absolute"

        IsLoad = False
        IsInit = False

        ' DWGTITLED is 0 for a drawing that has never been saved, which has no path to make a
        ' relative path from. The path type then stays "Absolute".
        If AcadApp.GetSystemVariable("DWGTITLED") = 0 Then
            PthTyp.Enabled = False
        End If

        Cancel.Focus()

    End Sub

    Private Sub MainForm_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        ' Lets the form finish painting before the file list is filled.
        DoEvents()

        FileListFill()

    End Sub

    Private Sub ShoHlp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShoHlp.Click

        ' ObjKey selects the help entry shown.
        ShowHelp(ActEdt, ObjKey)

    End Sub

End Class
