' Issue 8: the DwgCmdUtils jobs that ask for a folder or a file (backup folder, drawing collections,
' backups and recovery, drawing properties), behind the licence gate. Mono's own dialogs are
' answered by a timer of the test's thread, as typing a name and pressing the button does.
Imports System.Reflection
Imports System.Windows.Forms
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports CadApp = Bricscad.ApplicationServices.Application
Imports Document = Bricscad.ApplicationServices.Document
Imports ZalvaVio

Public Class DwgCmdTests
  Private Shared ReadOnly WrkDir As String = Path.Combine(Path.GetTempPath, "d3tests")

  Shared Sub New()
    If Directory.Exists(WrkDir) Then Directory.Delete(WrkDir, True)
    Directory.CreateDirectory(WrkDir)
  End Sub

  ''' <summary>A drawing file of the work folder with a line and a circle; a title given goes in its properties with the custom entry Rev=B.</summary>
  Private Shared Function DwgFile(Name As String, Optional Title As String = "") As String
    Dim Fil As String = Path.Combine(WrkDir, Name)
    Using Db As New Database(True, True)
      Using Tr As Transaction = Db.TransactionManager.StartTransaction
        Dim Ms As BlockTableRecord = Tr.GetObject(Db.CurrentSpaceId, OpenMode.ForWrite)
        For Each Ent As Entity In {New Line(Point3d.Origin, New Point3d(10, 0, 0)), New Circle(New Point3d(5, 5, 0), Vector3d.ZAxis, 2)}
          Ms.AppendEntity(Ent) : Tr.AddNewlyCreatedDBObject(Ent, True)
        Next
        Tr.Commit()
      End Using
      If Title <> "" Then Db.SummaryInfo = Summary(Title)
      Db.SaveAs(Fil, DwgVersion.Current)
    End Using
    Return Fil
  End Function
  Private Shared Function Summary(Title As String) As DatabaseSummaryInfo
    Dim Inf As New DatabaseSummaryInfoBuilder With {.Title = Title}
    Inf.CustomPropertyTable.Add("Rev", "B")
    Return Inf.ToDatabaseSummaryInfo
  End Function

  Private Shared Function Entities(Db As Database) As List(Of String)
    Using Tr As Transaction = Db.TransactionManager.StartTransaction
      Dim Ms As BlockTableRecord = Tr.GetObject(Db.CurrentSpaceId, OpenMode.ForRead)
      Return Ms.Cast(Of ObjectId).Select(Function(i) Tr.GetObject(i, OpenMode.ForRead).GetType.Name).ToList
    End Using
  End Function

  Private Shared Sub CloseAll()
    For Each Doc As Document In CadApp.DocumentManager.Cast(Of Document).ToList
      Doc.CloseAndDiscard()
    Next
  End Sub
  Private Shared ReadOnly Property OpenNames As String()
    Get
      Return CadApp.DocumentManager.Cast(Of Document).Select(Function(d) Path.GetFileName(d.Name)).ToArray
    End Get
  End Property

  ''' <summary>
  ''' Runs the action answering Mono's modal windows: each file dialog gets the next file (typed in
  ''' its name box, then Open or Save), each message box is read and answered OK (or Yes).
  ''' The file dialogs open in the work folder (Mono's setting of the last one). Returns the messages.
  ''' </summary>
  Private Shared Function Answer(Files() As String, Act As Action) As List(Of String)
    Dim MwfCfg As Type = GetType(Form).Assembly.GetType("System.Windows.Forms.MWFConfig")
    If MwfCfg IsNot Nothing Then MwfCfg.GetMethod("SetValue").Invoke(Nothing, {"FileDialog", "LastFolder", WrkDir})
    Dim Msgs As New List(Of String)
    Dim Nxt As Integer = 0
    Dim Tmr As New Timer With {.Interval = 100}
    AddHandler Tmr.Tick, Sub()
                           For Each Frm As Form In Application.OpenForms.Cast(Of Form).ToList
                             If Not Frm.Visible OrElse Not Frm.IsHandleCreated OrElse "done".Equals(Frm.Tag) Then Continue For
                             Dim All As List(Of Control) = AllControls(Frm)
                             If Frm.GetType.Name = "MessageBoxForm" Then
                               Frm.Tag = "done"
                               Msgs.Add(CStr(Frm.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Frm)))
                               Dim Yes As Button = All.OfType(Of Button).First(Function(b) {"OK", "Yes"}.Contains(b.Text.Replace("&", "")))
                               Frm.BeginInvoke(New Action(AddressOf Yes.PerformClick))
                               Exit For
                             End If
                             Dim Box As ComboBox = All.OfType(Of ComboBox).FirstOrDefault(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown)
                             Dim Btn As Button = All.OfType(Of Button).FirstOrDefault(Function(b) {"Open", "Save"}.Contains(b.Text.Replace("&", "")))
                             If Box Is Nothing OrElse Btn Is Nothing OrElse Nxt >= Files.Length Then Continue For
                             Frm.Tag = "done"
                             Box.Text = Files(Nxt) : Nxt += 1
                             ' Clicked after this tick: a message box that Save shows (overwrite?) needs the timer.
                             Frm.BeginInvoke(New Action(AddressOf Btn.PerformClick))
                             Exit For
                           Next
                         End Sub
    Tmr.Start()
    Try
      Act()
    Finally
      Tmr.Stop() : Tmr.Dispose()
    End Try
    Return Msgs
  End Function
  Private Shared Function AllControls(Ctl As Control) As List(Of Control)
    Dim Res As New List(Of Control)
    For Each Sub1 As Control In Ctl.Controls
      Res.Add(Sub1)
      Res.AddRange(AllControls(Sub1))
    Next
    Return Res
  End Function

  ''' <summary>DwgBakFol: the folder chosen becomes the backup folder that DwgBakCur copies to; once it is gone, the backup gives its message.</summary>
  <Fact>
  Public Sub BackupFolSetsTheFolderUsed()
    Dim BakDir As String = Directory.CreateDirectory(Path.Combine(WrkDir, "bakfol")).FullName
    CloseAll()
    CadApp.DocumentManager.Open(DwgFile("fol.dwg"))
    Dim Tmr As New Timer With {.Interval = 100}
    AddHandler Tmr.Tick, Sub()
                           Dim Dlg As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.GetType.Name = "DialogForm" AndAlso f.Visible)
                           If Dlg Is Nothing Then Return
                           Tmr.Stop()
                           Application.DoEvents()
                           Dim Fbd As FolderBrowserDialog = Dlg.GetType.GetField("owner", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Dlg)
                           Fbd.SelectedPath = BakDir
                           CType(GetType(FolderBrowserDialog).GetField("okButton", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Fbd), Button).PerformClick()
                         End Sub
    Try
      Tmr.Start()
      DwgCmdUtils.BackupFol()
      Tmr.Dispose()
      Assert.Equal(BakDir, DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", "AppGenSet", "BakFol", ""))
      Drawing.Feed("", AddressOf DwgCmdUtils.BackupCur)
      Assert.True(File.Exists(Path.Combine(BakDir, "fol.dwg")))
      Directory.Delete(BakDir, True)
      Assert.Equal({"Backup Folder Not Found"}, Answer({}, Sub() Drawing.Feed("", AddressOf DwgCmdUtils.BackupCur)))
    Finally
      ' The module keeps the folder; other tests set theirs in the registry.
      GetType(DwgCmdUtils).GetField("BakFol", BindingFlags.NonPublic Or BindingFlags.Static).SetValue(Nothing, "")
    End Try
  End Sub

  ''' <summary>DwgColSav: the open drawings named with their folders are written to the collection file chosen (an untitled one is left out), which becomes the quick set.</summary>
  <Fact>
  Public Sub CollectionSaveWritesTheSet()
    CloseAll()
    Dim Fils() As String = {DwgFile("s1.dwg"), DwgFile("s2.dwg")}
    For Each Fil As String In Fils
      CadApp.DocumentManager.Open(Fil)
    Next
    Dim Unt As New Drawing
    Dim SetFil As String = Path.Combine(WrkDir, "save.dfc")
    Dim Out As String = ""
    Answer({SetFil}, Sub() Out = Drawing.Feed("", AddressOf DwgCmdUtils.CollectionSave))
    Assert.Contains("DS> Set With (2) Drawings Saved to " & SetFil, Out)
    Assert.Equal({"ZalvaVio Drawing Set", "1.0", Fils(0) & "¦Model", Fils(1) & "¦Model"}, File.ReadAllLines(SetFil, Text.Encoding.Default))
    Assert.Equal(SetFil, DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", "DwgColSet", "LstSet", ""))
  End Sub

  ''' <summary>DwgColLod: the drawings of the collection file chosen are opened; the active one stays active.</summary>
  <Fact>
  Public Sub CollectionLoadOpensTheSet()
    CloseAll()
    Dim Dwg As New Drawing
    Dim Fils() As String = {DwgFile("l1.dwg"), DwgFile("l2.dwg")}
    Dim SetFil As String = Path.Combine(WrkDir, "load.dfc")
    File.WriteAllLines(SetFil, {"ZalvaVio Drawing Set", "1.0", Fils(0) & "¦Model", Fils(1) & "¦Model"}, Text.Encoding.Default)
    Dim Out As String = ""
    Answer({SetFil}, Sub() Out = Drawing.Feed("", AddressOf DwgCmdUtils.CollectionLoad))
    Assert.Contains("DS> Set With (2) Drawings Loaded from " & SetFil, Out)
    Assert.Equal({Path.GetFileName(Dwg.Doc.Name), "l1.dwg", "l2.dwg"}, OpenNames)
    Assert.Same(Dwg.Doc, CadApp.DocumentManager.MdiActiveDocument)
  End Sub

  ''' <summary>DwgColXrf: each drawing of the collection file chosen is attached as an external reference; a missing one is reported failed.</summary>
  <Fact>
  Public Sub CollectionAttachAttachesXrefs()
    Dim Dwg As New Drawing
    Dim Fils() As String = {DwgFile("x1.dwg"), DwgFile("x2.dwg")}
    Dim Gone As String = Path.Combine(WrkDir, "gone.dwg")
    Dim SetFil As String = Path.Combine(WrkDir, "xref.dfc")
    File.WriteAllLines(SetFil, {"ZalvaVio Drawing Set", "1.0", Fils(0) & "¦Model", Gone & "¦Model", Fils(1) & "¦Model"}, Text.Encoding.Default)
    Dim Out As String = ""
    Answer({SetFil}, Sub() Out = Drawing.Feed("", AddressOf DwgCmdUtils.CollectionAttach))
    Assert.Contains("DS> Attachment of [" & Fils(1) & "] Succeeded.", Out)
    Assert.Contains("DS> Attachment of [" & Gone & "] Failed !!!", Out)
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim Ms As BlockTableRecord = Tr.GetObject(Dwg.Doc.Database.CurrentSpaceId, OpenMode.ForRead)
      Dim Xrf = Ms.Cast(Of ObjectId).Select(Function(i) Tr.GetObject(i, OpenMode.ForRead)).OfType(Of BlockReference).
        Select(Function(b) CType(Tr.GetObject(b.BlockTableRecord, OpenMode.ForRead), BlockTableRecord)).ToList
      Assert.Equal({"x1", "x2"}, Xrf.Select(Function(r) r.Name).ToArray)
      Assert.Equal(Fils, Xrf.Select(Function(r) r.PathName).ToArray)
    End Using
  End Sub

  ''' <summary>DwgOpnBak: the backup chosen is renamed to its drawing name and opened; where both names are taken, the message says so.</summary>
  <Fact>
  Public Sub OpenBackupRenamesAndOpens()
    Dim Dwg As New Drawing
    Dim Bak As String = Path.Combine(WrkDir, "ob.bak")
    File.Move(DwgFile("ob.dwg"), Bak)
    Answer({Bak}, Sub() Drawing.Feed("", AddressOf DwgCmdUtils.OpenBackup))
    Assert.False(File.Exists(Bak))
    Assert.Equal(Path.Combine(WrkDir, "ob.dwg"), CadApp.DocumentManager.MdiActiveDocument.Name)
    Assert.Equal({"Line", "Circle"}, Entities(CadApp.DocumentManager.MdiActiveDocument.Database))
    File.Copy(Path.Combine(WrkDir, "ob.dwg"), Bak)
    File.Copy(Bak, Bak & ".dwg")
    Assert.Equal({"File: " & Bak & ".dwg already exists, couldn't rename"}, Answer({Bak}, Sub() Drawing.Feed("", AddressOf DwgCmdUtils.OpenBackup)))
    Assert.True(File.Exists(Bak))
  End Sub

  ''' <summary>DwgPrpCpy: the drawing's properties go to the clipboard as name¦value lines, headed for the paste.</summary>
  <Fact>
  Public Sub PropsCopyPutsPropertiesOnClipboard()
    Dim Dwg As New Drawing
    Dwg.Doc.Database.SummaryInfo = Summary("Plan")
    Assert.Contains("DS> Drawing Properties Copied to Clipboard!", Drawing.Feed("", AddressOf DwgCmdUtils.PropsCopy))
    Dim Lns() As String = Clipboard.GetText.Split({Environment.NewLine}, StringSplitOptions.None)
    Assert.Equal("ClipVers¦DwgProps1", Lns.First)
    Assert.Contains("Title¦Plan", Lns)
    Assert.Equal("Custom¦Rev|B", Lns.Last)
  End Sub

  ''' <summary>DwgPrpExp: the drawing chosen takes the current drawing's properties and keeps its geometry; its prior file is kept as .bak.</summary>
  <Fact>
  Public Sub PropsExportWritesPropertiesToFile()
    Dim Dwg As New Drawing
    Dwg.Doc.Database.SummaryInfo = Summary("Exported")
    Dim Fil As String = DwgFile("exp.dwg", "Before")
    Dim Out As String = ""
    Answer({Fil}, Sub() Out = Drawing.Feed("", AddressOf DwgCmdUtils.PropsExport))
    Assert.Contains("DS> Exporting Drawing Properties ... ", Out)
    Using Db As New Database(False, True)
      Db.ReadDwgFile(Fil, FileShare.Read, False, "")
      Assert.Equal("Exported", Db.SummaryInfo.Title)
      Assert.Equal({"Line", "Circle"}, Entities(Db))
    End Using
    Using Db As New Database(False, True)
      Db.ReadDwgFile(Path.ChangeExtension(Fil, ".bak"), FileShare.Read, False, "")
      Assert.Equal("Before", Db.SummaryInfo.Title)
    End Using
  End Sub

  ''' <summary>DwgPrpImp: the current drawing takes the properties of the drawing chosen.</summary>
  <Fact>
  Public Sub PropsImportReadsPropertiesFromFile()
    Dim Dwg As New Drawing
    Dim Fil As String = DwgFile("imp.dwg", "Imported")
    Answer({Fil}, Sub() Drawing.Feed("", AddressOf DwgCmdUtils.PropsImport))
    Dim Inf As New DatabaseSummaryInfoBuilder(Dwg.Doc.Database.SummaryInfo)
    Assert.Equal("Imported", Inf.Title)
    Assert.Equal("B", Inf.CustomPropertyTable("Rev"))
  End Sub

  ''' <summary>DwgRecFil: the chosen drawing's objects come into the current drawing at their own places; a file that is no drawing gives the error on the command line.</summary>
  <Fact>
  Public Sub RecoverBringsInTheDrawing()
    Dim Dwg As New Drawing
    Dim Fil As String = DwgFile("rec.dwg")
    Answer({Fil}, Sub() Drawing.Feed("", AddressOf DwgCmdUtils.Recover))
    Assert.Equal({"Line", "Circle", "DBText", "Line", "Circle"}, Entities(Dwg.Doc.Database))
    Dim Bad As String = Path.Combine(WrkDir, "bad.dwg")
    File.WriteAllText(Bad, "not a drawing")
    Dim Out As String = ""
    Answer({Bad}, Sub() Out = Drawing.Feed("", AddressOf DwgCmdUtils.Recover))
    Assert.Contains("Exception", Out)
    Assert.Equal(5, Entities(Dwg.Doc.Database).Count)
  End Sub
End Class
