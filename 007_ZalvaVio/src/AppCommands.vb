Imports System.IO
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Windows.Forms
Imports System.Drawing.Text
Imports System.Runtime.InteropServices
Imports Teigha.Runtime
Imports Bricscad.ApplicationServices
Imports Bricscad.EditorInput
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports DotNetSupp
Imports DotNetSupp.GenRegistry
Imports DotNetSupp.GenStrings
Imports BricscadSupp.SupExtEditor
Imports BricscadSupp.SupExtAcap
Imports BricscadSupp.SupExtDatabase
Imports System.Windows.Markup
Imports Application = Bricscad.ApplicationServices.Application
''' <summary>
''' Entry points for every command and scripting-language function the plug-in registers. Nearly
''' every command first calls SysLicValidate(0) and returns before doing anything when it fails. The
''' few that skip the check are noted where they occur.
''' </summary>
Public Class AppCommands
#Region "Support"
    ''' <summary>
    ''' One palette set per floating panel, kept for the whole session. Each is built the first time
    ''' its command runs and only shown again after that, so running the command twice never builds
    ''' a second panel.
    ''' </summary>
    Private Shared KeyNot As Bricscad.Windows.PaletteSet = Nothing
    ''' <summary>
    ''' Holds the FldQuickCustom palette that AnnFldCus builds on its first licensed run. It stays
    ''' Nothing until then, so a failed licence check never creates it.
    ''' </summary>
    Private Shared FldCus As Bricscad.Windows.PaletteSet = Nothing
    ''' <summary>
    ''' Holds the AttEvaluation palette for BlkAttEva, which is built with a minimum of 275 by 75
    ''' pixels.
    ''' </summary>
    Private Shared AttEva As Bricscad.Windows.PaletteSet = Nothing
    ''' <summary>
    ''' Holds the DisFltDwgStrip palette for DisFltDwg. Its control goes in under the tab name
    ''' "DwgStr", while the set itself is named after the command.
    ''' </summary>
    Private Shared DwgStr As Bricscad.Windows.PaletteSet = Nothing
    ''' <summary>
    ''' Holds the DisFltKeyboard palette for DisFltKey. At 415 pixels it has the widest minimum of
    ''' the floating panels.
    ''' </summary>
    Private Shared KeyPal As Bricscad.Windows.PaletteSet = Nothing
    ''' <summary>
    ''' Holds the DisFltNumPad palette for DisFltNum, built at a 130 by 105 minimum.
    ''' </summary>
    Private Shared NumPal As Bricscad.Windows.PaletteSet = Nothing
    ''' <summary>
    ''' Holds the DisFltOsnaps palette for DisFltOsn, with a tall 155 by 430 minimum.
    ''' </summary>
    Private Shared OsnPal As Bricscad.Windows.PaletteSet = Nothing
    ''' <summary>
    ''' Holds the DisFltPickList palette for DisFltPik.
    ''' </summary>
    Private Shared PikPal As Bricscad.Windows.PaletteSet = Nothing
    ''' <summary>
    ''' Holds the DisFltRelative palette for DisFltRel.
    ''' </summary>
    Private Shared RelPal As Bricscad.Windows.PaletteSet = Nothing
    ''' <summary>
    ''' Holds the DisFltLayerState palette for DisFltSta, which has the small 75 by 25 minimum.
    ''' </summary>
    Private Shared LaySta As Bricscad.Windows.PaletteSet = Nothing
    ''' <summary>
    ''' Holds the DwgHistory palette for DwgHisDia. Unlike the others, its minimum size is set
    ''' before the control is added.
    ''' </summary>
    Private Shared DwgHis As Bricscad.Windows.PaletteSet = Nothing
    ''' <summary>
    ''' Holds the ImgBrowse palette for ImgLnkBro.
    ''' </summary>
    Private Shared ImgBro As Bricscad.Windows.PaletteSet = Nothing
    ''' <summary>
    ''' Holds the LyoManager palette for LyoMgrDia.
    ''' </summary>
    Private Shared LyoMgr As Bricscad.Windows.PaletteSet = Nothing
    ''' <summary>
    ''' Holds the ObjDataEdit palette for ObjDatMgr. It is one of the two sets built with KeepFocus
    ''' turned on.
    ''' </summary>
    Private Shared DatEdt As Bricscad.Windows.PaletteSet = Nothing
    ''' <summary>
    ''' Holds the TblSubSelection palette for TblSubSel. It is the other set built with KeepFocus
    ''' turned on.
    ''' </summary>
    Private Shared SubSel As Bricscad.Windows.PaletteSet = Nothing
#End Region
    ''' <summary>
    ''' Registered but empty, so running it does nothing.
    ''' </summary>
    <CommandMethod("TESTTP")>
    Public Shared Sub TESTTP()
    End Sub
    ''' <summary>
    ''' Not licence-gated.
    ''' </summary>
    <CommandMethod("TPCLEAR")>
    Public Shared Sub TPCLEAR()
        DrawClear(ActEdt)
    End Sub
    ''' <summary>
    ''' Registered as TPCUI although the method is named TPCuiLod. The host finds commands by the
    ''' attribute string, so renaming the method leaves the typed command unchanged. This command
    ''' also has no licence check.
    ''' </summary>
    <CommandMethod("TPCUI")>
    Public Shared Sub TPCuiLod()
        ' Recolours the ribbon icons, then reloads the menu file. The capital letter in each
        ' keyword is its shortcut: "bLue" is picked with L and "greeN" with N. Enter takes Skip,
        ' which reloads the menu and leaves the icons alone.
        Dim PmtCol As New PromptKeywordOptions("DS> Icon Color:")
        ' Keywords appear at the prompt in the order they are added, which here is alphabetical by
        ' the plain word.
        PmtCol.Keywords.Add("Black")
        ' bLue takes L because Black already holds B. Each keyword's capital letter has to be
        ' unique within this list.
        PmtCol.Keywords.Add("bLue")
        PmtCol.Keywords.Add("Cyan")
        PmtCol.Keywords.Add("Gray")
        ' greeN takes N for the same reason, since Gray already holds G. A new colour added here
        ' needs a capital letter that no other keyword uses, plus a matching upper-case Case in
        ' the Select below.
        PmtCol.Keywords.Add("greeN")
        PmtCol.Keywords.Add("Red")
        ' The word "Skip" appears three times: here, as the default, and in the exact comparison
        ' that guards the recolour block. Its spelling must stay identical in all three places.
        PmtCol.Keywords.Add("Skip")
        PmtCol.Keywords.Add("White")
        PmtCol.Keywords.Add("Yellow")
        PmtCol.Keywords.Default = "Skip"
        ' GetKeywords blocks until the user answers. Status decides the path, and when it is OK,
        ' StringResult holds the keyword as it was added.
        Dim PmtRes As PromptResult = ActEdt.GetKeywords(PmtCol)
        ' Cancel is the only way out that leaves the menu loaded and nothing touched. Every other
        ' status goes on to unload now and reload at the end.
        If PmtRes.Status = PromptStatus.Cancel Then Exit Sub
        ' DirectoryPath is the folder of the plug-in assembly. The trailing backslash lets
        ' IconSource.zip and the product-named .resz and .cui files be appended directly.
        Dim ExePth As String = My.Application.Info.DirectoryPath + "\"
        ' ProductName links the menu group matched below, the .resz archive rewritten here and the
        ' .cui file loaded at the end. A menu group named differently from the product is not
        ' unloaded, though the .cui is still loaded.
        Dim AppNam As String = My.Application.Info.ProductName
        'unload cui
        Dim MnuLod As Object = Nothing
        ' The menu group is matched by product name, ignoring case, and only the first match is
        ' used. If nothing matches, the unload is skipped but the Load at the end still runs.
        For Each Men As Object In Application.AcadApplication.MenuGroups
            ' Men is typed Object, so Name here and Unload below are late-bound calls, resolved at
            ' run time on the host's menu group objects. A misspelled member fails only when its
            ' line runs.
            If Men.Name.ToUpper = AppNam.ToUpper Then
                ' Kept so the matched group can still be unloaded after the loop has ended.
                MnuLod = Men
                Exit For
            End If
        Next
        ' This unload pairs with the Load on the last line of the method. Both run on every path
        ' except Cancel, and the .resz is rewritten between them.
        If MnuLod IsNot Nothing Then MnuLod.Unload()
        'Get Color
        If PmtRes.Status = PromptStatus.OK Then
            ' The comparison is exact and case-sensitive, so it relies on StringResult returning
            ' "Skip" spelled as it was added.
            If PmtRes.StringResult <> "Skip" Then
                ' Start time for the elapsed-seconds figure echoed at the end.
                Dim StrTim As Date = Now
                ' The same text is echoed again at the end with the elapsed seconds appended.
                EchoString(ActEdt, "DS> Updating Ribbon Icons ... ", False)
                ' Lets the command line show the echo before the slow unpack and recolour work
                ' begins.
                DoEvents()
                ' Read from the plug-in folder, not from the temp folder. This archive is only
                ' read, never rewritten.
                Dim IcoSrc As String = ExePth + "IconSource.zip"
                ' A new folder under the temp path for each run. It is deleted with all its
                ' contents once the archive has been rebuilt.
                Dim TmpDir As String = Path.GetTempPath + GenDateTime.DateTimeKey(Nothing)
                ' The folder has to exist before either archive is unpacked into it.
                Directory.CreateDirectory(TmpDir)
                ' The same path is unpacked first and written again at the end. The .resz is the
                ' only file beside the plug-in that this method writes.
                Dim ResFil As String = ExePth + AppNam + ".resz"
                ' Both archives unpack into the same folder. The loop recolours every png in it,
                ' and the whole folder goes back into the .resz, including the files that came
                ' from IconSource.zip.
                GenCompression.DecompressZip(ResFil, TmpDir)
                ' Both unpacks finish before any colour is applied, so every png at the top of the
                ' folder passes through the loop once, whichever archive it came from.
                GenCompression.DecompressZip(IcoSrc, TmpDir)
                ' Declared outside the Select so that the If after it can test whether any Case
                ' assigned a matrix.
                Dim CMtx As ColorMatrix = Nothing
                ' StringResult is the keyword exactly as added ("bLue", "greeN"), so it is
                ' upper-cased before matching. GDI+ multiplies each pixel [R G B A 1], with
                ' channels from 0 to 1, by the 5x5 matrix and clamps the result. The fifth row is
                ' added to every pixel. Every matrix below has {0,0,0,1,0} as its fourth row, so
                ' alpha is kept: transparent background stays transparent and only the icon shape
                ' changes colour.
                Select Case PmtRes.StringResult.ToUpper
                    ' Rows run R, G, B, A, then the constant row, and each row says how much one
                    ' input channel feeds the outputs R, G, B and A. New Single(4) {} is a row of
                    ' five zeros, so that input channel drops out entirely.
                    Case "BLUE"
                        ' Blue: the R and G rows are zero, so R' = 0 and G' = 0.5. B' = 0.5·B +
                        ' 1.5 is never below 1.5 and clamps to 1. Every pixel therefore becomes
                        ' (0, 0.5, 1), whatever its colour was.
                        CMtx = New ColorMatrix(New Single()() {New Single(4) {}, New Single(4) {}, New Single() {0, 0, 0.5, 0, 0}, New Single() {0, 0, 0, 1, 0}, New Single() {0, 0.5, 1.5, 0, 1}})
                    ' The R row is zero here, so a pure red pixel (1, 0, 0) comes out (0, 1, 1),
                    ' the same as every other pixel.
                    Case "CYAN"
                        ' Cyan: R' = 0, G' = 1, and B' = B + 1 clamps to 1, so every pixel becomes
                        ' (0, 1, 1).
                        CMtx = New ColorMatrix(New Single()() {New Single(4) {}, New Single(4) {}, New Single() {0, 0, 1, 0, 0}, New Single() {0, 0, 0, 1, 0}, New Single() {0, 1, 1, 0, 1}})
                    ' For example, (0.9, 0.1, 0.3) and (0, 0, 0) both come out as (0.5, 0.5, 0.5),
                    ' because the R, G and B rows are all zero.
                    Case "GRAY"
                        ' Gray: only the fifth row is non-zero, so every pixel becomes (0.5, 0.5,
                        ' 0.5).
                        CMtx = New ColorMatrix(New Single()() {New Single(4) {}, New Single(4) {}, New Single(4) {}, New Single() {0, 0, 0, 1, 0}, New Single() {0.5, 0.5, 0.5, 0, 1}})
                    ' With the R, G and B rows zero and the constant row {0,1,0,0,1}, a white
                    ' pixel (1, 1, 1) comes out (0, 1, 0), exactly as a black one does.
                    Case "GREEN"
                        ' Green: every pixel becomes (0, 1, 0).
                        CMtx = New ColorMatrix(New Single()() {New Single(4) {}, New Single(4) {}, New Single(4) {}, New Single() {0, 0, 0, 1, 0}, New Single() {0, 1, 0, 0, 1}})
                    ' Unlike the fixed-colour cases, detail survives here. Black (0, 0, 0) becomes
                    ' pure red (1, 0, 0), while pixels that differ in green or blue stay distinct.
                    Case "RED"
                        ' Red: the identity matrix plus 1 on red. R saturates and G and B are
                        ' kept, so (0.2, 0.3, 0.4) becomes (1, 0.3, 0.4).
                        CMtx = New ColorMatrix(New Single()() {New Single() {1, 0, 0, 0, 0}, New Single() {0, 1, 0, 0, 0}, New Single() {0, 0, 1, 0, 0}, New Single() {0, 0, 0, 1, 0}, New Single() {1, 0, 0, 0, 1}})
                    ' The "reversal" note refers to this inversion. A white pixel (1, 1, 1) comes
                    ' out black, and mid grey (0.5, 0.5, 0.5) stays where it is.
                    Case "WHITE" 'reversal
                        ' Each colour channel becomes 1 minus itself. Black (0, 0, 0) becomes
                        ' white, and (0.2, 0.3, 0.4) becomes (0.8, 0.7, 0.6).
                        CMtx = New ColorMatrix(New Single()() {New Single() {-1, 0, 0, 0, 0}, New Single() {0, -1, 0, 0, 0}, New Single() {0, 0, -1, 0, 0}, New Single() {0, 0, 0, 1, 0}, New Single() {1, 1, 1, 0, 1}})
                    ' G and B are kept and then lifted, so a light blue (0.6, 0.5, 0.9) comes out
                    ' white. R' = 1, G' = 1.5 clamps to 1, and B' = 1.4 clamps to 1.
                    Case "YELLOW"
                        ' Yellow: R' = 1, G' = G + 1 clamps to 1, and B' = B + 0.5. A black pixel
                        ' becomes (1, 1, 0.5), and a blue channel of 0.2 becomes 0.7.
                        CMtx = New ColorMatrix(New Single()() {New Single(4) {}, New Single() {0, 1, 0, 0, 0}, New Single() {0, 0, 1, 0, 0}, New Single() {0, 0, 0, 1, 0}, New Single() {1, 1, 0.5, 0, 1}})
                End Select
                ' With no matrix the loop is skipped, but the folder is still packed back into the
                ' .resz unchanged.
                If CMtx IsNot Nothing Then
                    ' GetFiles without a SearchOption reads the top folder only, so pngs in
                    ' subfolders of the archives are not recoloured.
                    For Each fil As String In Directory.GetFiles(TmpDir, "*.png")
                        ' The DirectCast holds because a png decodes to a Bitmap. The original is
                        ' only read, as the source drawn into the new bitmap.
                        Dim OrgImg As Bitmap = DirectCast(Drawing.Image.FromFile(fil), Bitmap)
                        ' The two-argument Bitmap constructor makes a 32 bpp ARGB image, so the
                        ' target has the alpha channel that the matrix's fourth row carries
                        ' through.
                        Dim NewBtm As New Bitmap(OrgImg.Width, OrgImg.Height)
                        ' OldBtm keeps the bitmap the Graphics draws into. NewBtm is repointed to
                        ' a clone inside the Using, and that first bitmap still has to be
                        ' disposed.
                        Dim OldBtm As Bitmap = NewBtm
                        ' The Graphics is released at End Using, before OldBtm, the bitmap it
                        ' draws on, is disposed.
                        Using ToGrp As Graphics = Graphics.FromImage(NewBtm)
                            ' ImageAttributes is the only thing that carries the colour matrix
                            ' into DrawImage. Without it the copy would come out unchanged.
                            Dim Attr As New ImageAttributes()
                            Attr.SetColorMatrix(CMtx)
                            ' Copies the icon at 1:1 size with the colour matrix applied to each
                            ' pixel on the way.
                            ToGrp.DrawImage(OrgImg, New Rectangle(0, 0, OrgImg.Width, OrgImg.Height), 0, 0, OrgImg.Width, OrgImg.Height, GraphicsUnit.Pixel, Attr)
                            ' Clone makes a separate bitmap holding the recoloured pixels. That
                            ' copy, not the one the Graphics drew into, is what gets saved.
                            NewBtm = DirectCast(NewBtm.Clone(), Bitmap)
                            Attr.Dispose()
                        End Using
                        ' Frees the drawing target now that its pixels live in the clone.
                        OldBtm.Dispose()
                        ' FromFile keeps the source file locked until the image is disposed, so
                        ' OrgImg must be disposed before Save writes to the same path.
                        OrgImg.Dispose()
                        ' A bitmap made in memory has no file format of its own, so Save writes it
                        ' as PNG over the original file.
                        NewBtm.Save(fil)
                        ' Disposed on each pass, so no bitmap outlives the iteration for its own
                        ' file.
                        NewBtm.Dispose()
                    Next
                End If
                ' Replaces the .resz in place with the folder's contents.
                GenCompression.CompressZip(TmpDir, ResFil)
                ' True removes the folder with everything in it. This runs only after CompressZip
                ' has finished reading the folder.
                IO.Directory.Delete(TmpDir, True)
                ' Prints, for example, "DS> Updating Ribbon Icons ... 2.5000 Seconds".
                EchoString(ActEdt, "DS> Updating Ribbon Icons ... " + Now.Subtract(StrTim).TotalSeconds.ToString("0.0000 Seconds"), True)
                ' Lets the final echo appear before the menu file is loaded again.
                DoEvents()
            End If
        End If
        ' Runs for Skip and for every colour, so TPCUI followed by Enter simply reloads the menu.
        Application.AcadApplication.MenuGroups.Load(ExePth + AppNam + ".cui")
    End Sub
    <CommandMethod("SupShoHlp")>
    Public Shared Sub SupShoHlp()
        ' Not licence-gated.
        ShowHelp(ActEdt, "@index.htm")
    End Sub
    ''' <summary>
    ''' Process.Start with a mailto URI hands it to whichever program the system registers for that
    ''' scheme. Nothing is waited on or returned.
    ''' </summary>
    <CommandMethod("SupMaiPac")>
    Public Shared Sub SupMaiPac()
        ' Opens the default mail client through a mailto link. Not licence-gated.
        Process.Start("mailto:support@vendor.example")
    End Sub
    ''' <summary>
    ''' A new AppAbout form is created on each run and shown modally, so the command returns only
    ''' after the form closes.
    ''' </summary>
    <CommandMethod("AboutZalvaVio")>
    Public Shared Sub AboutZalvaVio()
        ' Not licence-gated.
        Application.ShowModalDialog(New AppAbout)
    End Sub
    ''' <summary>
    ''' Registered through LispFunction, so a script calls it as (dstp_loaded). ArgBuf is never
    ''' read, so any arguments are ignored.
    ''' </summary>
    <LispFunction("dstp_loaded")>
    Public Shared Function dstp_loaded(ByVal ArgBuf As ResultBuffer) As ResultBuffer
        ' Always returns T, so a script can test whether the plug-in is loaded by calling this.
        Return New ResultBuffer(New TypedValue(LispDataType.T_atom, True))
    End Function
    ''' <summary>
    ''' A script calls it as (dstp_echoline value).
    ''' </summary>
    <LispFunction("dstp_echoline")>
    Public Shared Function dstp_echoline(ByVal ArgBuf As ResultBuffer) As ResultBuffer
        ' Needs at least one argument and uses only the first. The value goes through ToString, so
        ' numbers print as well as strings. It starts on a new line, and the function returns T.
        Dim AryVal As Array = ArgBuf.AsArray
        Dim ValObj As Object = AryVal.GetValue(0)
        ' Each element comes back as a boxed TypedValue, so it has to be converted before its
        ' Value can be read.
        Dim TypVal As TypedValue = CType(ValObj, TypedValue)
        Dim DatVal As String = TypVal.Value.ToString
        ' The vbCrLf prefix starts the text on a fresh line even when the command line already
        ' shows a prompt.
        EchoString(ActEdt, vbCrLf + DatVal, True)
        Return New ResultBuffer(New TypedValue(LispDataType.T_atom, True))
    End Function
    ''' <summary>
    ''' Lets a script test the licence first, because the gated commands in this class exit without
    ''' any message of their own when the check fails.
    ''' </summary>
    <LispFunction("dstp_isvalid")>
    Public Shared Function dstp_isvalid(ByVal ArgBuf As ResultBuffer) As ResultBuffer
        ' Returns T when the licence check passes, nil otherwise.
        If SysLicValidate(0) Then
            ' A T_atom TypedValue carrying True reads as T on the script side.
            Return New ResultBuffer(New TypedValue(LispDataType.T_atom, True))
        Else
            ' A Nil TypedValue comes back as nil, which a script's if treats as false.
            Return New ResultBuffer(New TypedValue(LispDataType.Nil, False))
        End If
    End Function
    ''' <summary>
    ''' Returns a plain String, so the script receives either the temp file path or "" and must open
    ''' and read the file itself.
    ''' </summary>
    <LispFunction("dstp_getfilem")>
    Public Shared Function dstp_getfilem(ByVal ArgBuf As ResultBuffer) As String
        ' Accepts (title), (title extension) or (title folder extension).
        Dim AryVal As Array = ArgBuf.AsArray
        Dim ValObj As Object = AryVal.GetValue(0)
        Dim TypVal As TypedValue = CType(ValObj, TypedValue)
        ' The first argument is always the dialog title, whatever the argument count.
        Dim DiaTit As String = TypVal.Value.ToString

        Dim DefDir As String = ""
        ' With a single argument FlrExt stays "", and the filter becomes "*.|*.".
        Dim FlrExt As String = ""
        ' With two arguments the second is the extension. With three, the middle one is the
        ' starting folder and may be nil.
        If AryVal.Length = 2 Then
            ValObj = AryVal.GetValue(1)
            TypVal = CType(ValObj, TypedValue)
            FlrExt = TypVal.Value.ToString
        ElseIf AryVal.Length = 3 Then
            ' With three arguments the middle value is taken as the starting folder.
            ValObj = AryVal.GetValue(1)
            Dim TypDir As TypedValue = CType(ValObj, TypedValue)
            ValObj = AryVal.GetValue(2)
            Dim TypFlr As TypedValue = CType(ValObj, TypedValue)
            ' A nil folder leaves DefDir empty, and the dialog opens at its own default location.
            If TypDir.Value IsNot Nothing Then DefDir = TypDir.Value.ToString
            ' The third value is the extension, taken as text.
            FlrExt = TypFlr.Value.ToString
        End If
        Dim PckFil As New ResultBuffer
        Dim PckDlg As New OpenFileDialog()
        PckDlg.Title = DiaTit
        ' IsValid decides whether the folder is applied. Otherwise InitialDirectory keeps the
        ' dialog's own default.
        If IsValid(DefDir) Then PckDlg.InitialDirectory = DefDir
        ' The extension is given without a dot: "dwg" becomes "*.dwg|*.dwg".
        PckDlg.Filter = "*." + FlrExt + "|*." + FlrExt
        ' With Multiselect on, FileNames can hold several paths, and with a single pick it holds
        ' one.
        PckDlg.Multiselect = True
        ' Returns the path of a temp file rather than a list. Its first line is the number of
        ' files picked, followed by one full path per line, e.g. "2", then two paths. The file is
        ' not deleted here. Cancel returns "".
        If PckDlg.ShowDialog = DialogResult.OK Then
            ' GetTempFileName creates an empty file with a unique name in the temp folder and
            ' returns its full path. The writer below replaces its contents because append is
            ' False.
            Dim TmpNam As String = Path.GetTempFileName()
            ' Written in the system's default ANSI code page rather than UTF-8, so whatever reads
            ' it must use the same encoding.
            Using SW As New StreamWriter(TmpNam, False, System.Text.Encoding.Default)
                ' The count comes first, so a reader can loop a known number of times instead of
                ' reading to end of file.
                SW.WriteLine(PckDlg.FileNames.Length)
                For Each FilNam As String In PckDlg.FileNames
                    SW.WriteLine(FilNam)
                Next
                SW.Close()
            End Using
            Return TmpNam
        Else
            ' Any result other than OK returns String.Empty, which is the "" a script tests for.
            Return String.Empty
        End If
    End Function
    ''' <summary>
    ''' A script calls it as (dstp_getfolder title), or with a default path as the second argument.
    ''' </summary>
    <LispFunction("dstp_getfolder")>
    Public Shared Function dstp_getfolder(ByVal ArgBuf As ResultBuffer) As String
        ' Accepts (title) or (title default-path). Returns the chosen folder, or "" on cancel.
        Dim PthRes As String = ""
        Dim AryVal As Array = ArgBuf.AsArray
        Dim ValObj As Object = AryVal.GetValue(0)
        Dim TypVal As TypedValue = CType(ValObj, TypedValue)
        Dim DiaTit As String = TypVal.Value.ToString
        Dim DefPth As String = ""
        ' The default path is read only when there are exactly two arguments. With three or more,
        ' everything after the title is ignored, the second argument included.
        If AryVal.Length = 2 Then
            ValObj = AryVal.GetValue(1)
            TypVal = CType(ValObj, TypedValue)
            DefPth = TypVal.Value.ToString
        End If
        Dim FolDia As New FolderBrowserDialog
        ' No new-folder button, so only folders that already exist can be picked.
        FolDia.ShowNewFolderButton = False
        FolDia.Description = DiaTit
        ' The default path is applied only when IsValid accepts it.
        If GenStrings.IsValid(DefPth) Then FolDia.SelectedPath = DefPth
        ' SelectedPath is read only when the dialog returns OK.
        If FolDia.ShowDialog = DialogResult.OK Then PthRes = FolDia.SelectedPath
        Return PthRes
    End Function
    ''' <summary>
    ''' A script calls it as (dstp_getfonts) and gets back a flat list of strings. ArgBuf is never
    ''' read.
    ''' </summary>
    <LispFunction("dstp_getfonts")>
    Public Shared Function dstp_getfonts(ByVal ArgBuf As ResultBuffer) As ResultBuffer
        Dim Res As New ResultBuffer
        Dim Fnt As FontFamily()
        ' Returns every installed font family name as a list of strings, in the order
        ' FontFamily.Families gives them.
        Fnt = FontFamily.Families
        For Each Fni As FontFamily In Fnt
            ' Each family becomes one Text_string item in the list, for example "Arial".
            Res.Add(New TypedValue(LispDataType.Text_string, Fni.Name))
        Next
        Return Res
    End Function
    ''' <summary>
    ''' A script calls it as (dstp_showhelp topic).
    ''' </summary>
    <LispFunction("dstp_showhelp")>
    Public Shared Function dstp_showhelp(ByVal ArgBuf As ResultBuffer) As ResultBuffer
        Dim AryVal As Array = ArgBuf.AsArray
        Dim ValObj As Object = AryVal.GetValue(0)
        Dim TypVal As TypedValue = CType(ValObj, TypedValue)
        ' The topic goes through ToString, so any value type that reaches it becomes text.
        Dim DatVal As String = TypVal.Value.ToString
        ' Removes every ".htm" in the string, not just a trailing one: "layers.htm" becomes
        ' "layers".
        DatVal = DatVal.Replace(".htm", "")
        ' ShowHelp receives the stripped name, for example "layers" rather than "layers.htm".
        ShowHelp(ActEdt, DatVal)
        ' T is returned whatever ShowHelp does.
        Return New ResultBuffer(New TypedValue(LispDataType.T_atom, True))
    End Function
    ''' <summary>
    ''' A script calls it as (dstp_textedit text) and gets a string back.
    ''' </summary>
    <LispFunction("dstp_textedit")>
    Public Shared Function dstp_textedit(ByVal ArgBuf As ResultBuffer) As String
        ' The argument is the starting text. The function returns the text box contents after the
        ' dialog closes, whatever the dialog result.
        Dim AryVal As Array = ArgBuf.AsArray
        Dim ValObj As Object = AryVal.GetValue(0)
        Dim TypVal As TypedValue = CType(ValObj, TypedValue)
        ' Each call makes a new GenTextEdit form. Its TxtBox is filled before the dialog opens, so
        ' the user starts from the text that was passed in.
        Dim FntFac As New GenTextEdit
        FntFac.TxtBox.Text = TypVal.Value.ToString
        ' Blocks until the form closes.
        Application.ShowModalDialog(FntFac)
        ' The form is not disposed here, so its TxtBox can still be read after it closes.
        Return FntFac.TxtBox.Text
    End Function
    ''' <summary>
    ''' UsePickSet hands objects selected before the command starts to the command as its selection.
    ''' </summary>
    <CommandMethod("AnnAliSeg", CommandFlags.UsePickSet)>
    Public Shared Sub AnnAliSeg()
        If Not SysLicValidate(0) Then Exit Sub
        ' AlignSegment takes no arguments, so whatever it needs it gathers on its own once the
        ' licence check has passed.
        AnnCmdUtils.AlignSegment()
    End Sub
    <CommandMethod("AnnBakMsk")>
    Public Shared Sub AnnBakMsk()
        If Not SysLicValidate(0) Then Exit Sub
        ' Each run builds a new AnnBackMask and shows it modally, so the command ends only when
        ' the form closes. Every dialog-only command in this class follows the same pattern.
        Application.ShowModalDialog(New AnnBackMask)
    End Sub
    ''' <summary>
    ''' ValueClip, ValueCase and ValueCopy run under UsePickSet. ValueEdit, ValuePreSuf and
    ''' ValueSwap do not, so only the first three receive objects picked before the command starts.
    ''' </summary>
    <CommandMethod("AnnCpyClp", CommandFlags.UsePickSet)>
    Public Shared Sub AnnCpyClp()
        If Not SysLicValidate(0) Then Exit Sub
        AnnCmdUtils.ValueClip()
    End Sub
    <CommandMethod("AnnChgCas", CommandFlags.UsePickSet)>
    Public Shared Sub AnnChgCas()
        If Not SysLicValidate(0) Then Exit Sub
        AnnCmdUtils.ValueCase()
    End Sub
    ''' <summary>
    ''' Registered without UsePickSet, so objects selected beforehand are not handed to ValueEdit as
    ''' its selection.
    ''' </summary>
    <CommandMethod("AnnChgTxt")>
    Public Shared Sub AnnChgTxt()
        If Not SysLicValidate(0) Then Exit Sub
        AnnCmdUtils.ValueEdit()
    End Sub
    ''' <summary>
    ''' CountOccurances and the CountWords routine below both take the pick-first selection through
    ''' their UsePickSet flags.
    ''' </summary>
    <CommandMethod("AnnCntOcc", CommandFlags.UsePickSet)>
    Public Shared Sub AnnCntOcc()
        If Not SysLicValidate(0) Then Exit Sub
        AnnCmdUtils.CountOccurances()
    End Sub
    <CommandMethod("AnnCntWrd", CommandFlags.UsePickSet)>
    Public Shared Sub AnnCntWrd()
        If Not SysLicValidate(0) Then Exit Sub
        AnnCmdUtils.CountWords()
    End Sub
    ''' <summary>
    ''' Opens a fresh AnnEditMulti form on each run.
    ''' </summary>
    <CommandMethod("AnnEdtMul")>
    Public Shared Sub AnnEdtMul()
        If Not SysLicValidate(0) Then Exit Sub
        Application.ShowModalDialog(New AnnEditMulti)
    End Sub
    ''' <summary>
    ''' FindWithLine runs under UsePickSet, while the find-and-replace command below opens a dialog
    ''' instead.
    ''' </summary>
    <CommandMethod("AnnFndLin", CommandFlags.UsePickSet)>
    Public Shared Sub AnnFndLin()
        If Not SysLicValidate(0) Then Exit Sub
        AnnCmdUtils.FindWithLine()
    End Sub
    <CommandMethod("AnnFndRep")>
    Public Shared Sub AnnFndRep()
        If Not SysLicValidate(0) Then Exit Sub
        Application.ShowModalDialog(New AnnFindReplace)
    End Sub
    <CommandMethod("AnnGenNot")>
    Public Shared Sub AnnGenNot()
        If Not SysLicValidate(0) Then Exit Sub
        Application.ShowModalDialog(New AnnGenNotes)
    End Sub
    ''' <summary>
    ''' AnnHndCpy and AnnHndPst call the paired HandleCopy and HandlePaste routines. Neither command
    ''' takes a pick-first selection.
    ''' </summary>
    <CommandMethod("AnnHndCpy")>
    Public Shared Sub AnnHndCpy()
        If Not SysLicValidate(0) Then Exit Sub
        AnnCmdUtils.HandleCopy()
    End Sub
    <CommandMethod("AnnHndPst")>
    Public Shared Sub AnnHndPst()
        If Not SysLicValidate(0) Then Exit Sub
        AnnCmdUtils.HandlePaste()
    End Sub
    ''' <summary>
    ''' AnnIncCpy runs the IncrementCopy routine directly, while AnnIncFil opens the AnnIncrFill
    ''' dialog.
    ''' </summary>
    <CommandMethod("AnnIncCpy")>
    Public Shared Sub AnnIncCpy()
        If Not SysLicValidate(0) Then Exit Sub
        AnnCmdUtils.IncrementCopy()
    End Sub
    <CommandMethod("AnnIncFil")>
    Public Shared Sub AnnIncFil()
        If Not SysLicValidate(0) Then Exit Sub
        Application.ShowModalDialog(New AnnIncrFill)
    End Sub
    <CommandMethod("AnnKeyNot")>
    Public Shared Sub AnnKeyNot()
        If Not SysLicValidate(0) Then Exit Sub
        ' The Nothing test is what limits the build to one per session. If KeyNot were ever set
        ' back to Nothing, the next run would build a second set.
        If KeyNot Is Nothing Then
            ' The GUID identifies this palette to the host across sessions, so keep it fixed and
            ' different from every other palette's.
            KeyNot = New Bricscad.Windows.PaletteSet("AnnKeyNot", New Guid("F244E4F4-A630-41C0-867E-7E6999DBEE59"))
            ' The AnnKeyNotes control is built only together with the set, so later runs show the
            ' same control instance again.
            Dim NewNot As New AnnKeyNotes
            ' The first argument to Add names the palette's tab within the set.
            KeyNot.Add("AnnKeyNot", NewNot)
            ' Minimum width then height, in pixels.
            KeyNot.MinimumSize = New Drawing.Size(200, 500)
        End If
        ' Visible is set on every call, so the command also brings back a palette the user has
        ' closed.
        KeyNot.Visible = True
    End Sub
    ''' <summary>
    ''' AnnNumCnv, AnnNumDec, AnnNumEva and AnnNumFac all carry UsePickSet and call Numeric*
    ''' routines with no arguments. AnnNumWrd opens the AnnNumWords dialog instead.
    ''' </summary>
    <CommandMethod("AnnNumCnv", CommandFlags.UsePickSet)>
    Public Shared Sub AnnNumCnv()
        If Not SysLicValidate(0) Then Exit Sub
        AnnCmdUtils.NumericConv()
    End Sub
    <CommandMethod("AnnNumDec", CommandFlags.UsePickSet)>
    Public Shared Sub AnnNumDec()
        If Not SysLicValidate(0) Then Exit Sub
        AnnCmdUtils.NumericDec()
    End Sub
    <CommandMethod("AnnNumEva", CommandFlags.UsePickSet)>
    Public Shared Sub AnnNumEva()
        If Not SysLicValidate(0) Then Exit Sub
        AnnCmdUtils.NumericEval()
    End Sub
    <CommandMethod("AnnNumFac", CommandFlags.UsePickSet)>
    Public Shared Sub AnnNumFac()
        If Not SysLicValidate(0) Then Exit Sub
        AnnCmdUtils.NumericFactor()
    End Sub
    <CommandMethod("AnnNumWrd")>
    Public Shared Sub AnnNumWrd()
        If Not SysLicValidate(0) Then Exit Sub
        Application.ShowModalDialog(New AnnNumWords)
    End Sub
    ''' <summary>
    ''' ValuePreSuf has no UsePickSet flag, unlike ValueCopy and ValueClip.
    ''' </summary>
    <CommandMethod("AnnPreSuf")>
    Public Shared Sub AnnPreSuf()
        If Not SysLicValidate(0) Then Exit Sub
        AnnCmdUtils.ValuePreSuf()
    End Sub
    ''' <summary>
    ''' ReadAloud is called with no arguments and no selection flag.
    ''' </summary>
    <CommandMethod("AnnRedAlo")>
    Public Shared Sub AnnRedAlo()
        If Not SysLicValidate(0) Then Exit Sub
        AnnCmdUtils.ReadAloud()
    End Sub
    ''' <summary>
    ''' RotateAtIns takes the pick-first selection through UsePickSet.
    ''' </summary>
    <CommandMethod("AnnRotIns", CommandFlags.UsePickSet)>
    Public Shared Sub AnnRotIns()
        If Not SysLicValidate(0) Then Exit Sub
        AnnCmdUtils.RotateAtIns()
    End Sub
    <CommandMethod("AnnSurAdd")>
    Public Shared Sub AnnSurAdd()
        If Not SysLicValidate(0) Then Exit Sub
        Application.ShowModalDialog(New AnnSurround)
    End Sub
    ''' <summary>
    ''' StyleDisEmbed runs under UsePickSet, whereas the style-merge command below opens the
    ''' AnnStyleMerge dialog.
    ''' </summary>
    <CommandMethod("AnnStyDis", CommandFlags.UsePickSet)>
    Public Shared Sub AnnStyDis()
        If Not SysLicValidate(0) Then Exit Sub
        AnnCmdUtils.StyleDisEmbed()
    End Sub
    <CommandMethod("AnnStyMrg")>
    Public Shared Sub AnnStyMrg()
        If Not SysLicValidate(0) Then Exit Sub
        Application.ShowModalDialog(New AnnStyleMerge)
    End Sub
    ''' <summary>
    ''' AnnEncTxt and AnnStrCod are dialog-only commands, opening AnnEncrypt and AnnStripCodes
    ''' respectively.
    ''' </summary>
    <CommandMethod("AnnEncTxt")>
    Public Shared Sub AnnEncTxt()
        If Not SysLicValidate(0) Then Exit Sub
        Application.ShowModalDialog(New AnnEncrypt)
    End Sub
    <CommandMethod("AnnStrCod")>
    Public Shared Sub AnnStrCod()
        If Not SysLicValidate(0) Then Exit Sub
        Application.ShowModalDialog(New AnnStripCodes)
    End Sub
    ''' <summary>
    ''' SetMinSize is the last Ann* routine here with UsePickSet.
    ''' </summary>
    <CommandMethod("AnnMinSiz", CommandFlags.UsePickSet)>
    Public Shared Sub AnnMinSiz()
        If Not SysLicValidate(0) Then Exit Sub
        AnnCmdUtils.SetMinSize()
    End Sub
    ''' <summary>
    ''' The Dim* commands split between DimCmdUtils routines (JoinTwoDims, FlagOverride) and the
    ''' DimOverride and DimReport dialogs. None of them carries UsePickSet.
    ''' </summary>
    <CommandMethod("DimObjJoi")>
    Public Shared Sub DimObjJoi()
        If Not SysLicValidate(0) Then Exit Sub
        DimCmdUtils.JoinTwoDims()
    End Sub
    <CommandMethod("DimOvrAdd")>
    Public Shared Sub DimOvrAdd()
        If Not SysLicValidate(0) Then Exit Sub
        Application.ShowModalDialog(New DimOverride)
    End Sub
    <CommandMethod("DimOvrFlg")>
    Public Shared Sub DimOvrFlg()
        If Not SysLicValidate(0) Then Exit Sub
        DimCmdUtils.FlagOverride()
    End Sub
    <CommandMethod("DimStyRep")>
    Public Shared Sub DimStyRep()
        If Not SysLicValidate(0) Then Exit Sub
        Application.ShowModalDialog(New DimReport)
    End Sub
    ''' <summary>
    ''' The AnnFld* commands mix the FldLabelObj and FldEditor dialogs, the FldQuickCustom palette
    ''' and the FldCmdUtils routines Combine, StripAll, FindLink, TableMtext and UpdateAll.
    ''' </summary>
    <CommandMethod("AnnFldAdd")>
    Public Shared Sub AnnFldAdd()
        If Not SysLicValidate(0) Then Exit Sub
        Application.ShowModalDialog(New FldLabelObj)
    End Sub
    <CommandMethod("AnnFldCom")>
    Public Shared Sub AnnFldCom()
        If Not SysLicValidate(0) Then Exit Sub
        FldCmdUtils.Combine()
    End Sub
    ''' <summary>
    ''' Uses the same build-once pattern as AnnKeyNot, with its own fixed GUID. That GUID must not
    ''' be reused by any other palette in this class.
    ''' </summary>
    <CommandMethod("AnnFldCus")>
    Public Shared Sub AnnFldCus()
        If Not SysLicValidate(0) Then Exit Sub
        If FldCus Is Nothing Then
            FldCus = New Bricscad.Windows.PaletteSet("AnnFldCus", New Guid("93AEEA67-E78E-4DD7-BB14-F0F98EC02F14"))
            Dim NewFld As New FldQuickCustom
            FldCus.Add("AnnFldCus", NewFld)
            ' A minimum of 150 by 200 pixels.
            FldCus.MinimumSize = New Drawing.Size(150, 200)
        End If
        FldCus.Visible = True
    End Sub
    <CommandMethod("AnnFldDel")>
    Public Shared Sub AnnFldDel()
        If Not SysLicValidate(0) Then Exit Sub
        FldCmdUtils.StripAll()
    End Sub
    <CommandMethod("AnnFldEdt")>
    Public Shared Sub AnnFldEdt()
        If Not SysLicValidate(0) Then Exit Sub
        Application.ShowModalDialog(New FldEditor)
    End Sub
    <CommandMethod("AnnFldFnd")>
    Public Shared Sub AnnFldFnd()
        If Not SysLicValidate(0) Then Exit Sub
        FldCmdUtils.FindLink()
    End Sub
    <CommandMethod("AnnFldMtx")>
    Public Shared Sub AnnFldMtx()
        If Not SysLicValidate(0) Then Exit Sub
        FldCmdUtils.TableMtext()
    End Sub
    <CommandMethod("AnnFldUpd")>
    Public Shared Sub AnnFldUpd()
        If Not SysLicValidate(0) Then Exit Sub
        FldCmdUtils.UpdateAll()
    End Sub
    ''' <summary>
    ''' ValueCopy takes the pick-first selection, while the ValueSwap command below does not.
    ''' </summary>
    <CommandMethod("AnnValCpy", CommandFlags.UsePickSet)>
    Public Shared Sub AnnValCpy()
        If Not SysLicValidate(0) Then Exit Sub
        AnnCmdUtils.ValueCopy()
    End Sub
    <CommandMethod("AnnValSwp")>
    Public Shared Sub AnnValSwp()
        If Not SysLicValidate(0) Then Exit Sub
        AnnCmdUtils.ValueSwap()
    End Sub
    ''' <summary>
    ''' Every Mtx* command goes to MtxCmdUtils with no arguments. The six MtxExt* names map to
    ''' ExtChange, ExtPlace, ExtLink, ExtRemove, ExtReplace and ExtUpdSel.
    ''' </summary>
    <CommandMethod("MtxModCmd")>
    Public Shared Sub MtxModCmd()
        If Not SysLicValidate(0) Then Exit Sub
        MtxCmdUtils.Modify()
    End Sub
    <CommandMethod("MtxJoiLin")>
    Public Shared Sub MtxJoiLin()
        If Not SysLicValidate(0) Then Exit Sub
        MtxCmdUtils.JoinLines()
    End Sub
    <CommandMethod("MtxMulFmt")>
    Public Shared Sub MtxMulFmt()
        If Not SysLicValidate(0) Then Exit Sub
        MtxCmdUtils.MultiFormat()
    End Sub
    <CommandMethod("MtxExtChg")>
    Public Shared Sub MtxExtChg()
        If Not SysLicValidate(0) Then Exit Sub
        MtxCmdUtils.ExtChange()
    End Sub
    <CommandMethod("MtxExtPlc")>
    Public Shared Sub MtxExtPlc()
        If Not SysLicValidate(0) Then Exit Sub
        MtxCmdUtils.ExtPlace()
    End Sub
    <CommandMethod("MtxExtLnk")>
    Public Shared Sub MtxExtLnk()
        If Not SysLicValidate(0) Then Exit Sub
        MtxCmdUtils.ExtLink()
    End Sub
    <CommandMethod("MtxExtRem")>
    Public Shared Sub MtxExtRem()
        If Not SysLicValidate(0) Then Exit Sub
        MtxCmdUtils.ExtRemove()
    End Sub
    <CommandMethod("MtxExtRep")>
    Public Shared Sub MtxExtRep()
        If Not SysLicValidate(0) Then Exit Sub
        MtxCmdUtils.ExtReplace()
    End Sub
    <CommandMethod("MtxExtUpd")>
    Public Shared Sub MtxExtUpd()
        If Not SysLicValidate(0) Then Exit Sub
        MtxCmdUtils.ExtUpdSel()
    End Sub
    ''' <summary>
    ''' The BlkAtt* commands call AttCmdUtils routines, open Att* dialogs or show the AttEvaluation
    ''' palette. Only BlkAttElv and BlkAttSet carry UsePickSet.
    ''' </summary>
    <CommandMethod("BlkAttAcq")>
    Public Shared Sub BlkAttAcq()
        If Not SysLicValidate(0) Then Exit Sub
        AttCmdUtils.AttrAcquire()
    End Sub
    <CommandMethod("BlkAttElv", CommandFlags.UsePickSet)>
    Public Shared Sub BlkAttElv()
        If Not SysLicValidate(0) Then Exit Sub
        AttCmdUtils.AttrElevate()
    End Sub
    <CommandMethod("BlkAttEva")>
    Public Shared Sub BlkAttEva()
        If Not SysLicValidate(0) Then Exit Sub
        If AttEva Is Nothing Then
            ' Guid parsing ignores case, so the mixed upper and lower case hex digits in this
            ' string are accepted.
            AttEva = New Bricscad.Windows.PaletteSet("BlkAttEva", New Guid("04754E43-85A2-4e7e-A6B8-F51A4097A1D7"))
            Dim NewFld As New AttEvaluation
            AttEva.Add("BlkAttEva", NewFld)
            ' 275 by 75 pixels, the same minimum the ObjDatMgr palette uses.
            AttEva.MinimumSize = New Drawing.Size(275, 75)
        End If
        AttEva.Visible = True
    End Sub
    <CommandMethod("BlkAttGrd")>
    Public Shared Sub BlkAttGrd()
        If Not SysLicValidate(0) Then Exit Sub
        Application.ShowModalDialog(New AttGridEdit)
    End Sub
    <CommandMethod("BlkAttQui")>
    Public Shared Sub BlkAttQui()
        If Not SysLicValidate(0) Then Exit Sub
        AttCmdUtils.AttrQuick()
    End Sub
    <CommandMethod("BlkAttMov")>
    Public Shared Sub BlkAttMov()
        If Not SysLicValidate(0) Then Exit Sub
        AttCmdUtils.AttrMove()
    End Sub
    ''' <summary>
    ''' BlkAttMul, BlkAttOrd and BlkAttPop open AttMultiline, AttOrder and AttPopulate, each as a
    ''' new modal form.
    ''' </summary>
    <CommandMethod("BlkAttMul")>
    Public Shared Sub BlkAttMul()
        If Not SysLicValidate(0) Then Exit Sub
        Application.ShowModalDialog(New AttMultiline)
    End Sub
    <CommandMethod("BlkAttOrd")>
    Public Shared Sub BlkAttOrd()
        If Not SysLicValidate(0) Then Exit Sub
        Application.ShowModalDialog(New AttOrder)
    End Sub
    <CommandMethod("BlkAttPop")>
    Public Shared Sub BlkAttPop()
        If Not SysLicValidate(0) Then Exit Sub
        Application.ShowModalDialog(New AttPopulate)
    End Sub
    <CommandMethod("BlkAttSet", CommandFlags.UsePickSet)>
    Public Shared Sub BlkAttSet()
        If Not SysLicValidate(0) Then Exit Sub
        AttCmdUtils.AttrSetCmd()
    End Sub
    <CommandMethod("BlkBrkIns", CommandFlags.UsePickSet)>
    Public Shared Sub BlkBrkIns()
        If Not SysLicValidate(0) Then Exit Sub
        BlkCmdUtils.BreatAtPoint()
    End Sub
    <CommandMethod("BlkCntIns")>
    Public Shared Sub BlkCntIns()
        If Not SysLicValidate(0) Then Exit Sub
        BlkCmdUtils.CountInserts()
    End Sub
    <CommandMethod("BlkDatExp")>
    Public Shared Sub BlkDatExp()
        If Not SysLicValidate(0) Then Exit Sub
        ' Built as a List and passed on as an array, since SelectionFilter takes a TypedValue
        ' array.
        Dim Flt As New List(Of TypedValue)
        ' Filters for block references (entity type INSERT) with DXF 66 = 1, the attributes-follow
        ' flag. Only inserts that carry attributes can be selected.
        Flt.Add(New TypedValue(DxfCode.Start, "INSERT"))
        Flt.Add(New TypedValue(DxfCode.HasSubentities, 1))
        ' GetSelection prompts in the usual way, and the filter keeps anything other than
        ' attributed inserts out of the result.
        Dim SLR As PromptSelectionResult = ActEdt.GetSelection(New SelectionFilter(Flt.ToArray))
        ' Cancel or an empty selection ends the command before the dialog opens.
        If SLR.Status <> PromptStatus.OK Then Exit Sub
        ' The selection reaches the export dialog only through AppOidLst, so it must be set before
        ' the dialog is shown.
        AppOidLst = New List(Of ObjectId)(SLR.Value.GetObjectIds)
        Application.ShowModalDialog(New BlkDataExport)
    End Sub
    ''' <summary>
    ''' BlkDatImp is the import side of BlkDatExp. Only the export side gathers a selection in this
    ''' class.
    ''' </summary>
    <CommandMethod("BlkDatImp")>
    Public Shared Sub BlkDatImp()
        If Not SysLicValidate(0) Then Exit Sub
        BlkCmdUtils.DataImport()
    End Sub
    <CommandMethod("BlkDatMgr")>
    Public Shared Sub BlkDatMgr()
        If Not SysLicValidate(0) Then Exit Sub
        Application.ShowModalDialog(New BlkDataLinkMgr)
    End Sub
    ''' <summary>
    ''' BlkDatUbl and BlkDatUda go through BlkDataLinkSup rather than BlkCmdUtils, alongside the
    ''' BlkDatMgr dialog.
    ''' </summary>
    <CommandMethod("BlkDatUbl")>
    Public Shared Sub BlkDatUbl()
        If Not SysLicValidate(0) Then Exit Sub
        BlkDataLinkSup.UpdateAllBlocks()
    End Sub
    <CommandMethod("BlkDatUda")>
    Public Shared Sub BlkDatUda()
        If Not SysLicValidate(0) Then Exit Sub
        BlkDataLinkSup.UpdateDataSource()
    End Sub
    <CommandMethod("BlkDefMgr")>
    Public Shared Sub BlkDefMgr()
        If Not SysLicValidate(0) Then Exit Sub
        Application.ShowModalDialog(New BlkDefManager)
    End Sub
    ''' <summary>
    ''' DynToStatic here and DynVisToStd for BlkVisStd are separate BlkCmdUtils routines with no
    ''' selection flag.
    ''' </summary>
    <CommandMethod("BlkDynSta")>
    Public Shared Sub BlkDynSta()
        If Not SysLicValidate(0) Then Exit Sub
        BlkCmdUtils.DynToStatic()
    End Sub
    <CommandMethod("BlkExpMin")>
    Public Shared Sub BlkExpMin()
        If Not SysLicValidate(0) Then Exit Sub
        BlkCmdUtils.Minsert()
    End Sub
    <CommandMethod("BlkInqRev")>
    Public Shared Sub BlkInqRev()
        If Not SysLicValidate(0) Then Exit Sub
        Application.ShowModalDialog(New BlkReview)
    End Sub
    <CommandMethod("BlkInsInc")>
    Public Shared Sub BlkInsInc()
        If Not SysLicValidate(0) Then Exit Sub
        Application.ShowModalDialog(New BlkInsertIncr)
    End Sub
    <CommandMethod("BlkInsObj")>
    Public Shared Sub BlkInsObj()
        If Not SysLicValidate(0) Then Exit Sub
        Application.ShowModalDialog(New BlkInsertOnObj)
    End Sub
    <CommandMethod("BlkInsMul")>
    Public Shared Sub BlkInsMul()
        If Not SysLicValidate(0) Then Exit Sub
        BlkCmdUtils.InsertMulti()
    End Sub
    <CommandMethod("BlkInsPlc")>
    Public Shared Sub BlkInsPlc()
        If Not SysLicValidate(0) Then Exit Sub
        Application.ShowModalDialog(New BlkPlace)
    End Sub
    <CommandMethod("BlkInsPts")>
    Public Shared Sub BlkInsPts()
        If Not SysLicValidate(0) Then Exit Sub
        ' Assigned only on the OK path, just before the command string is built.
        Dim SFac As String
        ' Using disposes the BlkPoints form on every exit, including the Exit Sub taken when
        ' IsValid rejects DiaRes.
        Using BlkFrm As New BlkPoints
            ' Nothing is queued unless the dialog returns OK and DiaRes holds a block name.
            If Application.ShowModalDialog(BlkFrm) = DialogResult.OK Then
                If Not IsValid(DiaRes) Then Exit Sub
                ' Scale 1.0 in model space (TILEMODE 1) and 0.1 in a paper-space layout.
                SFac = IIf(CInt(Application.GetSystemVariable("TILEMODE")) = 1, "1.0", "0.1")
                ' The block file is Data\<DiaRes>.dwg beside the plug-in.
                Dim BlkPth As String = My.Application.Info.DirectoryPath + "\Data\" + DiaRes + ".dwg"
                ' Each vbCr answers one prompt: command, file, scale option, scale value.
                ' Insertion point and rotation are left for the user to enter.
                Dim CmdStr As String = "_-Insert" + vbCr + """" + BlkPth + """" + vbCr + "_S" + vbCr + SFac + vbCr
                ' Focus goes back to the main window before queueing, so the Insert prompts appear
                ' in the drawing.
                AppActivate(Caption(ActEdt))
                ' With DiaRes "Pump" in paper space, the queued text is _-Insert, then the quoted
                ' path ending Data\Pump.dwg, then _S and 0.1, each answer ended by vbCr. The
                ' quotes stop spaces in the folder path from ending the file answer early.
                Dim DbDoc As Document = Application.DocumentManager.MdiActiveDocument
                ' The queued string runs after this command ends, not inside it. It does not
                ' activate the document and it echoes to the command line.
                DbDoc.SendStringToExecute(CmdStr, False, True, True)
            End If
        End Using

    End Sub
    ''' <summary>
    ''' InsertSingle here and InsertMulti for BlkInsMul are separate routines, and both gather their
    ''' own input.
    ''' </summary>
    <CommandMethod("BlkInsSng")>
    Public Shared Sub BlkInsSng()
        If Not SysLicValidate(0) Then Exit Sub
        BlkCmdUtils.InsertSingle()
    End Sub
    <CommandMethod("BlkLayAtt")>
    Public Shared Sub BlkLayAtt()
        If Not SysLicValidate(0) Then Exit Sub
        BlkCmdUtils.LayerByAttr()
    End Sub
    <CommandMethod("BlkLegGen")>
    Public Shared Sub BlkLegGen()
        If Not SysLicValidate(0) Then Exit Sub
        Application.ShowModalDialog(New BlkLegend)
    End Sub
    ''' <summary>
    ''' MakeAnonymous takes the pick-first selection through UsePickSet.
    ''' </summary>
    <CommandMethod("BlkMakAno", CommandFlags.UsePickSet)>
    Public Shared Sub BlkMakAno()
        If Not SysLicValidate(0) Then Exit Sub
        BlkCmdUtils.MakeAnonymous()
    End Sub
    ''' <summary>
    ''' BlkMulDet and BlkMulWrt open the BlkDetach and BlkMultiWrite dialogs.
    ''' </summary>
    <CommandMethod("BlkMulDet")>
    Public Shared Sub BlkMulDet()
        If Not SysLicValidate(0) Then Exit Sub
        Application.ShowModalDialog(New BlkDetach)
    End Sub
    <CommandMethod("BlkMulWrt")>
    Public Shared Sub BlkMulWrt()
        If Not SysLicValidate(0) Then Exit Sub
        Application.ShowModalDialog(New BlkMultiWrite)
    End Sub
    <CommandMethod("BlkNesLst")>
    Public Shared Sub BlkNesLst()
        If Not SysLicValidate(0) Then Exit Sub
        BlkCmdUtils.NestedList()
    End Sub
    ''' <summary>
    ''' BlkRedQui goes straight to the Redefine routine, while BlkRedPro opens the BlkRedefine
    ''' dialog. Both are gated the same way.
    ''' </summary>
    <CommandMethod("BlkRedQui")>
    Public Shared Sub BlkRedQui()
        If Not SysLicValidate(0) Then Exit Sub
        BlkCmdUtils.Redefine()
    End Sub
    <CommandMethod("BlkRedPro")>
    Public Shared Sub BlkRedPro()
        If Not SysLicValidate(0) Then Exit Sub
        Application.ShowModalDialog(New BlkRedefine)
    End Sub
    ''' <summary>
    ''' Replacement, ScaleCopy and Scale are BlkCmdUtils routines with no arguments. BlkSelAtt,
    ''' between them, opens BlkSelectAtt.
    ''' </summary>
    <CommandMethod("BlkRepIns")>
    Public Shared Sub BlkRepIns()
        If Not SysLicValidate(0) Then Exit Sub
        BlkCmdUtils.Replacement()
    End Sub
    <CommandMethod("BlkSclCpy")>
    Public Shared Sub BlkSclCpy()
        If Not SysLicValidate(0) Then Exit Sub
        BlkCmdUtils.ScaleCopy()
    End Sub
    <CommandMethod("BlkSelAtt")>
    Public Shared Sub BlkSelAtt()
        If Not SysLicValidate(0) Then Exit Sub
        Application.ShowModalDialog(New BlkSelectAtt)
    End Sub
    <CommandMethod("BlkSclIns")>
    Public Shared Sub BlkSclIns()
        If Not SysLicValidate(0) Then Exit Sub
        BlkCmdUtils.Scale()
    End Sub
    <CommandMethod("BlkStpIns")>
    Public Shared Sub BlkStpIns()
        If Not SysLicValidate(0) Then Exit Sub
        ' A fixed file, InfoBlok.dwg in the Data folder beside the plug-in. No dialog picks it.
        Dim BlkPth As String = My.Application.Info.DirectoryPath + "\Data\InfoBlok.dwg"
        ' Inside "_S 1.0" the space acts as Enter, so the option and its value go in together. The
        ' scale is always 1.0, whichever space is current.
        Dim CmdStr As String = "_-Insert" + vbCr + """" + BlkPth + """" + vbCr + "_S 1.0" + vbCr
        ' Unlike BlkInsPts, this command does not move focus to the main window before queueing.
        Dim DbDoc As Document = Application.DocumentManager.MdiActiveDocument
        ' Runs after this command returns, leaving the insertion point and rotation prompts to the
        ' user.
        DbDoc.SendStringToExecute(CmdStr, False, True, True)
    End Sub
    <CommandMethod("BlkSumRep")>
    Public Shared Sub BlkSumRep()
        If Not SysLicValidate(0) Then Exit Sub
        Application.ShowModalDialog(New BlkSumReport)
    End Sub
    ''' <summary>
    ''' ReInsert, behind BlkUpdIns, takes no selection flag.
    ''' </summary>
    <CommandMethod("BlkUpdIns")>
    Public Shared Sub BlkUpdIns()
        If Not SysLicValidate(0) Then Exit Sub
        BlkCmdUtils.ReInsert()
    End Sub
    <CommandMethod("BlkVisStd")>
    Public Shared Sub BlkVisStd()
        If Not SysLicValidate(0) Then Exit Sub
        BlkCmdUtils.DynVisToStd()
    End Sub
    ''' <summary>
    ''' The Cnv* commands call LeaderToMleader, LinearToLeader, RegionToPoly, SolidToOther and the
    ''' TextTo* routines without a class prefix, so these come from a module in scope rather than a
    ''' *CmdUtils class.
    ''' </summary>
    <CommandMethod("CnvLeaMle")>
    Public Shared Sub CnvLeaMle()
        If Not SysLicValidate(0) Then Exit Sub
        LeaderToMleader()
    End Sub
    <CommandMethod("CnvLinLea")>
    Public Shared Sub CnvLinLea()
        If Not SysLicValidate(0) Then Exit Sub
        LinearToLeader()
    End Sub
    <CommandMethod("CnvRegPln")>
    Public Shared Sub CnvRegPln()
        If Not SysLicValidate(0) Then Exit Sub
        RegionToPoly()
    End Sub
    <CommandMethod("CnvSolFac")>
    Public Shared Sub CnvSolFac()
        If Not SysLicValidate(0) Then Exit Sub
        ' CnvSolFac passes 2 and CnvSolPln passes 1; only this argument differs between them.
        SolidToOther(2)
    End Sub
    <CommandMethod("CnvSolPln")>
    Public Shared Sub CnvSolPln()
        If Not SysLicValidate(0) Then Exit Sub
        SolidToOther(1)
    End Sub
    ''' <summary>
    ''' TextToAttMulti, TextToAttDef, TextToLeader, TextToMtextMulti and TextToMtextSingle each
    ''' serve one Cnv* command and take no arguments.
    ''' </summary>
    <CommandMethod("CnvTxtAmu")>
    Public Shared Sub CnvTxtAmu()
        If Not SysLicValidate(0) Then Exit Sub
        TextToAttMulti()
    End Sub
    <CommandMethod("CnvTxtDef")>
    Public Shared Sub CnvTxtDef()
        If Not SysLicValidate(0) Then Exit Sub
        TextToAttDef()
    End Sub
    <CommandMethod("CnvTxtLea")>
    Public Shared Sub CnvTxtLea()
        If Not SysLicValidate(0) Then Exit Sub
        TextToLeader()
    End Sub
    <CommandMethod("CnvTxtMmu")>
    Public Shared Sub CnvTxtMmu()
        If Not SysLicValidate(0) Then Exit Sub
        TextToMtextMulti()
    End Sub
    <CommandMethod("CnvTxtMtx")>
    Public Shared Sub CnvTxtMtx()
        If Not SysLicValidate(0) Then Exit Sub
        TextToMtextSingle()
    End Sub
    ''' <summary>
    ''' From here the Drw* commands call DrawCmdUtils routines. A few open dialogs instead:
    ''' DrawGridGen and DrawTextOutline.
    ''' </summary>
    <CommandMethod("DrwArcCmp")>
    Public Shared Sub DrwArcCmp()
        If Not SysLicValidate(0) Then Exit Sub
        DrawCmdUtils.Complement()
    End Sub
    <CommandMethod("DrwBezSpl")>
    Public Shared Sub DrwBezSpl()
        If Not SysLicValidate(0) Then Exit Sub
        DrawCmdUtils.BezierSpline()
    End Sub
    ''' <summary>
    ''' BoundBox and BoundCenter both take the pick-first selection.
    ''' </summary>
    <CommandMethod("DrwBndBox", CommandFlags.UsePickSet)>
    Public Shared Sub DrwBndBox()
        If Not SysLicValidate(0) Then Exit Sub
        DrawCmdUtils.BoundBox()
    End Sub
    <CommandMethod("DrwBndCpt", CommandFlags.UsePickSet)>
    Public Shared Sub DrwBndCpt()
        If Not SysLicValidate(0) Then Exit Sub
        DrawCmdUtils.BoundCenter()
    End Sub
    <CommandMethod("DrwConCir")>
    Public Shared Sub DrwConCir()
        If Not SysLicValidate(0) Then Exit Sub
        DrawCmdUtils.Concentric()
    End Sub
    <CommandMethod("DrwGrdGen")>
    Public Shared Sub DrwGrdGen()
        If Not SysLicValidate(0) Then Exit Sub
        Application.ShowModalDialog(New DrawGridGen)
    End Sub
    <CommandMethod("DrwLabAzd")>
    Public Shared Sub DrwLabAzd()
        If Not SysLicValidate(0) Then Exit Sub
        ' DrwLabAzd passes "A" and DrwLabBds passes "B" to the same routine.
        DrawCmdUtils.LabelDirDis("A")
    End Sub
    <CommandMethod("DrwLabBds")>
    Public Shared Sub DrwLabBds()
        If Not SysLicValidate(0) Then Exit Sub
        DrawCmdUtils.LabelDirDis("B")
    End Sub
    ''' <summary>
    ''' DrwLabCrd calls LabelCoord, while DrwLabXyz calls CoordLabel. They are separate routines, so
    ''' a change meant for one label command does not reach the other.
    ''' </summary>
    <CommandMethod("DrwLabCrd")>
    Public Shared Sub DrwLabCrd()
        If Not SysLicValidate(0) Then Exit Sub
        DrawCmdUtils.LabelCoord()
    End Sub
    <CommandMethod("DrwLabDis")>
    Public Shared Sub DrwLabDis()
        If Not SysLicValidate(0) Then Exit Sub
        DrawCmdUtils.LabelDistance()
    End Sub
    ''' <summary>
    ''' LabelDisOff and LabelDisObj both run under UsePickSet, unlike LabelDistance above them.
    ''' </summary>
    <CommandMethod("DrwLabDso", CommandFlags.UsePickSet)>
    Public Shared Sub DrwLabDso()
        If Not SysLicValidate(0) Then Exit Sub
        DrawCmdUtils.LabelDisOff()
    End Sub
    <CommandMethod("DrwLabDsp", CommandFlags.UsePickSet)>
    Public Shared Sub DrwLabDsp()
        If Not SysLicValidate(0) Then Exit Sub
        DrawCmdUtils.LabelDisObj()
    End Sub
    <CommandMethod("DrwLabPrp")>
    Public Shared Sub DrwLabPrp()
        If Not SysLicValidate(0) Then Exit Sub
        DrawCmdUtils.LabelProperties()
    End Sub
    <CommandMethod("DrwLabXyz")>
    Public Shared Sub DrwLabXyz()
        If Not SysLicValidate(0) Then Exit Sub
        DrawCmdUtils.CoordLabel()
    End Sub
    <CommandMethod("DrwLeaBas")>
    Public Shared Sub DrwLeaBas()
        If Not SysLicValidate(0) Then Exit Sub
        DrawCmdUtils.LeaderBasic()
    End Sub
    ''' <summary>
    ''' LeaderCoordAdd takes no pick-first set, while LeaderCoordUpd, reached through DrwLeaCru,
    ''' does.
    ''' </summary>
    <CommandMethod("DrwLeaCrd")>
    Public Shared Sub DrwLeaCrd()
        If Not SysLicValidate(0) Then Exit Sub
        DrawCmdUtils.LeaderCoordAdd()
    End Sub
    <CommandMethod("DrwLeaDis")>
    Public Shared Sub DrwLeaDis()
        If Not SysLicValidate(0) Then Exit Sub
        DrawCmdUtils.LeaderDist()
    End Sub
    <CommandMethod("DrwLeaSpl")>
    Public Shared Sub DrwLeaSpl()
        If Not SysLicValidate(0) Then Exit Sub
        DrawCmdUtils.LeaderSplined()
    End Sub
    <CommandMethod("DrwLeaCru", CommandFlags.UsePickSet)>
    Public Shared Sub DrwLeaCru()
        If Not SysLicValidate(0) Then Exit Sub
        DrawCmdUtils.LeaderCoordUpd()
    End Sub
    <CommandMethod("DrwLeaTxt")>
    Public Shared Sub DrwLeaTxt()
        If Not SysLicValidate(0) Then Exit Sub
        DrawCmdUtils.LeaderText()
    End Sub
    <CommandMethod("DrwLinFra")>
    Public Shared Sub DrwLinFra()
        If Not SysLicValidate(0) Then Exit Sub
        DrawCmdUtils.Fractional()
    End Sub
    <CommandMethod("DrwLinJmp")>
    Public Shared Sub DrwLinJmp()
        If Not SysLicValidate(0) Then Exit Sub
        DrawCmdUtils.LineJump()
    End Sub
    ''' <summary>
    ''' MaskInterior takes no selection flag.
    ''' </summary>
    <CommandMethod("DrwMskInt")>
    Public Shared Sub DrwMskInt()
        If Not SysLicValidate(0) Then Exit Sub
        DrawCmdUtils.MaskInterior()
    End Sub
    ''' <summary>
    ''' Buffer takes the pick-first selection. The similar-sounding HatBufOfs calls
    ''' HatchCmdUtils.BufferOffset, a different routine.
    ''' </summary>
    <CommandMethod("DrwNetBuf", CommandFlags.UsePickSet)>
    Public Shared Sub DrwNetBuf()
        If Not SysLicValidate(0) Then Exit Sub
        DrawCmdUtils.Buffer()
    End Sub
    <CommandMethod("DrwPlnTrv")>
    Public Shared Sub DrwPlnTrv()
        If Not SysLicValidate(0) Then Exit Sub
        DrawCmdUtils.Traverse()
    End Sub
    <CommandMethod("DrwShaRec")>
    Public Shared Sub DrwShaRec()
        If Not SysLicValidate(0) Then Exit Sub
        DrawCmdUtils.ShadowRectangle()
    End Sub
    <CommandMethod("DrwPntPer")>
    Public Shared Sub DrwPntPer()
        If Not SysLicValidate(0) Then Exit Sub
        DrawCmdUtils.PointsAtPerc()
    End Sub
    <CommandMethod("DrwTxtOut")>
    Public Shared Sub DrwTxtOut()
        If Not SysLicValidate(0) Then Exit Sub
        Application.ShowModalDialog(New DrawTextOutline)
    End Sub
    ''' <summary>
    ''' ShrinkPoints here is a DrawCmdUtils routine, separate from ObjCmdUtils.ShrinkWrap behind
    ''' ObjShrWrp.
    ''' </summary>
    <CommandMethod("DrwWrpPts")>
    Public Shared Sub DrwWrpPts()
        If Not SysLicValidate(0) Then Exit Sub
        DrawCmdUtils.ShrinkPoints()
    End Sub
    ''' <summary>
    ''' The DisFlt* commands each keep their own Shared palette field and fixed GUID and follow the
    ''' build-once, show-again pattern.
    ''' </summary>
    <CommandMethod("DisFltDwg")>
    Public Shared Sub DisFltDwg()
        If Not SysLicValidate(0) Then Exit Sub
        If DwgStr Is Nothing Then
            DwgStr = New Bricscad.Windows.PaletteSet("DisFltDwg", New Guid("64E3A05C-2F3B-44a3-8A80-78F2EB5EE6C8"))
            Dim AddDwg As New DisFltDwgStrip
            DwgStr.Add("DwgStr", AddDwg)
            ' A 200 by 25 minimum, a short strip.
            DwgStr.MinimumSize = New Drawing.Size(200, 25)
        End If
        DwgStr.Visible = True
    End Sub
    <CommandMethod("DisFltKey")>
    Public Shared Sub DisFltKey()
        If Not SysLicValidate(0) Then Exit Sub
        If KeyPal Is Nothing Then
            KeyPal = New Bricscad.Windows.PaletteSet("DisFltKey", New Guid("F207903A-65E7-4e43-BEAF-1AA93E2DC33F"))
            Dim AddKey As New DisFltKeyboard
            KeyPal.Add("Keyboard", AddKey)
            ' A minimum of 415 by 105 pixels.
            KeyPal.MinimumSize = New Drawing.Size(415, 105)
        End If
        KeyPal.Visible = True
    End Sub
    <CommandMethod("DisFltNum")>
    Public Shared Sub DisFltNum()
        If Not SysLicValidate(0) Then Exit Sub
        If NumPal Is Nothing Then
            NumPal = New Bricscad.Windows.PaletteSet("DisFltNum", New Guid("76DDEC3B-2D5B-44d1-A82B-25E62ADE542C"))
            Dim AddNum As New DisFltNumPad
            NumPal.Add("NumPad", AddNum)
            ' A minimum of 130 by 105 pixels.
            NumPal.MinimumSize = New Drawing.Size(130, 105)
        End If
        NumPal.Visible = True
    End Sub
    <CommandMethod("DisFltOsn")>
    Public Shared Sub DisFltOsn()
        If Not SysLicValidate(0) Then Exit Sub
        If OsnPal Is Nothing Then
            OsnPal = New Bricscad.Windows.PaletteSet("DisFltOsn", New Guid("5A9B7A7A-E9CF-4362-8009-7068445524FA"))
            Dim AddOsn As New DisFltOsnaps
            OsnPal.Add("Osnaps", AddOsn)
            ' A minimum of 155 by 430 pixels.
            OsnPal.MinimumSize = New Drawing.Size(155, 430)
        End If
        OsnPal.Visible = True
    End Sub
    <CommandMethod("DisFltPik")>
    Public Shared Sub DisFltPik()
        If Not SysLicValidate(0) Then Exit Sub
        If PikPal Is Nothing Then
            PikPal = New Bricscad.Windows.PaletteSet("DisFltPik", New Guid("89A67B90-6B17-47e0-A5D6-4E434588B5B6"))
            Dim AddPik As New DisFltPickList
            PikPal.Add("Picklist", AddPik)
            ' A minimum of 100 by 175 pixels.
            PikPal.MinimumSize = New Drawing.Size(100, 175)
        End If
        PikPal.Visible = True
    End Sub
    <CommandMethod("DisFltRel")>
    Public Shared Sub DisFltRel()
        If Not SysLicValidate(0) Then Exit Sub
        If RelPal Is Nothing Then
            RelPal = New Bricscad.Windows.PaletteSet("DisFltRel", New Guid("E1A4A899-E189-401e-A249-FC5B8CF9D1B9"))
            Dim AddRel As New DisFltRelative
            RelPal.Add("Relative", AddRel)
            ' A minimum of 75 by 185 pixels.
            RelPal.MinimumSize = New Drawing.Size(75, 185)
        End If
        RelPal.Visible = True
    End Sub
    <CommandMethod("DisFltSta")>
    Public Shared Sub DisFltSta()
        If Not SysLicValidate(0) Then Exit Sub
        If LaySta Is Nothing Then
            LaySta = New Bricscad.Windows.PaletteSet("DisFltSta", New Guid("89E239A8-C792-42e9-98E6-2D155EF29B67"))
            Dim AddSta As New DisFltLayerState
            LaySta.Add("LayerState", AddSta)
            ' A minimum of 75 by 25 pixels.
            LaySta.MinimumSize = New Drawing.Size(75, 25)
        End If
        LaySta.Visible = True
    End Sub
    <CommandMethod("DisFmtScr")>
    Public Shared Sub DisFmtScr()
        If Not SysLicValidate(0) Then Exit Sub
        Application.ShowModalDialog(New DisFormatScreen)
    End Sub
    <CommandMethod("DisOrdLay")>
    Public Shared Sub DisOrdLay()
        If Not SysLicValidate(0) Then Exit Sub
        Application.ShowModalDialog(New DisOrderByLayer)
    End Sub
    ''' <summary>
    ''' SpaceToggle and ZoomCommand are the two DisCmdUtils routines called here.
    ''' </summary>
    <CommandMethod("DisSpcTog")>
    Public Shared Sub DisSpcTog()
        If Not SysLicValidate(0) Then Exit Sub
        DisCmdUtils.SpaceToggle()
    End Sub
    ''' <summary>
    ''' Registered as DisVueLyo although the method is DisVueLyoDia. Users type the attribute
    ''' string.
    ''' </summary>
    <CommandMethod("DisVueLyo")>
    Public Shared Sub DisVueLyoDia()
        If Not SysLicValidate(0) Then Exit Sub
        Application.ShowModalDialog(New DisVueSetLayout)
    End Sub
    ''' <summary>
    ''' DisVueSel goes to LyoCmdUtils.ViewSelect rather than DisCmdUtils.
    ''' </summary>
    <CommandMethod("DisVueSel")>
    Public Shared Sub DisVueSel()
        If Not SysLicValidate(0) Then Exit Sub
        LyoCmdUtils.ViewSelect()
    End Sub
    <CommandMethod("DisZomCmd")>
    Public Shared Sub DisZomCmd()
        If Not SysLicValidate(0) Then Exit Sub
        DisCmdUtils.ZoomCommand()
    End Sub
    ''' <summary>
    ''' DwgBakAll, DwgBakCur and DwgBakFol each call their own DwgCmdUtils backup routine with no
    ''' arguments.
    ''' </summary>
    <CommandMethod("DwgBakAll")>
    Public Shared Sub DwgBakAll()
        If Not SysLicValidate(0) Then Exit Sub
        DwgCmdUtils.BackupAll()
    End Sub
    <CommandMethod("DwgBakCur")>
    Public Shared Sub DwgBakCur()
        If Not SysLicValidate(0) Then Exit Sub
        DwgCmdUtils.BackupCur()
    End Sub
    <CommandMethod("DwgBakFol")>
    Public Shared Sub DwgBakFol()
        If Not SysLicValidate(0) Then Exit Sub
        DwgCmdUtils.BackupFol()
    End Sub
    <CommandMethod("DwgBlkRed")>
    Public Shared Sub DwgBlkRed()
        If Not SysLicValidate(0) Then Exit Sub
        ' FrmOpt selects the mode DwgProcess opens in, so it must be set before the dialog is
        ' created. Several commands share this dialog with different values; DwgPrcMul uses "".
        FrmOpt = "Redefine"
        Application.ShowModalDialog(New DwgProcess)
    End Sub
    ''' <summary>
    ''' DwgCatGen opens a new DwgCatalog form.
    ''' </summary>
    <CommandMethod("DwgCatGen")>
    Public Shared Sub DwgCatGen()
        If Not SysLicValidate(0) Then Exit Sub
        Application.ShowModalDialog(New DwgCatalog)
    End Sub
    <CommandMethod("DwgClsMul")>
    Public Shared Sub DwgClsMul()
        If Not SysLicValidate(0) Then Exit Sub
        ' "Close" here and "Save" in DwgSavMul pick the mode of the shared DwgSaveClose form. The
        ' form is created after the assignment, so it sees the new value.
        FrmOpt = "Close"
        Application.ShowModalDialog(New DwgSaveClose)
    End Sub
    <CommandMethod("DwgCmpDet")>
    Public Shared Sub DwgCmpDet()
        If Not SysLicValidate(0) Then Exit Sub
        Application.ShowModalDialog(New DwgCompDetail)
    End Sub
    ''' <summary>
    ''' DwgColLod, DwgColQui, DwgColSav and DwgColXrf run as ordinary document commands. Among the
    ''' collection commands, only DwgColRel carries Session.
    ''' </summary>
    <CommandMethod("DwgColLod")>
    Public Shared Sub DwgColLod()
        If Not SysLicValidate(0) Then Exit Sub
        DwgCmdUtils.CollectionLoad()
    End Sub
    <CommandMethod("DwgColQui")>
    Public Shared Sub DwgColQui()
        If Not SysLicValidate(0) Then Exit Sub
        DwgCmdUtils.CollectionQuickSave()
    End Sub
    <CommandMethod("DwgColSav")>
    Public Shared Sub DwgColSav()
        If Not SysLicValidate(0) Then Exit Sub
        DwgCmdUtils.CollectionSave()
    End Sub
    ''' <summary>
    ''' A Session command runs in the application context rather than inside one document, which
    ''' commands that open or switch drawings need.
    ''' </summary>
    <CommandMethod("DwgColRel", CommandFlags.Session)>
    Public Shared Sub DwgColRel()
        If Not SysLicValidate(0) Then Exit Sub
        DwgCmdUtils.CollectionQuickLoad()
    End Sub
    <CommandMethod("DwgColXrf")>
    Public Shared Sub DwgColXrf()
        If Not SysLicValidate(0) Then Exit Sub
        DwgCmdUtils.CollectionAttach()
    End Sub
    <CommandMethod("DwgCmpMul")>
    Public Shared Sub DwgCmpMul()
        If Not SysLicValidate(0) Then Exit Sub
        Application.ShowModalDialog(New DwgCompMulti)
    End Sub
    ''' <summary>
    ''' DwgCnvFil is the other Session command in the Dwg* group, besides DwgColRel, DwgOpnNxt and
    ''' DwgOpnPrv.
    ''' </summary>
    <CommandMethod("DwgCnvFil", CommandFlags.Session)>
    Public Shared Sub DwgCnvFil()
        If Not SysLicValidate(0) Then Exit Sub
        DwgCmdUtils.Convert()
    End Sub
    <CommandMethod("DwgDelObj")>
    Public Shared Sub DwgDelObj()
        If Not SysLicValidate(0) Then Exit Sub
        ' Must be assigned before New DwgProcess runs, like every FrmOpt assignment in this class.
        FrmOpt = "Delete"
        Application.ShowModalDialog(New DwgProcess)
    End Sub
    <CommandMethod("DwgEduScn")>
    Public Shared Sub DwgEduScn()
        ' Applies only to AutoCAD below version 20.0, which the message gives as 2015. The licence
        ' is checked only in that branch, and every other case just gets a message box.
        If ProductType(ActEdt) = ProductEnum.AutoCAD Then
            ' For example, a version of 19.1 opens DwgEduScan after the licence check, while 20.0
            ' and above get the message instead.
            If VersionNum(ActEdt) < 20.0 Then
                If Not SysLicValidate(0) Then Exit Sub
                Application.ShowModalDialog(New DwgEduScan)
            Else
                MsgBox("Educational Flag Detection Removed in AutoCAD 2015+")
            End If
        Else
            ' ProductName(ActEdt) fills the brackets, so the message names the host product.
            MsgBox("Not Applicable [" + ProductName(ActEdt) + "]")
        End If
    End Sub
    <CommandMethod("DwgEdtMul")>
    Public Shared Sub DwgEdtMul()
        If Not SysLicValidate(0) Then Exit Sub
        Application.ShowModalDialog(New DwgEditor)
    End Sub
    <CommandMethod("DwgExtAtt")>
    Public Shared Sub DwgExtAtt()
        If Not SysLicValidate(0) Then Exit Sub
        ' The FrmOpt values passed to DwgProcess here are Redefine, Delete, Blocks, Tables,
        ' Extract, Replace, Layer, States, PropSet, Purge, Rename, Repath, SetVar and "" for
        ' DwgPrcMul.
        FrmOpt = "Blocks"
        Application.ShowModalDialog(New DwgProcess)
    End Sub
    <CommandMethod("DwgExtTbl")>
    Public Shared Sub DwgExtTbl()
        If Not SysLicValidate(0) Then Exit Sub
        ' "Tables" sets the mode for DwgExtTbl.
        FrmOpt = "Tables"
        Application.ShowModalDialog(New DwgProcess)
    End Sub
    <CommandMethod("DwgExtTxt")>
    Public Shared Sub DwgExtTxt()
        If Not SysLicValidate(0) Then Exit Sub
        ' "Extract" sets the mode for DwgExtTxt.
        FrmOpt = "Extract"
        Application.ShowModalDialog(New DwgProcess)
    End Sub
    <CommandMethod("DwgFndRep")>
    Public Shared Sub DwgFndRep()
        If Not SysLicValidate(0) Then Exit Sub
        ' "Replace" sets the mode for DwgFndRep.
        FrmOpt = "Replace"
        Application.ShowModalDialog(New DwgProcess)
    End Sub
    <CommandMethod("DwgHisDia")>
    Public Shared Sub DwgHisDia()
        If Not SysLicValidate(0) Then Exit Sub
        If DwgHis Is Nothing Then
            DwgHis = New Bricscad.Windows.PaletteSet("DwgHisDia", New Guid("A64DDD72-8920-4487-BBE1-73A9DFAD1BA4"))
            ' Set before Add here, the reverse of the order the other palette commands use.
            DwgHis.MinimumSize = New Drawing.Size(180, 100)
            Dim AddDwg As New DwgHistory
            ' The DwgHistory control goes in under the tab name "DwgHistory".
            DwgHis.Add("DwgHistory", AddDwg)
        End If
        DwgHis.Visible = True
    End Sub
    ''' <summary>
    ''' DwgImpFlt, DwgImpUcs and DwgImpVue open DwgImpFilter, DwgImpUCS and DwgImpView respectively.
    ''' </summary>
    <CommandMethod("DwgImpFlt")>
    Public Shared Sub DwgImpFlt()
        If Not SysLicValidate(0) Then Exit Sub
        Application.ShowModalDialog(New DwgImpFilter)
    End Sub
    <CommandMethod("DwgImpUcs")>
    Public Shared Sub DwgImpUcs()
        If Not SysLicValidate(0) Then Exit Sub
        Application.ShowModalDialog(New DwgImpUCS)
    End Sub
    <CommandMethod("DwgImpVue")>
    Public Shared Sub DwgImpVue()
        If Not SysLicValidate(0) Then Exit Sub
        Application.ShowModalDialog(New DwgImpView)
    End Sub
    <CommandMethod("DwgInsMul")>
    Public Shared Sub DwgInsMul()
        If Not SysLicValidate(0) Then Exit Sub
        Application.ShowModalDialog(New DwgInsMulti)
    End Sub
    <CommandMethod("DwgLayRen")>
    Public Shared Sub DwgLayRen()
        If Not SysLicValidate(0) Then Exit Sub
        ' "Layer" sets the mode for DwgLayRen.
        FrmOpt = "Layer"
        Application.ShowModalDialog(New DwgProcess)
    End Sub
    <CommandMethod("DwgLaySta")>
    Public Shared Sub DwgLaySta()
        If Not SysLicValidate(0) Then Exit Sub
        ' "States" sets the mode for DwgLaySta.
        FrmOpt = "States"
        Application.ShowModalDialog(New DwgProcess)
    End Sub
    <CommandMethod("DwgOpnBak")>
    Public Shared Sub DwgOpnBak()
        If Not SysLicValidate(0) Then Exit Sub
        DwgCmdUtils.OpenBackup()
    End Sub
    <CommandMethod("DwgOpnFil")>
    Public Shared Sub DwgOpnFil()
        If Not SysLicValidate(0) Then Exit Sub
        ' Cleared first so names from an earlier run are not reopened. The dialog fills the
        ' collection.
        OpnCol.Clear()
        Application.ShowModalDialog(New DwgOpen)
        If OpnCol.Count > 0 Then
            Dim OpnNam As String = ""
            ' Drawings open in collection order, and the last one is made active after the loop.
            ' An empty collection opens nothing.
            For Each FilNam As String In OpnCol
                OpnNam = FilNam
                SupExtEditor.DwgOpen(ActEdt, OpnNam, False)
            Next
            BricscadSupp.SupExtEditor.Activate(ActEdt, OpnNam)
        End If
    End Sub
    <CommandMethod("DwgOpnNxt", CommandFlags.Session)>
    Public Shared Sub DwgOpnNxt()
        If Not SysLicValidate(0) Then Exit Sub
        ' +1 moves to the next drawing, and DwgOpnPrv passes -1 for the previous one.
        DwgCmdUtils.OpenMove(1)
    End Sub
    <CommandMethod("DwgOpnPrv", CommandFlags.Session)>
    Public Shared Sub DwgOpnPrv()
        If Not SysLicValidate(0) Then Exit Sub
        DwgCmdUtils.OpenMove(-1)
    End Sub
    <CommandMethod("DwgPrcMul")>
    Public Shared Sub DwgPrcMul()
        If Not SysLicValidate(0) Then Exit Sub
        ' An empty FrmOpt is still an assignment, so a value left by an earlier DwgProcess command
        ' does not carry over into this one.
        FrmOpt = ""
        Application.ShowModalDialog(New DwgProcess)
    End Sub
    <CommandMethod("DwgPrpCmd")>
    Public Shared Sub DwgPrpCmd()
        If Not SysLicValidate(0) Then Exit Sub
        DwgCmdUtils.PropsCommand()
    End Sub
    ''' <summary>
    ''' DwgPrpCpy copies through a DwgCmdUtils routine, while its counterpart DwgPrpPst opens the
    ''' DwgPropsPaste dialog.
    ''' </summary>
    <CommandMethod("DwgPrpCpy")>
    Public Shared Sub DwgPrpCpy()
        If Not SysLicValidate(0) Then Exit Sub
        DwgCmdUtils.PropsCopy()
    End Sub
    <CommandMethod("DwgPrpEdt")>
    Public Shared Sub DwgPrpEdt()
        If Not SysLicValidate(0) Then Exit Sub
        Application.ShowModalDialog(New DwgPropsEdit)
    End Sub
    ''' <summary>
    ''' PropsExport and PropsImport form the export and import pair for drawing properties.
    ''' </summary>
    <CommandMethod("DwgPrpExp")>
    Public Shared Sub DwgPrpExp()
        If Not SysLicValidate(0) Then Exit Sub
        DwgCmdUtils.PropsExport()
    End Sub
    <CommandMethod("DwgPrpImp")>
    Public Shared Sub DwgPrpImp()
        If Not SysLicValidate(0) Then Exit Sub
        DwgCmdUtils.PropsImport()
    End Sub
    <CommandMethod("DwgPrpPst")>
    Public Shared Sub DwgPrpPst()
        If Not SysLicValidate(0) Then Exit Sub
        Application.ShowModalDialog(New DwgPropsPaste)
    End Sub
    <CommandMethod("DwgPrpSet")>
    Public Shared Sub DwgPrpSet()
        If Not SysLicValidate(0) Then Exit Sub
        ' "PropSet" sets the mode for DwgPrpSet.
        FrmOpt = "PropSet"
        Application.ShowModalDialog(New DwgProcess)
    End Sub
    <CommandMethod("DwgPurBak")>
    Public Shared Sub DwgPurBak()
        If Not SysLicValidate(0) Then Exit Sub
        Application.ShowModalDialog(New DwgPurgeBak)
    End Sub
    ''' <summary>
    ''' PurgeLocks is a routine, while DwgPurBak above it opens the DwgPurgeBak dialog.
    ''' </summary>
    <CommandMethod("DwgPurDwl")>
    Public Shared Sub DwgPurDwl()
        If Not SysLicValidate(0) Then Exit Sub
        DwgCmdUtils.PurgeLocks()
    End Sub
    <CommandMethod("DwgPurFil")>
    Public Shared Sub DwgPurFil()
        If Not SysLicValidate(0) Then Exit Sub
        ' "Purge" sets the mode for DwgPurFil.
        FrmOpt = "Purge"
        Application.ShowModalDialog(New DwgProcess)
    End Sub
    <CommandMethod("DwgPusObj")>
    Public Shared Sub DwgPusObj()
        If Not SysLicValidate(0) Then Exit Sub
        Application.ShowModalDialog(New DwgPushObjs)
    End Sub
    <CommandMethod("DwgQueImp")>
    Public Shared Sub DwgQueImp()
        If Not SysLicValidate(0) Then Exit Sub
        Application.ShowModalDialog(New DwgQuery)
    End Sub
    <CommandMethod("DwgRecFil")>
    Public Shared Sub DwgRecFil()
        If Not SysLicValidate(0) Then Exit Sub
        DwgCmdUtils.Recover()
    End Sub
    <CommandMethod("DwgRenFil")>
    Public Shared Sub DwgRenFil()
        If Not SysLicValidate(0) Then Exit Sub
        Application.ShowModalDialog(New DwgRenFiles)
    End Sub
    <CommandMethod("DwgRenLyo")>
    Public Shared Sub DwgRenLyo()
        If Not SysLicValidate(0) Then Exit Sub
        Application.ShowModalDialog(New DwgRenLayouts)
    End Sub
    <CommandMethod("DwgRenSym")>
    Public Shared Sub DwgRenSym()
        If Not SysLicValidate(0) Then Exit Sub
        ' "Rename" sets the mode for DwgRenSym.
        FrmOpt = "Rename"
        Application.ShowModalDialog(New DwgProcess)
    End Sub
    <CommandMethod("DwgRepRef")>
    Public Shared Sub DwgRepRef()
        If Not SysLicValidate(0) Then Exit Sub
        ' "Repath" sets the mode for DwgRepRef.
        FrmOpt = "Repath"
        Application.ShowModalDialog(New DwgProcess)
    End Sub
    <CommandMethod("DwgSavAll")>
    Public Shared Sub DwgSavAll()
        If Not SysLicValidate(0) Then Exit Sub
        ' The count is taken before saving. Echoes, for example, "DS> 3 of 5 Drawing(s) Saved!".
        Dim DwgCnt As Integer = DocumentCount(ActEdt)
        Dim SavCnt As Integer = SaveAll(ActEdt)
        EchoString(ActEdt, "DS> " + SavCnt.ToString + " of " + DwgCnt.ToString + " Drawing(s) Saved!", True)
    End Sub
    <CommandMethod("DwgSavMul")>
    Public Shared Sub DwgSavMul()
        If Not SysLicValidate(0) Then Exit Sub
        ' Opens the same DwgSaveClose form as DwgClsMul, switched to saving by this value.
        FrmOpt = "Save"
        Application.ShowModalDialog(New DwgSaveClose)
    End Sub
    <CommandMethod("DwgSetVar")>
    Public Shared Sub DwgSetVar()
        If Not SysLicValidate(0) Then Exit Sub
        ' "SetVar" sets the mode for DwgSetVar.
        FrmOpt = "SetVar"
        Application.ShowModalDialog(New DwgProcess)
    End Sub
    <CommandMethod("DwgSrcFil")>
    Public Shared Sub DwgSrcFil()
        If Not SysLicValidate(0) Then Exit Sub
        ' Cleared before DwgSearch opens, so only the drawings that the search adds get opened
        ' afterwards.
        OpnCol.Clear()
        Application.ShowModalDialog(New DwgSearch)
        ' If nothing was added, the command ends without opening or activating anything.
        If OpnCol.Count > 0 Then
            Dim OpnNam As String = ""
            ' Drawings open in collection order. OpnNam ends on the last name, and that drawing is
            ' then made active.
            For Each FilNam As String In OpnCol
                OpnNam = FilNam
                SupExtEditor.DwgOpen(ActEdt, OpnNam, False)
            Next
            BricscadSupp.SupExtEditor.Activate(ActEdt, OpnNam)
        End If
    End Sub

    ''' <summary>
    ''' SvgExport in MiscCmdUtils takes the pick-first selection.
    ''' </summary>
    <CommandMethod("ExpGraFil", CommandFlags.UsePickSet)>
    Public Shared Sub ExpGraFil()
        If Not SysLicValidate(0) Then Exit Sub
        MiscCmdUtils.SvgExport()
    End Sub
    ''' <summary>
    ''' The Hat* commands call HatchCmdUtils routines. Only HatResBnd, for RestoreBounds, carries
    ''' UsePickSet.
    ''' </summary>
    <CommandMethod("HatBufOfs")>
    Public Shared Sub HatBufOfs()
        If Not SysLicValidate(0) Then Exit Sub
        HatchCmdUtils.BufferOffset()
    End Sub
    <CommandMethod("HatPatGen")>
    Public Shared Sub HatPatGen()
        If Not SysLicValidate(0) Then Exit Sub
        HatchCmdUtils.MakePattern()
    End Sub
    <CommandMethod("HatResBnd", CommandFlags.UsePickSet)>
    Public Shared Sub HatResBnd()
        If Not SysLicValidate(0) Then Exit Sub
        HatchCmdUtils.RestoreBounds()
    End Sub
    <CommandMethod("HatSetCur")>
    Public Shared Sub HatSetCur()
        If Not SysLicValidate(0) Then Exit Sub
        HatchCmdUtils.SetCurrent()
    End Sub
    <CommandMethod("ImgAliFlt", CommandFlags.UsePickSet)>
    Public Shared Sub ImgAliFlt()
        If Not SysLicValidate(0) Then Exit Sub
        ImgCmdUtils.AlignFloat()
    End Sub
    <CommandMethod("ImgAppEdt")>
    Public Shared Sub ImgAppEdt()
        If Not SysLicValidate(0) Then Exit Sub
        ImgCmdUtils.LaunchEditor()
    End Sub
    <CommandMethod("ImgAttFil")>
    Public Shared Sub ImgAttFil()
        If Not SysLicValidate(0) Then Exit Sub
        Application.ShowModalDialog(New ImgAttach)
    End Sub
    <CommandMethod("ImgBatPrc")>
    Public Shared Sub ImgBatPrc()
        If Not SysLicValidate(0) Then Exit Sub
        Application.ShowModalDialog(New ImgProcessor)
    End Sub
    <CommandMethod("ImgBndBlk")>
    Public Shared Sub ImgBndBlk()
        If Not SysLicValidate(0) Then Exit Sub
        ' Using disposes the ImgBindSng form once the block choice has been read from it. InsBlk
        ' and BlkNam are both read inside the block, before disposal.
        Using SngBnd As New ImgBindSng
            If Application.ShowModalDialog(SngBnd) = DialogResult.OK Then
                ' Queued only when the dialog asked for an insert. The block is inserted by name
                ' rather than by file path, at scale 1.0, with the remaining prompts left for the
                ' user.
                If SngBnd.InsBlk Then
                    AppActivate(Caption(ActEdt))
                    ' With BlkNam "Logo", the queued answers are _-Insert, Logo, _S and 1.0, each
                    ' ended by vbCr. Unlike BlkInsPts, the name is not quoted and the scale does
                    ' not depend on TILEMODE.
                    Dim CmdStr As String = "_-Insert" + vbCr + SngBnd.BlkNam + vbCr + "_S" + vbCr + "1.0" + vbCr
                    Dim DbDoc As Document = Application.DocumentManager.MdiActiveDocument
                    ' Queued in the same way as the other insert commands, so it runs after this
                    ' command has returned.
                    DbDoc.SendStringToExecute(CmdStr, False, True, True)
                End If
            End If
        End Using
    End Sub
    <CommandMethod("ImgBndMul")>
    Public Shared Sub ImgBndMul()
        If Not SysLicValidate(0) Then Exit Sub
        Application.ShowModalDialog(New ImgBindMul)
    End Sub
    <CommandMethod("ImgCapIns")>
    Public Shared Sub ImgCapIns()
        If Not SysLicValidate(0) Then Exit Sub
        Application.ShowModalDialog(New ImgCaptureIns)
    End Sub
    <CommandMethod("ImgCatGen")>
    Public Shared Sub ImgCatGen()
        If Not SysLicValidate(0) Then Exit Sub
        Application.ShowModalDialog(New ImgCatalog)
    End Sub
    <CommandMethod("ImgClpBnd")>
    Public Shared Sub ImgClpBnd()
        If Not SysLicValidate(0) Then Exit Sub
        ImgCmdUtils.BoundClip()
    End Sub
    <CommandMethod("ImgClpCpy")>
    Public Shared Sub ImgClpCpy()
        If Not SysLicValidate(0) Then Exit Sub
        ImgCmdUtils.ClipCopy()
    End Sub
    <CommandMethod("ImgClpPst")>
    Public Shared Sub ImgClpPst()
        If Not SysLicValidate(0) Then Exit Sub
        ImgCmdUtils.ClipPaste()
    End Sub
    <CommandMethod("ImgClpUpd")>
    Public Shared Sub ImgClpUpd()
        If Not SysLicValidate(0) Then Exit Sub
        ImgCmdUtils.ClipUpdate()
    End Sub
    ''' <summary>
    ''' Declared without Shared, unlike most entry points here. The host needs an AppCommands
    ''' instance to run it, and the method itself reads no instance state.
    ''' </summary>
    <CommandMethod("ImgConMul", CommandFlags.UsePickSet)>
    Public Sub ImgConMul()
        If Not SysLicValidate(0) Then Exit Sub
        ImgCmdUtils.Consolidate()
    End Sub
    ''' <summary>
    ''' Another instance method, called in the same way as ImgConMul.
    ''' </summary>
    <CommandMethod("ImgDrwObj")>
    Public Sub ImgDrwObj()
        If Not SysLicValidate(0) Then Exit Sub
        ImgCmdUtils.DrawObjects()
    End Sub
    ''' <summary>
    ''' ClearAreas takes the pick-first selection, and this is also an instance method.
    ''' </summary>
    <CommandMethod("ImgEraAre", CommandFlags.UsePickSet)>
    Public Sub ImgEraAre()
        If Not SysLicValidate(0) Then Exit Sub
        ImgCmdUtils.ClearAreas()
    End Sub
    <CommandMethod("ImgExiEdt")>
    Public Shared Sub ImgExiEdt()
        If Not SysLicValidate(0) Then Exit Sub
        Application.ShowModalDialog(New ImgExifEditor)
    End Sub
    ''' <summary>
    ''' Extract is reached through an instance method.
    ''' </summary>
    <CommandMethod("ImgExtRec")>
    Public Sub ImgExtRec()
        If Not SysLicValidate(0) Then Exit Sub
        ImgCmdUtils.Extract()
    End Sub
    <CommandMethod("ImgFaxIns")>
    Public Shared Sub ImgFaxIns()
        If Not SysLicValidate(0) Then Exit Sub
        Application.ShowModalDialog(New ImgFax)
    End Sub
    <CommandMethod("ImgFltGeo", CommandFlags.UsePickSet)>
    Public Shared Sub ImgFltGeo()
        If Not SysLicValidate(0) Then Exit Sub
        ImgCmdUtils.FloatGeo()
    End Sub
    <CommandMethod("ImgGenBnd")>
    Public Shared Sub ImgGenBnd()
        If Not SysLicValidate(0) Then Exit Sub
        ImgCmdUtils.BoundGen()
    End Sub
    <CommandMethod("ImgInfLst", CommandFlags.UsePickSet)>
    Public Shared Sub ImgInfLst()
        If Not SysLicValidate(0) Then Exit Sub
        ImgCmdUtils.InfoList()
    End Sub
    <CommandMethod("ImgJoiMul")>
    Public Shared Sub ImgJoiMul()
        If Not SysLicValidate(0) Then Exit Sub
        Application.ShowModalDialog(New ImgJoin)
    End Sub
    <CommandMethod("ImgLabNam", CommandFlags.UsePickSet)>
    Public Shared Sub ImgLabNam()
        If Not SysLicValidate(0) Then Exit Sub
        ImgCmdUtils.InfoLabel()
    End Sub
    <CommandMethod("ImgLnkBro")>
    Public Shared Sub ImgLnkBro()
        If Not SysLicValidate(0) Then Exit Sub
        ' Follows the same build-once pattern, with a 100 by 100 minimum.
        If ImgBro Is Nothing Then
            ImgBro = New Bricscad.Windows.PaletteSet("ImgLnkBro", New Guid("C97E6852-CCCF-4cfe-A290-4470E63F54A1"))
            Dim AddImg As New ImgBrowse
            ImgBro.Add("ImageBrowse", AddImg)
            ImgBro.MinimumSize = New Drawing.Size(100, 100)
        End If
        ImgBro.Visible = True
    End Sub
    ''' <summary>
    ''' ReloadAll and Block, below it, are reached through instance methods too.
    ''' </summary>
    <CommandMethod("ImgLodAll")>
    Public Sub ImgLodAll()
        If Not SysLicValidate(0) Then Exit Sub
        ImgCmdUtils.ReloadAll()
    End Sub
    <CommandMethod("ImgMakBlk")>
    Public Sub ImgMakBlk()
        If Not SysLicValidate(0) Then Exit Sub
        ImgCmdUtils.Block()
    End Sub
    ''' <summary>
    ''' Processor takes the pick-first selection through an instance method.
    ''' </summary>
    <CommandMethod("ImgMulPrc", CommandFlags.UsePickSet)>
    Public Sub ImgMulPrc()
        If Not SysLicValidate(0) Then Exit Sub
        ImgCmdUtils.Processor()
    End Sub
    ''' <summary>
    ''' Registered as ImgOcrChr although the method is named RasOcrChr. It is also an instance
    ''' method.
    ''' </summary>
    <CommandMethod("ImgOcrChr")>
    Public Sub RasOcrChr()
        If Not SysLicValidate(0) Then Exit Sub
        Application.ShowModalDialog(New ImgCharExtract)
    End Sub
    ''' <summary>
    ''' PdfExport takes the pick-first selection, while ImgPdfImp below opens the ImgPdfImport
    ''' dialog.
    ''' </summary>
    <CommandMethod("ImgPdfExp", CommandFlags.UsePickSet)>
    Public Shared Sub ImgPdfExp()
        If Not SysLicValidate(0) Then Exit Sub
        ImgCmdUtils.PdfExport()
    End Sub
    <CommandMethod("ImgPdfImp")>
    Public Shared Sub ImgPdfImp()
        If Not SysLicValidate(0) Then Exit Sub
        Application.ShowModalDialog(New ImgPdfImport)
    End Sub
    <CommandMethod("ImgPdfToo")>
    Public Shared Sub ImgPdfToo()
        If Not SysLicValidate(0) Then Exit Sub
        ImgCmdUtils.PdfTools()
    End Sub
    <CommandMethod("ImgPikEdt")>
    Public Shared Sub ImgPikEdt()
        If Not SysLicValidate(0) Then Exit Sub
        Application.ShowModalDialog(New ImgEditor)
    End Sub
    <CommandMethod("ImgPurDef")>
    Public Shared Sub ImgPurDef()
        If Not SysLicValidate(0) Then Exit Sub
        ImgCmdUtils.PurgeByDefs()
    End Sub
    ''' <summary>
    ''' ScaleIndependent and ScaleRotate both run under UsePickSet.
    ''' </summary>
    <CommandMethod("ImgSclInd", CommandFlags.UsePickSet)>
    Public Shared Sub ImgSclInd()
        If Not SysLicValidate(0) Then Exit Sub
        ImgCmdUtils.ScaleIndependent()
    End Sub
    <CommandMethod("ImgSclRot", CommandFlags.UsePickSet)>
    Public Shared Sub ImgSclRot()
        If Not SysLicValidate(0) Then Exit Sub
        ImgCmdUtils.ScaleRotate()
    End Sub
    <CommandMethod("ImgSplMul")>
    Public Shared Sub ImgSplMul()
        If Not SysLicValidate(0) Then Exit Sub
        Application.ShowModalDialog(New ImgSplit)
    End Sub
    ''' <summary>
    ''' The form opened here has the same name as the method. New always takes a type, so it builds
    ''' the ImgVecSng form and does not call this Sub.
    ''' </summary>
    <CommandMethod("ImgVecSng")>
    Public Shared Sub ImgVecSng()
        If Not SysLicValidate(0) Then Exit Sub
        Application.ShowModalDialog(New ImgVecSng)
    End Sub
    ''' <summary>
    ''' Same pattern, with the ImgVecMul form.
    ''' </summary>
    <CommandMethod("ImgVecMul")>
    Public Shared Sub ImgVecMul()
        If Not SysLicValidate(0) Then Exit Sub
        Application.ShowModalDialog(New ImgVecMul)
    End Sub
    ''' <summary>
    ''' WindowsView is reached through an instance method.
    ''' </summary>
    <CommandMethod("ImgVueWin")>
    Public Sub ImgVueWin()
        If Not SysLicValidate(0) Then Exit Sub
        ImgCmdUtils.WindowsView()
    End Sub
    <CommandMethod("ImgWldIns")>
    Public Shared Sub ImgWldIns()
        If Not SysLicValidate(0) Then Exit Sub
        ImgCmdUtils.WorldInsert()
    End Sub
    ''' <summary>
    ''' WorldMakeFile takes the pick-first selection, while WorldInsert, just above, does not.
    ''' </summary>
    <CommandMethod("ImgWldFil", CommandFlags.UsePickSet)>
    Public Shared Sub ImgWldFil()
        If Not SysLicValidate(0) Then Exit Sub
        ImgCmdUtils.WorldMakeFile()
    End Sub
    ''' <summary>
    ''' Registered as ImgWldKey even though the method carries a dstp_ prefix. It is still a command
    ''' rather than a LISP function, because its attribute is CommandMethod.
    ''' </summary>
    <CommandMethod("ImgWldKey")>
    Public Shared Sub dstp_ImgWldKey()
        If Not SysLicValidate(0) Then Exit Sub
        ImgCmdUtils.WorldMakeDwgs()
    End Sub
    <CommandMethod("ImpPdfFil")>
    Public Shared Sub ImpPdfFil()
        If Not SysLicValidate(0) Then Exit Sub
        ' "TabIns" here and "TabToo" in GenPdfMan pick the mode of the shared PdfManager form.
        FrmOpt = "TabIns"
        Application.ShowModalDialog(New PdfManager)
    End Sub
    <CommandMethod("ImpPdfUnd")>
    Public Shared Sub ImpPdfUnd()
        If Not SysLicValidate(0) Then Exit Sub
        MiscCmdUtils.PdfPages()
    End Sub
    ''' <summary>
    ''' ShapeFile and VectorBlock are the two ImpCmdUtils routines called here.
    ''' </summary>
    <CommandMethod("ImpShpFil")>
    Public Shared Sub ImpShpFil()
        If Not SysLicValidate(0) Then Exit Sub
        ImpCmdUtils.ShapeFile()
    End Sub
    <CommandMethod("ImpGraFil")>
    Public Shared Sub ImpGraFil()
        If Not SysLicValidate(0) Then Exit Sub
        ImpCmdUtils.VectorBlock()
    End Sub
    ''' <summary>
    ''' Transparent, so it can be typed with a leading apostrophe at another command's prompt (e.g.
    ''' 'QTR). The same applies to DO2, AU and PFV.
    ''' </summary>
    <CommandMethod("QTR", CommandFlags.Transparent)>
    Public Shared Sub ArcQtrSnp()
        If Not SysLicValidate(0) Then Exit Sub
        InqCmdUtils.QuarterSnap()
    End Sub
    ''' <summary>
    ''' Registered as DO2, a transparent command, while the method is named PntStaOfs.
    ''' </summary>
    <CommandMethod("DO2", CommandFlags.Transparent)>
    Public Shared Sub PntStaOfs()
        If Not SysLicValidate(0) Then Exit Sub
        InqCmdUtils.PntStaOffset()
    End Sub
    ''' <summary>
    ''' The Inq* commands call InqCmdUtils routines or open Inq* dialogs, each form created fresh on
    ''' each run.
    ''' </summary>
    <CommandMethod("InqAreTwo")>
    Public Shared Sub InqAreTwo()
        If Not SysLicValidate(0) Then Exit Sub
        InqCmdUtils.Area2Point()
    End Sub
    <CommandMethod("InqColPts")>
    Public Shared Sub InqColPts()
        If Not SysLicValidate(0) Then Exit Sub
        InqCmdUtils.CollectPoints()
    End Sub
    <CommandMethod("InqColUse")>
    Public Shared Sub InqColUse()
        If Not SysLicValidate(0) Then Exit Sub
        Application.ShowModalDialog(New InqColorsUsed)
    End Sub
    <CommandMethod("InqCntLay")>
    Public Shared Sub InqCntLay()
        If Not SysLicValidate(0) Then Exit Sub
        InqCmdUtils.CountBylayer()
    End Sub
    <CommandMethod("InqCrdPre")>
    Public Shared Sub InqCrdPre()
        If Not SysLicValidate(0) Then Exit Sub
        InqCmdUtils.CoordPrecision()
    End Sub
    <CommandMethod("InqDisCal")>
    Public Shared Sub InqDisCal()
        If Not SysLicValidate(0) Then Exit Sub
        InqCmdUtils.DistCalculator()
    End Sub
    <CommandMethod("InqDisHvs")>
    Public Shared Sub InqDisHvs()
        If Not SysLicValidate(0) Then Exit Sub
        InqCmdUtils.Dist2Point()
    End Sub
    <CommandMethod("InqDisPre")>
    Public Shared Sub InqDisPre()
        If Not SysLicValidate(0) Then Exit Sub
        InqCmdUtils.DistPrecision()
    End Sub
    <CommandMethod("InqDisObj")>
    Public Shared Sub InqDisObj()
        If Not SysLicValidate(0) Then Exit Sub
        InqCmdUtils.DistOnObject()
    End Sub
    <CommandMethod("InqDotNet")>
    Public Shared Sub InqDotNet()
        If Not SysLicValidate(0) Then Exit Sub
        Application.ShowModalDialog(New InqDotNet)
    End Sub
    <CommandMethod("InqDetLst")>
    Public Shared Sub InqDetLst()
        If Not SysLicValidate(0) Then Exit Sub
        Application.ShowModalDialog(New InqDetailList)
    End Sub
    ''' <summary>
    ''' Registered as InqDwgSta although the method is named DwgSta.
    ''' </summary>
    <CommandMethod("InqDwgSta")>
    Public Shared Sub DwgSta()
        If Not SysLicValidate(0) Then Exit Sub
        InqCmdUtils.DrawingReport()
    End Sub
    <CommandMethod("InqGrdLst")>
    Public Shared Sub InqGrdLst()
        If Not SysLicValidate(0) Then Exit Sub
        Application.ShowModalDialog(New InqGridList)
    End Sub
    <CommandMethod("InqObjClo")>
    Public Shared Sub InqObjClo()
        If Not SysLicValidate(0) Then Exit Sub
        InqCmdUtils.ClosestObject()
    End Sub
    <CommandMethod("InqObjHov")>
    Public Shared Sub InqObjHov()
        If Not SysLicValidate(0) Then Exit Sub
        ' Shows the current state before asking, e.g. "DS> Hover Status [Enabled] Showing
        ' [Primary]".
        EchoString(ActEdt, "DS> Hover Status [" & IIf(HovEna, "Enabled", "Disabled") & "] Showing [" & IIf(HovNes, "Nested", "Primary") & "]", True)
        ' An empty or unmatched answer falls through the Select and leaves both flags unchanged.
        Dim HovSta As String = AcdApp.PmtGetKeyWord("DS> Hover Options ", "Disable Enable Primary Nested Settings", "", False)
        ' The answer is compared exactly against the words Disable, Enable, Primary, Nested and
        ' Settings, so these Case labels must match the list passed to PmtGetKeyWord.
        Select Case HovSta
            Case "Disable"
                HovEna = False
            Case "Enable"
                ' Enable still goes ahead when the registry setting is off; the user only gets a
                ' warning.
                If RegGetValue("ZalvaVio", "Hover", "HovIni", False) = False Then
                    MsgBox("Hover reactors are not turned on, use the Settings option.", vbExclamation, "ZalvaVio")
                End If
                HovEna = True
            Case "Primary"
                ' HovNes decides whether hovering reports the primary object or nested ones, as
                ' shown in the echo above.
                HovNes = False
            Case "Nested"
                HovNes = True
            Case "Settings"
                ' Opens the settings dialog on its hover page.
                FrmOpt = "PagHover"
                Application.ShowModalDialog(New AppSettings)
        End Select

    End Sub
    <CommandMethod("InqObjTwo")>
    Public Shared Sub InqObjTwo()
        If Not SysLicValidate(0) Then Exit Sub
        InqCmdUtils.ClosestTwoObjects()
    End Sub
    <CommandMethod("InqPntClo")>
    Public Shared Sub InqPntClo()
        If Not SysLicValidate(0) Then Exit Sub
        InqCmdUtils.ClosestTo()
    End Sub
    <CommandMethod("InqProPrp")>
    Public Shared Sub InqProPrp()
        ' Not licence-gated; shows a message only.
        MsgBox("CAD engine does not support this function.", vbExclamation, "ZalvaVio")
    End Sub
    <CommandMethod("InqPstCmp")>
    Public Shared Sub InqPstCmp()
        If Not SysLicValidate(0) Then Exit Sub
        Application.ShowModalDialog(New InqPstComp)
    End Sub
    <CommandMethod("InqPstLst")>
    Public Shared Sub InqPstLst()
        If Not SysLicValidate(0) Then Exit Sub
        Application.ShowModalDialog(New InqPstList)
    End Sub
    ''' <summary>
    ''' RectangleList takes the pick-first selection.
    ''' </summary>
    <CommandMethod("InqRecLst", CommandFlags.UsePickSet)>
    Public Shared Sub InqRecLst()
        If Not SysLicValidate(0) Then Exit Sub
        InqCmdUtils.RectangleList()
    End Sub
    <CommandMethod("LyoBatPrc")>
    Public Shared Sub LyoBatPrc()
        If Not SysLicValidate(0) Then Exit Sub
        Application.ShowModalDialog(New LyoBatchProc)
    End Sub
    <CommandMethod("LyoDelAll")>
    Public Shared Sub LyoDelAll()
        If Not SysLicValidate(0) Then Exit Sub
        LyoCmdUtils.DeleteAll()
    End Sub
    <CommandMethod("LyoFrmUnd")>
    Public Shared Sub LyoFrmUnd()
        If Not SysLicValidate(0) Then Exit Sub
        Application.ShowModalDialog(New LyoUnderlay)
    End Sub
    ''' <summary>
    ''' Follows the same build-once pattern, with a 175 by 280 minimum.
    ''' </summary>
    <CommandMethod("LyoMgrDia")>
    Public Shared Sub LyoMgrDia()
        If Not SysLicValidate(0) Then Exit Sub
        If LyoMgr Is Nothing Then
            LyoMgr = New Bricscad.Windows.PaletteSet("LyoMgrDia", New Guid("A77E5248-43E5-4db9-BE61-2A3F091F8FCA"))
            Dim AddMgr As New LyoManager
            LyoMgr.Add("LyoMgrDia", AddMgr)
            LyoMgr.MinimumSize = New Drawing.Size(175, 280)
        End If
        LyoMgr.Visible = True
    End Sub
    <CommandMethod("LyoQuiSel")>
    Public Shared Sub LyoQuiSel()
        If Not SysLicValidate(0) Then Exit Sub
        Application.ShowModalDialog(New LyoSelect)
    End Sub
    ''' <summary>
    ''' RectConvert takes the pick-first selection.
    ''' </summary>
    <CommandMethod("LyoRecCnv", CommandFlags.UsePickSet)>
    Public Shared Sub LyoRecCnv()
        If Not SysLicValidate(0) Then Exit Sub
        LyoCmdUtils.RectConvert()
    End Sub
    ''' <summary>
    ''' LyoVptTyp and LyoVptTog go to LyoViewPortCmds, a class separate from LyoCmdUtils.
    ''' </summary>
    <CommandMethod("LyoVptTyp")>
    Public Shared Sub LyoVptTyp()
        If Not SysLicValidate(0) Then Exit Sub
        LyoViewPortCmds.Polygonal()
    End Sub
    <CommandMethod("LyoVptTog")>
    Public Shared Sub LyoVptTog()
        If Not SysLicValidate(0) Then Exit Sub
        LyoViewPortCmds.ToggleLock()
    End Sub
    <CommandMethod("LyoVptVis")>
    Public Shared Sub LyoVptVis()
        If Not SysLicValidate(0) Then Exit Sub
        Application.ShowModalDialog(New LyoViewPortLayVis)
    End Sub
    <CommandMethod("LyoVueCnv")>
    Public Shared Sub LyoVueCnv()
        If Not SysLicValidate(0) Then Exit Sub
        LyoCmdUtils.ViewConvert()
    End Sub
    <CommandMethod("LayCmdOnn")>
    Public Shared Sub LayCmdOnn()
        ' No licence check. This and LayCmdOff only set the CmdLay flag.
        CmdLay = True
    End Sub
    ''' <summary>
    ''' Has no licence check either, and sets CmdLay back to False.
    ''' </summary>
    <CommandMethod("LayCmdOff")>
    Public Shared Sub LayCmdOff()
        CmdLay = False
    End Sub
    <CommandMethod("LayLitObj")>
    Public Shared Sub LayLitObj()
        If Not SysLicValidate(0) Then Exit Sub
        LayCmdUtils.SelectObjects()
    End Sub
    <CommandMethod("LayStaCmp")>
    Public Shared Sub LayStaCmp()
        If Not SysLicValidate(0) Then Exit Sub
        Application.ShowModalDialog(New LayStateComp)
    End Sub
    <CommandMethod("LayStaQui")>
    Public Shared Sub LayStaQui()
        If Not SysLicValidate(0) Then Exit Sub
        Application.ShowModalDialog(New LayStateQsave)
    End Sub
    <CommandMethod("LayTblEra")>
    Public Shared Sub LayTblEra()
        If Not SysLicValidate(0) Then Exit Sub
        LayCmdUtils.EraseObjects()
    End Sub
    <CommandMethod("LayTblFrz")>
    Public Shared Sub LayTblFrz()
        If Not SysLicValidate(0) Then Exit Sub
        ' TableProcess and TableRestore share codes: 1 lock/unlock, 2 freeze/thaw, 3 off/on.
        LayCmdUtils.TableProcess(2)
    End Sub
    <CommandMethod("LayTblJoi")>
    Public Shared Sub LayTblJoi()
        If Not SysLicValidate(0) Then Exit Sub
        ' MoveObjects is the routine behind the LayTblJoi command.
        LayCmdUtils.MoveObjects()
    End Sub
    <CommandMethod("LayTblLib")>
    Public Shared Sub LayTblLib()
        If Not SysLicValidate(0) Then Exit Sub
        Application.ShowModalDialog(New LayLibrarian)
    End Sub
    <CommandMethod("LayTblLok")>
    Public Shared Sub LayTblLok()
        If Not SysLicValidate(0) Then Exit Sub
        ' Code 1 locks layers, and LayTblUnl undoes it with TableRestore(1).
        LayCmdUtils.TableProcess(1)
    End Sub
    <CommandMethod("LayTblMan")>
    Public Shared Sub LayTblMan()
        If Not SysLicValidate(0) Then Exit Sub
        Application.ShowModalDialog(New LayManager)
    End Sub
    <CommandMethod("LayTblOff")>
    Public Shared Sub LayTblOff()
        If Not SysLicValidate(0) Then Exit Sub
        ' Code 3 here is undone by LayTblOnn through TableRestore(3).
        LayCmdUtils.TableProcess(3)
    End Sub
    <CommandMethod("LayTblOnn")>
    Public Shared Sub LayTblOnn()
        If Not SysLicValidate(0) Then Exit Sub
        LayCmdUtils.TableRestore(3)
    End Sub
    <CommandMethod("LayTblPrp")>
    Public Shared Sub LayTblPrp()
        If Not SysLicValidate(0) Then Exit Sub
        Application.ShowModalDialog(New LayProperties)
    End Sub
    <CommandMethod("LayTblRep")>
    Public Shared Sub LayTblRep()
        If Not SysLicValidate(0) Then Exit Sub
        Application.ShowModalDialog(New LayReport)
    End Sub
    <CommandMethod("LayTblSet")>
    Public Shared Sub LayTblSet()
        If Not SysLicValidate(0) Then Exit Sub
        LayCmdUtils.SetCurrent()
    End Sub
    <CommandMethod("LayTblThw")>
    Public Shared Sub LayTblThw()
        If Not SysLicValidate(0) Then Exit Sub
        ' TableRestore(2) undoes the freeze applied by LayTblFrz.
        LayCmdUtils.TableRestore(2)
    End Sub
    <CommandMethod("LayTblUnl")>
    Public Shared Sub LayTblUnl()
        If Not SysLicValidate(0) Then Exit Sub
        LayCmdUtils.TableRestore(1)
    End Sub
    ''' <summary>
    ''' Registered as AU, a transparent command, while the method is named GenAltUni.
    ''' </summary>
    <CommandMethod("AU", CommandFlags.Transparent)>
    Public Shared Sub GenAltUni()
        If Not SysLicValidate(0) Then Exit Sub
        MiscCmdUtils.AltUnits()
    End Sub
    ''' <summary>
    ''' GenAidDel and GenAidRen open AppIdDelete and AppIdRename, while GenAidLst runs AppIdList
    ''' directly.
    ''' </summary>
    <CommandMethod("GenAidDel")>
    Public Shared Sub GenAidDel()
        If Not SysLicValidate(0) Then Exit Sub
        Application.ShowModalDialog(New AppIdDelete)
    End Sub
    <CommandMethod("GenAidLst")>
    Public Shared Sub GenAidLst()
        If Not SysLicValidate(0) Then Exit Sub
        MiscCmdUtils.AppIdList()
    End Sub
    <CommandMethod("GenAidRen")>
    Public Shared Sub GenAidRen()
        If Not SysLicValidate(0) Then Exit Sub
        Application.ShowModalDialog(New AppIdRename)
    End Sub
    <CommandMethod("GenDwgNot")>
    Public Shared Sub GenDwgNot()
        If Not SysLicValidate(0) Then Exit Sub
        Application.ShowModalDialog(New GenDwgNotes)
    End Sub
    ''' <summary>
    ''' GenLtpMgr, GenLinLeg and GenLtpScl open the LtypeManager, LtypeLegend and LtypeScale forms.
    ''' </summary>
    <CommandMethod("GenLtpMgr")>
    Public Shared Sub GenLtpMgr()
        If Not SysLicValidate(0) Then Exit Sub
        Application.ShowModalDialog(New LtypeManager)
    End Sub
    <CommandMethod("GenLinLeg")>
    Public Shared Sub GenLinLeg()
        If Not SysLicValidate(0) Then Exit Sub
        Application.ShowModalDialog(New LtypeLegend)
    End Sub
    <CommandMethod("GenLtpScl")>
    Public Shared Sub GenLtpScl()
        If Not SysLicValidate(0) Then Exit Sub
        Application.ShowModalDialog(New LtypeScale)
    End Sub
    <CommandMethod("GenPdfMan")>
    Public Shared Sub GenPdfMan()
        If Not SysLicValidate(0) Then Exit Sub
        ' "TabToo" selects a different PdfManager mode from the "TabIns" used by ImpPdfFil.
        FrmOpt = "TabToo"
        Application.ShowModalDialog(New PdfManager)
    End Sub
    ''' <summary>
    ''' Points are imported through the PointFile routine and exported through the PntExport dialog.
    ''' </summary>
    <CommandMethod("GenPtsImp")>
    Public Shared Sub GenPtsImp()
        If Not SysLicValidate(0) Then Exit Sub
        MiscCmdUtils.PointFile()
    End Sub
    <CommandMethod("GenPtsExp")>
    Public Shared Sub GenPtsExp()
        If Not SysLicValidate(0) Then Exit Sub
        Application.ShowModalDialog(New PntExport)
    End Sub
    <CommandMethod("GenPltFil")>
    Public Shared Sub GenPltFil()
        If Not SysLicValidate(0) Then Exit Sub
        ' Licence-gated even though it only shows a message.
        MsgBox("Function Currently Unsupported on BricsCAD !!!")
    End Sub
    <CommandMethod("GenPltMrg")>
    Public Shared Sub GenPltMrg()
        If Not SysLicValidate(0) Then Exit Sub
        ' Passes the same licence check and shows the same message as GenPltFil.
        MsgBox("Function Currently Unsupported on BricsCAD !!!")
    End Sub
    <CommandMethod("GenQuiKey")>
    Public Shared Sub GenQuiKey()
        If Not SysLicValidate(0) Then Exit Sub
        Application.ShowModalDialog(New QuickKeys)
    End Sub
    <CommandMethod("GenSysDef")>
    Public Shared Sub GenSysDef()
        If Not SysLicValidate(0) Then Exit Sub
        ' FrmOpt is not set here, so AppSettings sees whatever value the last command left, for
        ' example "PagHover" after InqObjHov's Settings option.
        Application.ShowModalDialog(New AppSettings)
    End Sub
    <CommandMethod("GenVarEdt")>
    Public Shared Sub GenVarEdt()
        ' From version 19 the built-in SYSVDLG runs with no licence check. The "_." prefix asks
        ' for the English command name and the built-in definition, even if it has been redefined.
        If VersionNum(ActEdt) >= 19 Then
            SendCommand(ActEdt, "_.SYSVDLG" + vbCr, False, True, True)
        Else
            ' Only versions below 19 reach this licence check.
            If Not SysLicValidate(0) Then Exit Sub
            Application.ShowModalDialog(New VariableEdit)
        End If
    End Sub
    ''' <summary>
    ''' The Obj* commands call ObjCmdUtils routines, open Obj* dialogs, or, for ObjDatMgr, show a
    ''' palette.
    ''' </summary>
    <CommandMethod("ObjAliStk")>
    Public Shared Sub ObjAliStk()
        If Not SysLicValidate(0) Then Exit Sub
        ObjCmdUtils.AlignStack()
    End Sub
    <CommandMethod("ObjBrkDiv")>
    Public Shared Sub ObjBrkDiv()
        If Not SysLicValidate(0) Then Exit Sub
        ObjCmdUtils.BreakDivide()
    End Sub
    <CommandMethod("ObjBrkMea")>
    Public Shared Sub ObjBrkMea()
        If Not SysLicValidate(0) Then Exit Sub
        ObjCmdUtils.BreakMeasure()
    End Sub
    <CommandMethod("ObjBrkPnt")>
    Public Shared Sub ObjBrkPnt()
        If Not SysLicValidate(0) Then Exit Sub
        ObjCmdUtils.BreakAtPoint()
    End Sub
    ''' <summary>
    ''' CircleClean and CircleRestore both take the pick-first selection.
    ''' </summary>
    <CommandMethod("ObjClnCir", CommandFlags.UsePickSet)>
    Public Shared Sub ObjClnCir()
        If Not SysLicValidate(0) Then Exit Sub
        ObjCmdUtils.CircleClean()
    End Sub
    <CommandMethod("ObjCirRes", CommandFlags.UsePickSet)>
    Public Shared Sub ObjCirRes()
        If Not SysLicValidate(0) Then Exit Sub
        ObjCmdUtils.CircleRestore()
    End Sub
    <CommandMethod("ObjCnvTyp")>
    Public Shared Sub ObjCnvTyp()
        If Not SysLicValidate(0) Then Exit Sub
        ObjCmdUtils.ConvertType()
    End Sub
    <CommandMethod("ObjDatMgr")>
    Public Shared Sub ObjDatMgr()
        If Not SysLicValidate(0) Then Exit Sub
        If DatEdt Is Nothing Then
            DatEdt = New Bricscad.Windows.PaletteSet("ObjDatMgr", New Guid("138CB1BA-DD8A-44CA-8248-40C1DFC7D11E"))
            Dim NewDat As New ObjDataEdit
            DatEdt.Add("ObjDatMgr", NewDat)
            ' 275 by 75 pixels, the same minimum the BlkAttEva palette uses.
            DatEdt.MinimumSize = New Drawing.Size(275, 75)
            ' KeepFocus leaves keyboard focus in the palette while it is in use.
            DatEdt.KeepFocus = True
        End If
        DatEdt.Visible = True
    End Sub
    ''' <summary>
    ''' DeleteDups and DelZeroLen take the pick-first selection, while DelNullText and DelProxies do
    ''' not.
    ''' </summary>
    <CommandMethod("ObjDelDup", CommandFlags.UsePickSet)>
    Public Shared Sub ObjDelDup()
        If Not SysLicValidate(0) Then Exit Sub
        ObjCmdUtils.DeleteDups()
    End Sub
    <CommandMethod("ObjDelNul")>
    Public Shared Sub ObjDelNul()
        If Not SysLicValidate(0) Then Exit Sub
        ObjCmdUtils.DelNullText()
    End Sub
    <CommandMethod("ObjDelPrx")>
    Public Shared Sub ObjDelPrx()
        If Not SysLicValidate(0) Then Exit Sub
        ObjCmdUtils.DelProxies()
    End Sub
    <CommandMethod("ObjDelZer", CommandFlags.UsePickSet)>
    Public Shared Sub ObjDelZer()
        If Not SysLicValidate(0) Then Exit Sub
        ObjCmdUtils.DelZeroLen()
    End Sub
    <CommandMethod("ObjElvTxt")>
    Public Shared Sub ObjElvTxt()
        If Not SysLicValidate(0) Then Exit Sub
        ObjCmdUtils.ElevateAnno()
    End Sub
    <CommandMethod("ObjExpLow", CommandFlags.UsePickSet)>
    Public Shared Sub ObjExpLow()
        If Not SysLicValidate(0) Then Exit Sub
        ObjCmdUtils.ExplodeLow()
    End Sub
    <CommandMethod("ObjGluLin")>
    Public Shared Sub ObjGluLin()
        If Not SysLicValidate(0) Then Exit Sub
        ObjCmdUtils.GlueLines()
    End Sub
    <CommandMethod("ObjGrpCmd")>
    Public Shared Sub ObjGrpCmd()
        If Not SysLicValidate(0) Then Exit Sub
        ' The ObjGroupCmd qualifier matters here. An unqualified ObjGrpCmd() inside this Sub would
        ' call the Sub itself.
        ObjGroupCmd.ObjGrpCmd()
    End Sub
    <CommandMethod("ObjGrpMgr")>
    Public Shared Sub ObjGrpMgr()
        If Not SysLicValidate(0) Then Exit Sub
        Application.ShowModalDialog(New ObjGroupDia)
    End Sub
    <CommandMethod("ObjHypEdt")>
    Public Shared Sub ObjHypEdt()
        If Not SysLicValidate(0) Then Exit Sub
        Application.ShowModalDialog(New ObjHyperEdit)
    End Sub
    <CommandMethod("ObjHypOpn")>
    Public Shared Sub ObjHypOpn()
        If Not SysLicValidate(0) Then Exit Sub
        ObjCmdUtils.HyperLaunch()
    End Sub
    ''' <summary>
    ''' LayerByColor and LayerByType both run under UsePickSet.
    ''' </summary>
    <CommandMethod("ObjLayCol", CommandFlags.UsePickSet)>
    Public Shared Sub ObjLayCol()
        If Not SysLicValidate(0) Then Exit Sub
        ObjCmdUtils.LayerByColor()
    End Sub
    <CommandMethod("ObjLayTyp", CommandFlags.UsePickSet)>
    Public Shared Sub ObjLayTyp()
        If Not SysLicValidate(0) Then Exit Sub
        ObjCmdUtils.LayerByType()
    End Sub
    <CommandMethod("ObjMgrDia")>
    Public Shared Sub ObjMgrDia()
        If Not SysLicValidate(0) Then Exit Sub
        Application.ShowModalDialog(New ObjManager)
    End Sub
    <CommandMethod("ObjModFlt", CommandFlags.UsePickSet)>
    Public Shared Sub ObjModFlt()
        If Not SysLicValidate(0) Then Exit Sub
        ObjCmdUtils.Flatten()
    End Sub
    <CommandMethod("ObjNudMov")>
    Public Shared Sub ObjNudMov()
        If Not SysLicValidate(0) Then Exit Sub
        Application.ShowModalDialog(New ObjNudge)
    End Sub
    <CommandMethod("ObjOfsTwo", CommandFlags.UsePickSet)>
    Public Shared Sub ObjOfsTwo()
        If Not SysLicValidate(0) Then Exit Sub
        ObjCmdUtils.OffsetsDual()
    End Sub
    ''' <summary>
    ''' HandleCmds is the routine behind ObjOidCmd.
    ''' </summary>
    <CommandMethod("ObjOidCmd")>
    Public Shared Sub ObjOidCmd()
        If Not SysLicValidate(0) Then Exit Sub
        ObjCmdUtils.HandleCmds()
    End Sub
    <CommandMethod("ObjPrpGrd")>
    Public Shared Sub ObjPrpGrd()
        If Not SysLicValidate(0) Then Exit Sub
        Application.ShowModalDialog(New ObjPropGrid)
    End Sub
    <CommandMethod("ObjPurExt")>
    Public Shared Sub ObjPurExt()
        If Not SysLicValidate(0) Then Exit Sub
        ObjCmdUtils.PurgeExternals()
    End Sub
    ''' <summary>
    ''' RotateMiddle and ScaleMiddle take the pick-first selection, while RotateOptions and
    ''' ScaleUnits do not.
    ''' </summary>
    <CommandMethod("ObjRotCtr", CommandFlags.UsePickSet)>
    Public Shared Sub ObjRotCtr()
        If Not SysLicValidate(0) Then Exit Sub
        ObjCmdUtils.RotateMiddle()
    End Sub
    <CommandMethod("ObjRotObj")>
    Public Shared Sub ObjRotObj()
        If Not SysLicValidate(0) Then Exit Sub
        ObjCmdUtils.RotateOptions()
    End Sub
    <CommandMethod("ObjSclCtr", CommandFlags.UsePickSet)>
    Public Shared Sub ObjSclCtr()
        If Not SysLicValidate(0) Then Exit Sub
        ObjCmdUtils.ScaleMiddle()
    End Sub
    <CommandMethod("ObjSclUni")>
    Public Shared Sub ObjSclUni()
        If Not SysLicValidate(0) Then Exit Sub
        ObjCmdUtils.ScaleUnits()
    End Sub
    <CommandMethod("ObjSclXyz", CommandFlags.UsePickSet)>
    Public Shared Sub ObjSclXyz()
        If Not SysLicValidate(0) Then Exit Sub
        ObjCmdUtils.ScaleXYZ()
    End Sub
    ''' <summary>
    ''' SelectByArea, SelectByElev and SelectNon all take the pick-first selection.
    ''' </summary>
    <CommandMethod("ObjSelAre", CommandFlags.UsePickSet)>
    Public Shared Sub ObjSelAre()
        If Not SysLicValidate(0) Then Exit Sub
        ObjCmdUtils.SelectByArea()
    End Sub
    <CommandMethod("ObjSelElv", CommandFlags.UsePickSet)>
    Public Shared Sub ObjSelElv()
        If Not SysLicValidate(0) Then Exit Sub
        ObjCmdUtils.SelectByElev()
    End Sub
    <CommandMethod("ObjSelNon", CommandFlags.UsePickSet)>
    Public Shared Sub ObjSelNon()
        If Not SysLicValidate(0) Then Exit Sub
        ObjCmdUtils.SelectNon()
    End Sub
    <CommandMethod("ObjSetCur", CommandFlags.UsePickSet)>
    Public Shared Sub ObjSetCur()
        If Not SysLicValidate(0) Then Exit Sub
        ObjCmdUtils.SetCurrent()
    End Sub
    <CommandMethod("ObjShrWrp", CommandFlags.UsePickSet)>
    Public Shared Sub ObjShrWrp()
        If Not SysLicValidate(0) Then Exit Sub
        ObjCmdUtils.ShrinkWrap()
    End Sub
    <CommandMethod("ObjSnpOpt")>
    Public Shared Sub ObjSnpOpt()
        If Not SysLicValidate(0) Then Exit Sub
        ObjCmdUtils.SnapOptions()
    End Sub
    <CommandMethod("ObjUcsFix", CommandFlags.UsePickSet)>
    Public Shared Sub ObjUcsFix()
        If Not SysLicValidate(0) Then Exit Sub
        ObjCmdUtils.FixExtrusion()
    End Sub
    ''' <summary>
    ''' ObjUndDel opens a new ObjUnErase form.
    ''' </summary>
    <CommandMethod("ObjUndDel")>
    Public Shared Sub ObjUndDel()
        If Not SysLicValidate(0) Then Exit Sub
        Application.ShowModalDialog(New ObjUnErase)
    End Sub
    <CommandMethod("ObjXdaStr", CommandFlags.UsePickSet)>
    Public Shared Sub ObjXdaStr()
        If Not SysLicValidate(0) Then Exit Sub
        ObjCmdUtils.XDataStrip()
    End Sub
    ''' <summary>
    ''' Registered as PFV, a transparent command, while the method is named PthFolVtx.
    ''' </summary>
    <CommandMethod("PFV", CommandFlags.Transparent)>
    Public Shared Sub PthFolVtx()
        If Not SysLicValidate(0) Then Exit Sub
        PathCmdUtils.Follow()
    End Sub
    ''' <summary>
    ''' Every Pth* command calls a PathCmdUtils routine with no arguments, and none carries
    ''' UsePickSet.
    ''' </summary>
    <CommandMethod("PthBrkOpt")>
    Public Shared Sub PthBrkOpt()
        If Not SysLicValidate(0) Then Exit Sub
        PathCmdUtils.Break()
    End Sub
    <CommandMethod("PthClsOpt")>
    Public Shared Sub PthClsOpt()
        If Not SysLicValidate(0) Then Exit Sub
        PathCmdUtils.Close()
    End Sub
    <CommandMethod("PthCnvTyp")>
    Public Shared Sub PthCnvTyp()
        If Not SysLicValidate(0) Then Exit Sub
        PathCmdUtils.Convert()
    End Sub
    <CommandMethod("PthChgOrg")>
    Public Shared Sub PthChgOrg()
        If Not SysLicValidate(0) Then Exit Sub
        PathCmdUtils.Origin()
    End Sub
    <CommandMethod("PthDatOut")>
    Public Shared Sub PthDatOut()
        If Not SysLicValidate(0) Then Exit Sub
        PathCmdUtils.Output()
    End Sub
    <CommandMethod("PthDifCmp")>
    Public Shared Sub PthDifCmp()
        If Not SysLicValidate(0) Then Exit Sub
        PathCmdUtils.Difference()
    End Sub
    <CommandMethod("PthDrwOfs")>
    Public Shared Sub PthDrwOfs()
        If Not SysLicValidate(0) Then Exit Sub
        PathCmdUtils.Offsets()
    End Sub
    <CommandMethod("PthElvOpt")>
    Public Shared Sub PthElvOpt()
        If Not SysLicValidate(0) Then Exit Sub
        PathCmdUtils.Elevations()
    End Sub
    <CommandMethod("PthGeoAud")>
    Public Shared Sub PthGeoAud()
        If Not SysLicValidate(0) Then Exit Sub
        PathCmdUtils.Audit()
    End Sub
    <CommandMethod("PthGrdElv")>
    Public Shared Sub PthGrdElv()
        If Not SysLicValidate(0) Then Exit Sub
        PathCmdUtils.Grade()
    End Sub
    <CommandMethod("PthInqSta")>
    Public Shared Sub PthInqSta()
        If Not SysLicValidate(0) Then Exit Sub
        PathCmdUtils.Stats()
    End Sub
    <CommandMethod("PthMrkOpt")>
    Public Shared Sub PthMrkOpt()
        If Not SysLicValidate(0) Then Exit Sub
        PathCmdUtils.Mark()
    End Sub
    <CommandMethod("PthPrjSur")>
    Public Shared Sub PthPrjSur()
        If Not SysLicValidate(0) Then Exit Sub
        PathCmdUtils.Project()
    End Sub
    ''' <summary>
    ''' RemoveArcs and RestoreArcs are separate routines behind PthRemArc and PthResArc.
    ''' </summary>
    <CommandMethod("PthRemArc")>
    Public Shared Sub PthRemArc()
        If Not SysLicValidate(0) Then Exit Sub
        PathCmdUtils.RemoveArcs()
    End Sub
    <CommandMethod("PthResArc")>
    Public Shared Sub PthResArc()
        If Not SysLicValidate(0) Then Exit Sub
        PathCmdUtils.RestoreArcs()
    End Sub
    <CommandMethod("PthSclOpt")>
    Public Shared Sub PthSclOpt()
        If Not SysLicValidate(0) Then Exit Sub
        PathCmdUtils.Scale()
    End Sub
    <CommandMethod("PthSelCmd")>
    Public Shared Sub PthSelCmd()
        If Not SysLicValidate(0) Then Exit Sub
        PathCmdUtils.SelectBy()
    End Sub
    <CommandMethod("PthSegAdj")>
    Public Shared Sub PthSegAdj()
        If Not SysLicValidate(0) Then Exit Sub
        PathCmdUtils.Segment()
    End Sub
    <CommandMethod("PthSegRev")>
    Public Shared Sub PthSegRev()
        If Not SysLicValidate(0) Then Exit Sub
        PathCmdUtils.Reverse()
    End Sub
    <CommandMethod("PthSegStr")>
    Public Shared Sub PthSegStr()
        If Not SysLicValidate(0) Then Exit Sub
        PathCmdUtils.Straighten()
    End Sub
    <CommandMethod("PthSetClk")>
    Public Shared Sub PthSetClk()
        If Not SysLicValidate(0) Then Exit Sub
        PathCmdUtils.SetClkWise()
    End Sub
    ''' <summary>
    ''' Densify, Fillet, Insert, Linear, TagEdit and Weed cover the PthVtx* commands.
    ''' </summary>
    <CommandMethod("PthVtxDen")>
    Public Shared Sub PthVtxDen()
        If Not SysLicValidate(0) Then Exit Sub
        PathCmdUtils.Densify()
    End Sub
    <CommandMethod("PthVtxFil")>
    Public Shared Sub PthVtxFil()
        If Not SysLicValidate(0) Then Exit Sub
        PathCmdUtils.Fillet()
    End Sub
    <CommandMethod("PthVtxIns")>
    Public Shared Sub PthVtxIns()
        If Not SysLicValidate(0) Then Exit Sub
        PathCmdUtils.Insert()
    End Sub
    <CommandMethod("PthVtxLin")>
    Public Shared Sub PthVtxLin()
        If Not SysLicValidate(0) Then Exit Sub
        PathCmdUtils.Linear()
    End Sub
    <CommandMethod("PthVtxTag")>
    Public Shared Sub PthVtxTag()
        If Not SysLicValidate(0) Then Exit Sub
        PathCmdUtils.TagEdit()
    End Sub
    <CommandMethod("PthVtxWed")>
    Public Shared Sub PthVtxWed()
        If Not SysLicValidate(0) Then Exit Sub
        PathCmdUtils.Weed()
    End Sub
    ''' <summary>
    ''' The Pln* commands call PolyCmdUtils routines or open Poly* dialogs. Only PlnFilMul,
    ''' PlnProWid and PlnSplCom carry UsePickSet.
    ''' </summary>
    <CommandMethod("PlnClsChk")>
    Public Shared Sub PlnClsChk()
        If Not SysLicValidate(0) Then Exit Sub
        PolyCmdUtils.FixClose()
    End Sub
    ''' <summary>
    ''' ConvTo3dByIsect and ConvTo3dByNodes are the two conversions behind PlnCnvInt and PlnCnvNod.
    ''' </summary>
    <CommandMethod("PlnCnvInt")>
    Public Shared Sub PlnCnvInt()
        If Not SysLicValidate(0) Then Exit Sub
        PolyCmdUtils.ConvTo3dByIsect()
    End Sub
    <CommandMethod("PlnCnvNod")>
    Public Shared Sub PlnCnvNod()
        If Not SysLicValidate(0) Then Exit Sub
        PolyCmdUtils.ConvTo3dByNodes()
    End Sub
    <CommandMethod("PlnDrwCon")>
    Public Shared Sub PlnDrwCon()
        If Not SysLicValidate(0) Then Exit Sub
        PolyCmdUtils.DrawContinue()
    End Sub
    <CommandMethod("PlnDrwMid")>
    Public Shared Sub PlnDrwMid()
        If Not SysLicValidate(0) Then Exit Sub
        PolyCmdUtils.DrawMidway()
    End Sub
    <CommandMethod("PlnEdtDia")>
    Public Shared Sub PlnEdtDia()
        If Not SysLicValidate(0) Then Exit Sub
        Application.ShowModalDialog(New PolyEditor)
    End Sub
    <CommandMethod("PlnEdtElv")>
    Public Shared Sub PlnEdtElv()
        If Not SysLicValidate(0) Then Exit Sub
        Application.ShowModalDialog(New PolyEditElev)
    End Sub
    <CommandMethod("PlnFilMul", CommandFlags.UsePickSet)>
    Public Shared Sub PlnFilMul()
        If Not SysLicValidate(0) Then Exit Sub
        PolyCmdUtils.Fillet()
    End Sub
    <CommandMethod("PlnGrdRep")>
    Public Shared Sub PlnGrdRep()
        If Not SysLicValidate(0) Then Exit Sub
        Application.ShowModalDialog(New PolyGradeRep)
    End Sub
    <CommandMethod("PlnMetBnd")>
    Public Shared Sub PlnMetBnd()
        If Not SysLicValidate(0) Then Exit Sub
        Application.ShowModalDialog(New PolyMetsBnds)
    End Sub
    <CommandMethod("PlnOfs3dp")>
    Public Shared Sub PlnOfs3dp()
        If Not SysLicValidate(0) Then Exit Sub
        PolyCmdUtils.Offset3d()
    End Sub
    <CommandMethod("PlnProWid", CommandFlags.UsePickSet)>
    Public Shared Sub PlnProWid()
        If Not SysLicValidate(0) Then Exit Sub
        PolyCmdUtils.Proportional()
    End Sub
    <CommandMethod("PlnPrjVtx")>
    Public Shared Sub PlnPrjVtx()
        If Not SysLicValidate(0) Then Exit Sub
        PolyCmdUtils.Project()
    End Sub
    <CommandMethod("PlnPrpSla")>
    Public Shared Sub PlnPrpSla()
        If Not SysLicValidate(0) Then Exit Sub
        PolyCmdUtils.Slant()
    End Sub
    <CommandMethod("PlnSetDir")>
    Public Shared Sub PlnSetDir()
        If Not SysLicValidate(0) Then Exit Sub
        Application.ShowModalDialog(New PolyDirection)
    End Sub
    <CommandMethod("PlnSplCom", CommandFlags.UsePickSet)>
    Public Shared Sub PlnSplCom()
        If Not SysLicValidate(0) Then Exit Sub
        PolyCmdUtils.Commit()
    End Sub
    ''' <summary>
    ''' VertexDelete, VertexEdit and VertexInsert serve the three PlnVtx* commands.
    ''' </summary>
    <CommandMethod("PlnVtxDel")>
    Public Shared Sub PlnVtxDel()
        If Not SysLicValidate(0) Then Exit Sub
        PolyCmdUtils.VertexDelete()
    End Sub
    <CommandMethod("PlnVtxEdt")>
    Public Shared Sub PlnVtxEdt()
        If Not SysLicValidate(0) Then Exit Sub
        PolyCmdUtils.VertexEdit()
    End Sub
    <CommandMethod("PlnVtxIns")>
    Public Shared Sub PlnVtxIns()
        If Not SysLicValidate(0) Then Exit Sub
        PolyCmdUtils.VertexInsert()
    End Sub
    ''' <summary>
    ''' Registered as SolConHul although the method is named SurConHul. SolExpFac and SurExpFac
    ''' below follow the same pattern.
    ''' </summary>
    <CommandMethod("SolConHul", CommandFlags.UsePickSet)>
    Public Shared Sub SurConHul()
        If Not SysLicValidate(0) Then Exit Sub
        SolCmdUtils.ConvexHull()
    End Sub
    <CommandMethod("SolExpFac", CommandFlags.UsePickSet)>
    Public Shared Sub SurExpFac()
        If Not SysLicValidate(0) Then Exit Sub
        ' Checked after the licence; engines without STL output get a message instead.
        If StlOutCapable() Then
            SolCmdUtils.ExplodeToFaces()
        Else
            EchoString(ActEdt, "DS> Current engine cannot process this command", True)
        End If
    End Sub
    <CommandMethod("SolExtPth", CommandFlags.UsePickSet)>
    Public Shared Sub SolExtPth()
        If Not SysLicValidate(0) Then Exit Sub
        SolCmdUtils.ExtrudePath()
    End Sub
    <CommandMethod("SurBrkObj")>
    Public Shared Sub SurBrkObj()
        If Not SysLicValidate(0) Then Exit Sub
        SurCmdUtils.Break()
    End Sub
    ''' <summary>
    ''' SurDrwCon, SurDrwEdg and the SurMes* commands go to MesCmdUtils, SurFacCon goes to
    ''' FacCmdUtils, and the rest go to SurCmdUtils.
    ''' </summary>
    <CommandMethod("SurDrwCon")>
    Public Shared Sub SurDrwCon()
        If Not SysLicValidate(0) Then Exit Sub
        MesCmdUtils.Contour()
    End Sub
    <CommandMethod("SurDrwEdg")>
    Public Shared Sub SurDrwEdg()
        If Not SysLicValidate(0) Then Exit Sub
        MesCmdUtils.Edges()
    End Sub
    <CommandMethod("SurFacCon")>
    Public Shared Sub SurFacCon()
        If Not SysLicValidate(0) Then Exit Sub
        FacCmdUtils.FaceCmds()
    End Sub
    <CommandMethod("SurInqRep")>
    Public Shared Sub SurInqRep()
        If Not SysLicValidate(0) Then Exit Sub
        SurCmdUtils.Report()
    End Sub
    <CommandMethod("SurMakNew", CommandFlags.UsePickSet)>
    Public Shared Sub SurMakNew()
        If Not SysLicValidate(0) Then Exit Sub
        SurCmdUtils.Create()
    End Sub
    <CommandMethod("SurMesCnv")>
    Public Shared Sub SurMesCnv()
        If Not SysLicValidate(0) Then Exit Sub
        MesCmdUtils.ConvertFile()
    End Sub
    ''' <summary>
    ''' ExplodeMesh takes the pick-first selection.
    ''' </summary>
    <CommandMethod("SurMesFrg", CommandFlags.UsePickSet)>
    Public Shared Sub SurMesFrg()
        If Not SysLicValidate(0) Then Exit Sub
        MesCmdUtils.ExplodeMesh()
    End Sub
    <CommandMethod("SurMesImp")>
    Public Shared Sub SurMesImp()
        If Not SysLicValidate(0) Then Exit Sub
        MesCmdUtils.ImportFile()
    End Sub
    <CommandMethod("SurMesSta")>
    Public Shared Sub SurMesSta()
        If Not SysLicValidate(0) Then Exit Sub
        MesCmdUtils.Statistics()
    End Sub
    ''' <summary>
    ''' TblCnvAtt, TblCnvMtx and TblCnvTxt open the TblConvBlock, TblConvMtext and TblConvText
    ''' forms.
    ''' </summary>
    <CommandMethod("TblCnvAtt")>
    Public Shared Sub TblCnvAtt()
        If Not SysLicValidate(0) Then Exit Sub
        Application.ShowModalDialog(New TblConvBlock)
    End Sub
    <CommandMethod("TblCnvMtx")>
    Public Shared Sub TblCnvMtx()
        If Not SysLicValidate(0) Then Exit Sub
        Application.ShowModalDialog(New TblConvMtext)
    End Sub
    <CommandMethod("TblCnvTxt")>
    Public Shared Sub TblCnvTxt()
        If Not SysLicValidate(0) Then Exit Sub
        Application.ShowModalDialog(New TblConvText)
    End Sub
    <CommandMethod("TblExpClp")>
    Public Shared Sub TblExpClp()
        If Not SysLicValidate(0) Then Exit Sub
        ' The same export routine serves four targets, chosen by the TblPrcFmt value.
        TblCmdUtils.ExportTo(TblCmdUtils.TblPrcFmt.Clip)
    End Sub
    <CommandMethod("TblExpFil")>
    Public Shared Sub TblExpFil()
        If Not SysLicValidate(0) Then Exit Sub
        TblCmdUtils.ExportTo(TblCmdUtils.TblPrcFmt.File)
    End Sub
    <CommandMethod("TblExpWrd")>
    Public Shared Sub TblExpWrd()
        If Not SysLicValidate(0) Then Exit Sub
        ' Word appears only as an export target. The imports below cover Clip, File and Excel.
        TblCmdUtils.ExportTo(TblCmdUtils.TblPrcFmt.Word)
    End Sub
    <CommandMethod("TblExpXls")>
    Public Shared Sub TblExpXls()
        If Not SysLicValidate(0) Then Exit Sub
        TblCmdUtils.ExportTo(TblCmdUtils.TblPrcFmt.Excel)
    End Sub
    <CommandMethod("TblImpClp")>
    Public Shared Sub TblImpClp()
        If Not SysLicValidate(0) Then Exit Sub
        ' ImportFrom takes the same TblPrcFmt values as ExportTo.
        TblCmdUtils.ImportFrom(TblCmdUtils.TblPrcFmt.Clip)
    End Sub
    <CommandMethod("TblImpFil")>
    Public Shared Sub TblImpFil()
        If Not SysLicValidate(0) Then Exit Sub
        TblCmdUtils.ImportFrom(TblCmdUtils.TblPrcFmt.File)
    End Sub
    <CommandMethod("TblImpXls")>
    Public Shared Sub TblImpXls()
        If Not SysLicValidate(0) Then Exit Sub
        TblCmdUtils.ImportFrom(TblCmdUtils.TblPrcFmt.Excel)
    End Sub
    <CommandMethod("TblInsImg")>
    Public Shared Sub TblInsImg()
        If Not SysLicValidate(0) Then Exit Sub
        TblCmdUtils.InsertImage()
    End Sub
    <CommandMethod("TblMakCal")>
    Public Shared Sub TblMakCal()
        If Not SysLicValidate(0) Then Exit Sub
        Application.ShowModalDialog(New TblCalendar)
    End Sub
    <CommandMethod("TblMakNew")>
    Public Shared Sub TblMakNew()
        If Not SysLicValidate(0) Then Exit Sub
        Application.ShowModalDialog(New TblCreateNew)
    End Sub
    <CommandMethod("TblModDec")>
    Public Shared Sub TblModDec()
        If Not SysLicValidate(0) Then Exit Sub
        ' StripCodes, JoinTwo and StyleScale are the TblCmdUtils routines behind TblModDec,
        ' TblModJoi and TblStyScl.
        TblCmdUtils.StripCodes()
    End Sub
    <CommandMethod("TblModJoi")>
    Public Shared Sub TblModJoi()
        If Not SysLicValidate(0) Then Exit Sub
        TblCmdUtils.JoinTwo()
    End Sub
    <CommandMethod("TblSrtRow")>
    Public Shared Sub TblSrtRow()
        If Not SysLicValidate(0) Then Exit Sub
        Application.ShowModalDialog(New TblSortRows)
    End Sub
    <CommandMethod("TblStyScl")>
    Public Shared Sub TblStyScl()
        If Not SysLicValidate(0) Then Exit Sub
        TblCmdUtils.StyleScale()
    End Sub
    <CommandMethod("TblSubSel")>
    Public Shared Sub TblSubSel()
        If Not SysLicValidate(0) Then Exit Sub
        If SubSel Is Nothing Then
            SubSel = New Bricscad.Windows.PaletteSet("TblSubSel", New Guid("F64F5D65-43D8-46B3-A1A2-C822AB17FCD6"))
            Dim NewTbl As New TblSubSelection
            SubSel.Add("TblSubSel", NewTbl)
            ' A minimum of 230 by 265 pixels.
            SubSel.MinimumSize = New Drawing.Size(230, 265)
            SubSel.KeepFocus = True
        End If
        SubSel.Visible = True
    End Sub
    ''' <summary>
    ''' The Xrf* commands open Xref* forms or call XrefCmdUtils routines with no arguments.
    ''' </summary>
    <CommandMethod("XrfAttMul")>
    Public Shared Sub XrfAttMul()
        If Not SysLicValidate(0) Then Exit Sub
        Application.ShowModalDialog(New XrefAttach)
    End Sub
    <CommandMethod("XrfDetMul")>
    Public Shared Sub XrfDetMul()
        If Not SysLicValidate(0) Then Exit Sub
        Application.ShowModalDialog(New XrefDetach)
    End Sub
    <CommandMethod("XrfDwgMan")>
    Public Shared Sub XrfDwgMan()
        If Not SysLicValidate(0) Then Exit Sub
        Application.ShowModalDialog(New XrefManager)
    End Sub
    <CommandMethod("XrfExtMul")>
    Public Shared Sub XrfExtMul()
        If Not SysLicValidate(0) Then Exit Sub
        Application.ShowModalDialog(New XrefExtract)
    End Sub
    <CommandMethod("XrfLayCmp")>
    Public Shared Sub XrfLayCmp()
        If Not SysLicValidate(0) Then Exit Sub
        XrefCmdUtils.LayerCompare()
    End Sub
    <CommandMethod("XrfRevRef")>
    Public Shared Sub XrfRevRef()
        If Not SysLicValidate(0) Then Exit Sub
        Application.ShowModalDialog(New XrefLookup)
    End Sub
    <CommandMethod("XrfOpnDwg")>
    Public Shared Sub XrfOpnDwg()
        If Not SysLicValidate(0) Then Exit Sub
        ' Cleared first so names from an earlier run are not reopened. The last drawing opened is
        ' made active.
        OpnCol.Clear()
        Application.ShowModalDialog(New XrefOpen)
        ' If XrefOpen added nothing, the command ends without opening or activating anything.
        If OpnCol.Count > 0 Then
            Dim OpnNam As String = ""
            ' Drawings open in collection order, and OpnNam ends on the last one.
            For Each FilNam As String In OpnCol
                OpnNam = FilNam
                SupExtEditor.DwgOpen(ActEdt, OpnNam, False)
            Next
            BricscadSupp.SupExtEditor.Activate(ActEdt, OpnNam)
        End If
    End Sub
    <CommandMethod("XrfPthTyp")>
    Public Shared Sub XrfPthTyp()
        If Not SysLicValidate(0) Then Exit Sub
        XrefCmdUtils.ChangePathType()
    End Sub
    ''' <summary>
    ''' PurgeUnused and ChangePathType are the XrefCmdUtils routines behind XrfPurUnu and XrfPthTyp.
    ''' </summary>
    <CommandMethod("XrfPurUnu")>
    Public Shared Sub XrfPurUnu()
        If Not SysLicValidate(0) Then Exit Sub
        XrefCmdUtils.PurgeUnused()
    End Sub
End Class
