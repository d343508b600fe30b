Imports Teigha.Geometry
Imports Teigha.DatabaseServices
Imports Bricscad.EditorInput
Imports Bricscad.ApplicationServices
Imports DotNetSupp

Public Module DimCmdUtils

  ''' <summary>
  ''' Command: DimObjJoi  Joins two aligned dimensions that share a point into one dimension from
  ''' the first's other point to the second's other point; the two are erased.
  ''' </summary>
  Public Sub JoinTwoDims()
    SetCommandHelp(ActEdt, "")
    Dim optEnt As New PromptEntityOptions(vbCrLf & "DS> Select First Dimension:")
    optEnt.SetRejectMessage(vbCrLf & "DS> Selection Error !")
    optEnt.AddAllowedClass(GetType(AlignedDimension), True)
    Dim resEnt1 As PromptEntityResult = ActEdt.GetEntity(optEnt)
    If resEnt1.Status <> PromptStatus.OK Then Exit Sub
    optEnt.Message = vbCrLf & "DS> Select Second Dimension:"
    Dim resEnt2 As PromptEntityResult = ActEdt.GetEntity(optEnt)
    If resEnt2.Status <> PromptStatus.OK Then Exit Sub
    If resEnt1.ObjectId.Equals(resEnt2.ObjectId) Then
      EchoString(ActEdt, "DS> Same Dimension Selected Twice !", True)
      Exit Sub
    End If
    Using tr As Transaction = ActDbs.TransactionManager.StartTransaction
      Dim dim1 As AlignedDimension = CType(tr.GetObject(resEnt1.ObjectId, OpenMode.ForWrite), AlignedDimension)
      Dim dim2 As AlignedDimension = CType(tr.GetObject(resEnt2.ObjectId, OpenMode.ForWrite), AlignedDimension)
      ' The shared point is dropped: the new dimension runs between the two points left over.
      Dim pts1() As Point3d = {dim1.XLine1Point, dim1.XLine2Point}
      Dim pts2() As Point3d = {dim2.XLine1Point, dim2.XLine2Point}
      Dim tol As Double = Tolerance.Global.EqualPoint
      Dim begPnt As Point3d = Nothing, endPnt As Point3d = Nothing, isJoined As Boolean = False
      For i = 0 To 1
        For j = 0 To 1
          If Not isJoined AndAlso pts1(i).DistanceTo(pts2(j)) <= tol Then
            begPnt = pts1(1 - i) : endPnt = pts2(1 - j) : isJoined = True
          End If
        Next
      Next
      If Not isJoined Then
        EchoString(ActEdt, "DS> Dimensions Do Not Share a Point !", True)
        Exit Sub
      End If
      ' The joined dimension keeps the first one's style, layer, text and its line's offset.
      Dim dimNew As AlignedDimension = SupExtBlockRec.AddDimAli(ActSpc, begPnt, endPnt, dim1.DimensionText)
      dimNew.SetPropertiesFrom(dim1)
      dimNew.DimensionStyle = dim1.DimensionStyle
      dimNew.DimLinePoint = endPnt + (dim1.DimLinePoint - dim1.XLine2Point)
      dim1.Erase()
      dim2.Erase()
      tr.Commit()
    End Using
  End Sub

  ''' <summary>
  ''' Command: DimOvrFlg  Flags the selected dimensions whose text overrides the measured value
  ''' (text that doesn't hold "&lt;&gt;"): they are coloured red and counted on the command line.
  ''' </summary>
  Public Sub FlagOverride()
    SetCommandHelp(ActEdt, "")
    EchoString(ActEdt, "DS> Select Dimensions ...", True)
    Dim typs As New List(Of TypedValue)
    typs.Add(New TypedValue(DxfCode.Start, "DIMENSION"))
    Dim selRes As PromptSelectionResult = ActEdt.GetSelection(New SelectionFilter(typs.ToArray()))
    If selRes.Status <> PromptStatus.OK Then Exit Sub
    Dim flgCnt As Integer = 0
    Using tr As Transaction = ActDbs.TransactionManager.StartTransaction
      For Each id As ObjectId In selRes.Value.GetObjectIds
        Dim dimObj As Dimension = CType(tr.GetObject(id, OpenMode.ForRead), Dimension)
        If dimObj.DimensionText <> "" AndAlso Not dimObj.DimensionText.Contains("<>") Then
          dimObj.UpgradeOpen()
          dimObj.ColorIndex = 1
          flgCnt += 1
        End If
      Next
      tr.Commit()
    End Using
    EchoString(ActEdt, "DS> " & flgCnt & " of " & selRes.Value.Count & " Dimensions Overridden", True)
  End Sub

End Module
