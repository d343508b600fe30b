' The DwgCmdUtils jobs that ask for a folder or a file (backup folder, drawing collections,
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
  Private Shared ReadOnly WrkDir As String = Path.Combine(Path.GetTempPath, "zalvavio-tests-dwgcmd")

  Shared Sub New()
    If Directory.Exists(WrkDir) Then Directory.Delete(WrkDir, True)
    Directory.CreateDirectory(WrkDir)
  End Sub

  ''' <summary>A drawing file of the work folder with a line and a circle (and with Blocks an insert of block B1, which holds an insert of B2, a circle); a title given goes in its properties with the custom entry Rev=B.</summary>
  Private Shared Function DwgFile(Name As String, Optional Title As String = "", Optional Blocks As Boolean = False) As String
    Dim Fil As String = Path.Combine(WrkDir, Name)
    Using Db As New Database(True, True)
      Using Tr As Transaction = Db.TransactionManager.StartTransaction
        Dim Ms As BlockTableRecord = Tr.GetObject(Db.CurrentSpaceId, OpenMode.ForWrite)
        For Each Ent As Entity In {New Line(Point3d.Origin, New Point3d(10, 0, 0)), New Circle(New Point3d(5, 5, 0), Vector3d.ZAxis, 2)}
          Ms.AppendEntity(Ent) : Tr.AddNewlyCreatedDBObject(Ent, True)
        Next
        Dim Inner As Entity = New Circle(Point3d.Origin, Vector3d.ZAxis, 1)
        For Each Nam As String In If(Blocks, {"B2", "B1"}, New String() {})
          Dim Blk As New BlockTableRecord With {.Name = Nam}
          CType(Tr.GetObject(Db.BlockTableId, OpenMode.ForWrite), BlockTable).Add(Blk) : Tr.AddNewlyCreatedDBObject(Blk, True)
          Blk.AppendEntity(Inner) : Tr.AddNewlyCreatedDBObject(Inner, True)
          Inner = New BlockReference(New Point3d(20, 0, 0), Blk.ObjectId)
        Next
        If Blocks Then Ms.AppendEntity(Inner) : Tr.AddNewlyCreatedDBObject(Inner, True)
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

  ''' <summary>DwgBakFol: the folder chosen becomes the backup folder that DwgBakCur copies to; once it is gone, the backup gives its message.</summary>
  <Fact>
  Public Sub BackupFolSetsTheFolderUsed()
    Dim BakDir As String = Directory.CreateDirectory(Path.Combine(WrkDir, "bakfol")).FullName
    CloseAll()
    CadApp.DocumentManager.Open(DwgFile("fol.dwg"))
    Try
      Drawing.AnswerDialogForm(Sub(Fbd)
                                 Fbd.SelectedPath = BakDir
                                 CType(GetType(FolderBrowserDialog).GetField("okButton", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Fbd), Button).PerformClick()
                               End Sub, AddressOf DwgCmdUtils.BackupFol)
      Assert.Equal(BakDir, DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", "AppGenSet", "BakFol", ""))
      Drawing.Feed("", AddressOf DwgCmdUtils.BackupCur)
      Assert.True(File.Exists(Path.Combine(BakDir, "fol.dwg")))
      Directory.Delete(BakDir, True)
      Assert.Equal({"Backup Folder Not Found"}, Drawing.AnswerFiles({}, Sub() Drawing.Feed("", AddressOf DwgCmdUtils.BackupCur), WrkDir))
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
    Drawing.AnswerFiles({SetFil}, Sub() Out = Drawing.Feed("", AddressOf DwgCmdUtils.CollectionSave), WrkDir)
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
    Drawing.AnswerFiles({SetFil}, Sub() Out = Drawing.Feed("", AddressOf DwgCmdUtils.CollectionLoad), WrkDir)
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
    Drawing.AnswerFiles({SetFil}, Sub() Out = Drawing.Feed("", AddressOf DwgCmdUtils.CollectionAttach), WrkDir)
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
    Drawing.AnswerFiles({Bak}, Sub() Drawing.Feed("", AddressOf DwgCmdUtils.OpenBackup), WrkDir)
    Assert.False(File.Exists(Bak))
    Assert.Equal(Path.Combine(WrkDir, "ob.dwg"), CadApp.DocumentManager.MdiActiveDocument.Name)
    Assert.Equal({"Line", "Circle"}, Entities(CadApp.DocumentManager.MdiActiveDocument.Database))
    File.Copy(Path.Combine(WrkDir, "ob.dwg"), Bak)
    File.Copy(Bak, Bak & ".dwg")
    Assert.Equal({"File: " & Bak & ".dwg already exists, couldn't rename"}, Drawing.AnswerFiles({Bak}, Sub() Drawing.Feed("", AddressOf DwgCmdUtils.OpenBackup), WrkDir))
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
    Drawing.AnswerFiles({Fil}, Sub() Out = Drawing.Feed("", AddressOf DwgCmdUtils.PropsExport), WrkDir)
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
    Drawing.AnswerFiles({Fil}, Sub() Drawing.Feed("", AddressOf DwgCmdUtils.PropsImport), WrkDir)
    Dim Inf As New DatabaseSummaryInfoBuilder(Dwg.Doc.Database.SummaryInfo)
    Assert.Equal("Imported", Inf.Title)
    Assert.Equal("B", Inf.CustomPropertyTable("Rev"))
  End Sub

  ''' <summary>DwgRecFil: the chosen drawing's objects come into the current drawing at their own places and on their own layers (0, not the current L2), its inserts with the blocks they use (nested ones too), the drawing's block named by the file's name (a path is no valid block name); a file that is no drawing gives the error on the command line.</summary>
  <Fact>
  Public Sub RecoverBringsInTheDrawing()
    Dim Dwg As New Drawing
    Dim Fil As String = DwgFile("rec.dwg", "", True)
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim L2 As New LayerTableRecord With {.Name = "L2"}
      CType(Tr.GetObject(Dwg.Doc.Database.LayerTableId, OpenMode.ForWrite), LayerTable).Add(L2) : Tr.AddNewlyCreatedDBObject(L2, True)
      Dwg.Doc.Database.Clayer = L2.ObjectId
      Tr.Commit()
    End Using
    Drawing.AnswerFiles({Fil}, Sub() Drawing.Feed("", AddressOf DwgCmdUtils.Recover), WrkDir)
    Assert.Equal({"Line", "Circle", "DBText", "Line", "Circle", "BlockReference"}, Entities(Dwg.Doc.Database))
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Assert.Equal("0", CType(Tr.GetObject(CType(Tr.GetObject(Dwg.Doc.Database.CurrentSpaceId, OpenMode.ForRead), BlockTableRecord).Cast(Of ObjectId).ElementAt(4), OpenMode.ForRead), Entity).Layer)
      Dim Bt As BlockTable = Tr.GetObject(Dwg.Doc.Database.BlockTableId, OpenMode.ForRead)
      Dim Ref As BlockReference = Tr.GetObject(CType(Tr.GetObject(Dwg.Doc.Database.CurrentSpaceId, OpenMode.ForRead), BlockTableRecord).Cast(Of ObjectId).Last, OpenMode.ForRead)
      Assert.True(Bt.Has("rec.dwg"))
      Assert.Equal(Bt("B1"), Ref.BlockTableRecord)
      Dim B1 As BlockTableRecord = Tr.GetObject(Bt("B1"), OpenMode.ForRead)
      Assert.Equal(Bt("B2"), CType(Tr.GetObject(B1.Cast(Of ObjectId).Single, OpenMode.ForRead), BlockReference).BlockTableRecord)
    End Using
    Dim Bad As String = Path.Combine(WrkDir, "bad.dwg")
    File.WriteAllText(Bad, "not a drawing")
    Dim Out As String = ""
    Drawing.AnswerFiles({Bad}, Sub() Out = Drawing.Feed("", AddressOf DwgCmdUtils.Recover), WrkDir)
    Assert.Contains("Exception", Out)
    Assert.Equal(6, Entities(Dwg.Doc.Database).Count)
  End Sub
End Class
