Imports System.Reflection
Imports System.Windows.Forms
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports Bricscad.ApplicationServices
Imports ZalvaVio

''' <summary>Drawing batch processing jobs: DwgProcess, DwgCmdUtils, DwgSaveClose, DwgPurgeBak, behind the licence gate.</summary>
Public Class DwgProcessTests
  Private Shared ReadOnly WrkDir As String = Path.Combine(Path.GetTempPath(), "zalvavio-tests-dwgprocess")

  Shared Sub New()
    If Directory.Exists(WrkDir) Then Directory.Delete(WrkDir, True)
    Directory.CreateDirectory(WrkDir)
  End Sub

  ''' <summary>A drawing file with a line on layer "Used", a circle and the text "Hello" on "0", an unused layer "Unused", and an insert of the block "Door" (one line), and the table style Standard; with LckAtt the insert has the attribute W=900 on the locked layer "LCK".</summary>
  Private Shared Function DwgFile(Name As String, Optional LckAtt As Boolean = False) As String
    Dim Fil As String = Path.Combine(WrkDir, Name & ".dwg")
    Using Db As New Database(True, True)
      Using Tr As Transaction = Db.TransactionManager.StartTransaction
        Dim Lt As LayerTable = Tr.GetObject(Db.LayerTableId, OpenMode.ForWrite)
        For Each Nam As String In {"Used", "Unused"}
          Dim Lay As New LayerTableRecord With {.Name = Nam}
          Lt.Add(Lay) : Tr.AddNewlyCreatedDBObject(Lay, True)
        Next
        Dim Ms As BlockTableRecord = Tr.GetObject(Db.CurrentSpaceId, OpenMode.ForWrite)
        Dim Ln As New Line(New Point3d(0, 0, 0), New Point3d(10, 0, 0)) With {.Layer = "Used"}
        Ms.AppendEntity(Ln) : Tr.AddNewlyCreatedDBObject(Ln, True)
        Dim Ci As New Circle(New Point3d(5, 5, 0), Vector3d.ZAxis, 2)
        Ms.AppendEntity(Ci) : Tr.AddNewlyCreatedDBObject(Ci, True)
        Dim Tx As New DBText With {.Position = New Point3d(0, 5, 0), .Height = 1, .TextString = "Hello"}
        Ms.AppendEntity(Tx) : Tr.AddNewlyCreatedDBObject(Tx, True)
        Dim Bt As BlockTable = Tr.GetObject(Db.BlockTableId, OpenMode.ForWrite)
        Dim Door As New BlockTableRecord With {.Name = "Door"}
        Dim DoorId As ObjectId = Bt.Add(Door) : Tr.AddNewlyCreatedDBObject(Door, True)
        Dim Jamb As New Line(New Point3d(0, 0, 0), New Point3d(0, 3, 0))
        Door.AppendEntity(Jamb) : Tr.AddNewlyCreatedDBObject(Jamb, True)
        Dim Ins As New BlockReference(New Point3d(20, 20, 0), DoorId)
        Ms.AppendEntity(Ins) : Tr.AddNewlyCreatedDBObject(Ins, True)
        If LckAtt Then
          Dim Lck As New LayerTableRecord With {.Name = "LCK", .IsLocked = True}
          Lt.Add(Lck) : Tr.AddNewlyCreatedDBObject(Lck, True)
          Dim Ar As New AttributeReference With {.Tag = "W", .TextString = "900", .Layer = "LCK"}
          Ins.AttributeCollection.AppendAttribute(Ar) : Tr.AddNewlyCreatedDBObject(Ar, True)
        End If
        Dim Nod As DBDictionary = Tr.GetObject(Db.NamedObjectsDictionaryId, OpenMode.ForWrite)
        Dim Tsd As New DBDictionary
        Nod.SetAt("ACAD_TABLESTYLE", Tsd) : Tr.AddNewlyCreatedDBObject(Tsd, True)
        Dim Tst As New TableStyle
        Tsd.SetAt("Standard", Tst) : Tr.AddNewlyCreatedDBObject(Tst, True)
        Tr.Commit()
      End Using
      Db.SaveAs(Fil, DwgVersion.Current)
    End Using
    Return Fil
  End Function

  Private Shared Function Layers(Fil As String) As List(Of String)
    Using Db As New Database(False, True)
      Db.ReadDwgFile(Fil, FileShare.Read, False, "")
      Using Tr As Transaction = Db.TransactionManager.StartTransaction
        Dim Lt As LayerTable = Tr.GetObject(Db.LayerTableId, OpenMode.ForRead)
        Return Lt.Cast(Of ObjectId).Select(Function(i) CType(Tr.GetObject(i, OpenMode.ForRead), LayerTableRecord).Name).ToList
      End Using
    End Using
  End Function

  ''' <summary>The type names of the entities of a block of the drawing file, "" when it has no such block.</summary>
  Private Shared Function BlockTypes(Fil As String, Blk As String) As String
    Using Db As New Database(False, True)
      Db.ReadDwgFile(Fil, FileShare.Read, False, "")
      Using Tr As Transaction = Db.TransactionManager.StartTransaction
        Dim Bt As BlockTable = Tr.GetObject(Db.BlockTableId, OpenMode.ForRead)
        If Not Bt.Has(Blk) Then Return ""
        Dim Btr As BlockTableRecord = Tr.GetObject(Bt(Blk), OpenMode.ForRead)
        Return String.Join(" ", Btr.Cast(Of ObjectId).Select(Function(i) Tr.GetObject(i, OpenMode.ForRead).GetType.Name))
      End Using
    End Using
  End Function

  ''' <summary>Runs the action; each message box it opens is closed and its text kept.</summary>
  Private Shared Function Answer(Act As Action) As List(Of String)
    Dim Msgs As New List(Of String)
    Using Tmr As New Timer With {.Interval = 50}
      AddHandler Tmr.Tick, Sub()
                             For Each Frm As Form In System.Windows.Forms.Application.OpenForms.Cast(Of Form).ToList
                               Dim TxtFld As FieldInfo = Frm.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                               If TxtFld IsNot Nothing Then Msgs.Add(CStr(TxtFld.GetValue(Frm))) : Frm.Close()
                             Next
                           End Sub
      Tmr.Start()
      Act()
    End Using
    Return Msgs
  End Function

  ''' <summary>Calls the form's event handler of the name, as its control's event does.</summary>
  Private Shared Sub Handler(Frm As Object, Name As String)
    Frm.GetType.GetMethod(Name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).Invoke(Frm, {Nothing, EventArgs.Empty})
  End Sub

  ''' <summary>The form's control (or grid) of the name; the forms keep them Friend.</summary>
  Private Shared Function Ctl(Frm As Object, Name As String) As Object
    Return Frm.GetType.GetProperty(Name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).GetValue(Frm)
  End Function

  ''' <summary>Opens DwgProcess as the command does (FrmOpt names its one operation), lists the drawings, lets Setup set the options, and presses Start.</summary>
  Private Shared Function RunProcess(FrmOpt As String, Files As IEnumerable(Of String), Setup As Action(Of DwgProcess)) As DwgProcess
    AppSupport.FrmOpt = FrmOpt
    Dim Dwg As New Drawing
    Dim Frm As New DwgProcess
    Frm.Show()
    For Each Fil As String In Files
      Ctl(Ctl(Frm, "DwgLst"), "PrcLst").Rows.Add(Fil)
    Next
    Ctl(Frm, "DwgBak").Checked = False
    Setup(Frm)
    Handler(Frm, "StartStop_Click")
    Return Frm
  End Function

  ''' <summary>DwgPurFil: the unused layer goes from every listed drawing; a listed file that is missing is skipped with its status.</summary>
  <Fact>
  Public Sub PurgeRemovesUnusedLayers()
    Dim Fil1 As String = DwgFile("purge1"), Fil2 As String = DwgFile("purge2")
    ' Fil1 holds one deletable layer filter, which the filter option removes.
    Using Db As New Database(False, True)
      Db.ReadDwgFile(Fil1, FileShare.ReadWrite, False, "")
      Dim Tre = Db.LayerFilters
      Tre.Root.NestedFilters.Add(New Teigha.LayerManager.LayerFilter With {.Name = "Walls", .FilterExpression = "NAME==""A-WALL*"""})
      Db.LayerFilters = Tre
      Db.SaveAs(Fil1, DwgVersion.Current)
    End Using
    Dim Frm As DwgProcess = RunProcess("Purge", {Fil1, Fil2, Path.Combine(WrkDir, "none.dwg")},
                                       Sub(F)
                                         Ctl(F, "PurLay").Checked = True
                                         Ctl(F, "PurFlt").Checked = True
                                       End Sub)
    Try
      Using Db As New Database(False, True)
        Db.ReadDwgFile(Fil1, FileShare.Read, False, "")
        Assert.Empty(Db.LayerFilters.Root.NestedFilters)
      End Using
      Assert.DoesNotContain("Unused", Layers(Fil1))
      Assert.Equal("Line", BlockTypes(Fil1, "Door"))
      Assert.Contains("Used", Layers(Fil2))
      Assert.DoesNotContain("Unused", Layers(Fil2))
      Assert.Equal("Skipped, Drawing File Missing!", Ctl(Ctl(Frm, "DwgLst"), "PrcLst").Rows(2).Cells(3).Value)
    Finally
      Frm.Close()
    End Try
  End Sub


  ''' <summary>Closes every open drawing, so a job that walks the open drawings sees only the test's.</summary>
  Private Shared Sub CloseAll()
    For Each Doc As Document In Bricscad.ApplicationServices.Application.DocumentManager.Cast(Of Document).ToList
      Doc.CloseAndDiscard()
    Next
  End Sub

  ''' <summary>Opens drawing files as the host does; the last one is active.</summary>
  Private Shared Function OpenDwg(ParamArray Files() As String) As Document
    Dim Doc As Document = Nothing
    For Each Fil As String In Files
      Doc = Bricscad.ApplicationServices.Application.DocumentManager.Open(Fil)
    Next
    Return Doc
  End Function

  Private Shared ReadOnly Property OpenNames As List(Of String)
    Get
      Return Bricscad.ApplicationServices.Application.DocumentManager.Cast(Of Document).Select(Function(d) Path.GetFileName(d.Name.Replace("\", "/"))).ToList
    End Get
  End Property

  ''' <summary>DwgBakCur and DwgBakAll: the active drawing, then every open drawing, is copied to the backup folder of the settings.</summary>
  <Fact>
  Public Sub BackupCopiesDrawingsToFolder()
    Dim BakDir As String = Path.Combine(WrkDir, "bak")
    Directory.CreateDirectory(BakDir)
    DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", "AppGenSet", "BakFol", BakDir)
    CloseAll()
    OpenDwg(DwgFile("bak1"), DwgFile("bak2"))
    Dim Out As String = Drawing.Feed("", AddressOf DwgCmdUtils.BackupCur)
    Assert.Contains("DS> Backing up current drawing to [" & BakDir & "]", Out)
    Assert.Equal({"bak2.dwg"}, Directory.GetFiles(BakDir).Select(Function(f) Path.GetFileName(f)).ToArray)
    Dim Unt As New Drawing
    Drawing.Feed("", AddressOf DwgCmdUtils.BackupAll)
    Assert.Equal({"bak1.dwg", "bak2.dwg"}, Directory.GetFiles(BakDir).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f).ToArray)
  End Sub

  ''' <summary>DwgColRel: the drawings of the last saved set are opened, those already open only once; DwgColQui saves the open drawings' set.</summary>
  <Fact>
  Public Sub CollectionQuickLoadOpensTheSet()
    CloseAll()
    Dim Fil1 As String = DwgFile("col1"), Fil2 As String = DwgFile("col2")
    OpenDwg(Fil1)
    Dim SetFil As String = Path.Combine(WrkDir, "set.dfc")
    File.WriteAllLines(SetFil, {"ZalvaVio Drawing Set", "1.0", Fil1 & "¦Model", Fil2 & "¦Model"}, Text.Encoding.Default)
    DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", "DwgColSet", "LstSet", SetFil)
    Dim Out As String = Drawing.Feed("", AddressOf DwgCmdUtils.CollectionQuickLoad)
    Assert.Contains("DS> Set With (1) Drawings Loaded from " & SetFil, Out)
    Assert.Equal({"col1.dwg", "col2.dwg"}, OpenNames.ToArray)
  End Sub

  ''' <summary>DwgOpnNxt and DwgOpnPrv: the next and the previous drawing of the folder open, wrapping at the ends; an untitled drawing gives its message.</summary>
  <Fact>
  Public Sub OpenMoveStepsThroughFolder()
    CloseAll()
    Dim Dir As String = Path.Combine(WrkDir, "move")
    Directory.CreateDirectory(Dir)
    Dim Fils() As String = {"m1", "m2", "m3"}.Select(Function(n) DwgFile(n)).ToArray
    For Each Fil As String In Fils
      File.Move(Fil, Path.Combine(Dir, Path.GetFileName(Fil)))
    Next
    OpenDwg(Path.Combine(Dir, "m3.dwg"))
    Drawing.Feed("", Sub() DwgCmdUtils.OpenMove(1))
    Assert.Equal("m1.dwg", Path.GetFileName(Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Name))
    Drawing.Feed("", Sub() DwgCmdUtils.OpenMove(-1))
    Assert.Equal("m3.dwg", Path.GetFileName(Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Name))
    Assert.Equal(2, OpenNames.Count)
    Dim Dwg As New Drawing
    Assert.Contains("DS> Current File is Untitled !!!", Drawing.Feed("", Sub() DwgCmdUtils.OpenMove(1)))
  End Sub

  ''' <summary>DwgPrpCmd: the options typed set the drawing's properties; Esc leaves them as they were.</summary>
  <Fact>
  Public Sub PropsCommandSetsSummary()
    Dim Dwg As New Drawing
    Drawing.Feed("Title" & vbLf & "Plan" & vbLf & "Hyperlink" & vbLf & "http://127.0.0.1/" & vbLf & "eXit" & vbLf, AddressOf DwgCmdUtils.PropsCommand)
    Dim Info As New DatabaseSummaryInfoBuilder(Dwg.Doc.Database.SummaryInfo)
    Assert.Equal("Plan", Info.Title)
    Assert.Equal("http://127.0.0.1/", Info.HyperlinkBase)
    Drawing.Feed("Author" & vbLf & "Nobody" & vbLf & "*cancel*" & vbLf, AddressOf DwgCmdUtils.PropsCommand)
    Assert.Equal("", New DatabaseSummaryInfoBuilder(Dwg.Doc.Database.SummaryInfo).Author)
  End Sub

  ''' <summary>DwgSavAll: every named open drawing is saved, as the command's own lines do.</summary>
  <Fact>
  Public Sub SaveAllSavesNamedDrawings()
    CloseAll()
    Dim Fil As String = DwgFile("savall")
    Dim Doc As Document = OpenDwg(Fil)
    Dim Dwg As New Drawing
    Using Tr As Transaction = Doc.Database.TransactionManager.StartTransaction
      CType(Tr.GetObject(Doc.Database.LayerTableId, OpenMode.ForWrite), LayerTable).Add(New LayerTableRecord With {.Name = "Added"})
      Tr.Commit()
    End Using
    Dim Out As String = Drawing.Feed("", Sub()
                                           Dim DwgCnt As Integer = DocumentCount(ActEdt)
                                           Dim SavCnt As Integer = SaveAll(ActEdt)
                                           EchoString(ActEdt, "DS> " + SavCnt.ToString + " of " + DwgCnt.ToString + " Drawing(s) Saved!", True)
                                         End Sub)
    Assert.Contains("DS> 1 of 2 Drawing(s) Saved!", Out)
    Assert.Contains("Added", Layers(Fil))
  End Sub

  ''' <summary>DwgSavMul and DwgClsMul: the checked drawings are saved, then closed; none checked gives the message.</summary>
  <Fact>
  Public Sub SaveCloseSavesAndClosesChecked()
    CloseAll()
    Dim Fil1 As String = DwgFile("sc1"), Fil2 As String = DwgFile("sc2")
    Dim Doc1 As Document = OpenDwg(Fil1)
    OpenDwg(Fil2)
    Using Tr As Transaction = Doc1.Database.TransactionManager.StartTransaction
      CType(Tr.GetObject(Doc1.Database.LayerTableId, OpenMode.ForWrite), LayerTable).Add(New LayerTableRecord With {.Name = "Added"})
      Tr.Commit()
    End Using
    AppSupport.FrmOpt = "Save"
    Using Frm As New DwgSaveClose
      Frm.Show()
      Dim Lst As Object = Ctl(Frm, "DwgLst")
      Lst.SetItemChecked(1, False)
      Dim Out As String = Drawing.Feed("", Sub() Handler(Frm, "Accept_Click"))
      Assert.Contains("DS> 1 Drawing(s) Saved!", Out)
    End Using
    Assert.Contains("Added", Layers(Fil1))
    AppSupport.FrmOpt = "Close"
    Using Frm As New DwgSaveClose
      Frm.Show()
      Dim Lst As Object = Ctl(Frm, "DwgLst")
      Lst.SetItemChecked(0, False) : Lst.SetItemChecked(1, False)
      Assert.Contains("DS> No Drawings Selected !!!", Drawing.Feed("", Sub() Handler(Frm, "Accept_Click")))
      Lst.SetItemChecked(1, True)
      Drawing.Feed("", Sub() Handler(Frm, "Accept_Click"))
    End Using
    Assert.Equal({"sc1.dwg"}, OpenNames.ToArray)
  End Sub

  ''' <summary>DwgPurBak: the backup files of the folder go, drawings stay; a folder that is not there gives the message.</summary>
  <Fact>
  Public Sub PurgeBakDeletesBackups()
    Dim Dwg As New Drawing
    Dim Dir As String = Path.Combine(WrkDir, "purbak")
    Directory.CreateDirectory(Path.Combine(Dir, "sub"))
    For Each Nam As String In {"a.bak", "a.dwg", "sub/b.bak", "c.sv$"}
      File.WriteAllText(Path.Combine(Dir, Nam), "x")
    Next
    Using Frm As New DwgPurgeBak
      Frm.Show()
      Ctl(Frm, "FolNam").Text = Path.Combine(Dir, "none")
      Assert.Contains("DS> Folder Not Found !!!", Drawing.Feed("", Sub() Handler(Frm, "Accept_Click")))
      Ctl(Frm, "FolNam").Text = Dir
      Ctl(Frm, "SubDir").Checked = True
      Assert.Contains("DS> 2 Backup File(s) Deleted.", Drawing.Feed("", Sub() Handler(Frm, "Accept_Click")))
    End Using
    Assert.Equal({"a.dwg", "c.sv$"}, Directory.GetFiles(Dir).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f).ToArray)
  End Sub


  ''' <summary>DwgExtTxt: the texts of each drawing are gathered under its name.</summary>
  <Fact>
  Public Sub ExtractGathersTexts()
    Dim Fil As String = DwgFile("extract")
    Dim Frm As DwgProcess = RunProcess("Extract", {Fil}, Sub(F) Ctl(F, "ExtTxt").Checked = True)
    Try
      Dim Txt As String = Ctl(Frm, "ExtractResults").Text
      Assert.Contains(Fil & vbCrLf, Txt)
      Assert.Contains("Hello" & vbCrLf, Txt)
    Finally
      Frm.Close()
    End Try
    ' An attribute on a locked layer is read all the same.
    Frm = RunProcess("Extract", {DwgFile("extract2", True)}, Sub(F) Ctl(F, "ExtAtt").Checked = True)
    Try
      Assert.Contains("900" & vbCrLf, CStr(Ctl(Frm, "ExtractResults").Text))
    Finally
      Frm.Close()
    End Try
  End Sub

  ''' <summary>DwgRenSym: a layer is renamed; a rename to a name already taken is left alone.</summary>
  <Fact>
  Public Sub RenameRenamesLayer()
    Dim Fil As String = DwgFile("rename")
    Dim Frm As DwgProcess = RunProcess("Rename", {Fil}, Sub(F)
                                                          Ctl(F, "RenGrd").Rows.Add("Layer", "Used", "Walls")
                                                          Ctl(F, "RenGrd").Rows.Add("Layer", "Unused", "0")
                                                        End Sub)
    Dim Rda As String = Path.Combine(WrkDir, "empty.rda")
    File.WriteAllLines(Rda, {"0"})
    Drawing.AnswerWindows(WrkDir, {Rda}, Sub() Handler(Frm, "RenLod_Click"))
    Assert.Equal(0, Ctl(Frm, "RenGrd").RowCount)
    ' Select on a freshly added row, whose type cell is empty, offers nothing and leaves the row as it is.
    Handler(Frm, "RenAdd_Click")
    Handler(Frm, "RenSel_Click")
    Assert.Null(Ctl(Frm, "RenGrd").Item(1, 0).Value)
    Frm.Close()
    Assert.Equal({"0", "Unused", "Walls"}, Layers(Fil).OrderBy(Function(n) n).ToArray)
  End Sub

  ''' <summary>DwgDelObj: the inserts of the blocks listed one a line and their definitions go.</summary>
  <Fact>
  Public Sub DeleteRemovesBlock()
    Dim Fil As String = DwgFile("delete")
    Dim Frm As DwgProcess = RunProcess("Delete", {Fil}, Sub(F)
                                                          Ctl(F, "DelBlkFld").Text = "window" & vbCrLf & "door"
                                                          Ctl(F, "DelBlkTog").Checked = True
                                                        End Sub)
    Frm.Close()
    Assert.Equal("", BlockTypes(Fil, "Door"))
    Assert.Equal("Line Circle DBText", BlockTypes(Fil, BlockTableRecord.ModelSpace))
  End Sub

  ''' <summary>DwgBlkRed: the block takes its new definition from the drawing named for it.</summary>
  <Fact>
  Public Sub RedefineTakesNewDefinition()
    Dim Fil As String = DwgFile("redefine")
    Dim NewDef As String = Path.Combine(WrkDir, "newdoor.dwg")
    Using Db As New Database(True, True)
      Using Tr As Transaction = Db.TransactionManager.StartTransaction
        Dim Ms As BlockTableRecord = Tr.GetObject(Db.CurrentSpaceId, OpenMode.ForWrite)
        Dim Ci As New Circle(New Point3d(0, 0, 0), Vector3d.ZAxis, 1)
        Ms.AppendEntity(Ci) : Tr.AddNewlyCreatedDBObject(Ci, True)
        Tr.Commit()
      End Using
      Db.SaveAs(NewDef, DwgVersion.Current)
    End Using
    Dim Frm As DwgProcess = RunProcess("Redefine", {Fil}, Sub(F) Ctl(F, "RedGrd").Rows.Add("Door", NewDef))
    Frm.Close()
    Assert.Equal("Circle", BlockTypes(Fil, "Door"))
  End Sub

  ''' <summary>DwgExtTbl: the table records of each drawing are listed, with the drawing's name.</summary>
  <Fact>
  Public Sub TablesListsRecords()
    Dim Fil As String = DwgFile("tables")
    Dim Frm As DwgProcess = RunProcess("Tables", {Fil}, Sub(F)
                                                        End Sub)
    Try
      Dim Lst As List(Of String) = Frm.GetType.GetField("TablesDatLst", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Frm)
      Assert.Contains(Lst, Function(l) l.StartsWith("Layer¦Unused¦") AndAlso l.EndsWith("¦False¦" & Fil))
      Assert.Contains(Lst, Function(l) l.StartsWith("Block¦Door¦"))
    Finally
      Frm.Close()
    End Try
  End Sub

  ''' <summary>DwgFndRep: a rule sets the objects that match its find rows (a find row with no property is left out) and no others.</summary>
  <Fact>
  Public Sub ReplaceSetsMatchingObjects()
    Dim Fil As String = DwgFile("replace")
    RunProcess("Replace", {Fil}, Sub(F)
                                   Ctl(F, "ReplaceFndGrd").Rows.Add("Layer", "=", "Used")
                                   Ctl(F, "ReplaceFndGrd").Rows.Add(Nothing, "=", "")
                                   Ctl(F, "ReplaceRepGrd").Rows.Add("ColorIndex", "=", "1")
                                   Handler(F, "ReplaceAdd_Click")
                                 End Sub).Close()
    Using Db As New Database(False, True)
      Db.ReadDwgFile(Fil, FileShare.Read, False, "")
      Using Tr As Transaction = Db.TransactionManager.StartTransaction
        Dim Ms As BlockTableRecord = Tr.GetObject(Db.CurrentSpaceId, OpenMode.ForRead)
        Assert.Equal({1, 256}, Ms.Cast(Of ObjectId).Take(2).Select(Function(i) CType(Tr.GetObject(i, OpenMode.ForRead), Entity).ColorIndex).ToArray)
      End Using
    End Using
    ' An attribute rule's BlockName find row, after another find row, counts as a match, and limits the rule to inserts of that block.
    For Each Blk As String() In {({"Door", "1000"}), ({"Window", "900"})}
      Fil = DwgFile("replace" & Blk(0), True)
      RunProcess("Replace", {Fil}, Sub(F)
                                     Ctl(F, "RepObjTyp").Text = "ObjAttribute"
                                     Ctl(F, "ReplaceFndGrd").Rows.Add("Tag", "=", "W")
                                     Ctl(F, "ReplaceFndGrd").Rows.Add("BlockName", "=", Blk(0))
                                     Ctl(F, "ReplaceRepGrd").Rows.Add("TextString", "=", "1000")
                                     Handler(F, "ReplaceAdd_Click")
                                   End Sub).Close()
      Using Db As New Database(False, True)
        Db.ReadDwgFile(Fil, FileShare.Read, False, "")
        Using Tr As Transaction = Db.TransactionManager.StartTransaction
          Dim Ms As BlockTableRecord = Tr.GetObject(Db.CurrentSpaceId, OpenMode.ForRead)
          Dim Ins As BlockReference = Ms.Cast(Of ObjectId).Select(Function(i) Tr.GetObject(i, OpenMode.ForRead)).OfType(Of BlockReference).Single
          Assert.Equal(Blk(1), CType(Tr.GetObject(Ins.AttributeCollection(0), OpenMode.ForRead), AttributeReference).TextString)
        End Using
      End Using
    Next
    ' An xline takes its own type's rules; a multileader rule may name an "MText." property after a leader's one.
    Fil = Path.Combine(WrkDir, "replaceXline.dwg")
    Using Db As New Database(True, True)
      Using Tr As Transaction = Db.TransactionManager.StartTransaction
        Dim Ms As BlockTableRecord = Tr.GetObject(Db.CurrentSpaceId, OpenMode.ForWrite)
        Ms.AppendEntity(New Xline) : Ms.AppendEntity(New MLeader With {.MText = New MText With {.Contents = "Old"}}) : Tr.Commit()
      End Using
      Db.SaveAs(Fil, DwgVersion.Current)
    End Using
    RunProcess("Replace", {Fil}, Sub(F)
                                   Ctl(F, "RepObjTyp").Text = "ObjXline"
                                   Ctl(F, "ReplaceFndGrd").Rows.Add("Layer", "=", "0")
                                   Ctl(F, "ReplaceRepGrd").Rows.Add("ColorIndex", "=", "2")
                                   Handler(F, "ReplaceAdd_Click")
                                   Ctl(F, "RepObjTyp").Text = "ObjMLeader"
                                   Ctl(F, "ReplaceFndGrd").Rows.Add("Layer", "=", "0")
                                   Ctl(F, "ReplaceRepGrd").Rows.Add("MText.Contents", "=", "New")
                                   Handler(F, "ReplaceAdd_Click")
                                 End Sub).Close()
    Using Db As New Database(False, True)
      Db.ReadDwgFile(Fil, FileShare.Read, False, "")
      Using Tr As Transaction = Db.TransactionManager.StartTransaction
        Dim Ents As Entity() = CType(Tr.GetObject(Db.CurrentSpaceId, OpenMode.ForRead), BlockTableRecord).Cast(Of ObjectId).Select(Function(i) CType(Tr.GetObject(i, OpenMode.ForRead), Entity)).ToArray
        Assert.Equal(2, Ents(0).ColorIndex) : Assert.Equal("New", CType(Ents(1), MLeader).MText.Contents)
      End Using
    End Using
  End Sub

  ''' <summary>DwgSetVar: a drawing setting is set by name; a value that does not convert gives the message.</summary>
  <Fact>
  Public Sub SetVarSetsDrawingSetting()
    Dim Fil As String = DwgFile("setvar")
    Dim Frm As DwgProcess = Nothing
    Dim Out As String = Drawing.Feed("", Sub() Frm = RunProcess("SetVar", {Fil}, Sub(F)
                                                                     Ctl(F, "VarGrd").Rows.Add("Nosuch", "1")
                                                                     Ctl(F, "VarGrd").Rows.Add("Insunits", "x")
                                                                     Ctl(F, "VarGrd").Rows.Add("Insunits", "4")
                                                                   End Sub))
    Frm.Close()
    Assert.Contains("DS> Unable to set variable Nosuch to 1 in [" & Fil & "]", Out)
    Assert.Contains("DS> Unable to set variable Insunits to x in [" & Fil & "]", Out)
    Using Db As New Database(False, True)
      Db.ReadDwgFile(Fil, FileShare.Read, False, "")
      Assert.Equal(4, Db.Insunits)
    End Using
  End Sub


  Private Shared Function LayerOf(Fil As String, Nam As String) As LayerTableRecord
    Using Db As New Database(False, True)
      Db.ReadDwgFile(Fil, FileShare.Read, False, "")
      Using Tr As Transaction = Db.TransactionManager.StartTransaction
        Return Tr.GetObject(CType(Tr.GetObject(Db.LayerTableId, OpenMode.ForRead), LayerTable)(Nam), OpenMode.ForRead)
      End Using
    End Using
  End Function

  ''' <summary>DwgLaySta: a layer state imported into a drawing stays in its file: a later run restores it (layer Used off) and exports it.</summary>
  <Fact>
  Public Sub StatesKeptInTheDrawingFile()
    Dim Fil As String = DwgFile("states"), Las As String = Path.Combine(WrkDir, "Plan.las"), OutDir As String = Directory.CreateDirectory(Path.Combine(WrkDir, "stateout")).FullName
    File.WriteAllLines(Las, {"0", "LAYERSTATEDICTIONARY", "0", "LAYERSTATE", "1", "Plan", "91", "2047", "301", "for plans", "8", "Used", "90", "1", "62", "7", "6", "Continuous", "370", "-3"})
    RunProcess("States", {Fil}, Sub(F) Ctl(F, "StaGrd").Rows.Add("Import", Las)).Close()
    RunProcess("States", {Fil}, Sub(F)
                                  Ctl(F, "StaGrd").Rows.Add("Restore", "Plan")
                                  Ctl(F, "StaGrd").Rows.Add("Export", OutDir)
                                End Sub).Close()
    Assert.True(LayerOf(Fil, "Used").IsOff)
    Assert.Contains("for plans", File.ReadAllLines(Path.Combine(OutDir, "Plan.las")))
  End Sub

  ''' <summary>DwgLayRen: a layer's properties are set from its row; a rename onto a layer that exists gives the message.</summary>
  <Fact>
  Public Sub LayerSetsProperties()
    Dim Fil As String = DwgFile("layer")
    Dim Frm As DwgProcess = Nothing
    Dim Out As String = Drawing.Feed("", Sub() Frm = RunProcess("Layer", {Fil}, Sub(F)
                                                                                  Ctl(F, "LayerPrcGrd").Rows.Add("Used", "", "N", "Y", "", "1", "", "0.35", "", "N", "walls")
                                                                                  Ctl(F, "LayerPrcGrd").Rows.Add("Unused", "Used")
                                                                                End Sub))
    Dim Lpa As String = Path.Combine(WrkDir, "layer.lpa")
    Ctl(Frm, "LayerPrcGrd").Rows.Add("", "", "Y")
    Drawing.AnswerWindows(WrkDir, {Lpa}, Sub() Handler(Frm, "LayerFilSav_Click"))
    Drawing.AnswerWindows(WrkDir, {Lpa}, Sub() Handler(Frm, "LayerFilLod_Click"))
    Assert.Equal("Y", Ctl(Frm, "LayerPrcGrd")(2, 2).Value)
    Frm.Close()
    Assert.Contains("Layer Rename [Unused] to [Used] Failed", Out)
    Dim Lay As LayerTableRecord = LayerOf(Fil, "Used")
    Assert.True(Lay.IsOff AndAlso Lay.IsFrozen AndAlso Not Lay.IsPlottable)
    Assert.Equal(1, Lay.Color.ColorIndex)
    Assert.Equal(35, CInt(Lay.LineWeight))
    Assert.Equal("walls", Lay.Description)
  End Sub

  ''' <summary>DwgExtAtt: the inserts of every listed drawing are counted by block name.</summary>
  <Fact>
  Public Sub BlocksCountsInserts()
    Dim Frm As DwgProcess = RunProcess("Blocks", {DwgFile("blocks1"), DwgFile("blocks2")}, Sub(F)
                                                                                            End Sub)
    Try
      Dim Grd As Object = Ctl(Frm, "BlocksCntGrd")
      Assert.Equal("DOOR", Grd.Rows(0).Cells(0).Value)
      Assert.Equal(2, CInt(Grd.Rows(0).Cells(1).Value))
    Finally
      Frm.Close()
    End Try
    ' An insert whose attribute is on a locked layer is counted all the same.
    Frm = RunProcess("Blocks", {DwgFile("blocks3", True)}, Sub(F)
                                                          End Sub)
    Try
      Assert.Equal(1, CInt(Ctl(Frm, "BlocksCntGrd").Rows(0).Cells(1).Value))
    Finally
      Frm.Close()
    End Try
  End Sub

  ''' <summary>DwgPrcMul: the processor runs each listed command on each drawing in one pass.</summary>
  <Fact>
  Public Sub ProcessorRunsCommandList()
    Dim Fil As String = DwgFile("multi")
    Dim Frm As DwgProcess = RunProcess("", {Fil}, Sub(F)
                                                    Ctl(F, "CmdLst").Items.Add("Rename")
                                                    Ctl(F, "CmdLst").Items.Add("Purge")
                                                    Ctl(F, "RenGrd").Rows.Add("Layer", "Used", "Walls")
                                                    Ctl(F, "PurLay").Checked = True
                                                  End Sub)
    Frm.Close()
    Assert.Equal({"0", "Walls"}, Layers(Fil).OrderBy(Function(n) n).ToArray)
  End Sub

  ''' <summary>DwgPrcMul: States' Delete Row takes the picked row away; Delete's block names are saved to a file, one a line, and loaded back.</summary>
  <Fact>
  Public Sub StatesDeleteRowAndBlockNamesFile()
    Dim Dwg As New Drawing
    Dim Fil As String = Path.Combine(WrkDir, "blocks.txt")
    AppSupport.FrmOpt = ""
    Drawing.WithDialog(Sub() Bricscad.ApplicationServices.Application.ShowModalDialog(New DwgProcess),
                       Sub(Dlg)
                         Dim Tab As TabControl = Ctl(Dlg, "TabCon")
                         Dim Prs = Sub(Nam As String) CType(Ctl(Dlg, Nam), ToolStripItem).PerformClick()
                         Tab.SelectedTab = Tab.TabPages("_States")
                         Dim Grd As DataGridView = Ctl(Dlg, "StaGrd")
                         Grd.Rows.Add("Restore", "A") : Grd.Rows.Add("Restore", "B")
                         Grd.CurrentCell = Grd(1, 0)
                         Prs("StaDel")
                         Assert.Equal({"B"}, Grd.Rows.Cast(Of DataGridViewRow).Select(Function(R) R.Cells(1).Value))
                         Tab.SelectedTab = Tab.TabPages("_Delete")
                         Dim Blk As TextBox = Ctl(Dlg, "DelBlkFld")
                         Blk.Text = "DOOR" & vbCrLf & "WINDOW"
                         Drawing.AnswerWindows(WrkDir, {Fil}, Sub() Prs("DelBarSav"))
                         Assert.Equal({"DOOR", "WINDOW"}, File.ReadAllLines(Fil))
                         Blk.Text = ""
                         Drawing.AnswerWindows(WrkDir, {Fil}, Sub() Prs("DelBarLod"))
                         Assert.Equal("DOOR" & vbCrLf & "WINDOW", Blk.Text)
                         Dlg.Close()
                       End Sub)
  End Sub

End Class
