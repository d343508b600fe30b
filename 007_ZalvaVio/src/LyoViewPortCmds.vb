Imports Bricscad.ApplicationServices
Imports Bricscad.EditorInput
Imports Teigha.DatabaseServices
Imports Teigha.Geometry

' Viewport commands: LyoVptTog, LyoVptTyp.
Public Module LyoViewPortCmds

  ' LyoVptTog: toggles the display lock of the viewports selected.
  Public Sub ToggleLock()
    Dim SelOpt As New PromptSelectionOptions With {.MessageForAdding = vbLf & "DS> Select Viewports to Toggle Lock:"}
    Dim SelFlt As New SelectionFilter({New TypedValue(DxfCode.Start, "VIEWPORT")})
    ' The filter lets only viewports into the selection, so each id below can be opened as a
    ' Viewport.
    Dim SelRes As PromptSelectionResult = SupExtEditor.ActEdt.GetSelection(SelOpt, SelFlt)
    If SelRes.Status <> PromptStatus.OK Then
      SupExtEditor.EchoString(SupExtEditor.ActEdt, vbLf & "DS> No Viewports Selected !!!", True)
      Exit Sub
    End If
    Dim LokCnt As Integer = 0
    Using Tx As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
      For Each ObjId As ObjectId In SelRes.Value.GetObjectIds
        Dim CurVpt As Viewport = Tx.GetObject(ObjId, OpenMode.ForWrite)
        ' Each viewport is flipped on its own state. With two locked and one unlocked, the result
        ' is two unlocked and one locked.
        CurVpt.Locked = Not CurVpt.Locked
        If CurVpt.Locked Then LokCnt += 1
      Next
      Tx.Commit()
    End Using
    ' The unlocked count is the selection size minus those locked after the toggle. Using the
    ' example above, the message reads "1 Locked, 2 Unlocked".
    SupExtEditor.EchoString(SupExtEditor.ActEdt, vbLf & "DS> " & LokCnt & " Locked, " & (SelRes.Value.Count - LokCnt) & " Unlocked", True)
  End Sub

  ' LyoVptTyp: makes a viewport polygonal: it is clipped by a closed polyline picked, which takes
  ' the viewport's place and size from the polyline's extents.
  Public Sub Polygonal()
    Dim VptOpt As New PromptEntityOptions(vbLf & "DS> Select Viewport:")
    VptOpt.SetRejectMessage(vbLf & "DS> Must be a Viewport !!!")
    ' Passing True makes the class match exact, so only Viewport entities are accepted, and only
    ' Polyline ones at the second prompt.
    VptOpt.AddAllowedClass(GetType(Viewport), True)
    Dim VptRes As PromptEntityResult = SupExtEditor.ActEdt.GetEntity(VptOpt)
    If VptRes.Status <> PromptStatus.OK Then Exit Sub
    Dim PlyOpt As New PromptEntityOptions(vbLf & "DS> Select Closed Polyline:")
    PlyOpt.SetRejectMessage(vbLf & "DS> Must be a Polyline !!!")
    PlyOpt.AddAllowedClass(GetType(Polyline), True)
    Dim PlyRes As PromptEntityResult = SupExtEditor.ActEdt.GetEntity(PlyOpt)
    If PlyRes.Status <> PromptStatus.OK Then Exit Sub
    Using Tx As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
      Dim ClpPly As Polyline = Tx.GetObject(PlyRes.ObjectId, OpenMode.ForRead)
      ' The check runs before the viewport is opened for write, so leaving here changes nothing.
      ' The Using block disposes the transaction uncommitted.
      If Not ClpPly.Closed Then
        SupExtEditor.EchoString(SupExtEditor.ActEdt, vbLf & "DS> Polyline is not Closed !!!", True)
        Exit Sub
      End If
      Dim CurVpt As Viewport = Tx.GetObject(VptRes.ObjectId, OpenMode.ForWrite)
      ' The viewport takes the polyline's bounding box. A triangle at (0,0), (8,0) and (4,6) gives
      ' a center of (4,3), a width of 8 and a height of 6.
      Dim ClpExt As Extents3d = ClpPly.GeometricExtents
      CurVpt.CenterPoint = New Point3d((ClpExt.MinPoint.X + ClpExt.MaxPoint.X) / 2, (ClpExt.MinPoint.Y + ClpExt.MaxPoint.Y) / 2, 0)
      CurVpt.Width = ClpExt.MaxPoint.X - ClpExt.MinPoint.X
      CurVpt.Height = ClpExt.MaxPoint.Y - ClpExt.MinPoint.Y
      ' The polyline is kept and linked as the clip boundary; unlike LyoRecCnv, nothing is erased.
      CurVpt.NonRectClipEntityId = ClpPly.ObjectId
      CurVpt.NonRectClipOn = True
      Tx.Commit()
    End Using
    ' The message is reached only after a successful commit; both cancelled picks and an open
    ' polyline leave earlier.
    SupExtEditor.EchoString(SupExtEditor.ActEdt, vbLf & "DS> Viewport Clipped by Polyline", True)
  End Sub

End Module
