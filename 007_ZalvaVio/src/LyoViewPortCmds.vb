Imports Bricscad.ApplicationServices
Imports Bricscad.EditorInput
Imports Teigha.DatabaseServices

' Viewport commands: LyoVptTog.
Public Module LyoViewPortCmds

  ' LyoVptTog: toggles the display lock of the viewports selected.
  Public Sub ToggleLock()
    Dim SelOpt As New PromptSelectionOptions With {.MessageForAdding = vbLf & "DS> Select Viewports to Toggle Lock:"}
    Dim SelFlt As New SelectionFilter({New TypedValue(DxfCode.Start, "VIEWPORT")})
    Dim SelRes As PromptSelectionResult = SupExtEditor.ActEdt.GetSelection(SelOpt, SelFlt)
    If SelRes.Status <> PromptStatus.OK Then
      SupExtEditor.EchoString(SupExtEditor.ActEdt, vbLf & "DS> No Viewports Selected !!!", True)
      Exit Sub
    End If
    Dim LokCnt As Integer = 0
    Using Tx As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
      For Each ObjId As ObjectId In SelRes.Value.GetObjectIds
        Dim CurVpt As Viewport = Tx.GetObject(ObjId, OpenMode.ForWrite)
        CurVpt.Locked = Not CurVpt.Locked
        If CurVpt.Locked Then LokCnt += 1
      Next
      Tx.Commit()
    End Using
    SupExtEditor.EchoString(SupExtEditor.ActEdt, vbLf & "DS> " & LokCnt & " Locked, " & (SelRes.Value.Count - LokCnt) & " Unlocked", True)
  End Sub

End Module
