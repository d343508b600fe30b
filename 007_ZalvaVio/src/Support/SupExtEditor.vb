Imports Teigha.Geometry
Imports Teigha.DatabaseServices
Imports Bricscad.ApplicationServices
Imports Bricscad.EditorInput
Imports System.Runtime.CompilerServices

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
  <Extension()>
  Public Sub EchoString(ByVal CurEdt As Editor, ByVal EchStr As String, ByVal LinEnd As Boolean)
    CurEdt.WriteMessage(IIf(EchoOpen, vbCr, vbLf) & EchStr)
    EchoOpen = Not LinEnd
  End Sub

  ''' <summary>Sets the help topic that F1 shows while the command runs; "" is the command's own page.</summary>
  <Extension()>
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
  <Extension()>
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
      SendCommand(ActEdt, "(load " & ControlChars.Quote & LspFil.Replace("\", "/") & ControlChars.Quote & ")" & vbCr, False, True, False)
    End If
  End Sub

  ''' <summary>The screen rectangle of the host's main window.</summary>
  Public Function WindowsRect(ByVal CurEdt As Editor) As Rectangle
    Dim WinPos As Point = Application.MainWindow.GetLocation
    Dim WinSiz As Size = Application.MainWindow.GetSize
    Return New Rectangle(WinPos, WinSiz)
  End Function
  Private PrgMsg As String = ""                         'Text of the running progress meter
  Private PrgMax As Integer = 0                         'Steps of the running progress meter
  Private PrgPos As Integer = 0                         'Steps done
  Private PrgPct As Integer = -1                        'Percentage last shown

  ''' <summary>Host products that the files tell apart.</summary>
  Public Enum ProductEnum
    Other = 0
    AutoCAD = 1
    IntelliCAD = 2
  End Enum

  ''' <summary>The active document.</summary>
  Public ReadOnly Property ActDoc As Document
    Get
      Return Application.DocumentManager.MdiActiveDocument
    End Get
  End Property

  ''' <summary>The running (top) transaction of the active drawing.</summary>
  Public ReadOnly Property ActTrn As Transaction
    Get
      Return ActDoc.Database.TransactionManager.TopTransaction
    End Get
  End Property

  ''' <summary>The current space (model or paper) of the active drawing, opened for write in the running transaction.</summary>
  Public ReadOnly Property ActSpc As BlockTableRecord
    Get
      Return ActTrn.GetObject(ActDoc.Database.CurrentSpaceId, OpenMode.ForWrite)
    End Get
  End Property

  ''' <summary>Opens the help page of a topic (a page name, ".htm" optional; "@" and "!" mark the index and setting pages) from the Help folder beside the plug-in, through the host's help call.</summary>
  <Extension()>
  Public Sub ShowHelp(ByVal CurEdt As Editor, ByVal HlpTpc As String)
    Dim PagNam As String = HlpTpc.TrimStart("@"c, "!"c)
    If PagNam = "" Then PagNam = "index"
    If IO.Path.GetExtension(PagNam) = "" Then PagNam &= ".htm"
    Application.ShowHelp(IO.Path.Combine(IO.Path.GetDirectoryName(GetType(SupExtEditor).Assembly.Location), "Help", PagNam))
  End Sub

  ''' <summary>True when the host shows its dark colour theme (COLORTHEME 0).</summary>
  <Extension()>
  Public Function DarkTheme(ByVal CurEdt As Editor) As Boolean
    Return CInt(Application.GetSystemVariable("COLORTHEME")) = 0
  End Function

  ''' <summary>Starts a progress meter of MaxCnt steps on the command line.</summary>
  <Extension()>
  Public Sub ProgressInit(ByVal CurEdt As Editor, ByVal PrgTxt As String, ByVal MaxCnt As Integer)
    PrgMsg = PrgTxt : PrgMax = MaxCnt : PrgPos = 0 : PrgPct = -1
    ProgressShow(CurEdt)
  End Sub

  ''' <summary>Moves the progress meter one step on.</summary>
  <Extension()>
  Public Sub ProgressBump(ByVal CurEdt As Editor)
    PrgPos += 1
    ProgressShow(CurEdt)
  End Sub

  ''' <summary>Ends the progress meter.</summary>
  <Extension()>
  Public Sub ProgressStop(ByVal CurEdt As Editor)
    If PrgMax > 0 Then EchoString(CurEdt, PrgMsg & " Done.", True)
    PrgMsg = "" : PrgMax = 0 : PrgPos = 0 : PrgPct = -1
  End Sub

  ''' <summary>Shows the meter's percentage when it has moved on by a tenth.</summary>
  Private Sub ProgressShow(ByVal CurEdt As Editor)
    If PrgMax <= 0 Then Exit Sub
    Dim CurPct As Integer = (Math.Min(PrgPos, PrgMax) * 10 \ PrgMax) * 10
    If CurPct = PrgPct Then Exit Sub
    PrgPct = CurPct
    EchoString(CurEdt, PrgMsg & " " & CurPct & "%", False)
  End Sub

  ''' <summary>The number of decimals of linear units (LUPREC).</summary>
  <Extension()>
  Public Function Decimals(ByVal CurEdt As Editor) As Integer
    Return CInt(Application.GetSystemVariable("LUPREC"))
  End Function

  ''' <summary>The host's release number (ACADVER), e.g. 23.1.</summary>
  <Extension()>
  Public Function VersionNum(ByVal CurEdt As Editor) As Double
    Return Val(CStr(Application.GetSystemVariable("ACADVER")))
  End Function

  ''' <summary>The host product the plug-in runs in, by its PRODUCT name.</summary>
  <Extension()>
  Public Function ProductType(ByVal CurEdt As Editor) As ProductEnum
    Dim PrdNam As String = CStr(Application.GetSystemVariable("PRODUCT")).ToUpper
    If PrdNam.Contains("AUTOCAD") Then Return ProductEnum.AutoCAD
    If PrdNam.Contains("INTELLICAD") Then Return ProductEnum.IntelliCAD
    Return ProductEnum.Other
  End Function

  ''' <summary>Hides a dialog while the user works in the drawing (no caller sets the flag).</summary>
  <Extension()>
  Public Sub FormHide(ByVal CurEdt As Editor, ByVal CurFrm As Form, ByVal FlgVal As Boolean)
    CurFrm.Hide()
  End Sub

  ''' <summary>Shows a dialog hidden by FormHide again (no caller sets the flag).</summary>
  <Extension()>
  Public Sub FormShow(ByVal CurEdt As Editor, ByVal CurFrm As Form, ByVal FlgVal As Boolean)
    CurFrm.Show()
    CurFrm.Activate()
  End Sub

  ''' <summary>
  ''' The release number of the host that writes a drawing file's format ("AC1032" is 22); the host's
  ''' own drawing files read as its newest; 0 when unknown or unreadable.
  ''' </summary>
  Public Function DwgVersInt(ByVal DwgFil As String) As Double
    Dim HedStr As String = ""
    Try
      Using FilStr As New IO.FileStream(DwgFil, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite)
        Dim HedByt(5) As Byte
        Dim RedCnt As Integer = FilStr.Read(HedByt, 0, 6)
        HedStr = Text.Encoding.ASCII.GetString(HedByt, 0, RedCnt)
      End Using
    Catch Exc As System.Exception
      Return 0
    End Try
    Select Case HedStr
      Case "AC1015" : Return 15
      Case "AC1018" : Return 16
      Case "AC1021" : Return 17
      Case "AC1024" : Return 18
      Case "AC1027" : Return 19
      Case "AC1032" : Return 22
      Case "CADHOS" : Return DwgVersMax()
    End Select
    Return 0
  End Function

  ''' <summary>The name of a drawing file's format, e.g. "AC1032 (2018)"; "" when unknown.</summary>
  Public Function DwgVersStr(ByVal DwgFil As String) As String
    Select Case DwgVersInt(DwgFil)
      Case 15 : Return "AC1015 (2000)"
      Case 16 : Return "AC1018 (2004)"
      Case 17 : Return "AC1021 (2007)"
      Case 18 : Return "AC1024 (2010)"
      Case 19 : Return "AC1027 (2013)"
      Case 22 : Return "AC1032 (2018)"
    End Select
    Return ""
  End Function

  ''' <summary>The release number of the newest drawing format that the host writes (DwgVersion AC1032).</summary>
  Public Function DwgVersMax() As Double
    Return 22
  End Function

  ''' <summary>The folder of the editor's drawing.</summary>
  <Extension()>
  Public Function DwgPath(ByVal CurEdt As Editor) As String
    Return IO.Path.GetDirectoryName(CurEdt.Document.Name)
  End Function

  ''' <summary>The full file name of the editor's drawing.</summary>
  <Extension()>
  Public Function DwgFull(ByVal CurEdt As Editor) As String
    Return CurEdt.Document.Name
  End Function

  ''' <summary>The file name of the editor's drawing, without its folder.</summary>
  <Extension()>
  Public Function DwgName(ByVal CurEdt As Editor) As String
    Return IO.Path.GetFileName(CurEdt.Document.Name)
  End Function

  ''' <summary>The drawing's fingerprint guid, the same in its copies.</summary>
  <Extension()>
  Public Function DwgGuid(ByVal CurEdt As Editor) As String
    Return CurEdt.Document.Database.FingerprintGuid
  End Function

  ''' <summary>The full names of the open drawings.</summary>
  <Extension()>
  Public Function Documents(ByVal CurEdt As Editor) As List(Of String)
    Documents = New List(Of String)
    For Each CurDoc As Document In Application.DocumentManager
      Documents.Add(CurDoc.Name)
    Next
  End Function

  ''' <summary>The number of open drawings.</summary>
  <Extension()>
  Public Function DocumentCount(ByVal CurEdt As Editor) As Integer
    Return Application.DocumentManager.Count
  End Function

  ''' <summary>Saves every open drawing that has a name of its own; returns the number saved.</summary>
  <Extension()>
  Public Function SaveAll(ByVal CurEdt As Editor) As Integer
    SaveAll = 0
    For Each CurDoc As Document In Application.DocumentManager
      If CurDoc.IsNamedDrawing Then
        Using DocLck As DocumentLock = CurDoc.LockDocument
          CurDoc.Database.SaveAs(CurDoc.Name, DwgVersion.Current)
        End Using
        SaveAll += 1
      End If
    Next
  End Function

  ''' <summary>The layer current in the active drawing (CLAYER).</summary>
  Public Function ActiveLayer() As String
    Return CStr(Application.GetSystemVariable("CLAYER"))
  End Function

  ''' <summary>The names of the drawing's layouts (Model included), in tab order.</summary>
  <Extension()>
  Public Function LayoutList(ByVal CurEdt As Editor) As List(Of String)
    Dim CurDbs As Database = CurEdt.Document.Database
    Dim LyoSor As New SortedList(Of Integer, String)
    Using CurTrn As Transaction = CurDbs.TransactionManager.StartTransaction
      Dim LyoDic As DBDictionary = CurTrn.GetObject(CurDbs.LayoutDictionaryId, OpenMode.ForRead)
      For Each LyoEnt As DBDictionaryEntry In LyoDic
        Dim CurLyo As Layout = CurTrn.GetObject(LyoEnt.Value, OpenMode.ForRead)
        LyoSor.Add(CurLyo.TabOrder, CurLyo.LayoutName)
      Next
      CurTrn.Commit()
    End Using
    Return LyoSor.Values.ToList
  End Function

  ''' <summary>Deletes a layout of the editor's drawing.</summary>
  <Extension()>
  Public Sub LayoutDelete(ByVal CurEdt As Editor, ByVal LyoNam As String)
    Using DocLck As DocumentLock = CurEdt.Document.LockDocument
      LayoutManager.Current.DeleteLayout(LyoNam)
    End Using
  End Sub

  ''' <summary>Renames a layout of the editor's drawing.</summary>
  <Extension()>
  Public Sub LayoutRename(ByVal CurEdt As Editor, ByVal OldNam As String, ByVal NewNam As String)
    Using DocLck As DocumentLock = CurEdt.Document.LockDocument
      LayoutManager.Current.RenameLayout(OldNam, NewNam)
    End Using
  End Sub

  ''' <summary>Zooms the view to a window, widened on each side by a fraction of its size.</summary>
  <Extension()>
  Public Sub ZoomWindow(ByVal CurEdt As Editor, ByVal MinPnt As Teigha.Geometry.Point3d, ByVal MaxPnt As Teigha.Geometry.Point3d, ByVal BufFac As Double)
    Dim BufX As Double = (MaxPnt.X - MinPnt.X) * BufFac
    Dim BufY As Double = (MaxPnt.Y - MinPnt.Y) * BufFac
    Dim PntStr As Func(Of Double, Double, String) = Function(X, Y) X.ToString(Globalization.CultureInfo.InvariantCulture) & "," & Y.ToString(Globalization.CultureInfo.InvariantCulture)
    SendCommand(CurEdt, "_.ZOOM _Window " & PntStr(MinPnt.X - BufX, MinPnt.Y - BufY) & " " & PntStr(MaxPnt.X + BufX, MaxPnt.Y + BufY) & vbCr, False, True, False)
  End Sub

  ''' <summary>Zooms to the whole drawing.</summary>
  <Extension()>
  Public Sub ZoomAll(ByVal CurEdt As Editor)
    SendCommand(CurEdt, "_.ZOOM _All" & vbCr, False, True, False)
  End Sub


  ''' <summary>True when the drawing holds raster images.</summary>
  <Extension()>
  Public Function HasImages(ByVal CurEdt As Editor) As Boolean
    Dim SelRes As PromptSelectionResult = CurEdt.SelectAll(New SelectionFilter(New TypedValue() {New TypedValue(DxfCode.Start, "IMAGE")}))
    Return SelRes.Status = PromptStatus.OK
  End Function

  ''' <summary>Redisplays the drawing (callers pass Nothing and 1 for the objects and the mode).</summary>
  <Extension()>
  Public Sub Redraw(ByVal CurEdt As Editor, ByVal ObjOid As Object, ByVal RedMod As Integer)
    CurEdt.UpdateScreen()
  End Sub

  ''' <summary>The title of the host's main window (for AppActivate).</summary>
  <Extension()>
  Public Function Caption(ByVal CurEdt As Editor) As String
    Return CStr(Application.GetSystemVariable("PRODUCT")) & " - [" & IO.Path.GetFileName(CurEdt.Document.Name) & "]"
  End Function
  ''' <summary>The host's automation ProgId (e.g. "CadHost.Application") for GetActiveObject.</summary>
  <Extension()>
  Public Function ComAppString(ByVal CurEdt As Editor) As String
    Return CStr(Application.GetSystemVariable("PRODUCT")) & ".Application"
  End Function

  ''' <summary>Drawing units per screen pixel in the current view.</summary>
  Private Function PixelSize(ByVal CurEdt As Editor) As Double
    Return CurEdt.GetCurrentView.Height / Math.Max(Application.MainWindow.GetSize.Height, 1)
  End Function

  ''' <summary>The point Dis from BasPnt at the azimuth Azi (degrees clockwise from north).</summary>
  Private Function AziPoint(ByVal BasPnt As Point3d, ByVal Azi As Double, ByVal Dis As Double) As Point3d
    Dim AngRad As Double = Azi * Math.PI / 180.0
    Return New Point3d(BasPnt.X + Dis * Math.Sin(AngRad), BasPnt.Y + Dis * Math.Cos(AngRad), BasPnt.Z)
  End Function

  ''' <summary>Draws temporary vectors through the points, back to the first when closed.</summary>
  Private Sub DrawPath(ByVal CurEdt As Editor, ByVal PntLst As IList(Of Point3d), ByVal PthClo As Boolean, ByVal ClrIdx As Integer)
    For PntIdx As Integer = 0 To PntLst.Count - 2
      CurEdt.DrawVector(PntLst(PntIdx), PntLst(PntIdx + 1), ClrIdx, False)
    Next
    If PthClo AndAlso PntLst.Count > 2 Then CurEdt.DrawVector(PntLst(PntLst.Count - 1), PntLst(0), ClrIdx, False)
  End Sub

  ''' <summary>A temporary line between two points in a colour (index), cleared by DrawClear.</summary>
  <Extension()>
  Public Sub DrawLine(ByVal CurEdt As Editor, ByVal BegPnt As Point3d, ByVal EndPnt As Point3d, ByVal ClrIdx As Integer)
    CurEdt.DrawVector(BegPnt, EndPnt, ClrIdx, False)
  End Sub

  ''' <summary>Temporary lines joining the points in turn.</summary>
  <Extension()>
  Public Sub DrawLines(ByVal CurEdt As Editor, ByVal PntLst As List(Of Point3d), ByVal ClrIdx As Integer)
    DrawPath(CurEdt, PntLst, False, ClrIdx)
  End Sub

  ''' <summary>A temporary dot marker (a small octagon, yellow) SymSiz pixels across.</summary>
  <Extension()>
  Public Sub DrawDot(ByVal CurEdt As Editor, ByVal CenPnt As Point3d, ByVal SymSiz As Integer)
    Dim RadDis As Double = SymSiz * PixelSize(CurEdt) / 2
    DrawPath(CurEdt, Enumerable.Range(0, 8).Select(Function(Idx) AziPoint(CenPnt, 22.5 + Idx * 45, RadDis)).ToList, True, 2)
  End Sub

  ''' <summary>A temporary triangle marker (green, point up) SymSiz pixels high.</summary>
  <Extension()>
  Public Sub DrawTriangle(ByVal CurEdt As Editor, ByVal CenPnt As Point3d, ByVal SymSiz As Integer)
    Dim RadDis As Double = SymSiz * PixelSize(CurEdt) / 2
    DrawPath(CurEdt, {AziPoint(CenPnt, 0, RadDis), AziPoint(CenPnt, 120, RadDis), AziPoint(CenPnt, 240, RadDis)}, True, 3)
  End Sub

  ''' <summary>A temporary square marker (cyan) SymSiz pixels across.</summary>
  <Extension()>
  Public Sub DrawSquare(ByVal CurEdt As Editor, ByVal CenPnt As Point3d, ByVal SymSiz As Integer)
    Dim RadDis As Double = SymSiz * PixelSize(CurEdt) / 2
    DrawPath(CurEdt, {CenPnt + New Vector3d(-RadDis, -RadDis, 0), CenPnt + New Vector3d(-RadDis, RadDis, 0),
                      CenPnt + New Vector3d(RadDis, RadDis, 0), CenPnt + New Vector3d(RadDis, -RadDis, 0)}, True, 4)
  End Sub

  ''' <summary>A temporary plus marker (red) SymSiz pixels across.</summary>
  <Extension()>
  Public Sub DrawPlus(ByVal CurEdt As Editor, ByVal CenPnt As Point3d, ByVal SymSiz As Integer)
    Dim RadDis As Double = SymSiz * PixelSize(CurEdt) / 2
    CurEdt.DrawVector(AziPoint(CenPnt, 270, RadDis), AziPoint(CenPnt, 90, RadDis), 1, False)
    CurEdt.DrawVector(AziPoint(CenPnt, 180, RadDis), AziPoint(CenPnt, 0, RadDis), 1, False)
  End Sub

  ''' <summary>A temporary arrow (magenta) from the point along the azimuth (degrees clockwise from north), SymSiz pixels long.</summary>
  <Extension()>
  Public Sub DrawArrow(ByVal CurEdt As Editor, ByVal BasPnt As Point3d, ByVal AziAng As Double, ByVal SymSiz As Integer)
    Dim LenDis As Double = SymSiz * PixelSize(CurEdt)
    Dim TipPnt As Point3d = AziPoint(BasPnt, AziAng, LenDis)
    CurEdt.DrawVector(BasPnt, TipPnt, 6, False)
    CurEdt.DrawVector(TipPnt, AziPoint(TipPnt, AziAng + 150, LenDis / 3), 6, False)
    CurEdt.DrawVector(TipPnt, AziPoint(TipPnt, AziAng - 150, LenDis / 3), 6, False)
  End Sub

  ''' <summary>A temporary pointer (a narrow triangle, magenta) at the point facing the azimuth, SymSiz pixels long.</summary>
  <Extension()>
  Public Sub DrawPointer(ByVal CurEdt As Editor, ByVal BasPnt As Point3d, ByVal AziAng As Double, ByVal SymSiz As Integer)
    Dim LenDis As Double = SymSiz * PixelSize(CurEdt)
    DrawPath(CurEdt, {AziPoint(BasPnt, AziAng, LenDis), AziPoint(BasPnt, AziAng + 90, LenDis / 4), AziPoint(BasPnt, AziAng - 90, LenDis / 4)}, True, 6)
  End Sub

  ''' <summary>
  ''' Temporary text: the box that the text (lines broken by \P) fills, of the height given, centred
  ''' on the point and turned by the rotation (radians), in a colour (index).
  ''' </summary>
  <Extension()>
  Public Sub DrawText(ByVal CurEdt As Editor, ByVal CenPnt As Point3d, ByVal TxtStr As String, ByVal TxtHgt As Double, ByVal TxtRot As Double, ByVal ClrIdx As Integer)
    Dim TxtLin() As String = TxtStr.Split({"\P"}, StringSplitOptions.None)
    Dim HlfWid As Double = TxtLin.Max(Function(Lin) Lin.Length) * TxtHgt * 0.8 / 2
    Dim HlfHgt As Double = (TxtLin.Length * TxtHgt * 1.6 - TxtHgt * 0.6) / 2
    Dim RotMat As Matrix3d = Matrix3d.Rotation(TxtRot, Vector3d.ZAxis, CenPnt)
    DrawPath(CurEdt, {CenPnt + New Vector3d(-HlfWid, -HlfHgt, 0), CenPnt + New Vector3d(-HlfWid, HlfHgt, 0),
                      CenPnt + New Vector3d(HlfWid, HlfHgt, 0), CenPnt + New Vector3d(HlfWid, -HlfHgt, 0)}.Select(Function(Pnt) Pnt.TransformBy(RotMat)).ToList, True, ClrIdx)
  End Sub

  ''' <summary>
  ''' Snaps the point with an object snap ("_nea", "_mid", "_end", "_cen"). With RetNul a point
  ''' that doesn't snap gives Nothing (the origin, which IsValid turns down); else the point itself.
  ''' </summary>
  Public Function GetOsnap(ByVal CurEdt As Editor, ByVal CurPnt As Point3d, ByVal SnpMod As String, ByVal RetNul As Boolean) As Point3d
    Dim SnpPnt As Point3d = CurEdt.Snap(SnpMod, CurPnt)
    If Double.IsNaN(SnpPnt.X) Then Return IIf(RetNul, Nothing, CurPnt)
    Return SnpPnt
  End Function

  ''' <summary>Drags the selected objects from the base point to a point given; True when they were moved.</summary>
  Public Function DragMove(ByVal CurEdt As Editor, ByVal SelSet As SelectionSet, ByVal BasPnt As Point3d) As Boolean
    Dim PntOpt As New PromptPointOptions(vbLf & "Specify destination point:") With {.UseBasePoint = True, .BasePoint = BasPnt, .UseDashedLine = True}
    Dim PntRes As PromptPointResult = CurEdt.GetPoint(PntOpt)
    If PntRes.Status <> PromptStatus.OK Then Return False
    Dim MovMat As Matrix3d = Matrix3d.Displacement(BasPnt.GetVectorTo(PntRes.Value))
    Using MovTrn As Transaction = CurEdt.Document.Database.TransactionManager.StartTransaction
      For Each ObjOid As ObjectId In SelSet.GetObjectIds
        CType(MovTrn.GetObject(ObjOid, OpenMode.ForWrite), Entity).TransformBy(MovMat)
      Next
      MovTrn.Commit()
    End Using
    Return True
  End Function

  ''' <summary>A drawing's summary properties, read from its file without opening it in the editor.</summary>
  Public Class DsProps
    Public Title As String = ""
    Public Subject As String = ""
    Public Author As String = ""
    Public Keywords As String = ""
    Public Comments As String = ""
    Public HyperlinkBase As String = ""
    Public Created As String = ""
    Public Modified As String = ""
    Public LastSavedBy As String = ""
    Public RevisionNumber As String = ""
    Public TotalEditingTime As String = ""
    Public Custom() As String = {}                      'Custom properties as "Name=Value"
  End Class

  ''' <summary>Reads a drawing file's summary properties into DwgPrp; False when the file can't be read.</summary>
  Public Function DwgPropDirect(ByVal DwgFil As String, ByRef DwgPrp As DsProps) As Boolean
    DwgPrp = New DsProps
    If Not IO.File.Exists(DwgFil) Then Return False
    Try
      Using SidDbs As New Database(False, True)
        SidDbs.ReadDwgFile(DwgFil, IO.FileShare.Read, True, "")
        Dim SumInf As New DatabaseSummaryInfoBuilder(SidDbs.SummaryInfo)
        With DwgPrp
          .Title = SumInf.Title : .Subject = SumInf.Subject : .Author = SumInf.Author
          .Keywords = SumInf.Keywords : .Comments = SumInf.Comments
          .LastSavedBy = SumInf.LastSavedBy : .RevisionNumber = SumInf.RevisionNumber
          .Created = IO.File.GetCreationTime(DwgFil).ToString
          .Modified = IO.File.GetLastWriteTime(DwgFil).ToString
          Dim CusLst As New List(Of String)
          For Each CusEnt As DictionaryEntry In SumInf.CustomPropertyTable
            CusLst.Add(CusEnt.Key & "=" & CusEnt.Value)
          Next
          .Custom = CusLst.ToArray
        End With
      End Using
      Return True
    Catch Exc As System.Exception
      Return False
    End Try
  End Function

  ''' <summary>
  ''' A preview of a drawing file: the lines, polylines, circles and arcs of its model space drawn
  ''' black on white, 256 pixels square times the scale; Nothing when the file can't be read or holds none.
  ''' </summary>
  Public Function DwgBitmap(ByVal DwgFil As String, ByVal SclFac As Single) As Bitmap
    If Not IO.File.Exists(DwgFil) Then Return Nothing
    Try
      Using SidDbs As New Database(False, True)
        SidDbs.ReadDwgFile(DwgFil, IO.FileShare.Read, True, "")
        Dim PthLst As New List(Of List(Of Point3d))
        Using SidTrn As Transaction = SidDbs.TransactionManager.StartTransaction
          Dim BlkTbl As BlockTable = SidTrn.GetObject(SidDbs.BlockTableId, OpenMode.ForRead)
          For Each EntOid As ObjectId In CType(SidTrn.GetObject(BlkTbl(BlockTableRecord.ModelSpace), OpenMode.ForRead), BlockTableRecord)
            Dim CurEnt As DBObject = SidTrn.GetObject(EntOid, OpenMode.ForRead)
            Select Case True
              Case TypeOf CurEnt Is Line
                PthLst.Add(New List(Of Point3d) From {CType(CurEnt, Line).StartPoint, CType(CurEnt, Line).EndPoint})
              Case TypeOf CurEnt Is Polyline
                Dim CurPln As Polyline = CurEnt
                Dim PlnPts As List(Of Point3d) = Enumerable.Range(0, CurPln.NumberOfVertices).Select(Function(Idx) CurPln.GetPoint3dAt(Idx)).ToList
                If CurPln.Closed AndAlso PlnPts.Count > 0 Then PlnPts.Add(PlnPts(0))
                PthLst.Add(PlnPts)
              Case TypeOf CurEnt Is Circle
                Dim CurCir As Circle = CurEnt
                PthLst.Add(Enumerable.Range(0, 37).Select(Function(Idx) CurCir.Center + New Vector3d(Math.Cos(Idx * Math.PI / 18), Math.Sin(Idx * Math.PI / 18), 0) * CurCir.Radius).ToList)
              Case TypeOf CurEnt Is Arc
                Dim CurArc As Arc = CurEnt
                PthLst.Add(Enumerable.Range(0, 19).Select(Function(Idx) CurArc.Center + New Vector3d(Math.Cos(CurArc.StartAngle + CurArc.TotalAngle * Idx / 18), Math.Sin(CurArc.StartAngle + CurArc.TotalAngle * Idx / 18), 0) * CurArc.Radius).ToList)
            End Select
          Next
          SidTrn.Commit()
        End Using
        Dim AllPts As List(Of Point3d) = PthLst.SelectMany(Function(Pth) Pth).ToList
        If AllPts.Count = 0 Then Return Nothing
        Dim MinX As Double = AllPts.Min(Function(Pnt) Pnt.X), MaxX As Double = AllPts.Max(Function(Pnt) Pnt.X)
        Dim MinY As Double = AllPts.Min(Function(Pnt) Pnt.Y), MaxY As Double = AllPts.Max(Function(Pnt) Pnt.Y)
        Dim BmpSiz As Integer = Math.Max(CInt(256 * SclFac), 8)
        Dim ScaVal As Double = (BmpSiz - 4) / Math.Max(Math.Max(MaxX - MinX, MaxY - MinY), 0.000001)
        Dim DwgBmp As New Bitmap(BmpSiz, BmpSiz)
        Using BmpGrf As Graphics = Graphics.FromImage(DwgBmp)
          BmpGrf.Clear(System.Drawing.Color.White)
          For Each Pth As List(Of Point3d) In PthLst.Where(Function(P) P.Count > 1)
            BmpGrf.DrawLines(Pens.Black, Pth.Select(Function(Pnt) New PointF(CSng(2 + (Pnt.X - MinX) * ScaVal), CSng(BmpSiz - 2 - (Pnt.Y - MinY) * ScaVal))).ToArray)
          Next
        End Using
        Return DwgBmp
      End Using
    Catch Exc As System.Exception
      Return Nothing
    End Try
  End Function

  ''' <summary>The current colour (CECOLOR) as an index: 256 ByLayer, 0 ByBlock.</summary>
  Public Function ActiveColor() As Integer
    Dim ClrStr As String = CStr(Application.GetSystemVariable("CECOLOR")).Trim.ToUpper
    Select Case ClrStr
      Case "BYLAYER" : Return 256
      Case "BYBLOCK" : Return 0
    End Select
    Dim ClrIdx As Integer
    If Integer.TryParse(ClrStr, ClrIdx) Then Return ClrIdx
    Return 256
  End Function

  ''' <summary>Copies a layout under a new name; with RepExs a layout of that name is deleted first.</summary>
  Public Sub LayoutCopy(ByVal CurEdt As Editor, ByVal SrcNam As String, ByVal DesNam As String, ByVal RepExs As Boolean)
    If RepExs AndAlso LayoutList(CurEdt).Any(Function(Nam) String.Equals(Nam, DesNam, StringComparison.OrdinalIgnoreCase)) Then
      LayoutManager.Current.DeleteLayout(DesNam)
    End If
    LayoutManager.Current.CopyLayout(SrcNam, DesNam)
  End Sub

  ''' <summary>Shows the text screen (the command history).</summary>
  <Extension()>
  Public Sub ShowTextScreen(ByVal CurEdt As Editor)
    Application.DisplayTextScreen = True
  End Sub

  ''' <summary>Writes a fresh command prompt (after a dialog or a report on the command line).</summary>
  <Extension()>
  Public Sub ShowPrompt(ByVal CurEdt As Editor)
    CurEdt.PostCommandPrompt()
  End Sub

  ''' <summary>The release names of the drawing formats that the host saves ("2000" ... "2018").</summary>
  Public Function SaveFormats(ByVal CurEdt As Editor) As List(Of String)
    Dim RelDic As New Dictionary(Of String, String) From {{"AC1015", "2000"}, {"AC1018", "2004"}, {"AC1021", "2007"}, {"AC1024", "2010"}, {"AC1027", "2013"}, {"AC1032", "2018"}}
    Return [Enum].GetNames(GetType(DwgVersion)).Where(Function(Nam) RelDic.ContainsKey(Nam)).Select(Function(Nam) RelDic(Nam)).ToList
  End Function

  ''' <summary>The corners of the current view: lower left, upper left, upper right, lower right.</summary>
  Public Function CurrWindow(ByVal CurEdt As Editor) As List(Of Point3d)
    Dim CurExt As Extents3d = CurrExtents(CurEdt)
    Return New List(Of Point3d) From {CurExt.MinPoint, New Point3d(CurExt.MinPoint.X, CurExt.MaxPoint.Y, 0), CurExt.MaxPoint, New Point3d(CurExt.MaxPoint.X, CurExt.MinPoint.Y, 0)}
  End Function

  ''' <summary>The box that the current view shows.</summary>
  Public Function CurrExtents(ByVal CurEdt As Editor) As Extents3d
    Dim CurVew As ViewTableRecord = CurEdt.GetCurrentView
    Dim CenPnt As Point2d = CurVew.CenterPoint
    Return New Extents3d(New Point3d(CenPnt.X - CurVew.Width / 2, CenPnt.Y - CurVew.Height / 2, 0), New Point3d(CenPnt.X + CurVew.Width / 2, CenPnt.Y + CurVew.Height / 2, 0))
  End Function

  ''' <summary>The extents of the entities of the current space (the origin box when there are none).</summary>
  Public Function Extents(ByVal CurEdt As Editor) As Extents3d
    Dim SelRes As PromptSelectionResult = CurEdt.SelectAll()
    If SelRes.Status <> PromptStatus.OK Then Return New Extents3d(Point3d.Origin, Point3d.Origin)
    Return Extents(CurEdt, New List(Of ObjectId)(SelRes.Value.GetObjectIds))
  End Function

  ''' <summary>The extents of the objects given (those without extents left out).</summary>
  Public Function Extents(ByVal CurEdt As Editor, ByVal OidLst As List(Of ObjectId)) As Extents3d
    Dim RetExt As Extents3d? = Nothing
    Using ExtTrn As Transaction = CurEdt.Document.Database.TransactionManager.StartTransaction
      For Each ObjOid As ObjectId In OidLst
        Try
          Dim ObjExt As Extents3d = CType(ExtTrn.GetObject(ObjOid, OpenMode.ForRead), Entity).GeometricExtents
          If RetExt.HasValue Then ObjExt.AddExtents(RetExt.Value)
          RetExt = ObjExt
        Catch Exc As Teigha.Runtime.Exception
        End Try
      Next
      ExtTrn.Commit()
    End Using
    Return If(RetExt, New Extents3d(Point3d.Origin, Point3d.Origin))
  End Function

  ''' <summary>The host's program folder, with a closing separator.</summary>
  Public Function EnginePath(ByVal CurEdt As Editor) As String
    Return IO.Path.GetDirectoryName(GetType(Application).Assembly.Location) & IO.Path.DirectorySeparatorChar
  End Function

  ''' <summary>True when the text may stand in a symbol name (layer, block, style ...): none of &lt;&gt;/\":;?*|,=` and no closing space.</summary>
  Public Function ValidName(ByVal CurEdt As Editor, ByVal NamStr As String) As Boolean
    Return NamStr.IndexOfAny("<>/\"":;?*|,=`".ToCharArray) < 0 AndAlso Not NamStr.EndsWith(" ")
  End Function

  ''' <summary>Sends a point to the running command as typed input; False when the host refuses it.</summary>
  Public Function PumpPntString(ByVal CurEdt As Editor, ByVal CurPnt As Point3d) As Boolean
    Try
      Dim InvCul As Globalization.CultureInfo = Globalization.CultureInfo.InvariantCulture
      SendCommand(CurEdt, CurPnt.X.ToString("R", InvCul) & "," & CurPnt.Y.ToString("R", InvCul) & "," & CurPnt.Z.ToString("R", InvCul) & vbCr, False, False, False)
      Return True
    Catch Exc As System.Exception
      Return False
    End Try
  End Function

  ''' <summary>Highlights the objects.</summary>
  Public Sub Highlight(ByVal CurEdt As Editor, ByVal OidLst As List(Of ObjectId))
    Using HltTrn As Transaction = CurEdt.Document.Database.TransactionManager.StartTransaction
      For Each ObjOid As ObjectId In OidLst
        Dim CurEnt As Entity = TryCast(HltTrn.GetObject(ObjOid, OpenMode.ForRead), Entity)
        If CurEnt IsNot Nothing Then CurEnt.Highlight()
      Next
      HltTrn.Commit()
    End Using
  End Sub

  ''' <summary>Makes the objects the pick-first selection.</summary>
  Public Sub SetSelection(ByVal CurEdt As Editor, ByVal OidLst As List(Of ObjectId))
    CurEdt.SetImpliedSelection(OidLst.ToArray)
  End Sub

  ''' <summary>The background colour of model space (BKGCOLOR, an RGB value).</summary>
  Public Function BackColor(ByVal CurEdt As Editor) As System.Drawing.Color
    Return System.Drawing.Color.FromArgb(255, System.Drawing.Color.FromArgb(CInt(Application.GetSystemVariable("BKGCOLOR"))))
  End Function

  ''' <summary>The folders of the support search path (SRCHPATH) that exist.</summary>
  Private Function SupportFolders(ByVal CurEdt As Editor) As List(Of String)
    Return SupportPath(CurEdt).Split(";"c).Select(Function(Pth) Pth.Trim).Where(Function(Pth) Pth <> "" AndAlso IO.Directory.Exists(Pth)).Distinct.ToList
  End Function

  ''' <summary>The files with the extension in the support search path folders, with SubDir in their subfolders too.</summary>
  Public Function FindFilesInPath(ByVal CurEdt As Editor, ByVal FilExt As String, ByVal SubDir As Boolean) As List(Of String)
    Dim RetLst As New List(Of String)
    For Each PthStr As String In SupportFolders(CurEdt)
      RetLst.AddRange(IO.Directory.GetFiles(PthStr, "*." & FilExt.TrimStart("."c), IIf(SubDir, IO.SearchOption.AllDirectories, IO.SearchOption.TopDirectoryOnly)))
    Next
    Return RetLst.Distinct.ToList
  End Function

  ''' <summary>The full name of the first file of that name in the drawing's folder or the support search path ("" when none); with SubDir in their subfolders too.</summary>
  Public Function FindInPath(ByVal CurEdt As Editor, ByVal FilNam As String, ByVal SubDir As Boolean) As String
    Dim PthLst As List(Of String) = SupportFolders(CurEdt)
    If Prefix(CurEdt) <> "" Then PthLst.Insert(0, Prefix(CurEdt))
    For Each PthStr As String In PthLst
      If IO.File.Exists(IO.Path.Combine(PthStr, FilNam)) Then Return IO.Path.Combine(PthStr, FilNam)
    Next
    If SubDir Then
      For Each PthStr As String In PthLst
        Dim FndLst() As String = IO.Directory.GetFiles(PthStr, FilNam, IO.SearchOption.AllDirectories)
        If FndLst.Length > 0 Then Return FndLst(0)
      Next
    End If
    Return ""
  End Function

  ''' <summary>The host's support file search path (SRCHPATH), folders split by ";".</summary>
  Public Function SupportPath(ByVal CurEdt As Editor) As String
    Return CStr(Application.GetSystemVariable("SRCHPATH"))
  End Function

  ''' <summary>The drawing's insertion units (INSUNITS, a UnitsValue).</summary>
  Public Function InsUnits(ByVal CurEdt As Editor) As Integer
    Return CInt(Application.GetSystemVariable("INSUNITS"))
  End Function

  ''' <summary>The drawing's folder (DWGPREFIX), "" for a drawing never saved.</summary>
  <Extension()>
  Public Function Prefix(ByVal CurEdt As Editor) As String
    Return CStr(Application.GetSystemVariable("DWGPREFIX"))
  End Function

  ''' <summary>Opens a drawing; with DocAct False the drawing that was active stays active. False when it fails to open.</summary>
  <Extension()>
  Public Function DwgOpen(ByVal CurEdt As Editor, ByVal DwgFil As String, ByVal DocAct As Boolean) As Boolean
    Dim CurDoc As Document = Application.DocumentManager.MdiActiveDocument
    Try
      Application.DocumentManager.Open(DwgFil, False)
    Catch ex As System.Exception
      EchoString(CurEdt, "DS> " & ex.Message, True)
      Return False
    End Try
    If Not DocAct AndAlso CurDoc IsNot Nothing Then Application.DocumentManager.MdiActiveDocument = CurDoc
    Return True
  End Function

  ''' <summary>Makes the open drawing of that full name the active one.</summary>
  <Extension()>
  Public Sub Activate(ByVal CurEdt As Editor, ByVal DwgFil As String)
    For Each CurDoc As Document In Application.DocumentManager
      If String.Equals(CurDoc.Name, DwgFil, StringComparison.OrdinalIgnoreCase) Then Application.DocumentManager.MdiActiveDocument = CurDoc
    Next
  End Sub

  ''' <summary>Attaches a drawing as an external reference at the origin of the current space, named after the file. False when it fails.</summary>
  <Extension()>
  Public Function Attach(ByVal CurEdt As Editor, ByVal DwgFil As String) As Boolean
    Dim Dbs As Database = CurEdt.Document.Database
    Try
      Using DocLck As DocumentLock = CurEdt.Document.LockDocument
        Using Trn As Transaction = Dbs.TransactionManager.StartTransaction
          Dim XrfOid As ObjectId = Dbs.AttachXref(DwgFil, IO.Path.GetFileNameWithoutExtension(DwgFil))
          Dim CurSpc As BlockTableRecord = Trn.GetObject(Dbs.CurrentSpaceId, OpenMode.ForWrite)
          Dim BlkRef As New BlockReference(Point3d.Origin, XrfOid)
          CurSpc.AppendEntity(BlkRef)
          Trn.AddNewlyCreatedDBObject(BlkRef, True)
          Trn.Commit()
        End Using
      End Using
      Return True
    Catch ex As System.Exception
      Return False
    End Try
  End Function

  ''' <summary>The default text height (TEXTSIZE).</summary>
  Public Function TextSize(ByVal CurEdt As Editor) As Double
    Return CDbl(Application.GetSystemVariable("TEXTSIZE"))
  End Function

  ''' <summary>
  ''' Lists the items numbered from 1 on the command line and asks for one: the result's Value is the
  ''' item's number (1-based, in list order).
  ''' </summary>
  Public Function ListSelect(ByVal CurEdt As Editor, ByVal ItmLst As List(Of String), ByVal PmtStr As String) As PromptIntegerResult
    For ItmIdx As Integer = 0 To ItmLst.Count - 1
      CurEdt.WriteMessage(vbLf & (ItmIdx + 1).ToString & ". " & ItmLst(ItmIdx))
    Next
    Dim IntOpt As New PromptIntegerOptions(vbLf & PmtStr)
    IntOpt.LowerLimit = 1
    IntOpt.UpperLimit = ItmLst.Count
    Return CurEdt.GetInteger(IntOpt)
  End Function
  ''' <summary>The release whose format the dialogs save drawings in: the newest that the host writes.</summary>
  Public Function SaveFormat(ByVal CurEdt As Editor) As String
    Return SaveFormats(CurEdt).Last
  End Function

  ''' <summary>
  ''' The objects of the given types (DXF names, comma separated) that the fence BegPnt-EndPnt
  ''' crosses, by the point where it crosses each (the crossing nearest BegPnt).
  ''' </summary>
  Public Function FencePoints(ByVal CurEdt As Editor, ByVal BegPnt As Point3d, ByVal EndPnt As Point3d, ByVal ObjTyp As String) As Dictionary(Of Point3d, ObjectId)
    Dim RetDic As New Dictionary(Of Point3d, ObjectId)
    Dim FncCol As New Point3dCollection From {BegPnt, EndPnt}
    Dim SelFlt As New SelectionFilter({New TypedValue(DxfCode.Start, ObjTyp)})
    Dim SelRes As PromptSelectionResult = CurEdt.SelectFence(FncCol, SelFlt)
    If SelRes.Status <> PromptStatus.OK Then Return RetDic
    Dim CurDbs As Database = CurEdt.Document.Database
    Using CurTrn As Transaction = CurDbs.TransactionManager.StartTransaction
      For Each CurOid As ObjectId In SelRes.Value.GetObjectIds
        Dim CurCrv As Curve = TryCast(CurTrn.GetObject(CurOid, OpenMode.ForRead), Curve)
        If CurCrv Is Nothing Then Continue For
        Dim PntLst As List(Of Point3d) = SupExt.SupExtCurve.Points(CurCrv)
        If CurCrv.Closed AndAlso PntLst.Count > 2 Then PntLst.Add(PntLst(0))
        Dim BstDis As Double = Double.MaxValue, BstPnt As Point3d
        For Ind As Integer = 0 To PntLst.Count - 2
          Dim A As Point3d = PntLst(Ind), B As Point3d = PntLst(Ind + 1)
          Dim D1X As Double = EndPnt.X - BegPnt.X, D1Y As Double = EndPnt.Y - BegPnt.Y
          Dim D2X As Double = B.X - A.X, D2Y As Double = B.Y - A.Y
          Dim Den As Double = D1X * D2Y - D1Y * D2X
          If Math.Abs(Den) < 0.000000001 Then Continue For
          Dim T As Double = ((A.X - BegPnt.X) * D2Y - (A.Y - BegPnt.Y) * D2X) / Den
          Dim U As Double = ((A.X - BegPnt.X) * D1Y - (A.Y - BegPnt.Y) * D1X) / Den
          If T < 0 OrElse T > 1 OrElse U < 0 OrElse U > 1 Then Continue For
          Dim CrsPnt As New Point3d(A.X + U * D2X, A.Y + U * D2Y, A.Z + U * (B.Z - A.Z))
          If T < BstDis Then BstDis = T : BstPnt = CrsPnt
        Next
        If BstDis < Double.MaxValue AndAlso Not RetDic.ContainsKey(BstPnt) Then RetDic.Add(BstPnt, CurOid)
      Next
      CurTrn.Commit()
    End Using
    Return RetDic
  End Function
  ''' <summary>
  ''' Brings the window of the title to the front (VB's AppActivate, which under Mono finds no
  ''' window): a form of this program with that title, or the host itself, whose caption is the
  ''' active drawing's (Caption); no such window throws as VB's does.
  ''' </summary>
  Public Sub AppActivate(ByVal Title As String)
    For Each OpnFrm As Form In System.Windows.Forms.Application.OpenForms
      If OpnFrm.Text = Title Then OpnFrm.Activate() : Exit Sub
    Next
    If Application.DocumentManager.MdiActiveDocument IsNot Nothing AndAlso Title = Caption(ActEdt) Then Exit Sub
    Throw New ArgumentException("Process '" & Title & "' was not found.")
  End Sub
  ''' <summary>
  ''' Runs a command line in the host at once (the host's synchronous command call): a text as it is,
  ''' or the items of an array (or a result buffer's values) as the command and its answers; OK when
  ''' the command ends.
  ''' </summary>
  Public Function RunCommand(ByVal CmdArg As Object) As PromptStatus
    Dim CmdLst() As Object
    If TypeOf CmdArg Is String Then
      CmdLst = {CStr(CmdArg).TrimEnd(ControlChars.Cr)}
    ElseIf TypeOf CmdArg Is ResultBuffer Then
      CmdLst = CType(CmdArg, ResultBuffer).AsArray.Select(Function(T) T.Value).ToArray
    Else
      CmdLst = CType(CmdArg, IEnumerable).Cast(Of Object).ToArray
    End If
    Return ActEdt.Command(CmdLst)
  End Function
  ''' <summary>Writes a passing status on the command line: the next echo takes its place (LinEnd False).</summary>
  <Extension()>
  Public Sub EchoString(ByVal CurEdt As Editor, ByVal EchStr As String)
    EchoString(CurEdt, EchStr, False)
  End Sub
End Module
