Imports Bricscad.ApplicationServices
Imports Bricscad.EditorInput
Imports Teigha.DatabaseServices

' Layer commands (LayLitObj, LayTblEra, LayTblFrz/Lok/Off, LayTblOnn/Thw/Unl, LayTblJoi, LayTblSet):
' each works on the layers of the objects picked.
Public NotInheritable Class LayCmdUtils  ' shared members: its SelectObjects stays off the bare name that SupExtGroup serves

  ' Layers of the objects the user selects; an empty list when nothing is selected.
  Private Shared Function PickLayers(ByVal PmtStr As String) As List(Of String)
    ' The names are collected in the order first met and compared without regard to case, keeping
    ' the first spelling. For example, objects on "Walls", "WALLS" and "Doors" give {"Walls",
    ' "Doors"}.
    Dim LayLst As New List(Of String)
    Dim SelOpt As New PromptSelectionOptions With {.MessageForAdding = vbLf & "DS> " & PmtStr}
    Dim SelRes As PromptSelectionResult = SupExtEditor.ActEdt.GetSelection(SelOpt)
    ' A cancelled or failed selection returns the empty list. Every caller treats a count of zero
    ' as "nothing selected".
    If SelRes.Status <> PromptStatus.OK Then Return LayLst
    Using Tx As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
      For Each ObjId As ObjectId In SelRes.Value.GetObjectIds
        Dim CurEnt As Entity = Tx.GetObject(ObjId, OpenMode.ForRead)
        If Not LayLst.Contains(CurEnt.Layer, StringComparer.OrdinalIgnoreCase) Then LayLst.Add(CurEnt.Layer)
      Next
      Tx.Commit()
    End Using
    Return LayLst
  End Function

  ' Every entity of model and paper space on one of the layers given.
  Private Shared Function LayerObjects(ByVal Tx As Transaction, ByVal LayLst As List(Of String)) As List(Of ObjectId)
    ' Only layout block records are searched (model space and each paper space layout). Objects
    ' nested inside block definitions are therefore never returned, only the top-level entities of
    ' each space.
    Dim ObjLst As New List(Of ObjectId)
    Dim BlkTbl As BlockTable = Tx.GetObject(SupExtDatabase.ActDbs.BlockTableId, OpenMode.ForRead)
    For Each BtrId As ObjectId In BlkTbl
      Dim CurBtr As BlockTableRecord = Tx.GetObject(BtrId, OpenMode.ForRead)
      If Not CurBtr.IsLayout Then Continue For
      For Each ObjId As ObjectId In CurBtr
        Dim CurEnt As Entity = Tx.GetObject(ObjId, OpenMode.ForRead)
        ' Uses the same case-insensitive match as PickLayers, so a name gathered there matches
        ' every spelling of that layer.
        If LayLst.Contains(CurEnt.Layer, StringComparer.OrdinalIgnoreCase) Then ObjLst.Add(ObjId)
      Next
    Next
    Return ObjLst
  End Function

  ' LayLitObj: selects every object on the layers of the objects picked.
  Public Shared Sub SelectObjects()
    Dim LayLst As List(Of String) = PickLayers("Select Objects on Layers to Select:")
    If LayLst.Count = 0 Then
      SupExtEditor.EchoString(SupExtEditor.ActEdt, vbLf & "DS> Nothing Selected !!!", True)
      Exit Sub
    End If
    Using Tx As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
      Dim ObjLst As List(Of ObjectId) = LayerObjects(Tx, LayLst)
      ' Hands the found ids to the editor as the implied (pickfirst) selection. The objects
      ' themselves are not changed; the names echoed next are the deduplicated list from
      ' PickLayers.
      SupExtEditor.ActEdt.SetImpliedSelection(ObjLst.ToArray)
      SupExtEditor.EchoString(SupExtEditor.ActEdt, vbLf & "DS> " & ObjLst.Count & " Object(s) Selected on " & String.Join(",", LayLst), True)
      Tx.Commit()
    End Using
  End Sub

  ' LayTblEra: erases every object on the layers of the objects picked.
  Public Shared Sub EraseObjects()
    Dim LayLst As List(Of String) = PickLayers("Select Objects on Layers to Erase:")
    If LayLst.Count = 0 Then
      SupExtEditor.EchoString(SupExtEditor.ActEdt, vbLf & "DS> Nothing Selected !!!", True)
      Exit Sub
    End If
    Using Tx As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
      Dim ObjLst As List(Of ObjectId) = LayerObjects(Tx, LayLst)
      ' Counts only the objects actually erased. Objects skipped on locked layers are left out, so
      ' the echoed number can be lower than ObjLst.Count.
      Dim EraCnt As Integer = 0
      For Each ObjId As ObjectId In ObjLst
        Dim CurEnt As Entity = Tx.GetObject(ObjId, OpenMode.ForRead)
        ' Objects on locked layers stay.
        Dim LayRec As LayerTableRecord = Tx.GetObject(CurEnt.LayerId, OpenMode.ForRead)
        If LayRec.IsLocked Then Continue For
        ' The object is opened for write only after the lock test, so no object on a locked layer
        ' is ever upgraded.
        CurEnt.UpgradeOpen()
        CurEnt.Erase()
        EraCnt += 1
      Next
      SupExtEditor.EchoString(SupExtEditor.ActEdt, vbLf & "DS> " & EraCnt & " Object(s) Erased", True)
      Tx.Commit()
    End Using
  End Sub

  ' LayTblLok (1), LayTblFrz (2), LayTblOff (3): locks, freezes or turns off the layers of the
  ' objects picked. The current layer is not frozen.
  Public Shared Sub TableProcess(ByVal PrcTyp As Integer)
    ' PrcTyp 1, 2 or 3 chooses the verb used in both the prompt and the final message. Index 0
    ' gives an empty word, and a value above 3 raises an index error before anything is asked.
    Dim PrcNam As String = {"", "Lock", "Freeze", "Turn Off"}(PrcTyp)
    Dim LayLst As List(Of String) = PickLayers("Select Objects on Layers to " & PrcNam & ":")
    If LayLst.Count = 0 Then
      SupExtEditor.EchoString(SupExtEditor.ActEdt, vbLf & "DS> Nothing Selected !!!", True)
      Exit Sub
    End If
    Dim PrcCnt As Integer = 0
    Using Tx As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
      Dim LayTbl As LayerTable = Tx.GetObject(SupExtDatabase.ActDbs.LayerTableId, OpenMode.ForRead)
      For Each LayNam As String In LayLst
        ' The names come from the entities' own layers, so each one is found in the layer table by
        ' the indexer. Each record is opened for write straight away.
        Dim LayRec As LayerTableRecord = Tx.GetObject(LayTbl(LayNam), OpenMode.ForWrite)
        Select Case PrcTyp
          Case 1 : LayRec.IsLocked = True
          Case 2
            ' The current layer is reported and skipped, and it does not add to PrcCnt.
            If LayRec.ObjectId = SupExtDatabase.ActDbs.Clayer Then
              SupExtEditor.EchoString(SupExtEditor.ActEdt, vbLf & "DS> Cannot Freeze Current Layer " & LayNam, True)
              Continue For
            End If
            LayRec.IsFrozen = True
          Case 3 : LayRec.IsOff = True
        End Select
        ' A layer already locked, frozen or off is set again and still counted.
        PrcCnt += 1
      Next
      Tx.Commit()
    End Using
    SupExtEditor.EchoString(SupExtEditor.ActEdt, vbLf & "DS> " & PrcCnt & " Layer(s) " & PrcNam, True)
  End Sub

  ' LayTblUnl (1), LayTblThw (2), LayTblOnn (3): unlocks, thaws or turns on every layer.
  Public Shared Sub TableRestore(ByVal PrcTyp As Integer)
    ' Works on the whole layer table without asking for a selection. This is the counterpart of
    ' TableProcess with the same 1/2/3 codes.
    Dim PrcCnt As Integer = 0
    Using Tx As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
      Dim LayTbl As LayerTable = Tx.GetObject(SupExtDatabase.ActDbs.LayerTableId, OpenMode.ForRead)
      For Each LayId As ObjectId In LayTbl
        Dim LayRec As LayerTableRecord = Tx.GetObject(LayId, OpenMode.ForRead)
        ' Choose returns the flag that matches PrcTyp. A value outside 1 to 3 gives Nothing, read
        ' as False, so every layer is skipped and none is changed.
        Dim IsSet As Boolean = Choose(PrcTyp, LayRec.IsLocked, LayRec.IsFrozen, LayRec.IsOff)
        ' Only layers that have the flag set are upgraded and counted, so the echoed number is the
        ' count of layers actually changed.
        If Not IsSet Then Continue For
        LayRec.UpgradeOpen()
        Select Case PrcTyp
          Case 1 : LayRec.IsLocked = False
          Case 2 : LayRec.IsFrozen = False
          Case 3 : LayRec.IsOff = False
        End Select
        PrcCnt += 1
      Next
      Tx.Commit()
    End Using
    SupExtEditor.EchoString(SupExtEditor.ActEdt, vbLf & "DS> " & PrcCnt & " Layer(s) " & Choose(PrcTyp, "Unlocked", "Thawed", "Turned On"), True)
  End Sub

  ' LayTblJoi: moves the objects selected onto the layer of one object picked.
  Public Shared Sub MoveObjects()
    ' The objects to move are taken first and the destination object second. Cancelling either
    ' step ends the command before any transaction starts.
    Dim SelOpt As New PromptSelectionOptions With {.MessageForAdding = vbLf & "DS> Select Objects to Move:"}
    Dim SelRes As PromptSelectionResult = SupExtEditor.ActEdt.GetSelection(SelOpt)
    If SelRes.Status <> PromptStatus.OK Then
      SupExtEditor.EchoString(SupExtEditor.ActEdt, vbLf & "DS> Nothing Selected !!!", True)
      Exit Sub
    End If
    Dim EntRes As PromptEntityResult = SupExtEditor.ActEdt.GetEntity(vbLf & "DS> Select Object on Destination Layer:")
    If EntRes.Status <> PromptStatus.OK Then
      SupExtEditor.EchoString(SupExtEditor.ActEdt, vbLf & "DS> Nothing Selected !!!", True)
      Exit Sub
    End If
    Using Tx As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
      ' The destination is the picked object's layer name, and that name is assigned to each
      ' selected object.
      Dim DstNam As String = CType(Tx.GetObject(EntRes.ObjectId, OpenMode.ForRead), Entity).Layer
      For Each ObjId As ObjectId In SelRes.Value.GetObjectIds
        Dim CurEnt As Entity = Tx.GetObject(ObjId, OpenMode.ForWrite)
        CurEnt.Layer = DstNam
      Next
      ' The count is the size of the selection set, including any object that was already on the
      ' destination layer.
      SupExtEditor.EchoString(SupExtEditor.ActEdt, vbLf & "DS> " & SelRes.Value.Count & " Object(s) Moved to " & DstNam, True)
      Tx.Commit()
    End Using
  End Sub

  ' LayTblSet: makes the layer of the object picked current.
  Public Shared Sub SetCurrent()
    Dim EntRes As PromptEntityResult = SupExtEditor.ActEdt.GetEntity(vbLf & "DS> Select Object on Layer to Set Current:")
    If EntRes.Status <> PromptStatus.OK Then
      SupExtEditor.EchoString(SupExtEditor.ActEdt, vbLf & "DS> Nothing Selected !!!", True)
      Exit Sub
    End If
    Using Tx As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
      Dim CurEnt As Entity = Tx.GetObject(EntRes.ObjectId, OpenMode.ForRead)
      ' The picked object's layer id becomes the current layer; the echo shows its name.
      SupExtDatabase.ActDbs.Clayer = CurEnt.LayerId
      SupExtEditor.EchoString(SupExtEditor.ActEdt, vbLf & "DS> Current Layer: " & CurEnt.Layer, True)
      Tx.Commit()
    End Using
  End Sub

End Class
