Imports Teigha.DatabaseServices
Imports DotNetSupp

''' <summary>
''' Layer state compare (LayStaCmp): lists the drawing's named layer states, and for the two picked
''' lists each layer whose on, freeze, lock, plot or colour setting differs between them. The
''' drawing's own layer settings are kept as they were.
''' </summary>
Public Class LayStateComp

  Dim ObjKey As String = "LayStaCmp"

  Private Sub Accept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Accept.Click
    Dim StaOne As String = CStr(StaLst1.SelectedItem), StaTwo As String = CStr(StaLst2.SelectedItem)
    If Not GenStrings.IsValid(StaOne) OrElse Not GenStrings.IsValid(StaTwo) OrElse StaOne = StaTwo Then
      SupExtEditor.EchoString(SupExtEditor.ActEdt, vbLf & "DS> Select Two Different Layer States !!!", True)
      Exit Sub
    End If
    Dim CurDbs As Database = SupExtDatabase.ActDbs
    Dim SetOne As Dictionary(Of String, String()), SetTwo As Dictionary(Of String, String())
    ' The temporary state's name is built from ObjKey: "$LayStaCmp".
    Dim TmpNam As String = "$" & ObjKey
    Using DtbMgr As LayerStateManager = CurDbs.LayerStateManager
      ' The current settings are saved aside and restored once both states are read.
      If DtbMgr.HasLayerState(TmpNam) Then DtbMgr.DeleteLayerState(TmpNam)
      ' All layer properties are saved with no viewport, so restoring this state later puts the
      ' drawing back exactly as it was found.
      DtbMgr.SaveLayerState(TmpNam, LayerStateMasks.All, ObjectId.Null)
      ' Each restore really changes the drawing's layers, and LayerSettings reads them straight
      ' afterwards. The order is fixed: save, restore one, read, restore two, read, restore the
      ' saved state, delete it.
      DtbMgr.RestoreLayerState(StaOne, ObjectId.Null, 0, LayerStateMasks.All)
      SetOne = LayerSettings(CurDbs)
      DtbMgr.RestoreLayerState(StaTwo, ObjectId.Null, 0, LayerStateMasks.All)
      SetTwo = LayerSettings(CurDbs)
      DtbMgr.RestoreLayerState(TmpNam, ObjectId.Null, 0, LayerStateMasks.All)
      DtbMgr.DeleteLayerState(TmpNam)
    End Using
    DifLst.Items.Clear()
    ' Only layers found in both snapshots are compared; a layer present in just one state is not
    ' listed. For example, Walls On against Off gives "Walls: On / Off".
    For Each LayNam As String In SetOne.Keys
      If Not SetTwo.ContainsKey(LayNam) Then Continue For
      ' The positions line up because LayerSettings always builds five strings in the same order:
      ' on, freeze, lock, plot, colour.
      For Idx As Integer = 0 To SetOne(LayNam).Length - 1
        If SetOne(LayNam)(Idx) <> SetTwo(LayNam)(Idx) Then
          DifLst.Items.Add(LayNam & ": " & SetOne(LayNam)(Idx) & " / " & SetTwo(LayNam)(Idx))
        End If
      Next
    Next
    SupExtEditor.EchoString(SupExtEditor.ActEdt, vbLf & "DS> " & DifLst.Items.Count & " Difference(s) Between [" & StaOne & "] And [" & StaTwo & "]", True)
  End Sub

  ''' <summary>Each layer's on, freeze, lock, plot and colour settings, as words.</summary>
  Private Function LayerSettings(ByVal CurDbs As Database) As Dictionary(Of String, String())
    ' Keys are compared without regard to case, matching how layer names are looked up.
    Dim LaySet As New Dictionary(Of String, String())(StringComparer.OrdinalIgnoreCase)
    Using CurTrn As Transaction = CurDbs.TransactionManager.StartTransaction
      Dim LayTbl As LayerTable = CurTrn.GetObject(CurDbs.LayerTableId, OpenMode.ForRead)
      For Each LayIdn As ObjectId In LayTbl
        Dim CurLay As LayerTableRecord = CurTrn.GetObject(LayIdn, OpenMode.ForRead)
        ' The colour is compared only by its index number, for example "Color 1".
        LaySet(CurLay.Name) = {If(CurLay.IsOff, "Off", "On"), If(CurLay.IsFrozen, "Frozen", "Thawed"),
          If(CurLay.IsLocked, "Locked", "Unlocked"), If(CurLay.IsPlottable, "Plot", "No Plot"), "Color " & CurLay.Color.ColorIndex}
      Next
      CurTrn.Commit()
    End Using
    Return LaySet
  End Function

  Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
    Close()
  End Sub

  Private Sub MainForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    If SupExtEditor.DarkTheme(SupExtEditor.ActEdt) Then GenForms.SetDark(Me, AppSupport.AppUseBlu)
    Dim CurDbs As Database = SupExtDatabase.ActDbs
    Using DtbMgr As LayerStateManager = CurDbs.LayerStateManager
      ' False asks for the dictionary without creating it. A drawing with no saved states returns
      ' a null id, and both lists stay empty.
      Dim DicIdn As ObjectId = DtbMgr.LayerStatesDictionaryId(False)
      If DicIdn.IsNull Then Exit Sub
      Using CurTrn As Transaction = CurDbs.TransactionManager.StartTransaction
        Dim StaDic As DBDictionary = CurTrn.GetObject(DicIdn, OpenMode.ForRead)
        For Each StaEnt As DBDictionaryEntry In StaDic
          StaLst1.Items.Add(StaEnt.Key) : StaLst2.Items.Add(StaEnt.Key)
        Next
        CurTrn.Commit()
      End Using
    End Using
  End Sub

End Class
