Imports System.Reflection
Imports System.Text
Imports Microsoft.Win32
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports Teigha.Runtime
Imports Bricscad.ApplicationServices
Imports ZalvaVio
Imports CadHost

''' <summary>Commands of the tests, loaded into the host as a plug-in's are, for the reactors to watch.</summary>
Public Class ReactorCommands
  <CommandMethod("TESTPROBE")>
  Public Shared Sub Probe()
    SupExtEditor.ActEdt.WriteMessage(vbLf & "CLAYER=" & CStr(Application.GetSystemVariable("CLAYER")) & vbLf)
  End Sub
  <CommandMethod("TESTSOLID")>
  Public Shared Sub AddSolid()
    Dim Db As Database = SupExtEditor.ActDoc.Database
    Using Tr As Transaction = Db.TransactionManager.StartTransaction
      Dim Spc As BlockTableRecord = Tr.GetObject(Db.CurrentSpaceId, OpenMode.ForWrite)
      Dim Sol As New Solid
      Sol.SetPointAt(1, New Point3d(4, 0, 0)) : Sol.SetPointAt(2, New Point3d(0, 4, 0))
      Spc.AppendEntity(Sol) : Tr.AddNewlyCreatedDBObject(Sol, True)
      Tr.Commit()
    End Using
  End Sub
  <CommandMethod("TESTPOINT")>
  Public Shared Sub PickPoint()
    SupExtEditor.ActEdt.GetPoint("Point: ")
  End Sub
  <CommandMethod("TESTSAVE")>
  Public Shared Sub SaveDrawing()
    SupExtEditor.Save(SupExtEditor.ActEdt, SupExtEditor.ActDoc.Name)
  End Sub
End Class

''' <summary>AppStartup's reactors, each turned on by its setting, on the host's document and database events.</summary>
Public Class ReactorTests
  Implements IDisposable
  Private App As AppStartup
  Private ReadOnly Keys As New List(Of String)
  Private ReadOnly Files As New Dictionary(Of String, Byte())
  Private Shared ReadOnly DataDir As String = Path.Combine(Path.GetDirectoryName(GetType(AppStartup).Assembly.Location), "Data")

  ''' <summary>Turns the settings on and starts the plug-in as the host does (the test's commands loaded too).</summary>
  Private Function Start(ParamArray Names() As String) As String
    Host.LoadExtension(GetType(ReactorCommands).Assembly.Location)
    DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", "AppGenSet", "AppCuiWrn", True)
    For Each Nam As String In Names
      DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", "AppGenSet", Nam, True)
      Keys.Add(Nam)
    Next
    App = New AppStartup
    Return Drawing.Feed("", Sub() App.Initialize())
  End Function

  ''' <summary>Writes a data file of the plug-in for the test; the shipped one is put back afterwards.</summary>
  Private Sub DataFile(Nam As String, Text As String)
    Dim Fil As String = Path.Combine(DataDir, Nam)
    Directory.CreateDirectory(DataDir)
    Files(Fil) = If(File.Exists(Fil), File.ReadAllBytes(Fil), Nothing)
    File.WriteAllText(Fil, Text, Encoding.Default)
  End Sub

  Private Shared Function SavedFile(Dwg As Drawing) As String
    Dim Fil As String = Path.GetTempFileName
    Dwg.Doc.Database.SaveAs(Fil, DwgVersion.Current)
    Return Fil
  End Function

  ''' <summary>Takes the plug-in's handlers off the host's events, and the settings and files back.</summary>
  Public Sub Dispose() Implements IDisposable.Dispose
    If App IsNot Nothing Then
      Dim Sources As New List(Of Object) From {Application.DocumentManager, LayoutManager.Current}
      For Each Doc As Document In Application.DocumentManager
        Sources.AddRange({Doc, Doc.Database, Doc.Editor})
      Next
      For Each Src As Object In Sources
        For Each Ev As EventInfo In Src.GetType.GetEvents
          Dim Fld As FieldInfo = Src.GetType.GetField(Ev.Name & "Event", BindingFlags.Instance Or BindingFlags.NonPublic)
          Dim Dlg As [Delegate] = If(Fld Is Nothing, Nothing, Fld.GetValue(Src))
          If Dlg Is Nothing Then Continue For
          For Each D As [Delegate] In Dlg.GetInvocationList
            If D.Target Is App Then Ev.RemoveEventHandler(Src, D)
          Next
        Next
      Next
    End If
    Using Key As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\AlreMex\ZalvaVio\AppGenSet", True)
      For Each Nam As String In Keys
        Key?.DeleteValue(Nam, False)
      Next
    End Using
    For Each Fil In Files
      If Fil.Value Is Nothing Then File.Delete(Fil.Key) Else File.WriteAllBytes(Fil.Key, Fil.Value)
    Next
    Using Key As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\AlreMex\ZalvaVio\Hover", True)
      Key?.DeleteValue("HovIni", False)
    End Using
    AppSupport.CmdLay = False : AppSupport.HovEna = False
  End Sub

  ''' <summary>Command layers: the layer that CmdLayer.dat names for a command is current while it runs, the old one after.</summary>
  <Fact>
  Public Sub CommandLayerIsCurrentWhileTheCommandRuns()
    DataFile("CmdLayer.dat", "TESTPRO*¦CMDLAY" & vbCrLf)
    Assert.Contains("DS> Command Layers Reactors Initializing", Start("ReaCmdLay"))
    Dim Dwg As New Drawing
    Dim Out As String = Drawing.Feed("", Sub() Host.Execute("TESTPROBE"))
    Assert.Contains("CLAYER=CMDLAY", Out)
    Assert.Equal("0", Application.GetSystemVariable("CLAYER"))
  End Sub

  ''' <summary>Layout switching: each layout keeps its layer state (saved on leaving, restored on entering).</summary>
  <Fact>
  Public Sub LayoutSwitchKeepsEachLayoutsLayerState()
    Dim Dwg As New Drawing
    Start("ReaLayOut", "ReaLayBeg", "ReaLayEnd")
    Dim Db As Database = Dwg.Doc.Database
    Application.SetSystemVariable("CTAB", "Layout1")
    Using Tr As Transaction = Db.TransactionManager.StartTransaction
      CType(Tr.GetObject(Db.Clayer, OpenMode.ForWrite), LayerTableRecord).IsOff = True
      Tr.Commit()
    End Using
    Application.SetSystemVariable("CTAB", "Model")
    Using Tr As Transaction = Db.TransactionManager.StartTransaction
      Assert.False(CType(Tr.GetObject(Db.Clayer, OpenMode.ForRead), LayerTableRecord).IsOff)
    End Using
    Application.SetSystemVariable("CTAB", "Layout1")
    Using Tr As Transaction = Db.TransactionManager.StartTransaction
      Assert.True(CType(Tr.GetObject(Db.Clayer, OpenMode.ForRead), LayerTableRecord).IsOff)
    End Using
    Application.SetSystemVariable("CTAB", "Model")
  End Sub

  ''' <summary>Modification logging: saving the drawing adds the user and time to its custom properties.</summary>
  <Fact>
  Public Sub SavingLogsTheModification()
    Dim Doc As Document = Application.DocumentManager.Open(SavedFile(New Drawing))
    Start("ReaLogMod")
    Drawing.Feed("", Sub() Host.Execute("TESTSAVE"))
    Dim Db As New Database(False, True)
    Db.ReadDwgFile(Doc.Name, FileShare.Read, True, "")
    Dim Props As IDictionary = New DatabaseSummaryInfoBuilder(Db.SummaryInfo).CustomPropertyTable
    Assert.Equal(1, Props.Count)
    Assert.StartsWith(CStr(Application.GetSystemVariable("LOGINNAME")) & " (", Props.Keys.Cast(Of String).First)
    File.Delete(Doc.Name)
  End Sub

  ''' <summary>Save after a command count: the drawing is saved once the count of commands is reached.</summary>
  <Fact>
  Public Sub DrawingIsSavedAfterTheCommandCount()
    DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", "AppGenSet", "ReaSavCnt", 2) : Keys.Add("ReaSavCnt")
    Dim Fil As String = SavedFile(New Drawing)
    Dim Pre As Document = Application.DocumentManager.Open(SavedFile(New Drawing)) 'open before the plug-in loads
    Start("ReaSavDwg")
    Dim Doc As Document = Application.DocumentManager.Open(Fil)
    File.Delete(Doc.Name)
    Drawing.Feed("", Sub() Host.Execute("TESTPROBE"))
    Drawing.Feed("", Sub() Host.Execute("TESTPROBE"))
    Assert.False(File.Exists(Doc.Name))
    Dim Out As String = Drawing.Feed("", Sub() Host.Execute("TESTPROBE"))
    Assert.Contains("DS> Command Count Reached, Drawing Saved !!!", Out)
    Assert.True(File.Exists(Doc.Name))
    File.Delete(Doc.Name)
    Application.DocumentManager.MdiActiveDocument = Pre : File.Delete(Pre.Name)
    For I As Integer = 1 To 3
      Drawing.Feed("", Sub() Host.Execute("TESTPROBE"))
    Next
    Assert.True(File.Exists(Pre.Name))
    File.Delete(Pre.Name)
  End Sub

  ''' <summary>Purge on save: saving sends the host's PURGE, which takes the unused layer out.</summary>
  <Fact>
  Public Sub SavingPurgesTheDrawing()
    Dim Dwg As New Drawing
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      SupExtDatabase.LayerCheckOidX(Dwg.Doc.Database, Tr, "JUNK")
      Tr.Commit()
    End Using
    Dim Doc As Document = Application.DocumentManager.Open(SavedFile(Dwg))
    Start("ReaSavPur")
    Dim Out As String = Drawing.Feed("", Sub() Host.Execute("TESTSAVE"))
    Assert.Contains("Deleting layer ""JUNK"".", Out)
    Using Tr As Transaction = Doc.Database.TransactionManager.StartTransaction
      Assert.False(CType(Tr.GetObject(Doc.Database.LayerTableId, OpenMode.ForRead), LayerTable).Has("JUNK"))
    End Using
    File.Delete(Doc.Name)
  End Sub

  ''' <summary>Drawing variables: a new drawing takes the values of zalvavio.vsf.</summary>
  <Fact>
  Public Sub NewDrawingTakesTheVariablesFile()
    DataFile("zalvavio.vsf", "USERS1¦TESTVALUE" & vbCrLf)
    Start("LodVar", "ReaLogMod")
    Try
      Dim Dwg As New Drawing
      Assert.Equal("TESTVALUE", Application.GetSystemVariable("USERS1"))
      Dispose() 'again with the variables file alone, no reactor on
      DataFile("zalvavio.vsf", "USERS1¦ALONE" & vbCrLf)
      Start("LodVar")
      Dim Dwg2 As New Drawing
      Assert.Equal("ALONE", Application.GetSystemVariable("USERS1"))
    Finally
      Application.SetSystemVariable("USERS1", "")
    End Try
  End Sub

  ''' <summary>Mtext update: opening a drawing takes each linked mtext's text from its file.</summary>
  <Fact>
  Public Sub OpeningUpdatesLinkedMtext()
    Dim Dwg As New Drawing
    Dim TxtFil As String = Path.GetTempFileName
    File.WriteAllText(TxtFil, "Linked text")
    Dim MtxId As ObjectId
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim Ms As BlockTableRecord = Tr.GetObject(Dwg.Doc.Database.CurrentSpaceId, OpenMode.ForWrite)
      MtxId = Ms.AppendEntity(New MText With {.Contents = "Old text"})
      Tr.Commit()
    End Using
    GenOther.ObjXdataAddX(MtxId.Handle.Value, "DSTP_EXTMTXT", {1001, 1000}, {"DSTP_EXTMTXT", TxtFil})
    Dim Fil As String = SavedFile(Dwg)
    Start("ReaUpdMtx")
    Dim Doc As Document = Application.DocumentManager.Open(Fil)
    Using Tr As Transaction = Doc.Database.TransactionManager.StartTransaction
      Dim Mtx As MText = Tr.GetObject(Doc.Database.GetObjectId(False, MtxId.Handle, 0), OpenMode.ForRead)
      Assert.Equal("Linked text", Mtx.Contents)
    End Using
    File.Delete(Doc.Name) : File.Delete(TxtFil)
  End Sub

  ''' <summary>Zoom extents: a new drawing is shown to its extents (the host's ZOOM runs after the next command).</summary>
  <Fact>
  Public Sub NewDrawingIsZoomedToExtents()
    Start("ReaZomExt")
    Dim Dwg As New Drawing
    Dwg.Doc.Editor.SetCurrentView(New ViewTableRecord With {.CenterPoint = New Point2d(1000, 1000), .Height = 1, .Width = 1})
    Dim Out As String = Drawing.Feed("", Sub() Host.Execute("TESTPROBE"))
    Assert.Contains("Command: _.ZOOM _Extents", Out)
    Dim Vue As ViewTableRecord = Dwg.Doc.Editor.GetCurrentView
    Assert.InRange(Vue.CenterPoint.X, 0.0, 25.0)
    Assert.InRange(Vue.CenterPoint.Y, 0.0, 12.0)
  End Sub

  ''' <summary>Automatic digitizing: a solid that a command adds goes to the bottom of the draw order.</summary>
  <Fact>
  Public Sub AddedSolidGoesUnderTheOthers()
    Start("ReaAutSnk", "ReaAutSol")
    Dim Dwg As New Drawing
    Drawing.Feed("", Sub() Host.Execute("TESTSOLID"))
    Dim Db As Database = Dwg.Doc.Database
    Using Tr As Transaction = Db.TransactionManager.StartTransaction
      Dim Spc As BlockTableRecord = Tr.GetObject(Db.CurrentSpaceId, OpenMode.ForRead)
      Dim Dot As DrawOrderTable = Tr.GetObject(Spc.DrawOrderTableId, OpenMode.ForRead)
      Dim Ids As ObjectIdCollection = Dot.GetFullDrawOrder(0)
      Assert.Equal(4, Ids.Count)
      Assert.IsType(Of Solid)(Tr.GetObject(Ids(0), OpenMode.ForRead))
    End Using
  End Sub

  ''' <summary>Data links: opening and saving the drawing update its block data links (here it has none, and says so).</summary>
  <Fact>
  Public Sub OpeningAndSavingUpdateTheDataLinks()
    Dim Fil As String = SavedFile(New Drawing)
    Start("ReaBlkDuo", "ReaBlkDus")
    Assert.Contains("DS> No Block Data Links in this Drawing !!!", Drawing.Feed("", Sub() Application.DocumentManager.Open(Fil)))
    Assert.Contains("DS> No Block Data Links in this Drawing !!!", Drawing.Feed("", Sub() Host.Execute("TESTSAVE")))
    File.Delete(Fil)
  End Sub

  ''' <summary>Hover: the cursor stopping on the circle shows its type, centre and radius.</summary>
  <Fact>
  Public Sub HoverShowsTheObjectUnderTheCursor()
    DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", "Hover", "HovIni", True)
    Assert.Contains("DS> Inquiry Hover Reactors Initializing", Start())
    Dim Dwg As New Drawing
    Dim Out As String = Drawing.Feed("10,12" & vbLf, Sub() Host.Execute("TESTPOINT"))
    Assert.Contains("T: Circle" & vbNewLine & "C: 10.000,10.000" & vbNewLine & "R: 2.000", Out)
  End Sub
End Class
