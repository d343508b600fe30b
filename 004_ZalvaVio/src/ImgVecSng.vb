Imports DotNetSupp

Public Class ImgVecSng
#Region "Common Data"

    Private ObjKey As String = "ImgVecSng"
#End Region
#Region "Form Action"

    Public Sub New()

        InitializeComponent()

        ' OK is wired here rather than with a Handles clause; adding one as well would run
        ' Accept_Click twice.
        AddHandler Accept.Click, AddressOf Accept_Click

    End Sub

    ''' <summary>
    ''' Traces the image with the outside vectorizer (imagvect.exe beside the plug-in), as PdfReader
    ''' does, draws its vectors into an anonymous block and inserts that at the point, scale and
    ''' rotation (degrees) given. When the vectorizer writes nothing, nothing is drawn.
    ''' </summary>
    Private Sub Accept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim OutFil As String = IO.Path.GetTempPath & "tempvect.ivo"

        ' check image file
        If IO.File.Exists(FilTxt.Text) = False Then
            MsgBox("Select an image file first!", MsgBoxStyle.Exclamation, Me.Text)
            Exit Sub
        End If

        ' run vectorizer
        IO.File.Delete(OutFil)
        Using VecPrc As New Process
            VecPrc.StartInfo.UseShellExecute = False
            VecPrc.StartInfo.CreateNoWindow = True
            VecPrc.StartInfo.Arguments = GenStrings.InQuotes(FilTxt.Text, """") & " " & GenStrings.InQuotes(OutFil, """")
            VecPrc.StartInfo.WorkingDirectory = My.Application.Info.DirectoryPath
            VecPrc.StartInfo.FileName = "imagvect.exe"
            VecPrc.Start() : VecPrc.WaitForExit()
        End Using
        If IO.File.Exists(OutFil) = False Then
            MsgBox("No vectors were made from this image!", MsgBoxStyle.Exclamation, Me.Text)
            Exit Sub
        End If

        ' draw vectors in pixel units into a block and insert it
        Dim BlkNam As String = GenOther.BlockAddAnonX()
        GenDrawObjs.DbDrawObjects(SupExtDatabase.ActDbs, BlkNam, ExtVectorize.ReadVectFile(OutFil), "DSMW_XDATA")
        IO.File.Delete(OutFil)
        Dim InsObj As New GenTypeDef.DsInsertX With {.BlkNam = BlkNam, .Rotate = GenDouble.ToRadians(GenStrings.ToDouble(InsRot.Text))}
        InsObj.InsPnt.X = GenStrings.ToDouble(InsHor.Text) : InsObj.InsPnt.Y = GenStrings.ToDouble(InsVer.Text)
        InsObj.Scale.X = GenStrings.ToDouble(InsScl.Text) : InsObj.Scale.Y = InsObj.Scale.X : InsObj.Scale.Z = InsObj.Scale.X
        GenDrawObjs.DbDrawObjects(SupExtDatabase.ActDbs, "Model", New List(Of Object) From {InsObj}, "DSMW_XDATA")

        ' close dialog
        Me.Close()

    End Sub

    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click

        ' close dialog
        Me.Close()

    End Sub

    ''' <summary>
    ''' Result 1 is DialogResult.OK. The old preview is disposed first because Image.FromFile keeps
    ''' its file open until the image is disposed.
    ''' </summary>
    Private Sub FilLod_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FilLod.Click
        Dim OpnDlg As New OpenFileDialog()

        ' set up file dialog
        OpnDlg.Filter = "All Supported Formats|*.bmp;*.emf;*.gif;*.ico;*.jpg;*.png;*.tif;*.wmf|" &
            "Windows Bitmap (*.bmp)|*.bmp|Enhanced Metafile (*.emf)|*.emf|CompuServe Gif (*.gif)|*.gif|" &
            "Windows Icon (*.ico)|*.ico|Joint Photographic Experts Group (*.jpg)|*.jpg|" &
            "Portable Network Graphics (*.png)|*.png|Tagged Image File (*.tif)|*.tif|Windows Metafile (*.wmf)|*.wmf"
        OpnDlg.Title = "Select Image File"

        ' show open dialog
        If OpnDlg.ShowDialog() = DialogResult.OK Then

            ' get file name
            FilTxt.Text = OpnDlg.FileName

            ' dispose of old image and reset
            If PreImg.Image IsNot Nothing Then PreImg.Image.Dispose() : PreImg.Image = Nothing

            ' load image
            PreImg.Image = Image.FromFile(FilTxt.Text)

            ' allow refresh
            GenSystem.DoEvents()
        End If

    End Sub

    Private Sub Help_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Help.Click

        ' show help
        ShowHelp(ActEdt, ObjKey)

    End Sub

    ''' <summary>
    ''' Defaults are set before the default file is read so that file, when present, overrides them.
    ''' </summary>
    Private Sub MainForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim PrmFil As String

        ' set form theme
        If DarkTheme(ActEdt) = True Then
            GenForms.SetDark(Me, AppUseBlu)
        End If

        ' set defaults
        StrVal.Text = "1.0"
        ' A drop-down list has no selection until one is set; index 0 is horizontal.
        FilPat.SelectedIndex = 0

        ' set system default file
        PrmFil = My.Application.Info.DirectoryPath & "\data\default.tvs"

        ' use it if it exists
        If IO.File.Exists(PrmFil) = True Then ParamLoad(PrmFil)

    End Sub

    Private Sub ParamLoad(ByVal FilNam As String)
        Dim InpLin As String
        Dim TypInt As Integer

        ' exit if no file
        If IO.File.Exists(FilNam) = False Then Exit Sub

        ' open parameter file
        Using rdr As New IO.StreamReader(FilNam)

            ' skip first few lines
            InpLin = rdr.ReadLine
            ' The name and version lines are read and discarded, not checked.
            InpLin = rdr.ReadLine

            ' get trace type
            TypInt = CInt(rdr.ReadLine)
            ' Any value other than 1 selects outline trace.
            If TypInt = 1 Then
                TypCen.Checked = True
            Else
                TypOut.Checked = True
            End If

            ' get straighten
            StrVal.Text = rdr.ReadLine

            ' get detect curve
            DetCrv.Checked = CBool(rdr.ReadLine)

            ' get connect adjacent
            ConAdj.Checked = CBool(rdr.ReadLine)

            ' get connect distance
            ConDis.Text = rdr.ReadLine

            ' get delete short
            ShtDel.Checked = CBool(rdr.ReadLine)

            ' get short length
            ShtLen.Text = rdr.ReadLine

            ' get fill flag
            FilTog.Checked = CBool(rdr.ReadLine)

            ' get fill pattern
            FilPat.SelectedIndex = CInt(rdr.ReadLine)

            ' get fill spacing
            FilScl.Text = rdr.ReadLine

            ' close file
            rdr.Close()

        End Using

    End Sub

    ''' <summary>
    ''' Line order here is the file format and must match ParamLoad read for read: name, format
    ''' version, trace type, straighten, then the centerline and outline options. Booleans go out as
    ''' "True" or "False", which CBool reads back.
    ''' </summary>
    Private Sub ParamSave(ByVal FilNam As String)

        ' open parameter file
        Using wrt As New IO.StreamWriter(FilNam)

            ' write parameters
            wrt.WriteLine("Vectorize")
            wrt.WriteLine("1.0")
            ' 1 marks centerline and 0 outline, the values ParamLoad tests for.
            wrt.WriteLine(IIf(TypCen.Checked = True, "1", "0"))
            wrt.WriteLine(StrVal.Text)
            wrt.WriteLine(CStr(DetCrv.Checked))
            wrt.WriteLine(CStr(ConAdj.Checked))
            wrt.WriteLine(ConDis.Text)
            wrt.WriteLine(CStr(ShtDel.Checked))
            wrt.WriteLine(ShtLen.Text)
            wrt.WriteLine(CStr(FilTog.Checked))
            ' Index into horizontal, vertical, cross; loading a value outside 0 to 2 throws when
            ' set on the combo.
            wrt.WriteLine(CStr(FilPat.SelectedIndex))
            wrt.WriteLine(FilScl.Text)

            ' close file
            wrt.Close()

        End Using

    End Sub

    Private Sub TypCen_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TypCen.CheckedChanged

        ' enable/disable fields
        CenFrm.Enabled = True
        OutFrm.Enabled = False

    End Sub

    Private Sub TypOut_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TypOut.CheckedChanged

        ' enable/disable fields
        CenFrm.Enabled = False
        OutFrm.Enabled = True

    End Sub

    Private Sub SetLod_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetLod.Click
        Dim OpnDlg As New OpenFileDialog()

        ' set up file dialog
        OpnDlg.Filter = "ZalvaVio Vectorize Settings (*.tvs)|*.tvs"
        OpnDlg.Title = "Select Settings File"
        OpnDlg.InitialDirectory = My.Application.Info.DirectoryPath & "\Data"
        OpnDlg.RestoreDirectory = True

        ' show open dialog
        If OpnDlg.ShowDialog() = DialogResult.OK Then ParamLoad(OpnDlg.FileName)

    End Sub

    Private Sub SetSav_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetSav.Click
        Dim SavDlg As New SaveFileDialog()

        ' set up file dialog
        SavDlg.Filter = "ZalvaVio Vectorize Settings (*.tvs)|*.tvs"
        SavDlg.Title = "Designate Settings File"
        SavDlg.InitialDirectory = My.Application.Info.DirectoryPath & "\Data"
        SavDlg.RestoreDirectory = True

        ' show save dialog
        If SavDlg.ShowDialog = DialogResult.OK Then ParamSave(SavDlg.FileName)

    End Sub

    ''' <summary>
    ''' The form is hidden so the drawing can take the pick, and shown again whether or not a point
    ''' was given.
    ''' </summary>
    Private Sub InsPik_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InsPik.Click
        Dim BasPnt As New GenTypeDef.PointXYZ
        Dim UsrPnt As New GenTypeDef.PointXYZ

        ' hide form
        Me.Hide()

        ' prompt for base point
        If AcdApp.PmtGetPoint("DS> Pick Insertion Point: ", BasPnt, UsrPnt, False, False) = True Then
            ' Only X and Y are kept; the picked Z is dropped.
            InsHor.Text = UsrPnt.X.ToString.Trim
            InsVer.Text = UsrPnt.Y.ToString.Trim
        End If

        ' show form
        Me.Show()

    End Sub
#End Region

End Class
