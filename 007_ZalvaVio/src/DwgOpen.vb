' A file-picker dialog for .dwg, .dwt and .dxf files. A directory tree picks the folder, and
' FileListFill shows that folder's matching files as either an icon list or a detail grid,
' depending on the selected tab. Picking a list item shows its thumbnail, version, size, dates,
' attributes and drawing properties, and Accept adds the chosen full paths to AppSupport.OpnCol
' before closing. Load restores toggles, preview scale and page from the registry under ObjKey,
' and FormClosing writes them back. IsInit and IsLoad start True and block any fill until Load has
' finished; Shown runs the first fill.
Imports DotNetSupp

Partial Public Class DwgOpen
    Private LstPth As String
    Private LstPag As String
    ''' <summary>
    ''' Stays True until the end of MainForm_Load, so PathSelected events raised while the dialog is
    ''' being set up do not trigger a fill.
    ''' </summary>
    Private IsInit As Boolean = True
    ''' <summary>
    ''' A second guard checked by FileListFill; it is cleared together with IsInit once the saved
    ''' settings are in place.
    ''' </summary>
    Private IsLoad As Boolean = True
    ''' <summary>
    ''' Serves both as the registry subkey for every saved setting and as the help topic passed to
    ''' ShowHelp.
    ''' </summary>
    Private ObjKey As String = "DwgOpnFil"

    ''' <summary>
    ''' Builds each path by combining the current tree folder with a displayed file name, so the
    ''' names must still match that folder's contents.
    ''' </summary>
    Private Sub Accept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Accept.Click
        ' Reads the selection from whichever view is active; if the Settings tab is showing,
        ' nothing is added and the dialog just closes.
        Select Case OptTab.SelectedTab.Text
            Case "List"
                For I As Int16 = 0 To LstVue.SelectedItems.Count - 1
                    AppSupport.OpnCol.Add(CStr(IO.Path.Combine(DirTre.Path, LstVue.SelectedItems.Item(I).Text)))
                Next
            Case "Details"
                ' Every grid row is scanned and only rows flagged Selected are taken, so the order
                ' added follows row order, not click order.
                For I As Int32 = 0 To FilGrd.Rows.Count - 1
                    If Me.FilGrd.Rows(I).Selected Then AppSupport.OpnCol.Add(CStr(IO.Path.Combine(DirTre.Path, Me.FilGrd.Item("_Name", I).Value)))
                Next
        End Select
        Me.Close()
    End Sub
    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub
    Private Sub DirTre_PathSelected(ByVal sender As Object, ByVal e As System.EventArgs) Handles DirTre.PathSelected
        ' Refills only after initialisation, so the tree restoring its path during Load does not
        ' scan the folder before the toggles are set.
        If Not IsInit Then Call FileListFill()
    End Sub
    ''' <summary>
    ''' Returns True when at least one of the twelve property toggles is checked. Preview, size,
    ''' date and version are not counted, because those values do not come from the property read.
    ''' </summary>
    Private Function DoPropCheck() As Boolean
        DoPropCheck = False
        If TitTog.Checked Then DoPropCheck = True
        If SubTog.Checked Then DoPropCheck = True
        If AutTog.Checked Then DoPropCheck = True
        If KeyTog.Checked Then DoPropCheck = True
        If ComTog.Checked Then DoPropCheck = True
        If HypTog.Checked Then DoPropCheck = True
        If CreTog.Checked Then DoPropCheck = True
        If ModTog.Checked Then DoPropCheck = True
        If SavTog.Checked Then DoPropCheck = True
        If RevTog.Checked Then DoPropCheck = True
        If EdtTog.Checked Then DoPropCheck = True
        If CusTog.Checked Then DoPropCheck = True
    End Function
    Private Sub FileListFill()
        ' Both flags must be False; a fill requested during Load, for example by selecting the
        ' saved tab, returns here.
        If IsLoad Then Exit Sub
        If IsInit Then Exit Sub
        ' A tree path that is not a real folder, such as the tree's root entry, leaves the current
        ' list unchanged.
        If Not IO.Directory.Exists(CStr(DirTre.Path)) Then Exit Sub
        Dim TmrAct As DateTime = Now
        Dim ObjDir As New IO.DirectoryInfo(CStr(DirTre.Path))
        ' Patterns carry a "*" prefix so they compare with "*" & Extension; the comparison is
        ' case-insensitive.
        Dim LstExt As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {"*.dwg", "*.dwt", "*.dxf"}
        Select Case OptTab.SelectedTab.Text
            Case "List"
                LstVue.Items.Clear()
                For Each FilNam As IO.FileInfo In ObjDir.GetFiles("*.*")
                    ' A file without an extension gives just "*", which is not in the set, so it
                    ' is skipped.
                    If LstExt.Contains("*" & FilNam.Extension) Then
                        If FilNam.Extension.ToUpper = ".DWG" Then
                            If VerIco.Checked Then
                                ' The image key is "AC" plus the two-digit version number, so a
                                ' value of 7 gives "AC07"; when version icons are off, every DWG
                                ' uses "ACUN".
                                LstVue.Items.Add(FilNam.Name, "AC" & DwgVersInt(FilNam.FullName).ToString("00"))
                            Else
                                LstVue.Items.Add(FilNam.Name, "ACUN")
                            End If
                        Else
                            ' Non-DWG files use "AC" plus the extension without its dot.
                            ' Substring(1, 3) takes three characters, so ".dxf" gives "ACdxf" with
                            ' the file's own casing.
                            LstVue.Items.Add(FilNam.Name, "AC" & FilNam.Extension.Substring(1, 3))
                        End If
                    End If
                Next
            Case "Details"
                Dim FilCnt As Int32 = 0
                ' The folder is listed once, and that same array is used for counting and filling,
                ' so FilCur never passes the number of rows added.
                Dim FilLst() As IO.FileInfo = ObjDir.GetFiles("*.*")
                For Each FilNam As IO.FileInfo In FilLst
                    If LstExt.Contains("*" & FilNam.Extension) Then FilCnt += 1
                Next
                Me.FilGrd.Rows.Clear()
                If FilCnt > 0 Then
                    ' All rows are created up front, and FilCur walks them by index in the same
                    ' order the files are enumerated.
                    Me.FilGrd.Rows.Add(FilCnt)
                    Dim FilCur As Int32 = 0
                    FilGrd.SuspendLayout()
                    ' Column visibility follows the toggles on every fill, but only when at least
                    ' one file matched.
                    Me.FilGrd.Columns.Item("_Preview").Visible = Me.PrvTog.Checked
                    Me.FilGrd.Columns.Item("_Size").Visible = Me.SizTog.Checked
                    Me.FilGrd.Columns.Item("_Date").Visible = Me.DatTog.Checked
                    Me.FilGrd.Columns.Item("_Version").Visible = Me.VerTog.Checked
                    Me.FilGrd.Columns.Item("_Title").Visible = Me.TitTog.Checked
                    Me.FilGrd.Columns.Item("_Subject").Visible = Me.SubTog.Checked
                    Me.FilGrd.Columns.Item("_Author").Visible = Me.AutTog.Checked
                    Me.FilGrd.Columns.Item("_Keywords").Visible = Me.KeyTog.Checked
                    Me.FilGrd.Columns.Item("_Comments").Visible = Me.ComTog.Checked
                    Me.FilGrd.Columns.Item("_Hyperlink").Visible = Me.HypTog.Checked
                    Me.FilGrd.Columns.Item("_Created").Visible = Me.CreTog.Checked
                    Me.FilGrd.Columns.Item("_Modified").Visible = Me.ModTog.Checked
                    Me.FilGrd.Columns.Item("_SavedBy").Visible = Me.SavTog.Checked
                    Me.FilGrd.Columns.Item("_Revision").Visible = Me.RevTog.Checked
                    Me.FilGrd.Columns.Item("_EditTime").Visible = Me.EdtTog.Checked
                    Me.FilGrd.Columns.Item("_Custom").Visible = Me.CusTog.Checked
                    ' The scale text is parsed with the invariant culture, so the default "0.3"
                    ' works whatever the system locale. At 0.3, a 180x180 thumbnail becomes 54x54.
                    Dim CurScl As Single = Single.Parse(PrvScl.Text, System.Globalization.CultureInfo.InvariantCulture)
                    ' Worked out once per fill, so the costly property read is skipped for every
                    ' file when no property column is wanted.
                    Dim LetChk As Boolean = DoPropCheck()
                    For Each FilNam As IO.FileInfo In FilLst
                        If LstExt.Contains("*" & FilNam.Extension) Then
                            If Me.PrvTog.Checked Then
                                ' The name is upper-cased first so that ".dxf" and ".DXF" both
                                ' skip the thumbnail read.
                                If Not System.IO.Path.GetExtension(FilNam.FullName.ToUpper) = ".DXF" Then
                                    Using TmpBmp As Bitmap = DwgThumbImage(FilNam.FullName)
                                        If TmpBmp IsNot Nothing Then
                                            If CurScl = 1 Then
                                                ' A copy is stored because TmpBmp is disposed when
                                                ' the Using block ends, and the grid needs an image
                                                ' that outlives it.
                                                Me.FilGrd.Item("_Preview", FilCur).Value = New Bitmap(TmpBmp)
                                            Else
                                                ' The scaled bitmap is drawn by the Graphics object
                                                ' and then handed to the grid cell, which keeps it
                                                ' after the Using block ends.
                                                Dim NewBmp As New Bitmap(CInt(TmpBmp.Width * CurScl), CInt(TmpBmp.Height * CurScl))
                                                Using G As Graphics = Graphics.FromImage(NewBmp)
                                                    G.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBilinear
                                                    G.DrawImage(TmpBmp, New Rectangle(0, 0, NewBmp.Width, NewBmp.Height), 0, 0, TmpBmp.Width, TmpBmp.Height, GraphicsUnit.Pixel)
                                                End Using
                                                Me.FilGrd.Item("_Preview", FilCur).Value = NewBmp
                                            End If
                                        End If
                                    End Using
                                Else
                                    ' DXF files get a 1x1 bitmap so their preview cell holds an
                                    ' image instead of being left unset.
                                    Dim TmpBmp As New Bitmap(1, 1)
                                    Me.FilGrd.Item("_Preview", FilCur).Value = TmpBmp
                                End If
                            End If
                            Me.FilGrd.Item("_Name", FilCur).Value = FilNam.Name
                            ' Size is shown in kilobytes with thousands separators: a
                            ' 3,145,728-byte file gives 3072, shown as "3,072KB". Size and date
                            ' are filled whether or not their columns are visible.
                            Me.FilGrd.Item("_Size", FilCur).Value = Format(FilNam.Length / 1024, "###,###,###") & "KB"
                            Me.FilGrd.Item("_Date", FilCur).Value = FilNam.LastWriteTime
                            If Me.VerTog.Checked Then Me.FilGrd.Item("_Version", FilCur).Value = DwgVersStr(FilNam.FullName)
                            If LetChk Then
                                Dim DwgPrp As DsProps = Nothing
                                ' Property cells are written only when the read reports success;
                                ' otherwise that row's property columns stay empty.
                                If DwgPropDirect(FilNam.FullName, DwgPrp) Then
                                    Me.FilGrd.Item("_Title", FilCur).Value = DwgPrp.Title
                                    Me.FilGrd.Item("_Subject", FilCur).Value = DwgPrp.Subject
                                    Me.FilGrd.Item("_Author", FilCur).Value = DwgPrp.Author
                                    Me.FilGrd.Item("_Keywords", FilCur).Value = DwgPrp.Keywords
                                    Me.FilGrd.Item("_Comments", FilCur).Value = DwgPrp.Comments
                                    Me.FilGrd.Item("_Hyperlink", FilCur).Value = DwgPrp.HyperlinkBase
                                    Me.FilGrd.Item("_Created", FilCur).Value = DwgPrp.Created
                                    Me.FilGrd.Item("_Modified", FilCur).Value = DwgPrp.Modified
                                    Me.FilGrd.Item("_SavedBy", FilCur).Value = DwgPrp.LastSavedBy
                                    Me.FilGrd.Item("_Revision", FilCur).Value = DwgPrp.RevisionNumber
                                    Me.FilGrd.Item("_EditTime", FilCur).Value = DwgPrp.TotalEditingTime
                                    Dim TmpVal As String = ""
                                    If DwgPrp.Custom.Length > 0 Then
                                        Dim CusCtr As Int16 = CShort(DwgPrp.Custom.Length - 1)
                                        For I As Int16 = 0 To CusCtr
                                            ' vbCr is added ahead of each entry only when
                                            ' GenStrings.IsValid accepts the text built so far.
                                            ' All custom entries therefore land in one cell, one
                                            ' entry per line.
                                            TmpVal = TmpVal & IIf(GenStrings.IsValid(TmpVal), vbCr, "")
                                            TmpVal = TmpVal & DwgPrp.Custom(I)
                                        Next
                                    End If
                                    Me.FilGrd.Item("_Custom", FilCur).Value = TmpVal
                                End If
                            End If
                            FilCur += 1
                            ' Progress is a percentage of matched files: with 3 files it reads 33,
                            ' then 67, then 100.
                            Me.ProBar.Value = CInt(FilCur / FilCnt * 100)
                        End If
                    Next
                    FilGrd.ResumeLayout()
                End If
        End Select
        ' The elapsed fill time is echoed, to six decimal places, only when a debugger is
        ' attached.
        If System.Diagnostics.Debugger.IsAttached Then
            Dim TmrNow As DateTime = Now
            Dim TmrDif As TimeSpan = TmrNow.Subtract(TmrAct)
            EchoString(ActEdt(), TmrDif.TotalSeconds.ToString("0.000000"), True)
        End If
    End Sub
    Private Sub LstVue_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LstVue.SelectedIndexChanged
        ' The preview and detail panes always show the first selected item, even when several are
        ' selected.
        If Me.LstVue.SelectedItems.Count > 0 Then
            Me.Cursor = Cursors.WaitCursor
            Dim CurFil As String = CStr(Me.DirTre.Path & "\" & Me.LstVue.SelectedItems.Item(0).Text)
            If IO.File.Exists(CurFil) Then
                ' The thumbnail is copied twice into a fresh bitmap, so PreImg never holds an
                ' image tied to BmpImg, which is disposed at End Using.
                Using BmpImg As Bitmap = DwgThumbImage(CurFil)
                    If BmpImg IsNot Nothing Then
                        Dim NewImg As New Bitmap(BmpImg)
                        Dim TmpImg As New Bitmap(NewImg.Width, NewImg.Height)
                        Using G As Graphics = System.Drawing.Graphics.FromImage(TmpImg)
                            G.DrawImage(NewImg, 0, 0)
                        End Using
                        NewImg.Dispose()
                        ' The new image is assigned before the old one is disposed, so the picture
                        ' box never points at a disposed image.
                        Dim OldImg As Image = Me.PreImg.Image
                        Me.PreImg.Image = TmpImg
                        If OldImg IsNot Nothing Then OldImg.Dispose()
                        Me.PreImg.Visible = True
                        Me.NopLbl.Visible = False
                    Else
                        ' When no thumbnail is returned, the image box is hidden and the
                        ' no-preview label is shown in its place.
                        Me.PreImg.Visible = False
                        Me.NopLbl.Visible = True
                    End If
                End Using
                Me.FilVer.Text = DwgVersStr(CurFil)
                Me.FilSiz.Text = Format(FileSystem.FileLen(CurFil) / 1024, "###,###,###") & "KB"
                Me.FilDat.Text = FileSystem.FileDateTime(CurFil).ToShortDateString
                Me.FilTim.Text = FileSystem.FileDateTime(CurFil).ToLongTimeString
                ' Custom rows are cleared up front so a file with no custom entries does not keep
                ' the previous file's rows.
                Me.CusLst.Rows.Clear()
                Dim DwgPrp As New DsProps
                If DwgPropDirect(CurFil, DwgPrp) Then
                    Me.SumTit.Text = DwgPrp.Title
                    Me.SumSub.Text = DwgPrp.Subject
                    Me.SumAut.Text = DwgPrp.Author
                    Me.SumKey.Text = DwgPrp.Keywords
                    Me.SumCom.Text = DwgPrp.Comments
                    Me.SumHyp.Text = DwgPrp.HyperlinkBase
                    Me.StaCre.Text = DwgPrp.Created
                    Me.StaMod.Text = DwgPrp.Modified
                    Me.StaLas.Text = DwgPrp.LastSavedBy
                    Me.StaRev.Text = DwgPrp.RevisionNumber
                    Me.StaTot.Text = DwgPrp.TotalEditingTime
                    If DwgPrp.Custom.Length > 0 Then
                        Dim CusCtr As Int16 = CShort(DwgPrp.Custom.Length - 1)
                        For I As Int16 = 0 To CusCtr
                            ' Each custom entry is split at "=" into a name cell and a value cell,
                            ' so "Phase=2" becomes "Phase" and "2".
                            Dim TmpRow() As String = DwgPrp.Custom(I).Split("="c)
                            CusLst.Rows.Add(New Object() {TmpRow(0), TmpRow(1)})
                        Next
                    End If
                Else
                    ' When the property read fails, every summary and statistics field is blanked
                    ' so nothing from the previously selected file stays on screen.
                    Me.SumTit.Text = ""
                    Me.SumSub.Text = ""
                    Me.SumAut.Text = ""
                    Me.SumKey.Text = ""
                    Me.SumCom.Text = ""
                    Me.SumHyp.Text = ""
                    Me.StaCre.Text = ""
                    Me.StaMod.Text = ""
                    Me.StaLas.Text = ""
                    Me.StaRev.Text = ""
                    Me.StaTot.Text = ""
                    Me.CusLst.Rows.Clear()
                End If
                Dim FilAtr As IO.FileAttributes = My.Computer.FileSystem.GetFileInfo(CurFil).Attributes
                ' Each check box is ticked when its attribute bit is set in the file's attribute
                ' mask.
                Me.FilHid.Checked = CBool(IIf((FilAtr And IO.FileAttributes.Hidden) > 0, True, False))
                Me.FilRon.Checked = CBool(IIf((FilAtr And IO.FileAttributes.ReadOnly) > 0, True, False))
            End If
            Me.Cursor = Cursors.Default
        End If
    End Sub
    Private Sub MainForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Each setting that Load reads back is saved here under the same value name.
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "FrmSpl", FrmSpl.Panel1.Width)                           ' Dialog Width
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "PrvTog", PrvTog.Checked)                                ' Update Preview
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "SizTog", SizTog.Checked)                                ' Update Size
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "DatTog", DatTog.Checked)                                ' Update Date
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "VerTog", VerTog.Checked)                                ' Update Version
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "TitTog", TitTog.Checked)                                ' Update Title
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "SubTog", SubTog.Checked)                                ' Update Subject
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "AutTog", AutTog.Checked)                                ' Update Author
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "KeyTog", KeyTog.Checked)                                ' Update Keywords
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "ComTog", ComTog.Checked)                                ' Update Comments
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "HypTog", HypTog.Checked)                                ' Update Hyperlink
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "CreTog", CreTog.Checked)                                ' Update Created
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "ModTog", ModTog.Checked)                                ' Update Modified
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "SavTog", SavTog.Checked)                                ' Update SavedBy
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "RevTog", RevTog.Checked)                                ' Update Revision
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "EdtTog", EdtTog.Checked)                                ' Update Edit Time
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "CusTog", CusTog.Checked)                                ' Update Custom
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "PrvScl", PrvScl.Text)                                   ' Update Preview Scale
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "VerIco", VerIco.Checked)                                ' Update Version Icon
        ' The Settings tab is never stored as the last page, so the dialog reopens on List or
        ' Details.
        If Not OptTab.SelectedTab.Text = "Settings" Then GenRegistry.RegPutValue("ZalvaVio", ObjKey, "LstPag", OptTab.SelectedTab.Text)
        ' The work folder is stored only when it is a real path containing a backslash, not the
        ' tree's "Root" entry.
        If DirTre.Path <> "Root" And InStr(CStr(DirTre.Path), "\") > 0 Then    ' Save Work Directory
            GenRegistry.RegPutValue("ZalvaVio", ObjKey, "WrkPth", DirTre.Path)
        End If
    End Sub
    Private Sub MainForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' If .NET Theme Set
        If DarkTheme(ActEdt()) Then
            GenForms.SetDark(Me, AppSupport.AppUseBlu)
            DirTre.TreVue.ImageList = DirTre.ImgLgt
        End If
        ' With no saved value, the left panel takes a quarter of the form's width.
        FrmSpl.SplitterDistance = CInt(GenRegistry.RegGetValue("ZalvaVio", ObjKey, "FrmSpl", Me.Width * 0.25))  ' Dialog Width
        LstPag = CStr(GenRegistry.RegGetValue("ZalvaVio", ObjKey, "LstPag", "List"))                            ' List Page
        PrvTog.Checked = CBool(GenRegistry.RegGetValue("ZalvaVio", ObjKey, "PrvTog", True))                     ' Update Preview
        SizTog.Checked = CBool(GenRegistry.RegGetValue("ZalvaVio", ObjKey, "SizTog", True))                     ' Update Size
        DatTog.Checked = CBool(GenRegistry.RegGetValue("ZalvaVio", ObjKey, "DatTog", True))                     ' Update Date
        VerTog.Checked = CBool(GenRegistry.RegGetValue("ZalvaVio", ObjKey, "VerTog", True))                     ' Update Version
        TitTog.Checked = CBool(GenRegistry.RegGetValue("ZalvaVio", ObjKey, "TitTog", False))                    ' Update Title
        SubTog.Checked = CBool(GenRegistry.RegGetValue("ZalvaVio", ObjKey, "SubTog", False))                    ' Update Subject
        AutTog.Checked = CBool(GenRegistry.RegGetValue("ZalvaVio", ObjKey, "AutTog", False))                    ' Update Author
        KeyTog.Checked = CBool(GenRegistry.RegGetValue("ZalvaVio", ObjKey, "KeyTog", False))                    ' Update Keywords
        ComTog.Checked = CBool(GenRegistry.RegGetValue("ZalvaVio", ObjKey, "ComTog", False))                    ' Update Comments
        HypTog.Checked = CBool(GenRegistry.RegGetValue("ZalvaVio", ObjKey, "HypTog", False))                    ' Update Hyperlink
        CreTog.Checked = CBool(GenRegistry.RegGetValue("ZalvaVio", ObjKey, "CreTog", False))                    ' Update Created
        ModTog.Checked = CBool(GenRegistry.RegGetValue("ZalvaVio", ObjKey, "ModTog", False))                    ' Update Modified
        SavTog.Checked = CBool(GenRegistry.RegGetValue("ZalvaVio", ObjKey, "SavTog", False))                    ' Update SavedBy
        RevTog.Checked = CBool(GenRegistry.RegGetValue("ZalvaVio", ObjKey, "RevTog", False))                    ' Update Revision
        EdtTog.Checked = CBool(GenRegistry.RegGetValue("ZalvaVio", ObjKey, "EdtTog", False))                    ' Update Edit Time
        CusTog.Checked = CBool(GenRegistry.RegGetValue("ZalvaVio", ObjKey, "CusTog", False))                    ' Update Custom
        ' The preview scale is stored as text, and FileListFill parses it with the invariant
        ' culture.
        PrvScl.Text = CStr(GenRegistry.RegGetValue("ZalvaVio", ObjKey, "PrvScl", "0.3"))                        ' Update Preview Scale
        VerIco.Checked = CBool(GenRegistry.RegGetValue("ZalvaVio", ObjKey, "VerIco", True))                     ' Update Version Icon
        ' Selecting the saved page raises SelectedIndexChanged, but IsLoad is still True here, so
        ' no fill happens yet.
        OptTab.SelectedTab = OptTab.TabPages.Item(LstPag)
        ' The flags are cleared only after every setting is restored; later tree, tab and Shown
        ' events can now fill the list.
        IsLoad = False
        IsInit = False
        ' Called directly so the progress bar is sized before the first paint.
        Call MainForm_Resize(Nothing, Nothing)
        Cancel.Focus()
    End Sub
    Private Sub MainForm_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Keeps the progress bar 6 pixels narrower than the status strip as the form is resized.
        Me.ProBar.Width = Me.StaStr.Width - 6
    End Sub
    Private Sub MainForm_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Pending messages are processed first so the dialog is drawn before a possibly slow
        ' folder scan starts.
        GenSystem.DoEvents()
        Call FileListFill()
    End Sub
    Private Sub OptTab_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OptTab.SelectedIndexChanged
        ' Switching to the Settings tab does not rescan; the list refreshes when a list or details
        ' tab is chosen again.
        If Not OptTab.SelectedTab.Text = "Settings" Then Call FileListFill()
    End Sub
    Private Sub ShoHlp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShoHlp.Click
        ShowHelp(ActEdt(), ObjKey)
    End Sub
    Private Sub PrvCpy_Click(sender As Object, e As EventArgs) Handles PrvCpy.Click
        ' Runs only when a preview is showing and a list item is selected; it copies the thumbnail
        ' of the first selected item.
        If Me.PreImg.Image Is Nothing OrElse Me.LstVue.SelectedItems.Count = 0 Then Exit Sub
        Dim FilNam As String = CStr(Me.DirTre.Path & "\" & Me.LstVue.SelectedItems.Item(0).Text)
        If IO.File.Exists(FilNam) Then
            ' Files whose version number exceeds DwgVersMax are not opened; a message is shown
            ' instead.
            If DwgVersInt(FilNam) <= DwgVersMax() Then
                ' The file is opened into a database with no default drawing contents; the Using
                ' block disposes it once the thumbnail is copied.
                Using DwgDbs As New Teigha.DatabaseServices.Database(False, True)
                    ' The file is opened with read sharing, so it can be read while another
                    ' process has it open for reading.
                    DwgDbs.ReadDwgFile(FilNam, IO.FileShare.Read, True, "")
                    Clipboard.SetImage(DwgDbs.ThumbnailBitmap)
                End Using
            Else
                MsgBox("Skipped, Drawing Version Higher!", MsgBoxStyle.Exclamation, Me.Text)
            End If
        End If
    End Sub
End Class
