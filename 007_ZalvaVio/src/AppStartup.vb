Imports System
Imports Teigha.DatabaseServices
Imports Bricscad.ApplicationServices
Imports Bricscad.EditorInput
Imports ZalvaVio.AppSupport
Imports System.IO
Imports Teigha.Runtime
Imports Microsoft.Win32
Imports System.Text
Imports System.Collections.Generic
Imports Teigha.Colors
Imports System.Diagnostics
Imports DotNetSupp.GenRegistry
Imports DotNetSupp.GenStrings
Imports DotNetSupp.GenFormat
Imports DotNetSupp.GenConvert
Imports DotNetSupp.GenDateTime

''' <summary>
''' Plugin entry point for the host CAD program. Initialize reads the feature switches from the
''' ZalvaVio registry settings, and the event handlers below share the private fields as per-session
''' state. That state passes between command start, object append, command end, save and close.
''' </summary>
Public Class AppStartup
  Implements IExtensionApplication
  ''' <summary>
  ''' Kept after Initialize so DocBeginSave can walk every open document to find the one whose file
  ''' is being saved.
  ''' </summary>
  Private DocCol As DocumentCollection                  'Make new document collection
  ''' <summary>
  ''' Set from LispWillStart until LispEnded. While it is set, commands issued by a LISP routine do
  ''' not switch command layers, and AppCommandEnded skips the sink, save count and layer restore
  ''' steps.
  ''' </summary>
  Private LspAct As Boolean = False                     'A lisp program is running
  'Auto Digitizing Reactors
  Private AutSnk As Boolean = False                     'Automatic Sink On Import
  ''' <summary>
  ''' These three switches are read only when AutSnk is on. ObjAppended uses them to decide whether
  ''' new solids, raster images or hatches are collected for moving to the bottom of the draw order.
  ''' </summary>
  Private AutSol As Boolean = False                     'Add Solids to Sink
  Private AutImg As Boolean = False                     'Add Images to Sink
  Private AutHat As Boolean = False                     'Add Hatchs to Sink
  ''' <summary>
  ''' Handle values of qualifying entities appended during the current command. The list is cleared
  ''' at each command start, read at command end, and never holds the same handle twice.
  ''' </summary>
  Private SnkCol As New List(Of Long)                   'Handles Added to DB
  'Datalink Reactors
  Private BlkDuo As Boolean = False                     'Automatic Uptate
  Private BlkDus As Boolean = False                     'Update on Save
  'Command Layer Reactors
  Private CmdAct As Boolean = False                     'Command Layer in Effect
  ''' <summary>
  ''' Layer that was current before a command-layer switch. AppCommandEnded writes it back to CLAYER
  ''' once CmdAct shows a switch took place.
  ''' </summary>
  Private CmdOid As ObjectId = ObjectId.Null            'Starting Layer Oid
  ''' <summary>
  ''' Keys are VB Like patterns tested against the global command name, and values are layer names.
  ''' Keys are unique, so a pattern repeated in the rule file keeps its first layer.
  ''' </summary>
  Private CmdDic As New Dictionary(Of String, String)   'Command(key),Layer(value)
  'Layout Reactors
  Private LayOut As Boolean = False                     'Layout Switch Reactors
  Private LyoBeg As Boolean = False                     'Layer Layout on Begin Edit
  Private LyoEnd As Boolean = False                     'Layer Layout on End of Edit
  ''' <summary>
  ''' Name of the layout that was current before a switch. LyoSwitched saves the layer state under
  ''' this name, and DocActivated refreshes it from CTAB.
  ''' </summary>
  Private LyoOld As String = ""                         'Original Layout Name
  'Mod Logging Reactors
  Private LogMod As Boolean = False                     'Drawing Modification Logging
  ''' <summary>
  ''' Fingerprint GUIDs of drawings that already received a modification log entry in this session.
  ''' A second save of the same drawing updates that entry instead of adding another.
  ''' </summary>
  Private LogLst As New List(Of String)                 'DB Fingerprint GUID's
  'Command Count Reactors
  Private SavDwg As Boolean = False                                 'Save After Cmnd Cnt       
  ''' <summary>
  ''' The default of 50 is replaced by the ReaSavCnt registry value when SavDwg is on.
  ''' </summary>
  Private SavCnt As Integer = 50                                    'Count to Save At
  ''' <summary>
  ''' Commands counted since the last save, keyed by the database fingerprint GUID. Counts are
  ''' seeded at zero for drawings open at load and for each created or reopened document.
  ''' </summary>
  Private SavCol As New Dictionary(Of String, Long)                 'Command Count in Process
  'Save Purge Reactors
  Private SavPur As Boolean = False                     'Save After Purge All      
  'Platform Variable Setting
  Private LodVar As Boolean = False                     'Set Variable
  Private DwgLsp As Boolean = False                     'Drawing Lisp Loading
  'Mtext Update Reactors
  Private UpdMtx As Boolean = False                     'Mtext CTAB Reactors
  'Zoom Extents Reactors
  Private ZomExt As Boolean = False                     'Reactor on entering pgm
  ''' <summary>
  ''' Steps run in this order: support path, autoload registration, menu load, feature switches,
  ''' then document handlers. The handlers are wired only when at least one feature counted in
  ''' RunCnt.
  ''' </summary>
  Public Sub Initialize() Implements IExtensionApplication.Initialize
    'Specify ZalvaVio support path.
    Dim AppPath As String = My.Application.Info.DirectoryPath
    If Application.DocumentManager.MdiActiveDocument.Database IsNot Nothing Then
      ' A failure to add the program folder to the support path only prints a message; loading
      ' continues.
      If Not SupportPathAdd(ActEdt, My.Application.Info.DirectoryPath) Then
        EchoString(ActEdt, "DS>Unable to add ZalvaVio to the Support File Search Path !!!", True)
      End If
    End If
    '23.0s Register ZalvaVio for Autoloading
    Dim DesTpc As String = My.Application.Info.Description
    Dim DirTpc As String = My.Application.Info.DirectoryPath & "\"
    Dim LodTpc As String = DirTpc & My.Application.Info.AssemblyName & ".dll"
    ' Registry path under HKEY_CURRENT_USER, built from the running product's own key so each host
    ' product keeps its own registration.
    Dim RegLoc As String = ProductKeyFull(ActEdt) & "\Applications\ZalvaVio"
    Dim KeyTpc As RegistryKey
    ' A missing Description value is taken to mean the program is not registered yet, so the whole
    ' key and all four values are written fresh.
    If My.Computer.Registry.GetValue("HKEY_CURRENT_USER\" & RegLoc, "Description", Nothing) = Nothing Then
      'Registering ZalvaVio for autoloading with BricsCAD.
      'StartUp will unload in BricsCAD if already loaded.
      'The NETLOAD command works properly afterward.
      'StartUp will not be unloaded if already loaded.
      KeyTpc = Registry.CurrentUser.CreateSubKey(RegLoc)
      KeyTpc.SetValue("DESCRIPTION", DesTpc, RegistryValueKind.String)
      KeyTpc.SetValue("LOADER", LodTpc, RegistryValueKind.String)
      ' In the host's demand-load convention, LOADCTRLS 2 loads the assembly at startup and
      ' MANAGED 1 marks it as a .NET assembly.
      KeyTpc.SetValue("LOADCTRLS", 2, RegistryValueKind.DWord)
      KeyTpc.SetValue("MANAGED", 1, RegistryValueKind.DWord)
      'Load autoload will occur on the next restart of BricsCAD.
      Application.DocumentManager.MdiActiveDocument.Editor.WriteMessage("" & vbCr & _
        "*** ZalvaVio Registered for Autoloading ***" & vbCrLf)
    Else
      'To check and update the location of ZalvaVio.dll required when installing
      'a new version in another folder.  This saves the alternative of constantly
      'having to register and unregister ZalvaVio from within the Options command.
      KeyTpc = Registry.CurrentUser.OpenSubKey(RegLoc, True)
      ' The paths are compared case-insensitively, so only a real change of install folder
      ' rewrites LOADER. For example, moving the dll to a new folder makes LodTpc differ and
      ' triggers the update.
      If KeyTpc.GetValue("LOADER").ToString.ToUpper <> LodTpc.ToUpper Then
        'Update the location of the program within the registry.
        KeyTpc.SetValue("LOADER", LodTpc, RegistryValueKind.String)
        Application.DocumentManager.MdiActiveDocument.Editor.WriteMessage("" & vbCr & _
          "*** ZalvaVio Autoloading Registration Updated ***" & vbCrLf)
      End If
    End If
    ' Both branches leave KeyTpc open, so it is closed once here.
    KeyTpc.Close()
    'Check for menu in place before searching.
    'Attempting to load menu with same name twice errors.
    Dim TpcMnu As String = My.Application.Info.ProductName
    Dim Present As Boolean = False
    ' Loading a menu group whose name is already present raises an error, so existing groups are
    ' scanned first, ignoring case.
    For Each MnuGrp In Application.AcadApplication.MenuGroups
      If MnuGrp.Name.ToUpper = "ZalvaVio".ToUpper Then
        Present = True
        Exit For
      End If
    Next
    ' The .cui file is expected beside the dll and named after the assembly's ProductName.
    If Not Present Then Application.AcadApplication.MenuGroups.Load(DirTpc & TpcMnu & ".cui")
    ' Counts the enabled features. If it stays 0, no document, database or editor handlers are
    ' attached at all.
    Dim RunCnt As Integer = 0
    'Auto Sink Reactors
    AutSnk = CBool(RegGetValue("ZalvaVio", "AppGenSet", "ReaAutSnk", False))
    If AutSnk Then
      AutSol = CBool(RegGetValue("ZalvaVio", "AppGenSet", "ReaAutSol", "0"))
      AutImg = CBool(RegGetValue("ZalvaVio", "AppGenSet", "ReaAutImg", "0"))
      AutHat = CBool(RegGetValue("ZalvaVio", "AppGenSet", "ReaAutHat", "0"))
      EchoString(ActEdt, "DS> Auto Sink Reactors Initializing", True)
      RunCnt += 1
    End If
    'DataLink Reactors
    BlkDuo = CBool(RegGetValue("ZalvaVio", "AppGenSet", "ReaBlkDuo", False))
    BlkDus = CBool(RegGetValue("ZalvaVio", "AppGenSet", "ReaBlkDus", False))
    ' Either data-link mode, update on open or update on save, is enough to count this feature.
    If BlkDuo Or BlkDus Then
      EchoString(ActEdt, "DS> DataBlocks Reactors Initializing", True)
      RunCnt += 1
    End If
    'Command Layer Reactors
    CmdLay = CBool(RegGetValue("ZalvaVio", "AppGenSet", "ReaCmdLay", False))
    If CmdLay Then
      EchoString(ActEdt, "DS> Command Layers Reactors Initializing", True)
      Dim CmdLay As String = My.Application.Info.DirectoryPath & "\Data\CmdLayer.dat"
      ' RunCnt is raised only when the rule file exists. Without the file, CmdDic stays empty and
      ' no command ever matches a rule.
      If File.Exists(CmdLay) Then
        Using StrRdr As New StreamReader(CmdLay, Encoding.Default) 'Read file and output to memory
          While StrRdr.Peek >= 0
            ' Each line holds a command pattern and a layer name separated by a broken bar
            ' character, for example DIM*¦Dims.
            Dim Holder() As String = StrRdr.ReadLine.Split("¦")
            If Not CmdDic.ContainsKey(Holder(0)) Then CmdDic.Add(Holder(0), Holder(1))
          End While
          StrRdr.Close()
        End Using
        RunCnt += 1
      End If
    End If
    'Layout Switch Reactors
    LayOut = CBool(RegGetValue("ZalvaVio", "AppGenSet", "ReaLayOut", False))
    If LayOut Then
      LyoBeg = CBool(RegGetValue("ZalvaVio", "AppGenSet", "ReaLayBeg", False))
      LyoEnd = CBool(RegGetValue("ZalvaVio", "AppGenSet", "ReaLayEnd", False))
      EchoString(ActEdt, "DS> Layout Switch Reactors Initializing", True)
      ' This handler is attached directly, whatever RunCnt ends up as, because layout switches are
      ' reported by the layout manager rather than per document.
      AddHandler LayoutManager.Current.LayoutSwitched, AddressOf LyoSwitched
      RunCnt += 1
    End If
    'Drawing Modification Logging
    LogMod = CBool(RegGetValue("ZalvaVio", "AppGenSet", "ReaLogMod", False))
    If LogMod Then
      EchoString(ActEdt, "DS> Log Modifications Reactors Initializing", True)
      RunCnt += 1
    End If
    'Save after Command Count
    SavDwg = CBool(RegGetValue("ZalvaVio", "AppGenSet", "ReaSavDwg", False))
    If SavDwg Then
      ' Replaces the default threshold of 50; a value of 0 or below disables saving in
      ' AppCommandEnded.
      SavCnt = CInt(RegGetValue("ZalvaVio", "AppGenSet", "ReaSavCnt", 50))
      EchoString(ActEdt, "DS> Command Count Reactors Initializing", True)
      RunCnt += 1
    End If
    'Save after Purge All
    SavPur = CBool(RegGetValue("ZalvaVio", "AppGenSet", "ReaSavPur", False))
    If SavPur Then
      EchoString(ActEdt, "DS> Save Purge Reactors Initializing", True)
      RunCnt += 1
    End If
    'Mtext Update Reactors
    UpdMtx = CBool(RegGetValue("ZalvaVio", "AppGenSet", "ReaUpdMtx", False))
    If UpdMtx Then
      EchoString(ActEdt, "DS> Mtext Update Reactors Initializing", True)
      RunCnt += 1
    End If
    'Zoom Extents Reactors
    ZomExt = CBool(RegGetValue("ZalvaVio", "AppGenSet", "ReaZomExt", False))
    If ZomExt Then
      EchoString(ActEdt, "DS> Zoom Extents Reactors Initializing", True)
      RunCnt += 1
    End If
    'Inquiry Hover Reactors
    If RegGetValue("ZalvaVio", "Hover", "HovIni", False) = True Then
      ' HovNes chooses which end of a nested pick path the hover reports. HovEna lets HovCallBack
      ' do any work at all.
      HovNes = CBool(RegGetValue("ZalvaVio", "Hover", "UseNes", True))
      EchoString(ActEdt, "DS> Inquiry Hover Reactors Initializing", True)
      HovEna = True
      RunCnt += 1
    End If
    'Lisp file loading
    DwgLsp = CBool(RegGetValue("ZalvaVio", "AppGenSet", "DwgLsp", False))
    'Platform specific variable loading
    LodVar = CBool(RegGetValue("ZalvaVio", "AppGenSet", "LodVar", False))
    ' Drawing LISP loading and variable loading together count as one feature, since both run from
    ' DocCreated.
    If DwgLsp Or LodVar Then RunCnt += 1
    If RunCnt > 0 Then
      DocCol = Application.DocumentManager
      AddHandler DocCol.DocumentToBeDestroyed, AddressOf DocDestroyed
      AddHandler DocCol.DocumentActivated, AddressOf DocActivated
      AddHandler DocCol.DocumentCreated, AddressOf DocCreated
      ' DocumentCreated only fires for documents opened later, so drawings already open get their
      ' handlers and save counters here.
      For Each Doc As Document In DocCol
        DocAddEvents(Doc)
        If SavDwg AndAlso Not SavCol.ContainsKey(Doc.Database.FingerprintGuid) Then SavCol.Add(Doc.Database.FingerprintGuid, CLng(0))
      Next
      ' Called directly so LyoOld holds the active drawing's CTAB before the first layout switch
      ' happens.
      DocActivated(Nothing, Nothing)
    End If
    ' The banner shows the assembly's major.minor version, the host bit depth and the product
    ' name.
    EchoString(ActEdt, "DS> AlreMex ZalvaVio " & My.Application.Info.Version.Major.ToString _
      & "." & My.Application.Info.Version.Minor.ToString & " (" & BitDepth(ActEdt).ToString _
      & "bit) for " & ProductName(ActEdt) & " Loaded.", True)
    ' AppCuiWrn is stored as True after the message box is shown, so the notice appears once per
    ' user registry. Every later load prints the short TPCUI hint instead.
    If RegGetValue("ZalvaVio", "AppGenSet", "AppCuiWrn", False) = False Then
      Dim Notice As String = ""
      Notice &= "Beginning with this release, the colors used" & vbCrLf
      Notice &= "on the ribbon icons can be changed.  This is" & vbCrLf
      Notice &= "done with the TPCUI command which also serves" & vbCrLf
      Notice &= "as a way to restore the menu and ribbon in the" & vbCrLf
      Notice &= "rare event it may disappear in the future."
      MsgBox(Notice, MsgBoxStyle.OkOnly, "ZalvaVio 23.0 One Time Notice")
      RegPutValue("ZalvaVio", "AppGenSet", "AppCuiWrn", True)
    Else
      EchoString(ActEdt, "DS> Use TPCUI Command to Reload Menus & Ribbon.", True)
    End If
  End Sub
#Region "Event-Driven Support Code"
  ''' <summary>
  ''' Runs before every command in any document with handlers attached. It resets the sink list and
  ''' may switch to a command layer.
  ''' </summary>
  Private Sub AppCommandStarted(ByVal sender As Object, ByVal e As CommandEventArgs)
    ' Cleared at every command start, so only objects appended during this command are moved to
    ' the bottom at its end.
    SnkCol.Clear()
    ' REGENALL, which LyoSwitched may queue, only calls DrawClear and skips the command layer
    ' rules.
    If e.GlobalCommandName.ToUpper = "REGENALL" Then
      DrawClear(ActEdt)
      Exit Sub
    End If
    'Command Layer reactor will change to command layer if so desired
    If Not LspAct AndAlso CmdLay Then
      Dim LayNam As String = ""
      ' The first rule whose pattern matches wins, in dictionary order. For example, a rule DIM* →
      ' Dims matches DIMLINEAR and makes Dims current.
      For Each Rule In CmdDic
        If e.GlobalCommandName Like Rule.Key Then
          LayNam = Rule.Value
          Exit For
        End If
      Next
      If Not String.IsNullOrEmpty(LayNam) Then
        With Application.DocumentManager.MdiActiveDocument.Database
          ' CLAYER is saved into CmdOid before the change, so AppCommandEnded can put the original
          ' layer back.
          Using Tr As Transaction = .TransactionManager.StartTransaction
            'Save layer flag
            CmdOid = .Clayer
            'Switch to command layer
            .Clayer = LayerCheckOidX(Application.DocumentManager.MdiActiveDocument.Database, Tr, LayNam)
            Tr.Commit()
          End Using
        End With
        'Denote that command layer was turned on so can be turned off.
        CmdAct = True
      End If
    End If
  End Sub
  ''' <summary>
  ''' Runs after each command and does three independent steps: move collected entities to the
  ''' bottom of the draw order, count commands toward an automatic save, and restore the pre-command
  ''' layer. All three are skipped while a LISP routine runs.
  ''' </summary>
  Private Sub AppCommandEnded(ByVal sender As Object, ByVal e As CommandEventArgs)
    If Not LspAct Then
      If AutSnk AndAlso SnkCol.Count > 0 Then
        With Application.DocumentManager.MdiActiveDocument.Database
          Using Tr As Transaction = .TransactionManager.StartTransaction
            ' Works on the draw order table of the current space, so the collected entities end up
            ' drawn beneath everything else there.
            Using BTbRec As BlockTableRecord = Tr.GetObject(.CurrentSpaceId, OpenMode.ForWrite)
              Using DrwOTbl As DrawOrderTable = Tr.GetObject(BTbRec.DrawOrderTableId, OpenMode.ForWrite)
                Dim ObjIdCol As New ObjectIdCollection()
                For Each ObjHnd As Long In SnkCol
                  ' Stored Long handles are turned back into ObjectIds. The False argument means
                  ' no id is created for a handle that is not found.
                  ObjIdCol.Add(.GetObjectId(False, New Handle(ObjHnd), 0))
                Next
                DrwOTbl.MoveToBottom(ObjIdCol)
              End Using
            End Using
            Tr.Commit()
            ' Regenerating after the commit makes the new draw order visible at once.
            ActEdt.Regen()
          End Using
        End With
      End If
      ' Only drawings that have a counter in SavCol take part, and a threshold of 0 or below
      ' switches counting off.
      If SavDwg AndAlso SavCnt > 0 AndAlso SavCol.Count > 0 _
      AndAlso SavCol.ContainsKey(Application.DocumentManager.MdiActiveDocument.Database.FingerprintGuid) Then
        Dim DwgGui As String = Application.DocumentManager.MdiActiveDocument.Database.FingerprintGuid
        ' With SavCnt 50, the command that ends with a count of 50 triggers the save. The count is
        ' set to -1 here, and the increment below brings it back to 0.
        If SavCol.Item(DwgGui) >= SavCnt Then
          ' Unnamed drawings are not saved; the user is warned instead, and counting goes on.
          If Titled(ActEdt) Then
            Save(ActEdt, Application.DocumentManager.MdiActiveDocument.Name)
            EchoString(ActEdt, "DS> Command Count Reached, Drawing Saved !!!", True)
            SavCol.Item(DwgGui) = -1
          Else
            MsgBox("Current drawing is unnamed,  " & vbCrLf & _
              "save file or disable save by" & vbCrLf & _
              "count in ZalvaVio config.", MsgBoxStyle.Exclamation, _
              "ZalvaVio Save Command Count")
          End If
        End If
        ' The increment runs after the check, so a count just reset to -1 becomes 0 and a new
        ' cycle of SavCnt commands starts.
        SavCol.Item(DwgGui) += +1
      End If
      ' CmdAct is true only if AppCommandStarted actually switched layers, so commands without a
      ' rule leave CLAYER alone.
      If CmdLay AndAlso CmdAct Then
        Application.DocumentManager.MdiActiveDocument.Database.Clayer = CmdOid
        CmdAct = False
      End If
    End If
  End Sub
  ''' <summary>
  ''' Clears the flag set by AppLspStarted, so commands run after the routine are handled again.
  ''' </summary>
  Private Sub AppLspEnded(ByVal sender As Object, ByVal e As EventArgs)
    LspAct = False
  End Sub
  Private Sub AppLspStarted(ByVal sender As Object, ByVal e As LispWillStartEventArgs)
    LspAct = True
  End Sub
  ''' <summary>
  ''' Attaches the shared handlers to one document's events, its database and its editor. Each
  ''' handler then acts on whichever document is active when it fires.
  ''' </summary>
  Private Sub DocAddEvents(ByVal PrcDoc As Document)
    AddHandler PrcDoc.CommandWillStart, AddressOf AppCommandStarted
    AddHandler PrcDoc.CommandEnded, AddressOf AppCommandEnded
    AddHandler PrcDoc.LispWillStart, AddressOf AppLspStarted
    AddHandler PrcDoc.LispEnded, AddressOf AppLspEnded
    AddHandler PrcDoc.Database.BeginSave, AddressOf DocBeginSave
    AddHandler PrcDoc.Database.ObjectAppended, AddressOf ObjAppended
    AddHandler PrcDoc.Editor.PointMonitor, AddressOf HovCallBack
    'Initialize starting layer
    Using Tr As Transaction = ActDbs.TransactionManager.StartTransaction
      CmdOid = Application.DocumentManager.MdiActiveDocument.Database.Clayer
      Tr.Commit()
    End Using
  End Sub
  ''' <summary>
  ''' Records the active drawing's current layout name, so the next layout switch saves the layer
  ''' state under the right name.
  ''' </summary>
  Private Sub DocActivated(ByVal sender As Object, ByVal e As DocumentCollectionEventArgs)
    If LayOut Then LyoOld = CStr(Application.GetSystemVariable("CTAB"))
  End Sub
  ''' <summary>
  ''' Deletes image files listed in AppImgDic for the drawing being closed, then drops those entries
  ''' from the dictionary.
  ''' </summary>
  Public Sub DocBeginClose(ByVal sender As Object, ByVal e As DocumentBeginCloseEventArgs)
    'Delete any images created for drawing being closed.
    If AppImgDic.Count > 0 Then
      Dim IdLst As New List(Of ObjectId)
      With Application.DocumentManager.MdiActiveDocument.Database
        Using Tr As Transaction = .TransactionManager.StartTransaction
          Using Lock As DocumentLock = Application.DocumentManager.MdiActiveDocument.LockDocument
            For Each Dic As KeyValuePair(Of ObjectId, ImgDicType) In AppImgDic
              ' Only entries whose DwgSig equals the active drawing's fingerprint GUID are
              ' processed; entries for other drawings stay.
              If Dic.Value.DwgSig.Equals(.FingerprintGuid) Then
                Dim ImgDef As RasterImageDef = Dic.Key.GetObject(OpenMode.ForRead)
                For Each FilPth As String In Dic.Value.FilLst
                  ' The file the image definition currently points at is never deleted, so the
                  ' drawing keeps a valid image.
                  If Not ImgDef.ActiveFileName.ToUpper.Equals(FilPth.ToUpper) Then
                    ' With AppImgOrg on, only names carrying a time stamp are deleted. For
                    ' example, Plan.1234567890123456.png leaves 1234567890123456, sixteen digits,
                    ' and is deleted, while Plan.v2.png leaves v2 and is kept.
                    If AppImgOrg Then
                      'Name is appended with date.
                      'Check for a "." in the name.
                      Dim FilPre As String = Path.GetFileNameWithoutExtension(FilPth)
                      If FilPre.Contains(".") Then
                        Dim FilExt As String = FilPre.Substring(FilPre.LastIndexOf(".") + 1)
                        'Check the length and if a number to determine if a time stamp is recorded.
                        If IsNumeric(FilExt) AndAlso FilExt.Length = 16 Then
                          'Delete the file.
                          File.Delete(FilPth)
                        End If
                      End If
                    Else
                      ' With AppImgOrg off, every listed file except the active one is deleted.
                      File.Delete(FilPth)
                    End If
                  End If
                Next
                ' Ids are collected and removed after the loop, because a Dictionary may not be
                ' changed while it is being enumerated.
                IdLst.Add(Dic.Key)
              End If
            Next
          End Using
          Tr.Commit()
        End Using
      End With
      If IdLst.Count > 0 Then
        For Each Id As ObjectId In IdLst
          AppImgDic.Remove(Id)
        Next
      End If
    End If
  End Sub
  ''' <summary>
  ''' Runs as any drawing starts saving. It updates data links, stamps a modification log entry in
  ''' the drawing properties, and purges, each by its own switch.
  ''' </summary>
  Private Sub DocBeginSave(ByVal sender As Object, ByVal e As DatabaseIOEventArgs)
    If BlkDus Then BlkDataLinkSup.UpdateDataSource()
    If LogMod Then
      For Each PrcDoc As Document In DocCol
        ' The document is found by comparing its name with the file being saved, ignoring case;
        ' only the first match is handled.
        If PrcDoc.Name.ToUpper = e.FileName.ToUpper Then
          Dim UsrNam As String = CStr(Application.GetSystemVariable("LOGINNAME"))
          ' Date and time use the current culture's short formats.
          Dim ModTim As String = Format(Now, "Short Date") & " " & Format(Now, "Short Time")
          With PrcDoc.Database
            Using Tr As Transaction = .TransactionManager.StartTransaction
              Dim DwgGui As String = .FingerprintGuid
              Dim DwgSum As New DatabaseSummaryInfoBuilder(.SummaryInfo)
              ' On the first save of this drawing in the session, a custom property named "<login
              ' name> (<DateTimeKey>)" is added with the save time as its value.
              If Not LogLst.Contains(DwgGui) Then
                'DB is not in LogLst
                DwgSum.CustomPropertyTable.Add(UsrNam & " (" & DateTimeKey(Nothing) & ")", ModTim)
                LogLst.Add(DwgGui)
              Else
                'DB is in LogLst
                Dim CtxKey As String = ""
                ' After the loop, CtxKey holds the last key enumerated, and that entry's value is
                ' overwritten with the new save time.
                For Each Entry As DictionaryEntry In DwgSum.CustomPropertyTable
                  CtxKey = CStr(Entry.Key)
                Next
                DwgSum.CustomPropertyTable.Item(CtxKey) = ModTim
              End If
              ' The summary info is rebuilt from the builder and assigned back, since the builder
              ' is a separate copy of the properties.
              .SummaryInfo = DwgSum.ToDatabaseSummaryInfo()
              Tr.Commit()
            End Using
          End With
          Exit For
        End If
      Next
    End If
    If SavPur Then
      ' Purge is run three times, so items left in use only by something removed in an earlier
      ' pass can go in a later one.
      For PrgCnt As Short = 1 To 3
        PurgeAll(ActEdt)
      Next
    End If
  End Sub
  ''' <summary>
  ''' Runs when a document opens or is created. It wires the document, then applies each enabled
  ''' startup action in turn.
  ''' </summary>
  Private Sub DocCreated(ByVal sender As Object, ByVal e As DocumentCollectionEventArgs)
    If e.Document IsNot Nothing _
    AndAlso e.Document.Database IsNot Nothing Then
      'Add automatic reactors
      DocAddEvents(e.Document)
      'Update block data links at startup
      If BlkDuo Then BlkDataLinkSup.UpdateAllBlocks()
      'Update mtext automatic update
      If UpdMtx Then MtxCmdUtils.ExtUpdAll()
      'Save after Command Count Init
      If SavDwg Then
        ' A drawing closed and reopened in one session has its counter reset to 0 rather than
        ' added twice.
        If Not SavCol.ContainsKey(e.Document.Database.FingerprintGuid) Then
          SavCol.Add(e.Document.Database.FingerprintGuid, CLng(0))
        Else
          SavCol.Item(e.Document.Database.FingerprintGuid) = 0
        End If
      End If
      'Zoom Extents
      If ZomExt Then ZoomExtents(ActEdt)
      'Platform specific variables loading
      If LodVar Then
        'Module loads variable values read in from a file
        Dim VsfFil As String = My.Application.Info.DirectoryPath & "\Data\zalvavio.vsf"
        If File.Exists(VsfFil) Then
          Using StrRdr As New StreamReader(VsfFil, Encoding.Default) 'Read file and output to memory
            While StrRdr.Peek >= 0
              Dim Holder() As String = StrRdr.ReadLine.Split("¦")
              ' The text value is converted to the runtime type of the variable's current value.
              ' For example, if that value is an Int16, the string "35" becomes Int16 35 before it
              ' is set.
              Application.SetSystemVariable(Holder(0), System.Convert.ChangeType(Holder(1), Application.GetSystemVariable(Holder(0)).GetType))
            End While
            StrRdr.Close()
          End Using
        End If
      End If
      'Drawing Lisp Loading
      If DwgLsp Then LoadLisp(Path.ChangeExtension(FullName(ActEdt), ".lsp"))
    End If
  End Sub
  ''' <summary>
  ''' Removing the fingerprint lets the same drawing, reopened later in the session, receive a new
  ''' log entry on its first save.
  ''' </summary>
  Private Sub DocDestroyed(ByVal sender As Object, ByVal e As DocumentCollectionEventArgs)
    'Make sure if LogMod On DBFingerprintGuid will be Removed from LogLst
    'If reactors are being used and a fingerprint is on the list remove it
    If LogMod Then If LogLst.Contains(e.Document.Database.FingerprintGuid) Then _
      LogLst.Remove(e.Document.Database.FingerprintGuid)
  End Sub
  ''' <summary>
  ''' Point monitor callback that builds a hover tooltip from a per-type template, filling
  ''' placeholders with properties of the entity under the cursor.
  ''' </summary>
  Private Sub HovCallBack(ByVal sender As Object, ByVal e As PointMonitorEventArgs)
    If HovEna Then
      Try
        'The point is the point that was input at the start of the selection
        Dim SubEgl() As FullSubentityPath = e.Context.GetPickedEntities
        If SubEgl.Length > 0 Then
          Dim SubEnt As FullSubentityPath = SubEgl(0)
          Using Tr As Transaction = ActEdt.Document.TransactionManager.StartTransaction
            Dim ObjLst As Integer = 0
            ' ObjLst is the first index of the pick path and ObjCnt is the last. A path of three
            ' ids gives ObjCnt 2.
            Dim ObjCnt As Integer = SubEnt.GetObjectIds.Length - 1
            Dim ObjChc As Integer = 0
            'Upside down logic compared to vlx
            If Control.ModifierKeys = Keys.Control _
            Then ObjChc = IIf(HovNes, ObjLst, ObjCnt) _
            Else ObjChc = IIf(HovNes, ObjCnt, ObjLst)
            Dim ObjId As ObjectId = SubEnt.GetObjectIds(ObjChc)
            ' Passing True as the last argument opens entities on locked layers too, so hovering
            ' still works there.
            Dim ObjEnt As Entity = Tr.GetObject(ObjId, OpenMode.ForRead, False, True)
            Dim FmtTxt As String = ""
            ' The template is chosen by runtime type name. Types not listed leave FmtTxt empty,
            ' and no text is appended.
            Select Case ObjEnt.GetType.Name
              Case "Arc" : FmtTxt = HovArc
              Case "BlockReference" : FmtTxt = HovIns
              Case "Circle" : FmtTxt = HovCir
              Case "Face" : FmtTxt = HovFac
              Case "Line" : FmtTxt = HovLin
              Case "Mline" : FmtTxt = HovMln
              Case "MText" : FmtTxt = HovMtx
              Case "DBPoint" : FmtTxt = HovPnt
              Case "Polyline" : FmtTxt = HovLwp
              Case "Polyline2d" : FmtTxt = HovPl2
              Case "Polyline3d" : FmtTxt = HovPl3
              Case "RasterImage" : FmtTxt = HovImg
              Case "Solid3d" : FmtTxt = HovSo3
              Case "Spline" : FmtTxt = HovSpl
              Case "Table" : FmtTxt = HovTbl
              Case "DBText" : FmtTxt = HovTxt
            End Select
            If IsValid(FmtTxt) Then
              ' Linear values use three decimals, so 12.34567 shows as 12.346.
              Dim DimFmt As String = "0.000"
              FmtTxt = FmtTxt.Replace("<ObjType>", ObjEnt.GetType.Name)
              FmtTxt = FmtTxt.Replace("<Color>", ObjEnt.Color.ColorName)
              FmtTxt = FmtTxt.Replace("<Layer>", ObjEnt.Layer)
              Select Case ObjEnt.GetType.Name
                Case "Arc"
                  Dim TstEnt As Arc = ObjEnt
                  FmtTxt = FmtTxt.Replace("<CenterX>", TstEnt.Center.X.ToString(DimFmt))
                  FmtTxt = FmtTxt.Replace("<CenterY>", TstEnt.Center.Y.ToString(DimFmt))
                  FmtTxt = FmtTxt.Replace("<CenterZ>", TstEnt.Center.Z.ToString(DimFmt))
                  FmtTxt = FmtTxt.Replace("<StartX>", TstEnt.StartPoint.X.ToString(DimFmt))
                  FmtTxt = FmtTxt.Replace("<StartY>", TstEnt.StartPoint.Y.ToString(DimFmt))
                  FmtTxt = FmtTxt.Replace("<StartZ>", TstEnt.StartPoint.Z.ToString(DimFmt))
                  FmtTxt = FmtTxt.Replace("<EndX>", TstEnt.EndPoint.X.ToString(DimFmt))
                  FmtTxt = FmtTxt.Replace("<EndY>", TstEnt.EndPoint.Y.ToString(DimFmt))
                  FmtTxt = FmtTxt.Replace("<EndZ>", TstEnt.EndPoint.Z.ToString(DimFmt))
                  ' Arc angles are converted from radians to degrees, then formatted as degrees,
                  ' minutes and seconds text.
                  FmtTxt = FmtTxt.Replace("<StartAngle>", FmtDmsAng(Rad2Deg(TstEnt.StartAngle), 0))
                  FmtTxt = FmtTxt.Replace("<EndAngle>", FmtDmsAng(Rad2Deg(TstEnt.EndAngle), 0))
                  FmtTxt = FmtTxt.Replace("<Radius>", TstEnt.Radius.ToString(DimFmt))
                  FmtTxt = FmtTxt.Replace("<Diameter>", Format(TstEnt.Radius * 2, DimFmt))
                  FmtTxt = FmtTxt.Replace("<TotalAngle>", FmtDmsAng(Rad2Deg(TstEnt.TotalAngle), 0))
                  FmtTxt = FmtTxt.Replace("<Length>", TstEnt.Length.ToString(DimFmt))
                Case "BlockReference"
                  Dim TstEnt As BlockReference = ObjEnt
                  Dim InsBlk As BlockTableRecord = Tr.GetObject(TstEnt.BlockTableRecord, OpenMode.ForRead)
                  FmtTxt = FmtTxt.Replace("<Name>", InsBlk.Name)
                  FmtTxt = FmtTxt.Replace("<InsertX>", TstEnt.Position.X.ToString(DimFmt))
                  FmtTxt = FmtTxt.Replace("<InsertY>", TstEnt.Position.Y.ToString(DimFmt))
                  FmtTxt = FmtTxt.Replace("<InsertZ>", TstEnt.Position.Z.ToString(DimFmt))
                  ' Block rotation is shown in radians, as the property holds it, not converted
                  ' like the arc angles.
                  FmtTxt = FmtTxt.Replace("<Rotation>", TstEnt.Rotation.ToString(DimFmt))
                  FmtTxt = FmtTxt.Replace("<XScale>", TstEnt.ScaleFactors.X.ToString(DimFmt))
                  FmtTxt = FmtTxt.Replace("<YScale>", TstEnt.ScaleFactors.Y.ToString(DimFmt))
                  FmtTxt = FmtTxt.Replace("<ZScale>", TstEnt.ScaleFactors.Z.ToString(DimFmt))
                  ' Attribute text is built only when the template asks for it, one Tag=Value pair
                  ' per line, for example TAG1=A then TAG2=B on the next line.
                  If InStr(FmtTxt, "<AttrColl>") <> 0 Then
                    Dim AttStr As String = ""
                    For Each AttId As ObjectId In TstEnt.AttributeCollection
                      Dim AttRfr As AttributeReference = AttId.GetObject(OpenMode.ForRead)
                      AttStr &= IIf(IsValid(AttStr), vbCrLf, "") & AttRfr.Tag & "=" & AttRfr.TextString
                    Next
                    FmtTxt = FmtTxt.Replace("<AttrColl>", AttStr)
                  End If
                Case "Circle"
                  Dim TstEnt As Circle = ObjEnt
                  FmtTxt = FmtTxt.Replace("<CenterX>", TstEnt.Center.X.ToString(DimFmt))
                  FmtTxt = FmtTxt.Replace("<CenterY>", TstEnt.Center.Y.ToString(DimFmt))
                  FmtTxt = FmtTxt.Replace("<CenterZ>", TstEnt.Center.Z.ToString(DimFmt))
                  FmtTxt = FmtTxt.Replace("<Radius>", TstEnt.Radius.ToString(DimFmt))
                  FmtTxt = FmtTxt.Replace("<Diameter>", Format(TstEnt.Radius * 2, "0.000"))
                Case "Face"
                  Dim TstEnt As Face = ObjEnt
                  FmtTxt = FmtTxt.Replace("<MinElv>", TstEnt.GeometricExtents.MinPoint.Z.ToString(DimFmt))
                  FmtTxt = FmtTxt.Replace("<MaxElv>", TstEnt.GeometricExtents.MaxPoint.Z.ToString(DimFmt))
                Case "Line"
                  Dim TstEnt As Line = ObjEnt
                  FmtTxt = FmtTxt.Replace("<StartX>", TstEnt.StartPoint.X.ToString(DimFmt))
                  FmtTxt = FmtTxt.Replace("<StartY>", TstEnt.StartPoint.Y.ToString(DimFmt))
                  FmtTxt = FmtTxt.Replace("<StartZ>", TstEnt.StartPoint.Z.ToString(DimFmt))
                  FmtTxt = FmtTxt.Replace("<EndX>", TstEnt.EndPoint.X.ToString(DimFmt))
                  FmtTxt = FmtTxt.Replace("<EndY>", TstEnt.EndPoint.Y.ToString(DimFmt))
                  FmtTxt = FmtTxt.Replace("<EndZ>", TstEnt.EndPoint.Z.ToString(DimFmt))
                  Dim AngBrg As Double = AngleMath(TstEnt.StartPoint, TstEnt.EndPoint)
                  ' The same two end points give both the <Length2D> and <Length3D> values; the
                  ' last argument to DistanceTo selects between them.
                  FmtTxt = FmtTxt.Replace("<Length2D>", Format(DistanceTo(TstEnt.StartPoint, TstEnt.EndPoint, False), DimFmt))
                  FmtTxt = FmtTxt.Replace("<Length3D>", Format(DistanceTo(TstEnt.StartPoint, TstEnt.EndPoint, True), DimFmt))
                Case "Mline"
                  Dim TstEnt As Mline = ObjEnt
                  FmtTxt = FmtTxt.Replace("<Closed>", TstEnt.IsClosed.ToString)
                  FmtTxt = FmtTxt.Replace("<Justification>", TstEnt.Justification.ToString)
                  FmtTxt = FmtTxt.Replace("<NumVertices>", TstEnt.NumberOfVertices.ToString)
                  FmtTxt = FmtTxt.Replace("<Scale>", TstEnt.Scale.ToString(DimFmt))
                Case "MText"
                  Dim TstEnt As MText = ObjEnt
                  FmtTxt = FmtTxt.Replace("<Text>", TstEnt.Text)
                  FmtTxt = FmtTxt.Replace("<Attach>", TstEnt.Attachment.ToString)
                  FmtTxt = FmtTxt.Replace("<Position>", TstEnt.Location.ToString)
                  FmtTxt = FmtTxt.Replace("<Height>", TstEnt.TextHeight.ToString)
                  FmtTxt = FmtTxt.Replace("<Width>", TstEnt.Width.ToString)
                Case "DBPoint"
                  Dim TstEnt As DBPoint = ObjEnt
                  FmtTxt = FmtTxt.Replace("<NodeX>", TstEnt.Position.X.ToString(DimFmt))
                  FmtTxt = FmtTxt.Replace("<NodeY>", TstEnt.Position.Y.ToString(DimFmt))
                  FmtTxt = FmtTxt.Replace("<NodeZ>", TstEnt.Position.Z.ToString(DimFmt))
                Case "Polyline"
                  Dim TstEnt As Polyline = ObjEnt
                  FmtTxt = FmtTxt.Replace("<Area>", TstEnt.Area.ToString(DimFmt))
                  FmtTxt = FmtTxt.Replace("<Closed>", TstEnt.Closed.ToString)
                  FmtTxt = FmtTxt.Replace("<Elevation>", TstEnt.Elevation.ToString(DimFmt))
                  FmtTxt = FmtTxt.Replace("<HasBulges>", TstEnt.HasBulges.ToString)
                  FmtTxt = FmtTxt.Replace("<HasWidth>", TstEnt.HasWidth.ToString)
                  FmtTxt = FmtTxt.Replace("<IsPlanar>", TstEnt.IsPlanar.ToString)
                  ' The distance at the end parameter is the full length along the curve, with any
                  ' arc segments included.
                  FmtTxt = FmtTxt.Replace("<Length2D>", Format(TstEnt.GetDistanceAtParameter(TstEnt.EndParam), DimFmt))
                  FmtTxt = FmtTxt.Replace("<NumVertices>", TstEnt.NumberOfVertices.ToString)
                  FmtTxt = FmtTxt.Replace("<PlineGen>", TstEnt.Plinegen.ToString)
                  FmtTxt = FmtTxt.Replace("<Thickness>", TstEnt.Thickness.ToString(DimFmt))
                  FmtTxt = FmtTxt.Replace("<Width>", TstEnt.ConstantWidth.ToString(DimFmt))
                'The following is for three dimensional polylines
                'They can not be selective from 2D polylines by AutoCAD but can in AutoLISP
                Case "Polyline2d"
                  Dim TstEnt As Polyline2d = ObjEnt
                  FmtTxt = FmtTxt.Replace("<Area>", TstEnt.Area.ToString(DimFmt))
                  FmtTxt = FmtTxt.Replace("<Closed>", TstEnt.Closed.ToString)
                  FmtTxt = FmtTxt.Replace("<Elevation>", TstEnt.Elevation.ToString(DimFmt))
                  FmtTxt = FmtTxt.Replace("<Length2D>", Format(TstEnt.GetDistanceAtParameter(TstEnt.EndParam), DimFmt))
                  FmtTxt = FmtTxt.Replace("<IsPlanar>", TstEnt.IsPlanar.ToString)
                  FmtTxt = FmtTxt.Replace("<Thickness>", TstEnt.Thickness.ToString(DimFmt))
                Case "Polyline3d"
                  Dim TstEnt As Polyline3d = ObjEnt
                  FmtTxt = FmtTxt.Replace("<Area>", TstEnt.Area.ToString(DimFmt))
                  FmtTxt = FmtTxt.Replace("<Closed>", TstEnt.Closed.ToString)
                  FmtTxt = FmtTxt.Replace("<IsPlanar>", TstEnt.IsPlanar.ToString)
                  FmtTxt = FmtTxt.Replace("<Length2D>", Format(TstEnt.GetDistanceAtParameter(TstEnt.EndParam), DimFmt))
                  FmtTxt = FmtTxt.Replace("<MinElv>", TstEnt.GeometricExtents.MinPoint.Z.ToString(DimFmt))
                  FmtTxt = FmtTxt.Replace("<MaxElv>", TstEnt.GeometricExtents.MaxPoint.Z.ToString(DimFmt))
                Case "RasterImage"
                  Dim TstEnt As RasterImage = ObjEnt
                  ' Passing True opens the image definition even if it is erased, so the image
                  ' properties can still be read.
                  Dim ImgDef As RasterImageDef = Tr.GetObject(TstEnt.ImageDefId, OpenMode.ForRead, True)
                  FmtTxt = FmtTxt.Replace("<Brightness>", TstEnt.Brightness.ToString)
                  FmtTxt = FmtTxt.Replace("<Clipped>", TstEnt.IsClipped.ToString)
                  FmtTxt = FmtTxt.Replace("<Contrast>", TstEnt.Contrast.ToString)
                  FmtTxt = FmtTxt.Replace("<Fade>", TstEnt.Fade.ToString)
                  FmtTxt = FmtTxt.Replace("<ScaleX>", TstEnt.Scale.X.ToString)
                  FmtTxt = FmtTxt.Replace("<ScaleY>", TstEnt.Scale.Y.ToString)
                  FmtTxt = FmtTxt.Replace("<Transparent>", TstEnt.Transparency.ToString)
                  FmtTxt = FmtTxt.Replace("<ActiveFile>", ImgDef.ActiveFileName)
                  FmtTxt = FmtTxt.Replace("<ColorDepth>", ImgDef.ColorDepth.ToString)
                  FmtTxt = FmtTxt.Replace("<FileType>", ImgDef.FileType)
                  FmtTxt = FmtTxt.Replace("<Pixels>", ImgDef.Size.X.ToString & "x" & ImgDef.Size.Y.ToString)
                  FmtTxt = FmtTxt.Replace("<SourceFile>", ImgDef.SourceFileName)
                Case "Solid3d"
                  Dim TstEnt As Solid3d = ObjEnt
                  FmtTxt = FmtTxt.Replace("<Area>", TstEnt.Area.ToString(DimFmt))
                  FmtTxt = FmtTxt.Replace("<Centroid>", TstEnt.MassProperties.Centroid.ToString)
                  FmtTxt = FmtTxt.Replace("<MomentsOfIntertia>", TstEnt.MassProperties.MomentsOfIntertia.ToString)
                  FmtTxt = FmtTxt.Replace("<PrincipalMoments>", TstEnt.MassProperties.PrincipalMoments.ToString)
                  FmtTxt = FmtTxt.Replace("<ProductsOfIntertia>", TstEnt.MassProperties.ProductsOfIntertia.ToString)
                  FmtTxt = FmtTxt.Replace("<RadiiOfGyration>", TstEnt.MassProperties.RadiiOfGyration.ToString)
                  FmtTxt = FmtTxt.Replace("<Volume>", TstEnt.MassProperties.Volume.ToString)
                Case "Spline"
                  Dim TstEnt As Spline = ObjEnt
                  FmtTxt = FmtTxt.Replace("<Area>", TstEnt.Area.ToString(DimFmt))
                  FmtTxt = FmtTxt.Replace("<Closed>", TstEnt.Closed.ToString)
                  FmtTxt = FmtTxt.Replace("<HasFitData>", TstEnt.HasFitData.ToString)
                  FmtTxt = FmtTxt.Replace("<IsPeriodic>", TstEnt.IsPeriodic.ToString)
                  FmtTxt = FmtTxt.Replace("<IsPlanar>", TstEnt.IsPlanar.ToString)
                  FmtTxt = FmtTxt.Replace("<IsRational>", TstEnt.IsRational.ToString)
                  FmtTxt = FmtTxt.Replace("<Length2D>", Format(TstEnt.GetDistanceAtParameter(TstEnt.EndParam), DimFmt))
                  FmtTxt = FmtTxt.Replace("<MinElv>", TstEnt.GeometricExtents.MinPoint.Z.ToString(DimFmt))
                  FmtTxt = FmtTxt.Replace("<MaxElv>", TstEnt.GeometricExtents.MaxPoint.Z.ToString(DimFmt))
                  FmtTxt = FmtTxt.Replace("<NumControlPts>", TstEnt.NumControlPoints.ToString)
                  FmtTxt = FmtTxt.Replace("<NumFitPts>", TstEnt.NumFitPoints.ToString)
                Case "Table"
                  Dim TstEnt As Table = ObjEnt
                  FmtTxt = FmtTxt.Replace("<Rows>", TstEnt.Rows.Count.ToString)
                  FmtTxt = FmtTxt.Replace("<Cols>", TstEnt.Columns.Count.ToString)
                Case "DBText"
                  Dim TstEnt As DBText = ObjEnt
                  FmtTxt = FmtTxt.Replace("<Text>", TstEnt.TextString)
                  FmtTxt = FmtTxt.Replace("<Position>", TstEnt.Position.ToString)
                  FmtTxt = FmtTxt.Replace("<Height>", TstEnt.Height.ToString)
              End Select
              ' Appends the filled template to the host's tooltip for the current cursor position.
              e.AppendToolTipText(FmtTxt)
            End If
          End Using
        Else
          ' When nothing is under the cursor, empty text is appended.
          e.AppendToolTipText("")
        End If
      Catch Exc As System.Exception
        ' Any error is echoed with its stack trace, so it does not leave the point monitor
        ' callback.
        EchoString(ActEdt, Exc.Message & Exc.StackTrace, True)
      End Try
    End If
  End Sub
  ''' <summary>
  ''' Saves the layer state of the layout being left and restores the saved state of the layout
  ''' being entered. Each step has its own switch, and the states are named after the layouts.
  ''' </summary>
  Private Sub LyoSwitched(ByVal sender As Object, ByVal e As LayoutEventArgs)
    'Layer States for Layouts User Option
    Using DtbMgr As LayerStateManager = Application.DocumentManager.MdiActiveDocument.Database.LayerStateManager
      If LyoEnd AndAlso IsValid(LyoOld) Then
        ' An existing state with the same name is deleted first, so the new snapshot replaces it.
        If DtbMgr.HasLayerState(LyoOld) Then DtbMgr.DeleteLayerState(LyoOld)
        DtbMgr.SaveLayerState(LyoOld, LayerStateMasks.On Or LayerStateMasks.Frozen Or LayerStateMasks.Locked _
          Or LayerStateMasks.Plot Or LayerStateMasks.NewViewport Or LayerStateMasks.Color _
          Or LayerStateMasks.LineType Or LayerStateMasks.LineWeight Or LayerStateMasks.PlotStyle _
          Or LayerStateMasks.CurrentViewport, ObjectId.Null)
      End If
      ' Restores only if a state named after the new layout was saved before, for example by an
      ' earlier switch away from it with LyoEnd on.
      If LyoBeg AndAlso DtbMgr.HasLayerState(e.Name) Then
        Try
          DtbMgr.RestoreLayerState(e.Name, ObjectId.Null, 0, LayerStateMasks.On Or LayerStateMasks.Frozen _
            Or LayerStateMasks.Locked Or LayerStateMasks.Plot Or LayerStateMasks.NewViewport _
            Or LayerStateMasks.Color Or LayerStateMasks.LineType Or LayerStateMasks.LineWeight _
            Or LayerStateMasks.PlotStyle Or LayerStateMasks.CurrentViewport)
        Catch Exc As Teigha.Runtime.Exception
          ' A failed restore is reported and beeped; the switch itself still completes.
          EchoString(ActEdt, vbLf & "DS> ZalvaVio Error Restoring [" & e.Name & "] !!!", True)
          Beep()
        End Try
      End If
    End Using
    ' Updated after both steps, so the next switch saves under the name of the layout entered now.
    LyoOld = e.Name
    ' When LAYOUTREGENCTL is 0, a REGENALL is queued; AppCommandStarted then catches it and calls
    ' DrawClear.
    If Application.GetSystemVariable("LAYOUTREGENCTL") = 0 Then
      EchoString(ActEdt, "DS> ZalvaVio Reactors Issuing REGENALL Command !!!", True)
      SendCommand(ActEdt, "_REGENALL" & vbCrLf, False, True, False)
    End If
  End Sub
  ''' <summary>
  ''' Runs for every object appended to a wired database, and records which new entities should go
  ''' to the bottom of the draw order.
  ''' </summary>
  Private Sub ObjAppended(ByVal sender As Object, ByVal e As ObjectEventArgs)
    If AutSnk Then
      Dim ToSnk As Boolean = False
      ' Erased objects are ignored; only solids, raster images and hatches with their matching
      ' switch on are recorded.
      If Not e.DBObject.IsErased Then
        If TypeOf e.DBObject Is Solid Then
          ToSnk = AutSol
        ElseIf TypeOf e.DBObject Is RasterImage Then
          ToSnk = AutImg
        ElseIf TypeOf e.DBObject Is Hatch Then
          ToSnk = AutHat
        End If
        If ToSnk Then
          ' The handle value is stored rather than the ObjectId, and AppCommandEnded turns it back
          ' into an id through the database.
          Dim ObjHnd As Long = e.DBObject.ObjectId.Handle.Value
          If Not SnkCol.Contains(ObjHnd) Then SnkCol.Add(ObjHnd)
        End If
      End If
    End If
  End Sub
#End Region
  ''' <summary>
  ''' Nothing is undone on unload; registry values, menus and event handlers stay as Initialize left
  ''' them.
  ''' </summary>
  Public Sub Terminate() Implements IExtensionApplication.Terminate
  End Sub
  Private Function UserMacList() As Dictionary(Of String, Integer)
    Return New Dictionary(Of String, Integer) From {{"02005E0000A1", 681}, {"02005E0000B2", 686}, {"02005E0000C3", 693}}
  End Function
End Class
