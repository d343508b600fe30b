Imports System.Reflection
Imports System.Windows.Forms
Imports Teigha.DatabaseServices
Imports ZalvaVio

''' <summary>Layer, layout, line type and xref jobs, each run as AppCommands runs it, behind the licence gate.</summary>
Public Class LayTests
  ''' <summary>The test drawing with the line and circle on layer "Walls", the text on "0".</summary>
  Private Class LayDrawing
    Inherits Drawing
    ''' <summary>
    ''' Id of the "Walls" layer, kept so tests can compare it with Clayer and with a viewport's
    ''' frozen layers.
    ''' </summary>
    Public WallsId As ObjectId
    ''' <summary>
    ''' The base Drawing constructor runs first, so LineId and CircleId already exist; the text
    ''' stays on "0", which gives each test one layer with two objects and one with one.
    ''' </summary>
    Public Sub New()
      Using Tr As Transaction = Doc.Database.TransactionManager.StartTransaction
        Dim Lt As LayerTable = Tr.GetObject(Doc.Database.LayerTableId, OpenMode.ForWrite)
        WallsId = Lt.Add(New LayerTableRecord With {.Name = "Walls"})
        For Each Id As ObjectId In {LineId, CircleId}
          CType(Tr.GetObject(Id, OpenMode.ForWrite), Entity).Layer = "Walls"
        Next
        Tr.Commit()
      End Using
    End Sub
    ''' <summary>
    ''' Opens the record in a fresh transaction on each call, which is why tests call it again after
    ''' a command instead of reusing an earlier record.
    ''' </summary>
    Public Function Layer(Name As String) As LayerTableRecord
      Using Tr As Transaction = Doc.Database.TransactionManager.StartTransaction
        Dim Lt As LayerTable = Tr.GetObject(Doc.Database.LayerTableId, OpenMode.ForRead)
        Return Tr.GetObject(Lt(Name), OpenMode.ForRead)
      End Using
    End Function
  End Class

  ''' <summary>A form's control (a WithEvents property).</summary>
  Private Shared Function Ctl(Of T)(Frm As Object, Name As String) As T
    Return CType(Frm.GetType.GetProperty(Name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(Frm), T)
  End Function
  ''' <summary>Calls a form's event handler as the event does.</summary>
  Private Shared Sub Fire(Frm As Object, Handler As String, Optional Sender As Object = Nothing)
    ' The sender defaults to the form; tests whose handler decides by sender, such as
    ' DoProc_Click, pass the clicked button.
    Frm.GetType.GetMethod(Handler, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Frm, {If(Sender, Frm), EventArgs.Empty})
  End Sub
  Private Shared Sub SetFld(Frm As Object, Name As String, Value As Object)
    ' Sets a non-public instance field by name, for state that no control exposes.
    Frm.GetType.GetField(Name, BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(Frm, Value)
  End Sub
  ''' <summary>Adds a viewport to a layout's paper space.</summary>
  Private Shared Function AddViewport(Dwg As Drawing, LyoNam As String) As ObjectId
    ' Appends a default Viewport to the named layout's paper-space block and commits; the layout
    ' must already exist.
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim Lyo As Layout = Tr.GetObject(LayoutManager.Current.GetLayoutId(LyoNam), OpenMode.ForRead)
      Dim Ps As BlockTableRecord = Tr.GetObject(Lyo.BlockTableRecordId, OpenMode.ForWrite)
      Dim Id As ObjectId = Ps.AppendEntity(New Viewport)
      Tr.Commit()
      Return Id
    End Using
  End Function

  <Fact>
  Public Sub LayLitObj_SelectsObjectsOnPickedLayers()
    Dim Dwg As New LayDrawing
    ' A handle followed by a line feed picks the line; the command selects everything on its
    ' layer, so the line and circle on Walls give 2. A bare line feed picks nothing.
    Dim Out As String = Drawing.Feed(Dwg.LineId.Handle.ToString & vbLf, AddressOf LayCmdUtils.SelectObjects)
    Assert.Contains("2 Object(s) Selected on Walls", Out)
    Assert.Contains("Nothing Selected", Drawing.Feed(vbLf, AddressOf LayCmdUtils.SelectObjects))
  End Sub

  <Fact>
  Public Sub LayTblEra_ErasesObjectsOnPickedLayers()
    Dim Dwg As New LayDrawing
    ' Picking the circle erases every object on its layer: the line goes with it, and the text on
    ' "0" stays.
    Drawing.Feed(Dwg.CircleId.Handle.ToString & vbLf, AddressOf LayCmdUtils.EraseObjects)
    Assert.True(Dwg.LineId.IsErased)
    Assert.True(Dwg.CircleId.IsErased)
    Assert.False(Dwg.TextId.IsErased)
  End Sub

  <Fact>
  Public Sub LayTblLokFrzOff_AndRestore()
    Dim Dwg As New LayDrawing
    ' The three calls act on the layer of the picked line; the asserts below show 1 locks, 2
    ' freezes and 3 turns off, so Walls ends all three.
    Drawing.Feed(Dwg.LineId.Handle.ToString & vbLf, Sub() LayCmdUtils.TableProcess(1))
    Drawing.Feed(Dwg.LineId.Handle.ToString & vbLf, Sub() LayCmdUtils.TableProcess(2))
    Drawing.Feed(Dwg.LineId.Handle.ToString & vbLf, Sub() LayCmdUtils.TableProcess(3))
    Dim Walls As LayerTableRecord = Dwg.Layer("Walls")
    Assert.True(Walls.IsLocked And Walls.IsFrozen And Walls.IsOff)
    ' Only Walls was locked, so the unlock count is 1; restores 2 and 3 undo the freeze and the
    ' off state in the same way.
    Assert.Contains("1 Layer(s) Unlocked", Drawing.Feed("", Sub() LayCmdUtils.TableRestore(1)))
    Drawing.Feed("", Sub() LayCmdUtils.TableRestore(2))
    Drawing.Feed("", Sub() LayCmdUtils.TableRestore(3))
    ' Read again, since the record fetched earlier holds the values from before the restores.
    Walls = Dwg.Layer("Walls")
    Assert.False(Walls.IsLocked Or Walls.IsFrozen Or Walls.IsOff)
  End Sub

  <Fact>
  Public Sub LayTblFrz_CurrentLayerStaysThawed()
    Dim Dwg As New LayDrawing
    ' The text lies on "0", the current layer, so the freeze is refused with a message and the
    ' layer stays thawed.
    Dim Out As String = Drawing.Feed(Dwg.TextId.Handle.ToString & vbLf, Sub() LayCmdUtils.TableProcess(2))
    Assert.Contains("Cannot Freeze Current Layer 0", Out)
    Assert.False(Dwg.Layer("0").IsFrozen)
  End Sub

  <Fact>
  Public Sub LayTblEra_LockedLayerObjectsStay()
    Dim Dwg As New LayDrawing
    ' Walls is locked first; picking the line then erases nothing, because objects on a locked
    ' layer are skipped, and the count reads 0.
    Drawing.Feed(Dwg.LineId.Handle.ToString & vbLf, Sub() LayCmdUtils.TableProcess(1))
    Assert.Contains("0 Object(s) Erased", Drawing.Feed(Dwg.LineId.Handle.ToString & vbLf, AddressOf LayCmdUtils.EraseObjects))
    Assert.False(Dwg.LineId.IsErased)
  End Sub

  <Fact>
  Public Sub LayTblJoi_MovesObjectsToPickedLayer()
    Dim Dwg As New LayDrawing
    ' The first handle is the object to move (the text) and the second picks the target layer
    ' through the line, so the text lands on Walls. A second run with an empty target pick stops
    ' with Nothing Selected.
    Drawing.Feed(Dwg.TextId.Handle.ToString & vbLf & Dwg.LineId.Handle.ToString & vbLf, AddressOf LayCmdUtils.MoveObjects)
    Assert.Equal("Walls", Dwg.Open(Of Entity)(Dwg.TextId).Layer)
    Assert.Contains("Nothing Selected", Drawing.Feed(Dwg.TextId.Handle.ToString & vbLf & vbLf, AddressOf LayCmdUtils.MoveObjects))
  End Sub

  <Fact>
  Public Sub LayTblSet_MakesPickedLayerCurrent()
    Dim Dwg As New LayDrawing
    ' Picking the circle makes its layer, Walls, the current one.
    Drawing.Feed(Dwg.CircleId.Handle.ToString & vbLf, AddressOf LayCmdUtils.SetCurrent)
    Assert.Equal(Dwg.WallsId, Dwg.Doc.Database.Clayer)
  End Sub
  <Fact>
  Public Sub LyoDelAll_DeletesPaperLayouts()
    Dim Dwg As New LayDrawing
    ' A new drawing has Layout1, so with Sheet2 there are two paper layouts; "Yes" confirms, and
    ' only Model is left, so a second run finds nothing to delete.
    LayoutManager.Current.CreateLayout("Sheet2")
    Assert.Contains("2 Layout(s) Deleted", Drawing.Feed("Yes" & vbLf, AddressOf LyoCmdUtils.DeleteAll))
    Assert.Equal({"Model"}, SupExtEditor.LayoutList(SupExtEditor.ActEdt).ToArray)
    Assert.Contains("No Layouts to Delete", Drawing.Feed("", AddressOf LyoCmdUtils.DeleteAll))
  End Sub

  <Fact>
  Public Sub LyoVptTog_TogglesViewportLock()
    Dim Dwg As New LayDrawing
    Dim VpIds As New List(Of ObjectId)
    ' Two viewports go into the current space, the second already locked; each pick flips its
    ' lock, and the line fed alongside is not counted.
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim Ms As BlockTableRecord = Tr.GetObject(Dwg.Doc.Database.CurrentSpaceId, OpenMode.ForWrite)
      VpIds.Add(Ms.AppendEntity(New Viewport))
      VpIds.Add(Ms.AppendEntity(New Viewport With {.Locked = True}))
      Tr.Commit()
    End Using
    Dim Out As String = Drawing.Feed(String.Join(" ", VpIds.Select(Function(i) i.Handle.ToString)) & " " & Dwg.LineId.Handle.ToString & vbLf, AddressOf LyoViewPortCmds.ToggleLock)
    ' The unlocked one became locked and the locked one unlocked, giving one of each.
    Assert.Contains("1 Locked, 1 Unlocked", Out)
    Assert.True(Dwg.Open(Of Viewport)(VpIds(0)).Locked)
    Assert.False(Dwg.Open(Of Viewport)(VpIds(1)).Locked)
    ' A pick holding only a non-viewport object yields no viewports.
    Assert.Contains("No Viewports Selected", Drawing.Feed(Dwg.LineId.Handle.ToString & vbLf, AddressOf LyoViewPortCmds.ToggleLock))
  End Sub

  <Fact>
  Public Sub LyoVptVis_FreezesAndThawsLayersInLayoutViewports()
    Dim Dwg As New LayDrawing
    Dim VpId As ObjectId = AddViewport(Dwg, "Layout1")
    Using Frm As New LyoViewPortLayVis
      Fire(Frm, "MainForm_Load")
      Dim LyoLst As ListBox = Ctl(Of ListBox)(Frm, "LyoLst"), LayLst As ListBox = Ctl(Of ListBox)(Frm, "LayLst")
      ' Model space has no viewports to change, so it is kept out of the layout list.
      Assert.DoesNotContain("Model", LyoLst.Items.Cast(Of String))
      LyoLst.SelectedItem = "Layout1"
      LayLst.SelectedItem = "Walls"
      ' The sender is the LayFrz button, which makes the shared handler freeze; Walls in Layout1's
      ' one viewport gives the counts (1) and (1).
      Dim Out As String = Drawing.Feed("", Sub() Fire(Frm, "DoProc_Click", Ctl(Of Button)(Frm, "LayFrz")))
      Assert.Contains("Total of (1) Layers changed in (1) Layouts", Out)
      Assert.True(Dwg.Open(Of Viewport)(VpId).IsLayerFrozenInViewport(Dwg.WallsId))
      ' The same handler with the LayThw button thaws the layer again in that viewport.
      Drawing.Feed("", Sub() Fire(Frm, "DoProc_Click", Ctl(Of Button)(Frm, "LayThw")))
      Assert.False(Dwg.Open(Of Viewport)(VpId).IsLayerFrozenInViewport(Dwg.WallsId))
    End Using
  End Sub

  <Fact>
  Public Sub XrfDetMul_DetachesXrefsFromListedDrawings()
    Dim Dwg As New Drawing
    Dim Dir As String = Path.Combine(Path.GetTempPath, "zalvavio-tests-xrefs")
    Directory.CreateDirectory(Dir)
    Dim XrfFil As String = Path.Combine(Dir, "base.dwg"), HstFil As String = Path.Combine(Dir, "host.dwg")
    ' An empty drawing saved as base.dwg is the file the host attaches.
    Using Db As New Database(True, True)
      Db.SaveAs(XrfFil, DwgVersion.Current)
    End Using
    ' The host holds the attached xref, one reference to it and a line, so after detaching only
    ' the line should remain in model space.
    Using Db As New Database(True, True)
      Using Tr As Transaction = Db.TransactionManager.StartTransaction
        Dim XrfId As ObjectId = Db.AttachXref(XrfFil, "base")
        Dim Ms As BlockTableRecord = Tr.GetObject(SymbolUtilityServices.GetBlockModelSpaceId(Db), OpenMode.ForWrite)
        Ms.AppendEntity(New BlockReference(Teigha.Geometry.Point3d.Origin, XrfId))
        Ms.AppendEntity(New Line(Teigha.Geometry.Point3d.Origin, New Teigha.Geometry.Point3d(1, 1, 0)))
        Tr.Commit()
      End Using
      Db.SaveAs(HstFil, DwgVersion.Current)
    End Using
    Using Frm As New XrefDetach
      ' DetAll picks every xref; the grid row names the host file and its folder, which Accept
      ' opens from disk.
      Ctl(Of RadioButton)(Frm, "DetAll").Checked = True
      Ctl(Of DataGridView)(Frm, "PrcGrd").Rows.Add("host.dwg", Dir)
      Drawing.Feed("", Sub() Fire(Frm, "Accept_Click"))
    End Using
    ' A .bak beside host.dwg shows the host was backed up when it was saved.
    Assert.True(File.Exists(Path.Combine(Dir, "host.bak")))
    ' The host is read back from disk into an empty database, so the checks see the saved file,
    ' not memory.
    Using Db As New Database(False, True)
      Db.ReadDwgFile(HstFil, FileShare.ReadWrite, False, Nothing)
      Using Tr As Transaction = Db.TransactionManager.StartTransaction
        Dim Bt As BlockTable = Tr.GetObject(Db.BlockTableId, OpenMode.ForRead)
        ' No block record may still come from an external reference, and model space must hold
        ' just the line, so the reference went with the xref.
        Assert.DoesNotContain(Bt.Cast(Of ObjectId), Function(i) CType(Tr.GetObject(i, OpenMode.ForRead), BlockTableRecord).IsFromExternalReference)
        Dim Ms As BlockTableRecord = Tr.GetObject(SymbolUtilityServices.GetBlockModelSpaceId(Db), OpenMode.ForRead)
        Assert.Equal({"Line"}, Ms.Cast(Of ObjectId).Select(Function(i) Tr.GetObject(i, OpenMode.ForRead).GetType.Name).ToArray)
      End Using
    End Using
  End Sub

  <Fact>
  Public Sub LayTblRep_ReportsLayersVisibleOnlyWhenAsked()
    Dim Dwg As New LayDrawing
    ' Walls is turned off, so it counts as not visible for the report's visibility option.
    Drawing.Feed(Dwg.LineId.Handle.ToString & vbLf, Sub() LayCmdUtils.TableProcess(3))
    Dim TmpHtm As String = Path.GetTempPath + "tempfile.htm"
    Using Frm As New LayReport
      ' Mono's WebBrowser never ends a navigation (IsBusy stays True), so the report's browser is
      ' taken out: the report is written to its file before it is shown, then the call stops.
      Frm.GetType.GetProperty("WebWin", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(Frm, Nothing)
      ' Invoke wraps the failure from the missing browser in TargetInvocationException; the report
      ' file was already written, so its text can be read.
      Assert.Throws(Of TargetInvocationException)(Sub() Fire(Frm, "MainForm_Load"))
      Dim Htm As String = File.ReadAllText(TmpHtm)
      ' The first report lists every layer, Walls included.
      Assert.Contains("Walls", Htm)
      Assert.Contains("Layer Report", Htm)
      SetFld(Frm, "IsInit", False)
      ' With the Name field off, no row writes a name cell.
      Dim NamFld As DataGridViewRow = Ctl(Of DataGridView)(Frm, "FldGrd").Rows.Cast(Of DataGridViewRow).Single(Function(R) CStr(R.Cells(0).Value) = "Name:")
      NamFld.Cells(1).Value = False
      ' The toolbar handler rebuilds the report, and with names off, "Walls" no longer appears in
      ' the file.
      Assert.Throws(Of TargetInvocationException)(Sub() Fire(Frm, "TooBar_Event"))
      Assert.DoesNotContain("Walls", File.ReadAllText(TmpHtm))
      NamFld.Cells(1).Value = True
      ' With names back on and the visibility option ticked, Walls is left out because it is off.
      Ctl(Of ToolStripButton)(Frm, "IncVis").Checked = True
      Assert.Throws(Of TargetInvocationException)(Sub() Fire(Frm, "TooBar_Event"))
      Assert.DoesNotContain("Walls", File.ReadAllText(TmpHtm))
    End Using
  End Sub

  <Fact>
  Public Sub XrfExtMul_CopiesCheckedXrefLayersToModelAndDetaches()
    Dim Dwg As New LayDrawing
    Dim XrfId, PlnId As ObjectId
    ' Builds an xref-flagged block "base" holding a line on "base|Walls" and a circle on
    ' "base|Doors", plus a plain block "DOOR" whose reference in the current space is PlnId.
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim Lt As LayerTable = Tr.GetObject(Dwg.Doc.Database.LayerTableId, OpenMode.ForWrite)
      Lt.Add(New LayerTableRecord With {.Name = "base|Walls"})
      Lt.Add(New LayerTableRecord With {.Name = "base|Doors"})
      Dim Bt As BlockTable = Tr.GetObject(Dwg.Doc.Database.BlockTableId, OpenMode.ForWrite)
      Dim Xrf As New BlockTableRecord With {.Name = "base", .IsFromExternalReference = True}
      XrfId = Bt.Add(Xrf)
      Xrf.AppendEntity(New Line(Teigha.Geometry.Point3d.Origin, New Teigha.Geometry.Point3d(5, 5, 0)) With {.Layer = "base|Walls"})
      Xrf.AppendEntity(New Circle(Teigha.Geometry.Point3d.Origin, Teigha.Geometry.Vector3d.ZAxis, 1) With {.Layer = "base|Doors"})
      Dim Blk As New BlockTableRecord With {.Name = "DOOR"}
      PlnId = CType(Tr.GetObject(Dwg.Doc.Database.CurrentSpaceId, OpenMode.ForWrite), BlockTableRecord).AppendEntity(New BlockReference(Teigha.Geometry.Point3d.Origin, Bt.Add(Blk)))
      Tr.Commit()
    End Using
    Using Frm As New XrefExtract
      Fire(Frm, "MainForm_Load")
      ' A plain block's reference picked as an xref is passed over.
      Drawing.Feed(PlnId.Handle.ToString & vbLf, Sub() Fire(Frm, "XrfSel_Click"))
      Dim LayLst As CheckedListBox = Ctl(Of CheckedListBox)(Frm, "LayLst")
      ' Unticks Doors so only the Walls layer is copied.
      LayLst.SetItemChecked(LayLst.Items.IndexOf("base|Doors"), False)
      ' Asks Accept to detach the xref after copying.
      Ctl(Of CheckBox)(Frm, "DetXrf").Checked = True
      Fire(Frm, "Accept_Click")
    End Using
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim Ms As BlockTableRecord = Tr.GetObject(Dwg.Doc.Database.CurrentSpaceId, OpenMode.ForRead)
      ' Collects the layer of every entity in the current space: the copied line keeps
      ' "base|Walls", and nothing on "base|Doors" arrives.
      Dim Layers As List(Of String) = Ms.Cast(Of ObjectId).Select(Function(i) CType(Tr.GetObject(i, OpenMode.ForRead), Entity).Layer).ToList
      Assert.Contains("base|Walls", Layers)
      Assert.DoesNotContain("base|Doors", Layers)
    End Using
    ' The detach erased the "base" block record.
    Assert.True(XrfId.IsErased)
  End Sub

  <Fact>
  Public Sub LayStaQui_SavesNamedLayerState()
    Dim Dwg As New LayDrawing
    Using Frm As New LayStateQsave
      Fire(Frm, "MainForm_Load")
      Dim StaNam As TextBox = Ctl(Of TextBox)(Frm, "StaNam")
      ' A name of only spaces counts as missing.
      StaNam.Text = " "
      Assert.Contains("Layer State Name Required", Drawing.Feed("", Sub() Fire(Frm, "Accept_Click")))
      StaNam.Text = "Q1"
      Drawing.Feed("", Sub() Fire(Frm, "Accept_Click"))
    End Using
    Using Mgr As LayerStateManager = Dwg.Doc.Database.LayerStateManager
      Assert.True(Mgr.HasLayerState("Q1"))
    End Using
  End Sub

  ''' <summary>Adds xref records "base" (inserted, layers base|Walls and base|Roof) and "old" (not inserted) with the paths given.</summary>
  Private Shared Function AddXrefs(Dwg As LayDrawing, BasPth As String, OldPth As String) As ObjectId()
    ' Returns {base record, old record, reference}; only "base" gets a reference in the current
    ' space, and the "base|" layers give it a layer list for the compare test.
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim Lt As LayerTable = Tr.GetObject(Dwg.Doc.Database.LayerTableId, OpenMode.ForWrite)
      Lt.Add(New LayerTableRecord With {.Name = "base|Walls"})
      Lt.Add(New LayerTableRecord With {.Name = "base|Roof"})
      Dim Bt As BlockTable = Tr.GetObject(Dwg.Doc.Database.BlockTableId, OpenMode.ForWrite)
      Dim BasId As ObjectId = Bt.Add(New BlockTableRecord With {.Name = "base", .IsFromExternalReference = True, .PathName = BasPth})
      Dim OldId As ObjectId = Bt.Add(New BlockTableRecord With {.Name = "old", .IsFromExternalReference = True, .PathName = OldPth})
      Dim Ms As BlockTableRecord = Tr.GetObject(Dwg.Doc.Database.CurrentSpaceId, OpenMode.ForWrite)
      Dim RefId As ObjectId = Ms.AppendEntity(New BlockReference(Teigha.Geometry.Point3d.Origin, BasId))
      Tr.Commit()
      Return {BasId, OldId, RefId}
    End Using
  End Function

  <Fact>
  Public Sub XrfPurUnu_DetachesXrefsNotInserted()
    Dim Dwg As New LayDrawing
    Dim Ids As ObjectId() = AddXrefs(Dwg, "base.dwg", "old.dwg")
    ' "old" has no reference and is purged; "base" is inserted and stays.
    Assert.Contains("1 Unused Xref(s) Purged", Drawing.Feed("", AddressOf XrefCmdUtils.PurgeUnused))
    Assert.False(Ids(0).IsErased)
    Assert.True(Ids(1).IsErased)
  End Sub

  <Fact>
  Public Sub XrfLayCmp_ListsLayersOnlyOnOneSide()
    Dim Dwg As New LayDrawing
    Dim Ids As ObjectId() = AddXrefs(Dwg, "base.dwg", "old.dwg")
    ' Picking the reference to "base" compares its layers without the "base|" prefix: Walls is on
    ' both sides, Roof only in the xref, and of the drawing's layers "0" and Walls only "0" is
    ' missing there.
    Dim Out As String = Drawing.Feed(Ids(2).Handle.ToString & vbLf, AddressOf XrefCmdUtils.LayerCompare)
    Assert.Contains("Layers only in Xref [base]: Roof", Out)
    Assert.Contains("Layers only in Drawing: 0", Out)
    ' The line's handle is picked; a plain entity is refused.
    Assert.Contains("not an Xref", Drawing.Feed(Dwg.LineId.Handle.ToString & vbLf, AddressOf XrefCmdUtils.LayerCompare))
  End Sub

  <Fact>
  Public Sub XrfPthTyp_MakesXrefPathsRelative()
    Dim Dwg As New LayDrawing
    Dim Dir As String = Path.Combine(Path.GetTempPath, "zalvavio-tests-xrefs")
    Directory.CreateDirectory(Dir)
    ' "base" gets an absolute path under the test folder's xr subfolder; "old" has no folder part.
    Dim Ids As ObjectId() = AddXrefs(Dwg, Path.Combine(Dir, "xr", "base.dwg"), "old.dwg")
    ' The drawing has no file yet, so a relative path has nothing to be relative to, and the
    ' command asks for a save first.
    Assert.Contains("Saved First", Drawing.Feed("Relative" & vbLf, AddressOf XrefCmdUtils.ChangePathType))
    ' Saving into the test folder makes base's path relative to it: .\xr\base.dwg.
    Dwg.Doc.Database.SaveAs(Path.Combine(Dir, "paths.dwg"), DwgVersion.Current)
    Dim Out As String = Drawing.Feed("Relative" & vbLf, AddressOf XrefCmdUtils.ChangePathType)
    ' Only base's path changes; "old.dwg" is not counted.
    Assert.Contains("1 Xref Path(s) Changed", Out)
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Assert.Equal(".\xr\base.dwg", CType(Tr.GetObject(Ids(0), OpenMode.ForRead), BlockTableRecord).PathName)
    End Using
  End Sub

  <Fact>
  Public Sub GenLtpScl_StepsLinetypeScaleKeepingItPositive()
    Dim Dwg As New LayDrawing
    ' LTSCALE starts at 2.0 so the steps can be traced.
    Bricscad.ApplicationServices.Application.SetSystemVariable("LTSCALE", 2.0)
    Using Frm As New LtypeScale
      Fire(Frm, "MainForm_Load")
      Ctl(Of TextBox)(Frm, "TxtInc").Text = "1.5"
      ' One step up of 1.5 gives 2.0 + 1.5 = 3.5.
      Fire(Frm, "ValInc_Click")
      Assert.Equal(3.5, CDbl(Bricscad.ApplicationServices.Application.GetSystemVariable("LTSCALE")))
      ' Three steps down give 2.0, 0.5, then -1.0; the box shows -1.00, but LTSCALE keeps 0.5, the
      ' last positive value.
      Fire(Frm, "ValDec_Click") : Fire(Frm, "ValDec_Click") : Fire(Frm, "ValDec_Click")
      Assert.Equal("-1.00", Ctl(Of TextBox)(Frm, "TxtScl").Text)
      Assert.Equal(0.5, CDbl(Bricscad.ApplicationServices.Application.GetSystemVariable("LTSCALE")))
    End Using
  End Sub

  <Fact>
  Public Sub LyoBatPrc_DeletesPickedBlockOnCheckedLayouts()
    Dim Dwg As New LayDrawing
    LayoutManager.Current.CreateLayout("Sheet2")
    Dim RefIds As New List(Of ObjectId)
    ' Defines block "Tag" with one line and puts one reference in each of Layout1's and Sheet2's
    ' paper spaces.
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim Bt As BlockTable = Tr.GetObject(Dwg.Doc.Database.BlockTableId, OpenMode.ForWrite)
      Dim Blk As New BlockTableRecord With {.Name = "Tag"}
      Dim BlkId As ObjectId = Bt.Add(Blk)
      Blk.AppendEntity(New Line(Teigha.Geometry.Point3d.Origin, New Teigha.Geometry.Point3d(1, 0, 0)))
      For Each LyoNam As String In {"Layout1", "Sheet2"}
        Dim Lyo As Layout = Tr.GetObject(LayoutManager.Current.GetLayoutId(LyoNam), OpenMode.ForRead)
        Dim Ps As BlockTableRecord = Tr.GetObject(Lyo.BlockTableRecordId, OpenMode.ForWrite)
        RefIds.Add(Ps.AppendEntity(New BlockReference(Teigha.Geometry.Point3d.Origin, BlkId)))
      Next
      Tr.Commit()
    End Using
    Using Frm As New LyoBatchProc
      Fire(Frm, "MainForm_Load")
      Dim LyoLst As CheckedListBox = Ctl(Of CheckedListBox)(Frm, "LyoLst")
      ' Only Sheet2 is unticked; Layout1 stays ticked from load, as the result below shows.
      LyoLst.SetItemChecked(LyoLst.Items.IndexOf("Sheet2"), False)
      Ctl(Of ListBox)(Frm, "BlkLst").SelectedItem = "Tag"
      Dim TabCon As TabControl = Ctl(Of TabControl)(Frm, "TabCon")
      ' The BlkDel tab makes Process_Click delete the picked block's references.
      TabCon.SelectedTab = TabCon.TabPages("BlkDel")
      Fire(Frm, "Process_Click")
    End Using
    ' Only the reference in the ticked layout is erased.
    Assert.True(RefIds(0).IsErased)
    Assert.False(RefIds(1).IsErased)
  End Sub

  <Fact>
  Public Sub LayTblPrp_EditsLayerOfPickedObject()
    Dim Dwg As New LayDrawing
    Using Frm As New LayProperties
      ' The load asks for an object; picking the line fills the boxes from its layer, Walls.
      Drawing.Feed(Dwg.LineId.Handle.ToString & vbLf, Sub() Fire(Frm, "MainForm_Load"))
      Assert.Equal("Walls", Ctl(Of TextBox)(Frm, "LayNam").Text)
      Ctl(Of TextBox)(Frm, "LayNam").Text = "Out<er"
      Dim Chk As New System.ComponentModel.CancelEventArgs
      ' "<" is not allowed in a layer name; the message shows the name in upper case, and Cancel
      ' keeps the focus in the box.
      Assert.Contains("Invalid Layer Name [OUT<ER]", Drawing.Feed("", Sub() Frm.GetType.GetMethod("LayNam_Validating", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Frm, {Frm, Chk})))
      Assert.True(Chk.Cancel)
      Ctl(Of TextBox)(Frm, "LayNam").Text = "Outer"
      ' A colour text that Accept cannot read (here none) keeps the focus, as a bad name does.
      Dim OldCol As String = Ctl(Of TextBox)(Frm, "LayCol").Text
      Ctl(Of TextBox)(Frm, "LayCol").Text = ""
      Dim ColChk As New System.ComponentModel.CancelEventArgs
      Frm.GetType.GetMethod("LayCol_Validating", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Frm, {Frm, ColChk})
      Assert.True(ColChk.Cancel)
      ' The original colour text is put back so Accept can read it.
      Ctl(Of TextBox)(Frm, "LayCol").Text = OldCol
      Ctl(Of TextBox)(Frm, "LayDes").Text = "Outer walls"
      Ctl(Of CheckBox)(Frm, "LayLok").Checked = True
      ' Accept renames Walls to Outer and sets its description and lock; the circle, on Walls
      ' before, now reports Outer, so the layer was renamed, not replaced.
      Drawing.Feed("", Sub() Fire(Frm, "Accept_Click"))
    End Using
    Dim Lay As LayerTableRecord = Dwg.Layer("Outer")
    Assert.Equal("Outer walls", Lay.Description)
    Assert.True(Lay.IsLocked)
    Assert.Equal("Outer", Dwg.Open(Of Entity)(Dwg.CircleId).Layer)
  End Sub

  ''' <summary>Adds a polyline through the points given (x,y pairs) to the current space.</summary>
  Private Shared Function AddPolyline(Dwg As Drawing, Closed As Boolean, ParamArray Xy() As Double) As ObjectId
    ' Values are taken as x,y pairs, and i \ 2 numbers the vertices: 0,0,8,0,8,4,0,4 gives
    ' vertices 0 to 3. An odd count would leave the last x without a y.
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim Ms As BlockTableRecord = Tr.GetObject(Dwg.Doc.Database.CurrentSpaceId, OpenMode.ForWrite)
      Dim Ply As New Polyline
      For i As Integer = 0 To Xy.Length - 1 Step 2
        Ply.AddVertexAt(i \ 2, New Teigha.Geometry.Point2d(Xy(i), Xy(i + 1)), 0, 0, 0)
      Next
      Ply.Closed = Closed
      Dim Id As ObjectId = Ms.AppendEntity(Ply)
      Tr.Commit()
      Return Id
    End Using
  End Function
  ''' <summary>Adds the model view "North" (centre 5,5, 20 by 10).</summary>
  Private Shared Sub AddView(Dwg As Drawing)
    ' The view is 20 wide and 10 high, centred at 5,5, so the checks can compare the centre and
    ' the height.
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim Vt As ViewTable = Tr.GetObject(Dwg.Doc.Database.ViewTableId, OpenMode.ForWrite)
      Vt.Add(New ViewTableRecord With {.Name = "North", .CenterPoint = New Teigha.Geometry.Point2d(5, 5), .Width = 20, .Height = 10})
      Tr.Commit()
    End Using
  End Sub

  <Fact>
  Public Sub DisVueSel_ShowsNamedView()
    Dim Dwg As New LayDrawing
    AddView(Dwg)
    ' An unknown name is reported and no view is set.
    Assert.Contains("View [South] not Found", Drawing.Feed("South" & vbLf, AddressOf LyoCmdUtils.ViewSelect))
    ' "north" finds "North", so the name lookup ignores case.
    Drawing.Feed("north" & vbLf, AddressOf LyoCmdUtils.ViewSelect)
    Dim Vue As ViewTableRecord = Dwg.Doc.Editor.GetCurrentView
    Assert.Equal(New Teigha.Geometry.Point2d(5, 5), Vue.CenterPoint)
    Assert.Equal(10.0, Vue.Height)
  End Sub

  <Fact>
  Public Sub LyoRecCnv_TurnsClosedRectanglesIntoViewports()
    Dim Dwg As New LayDrawing
    ' Both polylines have the same four corners; only the first is closed.
    Dim RecId As ObjectId = AddPolyline(Dwg, True, 0, 0, 8, 0, 8, 4, 0, 4)
    Dim OpnId As ObjectId = AddPolyline(Dwg, False, 0, 0, 8, 0, 8, 4, 0, 4)
    ' Both are picked; only the closed rectangle is converted and erased.
    Dim Out As String = Drawing.Feed(RecId.Handle.ToString & " " & OpnId.Handle.ToString & vbLf, AddressOf LyoCmdUtils.RectConvert)
    Assert.Contains("1 Rectangle(s) Converted", Out)
    Assert.True(RecId.IsErased)
    Assert.False(OpnId.IsErased)
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim Ms As BlockTableRecord = Tr.GetObject(Dwg.Doc.Database.CurrentSpaceId, OpenMode.ForRead)
      ' The rectangle spans 0 to 8 and 0 to 4, so the one viewport is centred at (4, 2) and 8
      ' wide.
      Dim Vpt As Viewport = Ms.Cast(Of ObjectId).Select(Function(i) Tr.GetObject(i, OpenMode.ForRead)).OfType(Of Viewport).Single
      Assert.Equal(New Teigha.Geometry.Point3d(4, 2, 0), Vpt.CenterPoint)
      Assert.Equal(8.0, Vpt.Width)
    End Using
  End Sub

  <Fact>
  Public Sub LyoVueCnv_MakesLayoutPerModelView()
    Dim Dwg As New LayDrawing
    AddView(Dwg)
    ' The one model view becomes a layout named after it; a second run finds that layout already
    ' there and reports it.
    Assert.Contains("1 View(s) Converted", Drawing.Feed("", AddressOf LyoCmdUtils.ViewConvert))
    Assert.Contains("Layout [North] Exists", Drawing.Feed("", AddressOf LyoCmdUtils.ViewConvert))
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim Lyo As Layout = Tr.GetObject(LayoutManager.Current.GetLayoutId("North"), OpenMode.ForRead)
      Dim Ps As BlockTableRecord = Tr.GetObject(Lyo.BlockTableRecordId, OpenMode.ForRead)
      Dim Vpt As Viewport = Ps.Cast(Of ObjectId).Select(Function(i) Tr.GetObject(i, OpenMode.ForRead)).OfType(Of Viewport).Single
      ' The new layout's viewport looks at the view's centre, 5,5.
      Assert.Equal(New Teigha.Geometry.Point2d(5, 5), Vpt.ViewCenter)
    End Using
  End Sub

  <Fact>
  Public Sub LyoVptTyp_ClipsViewportByClosedPolyline()
    Dim Dwg As New LayDrawing
    Dim VpId As ObjectId = AddViewport(Dwg, "Layout1")
    ' Same triangle twice, open and closed; its points run from y 0 to 5.
    Dim OpnId As ObjectId = AddPolyline(Dwg, False, 0, 0, 6, 0, 3, 5)
    Dim PlyId As ObjectId = AddPolyline(Dwg, True, 0, 0, 6, 0, 3, 5)
    ' First handle is the viewport, second the boundary; the open polyline is refused.
    Assert.Contains("not Closed", Drawing.Feed(VpId.Handle.ToString & vbLf & OpnId.Handle.ToString & vbLf, AddressOf LyoViewPortCmds.Polygonal))
    Drawing.Feed(VpId.Handle.ToString & vbLf & PlyId.Handle.ToString & vbLf, AddressOf LyoViewPortCmds.Polygonal)
    Dim Vpt As Viewport = Dwg.Open(Of Viewport)(VpId)
    ' The closed triangle now clips the viewport, whose height follows the triangle's span of 5.
    Assert.True(Vpt.NonRectClipOn)
    Assert.Equal(PlyId, Vpt.NonRectClipEntityId)
    Assert.Equal(5.0, Vpt.Height)
  End Sub

  <Fact>
  Public Sub XrfOpnDwg_QueuesTickedXrefsFound()
    Dim Dwg As New LayDrawing
    Dim Dir As String = Path.Combine(Path.GetTempPath, "zalvavio-tests-xrefs")
    Directory.CreateDirectory(Dir)
    ' An empty base.dwg exists beside the saved drawing, so ".\base.dwg" resolves to it, while
    ' gone.dwg does not exist.
    File.WriteAllText(Path.Combine(Dir, "base.dwg"), "")
    Dwg.Doc.Database.SaveAs(Path.Combine(Dir, "open.dwg"), DwgVersion.Current)
    AddXrefs(Dwg, ".\base.dwg", Path.Combine(Dir, "gone.dwg"))
    ' The shared queue is emptied so only files queued by this test are compared.
    AppSupport.OpnCol.Clear()
    Using Frm As New XrefOpen
      Fire(Frm, "MainForm_Load")
      ' Accept with nothing ticked is refused.
      Assert.Contains("No Xrefs Selected", Drawing.Feed("", Sub() Fire(Frm, "Accept_Click")))
      Dim XrfLst As CheckedListBox = Ctl(Of CheckedListBox)(Frm, "XrfLst")
      ' Both xrefs are ticked: the missing one is reported, and only base is queued, under its
      ' full path.
      XrfLst.SetItemChecked(0, True) : XrfLst.SetItemChecked(1, True)
      Assert.Contains("Xref File not Found", Drawing.Feed("", Sub() Fire(Frm, "Accept_Click")))
    End Using
    Assert.Equal({Path.Combine(Dir, "base.dwg")}, AppSupport.OpnCol.ToArray)
  End Sub

  <Fact>
  Public Sub XrfRevRef_FindsDrawingsAttachingThisOne()
    Dim Dir As String = Path.Combine(Path.GetTempPath, "zalvavio-tests-xrefreverse")
    ' The folder is emptied first, so only the three drawings saved here are searched.
    If Directory.Exists(Dir) Then Directory.Delete(Dir, True)
    Directory.CreateDirectory(Dir)
    Dim Dwg As New LayDrawing
    Dwg.Doc.Database.SaveAs(Path.Combine(Dir, "plan.dwg"), DwgVersion.Current)
    For Each Nam As String In {"uses.dwg", "other.dwg"}
      Using Db As New Database(True, True)
        ' Only uses.dwg attaches plan.dwg; other.dwg is saved with no xref.
        If Nam = "uses.dwg" Then Db.AttachXref(Path.Combine(Dir, "plan.dwg"), "plan")
        Db.SaveAs(Path.Combine(Dir, Nam), DwgVersion.Current)
      End Using
    Next
    Using Frm As New XrefLookup
      Fire(Frm, "MainForm_Load")
      Ctl(Of TextBox)(Frm, "FolNam").Text = Path.Combine(Dir, "none")
      ' A folder that does not exist is refused before any search.
      Assert.Contains("Folder not Found", Drawing.Feed("", Sub() Fire(Frm, "Search_Click")))
      Ctl(Of TextBox)(Frm, "FolNam").Text = Dir
      ' Of the drawings in the folder, only uses.dwg attaches plan.dwg, so it is the single
      ' result.
      Assert.Contains("(1) Drawings Reference plan.dwg", Drawing.Feed("", Sub() Fire(Frm, "Search_Click")))
      Assert.Equal({Path.Combine(Dir, "uses.dwg")}, Ctl(Of ListBox)(Frm, "ResLst").Items.Cast(Of String).ToArray)
    End Using
  End Sub

  <Fact>
  Public Sub LyoQuiSel_MakesPickedLayoutCurrent()
    Dim Dwg As New LayDrawing
    LayoutManager.Current.CreateLayout("Sheet2")
    Using Frm As New LyoSelect
      Fire(Frm, "MainForm_Load")
      Dim LyoLst As ListBox = Ctl(Of ListBox)(Frm, "LyoLst")
      ' Model comes first, then the paper layouts in order.
      Assert.Equal({"Model", "Layout1", "Sheet2"}, LyoLst.Items.Cast(Of String).ToArray)
      LyoLst.SelectedItem = "Sheet2"
      Fire(Frm, "Accept_Click")
    End Using
    Assert.Equal("Sheet2", LayoutManager.Current.CurrentLayout)
  End Sub

  <Fact>
  Public Sub GenLtpMgr_PurgesTickedUnusedLinetypes()
    Dim Dwg As New LayDrawing
    Dim HidId, DasId As ObjectId
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      ' Two linetypes are added and the line uses Dashed, so only Hidden is unused.
      Dim Lt As LinetypeTable = Tr.GetObject(Dwg.Doc.Database.LinetypeTableId, OpenMode.ForWrite)
      DasId = Lt.Add(New LinetypeTableRecord With {.Name = "Dashed", .AsciiDescription = "__ __"})
      HidId = Lt.Add(New LinetypeTableRecord With {.Name = "Hidden", .AsciiDescription = "_ _ _"})
      CType(Tr.GetObject(Dwg.LineId, OpenMode.ForWrite), Entity).Linetype = "Dashed"
      Tr.Commit()
    End Using
    Using Frm As New LtypeManager
      Fire(Frm, "MainForm_Load")
      Dim Grd As DataGridView = Ctl(Of DataGridView)(Frm, "LtpGrd")
      For Each Row As DataGridViewRow In Grd.Rows
        ' Ticks the Dashed and Hidden rows, found by the name column.
        If {"Dashed", "Hidden"}.Contains(CStr(Row.Cells("LtpNam").Value)) Then Row.Cells("LtpChk").Value = True
      Next
      Dim Out As String = Drawing.Feed("", Sub() Fire(Frm, "LtpPur_Click"))
      ' Dashed is in use and kept with a message; Hidden alone is purged.
      Assert.Contains("Linetype [Dashed] in Use", Out)
      Assert.Contains("1 Linetype(s) Purged", Out)
    End Using
    Assert.True(HidId.IsErased)
    Assert.False(DasId.IsErased)
  End Sub

  <Fact>
  Public Sub XrfAttMul_AttachesXrefToListedDrawings()
    Dim Dwg As New LayDrawing
    Dim Dir As String = Path.Combine(Path.GetTempPath, "zalvavio-tests-xrefattach")
    Directory.CreateDirectory(Dir)
    Dim XrfFil As String = Path.Combine(Dir, "site.dwg"), TgtFil As String = Path.Combine(Dir, "sheet.dwg")
    ' One database with one line is saved three times: as the xref, as the target drawing and as
    ' the block file.
    Using Db As New Database(True, True)
      Using Tr As Transaction = Db.TransactionManager.StartTransaction
        Dim Ms As BlockTableRecord = Tr.GetObject(SymbolUtilityServices.GetBlockModelSpaceId(Db), OpenMode.ForWrite)
        Ms.AppendEntity(New Line(Teigha.Geometry.Point3d.Origin, New Teigha.Geometry.Point3d(3, 0, 0)))
        Tr.Commit()
      End Using
      Db.SaveAs(XrfFil, DwgVersion.Current)
      Db.SaveAs(TgtFil, DwgVersion.Current)
      Db.SaveAs(Path.Combine(Dir, "part.dwg"), DwgVersion.Current)
    End Using
    Using Frm As New XrefAttach
      ' The target row gives the file name and its folder.
      Ctl(Of DataGridView)(Frm, "PrcGrd").Rows.Add("sheet.dwg", Dir)
      ' site is attached to Model and Sheet9 at 1,2,0 on layer XREF; part is inserted into Sheet9
      ' only.
      Ctl(Of DataGridView)(Frm, "AttGrd").Rows.Add("site", "Attach", "Model,Sheet9", "XREF", "1,2,0", "1,1,1", "0", "Absolute", XrfFil)
      Ctl(Of DataGridView)(Frm, "AttGrd").Rows.Add("part", "Insert", "Sheet9", "0", "0,0,0", "1,1,1", "0", "Relative", Path.Combine(Dir, "part.dwg"))
      ' sheet.dwg has no Sheet9, so that layout is reported by name with the drawing's name, while
      ' Model is still processed.
      Assert.Contains("Layout [Sheet9] not found in [sheet]", Drawing.Feed("", Sub() Fire(Frm, "Accept_Click")))
    End Using
    Using Db As New Database(False, True)
      Db.ReadDwgFile(TgtFil, FileShare.ReadWrite, False, Nothing)
      Using Tr As Transaction = Db.TransactionManager.StartTransaction
        Dim Bt As BlockTable = Tr.GetObject(Db.BlockTableId, OpenMode.ForRead)
        ' site is an external reference holding site.dwg's one line, and part was defined even
        ' though its only layout was missing.
        Dim Xrf As BlockTableRecord = Tr.GetObject(Bt("site"), OpenMode.ForRead)
        Assert.True(Xrf.IsFromExternalReference)
        Assert.Single(Xrf.Cast(Of ObjectId))
        Assert.True(Bt.Has("part"))
        Dim Ms As BlockTableRecord = Tr.GetObject(SymbolUtilityServices.GetBlockModelSpaceId(Db), OpenMode.ForRead)
        ' Model space holds one reference, site's, at 1,2,0 on XREF.
        Dim Ref As BlockReference = Ms.Cast(Of ObjectId).Select(Function(i) Tr.GetObject(i, OpenMode.ForRead)).OfType(Of BlockReference).Single
        Assert.Equal(New Teigha.Geometry.Point3d(1, 2, 0), Ref.Position)
        Assert.Equal("XREF", Ref.Layer)
      End Using
    End Using
  End Sub

  <Fact>
  Public Sub XrfDwgMan_UnloadsAndReloadsTickedXrefs()
    Dim Dwg As New LayDrawing
    Dim Dir As String = Path.Combine(Path.GetTempPath, "zalvavio-tests-xrefmanager")
    Directory.CreateDirectory(Dir)
    Dim XrfFil As String = Path.Combine(Dir, "site.dwg")
    Using Db As New Database(True, True)
      Using Tr As Transaction = Db.TransactionManager.StartTransaction
        Dim Ms As BlockTableRecord = Tr.GetObject(SymbolUtilityServices.GetBlockModelSpaceId(Db), OpenMode.ForWrite)
        Ms.AppendEntity(New Line(Teigha.Geometry.Point3d.Origin, New Teigha.Geometry.Point3d(3, 0, 0)))
        Tr.Commit()
      End Using
      Db.SaveAs(XrfFil, DwgVersion.Current)
    End Using
    Dim XrfId As ObjectId
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      ' site.dwg is attached to the test drawing and resolved, so the manager starts from a loaded
      ' xref.
      XrfId = Dwg.Doc.Database.AttachXref(XrfFil, "site")
      Tr.Commit()
    End Using
    Dwg.Doc.Database.ResolveXrefs(False, False)
    ' Reads the xref's status in a fresh transaction each time, so each check sees the last
    ' action's result.
    Dim Status As Func(Of XrefStatus) = Function()
                                           Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
                                             Return CType(Tr.GetObject(XrfId, OpenMode.ForRead), BlockTableRecord).XrefStatus
                                           End Using
                                         End Function
    Assert.Equal(XrefStatus.Resolved, Status())
    Using Frm As New XrefManager
      Fire(Frm, "MainForm_Load")
      ' The drawing's node holds only its xref; a click on it, the drawing never saved, shows no file date.
      Dim DwgNod As TreeNode = Ctl(Of TreeView)(Frm, "XrfTre").Nodes.Find(Dwg.Doc.Database.FingerprintGuid, True).Single
      Assert.Equal({"site"}, DwgNod.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text))
      Frm.GetType.GetMethod("XrfTre_NodeMouseClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Frm, {Frm, New TreeNodeMouseClickEventArgs(DwgNod, MouseButtons.Left, 1, 0, 0)})
      ' Finds the xref node afresh on each call and ticks it, before each action.
      Dim Tick As Action = Sub()
                             Dim Tre As TreeView = Ctl(Of TreeView)(Frm, "XrfTre")
                             Tre.Nodes.Find(Dwg.Doc.Database.FingerprintGuid & "|site", True).Single.Checked = True
                           End Sub
      Tick()
      ' Unload leaves the xref Unloaded; the reload after it brings it back to Resolved.
      Fire(Frm, "XrfUnl_Click")
      Assert.Equal(XrefStatus.Unloaded, Status())
      Tick()
      Fire(Frm, "XrfRel_Click")
      Assert.Equal(XrefStatus.Resolved, Status())
    End Using
  End Sub

  <Fact>
  Public Sub GenLinLeg_DrawsLegendTableOfPickedLinetypes()
    Dim Dwg As New LayDrawing
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim Lt As LinetypeTable = Tr.GetObject(Dwg.Doc.Database.LinetypeTableId, OpenMode.ForWrite)
      Lt.Add(New LinetypeTableRecord With {.Name = "Dashed", .AsciiDescription = "__ __"})
      Tr.Commit()
    End Using
    Using Frm As New LtypeLegend
      ' The load runs through Feed, so any prompt it shows gets empty input.
      Drawing.Feed("", Sub() Fire(Frm, "MainForm_Load"))
      Ctl(Of ListBox)(Frm, "LtpLst").SelectedItem = "Dashed"
      ' "10,10" is the answer to the placement prompt.
      Drawing.Feed("10,10" & vbLf, Sub() Fire(Frm, "Accept_Click"))
    End Using
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim Ms As BlockTableRecord = Tr.GetObject(Dwg.Doc.Database.CurrentSpaceId, OpenMode.ForRead)
      Dim Tbl As Table = Ms.Cast(Of ObjectId).Select(Function(i) Tr.GetObject(i, OpenMode.ForRead)).OfType(Of Table).Single
      ' Cell 0,0 holds the title.
      Assert.Equal("Linetype Table", Tbl.Cells(0, 0).TextString)
      Dim NamCol As Integer = Enumerable.Range(0, Tbl.Columns.Count).Single(Function(c) Tbl.Columns(c).Name = "Name")
      ' Data rows start at row 2 and run to the end, so Rows.Count - 2 names are read.
      Dim Names As List(Of String) = Enumerable.Range(2, Tbl.Rows.Count - 2).Select(Function(r) Tbl.Cells(r, NamCol).TextString).ToList
      Assert.Contains("Dashed", Names)
      ' Dashed's row holds a block in its first cell.
      Assert.False(Tbl.BlockTableRecordId(2 + Names.IndexOf("Dashed"), 0).IsNull)
    End Using
  End Sub

  <Fact>
  Public Sub LayTblLib_CreatesSelectedLibraryLayers()
    Dim Dwg As New LayDrawing
    Using Frm As New LayLibrarian
      Fire(Frm, "MainForm_Load")
      Dim Grd As DataGridView = Ctl(Of DataGridView)(Frm, "PrcGrd")
      Grd.Rows.Clear()
      ' The Roof row gives colour "1", transparency "50", a description and group "G"; Roof ends
      ' locked, with alpha 127 from that 50.
      Dim RowIdx As Integer = Grd.Rows.Add("Roof", True, False, True, "1", "Continuous", "0.25", "50", True, "roof lines", "G")
      Grd.ClearSelection()
      ' Only the Roof row is selected, so CreSel_Click creates just that layer.
      Grd.Rows(RowIdx).Selected = True
      Fire(Frm, "CreSel_Click")
      ' On a read-only library (no new-row line) the group filter reaches the last row too.
      Grd.AllowUserToAddRows = False
      Grd.Rows.Add("Wall", True, False, False, "1", "Continuous", "0.25", "0", True, "", "H")
      ' Filtering on "G" shows Roof and hides Wall, whose group is "H".
      Frm.GetType.GetMethod("UpdateGrid", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Frm, {"G"})
      Assert.Equal({True, False}, Grd.Rows.Cast(Of DataGridViewRow).Select(Function(R) R.Visible))
    End Using
    Dim Roof As LayerTableRecord = Dwg.Layer("Roof")
    Assert.True(Roof.IsLocked)
    Assert.Equal(1S, Roof.Color.ColorIndex)
    Assert.Equal("roof lines", Roof.Description)
    Assert.Equal(CByte(127), Roof.Transparency.Alpha)
  End Sub

  <Fact>
  Public Sub LyoMgrDia_UppercasesTickedLayoutNames()
    Dim Dwg As New LayDrawing
    LayoutManager.Current.CreateLayout("Sheet2")
    ' Sheet2's paper space holds a viewport and one on the locked layer Walls.
    Dim VpId As ObjectId = AddViewport(Dwg, "Sheet2"), LckId As ObjectId = AddViewport(Dwg, "Sheet2")
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      ' The second viewport goes on Walls, which is then locked.
      CType(Tr.GetObject(LckId, OpenMode.ForWrite), Entity).Layer = "Walls" : CType(Tr.GetObject(Dwg.WallsId, OpenMode.ForWrite), LayerTableRecord).IsLocked = True
      Tr.Commit()
    End Using
    ' Created outside a Using so Finally can both dispose the form and unhook it, even if an
    ' assert fails.
    Dim Mgr As New LyoManager
    Try
      Fire(Mgr, "MainForm_Load")
      Dim Grd As DataGridView = Ctl(Of DataGridView)(Mgr, "PrcGrd")
      For Each Row As DataGridViewRow In Grd.Rows
        ' Ticks column 0 only on the row whose layout name, in column 2, is Sheet2.
        Row.Cells(0).Value = (CStr(Row.Cells(2).Value) = "Sheet2")
      Next
      ' A click on the tick column's header ticks no layout.
      Mgr.GetType.GetMethod("PrcGrd_CellMouseUp", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Mgr, {Grd, New DataGridViewCellMouseEventArgs(0, -1, 5, 5, New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))})
      Fire(Mgr, "UpdFld_Click")
      ' Locks the viewports of the ticked layout; VpId, on an unlocked layer, ends locked.
      Fire(Mgr, "VptLok_Click")
      Assert.True(Dwg.Open(Of Viewport)(VpId).Locked)
      ' Upper-cases the ticked layout's name to SHEET2 and leaves Layout1 as it was.
      Fire(Mgr, "EdtCau_Click")
      Assert.Contains("SHEET2", SupExtEditor.LayoutList(SupExtEditor.ActEdt))
      Assert.Contains("Layout1", SupExtEditor.LayoutList(SupExtEditor.ActEdt))
      ' A reorder clears the ticks, and Create Copy goes off with them.
      Mgr.GetType.GetMethod("PrcGrd_CellMouseUp", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Mgr, {Grd, New DataGridViewCellMouseEventArgs(0, 0, 5, 5, New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))})
      Fire(Mgr, "OrdRev_Click")
      Assert.False(Ctl(Of ToolStripMenuItem)(Mgr, "CreCpy").Enabled)
    Finally
      Mgr.Dispose()
      ' Detaches the disposed form from the layout manager and the document manager it listened
      ' to.
      Drawing.Unhook(LayoutManager.Current, Mgr)
      Drawing.Unhook(Bricscad.ApplicationServices.Application.DocumentManager, Mgr)
    End Try
  End Sub
End Class
