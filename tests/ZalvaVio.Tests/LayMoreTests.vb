Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Teigha.DatabaseServices
Imports ZalvaVio

''' <summary>The layer state compare, layer manager and layout underlay dialogs, as AppCommands opens them.</summary>
Public Class LayMoreTests
  ''' <summary>A drawing whose line and circle are on layer "Walls".</summary>
  Private Shared Function WallsDrawing() As Drawing
    ' Adds layer "Walls" and moves the base drawing's line and circle onto it in one committed
    ' transaction, so both dialogs under test find a non-default layer that holds entities, while
    ' layer "0" stays current.
    Dim Dwg As New Drawing
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim Lt As LayerTable = Tr.GetObject(Dwg.Doc.Database.LayerTableId, OpenMode.ForWrite)
      Lt.Add(New LayerTableRecord With {.Name = "Walls"})
      For Each Id As ObjectId In {Dwg.LineId, Dwg.CircleId}
        CType(Tr.GetObject(Id, OpenMode.ForWrite), Entity).Layer = "Walls"
      Next
      Tr.Commit()
    End Using
    Return Dwg
  End Function
  ''' <summary>
  ''' Reads the record in a fresh transaction on each call, so a test sees what a dialog committed
  ''' after it closed; it needs "Walls" to exist, which WallsDrawing ensures.
  ''' </summary>
  Private Shared Function Walls(Dwg As Drawing) As LayerTableRecord
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim Lt As LayerTable = Tr.GetObject(Dwg.Doc.Database.LayerTableId, OpenMode.ForRead)
      Return Tr.GetObject(Lt("Walls"), OpenMode.ForRead)
    End Using
  End Function
  ''' <summary>
  ''' Finds the control by property name, public or not; a wrong name makes GetProperty return
  ''' Nothing, and the call then fails instead of returning a control.
  ''' </summary>
  Private Shared Function Ctl(Of T)(Frm As Object, Name As String) As T
    Return CType(Frm.GetType.GetProperty(Name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(Frm), T)
  End Function
  Private Shared Sub Fire(Frm As Object, Handler As String)
    ' Invokes a non-public handler with the form itself as sender and EventArgs.Empty, so a
    ' handler that reads its sender sees the form.
    Frm.GetType.GetMethod(Handler, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Frm, {Frm, EventArgs.Empty})
  End Sub

  <Fact>
  Public Sub LayStaCmp_ListsLayersThatDifferAndKeepsCurrentSettings()
    Dim Dwg As Drawing = WallsDrawing()
    Using Mgr As LayerStateManager = Dwg.Doc.Database.LayerStateManager
      ' State A records Walls on; Walls is then turned off and saved as B, and A is restored, so
      ' the drawing ends with Walls on while the two saved states differ in exactly one setting.
      Mgr.SaveLayerState("A", LayerStateMasks.All, ObjectId.Null)
      Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
        CType(Tr.GetObject(Walls(Dwg).ObjectId, OpenMode.ForWrite), LayerTableRecord).IsOff = True
        Tr.Commit()
      End Using
      Mgr.SaveLayerState("B", LayerStateMasks.All, ObjectId.Null)
      Mgr.RestoreLayerState("A", ObjectId.Null, 0, LayerStateMasks.All)
    End Using
    Using Frm As New LayStateComp
      Fire(Frm, "MainForm_Load")
      Dim One As ComboBox = Ctl(Of ComboBox)(Frm, "StaLst1"), Two As ComboBox = Ctl(Of ComboBox)(Frm, "StaLst2")
      ' The same state in both lists trips the guard before any comparison runs.
      One.SelectedItem = "A" : Two.SelectedItem = "A"
      Assert.Contains("Select Two Different Layer States", Drawing.Feed("", Sub() Fire(Frm, "Accept_Click")))
      Two.SelectedItem = "B"
      ' Only Walls' on/off flag differs between A and B, so the count is 1 and the list holds that
      ' single entry.
      Assert.Contains("1 Difference(s) Between [A] And [B]", Drawing.Feed("", Sub() Fire(Frm, "Accept_Click")))
      Assert.Equal({"Walls: On / Off"}, Ctl(Of ListBox)(Frm, "DifLst").Items.Cast(Of String).ToArray)
    End Using
    ' Walls was on when the dialog opened (A restored), so this shows the comparison applied
    ' neither state to the drawing.
    Assert.False(Walls(Dwg).IsOff)
  End Sub

  <Fact>
  Public Sub LayTblMan_AppliesBoxesToPickedLayer()
    Dim Dwg As Drawing = WallsDrawing()
    Using Frm As New LayManager
      Fire(Frm, "MainForm_Load")
      ' Accept with nothing picked in the list is refused before any layer is touched.
      Assert.Contains("No Layer Selected", Drawing.Feed("", Sub() Fire(Frm, "Accept_Click")))
      Dim LayLst As ListBox = Ctl(Of ListBox)(Frm, "LayLst")
      LayLst.SelectedItem = "0"
      ' Setting SelectedItem in code raises no handler here, so the selection handler is fired by
      ' hand to load the layer's boxes.
      Fire(Frm, "LayLst_SelectedIndexChanged")
      Ctl(Of CheckBox)(Frm, "LayFrz").Checked = True
      ' Layer "0" is the current layer of the new drawing, so ticking Freeze for it is refused.
      Assert.Contains("Current Layer Cannot Be Frozen", Drawing.Feed("", Sub() Fire(Frm, "Accept_Click")))
      LayLst.SelectedItem = "Walls"
      Fire(Frm, "LayLst_SelectedIndexChanged")
      ' Walls was created on, so its On box comes up ticked once the boxes are loaded.
      Assert.True(Ctl(Of CheckBox)(Frm, "LayOnn").Checked)
      Ctl(Of CheckBox)(Frm, "LayFrz").Checked = True
      Ctl(Of CheckBox)(Frm, "LayLok").Checked = True
      Assert.Contains("Layer [Walls] Updated", Drawing.Feed("", Sub() Fire(Frm, "Accept_Click")))
    End Using
    ' Both flags are read back from the database, so they prove Accept committed the boxes to the
    ' picked layer.
    Assert.True(Walls(Dwg).IsFrozen)
    Assert.True(Walls(Dwg).IsLocked)
  End Sub

  <Fact>
  Public Sub LyoFrmUnd_OverlaysFrameInCheckedLayouts()
    Dim Dwg As Drawing = WallsDrawing()
    ' A second paper layout makes the list hold two names, so both can be ticked.
    LayoutManager.Current.CreateLayout("Sheet2")
    Dim Fil As String = Path.Combine(Path.GetTempPath, "frame.dwg")
    ' An empty file is enough to pass the existence check; the overlay is named "frame", the file
    ' name without its extension.
    File.WriteAllText(Fil, "")
    Using Frm As New LyoUnderlay
      Fire(Frm, "MainForm_Load")
      Dim LyoLst As CheckedListBox = Ctl(Of CheckedListBox)(Frm, "LyoLst")
      ' Model space is left out of the list; only paper layouts appear, in this order.
      Assert.Equal({"Layout1", "Sheet2"}, LyoLst.Items.Cast(Of String).ToArray)
      Ctl(Of TextBox)(Frm, "FilTxt").Text = Path.Combine(Path.GetTempPath, "none.dwg")
      ' A path with no file behind it is refused before any layout is processed.
      Assert.Contains("Drawing File Not Found", Drawing.Feed("", Sub() Fire(Frm, "Accept_Click")))
      Ctl(Of TextBox)(Frm, "FilTxt").Text = Fil
      LyoLst.SetItemChecked(0, True) : LyoLst.SetItemChecked(1, True)
      Assert.Contains("[frame] Placed In 2 Layout(s)", Drawing.Feed("", Sub() Fire(Frm, "Accept_Click")))
    End Using
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      For Each LyoNam As String In {"Layout1", "Sheet2"}
        Dim Lyo As Layout = Tr.GetObject(LayoutManager.Current.GetLayoutId(LyoNam), OpenMode.ForRead)
        ' Collects every block reference in the layout's paper space; exactly one must exist,
        ' whose definition is an overlay named "frame".
        Dim Refs = CType(Tr.GetObject(Lyo.BlockTableRecordId, OpenMode.ForRead), BlockTableRecord).Cast(Of ObjectId) _
          .Select(Function(Id) Tr.GetObject(Id, OpenMode.ForRead)).OfType(Of BlockReference).ToList
        Assert.Single(Refs)
        Dim Rec As BlockTableRecord = Tr.GetObject(Refs(0).BlockTableRecord, OpenMode.ForRead)
        Assert.True(Rec.IsFromOverlayReference)
        Assert.Equal("frame", Rec.Name)
      Next
    End Using
  End Sub
End Class
