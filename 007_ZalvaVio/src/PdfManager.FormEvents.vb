Imports DotNetSupp
Imports O2S.Components

Partial Public Class PdfManager
  Inherits System.Windows.Forms.Form

  ''' <summary>
  ''' The check boxes and text boxes declared here are restored in MainForm_Load and written back in
  ''' MainForm_FormClosing under registry value names equal to the control names. The labels are not
  ''' stored.
  ''' </summary>
  Public WithEvents ImpPth As System.Windows.Forms.CheckBox
  Public WithEvents ImpImg As System.Windows.Forms.CheckBox
  Public WithEvents Label2 As System.Windows.Forms.Label
  Public WithEvents ImpFil As System.Windows.Forms.CheckBox
  Public WithEvents ImpTxt As System.Windows.Forms.CheckBox
  Public WithEvents ImgCon As System.Windows.Forms.CheckBox
  Public WithEvents ClsCom As System.Windows.Forms.CheckBox
  Public WithEvents Label5 As System.Windows.Forms.Label
  Public WithEvents SubFol As System.Windows.Forms.TextBox
  Public WithEvents Label7 As System.Windows.Forms.Label
  Public WithEvents InsGap As System.Windows.Forms.TextBox
  Public WithEvents ImgOcr As System.Windows.Forms.CheckBox
  Public WithEvents TxtPar As System.Windows.Forms.CheckBox

  ''' <summary>
  ''' Each value goes under the "ZalvaVio" section and ObjKey, mirroring the reads in MainForm_Load.
  ''' A new option must be added in both places with the same value name and a default on the read
  ''' side.
  ''' </summary>
  Private Sub MainForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
    ' The splitter is saved as the width of Panel1, which MainForm_Load puts back as
    ' SplitterDistance.
    GenRegistry.RegPutValue("ZalvaVio", ObjKey, "SplCon", SplCon.Panel1.Width)
    GenRegistry.RegPutValue("ZalvaVio", ObjKey, "ImgFmt", ImgFmt)
    GenRegistry.RegPutValue("ZalvaVio", ObjKey, "ImgRes", ImgRes)
    GenRegistry.RegPutValue("ZalvaVio", ObjKey, "ImgExt", ImgExt.Text)
    GenRegistry.RegPutValue("ZalvaVio", ObjKey, "InsGap", InsGap.Text)
    GenRegistry.RegPutValue("ZalvaVio", ObjKey, "InsScl", InsScl.Text)
    GenRegistry.RegPutValue("ZalvaVio", ObjKey, "InsRot", InsRot.Text)
    GenRegistry.RegPutValue("ZalvaVio", ObjKey, "SubFol", SubFol.Text)
    GenRegistry.RegPutValue("ZalvaVio", ObjKey, "TotPix", TotPix.Text)
    GenRegistry.RegPutValue("ZalvaVio", ObjKey, "BakSol", BakSol.Checked)
    GenRegistry.RegPutValue("ZalvaVio", ObjKey, "ClsCom", ClsCom.Checked)
    GenRegistry.RegPutValue("ZalvaVio", ObjKey, "CnvRnd", CnvRnd.Checked)
    GenRegistry.RegPutValue("ZalvaVio", ObjKey, "ImgCon", ImgCon.Checked)
    GenRegistry.RegPutValue("ZalvaVio", ObjKey, "ImgOcr", ImgOcr.Checked)
    GenRegistry.RegPutValue("ZalvaVio", ObjKey, "ImgVec", ImgVec.Checked)
    GenRegistry.RegPutValue("ZalvaVio", ObjKey, "ImpFil", ImpFil.Checked)
    GenRegistry.RegPutValue("ZalvaVio", ObjKey, "ImpImg", ImpImg.Checked)
    GenRegistry.RegPutValue("ZalvaVio", ObjKey, "ImpPth", ImpPth.Checked)
    GenRegistry.RegPutValue("ZalvaVio", ObjKey, "ImpTxt", ImpTxt.Checked)
    GenRegistry.RegPutValue("ZalvaVio", ObjKey, "InsExp", InsExp.Checked)
    GenRegistry.RegPutValue("ZalvaVio", ObjKey, "TxtPar", TxtPar.Checked)
    GenRegistry.RegPutValue("ZalvaVio", ObjKey, "UseWgt", UseWgt.Checked)
    GenRegistry.RegPutValue("ZalvaVio", ObjKey, "ZomExt", ZomExt.Checked)
    ' The viewer document is closed and disposed only after every setting has been written.
    VueDoc.Close()
    VueDoc.Dispose()
  End Sub

  ''' <summary>
  ''' Escape runs the normal close path, so FormClosing still saves the settings. KeyPreview, set in
  ''' MainForm_Load, lets the form see the key while a child control has focus.
  ''' </summary>
  Private Sub MainForm_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
    Select Case e.KeyCode
      Case Keys.Escape
        Me.Close()
    End Select
  End Sub

  Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    If DarkTheme(ActEdt) Then SetDark(Me, AppUseBlu)

    ' The viewer's serial number comes from a project resource before any document is loaded.
    VueDoc.SerialNumber = My.Resources.PdfVueSer

    ' The default is the current Panel1 width, so a first run with nothing stored keeps the
    ' designer layout.
    SplCon.SplitterDistance = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "SplCon", SplCon.Panel1.Width)

    'Setup
    'Setting combo boxes
    'Image Extensions
    ImgExt.Items.AddRange(New String() {"BMP", "GIF", "JPG", "PNG", "TIF"})

    'PDF Treeview
    TopNod = PdfTre.Nodes.Add("Main", "PDF Files", "TopNod", "TopNod")

    ' ImgCheck and ResCheck tick the matching menu items. Format pads the stored resolution to
    ' three digits, so a stored 25 becomes "025" and matches the Res025 case.
    ImgFmt = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "ImgFmt", "PNG")
    ImgRes = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "ImgRes", "100")
    ImgCheck(ImgFmt)
    ResCheck(Format(ImgRes, "000"))
    RotAng.Text = "0"
    ImgExt.Text = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "ImgExt", "PNG")
    InsGap.Text = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "InsGap", "25.0")
    InsScl.Text = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "InsScl", "1.0")
    InsRot.Text = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "InsRot", "0.0")
    SubFol.Text = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "SubFol", "")
    TotPix.Text = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "TotPix", "")
    ' Unchecked is the default here, except for the four import options and ZomExt, which default
    ' to checked.
    BakSol.Checked = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "BakSol", False)
    ClsCom.Checked = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "ClsCom", False)
    CnvRnd.Checked = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "CnvRnd", False)
    ImgCon.Checked = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "ImgCon", False)
    ImgOcr.Checked = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "ImgOcr", False)
    ImgVec.Checked = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "ImgVec", False)
    ImpFil.Checked = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "ImpFil", True)
    ImpImg.Checked = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "ImpImg", True)
    ImpPth.Checked = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "ImpPth", True)
    ImpTxt.Checked = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "ImpTxt", True)
    InsExp.Checked = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "InsExp", False)
    TxtPar.Checked = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "TxtPar", False)
    UseWgt.Checked = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "UseWgt", False)
    ZomExt.Checked = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "ZomExt", True)
    VueWin.ZoomMode = PDFView4NET.PDFZoomMode.Custom

    KeyPreview = True

    ' FrmOpt picks the starting tab. LstPag is seeded so the first TabCon_Selected compares
    ' against a real tab name.
    TabCon.SelectedTab = TabCon.TabPages(FrmOpt)
    LstPag = TabCon.SelectedTab.Text

    ' Process stays disabled until FilLod_Click lists at least one page.
    Process.Enabled = False
    ' Clearing IsInit lets the tab and page-list handlers act; they skip their work while it is
    ' True.
    IsInit = False

    ' OCR is offered only when tesseract.exe is in the program folder. Without it, the OCR option
    ' is disabled and the download button stays available.
    If IO.File.Exists(My.Application.Info.DirectoryPath & "\tesseract.exe") Then
      WebLod.Enabled = False
    Else
      ImgOcr.Enabled = False
    End If
  End Sub

  Private Sub MainForm_Shown(sender As Object, e As EventArgs) Handles Me.Shown
    ' The handler ignores its arguments, so passing Nothing here just sizes the progress bar for
    ' the first layout.
    MainSplit_SplitterMoved(Nothing, Nothing)
  End Sub

  Private Sub MainSplit_SplitterMoved(sender As Object, e As System.Windows.Forms.SplitterEventArgs) Handles SplCon.SplitterMoved
    ' The bar takes the status strip width left beside the label, less 6 pixels. For example, a
    ' strip of 400 and a label of 120 give 274.
    ProBar.Width = PdfSta.Width - ProLab.Width - 6
  End Sub

  Private Sub ShoHlp_Click(sender As Object, e As EventArgs) Handles ShoHlp.Click
    ShowHelp(ActEdt, ObjKey)
  End Sub

  Private Sub TabCon_Selected(sender As Object, e As TabControlEventArgs) Handles TabCon.Selected
    ' Closes active document in viewer when switching between tabs other than Settings
    If Not IsInit Then
      If LstPag <> "Settings" Then
        If TabCon.SelectedTab.Text <> "Settings" Then
          VueWin.Document.Close()
        End If
      End If
    End If
    ' LstPag is updated even while IsInit is set, so the next switch knows which tab was left.
    LstPag = TabCon.SelectedTab.Text
  End Sub

  Private Sub WebLod_Click(sender As Object, e As EventArgs) Handles WebLod.Click
    Dim dlRuslt As MsgBoxResult
    dlRuslt = MsgBox("This will download additional files to your ZalvaVio program folder necessary for optical character recognition.   These files are 17.5mb zipped and require a (non firewalled) internet connection to download." & vbCrLf & vbCrLf & "Do you want to continue?", MsgBoxStyle.OkCancel, "Download OCR Support")
    ' Cancel leaves the form unchanged.
    If dlRuslt = MsgBoxResult.Ok Then
      Dim dlUrl As String
      Dim dlPth As String
      dlUrl = "https://downloads.example/patches/zalvavio/tesseract.zip"
      dlPth = IO.Path.GetTempPath & "tesseract.zip"
      Try
      ' Any earlier copy in the temp folder is removed first, so the File.Exists check below
      ' reflects this download only.
      IO.File.Delete(dlPth)
      Dim strStp As String
      Dim dtmNow As Date
      dtmNow = Now
      strStp = "DS> Downloading OCR Support ... "
      ' The step text is echoed before the blocking call, and again afterwards with the elapsed
      ' time. For example, 2.35 seconds prints as "2.350 Seconds". DoEvents lets the text show
      ' first.
      EchoString(ActEdt, strStp, False)
      DoEvents()
      My.Computer.Network.DownloadFile(dlUrl, dlPth)
      EchoString(ActEdt, strStp & Now.Subtract(dtmNow).TotalSeconds.ToString("0.000 Seconds"), True)
      DoEvents()
      If IO.File.Exists(dlPth) Then
        dtmNow = Now
        strStp = "DS> Extracting OCR Support ... "
        EchoString(ActEdt, strStp, False)
        DoEvents()
        ' The archive is unpacked into the program folder, where MainForm_Load looks for
        ' tesseract.exe. The buttons are then switched the way Load would switch them on the next
        ' start.
        DecompressZip(dlPth, My.Application.Info.DirectoryPath)
        IO.File.Delete(dlPth)
        EchoString(ActEdt, strStp & Now.Subtract(dtmNow).TotalSeconds.ToString("0.000 Seconds"), True)
        DoEvents()
        WebLod.Enabled = False
        ImgOcr.Enabled = True
      End If
      Catch ex As Exception
        ' A failure in deleting, downloading or extracting shows its message. Because the button
        ' states are changed only at the end of the Try, OCR stays disabled.
        MsgBox(ex.Message, MsgBoxStyle.OkOnly, "Download OCR Support")
      End Try
    End If
  End Sub

  Private Sub FilLod_Click(sender As Object, e As EventArgs) Handles FilLod.Click
    Dim strSrc As String
    Dim objSdg As New OpenFileDialog()
    objSdg.Filter = "Adobe Portable Document Files (*.pdf)|*.pdf"
    objSdg.Title = "Select File"
    If objSdg.ShowDialog() = Windows.Forms.DialogResult.OK Then
      strSrc = objSdg.FileName
      Cursor = Cursors.WaitCursor : DoEvents()
      VueWin.Cursor = Cursors.WaitCursor : DoEvents()
      Try
        PdfFil = strSrc
        ' The list gets one entry per page. Selecting index 0 raises PagLst_SelectedIndexChanged,
        ' which shows the first page.
        PagLst.Items.Clear()
        VueDoc.Load(strSrc)
        Dim intCnt As Short
        For intCnt = 1 To VueDoc.PageCount
          PagLst.Items.Add("Page " & intCnt.ToString)
        Next
        PagLst.SelectedIndex = 0
        Me.Text = "ZalvaVio PDF Import [" & PdfFil & "]"
        Process.Enabled = True
      Catch ex As Exception
        MsgBox(ex.ToString)
        PagLst.Items.Clear()
      Finally
        ' The viewer's zoom is copied into ZomPer whether or not the load succeeded.
        ZomPer.Text = CInt(VueWin.Zoom)
      End Try
      VueWin.Cursor = Cursors.Default : DoEvents()
      Cursor = Cursors.Default : DoEvents()
      ' A failed load clears the list in the Catch, so Process ends up disabled.
      Process.Enabled = PagLst.Items.Count > 0
    End If
  End Sub

  Private Sub PagLst_SelectedIndexChanged(sender As Object, e As EventArgs) Handles PagLst.SelectedIndexChanged
    If Not IsInit Then
      ' Only a single selection moves the viewer. With several pages selected, only the count is
      ' shown; three pages give "(3) Pages Selected".
      If PagLst.SelectedItems.Count = 1 Then
        Cursor = Cursors.WaitCursor : DoEvents()
        VueWin.SuspendLayout()
        VueWin.ZoomMode = PDFView4NET.PDFZoomMode.ZoomToHeight
        VueWin.ZoomMode = PDFView4NET.PDFZoomMode.ZoomToWidth
        VueWin.ZoomMode = PDFView4NET.PDFZoomMode.Custom
        VueWin.PageNumber = PagLst.SelectedIndex
        VueWin.ResumeLayout()
        Cursor = Cursors.Default : DoEvents()
        ' The page's stored rotation is shown in RotAng in degrees. A rotation not listed leaves
        ' the previous text.
        Select Case VueWin.Document.Pages(VueWin.PageNumber).Rotation
          Case PDFView4NET.PDFPageRotation.Clockwise0
            RotAng.Text = "0"
          Case PDFView4NET.PDFPageRotation.Clockwise90
            RotAng.Text = "90"
          Case PDFView4NET.PDFPageRotation.Clockwise180
            RotAng.Text = "180"
          Case PDFView4NET.PDFPageRotation.Clockwise270
            RotAng.Text = "270"
        End Select
        ' The label is one-based, so index 0 shows 1.
        PagLab.Text = PagLst.SelectedIndex + 1
        PagSta.Text = "(1) Page Selected"
      Else
        PagSta.Text = "(" & PagLst.SelectedItems.Count & ") Pages Selected"
      End If
    End If
  End Sub

End Class
