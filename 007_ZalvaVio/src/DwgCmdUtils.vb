' Drawing-level commands for the CAD host, grouped into backups, drawing collections, batch
' conversion, recovery, summary-property editing and lock-file cleanup. Backups go to a folder
' held in the module field BakFol, which is read lazily from the registry and replaced by
' BackupFol. Collection files (.dfc) are plain text with two header lines and then one drawing
' path per line, with fields split by the broken bar; SaveShared writes them and stores the last
' path in the registry, where CollectionQuickLoad reads it back. Batch conversion drives the
' running host through its late-bound COM automation object, while recovery and the property
' commands use side databases and transactions.
Imports DotNetSupp.GenRegistry
Imports DotNetSupp.GenStrings
Imports DotNetSupp.GenSystem
Imports DotNetSupp.GenDateTime
Imports System.IO
Imports System.Text
'BRX userDLL references
Imports Teigha.Geometry
Imports Teigha.DatabaseServices
Imports Bricscad.ApplicationServices
Imports Bricscad.EditorInput
Imports Teigha.Runtime
Imports Teigha.Colors


Public Module DwgCmdUtils
    ''' <summary>
    ''' Backup folder cached for the session. While empty, BackupCur and BackupAll read it from the
    ''' registry on each call. BackupFol is the only place that sets it from the user and stores it
    ''' back.
    ''' </summary>
    Private BakFol As String = ""

#Region "Backups"

    ''' <summary>
    ''' Copies the active drawing's file on disk into the backup folder under the same file name.
    ''' This is a file copy, so only what was last saved to disk ends up in the backup.
    ''' </summary>
    Sub BackupCur()

        ' If the registry also returns nothing, BakFol stays empty and the IsValid check below
        ' reports the folder as undesignated. The registry is then read again on the next call.
        If BakFol.Length = 0 Then
            BakFol = RegGetValue("ZalvaVio", "AppGenSet", "BakFol", "")
        End If

        If IsValid(BakFol) Then
            If System.IO.Directory.Exists(BakFol) Then
                EchoString(ActEdt, "DS> Backing up current drawing to [" & BakFol & "]", True)
                Dim CurNam As String = FullName(ActEdt)
                ' Example: with folder D:\Bak and drawing C:\Jobs\A1.dwg, the target is
                ' D:\Bak\A1.dwg. Drawings with the same file name from different folders share one
                ' backup name, and the later copy replaces the earlier one.
                Dim BakNam As String = BakFol & "\" & IO.Path.GetFileName(CurNam)
                ' File.Copy without an overwrite flag throws if the target exists, so the old
                ' backup is deleted first. File.Delete does nothing when the file is missing, so
                ' the first backup also works.
                System.IO.File.Delete(BakNam)
                System.IO.File.Copy(CurNam, BakNam)
            Else
                MsgBox("Backup Folder Not Found", MsgBoxStyle.Exclamation, "ZalvaVio Drawing Backup")
            End If
        Else
            MsgBox("Backup Folder Undesignated", MsgBoxStyle.Exclamation, "ZalvaVio Drawing Backup")
        End If

    End Sub

    ''' <summary>
    ''' Does the same as BackupCur for every name returned by Documents, with a progress meter sized
    ''' to that list.
    ''' </summary>
    Sub BackupAll()

        If BakFol.Length = 0 Then
            BakFol = RegGetValue("ZalvaVio", "AppGenSet", "BakFol", "")
        End If

        If IsValid(BakFol) Then
            If System.IO.Directory.Exists(BakFol) Then
                Dim BakNam As String = ""
                Dim lstDocs As List(Of String) = Documents(ActEdt)
                EchoString(ActEdt, "DS> Backing up all open drawings to [" & BakFol & "]", True)
                ProgressInit(ActEdt, "Backing Up", lstDocs.Count)
                For Each CurNam As String In lstDocs
                    ' Names that are not files on disk are skipped. ProgressBump still runs for
                    ' them, so the meter always reaches the count given to ProgressInit.
                    If System.IO.File.Exists(CurNam) Then
                    BakNam = BakFol & "\" & IO.Path.GetFileName(CurNam)
                    System.IO.File.Delete(BakNam)
                    System.IO.File.Copy(CurNam, BakNam)
                    End If
                    ProgressBump(ActEdt)
                Next
                ProgressStop(ActEdt)
            Else
                MsgBox("Backup Folder Not Found", MsgBoxStyle.Exclamation, "ZalvaVio Drawing Backup")
            End If
        Else
            MsgBox("Backup Folder Undesignated", MsgBoxStyle.Exclamation, "ZalvaVio Drawing Backup")
        End If

    End Sub

    ''' <summary>
    ''' Lets the user choose the backup folder. On OK, both the cached field and the registry value
    ''' change, so later calls and later sessions use the new folder. On cancel nothing changes.
    ''' </summary>
    Sub BackupFol()

        Dim FolBrws As New FolderBrowserDialog

        FolBrws.Description = "Designate Backup Folder"
        FolBrws.ShowNewFolderButton = True
        ' This method does not read the registry, so the dialog only starts at the stored folder
        ' if a backup has already loaded BakFol in this session.
        If IsValid(BakFol) Then FolBrws.SelectedPath = BakFol

        If FolBrws.ShowDialog = DialogResult.OK Then
            BakFol = FolBrws.SelectedPath
            RegPutValue("ZalvaVio", "AppGenSet", "BakFol", BakFol)
        End If

    End Sub

#End Region

#Region "Collection Commands"

    ''' <summary>
    ''' Attaches every drawing listed in a chosen .dfc file through Attach and echoes one success or
    ''' failure line per entry. Only the first field of each line (the path) is used.
    ''' </summary>
    Sub CollectionAttach()

        Dim FilNam As String = ""
        Dim Fields() As String
        Dim FilDlg As New System.Windows.Forms.OpenFileDialog

        FilDlg.Filter = "Drawing File Collections (*.dfc)|*.dfc"
        FilDlg.Title = "Xref Attach Collection"

        If FilDlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
            FilNam = FilDlg.FileName
            If File.Exists(FilNam) Then
                Using SR As StreamReader = New StreamReader(FilNam, Encoding.Default)
                    SR.ReadLine() 'skip first line
                    SR.ReadLine() 'skip second line
                    ' Peek returns -1 at the end of the stream, which ends the loop. The two
                    ' header lines written by SaveShared have already been consumed above.
                    While SR.Peek() >= 0  'Read til End Of File
                        'use ¦ as a delimiter
                        Fields = SR.ReadLine.Split(New Char() {"¦"c})
                        If Attach(ActEdt, Fields(0)) Then
                            EchoString(ActEdt, "DS> Attachment of [" & Fields(0) & "] Succeeded.", True)
                        Else
                            EchoString(ActEdt, "DS> Attachment of [" & Fields(0) & "] Failed !!!", True)
                        End If
                    End While
                    SR.Close()
                End Using
            End If
        End If

    End Sub

    ''' <summary>
    ''' Lets the user pick a .dfc file and hands it to LoadShared, which opens the drawings it
    ''' lists.
    ''' </summary>
    Sub CollectionLoad()

        Dim FilNam As String = ""
        Dim FilDlg As New System.Windows.Forms.OpenFileDialog

        FilDlg.Filter = "Drawing File Collections (*.dfc)|*.dfc"
        FilDlg.Title = "Load Collection File"

        If FilDlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
            LoadShared(FilDlg.FileName)
        End If


    End Sub

    ''' <summary>
    ''' With OverwritePrompt off, choosing an existing file replaces it without asking, because
    ''' SaveShared opens the writer with append set to False.
    ''' </summary>
    Sub CollectionSave()

        Dim FilDlg As New System.Windows.Forms.SaveFileDialog

        FilDlg.Filter = "Drawing File Collections (*.dfc)|*.dfc"
        FilDlg.Title = "Create Collection File"
        FilDlg.OverwritePrompt = False

        If FilDlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
            SaveShared(FilDlg.FileName)
        End If

    End Sub

    ''' <summary>
    ''' Reopens whichever collection SaveShared wrote last. That may be a user-chosen file or
    ''' QuickSave.dfc, since both save paths record it under the same registry value. LoadShared's
    ''' IsValid check decides whether the stored value is used at all.
    ''' </summary>
    Sub CollectionQuickLoad()

        Dim FilNam As String = RegGetValue("ZalvaVio", "DwgColSet", "LstSet", "")

        LoadShared(FilNam)

    End Sub

    ''' <summary>
    ''' Always writes to Data\QuickSave.dfc under the application folder. SaveShared then records
    ''' this path, so the next CollectionQuickLoad reads it.
    ''' </summary>
    Sub CollectionQuickSave()

        Dim FilNam As String = My.Application.Info.DirectoryPath & "\Data\QuickSave.dfc"

        SaveShared(FilNam)

    End Sub

    ''' <summary>
    ''' Opens each drawing listed in a .dfc file that is not already open. lstDocs starts as the
    ''' open documents, and each path is added once it is opened, so repeated lines open a drawing
    ''' only once. Example: file lines A, B, A with A already open: only B is opened and Cnt ends at
    ''' 1.
    ''' </summary>
    Private Sub LoadShared(ByVal FilNam As String)

        If IsValid(FilNam) Then
            Dim Cnt As Integer = 0
            Dim lstDocs As List(Of String) = Documents(ActEdt)
            If File.Exists(FilNam) Then
                Using SR As StreamReader = New StreamReader(FilNam, Encoding.Default)
                    SR.ReadLine() 'skip first line
                    SR.ReadLine() 'skip second line
                    While SR.Peek() >= 0  'Read til End Of File
                        'use ¦ as a delimiter
                        Dim Fields() As String = SR.ReadLine.Split(New Char() {"¦"c})
                        ' List.Contains compares strings exactly, including letter case. A path
                        ' that differs only in case from an open document's name is therefore
                        ' treated as a new drawing.
                        If Not lstDocs.Contains(Fields(0)) Then
                            SupExtEditor.DwgOpen(ActEdt, Fields(0), False)
                            ' The path is recorded straight after the open call, so a later
                            ' duplicate line in the same file is skipped.
                            lstDocs.Add(Fields(0))
                            Cnt += 1
                        End If
                    End While
                    SR.Close()
                End Using
                EchoString(ActEdt, "DS> Set With (" & Cnt.ToString & ") Drawings Loaded from " & FilNam, True)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Writes the list of open drawings as a .dfc file. It writes two header lines, which the
    ''' loaders skip, then one "path¦Model" line for each open document whose name includes a
    ''' folder. Finally it stores the file path in the registry for CollectionQuickLoad, even when
    ''' no drawing qualified.
    ''' </summary>
    Private Sub SaveShared(ByVal FilNam As String)

        Dim Cnt As Integer = 0
        Dim lstDocs As List(Of String) = Documents(ActEdt)

        ' Writing and reading both use Encoding.Default, so a file is read back with the same code
        ' page it was written in on that machine.
        Using SW As StreamWriter = New StreamWriter(FilNam, False, Encoding.Default)
            SW.WriteLine("ZalvaVio Drawing Set")
            SW.WriteLine("1.0")
            For Each DwgNam As String In lstDocs
                ' Example: "C:\Jobs\A1.dwg" is written as "C:\Jobs\A1.dwg¦Model". A bare name such
                ' as "Drawing1.dwg" has no directory separator and is left out and not counted.
                If DwgNam.Contains(IO.Path.DirectorySeparatorChar) Then
                    SW.WriteLine(DwgNam & "¦Model")
                    Cnt += 1
                End If
            Next
            SW.Close()
        End Using

        RegPutValue("ZalvaVio", "DwgColSet", "LstSet", FilNam)
        EchoString(ActEdt, "DS> Set With (" & Cnt.ToString & ") Drawings Saved to " & FilNam, True)

    End Sub

#End Region

#Region "Convert Drawings" 'Convert to BMP, DGN, DWG, DXF, EPS, WMF file formats

    ''' <summary>
    ''' Batch-converts chosen files through the host's COM automation object. It asks for the target
    ''' type, and for DGN, DWG and DXF also the version. Each file is opened (or imported, for WMF),
    ''' saved or exported beside the source under the new extension, and then closed without saving.
    ''' app is a late-bound Object, so every call on it is resolved at run time.
    ''' </summary>
    Sub Convert()

        Dim FilDlg As New System.Windows.Forms.OpenFileDialog
        FilDlg.Filter = "All Supported Formats|*.dwg;*.dxf;*.sld;*.stl;*.wmf|CAD Drawing Files (*.dwg)|*.dwg|Drawing Exchange Files (*.dxf)|*.dxf|Windows Metafiles (*.wmf)|*.wmf"
        FilDlg.Title = "Select Files"
        FilDlg.Multiselect = True

        If FilDlg.ShowDialog() = DialogResult.OK Then

            Dim NewFil As String = ""

            Dim Typ As String = AcdApp.PmtGetKeyWord("DS> Convert to ", "BMP DGN DWG DXF EPS WMF", "DWG", False)

            If IsValid(Typ) Then
                Dim NewVer As String = ""
                Dim DwgStr As String = "R14 2000 2004 2007"
                Dim DxfStr As String = "R12 2000 2004 2007"
                ' The version lists grow with the host: a VersionNum of 19 or more adds 2010 and
                ' 2013, and 22 or more also adds 2018. Each offered keyword has a matching Case in
                ' the SaveAs selects below.
                If VersionNum(ActEdt) >= 19 Then
                    DwgStr = DwgStr & " 2010 2013"
                    DxfStr = DxfStr & " 2010 2013"
                End If
                If VersionNum(ActEdt) >= 22 Then
                    DwgStr = DwgStr & " 2018"
                    DxfStr = DxfStr & " 2018"
                End If
                ' For BMP, EPS and WMF no version is asked and NewVer stays empty. The DGN prompt
                ' has no default keyword.
                If Typ = "DGN" Then
                    NewVer = AcdApp.PmtGetKeyWord("DS> DGN Version ", "V7 V8", "", False)
                ElseIf Typ = "DWG" Then
                    NewVer = AcdApp.PmtGetKeyWord("DS> DWG Version ", DwgStr, "2007", False)
                ElseIf Typ = "DXF" Then
                    NewVer = AcdApp.PmtGetKeyWord("DS> DXF Version ", DxfStr, "2007", False)
                End If
                ProgressInit(ActEdt, "Processing", FilDlg.FileNames.Length)
                ' Attaches to the host instance that is already running, using its registered COM
                ' name. Marshal.GetActiveObject throws if no such instance is registered.
                Dim app As Object = System.Runtime.InteropServices.Marshal.GetActiveObject(ComAppString(ActEdt))
                For Each filenam As String In FilDlg.FileNames

                    ' Replaces the last three characters, so it relies on a three-letter
                    ' extension. Example: C:\P\A1.dxf with Typ DWG gives C:\P\A1.dwg.
                    NewFil = Mid(filenam, 1, Len(filenam) - 3) & Typ.ToLower
                    Dim Open As Boolean = False
                    Dim Ext As String = ""

                    ' Only DWG, DXF and WMF have a Case. Any other extension leaves Open False, so
                    ' the file is skipped except for its progress step.
                    Ext = filenam.Substring(filenam.Length - 3).ToUpper
                    Select Case Ext
                        Case "DWG"
                            ' A DWG whose version from DwgVersInt is above the host's VersionNum
                            ' is not opened and is passed over without a message.
                            If DwgVersInt(filenam) <= VersionNum(ActEdt) Then
                                app.Documents.Open(filenam)
                                ' Activating the document by file name makes the following
                                ' ActiveDocument calls act on the file just opened.
                                app.Documents(System.IO.Path.GetFileName(filenam)).Activate()
                                Open = True
                            End If
                        Case "DXF"
                            app.Documents.Open(filenam)
                            app.Documents(System.IO.Path.GetFileName(filenam)).Activate()
                            Open = True
                        Case "WMF"
                            ' A WMF has no document of its own, so a new document is added and the
                            ' metafile is imported into it. dPoint is a three-element array that
                            ' Dim leaves at zero, so the import is at the origin with scale 1.
                            app.Documents.Add()
                            Dim dPoint(2) As Double
                            app.ActiveDocument.Import(filenam, dPoint, 1)
                            Open = True
                    End Select

                    If Open Then

                        ' DXF and WMF input is zoomed to extents before output. DWG input keeps
                        ' the view saved in the file. DoEvents lets the host process the zoom
                        ' before the next call.
                        If Ext <> "DWG" Then
                            app.ZoomExtents()
                            DoEvents()
                        End If

                        ' The existing target is copied to a .bak beside it before SaveAs
                        ' replaces it. In the DWG-to-DWG case target and source are one file.
                        If IO.File.Exists(NewFil) Then
                            ' Example: converting C:\P\A1.dxf to DWG when C:\P\A1.dwg already
                            ' exists copies that file to C:\P\A1.bak, replacing any earlier .bak.
                            Dim BakNam As String = System.IO.Path.GetDirectoryName(filenam) & "\" & System.IO.Path.GetFileNameWithoutExtension(filenam) & ".bak"
                            System.IO.File.Delete(BakNam)
                            System.IO.File.Copy(NewFil, BakNam)
                        End If

                        Select Case Typ

                            Case "BMP"
                                ' A selection set needs a name that is unique in the document, so
                                ' one is taken from DateTimeKey. The set is deleted after the
                                ' export so the name is not left behind.
                                Dim NewSetNam As String = DateTimeKey(Nothing)
                                Dim SSet As Object = app.ActiveDocument.SelectionSets.Add(NewSetNam)
                                SSet.Select(5) 'acSelectionSetAll
                                ' Export receives the path without its extension, with the format
                                ' given separately. Dropping four characters removes ".bmp", so
                                ' C:\P\A1.bmp becomes C:\P\A1.
                                Dim BmpNam As String = Mid(NewFil, 1, Len(NewFil) - 4)
                                app.ActiveDocument.Export(BmpNam, "BMP", SSet)
                                app.ActiveDocument.SelectionSets.Item(NewSetNam).Delete()

                            Case "DGN"
                                ' The old DGN is deleted first. The command line then passes the
                                ' chosen version followed by carriage returns that answer the
                                ' command's remaining prompts with their defaults, so it depends
                                ' on that prompt sequence.
                                System.IO.File.Delete(NewFil)
                                app.ActiveDocument.SendCommand("-DGNEXPORT" & vbCr & NewVer & vbCr & vbCr & vbCr & vbCr & vbCr)

                            Case "DWG"
                                ' Each version keyword maps to a fixed numeric format code for
                                ' SaveAs. A NewVer value not listed here matches no Case, and the
                                ' document is closed below without any output.
                                Select Case NewVer
                                    Case "R14"
                                        app.ActiveDocument.SaveAs(NewFil, 8)
                                    Case "2000"
                                        app.ActiveDocument.SaveAs(NewFil, 12)
                                    Case "2004"
                                        app.ActiveDocument.SaveAs(NewFil, 24)
                                    Case "2007"
                                        app.ActiveDocument.SaveAs(NewFil, 36)
                                    Case "2010"
                                        app.ActiveDocument.SaveAs(NewFil, 48)
                                    Case "2013"
                                        app.ActiveDocument.SaveAs(NewFil, 60)
                                    Case "2018"
                                        app.ActiveDocument.SaveAs(NewFil, 64)
                                End Select

                            Case "DXF"
                                ' Same keyword-to-code mapping as the DWG branch, using the DXF
                                ' format codes.
                                Select Case NewVer
                                    Case "R12"
                                        app.ActiveDocument.SaveAs(NewFil, 1)
                                    Case "R13"
                                        app.ActiveDocument.SaveAs(NewFil, 5)
                                    Case "R14"
                                        app.ActiveDocument.SaveAs(NewFil, 9)
                                    Case "2000"
                                        app.ActiveDocument.SaveAs(NewFil, 13)
                                    Case "2004"
                                        app.ActiveDocument.SaveAs(NewFil, 25)
                                    Case "2007"
                                        app.ActiveDocument.SaveAs(NewFil, 37)
                                    Case "2010"
                                        app.ActiveDocument.SaveAs(NewFil, 49)
                                    Case "2013"
                                        app.ActiveDocument.SaveAs(NewFil, 61)
                                    Case "2018"
                                        app.ActiveDocument.SaveAs(NewFil, 65)
                                End Select

                            Case "EPS"
                                Dim NewSetNam2 As String = DateTimeKey(Nothing)
                                Dim SSet2 As Object = app.ActiveDocument.SelectionSets.Add(NewSetNam2)
                                Dim EpsNam As String = Mid(NewFil, 1, Len(NewFil) - 4)
                                app.ActiveDocument.Export(EpsNam, "EPS", SSet2)
                                app.ActiveDocument.SelectionSets.Item(NewSetNam2).Delete()

                            Case "WMF"
                                Dim NewSetNam2 As String = DateTimeKey(Nothing)
                                Dim SSet2 As Object = app.ActiveDocument.SelectionSets.Add(NewSetNam2)
                                SSet2.Select(5) 'acSelectionSetAll
                                ' Same extension stripping as the BMP branch: C:\P\A1.wmf becomes
                                ' C:\P\A1.
                                Dim WmfNam As String = Mid(NewFil, 1, Len(NewFil) - 4)
                                app.ActiveDocument.Export(WmfNam, "WMF", SSet2)

                        End Select

                        ' Close(False) discards changes to the opened or imported document. The
                        ' converted output was already written by SaveAs, Export or the DGN
                        ' command.
                        app.ActiveDocument.Close(False)
                        DoEvents()

                    End If

                    ProgressBump(ActEdt)

                Next

                ' Only the module's reference to the automation object is dropped; the host keeps
                ' running.
                app = Nothing

                ProgressStop(ActEdt)

            End If

        End If

    End Sub

#End Region

#Region "Recover"

    ''' <summary>
    ''' Turns a .bak or .sv$ file into a .dwg by renaming it in place and then opens it. If a .dwg
    ''' with the same base name already exists, ".dwg" is appended to the full backup name instead.
    ''' Example: A1.bak with A1.dwg present becomes A1.bak.dwg, otherwise A1.dwg. The backup file
    ''' itself is renamed, so no copy is kept under its old name.
    ''' </summary>
    Sub OpenBackup()

        Dim FilDlg As New System.Windows.Forms.OpenFileDialog
        FilDlg.Filter = "All Supported Formats|*.bak;*.sv$|CAD Drawing Backup Files (*.bak)|*.bak|CAD Auto Save Files (*.sv$)|*.sv$"
        FilDlg.Title = "Select Drawing Backup File"

        If FilDlg.ShowDialog() = DialogResult.OK Then

            Dim BakNam As String = FilDlg.FileName
            If IsValid(BakNam) Then

                Dim DwgNam As String = ""
                Dim CurNam As String = BakNam
                ' Left drops the last three characters, which works for both .bak and .sv$.
                ' Example: C:\P\A1.sv$ gives C:\P\A1.dwg.
                Dim DefNam As String = Left(CurNam, Len(CurNam) - 3) & "dwg"
                DwgNam = IIf(File.Exists(DefNam), CurNam & ".dwg", DefNam)

                ' This guards the fallback name too. If A1.bak.dwg also exists, nothing is renamed
                ' and the message is shown.
                If Not File.Exists(DwgNam) Then
                    ' RenameFile takes only the new file name, so the file stays in its own
                    ' folder.
                    My.Computer.FileSystem.RenameFile(CurNam, System.IO.Path.GetFileName(DwgNam))
                    If Not SupExtEditor.DwgOpen(ActEdt, DwgNam, True) Then MsgBox("Drawing Failed to Open!", _
                                                          MsgBoxStyle.Exclamation, "ZalvaVio Open Backup")
                Else
                    MsgBox("File: " & DwgNam & " already exists, couldn't rename")
                End If

            End If


        End If

    End Sub

    ''' <summary>
    ''' Opens, or switches to, the neighbouring .dwg in the current drawing's folder, sorted by
    ''' name. Advance = 1 moves forward; any other value moves back. Both directions wrap around.
    ''' Example: files A, B, C with C current and Advance 1 gives A; with A current and Advance 0 it
    ''' gives C.
    ''' </summary>
    Sub OpenMove(ByVal Advance As Integer)
        Dim DwgNam As String = ""

        If IsValid(FullName(ActEdt)) Then

            If Titled(ActEdt) Then

                Dim DwgFils() As String = System.IO.Directory.GetFiles(Prefix(ActEdt), "*.dwg", _
                                              IO.SearchOption.TopDirectoryOnly)

                If DwgFils.Length > 0 Then
                    Dim Indx As Integer = -1
                    ' Array.Sort uses the default culture-sensitive string comparison, so the
                    ' order follows that comparison rather than raw character codes.
                    Array.Sort(DwgFils)
                    ' IndexOf needs an exact match. If the current name is not found, Indx is -1:
                    ' forward then gives DwgFils(0), because -1 is less than Length - 1, and
                    ' backward gives the last file, because -1 is not above 0.
                    Indx = Array.IndexOf(DwgFils, FullName(ActEdt))

                    If Advance = 1 Then
                        If Indx < DwgFils.Length - 1 Then
                            DwgNam = DwgFils(Indx + 1)
                        Else
                            DwgNam = DwgFils(0)
                        End If
                    Else
                        If Indx > 0 Then
                            DwgNam = DwgFils(Indx - 1)
                        Else
                            DwgNam = DwgFils(DwgFils.Length - 1)
                        End If
                    End If

                    If IsValid(DwgNam) Then
                        ' An already-open drawing is activated rather than opened a second time.
                        ' The check is an exact string match against the names from Documents.
                        If Documents(ActEdt).Contains(DwgNam) Then
                            Activate(ActEdt, DwgNam)
                        Else
                            SupExtEditor.DwgOpen(ActEdt, DwgNam, True)
                        End If
                    End If

                End If
            Else
                EchoString(ActEdt, "DS> Current File is Untitled !!!", True)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Brings the geometry of a chosen DWG into the current space. The file is read into a side
    ''' database and inserted as a block definition named after the file. A reference is placed at
    ''' the origin with scale 1 and rotation 0, exploded into its owner space, and then erased. Any
    ''' exception is echoed, and the transaction is disposed without Commit, so its changes are
    ''' rolled back.
    ''' </summary>
    Sub Recover()

        Dim FilDlg As New System.Windows.Forms.OpenFileDialog
        FilDlg.Filter = "CAD Drawing File (*.dwg)|*.dwg"
        FilDlg.Title = "Select Drawing File"

        If FilDlg.ShowDialog() = DialogResult.OK Then

            Dim DwgNam As String = FilDlg.FileName

            Dim HstDbs As Database = HostApplicationServices.WorkingDatabase
            Using HstTrn As Transaction = HstDbs.TransactionManager.StartTransaction
                Try
                    ' The first False creates the side database without default drawing contents,
                    ' so it holds only what ReadDwgFile loads.
                    Using SrcDb As New Database(False, False)
                        SrcDb.ReadDwgFile(DwgNam, System.IO.FileShare.Read, False, Nothing)
                        ' Insert creates a block definition named with the file's name from the read
                        ' database. Only the reference is erased further down; the definition
                        ' stays in the drawing.
                        Dim ObjId As ObjectId = HstDbs.Insert(IO.Path.GetFileName(DwgNam), SrcDb, False)
                        Dim Btr As BlockTableRecord = DirectCast _
                            (HstTrn.GetObject(HstDbs.CurrentSpaceId, OpenMode.ForWrite, True), BlockTableRecord)
                        Dim BlkRef As New BlockReference(New Point3d(0, 0, 0), ObjId)
                        BlkRef.ScaleFactors = New Scale3d(1, 1, 1)
                        BlkRef.Rotation = 0
                        Btr.AppendEntity(BlkRef)
                        HstTrn.AddNewlyCreatedDBObject(BlkRef, True)
                        ' ExplodeToOwnerSpace adds the exploded entities to the space that owns
                        ' the reference. That is why the reference is appended and registered with
                        ' the transaction before this call.
                        BlkRef.ExplodeToOwnerSpace()
                        BlkRef.Erase()
                        HstTrn.Commit()
                    End Using
                Catch ex As System.Exception
                    EchoString(ActEdt, ex.ToString, True)
                End Try
            End Using

        End If

    End Sub

#End Region

#Region "Properties Full"

    ''' <summary>
    ''' Interactive loop for the active drawing's summary properties. Edits go into a builder copy
    ''' and are written back once at the end, and only if Updated is set. The chosen main option is
    ''' stored in the registry and becomes the next default. Cancel at either menu clears Updated
    ''' and ends the command, discarding every edit made in this run.
    ''' </summary>
    Sub PropsCommand()

        SetCommandHelp(ActEdt, "")

        Dim Updated As Boolean = False
        Dim Tmp As String = "DwgPrpCmd"
        Dim ExitFlag As Boolean = False

        Using CurTrn As Transaction = ActDbs.TransactionManager.StartTransaction

            Dim CurDbs As Database = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database
            Dim SumInfo As New DatabaseSummaryInfoBuilder(CurDbs.SummaryInfo)
            ' This is the builder's own custom-property dictionary. Changes to it reach the
            ' drawing only through ToDatabaseSummaryInfo at the end.
            Dim CuxDico As System.Collections.IDictionary = SumInfo.CustomPropertyTable

            While Not ExitFlag

                Dim PriOpt As New PromptKeywordOptions(vbCrLf & "DS> Option:")
                PriOpt.Keywords.Add("Title")
                PriOpt.Keywords.Add("Subject")
                PriOpt.Keywords.Add("Author")
                PriOpt.Keywords.Add("Keywords")
                PriOpt.Keywords.Add("Comments")
                PriOpt.Keywords.Add("Lastsavedby")
                PriOpt.Keywords.Add("Revision")
                PriOpt.Keywords.Add("Hyperlink")
                PriOpt.Keywords.Add("cUstom")
                PriOpt.Keywords.Add("eXit")
                PriOpt.Keywords.Default = RegGetValue("ZalvaVio", Tmp, "PriOpt", "Title")
                Dim PriRes As PromptResult = ActEdt.GetKeywords(PriOpt)

                If PriRes.Status = PromptStatus.OK Then

                    ' The option is stored before its sub-prompt runs, so it becomes the next
                    ' default even if that sub-prompt is cancelled.
                    RegPutValue("ZalvaVio", Tmp, "PriOpt", PriRes.StringResult)

                    Select Case PriRes.StringResult
                        Case "Title"
                            Dim TtlOpt As New PromptStringOptions(vbCrLf & "DS> Title: ")
                            TtlOpt.DefaultValue = SumInfo.Title
                            Dim TtlRes As PromptResult = ActEdt.GetString(TtlOpt)
                            If TtlRes.Status = PromptStatus.OK Then
                                SumInfo.Title = TtlRes.StringResult
                                Updated = True
                            End If
                        Case "Subject"
                            Dim SubjOpt As New PromptStringOptions(vbCrLf & "DS> Subject: ")
                            SubjOpt.DefaultValue = SumInfo.Subject
                            Dim SubjRes As PromptResult = ActEdt.GetString(SubjOpt)
                            If SubjRes.Status = PromptStatus.OK Then
                                SumInfo.Subject = SubjRes.StringResult
                                Updated = True
                            End If
                        Case "Author"
                            Dim AuthOpt As New PromptStringOptions(vbCrLf & "DS> Author: ")
                            AuthOpt.DefaultValue = SumInfo.Author
                            Dim AuthRes As PromptResult = ActEdt.GetString(AuthOpt)
                            If AuthRes.Status = PromptStatus.OK Then
                                SumInfo.Author = AuthRes.StringResult
                                Updated = True
                            End If
                        Case "Keywords"
                            Dim KeyOpt As New PromptStringOptions(vbCrLf & "DS> Keywords: ")
                            KeyOpt.DefaultValue = SumInfo.Keywords
                            Dim KeyRes As PromptResult = ActEdt.GetString(KeyOpt)
                            If KeyRes.Status = PromptStatus.OK Then
                                SumInfo.Keywords = KeyRes.StringResult
                                Updated = True
                            End If
                        Case "Comments"
                            Dim CommOpt As New PromptStringOptions(vbCrLf & "DS> Comments: ")
                            CommOpt.DefaultValue = SumInfo.Comments
                            Dim CommRes As PromptResult = ActEdt.GetString(CommOpt)
                            If CommRes.Status = PromptStatus.OK Then
                                SumInfo.Comments = CommRes.StringResult
                                Updated = True
                            End If
                        Case "Lastsavedby"
                            Dim SavByOpt As New PromptStringOptions(vbCrLf & "DS> LastSavedBy: ")
                            SavByOpt.DefaultValue = SumInfo.LastSavedBy
                            Dim SavByRes As PromptResult = ActEdt.GetString(SavByOpt)
                            If SavByRes.Status = PromptStatus.OK Then
                                SumInfo.LastSavedBy = SavByRes.StringResult
                                Updated = True
                            End If
                        Case "Revision"
                            Dim RevOpt As New PromptStringOptions(vbCrLf & "DS> Revision: ")
                            RevOpt.DefaultValue = SumInfo.RevisionNumber
                            Dim RevRes As PromptResult = ActEdt.GetString(RevOpt)
                            If RevRes.Status = PromptStatus.OK Then
                                SumInfo.RevisionNumber = RevRes.StringResult
                                Updated = True
                            End If
                        Case "Hyperlink"
                            Dim HypOpt As New PromptStringOptions(vbCrLf & "DS> HyperLinkBase: ")
                            HypOpt.DefaultValue = SumInfo.HyperlinkBase
                            Dim HypRes As PromptResult = ActEdt.GetString(HypOpt)
                            If HypRes.Status = PromptStatus.OK Then
                                SumInfo.HyperlinkBase = HypRes.StringResult
                                Updated = True
                            End If
                        ' Custom-property submenu. Each round lists every key and value, then
                        ' offers the operations. Enter (status None) returns to the main menu with
                        ' edits kept, while Cancel ends the whole command without writing.
                        Case "cUstom"
                            Dim xExit As Boolean = False
                            While Not xExit

                                Dim CusOpt As PromptKeywordOptions
                                Dim CusRes As PromptResult
                                Dim CusInf As IDictionaryEnumerator = CuxDico.GetEnumerator
                                While CusInf.MoveNext
                                    Dim Entry As DictionaryEntry = DirectCast(CusInf.Current, DictionaryEntry)
                                    ActEdt.WriteMessage(Environment.NewLine & Entry.Key & " : " & Entry.Value)
                                End While
                                CusOpt = New PromptKeywordOptions(vbCrLf & "DS> Option:")
                                CusOpt.Keywords.Add("Add")
                                CusOpt.Keywords.Add("Delete")
                                CusOpt.Keywords.Add("Edit")
                                CusOpt.Keywords.Add("Purge")
                                CusOpt.Keywords.Add("Reverse")
                                CusOpt.Keywords.Add("Sort")
                                CusOpt.Keywords.Add("eXit")
                                CusOpt.Keywords.Default = "eXit"
                                CusOpt.AllowNone = True
                                CusRes = ActEdt.GetKeywords(CusOpt)

                                If CusRes.Status = PromptStatus.OK Then

                                    Select Case CusRes.StringResult
                                        Case "Add"
                                            Dim NamRes As PromptResult = ActEdt.GetString(vbCrLf & "DS> Key Name: ")
                                            If NamRes.Status <> PromptStatus.OK Then Exit Select
                                            Dim ValRes As PromptResult = ActEdt.GetString(vbCrLf & "DS> Key Value: ")
                                            If ValRes.Status <> PromptStatus.OK Then Exit Select
                                            ' If the key already exists, its value is replaced, so
                                            ' Add also serves as an overwrite.
                                            If Not CuxDico.Contains(NamRes.StringResult) Then
                                                CuxDico.Add(NamRes.StringResult, ValRes.StringResult)
                                            Else
                                                CuxDico(NamRes.StringResult) = ValRes.StringResult
                                            End If
                                            Updated = True
                                        Case "Delete"
                                            Dim NamRes As PromptResult = ActEdt.GetString(vbCrLf & "DS> Key Name: ")
                                            If NamRes.Status <> PromptStatus.OK Then Exit Select
                                            If CuxDico.Contains(NamRes.StringResult) Then
                                                ' An unknown key is ignored and does not set
                                                ' Updated.
                                                CuxDico.Remove(NamRes.StringResult)
                                                Updated = True
                                            End If
                                        Case "Edit"
                                            Dim NamRes As PromptResult = ActEdt.GetString(vbCrLf & "DS> Key Name: ")
                                            If NamRes.Status = PromptStatus.OK AndAlso CuxDico.Contains(NamRes.StringResult) Then
                                                ' InputBox is prefilled with the current value. The
                                                ' new value is applied only if IsValid accepts it.
                                                Dim NewVal As String = InputBox(NamRes.StringResult, "Edit Custom Key", _
                                                                       CStr(CuxDico(NamRes.StringResult)))
                                                If IsValid(NewVal) Then
                                                    CuxDico(NamRes.StringResult) = NewVal
                                                    Updated = True
                                                End If
                                            End If
                                            Updated = True
                                        Case "Purge"
                                            ' Removes every custom property in one step.
                                            CuxDico.Clear()
                                            Updated = True
                                        Case "eXit"
                                            xExit = True
                                        ' Handles Reverse and Sort. The pairs are copied out into
                                        ' a dictionary and a key list, the list is reordered, and
                                        ' the table is cleared and refilled in that order.
                                        ' Example: keys B, A, C become A, B, C for Sort and C, A,
                                        ' B for Reverse.
                                        Case Else
                                            Dim sortlist As New List(Of String)
                                            Dim dictlist As New Dictionary(Of String, String)
                                            For Each key As String In CuxDico.Keys
                                                ' CStr is needed because the table is a non-generic
                                                ' IDictionary that holds its values as Object.
                                                dictlist.Add(key, CStr(CuxDico(key)))
                                                sortlist.Add(key)
                                            Next
                                            If CusRes.StringResult = "Reverse" Then
                                                sortlist.Reverse()
                                            ElseIf CusRes.StringResult = "Sort" Then
                                                sortlist.Sort()
                                            End If
                                            CuxDico.Clear()
                                            For Each str As String In sortlist
                                                CuxDico.Add(str, dictlist(str))
                                            Next
                                            Updated = True
                                    End Select

                                ElseIf CusRes.Status = PromptStatus.Cancel Then
                                    Updated = False
                                    ExitFlag = True
                                    xExit = True
                                ElseIf CusRes.Status = PromptStatus.None Then
                                    xExit = True
                                End If 'CusRes

                            End While
                        Case "eXit"
                            ExitFlag = True
                    End Select

                ElseIf PriRes.Status = PromptStatus.Cancel Then
                    Updated = False
                    ExitFlag = True
                End If

            End While 'not exit

            ' The properties are written in one assignment here. When Updated is False the
            ' drawing's summary info is left as it was, and the commit has nothing of this
            ' command's to save.
            If Updated Then CurDbs.SummaryInfo = SumInfo.ToDatabaseSummaryInfo
            CurTrn.Commit()

        End Using

    End Sub

#End Region

#Region "Properties Quick"

    ''' <summary>
    ''' Copies the summary properties to the clipboard as text lines. A header "ClipVers¦DwgProps1"
    ''' comes first, then one "Name¦Value" line per standard field, then one "Custom¦key|value" line
    ''' per custom property. Custom lines use a plain bar between key and value.
    ''' </summary>
    Sub PropsCopy()

        Dim CurDbs As Database = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database
        Dim SumInfo As New DatabaseSummaryInfoBuilder(CurDbs.SummaryInfo)

        Dim sb As New StringBuilder
        sb.AppendLine("ClipVers¦DwgProps1")
        sb.AppendLine("Title¦" & SumInfo.Title)
        sb.AppendLine("Subject¦" & SumInfo.Subject)
        sb.AppendLine("Author¦" & SumInfo.Author)
        sb.AppendLine("Keywords¦" & SumInfo.Keywords)
        sb.AppendLine("Comments¦" & SumInfo.Comments)
        sb.AppendLine("LastSavedBy¦" & SumInfo.LastSavedBy)
        sb.AppendLine("RevisionNumber¦" & SumInfo.RevisionNumber)
        sb.AppendLine("HyperlinkBase¦" & SumInfo.HyperlinkBase)

        Dim CusInf As IDictionaryEnumerator = SumInfo.CustomPropertyTable.GetEnumerator
        While CusInf.MoveNext
            Dim Entry As DictionaryEntry = DirectCast(CusInf.Current, DictionaryEntry)
            sb.AppendLine("Custom¦" & Entry.Key & "|" & Entry.Value)
        End While

        Dim Tmp As String = sb.ToString
        ' This drops the final line break that AppendLine added (Environment.NewLine).
        Tmp = Tmp.Substring(0, Tmp.Length - Environment.NewLine.Length)
        ' Clipboard.SetText rejects an empty string. Tmp always holds at least the header line, so
        ' it is never empty.
        Clipboard.SetText(Tmp)
        EchoString(ActEdt, "DS> Drawing Properties Copied to Clipboard!", True)

    End Sub

    ''' <summary>
    ''' Writes the active drawing's summary properties into another DWG on disk and leaves that
    ''' file's geometry as it is. The file is read into a side database, given the current summary
    ''' info, backed up through BackupFile, and saved back to the same path. The elapsed time is
    ''' echoed at the end.
    ''' </summary>
    Sub PropsExport()

        SetCommandHelp(ActEdt, "")
        EchoString(ActEdt, "DS> Selected drawing retains all geometry previously contained,", True)
        EchoString(ActEdt, "DS> and is not being replaced with the current drawing !!!", True)
        EchoString(ActEdt, "DS> Only the current drawing properties are added to the file.", True)
        ShowTextScreen(ActEdt)

        Using SvDlg As New Windows.Forms.SaveFileDialog

            Dim filename As String = ""
            Dim Response As DialogResult

            SvDlg.Filter = "Drawing Files (*.dwg)|*.dwg"
            SvDlg.Title = "Select Drawing File"

            Response = SvDlg.ShowDialog
            If Response = Windows.Forms.DialogResult.OK Then

                filename = SvDlg.FileName
                Dim CurDat As Date = Now
                EchoString(ActEdt, "DS> Exporting Drawing Properties ... ", False)
                DoEvents()

                Using CurTrn As Transaction = ActDbs.TransactionManager.StartTransaction
                    'Create a new DatabaseSummaryInfoBuilder object from the current
                    'database
                    Dim CurInfo As New DatabaseSummaryInfoBuilder(ActDbs.SummaryInfo)
                    'Read the selected drawing and Write back the SummaryInfo
                    Using Dbs As New Database(False, True)
                        'Read the dwg file
                        Dbs.ReadDwgFile(filename, IO.FileShare.ReadWrite, False, Nothing)
                        'Start a transaction
                        Using DbsTrn As Transaction = Dbs.TransactionManager.StartTransaction
                            'Set the SummaryInfo from the current database to be inserting 
                            'to the read drawing
                            Dbs.SummaryInfo = CurInfo.ToDatabaseSummaryInfo
                            'Commit the changes
                            DbsTrn.Commit()
                            'Backup the destination drawing
                            BackupFile(filename, True)
                            'Write back the drawing database
                            Dbs.RetainOriginalThumbnailBitmap = True
                            ' DwgVersion.Current saves the target in the current format, whatever
                            ' format it was read from.
                            Dbs.SaveAs(filename, DwgVersion.Current)
                        End Using
                    End Using
                    CurTrn.Commit()

                End Using 'Trn

                ' The custom format keeps four decimals and adds the literal text. Example:
                ' 1.23456 seconds is shown as "1.2346 Seconds".
                EchoString(ActEdt, "DS> Exporting Drawing Properties ... " & _
                  Now.Subtract(CurDat).TotalSeconds.ToString("0.0000 Seconds"), True)

                DoEvents()

            End If 'windows.forms response

        End Using 'SvDlg

    End Sub

    ''' <summary>
    ''' The reverse of PropsExport. It reads the chosen DWG into a side database and assigns its
    ''' summary info to the active drawing. The chosen file is only read and is never saved.
    ''' </summary>
    Sub PropsImport()

        SetCommandHelp(ActEdt, "")

        Using OpnDlg As New Windows.Forms.OpenFileDialog

            Dim filename As String = ""
            Dim Response As DialogResult

            OpnDlg.Filter = "Drawing Files (*.dwg)|*.dwg"
            OpnDlg.Title = "Select Drawing File"

            Response = OpnDlg.ShowDialog
            If Response = Windows.Forms.DialogResult.OK Then

                filename = OpnDlg.FileName
                Dim CurDat As Date = Now
                EchoString(ActEdt, "DS> Importing Drawing Properties ... ", False)
                DoEvents()

                Using CurTrn As Transaction = ActDbs.TransactionManager.StartTransaction

                    Using Dbs As New Database(False, True)
                        'Read the Dwg file
                        Dbs.ReadDwgFile(filename, IO.FileShare.ReadWrite, False, Nothing)
                        'Start a new transaction
                        Using xTr As Transaction = Dbs.TransactionManager.StartTransaction
                            'Create a DatabaseSummaryInfoBuilder object from the read drawing
                            Dim Info As New DatabaseSummaryInfoBuilder(Dbs.SummaryInfo)
                            'Set the SummaryInfo from the read drawing as the SummaryInfo 
                            '   of current drawing
                            ActDbs.SummaryInfo = Info.ToDatabaseSummaryInfo
                            'Commit the changes
                            xTr.Commit()
                        End Using
                    End Using
                    CurTrn.Commit()

                End Using 'Trn

                ' Same timing format as the export: elapsed seconds with four decimals.
                EchoString(ActEdt, "DS> Importing Drawing Properties ... " & _
                  Now.Subtract(CurDat).TotalSeconds.ToString("0.0000 Seconds"), True)
                DoEvents()

            End If 'windows.forms response

        End Using 'OpnDlg

    End Sub

#End Region

#Region "Purge Locks"

    ''' <summary>
    ''' Sends drawing lock files in a chosen folder to the recycle bin, optionally including
    ''' subfolders. Cancel at either the folder dialog or the subfolder prompt does nothing.
    ''' </summary>
    Sub PurgeLocks()

        SetCommandHelp(ActEdt, "")
        EchoString(ActEdt, "DS> Do not select a network folder where other", True)
        EchoString(ActEdt, "DS> users may be editing drawings at this time!", True)

        Using FolDlg As New Windows.Forms.FolderBrowserDialog

            FolDlg.Description = "Select Folder"
            FolDlg.ShowNewFolderButton = False
            ' The dialog starts at the folder returned by DwgPath for the active editor.
            FolDlg.SelectedPath = DwgPath(ActEdt)

            If FolDlg.ShowDialog = Windows.Forms.DialogResult.OK Then

                Dim PmtOpt As New PromptKeywordOptions(vbCrLf & "DS> Include Subfolders:")
                PmtOpt.Keywords.Add("Yes")
                PmtOpt.Keywords.Add("No")
                PmtOpt.Keywords.Default = "No"
                Dim PmtRes As PromptResult = ActEdt.GetKeywords(PmtOpt)

                If PmtRes.Status = PromptStatus.OK Then

                    ' IIf returns Object, so the chosen SearchOption is converted on assignment.
                    ' The default answer No searches only the top folder.
                    Dim SubDirs As IO.SearchOption = IIf(PmtRes.StringResult = "Yes", _
                        IO.SearchOption.AllDirectories, IO.SearchOption.TopDirectoryOnly)

                    EchoString(ActEdt, "DS> Searching Designated Folders ... ", False)
                    DoEvents()

                    ' In Directory.GetFiles a "?" matches zero or one character, so both "A1.dwl"
                    ' and "A1.dwl2" are found.
                    Dim FilLst() As String = IO.Directory.GetFiles(FolDlg.SelectedPath, "*.dwl?", SubDirs)

                    EchoString(ActEdt, "DS> Searching Designated Folders ... Done.", True)
                    DoEvents()

                    For Each FilNam As String In FilLst

                        ' A listed file may be gone by the time the loop reaches it, so existence
                        ' is checked again before deleting.
                        If System.IO.File.Exists(FilNam) Then
                            Try
                                ' Sending to the recycle bin lets a deleted lock file be restored.
                                ' Failures, including a cancelled error dialog, are caught and
                                ' echoed so the loop continues with the next file.
                                FileIO.FileSystem.DeleteFile(FilNam, FileIO.UIOption.OnlyErrorDialogs, _
                                FileIO.RecycleOption.SendToRecycleBin)
                                EchoString(ActEdt, "DS> Lock File [" & FilNam & "] Deleted.", True)
                            Catch ex As System.Exception
                                EchoString(ActEdt, "DS> Could not delete lock file [" & FilNam & "]", True)
                            End Try
                        End If

                    Next

                End If

            End If

        End Using

    End Sub

#End Region

End Module
