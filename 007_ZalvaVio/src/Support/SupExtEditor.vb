Imports Teigha.DatabaseServices
Imports Bricscad.ApplicationServices
Imports Bricscad.EditorInput

''' <summary>
''' The plug-in's command-line support: the active editor, echoing text, the help topic of the running
''' command, and the host settings that the start-up reads or changes. Other names that the files
''' import for it (SupGenEditor, BricscadSupp.SupExtEditor) point here.
''' </summary>
Public Module SupExtEditor
  Private EchoOpen As Boolean = False                   'Last echo left its line open
  Public CmdHlpTpc As String = ""                       'Help topic of the running command

  ''' <summary>The editor (command line) of the active drawing.</summary>
  Public ReadOnly Property ActEdt As Editor
    Get
      Return Application.DocumentManager.MdiActiveDocument.Editor
    End Get
  End Property

  ''' <summary>
  ''' Writes a line on the command line. With LinEnd False the text is a passing status: the next echo
  ''' takes its place on the same line ("DS> Committing ... " then "DS> Committing ... Done.").
  ''' </summary>
  Public Sub EchoString(ByVal CurEdt As Editor, ByVal EchStr As String, ByVal LinEnd As Boolean)
    CurEdt.WriteMessage(IIf(EchoOpen, vbCr, vbLf) & EchStr)
    EchoOpen = Not LinEnd
  End Sub

  ''' <summary>Sets the help topic that F1 shows while the command runs; "" is the command's own page.</summary>
  Public Sub SetCommandHelp(ByVal CurEdt As Editor, ByVal HlpTpc As String)
    CmdHlpTpc = HlpTpc
  End Sub

  ''' <summary>Adds a folder to the host's support file search path (SRCHPATH) unless it is there; False when the host refuses.</summary>
  Public Function SupportPathAdd(ByVal CurEdt As Editor, ByVal AddPth As String) As Boolean
    Try
      Dim CurPth As String = CStr(Application.GetSystemVariable("SRCHPATH"))
      For Each PthStr As String In CurPth.Split(";"c)
        If PthStr.Trim.TrimEnd("\"c, "/"c).ToUpper = AddPth.TrimEnd("\"c, "/"c).ToUpper Then Return True
      Next
      Application.SetSystemVariable("SRCHPATH", IIf(CurPth = "", AddPth, CurPth.TrimEnd(";"c) & ";" & AddPth))
      Return True
    Catch Exc As System.Exception
      Return False
    End Try
  End Function

  ''' <summary>The host's registry key for the current user, below HKEY_CURRENT_USER.</summary>
  Public Function ProductKeyFull(ByVal CurEdt As Editor) As String
    Return HostApplicationServices.Current.UserRegistryProductRootKey
  End Function

  ''' <summary>32 or 64: the bit depth of the running host.</summary>
  Public Function BitDepth(ByVal CurEdt As Editor) As Integer
    Return IntPtr.Size * 8
  End Function

  ''' <summary>The host's product name (PRODUCT).</summary>
  Public Function ProductName(ByVal CurEdt As Editor) As String
    Return CStr(Application.GetSystemVariable("PRODUCT"))
  End Function

  ''' <summary>Clears temporary graphics from the screen.</summary>
  Public Sub DrawClear(ByVal CurEdt As Editor)
    CurEdt.Regen()
  End Sub

  ''' <summary>True when the drawing has been saved under a name of its own.</summary>
  Public Function Titled(ByVal CurEdt As Editor) As Boolean
    Return CInt(Application.GetSystemVariable("DWGTITLED")) = 1
  End Function

  ''' <summary>Saves the editor's drawing under the file name given.</summary>
  Public Sub Save(ByVal CurEdt As Editor, ByVal FilNam As String)
    CurEdt.Document.Database.SaveAs(FilNam, DwgVersion.Current)
  End Sub

  ''' <summary>The full file name of the editor's drawing.</summary>
  Public Function FullName(ByVal CurEdt As Editor) As String
    Return CurEdt.Document.Name
  End Function

  ''' <summary>Sends text to the host's command line, run once the current command ends.</summary>
  Public Sub SendCommand(ByVal CurEdt As Editor, ByVal CmdStr As String, ByVal CmdAct As Boolean, ByVal CmdWrp As Boolean, ByVal CmdEch As Boolean)
    CurEdt.Document.SendStringToExecute(CmdStr, CmdAct, CmdWrp, CmdEch)
  End Sub

  ''' <summary>Purges every unused named object of the drawing (the host's PURGE, all, no confirmation).</summary>
  Public Sub PurgeAll(ByVal CurEdt As Editor)
    SendCommand(CurEdt, "_.-PURGE _All * _No" & vbCr, False, True, False)
  End Sub

  ''' <summary>Zooms the drawing to its extents.</summary>
  Public Sub ZoomExtents(ByVal CurEdt As Editor)
    SendCommand(CurEdt, "_.ZOOM _Extents" & vbCr, False, True, False)
  End Sub

  ''' <summary>Loads a lisp file into the host when it exists.</summary>
  Public Sub LoadLisp(ByVal LspFil As String)
    If IO.File.Exists(LspFil) Then
      SendCommand(ActEdt, "(load " & Chr(34) & LspFil.Replace("\", "/") & Chr(34) & ")" & vbCr, False, True, False)
    End If
  End Sub

  ''' <summary>The screen rectangle of the host's main window.</summary>
  Public Function WindowsRect(ByVal CurEdt As Editor) As Rectangle
    Dim WinPos As Point = Application.MainWindow.GetLocation
    Dim WinSiz As Size = Application.MainWindow.GetSize
    Return New Rectangle(WinPos, WinSiz)
  End Function
End Module
