Imports System.IO
Imports System.Runtime.InteropServices
Imports Autodesk.AutoCAD.ApplicationServices.Application
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.DatabaseServices.TransactionManager
Imports Autodesk.AutoCAD.EditorInput
Imports System.Collections.Generic
Imports System.Windows.Forms
Imports Autodesk.AutoCAD.Geometry
Imports DotNetSupp

Public Module DwgCmdUtils
    
  ''' <summary>
  ''' An empty string means the registry has not been read yet. Once loaded it is reused for the
  ''' session, and only BackupFol changes it, updating the registry at the same time.
  ''' </summary>
  Dim BakFol As String = "" 'used to store state in backupcur and backupall (once designated, what used until changed)
  
  Public Sub BackupCur() 'copy the current drawing to a designated folder
    
    If BakFol.Length = 0 Then 'if the backup folder has not been discovered, find it
      BakFol = GenRegistry.RegGetValue("ZalvaVio", "AppGenSet", "BakFol", "") 'get from registry
    End If
    
    If GenStrings.IsValid(BakFol) Then 'backup directory has been designated
      
      If Directory.Exists(BakFol) Then 'Backup Directory Exists
        
        EchoString(ActEdt, "DS> Backing up current drawing to [" & BakFol & "]", True)
        Dim NewPat As String 'this will store the full path to the backup file, once determined
        Dim CurDwg As String = FullName(ActEdt) 'current file
        ' The backup folder is flat and keyed by file name only. A later backup of any drawing
        ' with the same name replaces the earlier one.
        NewPat = BakFol & "\" & Path.GetFileName(CurDwg) 'nameing logical
        ' File.Copy without overwrite throws if the target exists. File.Delete does nothing when
        ' the file is missing, so the pair always replaces the old backup.
        File.Delete(NewPat)
        ' This copies the file on disk, so edits not yet saved in the open drawing are not in the
        ' backup.
        File.Copy(CurDwg, NewPat)
        
      Else 'Backup Directory Not Found
        MsgBox("Backup Folder Not Found", MsgBoxStyle.Exclamation, "ZalvaVio Drawing Backup")
      End If
      
    Else 'backup directory undesignated
      MsgBox("Backup Folder Undesignated", MsgBoxStyle.Exclamation, "ZalvaVio Drawing Backup")
    End If
    
  End Sub
  
  Public Sub BackupAll() 'copy all open drawing to a designated folder
    
    If BakFol.Length = 0 Then 'if the backup folder has not been discovered, find it
      BakFol = GenRegistry.RegGetValue("ZalvaVio", "AppGenSet", "BakFol", "") 'get from registry
    End If
    
    If GenStrings.IsValid(BakFol) Then 'backup directory has been designated
      
      If Directory.Exists(BakFol) Then 'Backup Directory Exists
        
        Dim NewPat As String = "" 'this will store the full path to the backup file, once determined
        Dim DwgLst As List(Of String) = Documents(ActEdt)
        
        EchoString(ActEdt, "DS> Backing up all open drawings to [" & BakFol & "]", True)
        ' One progress step is counted per open document.
        ProgressInit(ActEdt, "Backing Up", DwgLst.Count)
        
        For Each Dwg As String In DwgLst
          
          ' Two open drawings with the same name from different folders share one backup path; the
          ' one later in DwgLst is what remains.
          NewPat = BakFol & "\" & Path.GetFileName(Dwg) 'nameing logical
          File.Delete(NewPat)
          File.Copy(Dwg, NewPat)
          
          ProgressBump(ActEdt)
        Next
        ProgressStop(ActEdt)
        
      Else 'Backup Directory Not Found
        MsgBox("Backup Folder Not Found", MsgBoxStyle.Exclamation, "ZalvaVio Drawing Backup")
      End If
      
    Else 'backup directory undesignated
      MsgBox("Backup Folder Undesignated", MsgBoxStyle.Exclamation, "ZalvaVio Drawing Backup")
    End If
    
  End Sub
  
  Public Sub BackupFol() 'designate the backup folder to be used for backup operations
    
    Dim Foldlg As New FolderBrowserDialog
    Dim FolRes As DialogResult
    
    Foldlg.Description = "Designate Backup Folder"
    Foldlg.ShowNewFolderButton = True
    If GenStrings.IsValid(BakFol) Then
      Foldlg.SelectedPath = BakFol 'start at current designation, if one exists
    End If
    
    FolRes = Foldlg.ShowDialog
    If FolRes = System.Windows.Forms.DialogResult.OK Then
      ' Both the module cache and the registry are updated together, so both backup commands use
      ' the new folder immediately and in later sessions.
      BakFol = Foldlg.SelectedPath
      GenRegistry.RegPutValue("ZalvaVio", "AppGenSet", "BakFol", BakFol) 'record it in the registry for retreival later
    End If
    
  End Sub
  
  Public Sub CollectionAttach() '*** Attach all the drawings listed in the file collection *** 
    
    Dim OpnFilDlg As New OpenFileDialog 'open dialog to allow selection of file
    OpnFilDlg.Filter = "Drawing File Collections (*.dfc)|*.dfc" 'custom file type
    OpnFilDlg.Title = "Xref Attach Collection"
    If OpnFilDlg.ShowDialog = System.Windows.Forms.DialogResult.OK Then 'if a file is selected, open it and parse its lines
      
      Dim FilNam As String = OpnFilDlg.FileName 'dialog selection of name of file to save
      
      If File.Exists(FilNam) Then
        ' Reading and writing both use Encoding.Default, so the "¦" separator survives only when
        ' the same code page is used on both sides.
        Using rdr As StreamReader = New StreamReader(FilNam, System.Text.Encoding.Default)
          
          ' The two header lines are read only to skip them; their content is not checked.
          Dim ProHdr As String = rdr.ReadLine 'proto header
          Dim ProRev As String = rdr.ReadLine 'proto revision header
          
          Do While rdr.Peek >= 0
            
            Dim ThsLin As String = rdr.ReadLine 'read the next line in the file
            ' Only the first "¦" field, the path, is used. A blank line yields an empty path,
            ' which is still passed to Attach.
            Dim PrtLst() As String = ThsLin.Split("¦"c) 'take the filename and attach it
            If Attach(ActEdt, PrtLst(0)) Then
              EchoString(ActEdt, "DS> Attachment of [" & PrtLst(0) & "] Succeeded.", True)
            Else
              EchoString(ActEdt, "DS> Attachment of [" & PrtLst(0) & "] Failed !!!", True)
            End If
            
          Loop
          
          rdr.Close()
          
        End Using
      End If
    End If
    
  End Sub
  
  Public Sub CollectionLoad() 'open all the drawings in the file collection
    Dim OpnFilDlg As New OpenFileDialog
    OpnFilDlg.Filter = "Drawing File Collections (*.dfc)|*.dfc"
    OpnFilDlg.Title = "Load Collection File"
    If OpnFilDlg.ShowDialog = System.Windows.Forms.DialogResult.OK Then
      LoadShared(OpnFilDlg.FileName)
    End If
  End Sub
  
  
  Public Sub CollectionSave() 'open all open drawings and save them as a file collection
    
    'see Catia - Openall, Savecol
    Dim SavFilDlg As New SaveFileDialog 'gets the name of the file with a dialog
    SavFilDlg.Filter = "Drawing File Collections (*.dfc)|*.dfc" 'file must be this type
    SavFilDlg.Title = "Create Collection File"
    ' With no overwrite prompt, picking an existing collection file replaces it without asking.
    SavFilDlg.OverwritePrompt = False 'for non-permanent usage
    If SavFilDlg.ShowDialog = System.Windows.Forms.DialogResult.OK Then
      SaveShared(SavFilDlg.FileName)
    End If
    
  End Sub
  
  Public Sub CollectionQuickLoad() 'open the files stored in the default quick file (consistent name)
    ' LstSet is written by SaveShared for both CollectionSave and CollectionQuickSave. Quick load
    ' therefore reopens whichever set was saved last, not always the QuickSave file. An empty
    ' value loads nothing.
    LoadShared(GenRegistry.RegGetValue("ZalvaVio", "DwgColSet", "LstSet", ""))
  End Sub
  
  Public Sub CollectionQuickSave() ' save drawings to the default quick file (consistent name)
    ' StreamWriter throws if the Data folder under the application directory does not exist.
    SaveShared(My.Application.Info.DirectoryPath & "\Data" & "\" & "QuickSave" & ".dfc")
  End Sub
  
  Public Sub Convert() '*** Convert drawings to a different format ***
    
    Dim OpnFilDlg As New OpenFileDialog
    OpnFilDlg.Filter = "All Supported Formats|*.dwg;*.dxf;*.sld;*.stl;*.wmf|CAD Drawing Files (*.dwg)|*.dwg|Drawing Exchange Files (*.dxf)|*.dxf|Windows Metafiles (*.wmf)|*.wmf"
    OpnFilDlg.Title = "Select Files"
    OpnFilDlg.Multiselect = True 'allow selection of more than one file
    If OpnFilDlg.ShowDialog = System.Windows.Forms.DialogResult.OK Then
      
      Dim TypStr As String = PmtGetKeyWord("DS> Convert to ", "BMP DGN DWG DXF EPS WMF", "DWG", False) 'to what type, default)
      If GenStrings.IsValid(TypStr) Then
        
        Dim VerStr As String = ""
        Dim DwgVrLst As String = "R14 2000 2004 2007" 'AutoCAD versions that can be exported to DWG
        Dim DxfVrLst As String = "R12 2000 2004 2007" 'AutoCAD versions that can be exported to DXF
        
        ' The DWG and DXF version lists are extended only when VersionNum is at least 19, and
        ' again at 22.
        If VersionNum(ActEdt) >= 19 Then
          DwgVrLst &= " 2010 2013"
          DxfVrLst &= " 2010 2013"
        End If
        
        If VersionNum(ActEdt) >= 22 Then
          DwgVrLst &= " 2018"
          DxfVrLst &= " 2018"
        End If
        
        If TypStr = "DGN" Then
          VerStr = PmtGetKeyWord("DS> DGN Version ", "V7 V8", "", False)
        ElseIf TypStr = "DWG" Then
          VerStr = PmtGetKeyWord("DS> DWG Version ", DwgVrLst, "2007", False) 'R14 is not permitted except in AutoCAD Map
        ElseIf TypStr = "DXF" Then
          VerStr = PmtGetKeyWord("DS> DXF Version ", DxfVrLst, "2007", False) 'R12 is not permitted in AutoCAD Map
        End If
        
        
        ' The progress count is the number of selected files. Every file advances it, including
        ' skipped ones.
        ProgressInit(ActEdt, "Processing", OpnFilDlg.FileNames.Length)
        
        Dim AcaApp As Object = Marshal.GetActiveObject(ComAppString(ActEdt)) 'AutoCAD as COM object
        
        For Each FulPat As String In OpnFilDlg.FileNames 'loop through file path and names found from dialog
          
          'FulPat is the filename and path of the file we have just opened to work with
          Dim MyNewFil As String = Mid(FulPat, 1, Len(FulPat) - 3) & TypStr.ToLower() 'path and name of file to be made from FulPat, update path and name, substitute current extension
          Dim DoneFlg As Boolean = False 'file processed or some error encountered
          ' Only DWG, DXF and WMF are opened below. Any other extension, such as SLD or STL from
          ' the filter, leaves DoneFlg False and is skipped without a message but still counted in
          ' the progress.
          Dim FulExt As String = FulPat.Substring(FulPat.Length - 3).ToUpper
          
          'Open the drawing or metafile for processing
          Select Case FulExt
            Case "DWG" 'AutoCAD drawing
              
              ' A drawing whose DwgVersInt is above VersionNum is not opened. It is skipped
              ' silently like an unsupported extension.
              If DwgVersInt(FulPat) <= VersionNum(ActEdt) Then 'if the AutoCAD release where the drawing was saved is the same as AutoCAD release being used for processing
                
                
                'Open the drawing
                AcaApp.Documents.Open(FulPat) 'open the new drawing (now for processing)
                AcaApp.Documents(Path.GetFileName(FulPat)).Activate() 'activate this drawing
                DoneFlg = True 'drawing has been opened successfully
                
              End If
              
            Case "DXF" 'AutoCAD Drawing Exchange Format (Open Format)
              
              'Open the drawing
              AcaApp.Documents.Open(FulPat) 'open the new drawing (now for processing)
              AcaApp.Documents(Path.GetFileName(FulPat)).Activate() 'activate this drawing
              DoneFlg = True 'drawing has been opened successfully
              
            Case "WMF" 'Windows Metafile (clipboard format)
              
              'Open a new drawing
              AcaApp.Documents.Add() 'open a new drawing to paste the metafile into
              
              'Paste the metafile into the new drawing
              Dim CurPnt(2) As Double 'dummy point for import metafile command
              ' A new drawing holds the metafile, imported at the origin (CurPnt is all zeros)
              ' with scale 1.
              AcaApp.ActiveDocument.Import(FulPat, CurPnt, 1) 'paste the metafile contents into the drawing
              DoneFlg = True 'drawing has been opened successfully
          End Select
          'The drawing has been opened at this point (or not if an earlier error) and is set to be processed
          
          
          If DoneFlg Then 'if a drawing was loaded and ready for processing
            
            'Frame the drawing (same as zoom exents)
            If FulExt <> "DWG" Then 'do not zoom extents of true drawings
              ' Opening a DWG keeps its saved view, so only imported or DXF content is framed
              ' before export.
              AcaApp.ZoomExtents() 'frame all geometry 
              GenSystem.DoEvents()
            End If
            
            'Backup existing old drawings (if any - export all)
            'See only if drawings of the name form map exist, if so rename them at this point
            If File.Exists(MyNewFil) Then 'convert would replace an existing drawing
              ' The .bak sits beside the existing target, which shares the source's base name:
              ' C:\a\plan.dwg becomes C:\a\plan.bak. The old one is deleted first because File.Copy
              ' will not overwrite.
              Dim NewNam As String = Path.GetDirectoryName(FulPat) & "\" & Path.GetFileNameWithoutExtension(FulPat) & ".bak" 'new extension
              File.Delete(NewNam) 'if file already exists, delete it in prepartion for rename
              File.Copy(MyNewFil, NewNam) 'copy the existing drawing to new name
            End If
            
            'Export the drawing to new format and relocate copy to orignal drawing location
            Select Case TypStr
              Case "BMP" 'Bitmap format (raster)
                
                Dim BmpKey As String = GenDateTime.DateTimeKey()
                ' A time-based key gives each selection set a name not already in the document,
                ' since SelectionSets.Add fails on a duplicate name.
                Dim BmpSet As Object = AcaApp.ActiveDocument.SelectionSets.Add(BmpKey) 'selection set made
                
                BmpSet.Select(Autodesk.AutoCAD.Interop.Common.AcSelect.acSelectionSetAll) 'everything into selection set
                ' Removes four characters including the dot, so C:\a\plan.bmp becomes C:\a\plan.
                ' Export takes the base name and the format separately.
                Dim BmpNam As String = Mid(MyNewFil, 1, Len(MyNewFil) - 4) 'remove the existing extension
                AcaApp.ActiveDocument.Export(BmpNam, "BMP", BmpSet)
                AcaApp.ActiveDocument.SelectionSets.Item(BmpKey).Delete() 'remove the dummy object used for the export
                
              Case "DGN" 'Microstation format
                
                File.Delete(MyNewFil) 'delete any existing files of the desired name
                
                ' After the version, each carriage return accepts the command's default for one
                ' later prompt. The prompt count must match the command, or extra returns reach
                ' the command line.
                AcaApp.ActiveDocument.SendCommand("-DGNEXPORT" & vbCr & VerStr & vbCr & vbCr & vbCr & vbCr & vbCr)
                
              Case "DWG"  'AutoCAD drawing
                
                
                
                Select Case VerStr
                  Case "R14"
                    AcaApp.ActiveDocument.SaveAs(MyNewFil, 8) 'Autodesk.AutoCAD.Interop.Common.AcSaveAsType.acR14_dwg
                  Case "2000"
                    AcaApp.ActiveDocument.SaveAs(MyNewFil, 12) 'Autodesk.AutoCAD.Interop.Common.AcSaveAsType.acR2000_dwg
                  Case "2004"
                    AcaApp.ActiveDocument.SaveAs(MyNewFil, 24) 'Autodesk.AutoCAD.Interop.Common.AcSaveAsType.acR2004_dwg
                  Case "2007"
                    AcaApp.ActiveDocument.SaveAs(MyNewFil, 36) 'Autodesk.AutoCAD.Interop.Common.AcSaveAsType.acR2007_dwg
                    
                  Case "2010"
                    AcaApp.ActiveDocument.SaveAs(MyNewFil, 48) 'Autodesk.AutoCAD.Interop.Common.AcSaveAsType.acR2010_dwg
                    
                  Case "2013"
                    AcaApp.ActiveDocument.SaveAs(MyNewFil, 60) 'Autodesk.AutoCAD.Interop.Common.AcSaveAsType.acR2013_dwg
                    
                  Case "2018"
                    AcaApp.ActiveDocument.SaveAs(MyNewFil, 64) 'Autodesk.AutoCAD.Interop.Common.AcSaveAsType.acR2018_dwg
                    
                  ' A version outside this list saves nothing, and the drawing is then closed
                  ' without an export.
                  Case Else
                    
                End Select
                
              Case "DXF" 'AutoCAD drawing exchange
                
                Select Case VerStr
                  Case "R12"
                    AcaApp.ActiveDocument.SaveAs(MyNewFil, 1) 'Autodesk.AutoCAD.Interop.Common.AcSaveAsType.acR12_dxf
                  Case "R13"
                    AcaApp.ActiveDocument.SaveAs(MyNewFil, 5) 'Autodesk.AutoCAD.Interop.Common.AcSaveAsType.acR13_dxf
                  Case "R14"
                    AcaApp.ActiveDocument.SaveAs(MyNewFil, 9) 'Autodesk.AutoCAD.Interop.Common.AcSaveAsType.acR14_dxf
                  Case "2000"
                    AcaApp.ActiveDocument.SaveAs(MyNewFil, 13) 'Autodesk.AutoCAD.Interop.Common.AcSaveAsType.acR2000_dxf
                  Case "2004"
                    AcaApp.ActiveDocument.SaveAs(MyNewFil, 25) 'Autodesk.AutoCAD.Interop.Common.AcSaveAsType.acR2004_dxf
                  Case "2007"
                    AcaApp.ActiveDocument.SaveAs(MyNewFil, 37) 'Autodesk.AutoCAD.Interop.Common.AcSaveAsType.acR2007_dxf
                    
                  Case "2010"
                    AcaApp.ActiveDocument.SaveAs(MyNewFil, 49) 'Autodesk.AutoCAD.Interop.Common.AcSaveAsType.acR2010_dxf
                    
                  Case "2013"
                    AcaApp.ActiveDocument.SaveAs(MyNewFil, 61) 'Autodesk.AutoCAD.Interop.Common.AcSaveAsType.acR2013_dxf
                    
                  Case "2018"
                    AcaApp.ActiveDocument.SaveAs(MyNewFil, 65) 'Autodesk.AutoCAD.Interop.Common.AcSaveAsType.acR2018_dxf
                    
                  ' As with DWG, an unlisted version writes no DXF.
                  Case Else
                    
                End Select
                
                
              Case "EPS" 'Encapsulated postcript
                
                Dim EpsKey As String = GenDateTime.DateTimeKey()
                Dim EpsSet As Object = AcaApp.ActiveDocument.SelectionSets.Add(EpsKey) 'Add a dummy selection set
                Dim EpsNam As String = Mid(MyNewFil, 1, Len(MyNewFil) - 4) 'remove the existing extension
                
                AcaApp.ActiveDocument.Export(EpsNam, "EPS", EpsSet)
                AcaApp.ActiveDocument.SelectionSets.Item(EpsKey).Delete() 'remove the dummy object used for the export
                
              Case "WMF" 'Windows metafile (clipboard)
                
                Dim WmfKey As String = GenDateTime.DateTimeKey()
                Dim WmfSet As Object = AcaApp.ActiveDocument.SelectionSets.Add(WmfKey) 'add a selection set for the WMF export command 
                WmfSet.Select(Autodesk.AutoCAD.Interop.Common.AcSelect.acSelectionSetAll) 'set contains everything
                Dim WmfNam As String = Mid(MyNewFil, 1, Len(MyNewFil) - 4) 'remove the existing extension
                
                AcaApp.ActiveDocument.Export(WmfNam, "WMF", WmfSet)
                
            End Select
            'The drawing has been exported to the new format
            
            AcaApp.ActiveDocument.Close(False) 'close without saving
            ' DoEvents after the close, which discards all changes, lets the host finish before
            ' the next file opens.
            GenSystem.DoEvents()
            
          End If
          
          ProgressBump(ActEdt)
        Next
        ' This drops the COM reference once every file has been processed.
        AcaApp = Nothing
        
        ProgressStop(ActEdt)
        
      End If
      
    End If
    
  End Sub
  
  
  Public Sub OpenBackup() 'open a backup drawing
    
    Dim OpnFilDlg As New OpenFileDialog
    OpnFilDlg.Filter = "All Supported Formats|*.bak;*.sv$|CAD Drawing Backup Files (*.bak)|*.bak|CAD Auto Save Files (*.sv$)|*.sv$"
    OpnFilDlg.Title = "Select Drawing Backup File"
    If OpnFilDlg.ShowDialog = System.Windows.Forms.DialogResult.OK Then
      
      Dim InpFil As String = OpnFilDlg.FileName
      If GenStrings.IsValid(InpFil) Then
        
        Dim OldNam As String
        Dim NewNam As String
        Dim FulPat As String = ""
        
        OldNam = InpFil
        NewNam = Left(OldNam, Len(OldNam) - 3) & "dwg"
        ' A backup C:\a\plan.bak becomes C:\a\plan.dwg. If that already exists, it becomes
        ' C:\a\plan.bak.dwg. Left keeps the dot, so plan.sv$ also becomes plan.dwg.
        FulPat = IIf(File.Exists(NewNam), OldNam & ".dwg", NewNam) 'handle a potential name conflict
        
        If Not File.Exists(FulPat) Then 'file does not yet exist, safe to rename
          ' This is a rename, not a copy, so the .bak or .sv$ file no longer exists under its old
          ' name afterwards.
          My.Computer.FileSystem.RenameFile(OldNam, Path.GetFileName(FulPat))
          If Not DwgOpen(ActEdt, FulPat, True) Then
            MsgBox("Drawing Failed to Open!", MsgBoxStyle.Exclamation, "ZalvaVio Open Backup")
          End If
        Else
          MsgBox("File: " & FulPat & " already exists, couldn't rename")
        End If
        
      End If
      
    End If
    
  End Sub
  
  Public Sub OpenMove(ByVal Advance As Integer) 'open the next or the previous drawing in the folder with the same type of file extension as current (1 or -1)
    
    If GenStrings.IsValid(FullName(ActEdt)) Then 'if the Current drawing has a valid path and file name
      
      If Titled(ActEdt) Then 'title check
        
        Dim DwgPat As String = Prefix(ActEdt) 'folder path of current drawing
        Dim DwgLst() As String
        ' Only .dwg files in this folder are listed, whatever the current drawing's extension.
        DwgLst = Directory.GetFiles(DwgPat, "*.dwg", SearchOption.TopDirectoryOnly) 'list of all drawings in THIS folder only (not sub-folders)
        
        If DwgLst.Length > 0 Then
          
          Array.Sort(DwgLst) 'alphabetic order the list
          ' IndexOf is an exact, case-sensitive string match and gives -1 when the current name is
          ' not found. Forward then opens the first file and backward the last.
          Dim CurPos As Integer = Array.IndexOf(DwgLst, FullName(ActEdt))
          Dim Successor As String = ""
          
          ' Only 1 moves forward; any other value moves backward. Both directions wrap, so from
          ' the last of 5 files forward goes to index 0.
          If Advance = 1 Then 'up one file
            If CurPos < DwgLst.Length - 1 Then 'if not the last file in the folder
              Successor = DwgLst(CurPos + 1) 'next file in the folder
            Else 'this is the last file in folder
              Successor = DwgLst(0) 'first file in the folder
            End If
          Else 'down one file
            If CurPos > 0 Then 'if not the first file in the folder
              Successor = DwgLst(CurPos - 1) 'previous file in the folder
            Else
              Successor = DwgLst(DwgLst.Length - 1) 'last file in the folder
            End If
          End If
          
          If GenStrings.IsValid(Successor) Then 'advance to this drawing
            
            Dim DwgColLst As List(Of String) = Documents(ActEdt) 'these are the drawings already open
            
            ' Matching is by exact path string, so an already open drawing is activated rather
            ' than opened a second time.
            If DwgColLst.Contains(Successor) Then 'the drawing is already open, activate it
              Activate(ActEdt, Successor)
            Else 'the drawing is not yet open
              DwgOpen(ActEdt, Successor, True)
            End If
            
          End If
          
        End If
      Else 'untitled failure
        EchoString(ActEdt, "DS> Current File is Untitled !!!", True)
      End If
      
    End If
    
  End Sub
  
  ''' <summary>
  ''' This is an interactive loop over the drawing summary. Every change goes to a builder copy and
  ''' is written to the database only on a normal exit.
  ''' </summary>
  Public Sub PropsCommand() 'Process the drawing summary
    
    SetCommandHelp(ActEdt(), "") 'prevent a huge help file display
    
    Dim PgmNam As String = "DwgPrpCmd"
    Dim NeedsSaving As Boolean = False 'Flag to indicate whether the database needs saving
    
    Using Activetransaction As Autodesk.AutoCAD.DatabaseServices.Transaction = ActDbs.TransactionManager.StartTransaction 'open a transaction
      
      Dim Database As Autodesk.AutoCAD.DatabaseServices.Database = Autodesk.AutoCAD.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database
      Dim DatabaseSummaryInfoBuilder As Autodesk.AutoCAD.DatabaseServices.DatabaseSummaryInfoBuilder = New Autodesk.AutoCAD.DatabaseServices.DatabaseSummaryInfoBuilder(Database.SummaryInfo)
      
      Dim IDictionary As System.Collections.IDictionary = DatabaseSummaryInfoBuilder.CustomPropertyTable
      
      
      Dim MnuLop As Boolean = False
      Do While Not MnuLop
        
        Dim PriOptions As New PromptKeywordOptions(vbLf & "DS> Option:")
        PriOptions.Keywords.Add("Title")
        PriOptions.Keywords.Add("Subject")
        PriOptions.Keywords.Add("Author")
        PriOptions.Keywords.Add("Keywords")
        PriOptions.Keywords.Add("Comments")
        PriOptions.Keywords.Add("Lastsavedby")
        PriOptions.Keywords.Add("Revision")
        PriOptions.Keywords.Add("Hyperlink")
        PriOptions.Keywords.Add("cUstom")
        PriOptions.Keywords.Add("eXit")
        ' The last chosen main option is stored in the registry and offered as the default next
        ' time, with Title on first use.
        PriOptions.Keywords.Default = GenRegistry.RegGetValue("ZalvaVio", PgmNam, "PriOpt", "Title")
        Dim PriResult As PromptResult = ActEdt.GetKeywords(PriOptions)
        If PriResult.Status = PromptStatus.OK Then
          
          GenRegistry.RegPutValue("ZalvaVio", PgmNam, "PriOpt", PriResult.StringResult)
          
          Select Case PriResult.StringResult
              
            Case "Title"
              Dim TitOptions As New PromptStringOptions(vbLf & "DS> Title: ")
              TitOptions.DefaultValue = DatabaseSummaryInfoBuilder.Title
              Dim titResult As PromptResult = ActEdt.GetString(TitOptions)
              If titResult.Status = PromptStatus.OK Then
                DatabaseSummaryInfoBuilder.Title = titResult.StringResult
                NeedsSaving = True
              End If
              
            Case "Subject"
              Dim SubOptions As New PromptStringOptions(vbLf & "DS> Subject: ")
              SubOptions.DefaultValue = DatabaseSummaryInfoBuilder.Subject
              Dim SubResult As PromptResult = ActEdt.GetString(SubOptions)
              If SubResult.Status = PromptStatus.OK Then
                DatabaseSummaryInfoBuilder.Subject = SubResult.StringResult
                NeedsSaving = True
              End If
              
            Case "Author"
              Dim AutOptions As New PromptStringOptions(vbLf & "DS> Author: ")
              AutOptions.DefaultValue = DatabaseSummaryInfoBuilder.Author
              Dim AutResult As PromptResult = ActEdt.GetString(AutOptions)
              If AutResult.Status = PromptStatus.OK Then
                DatabaseSummaryInfoBuilder.Author = AutResult.StringResult
                NeedsSaving = True
              End If
              
            Case "Keywords"
              Dim KwdOptions As New PromptStringOptions(vbLf & "DS> Keywords: ")
              KwdOptions.DefaultValue = DatabaseSummaryInfoBuilder.Keywords
              Dim KwdResult As PromptResult = ActEdt.GetString(KwdOptions)
              If KwdResult.Status = PromptStatus.OK Then
                DatabaseSummaryInfoBuilder.Keywords = KwdResult.StringResult
                NeedsSaving = True
              End If
              
            Case "Comments"
              Dim ComOptions As New PromptStringOptions(vbLf & "DS> Comments: ")
              ComOptions.DefaultValue = DatabaseSummaryInfoBuilder.Comments
              Dim ComResult As PromptResult = ActEdt.GetString(ComOptions)
              If ComResult.Status = PromptStatus.OK Then
                DatabaseSummaryInfoBuilder.Comments = ComResult.StringResult
                NeedsSaving = True
              End If
              
            Case "Lastsavedby"
              Dim LsvOptions As New PromptStringOptions(vbLf & "DS> LastSavedBy: ")
              LsvOptions.DefaultValue = DatabaseSummaryInfoBuilder.LastSavedBy
              Dim LsvResult As PromptResult = ActEdt.GetString(LsvOptions)
              If LsvResult.Status = PromptStatus.OK Then
                DatabaseSummaryInfoBuilder.LastSavedBy = LsvResult.StringResult
                NeedsSaving = True
              End If
              
            Case "Revision"
              Dim RevOptions As New PromptStringOptions(vbLf & "DS> Revision: ")
              RevOptions.DefaultValue = DatabaseSummaryInfoBuilder.RevisionNumber
              Dim RevResult As PromptResult = ActEdt.GetString(RevOptions)
              If RevResult.Status = PromptStatus.OK Then
                DatabaseSummaryInfoBuilder.RevisionNumber = RevResult.StringResult
                NeedsSaving = True
              End If
              
            Case "Hyperlink"
              Dim HypOptions As New PromptStringOptions(vbLf & "DS> HyperLinkBase: ")
              HypOptions.DefaultValue = DatabaseSummaryInfoBuilder.HyperlinkBase
              Dim HypResult As PromptResult = ActEdt.GetString(HypOptions)
              If HypResult.Status = PromptStatus.OK Then
                DatabaseSummaryInfoBuilder.HyperlinkBase = HypResult.StringResult
                NeedsSaving = True
              End If
              
            Case "cUstom"
              Dim SubLop As Boolean = False
              Do While Not SubLop
                ' The table is listed again before every sub-menu prompt, so each change shows on
                ' the next pass.
                For Each entry As System.Collections.DictionaryEntry In IDictionary
                  ActEdt.WriteMessage(Environment.NewLine & entry.Key & " : " & entry.Value)
                Next
                
                Dim SecOptions As New PromptKeywordOptions(vbLf & "DS> Option:")
                SecOptions.Keywords.Add("Add")
                SecOptions.Keywords.Add("Delete")
                SecOptions.Keywords.Add("Edit")
                SecOptions.Keywords.Add("Purge")
                SecOptions.Keywords.Add("Reverse")
                SecOptions.Keywords.Add("Sort")
                SecOptions.Keywords.Add("eXit")
                SecOptions.Keywords.Default = "eXit"
                ' With AllowNone, pressing Enter returns None, which leaves this sub-menu but
                ' keeps the edits.
                SecOptions.AllowNone = True
                Dim SecResult As PromptResult = ActEdt.GetKeywords(SecOptions)
                If SecResult.Status = PromptStatus.OK Then
                  
                  Select Case SecResult.StringResult
                      
                    Case "Add"
                      Dim cusAddName As PromptResult = ActEdt.GetString(vbLf & "DS> Key Name: ")
                      If cusAddName.Status = PromptStatus.OK Then
                        Dim cusAddVal As PromptResult = ActEdt.GetString(vbLf & "DS> Key Value: ")
                        If cusAddVal.Status = PromptStatus.OK Then
                          ' Add also serves as overwrite: an existing key gets the new value
                          ' instead of raising a duplicate-key error.
                          If Not IDictionary.Contains(cusAddName.StringResult) Then
                            IDictionary.Add(cusAddName.StringResult, cusAddVal.StringResult)
                          Else
                            IDictionary(cusAddName.StringResult) = cusAddVal.StringResult
                          End If
                          NeedsSaving = True
                        End If
                      End If
                      
                    Case "Delete"
                      Dim cusDelName As PromptResult = ActEdt.GetString(vbLf & "DS> Key Name: ")
                      If cusDelName.Status = PromptStatus.OK Then
                        If IDictionary.Contains(cusDelName.StringResult) Then 'the selected key name exists
                          IDictionary.Remove(cusDelName.StringResult)
                          NeedsSaving = True
                        End If
                      End If
                      
                    Case "Edit"
                      Dim cusEdtName As PromptResult = ActEdt.GetString(vbLf & "DS> Key Name: ")
                      If cusEdtName.Status = PromptStatus.OK Then
                        If IDictionary.Contains(cusEdtName.StringResult) Then 'the selected key name exists
                          Dim NewVal As String = InputBox(cusEdtName.StringResult, "Edit Custom Key", IDictionary(cusEdtName.StringResult))
                          ' InputBox returns an empty string on Cancel, so the value is left
                          ' unchanged.
                          If GenStrings.IsValid(NewVal) Then
                            IDictionary(cusEdtName.StringResult) = NewVal
                            NeedsSaving = True
                          End If
                        End If
                      End If
                      NeedsSaving = True
                      
                    Case "Purge"
                      IDictionary.Clear()
                      NeedsSaving = True
                      
                    Case "eXit"
                      SubLop = True
                      
                    Case Else
                      
                      ' This branch serves both Reverse and Sort. Any other keyword would rebuild
                      ' the table in its existing order.
                      Dim SrtKey As New List(Of String) 'list of keys
                      Dim SrtDic As New Dictionary(Of String, String) 'dictionary of keys and values to store
                      For Each kEy As String In IDictionary.Keys
                        SrtDic.Add(kEy, IDictionary.Item(kEy))
                        SrtKey.Add(kEy) 'initial key list
                      Next
                      
                      If SecResult.StringResult = "Reverse" Then
                        SrtKey.Reverse()
                      ElseIf SecResult.StringResult = "Sort" Then
                        SrtKey.Sort()
                      End If
                      
                      ' The custom table keeps insertion order, so clearing it and re-adding from
                      ' SrtKey is what changes the displayed order. SrtDic holds the values while
                      ' the table is empty.
                      IDictionary.Clear() 'clear the existing dictionary
                      For Each KeyLst As String In SrtKey
                        IDictionary.Add(KeyLst, SrtDic.Item(KeyLst))
                      Next
                      
                      NeedsSaving = True 'updating made
                      
                  End Select
                  
                ElseIf SecResult.Status = PromptStatus.Cancel Then 'EscapePressed()
                  ' Escape in the custom sub-menu ends both loops and discards every edit, not
                  ' only the custom ones. Enter (None) returns to the main menu and keeps them.
                  NeedsSaving = False 'Don't save the database
                  MnuLop = True
                  SubLop = True
                ElseIf SecResult.Status = PromptStatus.None Then
                  SubLop = True
                End If
                
              Loop
              
            Case "eXit"
              MnuLop = True
              
          End Select
          
        ElseIf PriResult.Status = PromptStatus.Cancel Then 'EscapePressed()
          ' Escape at the main menu ends the command and discards all earlier edits. Use eXit
          ' instead to keep them.
          NeedsSaving = False 'Don't save the database
          MnuLop = True
        End If
        
      Loop
      
      'Save the database if we've made changes
      If NeedsSaving Then
        ' Edits live only in the builder until this point. Escape at either menu level clears
        ' NeedsSaving, which drops every change made in this session, including ones confirmed
        ' earlier.
        Database.SummaryInfo = DatabaseSummaryInfoBuilder.ToDatabaseSummaryInfo()
      End If
      
      ' Commit runs on every exit path. When NeedsSaving is False, SummaryInfo is never assigned,
      ' so nothing changes.
      Activetransaction.Commit() 'Commit the action
      
    End Using
    
  End Sub
  
  Public Sub PropsCopy()
    
    Dim Database As Autodesk.AutoCAD.DatabaseServices.Database = Autodesk.AutoCAD.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database
    Dim DatabaseSummaryInfoBuilder As Autodesk.AutoCAD.DatabaseServices.DatabaseSummaryInfoBuilder = New Autodesk.AutoCAD.DatabaseServices.DatabaseSummaryInfoBuilder(Database.SummaryInfo)
    
    Dim DatSum As New Text.StringBuilder
    DatSum.AppendLine("ClipVers¦DwgProps1")
    DatSum.AppendLine("Title¦" & DatabaseSummaryInfoBuilder.Title)
    DatSum.AppendLine("Subject¦" & DatabaseSummaryInfoBuilder.Subject)
    DatSum.AppendLine("Author¦" & DatabaseSummaryInfoBuilder.Author)
    DatSum.AppendLine("Keywords¦" & DatabaseSummaryInfoBuilder.Keywords)
    DatSum.AppendLine("Comments¦" & DatabaseSummaryInfoBuilder.Comments)
    DatSum.AppendLine("LastSavedBy¦" & DatabaseSummaryInfoBuilder.LastSavedBy)
    DatSum.AppendLine("RevisionNumber¦" & DatabaseSummaryInfoBuilder.RevisionNumber)
    DatSum.AppendLine("HyperlinkBase¦" & DatabaseSummaryInfoBuilder.HyperlinkBase)
    Dim IDictionary As System.Collections.IDictionary = DatabaseSummaryInfoBuilder.CustomPropertyTable
    For Each entry As System.Collections.DictionaryEntry In IDictionary
      ' Key and value are joined with "|" here, while field name and content are joined with "¦".
      ' Any reader must split on "¦" first and then on "|".
      DatSum.AppendLine("Custom¦" & entry.Key & "|" & entry.Value)
    Next
    
    Dim CpyStr As String = DatSum.ToString
    ' AppendLine ends with Environment.NewLine, which is two characters (CR LF). Cutting two
    ' removes only the final line break.
    CpyStr = CpyStr.Substring(0, CpyStr.Length - 2) 'remove the last line return
    System.Windows.Forms.Clipboard.SetText(CpyStr)
    EchoString(ActEdt, "DS> Drawing Properties Copied to Clipboard!", True)
    
  End Sub
  
  Public Sub PropsExport() 'Export the summary information to a separate Drawing
    
    SetCommandHelp(ActEdt(), "") 'prevent a huge help file display
    
    EchoString(ActEdt, "DS> Selected drawing retains all geometry previously contained,", True)
    EchoString(ActEdt, "DS> and is not being replaced with the current drawing !!!", True)
    EchoString(ActEdt, "DS> Only the current drawing properties are added to the file.", True)
    ShowTextScreen(ActEdt)
    Using SavFilDlg As New SaveFileDialog 'Choose the file to merge with the summary information.
      SavFilDlg.Filter = "Drawing Files (*.dwg)|*.dwg"
      SavFilDlg.Title = "Select Drawing File"
      If SavFilDlg.ShowDialog = System.Windows.Forms.DialogResult.OK Then
        
        Dim PrpStrTim As Date = Now
        EchoString(ActEdt, "DS> Exporting Drawing Properties ... ", False)
        GenSystem.DoEvents()
        
        Using Activetransaction As Autodesk.AutoCAD.DatabaseServices.Transaction = ActDbs.TransactionManager.StartTransaction
          
          Dim DbsBld As Autodesk.AutoCAD.DatabaseServices.DatabaseSummaryInfoBuilder = New Autodesk.AutoCAD.DatabaseServices.DatabaseSummaryInfoBuilder(ActDbs.SummaryInfo)
          
          ' The target drawing is read into a side database without opening a document. Its
          ' geometry is kept and only SummaryInfo is replaced.
          Using ImpDbs As New Autodesk.AutoCAD.DatabaseServices.Database(False, True) 'Open a new database (to add to)
            ImpDbs.ReadDwgFile(SavFilDlg.FileName, FileShare.ReadWrite, False, Nothing)
            
            Using Importtransaction As Autodesk.AutoCAD.DatabaseServices.Transaction = ImpDbs.TransactionManager.StartTransaction
              ImpDbs.SummaryInfo = DbsBld.ToDatabaseSummaryInfo 'Copy summary information to the database.
              Importtransaction.Commit() 'Commit the change to the database.
              'Save the database.
              GenSystem.BackupFile(SavFilDlg.FileName, True)
              ' This keeps the target's existing preview image instead of one generated by this
              ' save.
              ImpDbs.RetainOriginalThumbnailBitmap = True
              ' The file is written back to its own path in the AC1024 format, whatever format it
              ' had before. GenSystem.BackupFile runs first so the prior file can be recovered.
              ImpDbs.SaveAs(SavFilDlg.FileName, Autodesk.AutoCAD.DatabaseServices.DwgVersion.AC1024)
            End Using
          End Using
          Activetransaction.Commit() 'Commit the action.
        End Using
        
        EchoString(ActEdt, "DS> Exporting Drawing Properties ... " & Now().Subtract(PrpStrTim).TotalSeconds.ToString("0.0000 Seconds"), True)
        GenSystem.DoEvents()
        
      End If
    End Using
    
  End Sub
  
  Public Sub PropsImport() 'Import the summary properties of another drawing into the current one
    
    SetCommandHelp(ActEdt(), "") 'prevent a huge help file display
    
    Using OpnFilDlg As New OpenFileDialog 'Choose the file.
      OpnFilDlg.Filter = "Drawing Files (*.dwg)|*.dwg"
      OpnFilDlg.Title = "Select Drawing File"
      If OpnFilDlg.ShowDialog = System.Windows.Forms.DialogResult.OK Then 'something was selected
        
        Dim PrpStrTim As Date = Now
        EchoString(ActEdt, "DS> Importing Drawing Properties ... ", False)
        GenSystem.DoEvents()
        
        Using Activetransaction As Autodesk.AutoCAD.DatabaseServices.Transaction = ActDbs.TransactionManager.StartTransaction
          
          Using StpDbs As New Autodesk.AutoCAD.DatabaseServices.Database(False, True)
            
            StpDbs.ReadDwgFile(OpnFilDlg.FileName, FileShare.ReadWrite, False, Nothing)
            Using Setuptransaction As Autodesk.AutoCAD.DatabaseServices.Transaction = StpDbs.TransactionManager.StartTransaction
              Dim DbsBld As Autodesk.AutoCAD.DatabaseServices.DatabaseSummaryInfoBuilder = New Autodesk.AutoCAD.DatabaseServices.DatabaseSummaryInfoBuilder(StpDbs.SummaryInfo)
              ' This replaces the whole summary of the active drawing, custom properties included.
              ' Nothing from the current properties is merged or kept.
              ActDbs.SummaryInfo = DbsBld.ToDatabaseSummaryInfo
              Setuptransaction.Commit()
            End Using
          End Using
          
          Activetransaction.Commit()
        End Using
        
        EchoString(ActEdt, "DS> Importing Drawing Properties ... " & Now().Subtract(PrpStrTim).TotalSeconds.ToString("0.0000 Seconds"), True)
        GenSystem.DoEvents()
        
      End If
    End Using
    
  End Sub
  
  Public Sub PurgeLocks() '*** Delete legacy Lock File Vestiges from BIM360 crashes within a Folder and Designated Sub-Folders ***
    
    SetCommandHelp(ActEdt(), "") 'prevent a huge help file display
    
    ' Lock files of drawings currently open elsewhere match the same pattern and would be removed
    ' as well.
    EchoString(ActEdt, "DS> Do not select a network folder where other", True)
    EchoString(ActEdt, "DS> users may be editing drawings at this time!", True)
    Using SelFol As New FolderBrowserDialog 'Get a folder path using Window's dialog
      SelFol.Description = "Select Folder"
      SelFol.ShowNewFolderButton = False
      SelFol.SelectedPath = DwgPath(ActEdt) 'default to the folder path of the current drawing
      Dim SelRes As DialogResult = SelFol.ShowDialog
      If SelRes = System.Windows.Forms.DialogResult.OK Then 'the dialog was successful
        Dim RecOpt As New PromptKeywordOptions(vbLf & "DS> Include Subfolders:") 'recurse options
        RecOpt.Keywords.Add("Yes")
        RecOpt.Keywords.Add("No")
        RecOpt.Keywords.Default = "No"
        Dim RecRes As PromptResult = ActEdt.GetKeywords(RecOpt) 'get the recursion options from the user
        If RecRes.Status = PromptStatus.OK Then
          Dim RecOptSel As SearchOption = IIf(RecRes.StringResult = "Yes", SearchOption.AllDirectories, SearchOption.TopDirectoryOnly) 'nice dotnet shortcut
          EchoString(ActEdt, "DS> Searching Designated Folders ... ", False)
          GenSystem.DoEvents()
          ' In a .NET search pattern, "?" matches zero or one character, so this finds both .dwl
          ' and .dwl2 lock files.
          Dim LokFils() As String = Directory.GetFiles(SelFol.SelectedPath, "*.dwl?", RecOptSel) 'stores the paths for all qualifying items
          EchoString(ActEdt, "DS> Searching Designated Folders ... Done.", True)
          GenSystem.DoEvents()
          For Each LokFil As String In LokFils
            ' A listed file may already be gone by the time the loop reaches it.
            If File.Exists(LokFil) Then 'if the file still exists
              Try
                ' Sending files to the Recycle Bin keeps them restorable. A failure on one file is
                ' echoed and the loop continues.
                My.Computer.FileSystem.DeleteFile(LokFil, FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.SendToRecycleBin)
                EchoString(ActEdt, "DS> Lock File [" & LokFil & "] Deleted.", True)
              Catch ex As Exception
                EchoString(ActEdt, "DS> Could not delete lock file [" & LokFil & "]", True)
              End Try
            End If
          Next
        End If
        
      End If
    End Using
    
  End Sub
  
  Public Sub Recover() 'Recover Vestigal pieces of drawings into a new drawing
    
    Dim OpnFilDlg As New OpenFileDialog
    OpnFilDlg.Filter = "CAD Drawing File (*.dwg)|*.dwg"
    OpnFilDlg.Title = "Select Drawing File"
    If OpnFilDlg.ShowDialog = System.Windows.Forms.DialogResult.OK Then 'append this file as a block in the current drawing and explode
      
      Dim OpnFilNam As String = OpnFilDlg.FileName 'file to be recovered
      Dim ActDbs As Database = HostApplicationServices.WorkingDatabase
      
      Using trans As Transaction = ActDbs.TransactionManager.StartTransaction
        
        Try
          
          Using InsDbs As Database = New Database(False, False)
            
            InsDbs.ReadDwgFile(OpnFilNam, FileShare.Read, False, Nothing)
            
            ' The whole chosen drawing becomes a block definition in the working database. That
            ' definition stays in the drawing after the reference below is exploded and erased.
            Dim blockId As ObjectId = ActDbs.Insert(Path.GetFileName(OpnFilNam), InsDbs, False)
            
            Dim btr As BlockTableRecord = trans.GetObject(ActDbs.CurrentSpaceId, OpenMode.ForWrite, True)
            
            Dim posn As New Point3d(0, 0, 0)
            
            Dim blkRef As New BlockReference(posn, blockId)
            
            blkRef.ScaleFactors = New Scale3d(1, 1, 1)
            
            blkRef.Rotation = 0
            
            btr.AppendEntity(blkRef)
            
            trans.AddNewlyCreatedDBObject(blkRef, True)
            
            ' Exploding at the origin with scale 1 and rotation 0 places the recovered entities at
            ' their original coordinates in the current space.
            blkRef.ExplodeToOwnerSpace()
            
            blkRef.Erase()
            
            trans.Commit()
            
          End Using
          
        Catch ex As Exception
          
          ' After an exception, Commit is never reached, so disposing the transaction leaves the
          ' drawing unchanged and only the message is shown.
          EchoString(ActEdt, ex.ToString, True)
        End Try
        
      End Using
      
    End If
    
  End Sub
  
  '+++ UTILITY PROCEDURESA +++
  
  Private Sub LoadShared(ByVal FilNam As String)
    
    ' An empty name, such as an unset LstSet, does nothing; a missing file also loads nothing and
    ' gives no message.
    If GenStrings.IsValid(FilNam) Then
      
      Dim LodCnt As Integer = 0
      
      Dim DwgLst As List(Of String) = Documents(ActEdt)
      
      If File.Exists(FilNam) Then
        Using rdr As StreamReader = New StreamReader(FilNam, System.Text.Encoding.Default)
          
          ' The first two lines are the header written by SaveShared and are skipped. A file with
          ' only those lines loads nothing.
          Dim ProHdr As String = rdr.ReadLine 'proto header
          Dim ProRev As String = rdr.ReadLine 'proto revision header
          
          Do While rdr.Peek >= 0
            Dim ThsLin As String = rdr.ReadLine 'read the next line in the file
            Dim PrtLst() As String = ThsLin.Split("¦"c) 'the current item deliniated by ¦
            ' DwgLst grows as files are opened, so a path listed twice, or one already open, is
            ' opened only once and counted once in LodCnt.
            If Not DwgLst.Contains(PrtLst(0)) Then
              DwgOpen(ActEdt, PrtLst(0), False)
              DwgLst.Add(PrtLst(0))
              LodCnt += 1
            End If
          Loop
          
          rdr.Close()
          
        End Using
        EchoString(ActEdt, "DS> Set With (" & LodCnt.ToString & ") Drawings Loaded from " & FilNam, True)
      End If
      
    End If
    
  End Sub
  
  Private Sub SaveShared(ByVal FilNam As String)
    
    Dim SavCnt As Integer = 0
    Dim DwgLst As List(Of String) = Documents(ActEdt)
    
    ' Append is False, so an existing collection file is replaced entirely.
    Using sw As StreamWriter = New StreamWriter(FilNam, False, System.Text.Encoding.Default)
      
      sw.WriteLine("ZalvaVio Drawing Set")
      sw.WriteLine("1.0")
      
      For Each Dwg As String In DwgLst
        ' Only entries containing a backslash are written. The count echoed below includes only
        ' these entries.
        If Dwg.Contains("\") Then 'drawings only, not blocks
          sw.WriteLine(Dwg & "¦" & "Model")
          SavCnt += 1
        End If
      Next
      
      sw.Close() 'release the file
      
    End Using
    
    ' Recording the last saved set here is what CollectionQuickLoad reads back.
    GenRegistry.RegPutValue("ZalvaVio", "DwgColSet", "LstSet", FilNam)
    EchoString(ActEdt, "DS> Set With (" & SavCnt.ToString & ") Drawings Saved to " & FilNam, True)
  End Sub
  
End Module
