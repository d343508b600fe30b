' Lets the user pick a picture file from a folder tree, shows a preview with its size, bit depth
' and file details, and inserts it into model space as a raster image. The Load handler restores
' the splitter, sets up the path options and clears the two start-up flags. Showing the form then
' fills the file list, and each later folder choice refills it. Picking a list entry stores the
' full path in ImgFil. Accept loads that file as an image definition, sizes it from pixels and
' resolution, rotates it and places it at the typed point.
Imports Bricscad.ApplicationServices
Imports Bricscad.EditorInput
Imports DotNetSupp
Imports Teigha.Geometry
Imports Teigha.DatabaseServices
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices
Imports System.IO

Public Class ImgAttach

    Private LstPth As String
    Private LstPag As String
    ''' <summary>
    ''' Both flags stay True until the Load handler finishes, so FileListFill ignores
    ''' folder-selection events raised while the form is being set up.
    ''' </summary>
    Private IsInit As Boolean = True
    Private IsLoad As Boolean = True
    ''' <summary>
    ''' Full path of the file last selected in the list; Accept loads whatever this holds.
    ''' </summary>
    Private ImgFil As String = ""
    Private ObjKey As String = "ImgAttFil"

#Disable Warning BC42105
#Disable Warning BC42505
#Disable Warning BC42105
    Private Sub Accept_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Accept.Click

        Dim BasPnt As New Point3d(GenStrings.ToDouble(InsHor.Text), GenStrings.ToDouble(InsVer.Text), 0)
        Dim AngRot As Double = GenStrings.ToDouble(RotAng.Text)
        Dim Scale As Double = GenStrings.ToDouble(SclFac.Text)
        Dim TrnObj As Boolean = ImgTrn.Checked
        Dim DwgDBs As Database = Application.DocumentManager.MdiActiveDocument.Database
        Dim AcDBTrn As Transaction
        Dim BlkTblRec As BlockTableRecord
        Dim RasImgDef As RasterImageDef
        Dim ImgWidMM As Double, ImgHgtMM As Double

        AcDBTrn = SupExtDatabase.ActDbs.TransactionManager.StartTransaction()
        Using (AcDBTrn)

            BlkTblRec = SupExtDatabase.ModelSpace(SupExtDatabase.ActDbs, OpenMode.ForWrite)
            RasImgDef = SupExtDatabase.ImageLoad(SupExtDatabase.ActDbs, ImgFil)
            Using RasImg As New RasterImage

                RasImg.SetDatabaseDefaults(SupExtDatabase.ActDbs)
                RasImg.ImageDefId = RasImgDef.ObjectId

                ' When the scale is zero or negative, the picture keeps its own size.
                If Scale <= 0 Then Scale = 1
                If Scale > 0 Then

                    'Image Dimensions (pixel size to mm * scale factor)
                    RasImgDef = AcDBTrn.GetObject(RasImgDef.ObjectId, OpenMode.ForWrite)
                    ' Pixel size is converted using the definition's resolution into inches, then
                    ' into the drawing's units (inches when unitless), and multiplied by the scale.
                    ' For example, 1000 px at 0.254 mm per pixel gives 25.4 / 0.254 = 100, then
                    ' 1000 / 100 = 10 inches, 254 in a millimetre drawing, and at scale 2 that is 508.
                    ImgWidMM = RasImgDef.Size.X / (25.4 / RasImgDef.ResolutionMMPerPixel.X) * SupExtUnits.UnitScale(UnitsValue.Inches, DwgDBs.Insunits) * Scale
                    ImgHgtMM = RasImgDef.Size.Y / (25.4 / RasImgDef.ResolutionMMPerPixel.Y) * SupExtUnits.UnitScale(UnitsValue.Inches, DwgDBs.Insunits) * Scale

                End If

                Dim AngCos As Double, AngSin As Double
                Dim UniVE As Vector3d
                Dim UniVN As Vector3d

                ' With no rotation the axis vectors are simply the width along X and the height
                ' along Y.
                If AngRot = 0 Then

                    UniVE = New Vector3d(ImgWidMM, 0, 0)
                    UniVN = New Vector3d(0, ImgHgtMM, 0)

                Else

                    ' Each axis is rotated about the insertion point: the width vector (W, 0)
                    ' becomes (W cos a, W sin a) and the height vector (0, H) becomes (-H sin a, H
                    ' cos a), so at 90 degrees a 10 by 5 picture gives (0, 10) and (-5, 0).
                    Dim AngRad As Double = GenMath.Deg2Rad(AngRot)
                    AngCos = Math.Cos(AngRad) * ImgWidMM - Math.Sin(AngRad) * 0
                    AngSin = Math.Sin(AngRad) * ImgWidMM + Math.Cos(AngRad) * 0
                    UniVE = New Vector3d(AngCos, AngSin, 0)
                    AngCos = Math.Cos(AngRad) * 0 - Math.Sin(AngRad) * ImgHgtMM
                    AngSin = Math.Sin(AngRad) * 0 + Math.Cos(AngRad) * ImgHgtMM
                    UniVN = New Vector3d(AngCos, AngSin, 0)

                End If

                ' The origin puts the picture's lower-left corner at BasPnt, and the lengths of
                ' the two vectors set its drawn width and height.
                RasImg.Orientation = New CoordinateSystem3d(BasPnt, UniVE, UniVN)
                BlkTblRec.AppendEntity(RasImg)

                ' The new entity is registered with the transaction right after it goes into model
                ' space so it is committed with it, and the definition is linked once the entity
                ' is in the database.
                AcDBTrn.AddNewlyCreatedDBObject(RasImg, True)
                RasImg.AssociateRasterDef(RasImgDef)
                RasImg.DisplayOptions = ImageDisplayOptions.Show Or ImageDisplayOptions.ShowUnAligned
                RasImg.ShowImage = True
                RasImg.ImageTransparency = TrnObj

                ' Index 1 is the Relative entry added at load, so the stored file name becomes a
                ' path relative to the drawing's own full path.
                If PthTyp.SelectedIndex() = 1 Then

                    Dim CurTag = GenSystem.GetRelativePath(SupExtEditor.DwgFull(SupExtEditor.ActEdt), ImgFil)
                    RasImgDef.SourceFileName = GenSystem.GetRelativePath(SupExtEditor.DwgFull(SupExtEditor.ActEdt), ImgFil)

                End If

            End Using

            AcDBTrn.Commit()

        End Using

        Me.Close()

    End Sub

    Private Sub Cancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Cancel.Click
        Me.Close()
    End Sub

    Private Sub DirTre_PathSelected(sender As Object, e As EventArgs) Handles DirTre.PathSelected
        If Not IsInit Then FileListFill()
    End Sub

    Private Sub LstVue_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles LstVue.SelectedIndexChanged

        Dim NewImg As Bitmap

        ' Clearing the selection raises this event too; with nothing selected nothing changes.
        If LstVue.SelectedItems.Count > 0 Then

            ' The wait cursor is set and events pumped so the change shows before the file is
            ' read.
            Me.Cursor = Cursors.WaitCursor
            GenSystem.DoEvents()

            ImgFil = IO.Path.Combine(DirTre.Path, LstVue.SelectedItems(0).Text)

            If File.Exists(ImgFil) Then

                'Image Preview
                Using InpImg As Bitmap = Image.FromFile(ImgFil)

                    If InpImg IsNot Nothing Then

                        ' The picture is copied into fresh bitmaps so the preview does not depend
                        ' on the image read from the file, which is disposed at the end of the
                        ' Using block.
                        Dim TmpBmp As New Bitmap(InpImg)
                        Dim OutBmp As New Bitmap(TmpBmp.Width, TmpBmp.Height)

                        'Information
                        ImgHgt.Text = InpImg.Height
                        ImgWid.Text = InpImg.Width
                        ImgBit.Text = GenImage.BitString(InpImg)

                        Dim NewGrph As Graphics = Graphics.FromImage(OutBmp)
                        NewGrph.DrawImage(TmpBmp, 0, 0)
                        NewGrph.Dispose()

                        'Preview
                        TmpBmp.Dispose()
                        If PreImg.Image IsNot Nothing Then PreImg.Image.Dispose()
                        PreImg.Image = OutBmp
                        PreImg.Visible = True

                    Else
                        PreImg.Visible = False
                    End If

                End Using

                'Information
                ImgNam.Text = _
                    Path.GetFileNameWithoutExtension(ImgFil)
                ' The size is shown in kilobytes with thousands separators, so 2,560,000 bytes
                ' gives 2500 and shows as 2,500KB.
                FilSiz.Text = _
                    Format(FileLen(ImgFil) / 1024, "###,###,###") & "KB"
                ' The first entry is shown as the date and the second as the time.
                Dim GetDate() As String = _
                    {FileDateTime(ImgFil).ToShortDateString(), FileDateTime(ImgFil).ToLongTimeString()}
                FilDat.Text = GetDate(0)
                FilTim.Text = GetDate(1)

            End If

            Me.Cursor = Cursors.Default
            GenSystem.DoEvents()

        End If
    End Sub

    Private Sub MainForm_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) _
        Handles MyBase.FormClosing

        ' The left panel's width is stored so the Load handler can restore it as the splitter
        ' distance next time.
        GenRegistry.RegPutValue("ZalvaVio", "AppGenSet", "FrmSpl", FrmSpl.Panel1.Width)

    End Sub

    Private Sub MainForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

        If SupExtEditor.DarkTheme(SupExtEditor.ActEdt) Then
            GenForms.SetDark(Me, AppSupport.AppUseBlu)
            DirTre.TreVue.ImageList = DirTre.ImgLgt
        End If
        ' Without a stored value the splitter sits 120 pixels from the form's right edge.
        FrmSpl.SplitterDistance = GenRegistry.RegGetValue("ZalvaVio", "AppGenSet", "FrmSpl", Me.Width - 120)

        PthTyp.Items.AddRange({"Absolute", "Relative"})
        PthTyp.Text = "Absolute"

        IsLoad = False
        IsInit = False

        ' DWGTITLED is 0 when the drawing has never been saved, so there is no drawing path to
        ' build a relative path from and only Absolute stays usable.
        If Application.GetSystemVariable("DWGTITLED") = 0 Then
            PthTyp.Enabled = False
        End If

        Cancel.Focus()

    End Sub

    ''' <summary>
    ''' The list is filled only once the form is visible, after Load has cleared both flags.
    ''' </summary>
    Private Sub MainForm_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Shown
        GenSystem.DoEvents()
        FileListFill()
    End Sub

    Private Sub ShoHlp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ShoHlp.Click
        SupExtEditor.ShowHelp(SupExtEditor.ActEdt, ObjKey)
    End Sub

    Private Sub FileListFill()

        Dim FlsNmm As String, FilExt As String
        Dim FlsInf As FileInfo

        ' Nothing happens before Load has finished, or when the tree's path is not an existing
        ' folder.
        If IsLoad OrElse IsInit OrElse Not Directory.Exists(DirTre.Path) Then Exit Sub

        'Load File Listings
        LstVue.Items.Clear()
        Dim DirInf As DirectoryInfo = New DirectoryInfo(DirTre.Path)
        For Each FlsInf In DirInf.GetFiles("*.*")
            FilExt = FlsInf.Extension.ToUpper
            ' Extensions are compared in upper case without the dot; any ending in MF, such as
            ' .EMF or .WMF, is left out even if the image extension list names it.
            If Not FilExt.EndsWith("MF") _
                    AndAlso GenImage.ImageExtensions().Contains(FilExt.Replace(".", "")) Then
                ' The item text is the bare file name, which the selection handler joins back onto
                ' the tree path.
                LstVue.Items.Add(FlsInf.Name, "IMAGE")
            End If
        Next

    End Sub

End Class
#Enable Warning BC42105
#Enable Warning BC42505
#Enable Warning BC42105
