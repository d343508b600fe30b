Imports Bricscad.ApplicationServices
Imports Bricscad.EditorInput
Imports Teigha.DatabaseServices
Imports DotNetSupp

' Xref commands: XrfLayCmp, XrfPthTyp, XrfPurUnu.
Public Module XrefCmdUtils

  ' The drawing's external references (block records from an xref or overlay).
  Private Function XrefList(ByVal Tx As Transaction) As List(Of BlockTableRecord)
    ' Each record is opened through the caller's transaction Tx, so the returned records are only
    ' usable while that transaction is still open.
    Dim XrfLst As New List(Of BlockTableRecord)
    Dim BlkTbl As BlockTable = Tx.GetObject(SupExtDatabase.ActDbs.BlockTableId, OpenMode.ForRead)
    For Each BtrId As ObjectId In BlkTbl
      Dim CurBtr As BlockTableRecord = Tx.GetObject(BtrId, OpenMode.ForRead)
      ' Attached and overlaid xrefs both count; ordinary blocks and layout records are left out.
      If CurBtr.IsFromExternalReference OrElse CurBtr.IsFromOverlayReference Then XrfLst.Add(CurBtr)
    Next
    Return XrfLst
  End Function

  ' XrfLayCmp: lists the layers of the xref picked ("Xref|Layer") that the drawing lacks, and the
  ' drawing's layers that the xref lacks.
  Public Sub LayerCompare()
    Dim EntRes As PromptEntityResult = SupExtEditor.ActEdt.GetEntity(vbLf & "DS> Select Xref:")
    If EntRes.Status <> PromptStatus.OK Then Exit Sub
    Using Tx As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
      ' TryCast gives Nothing for anything that is not a block reference, so picking a line
      ' reaches the error message below instead of throwing.
      Dim BlkRef As BlockReference = TryCast(Tx.GetObject(EntRes.ObjectId, OpenMode.ForRead), BlockReference)
      Dim XrfBtr As BlockTableRecord = Nothing
      If BlkRef IsNot Nothing Then XrfBtr = Tx.GetObject(BlkRef.BlockTableRecord, OpenMode.ForRead)
      ' An ordinary block insertion also ends here, because its record is neither kind of xref;
      ' leaving through Exit Sub disposes the transaction without committing it, and nothing was
      ' written.
      If XrfBtr Is Nothing OrElse Not (XrfBtr.IsFromExternalReference OrElse XrfBtr.IsFromOverlayReference) Then
        SupExtEditor.EchoString(SupExtEditor.ActEdt, vbLf & "DS> Object Selected is not an Xref !!!", True)
        Exit Sub
      End If
      ' Layers that come from the xref are named "XrefName|Layer". For xref "Base", layer
      ' "Base|Walls" is stored as "Walls".
      Dim XrfPfx As String = XrfBtr.Name & "|"
      Dim XrfLay As New List(Of String)
      Dim DwgLay As New List(Of String)
      Dim LayTbl As LayerTable = Tx.GetObject(SupExtDatabase.ActDbs.LayerTableId, OpenMode.ForRead)
      For Each LayId As ObjectId In LayTbl
        Dim LayNam As String = CType(Tx.GetObject(LayId, OpenMode.ForRead), LayerTableRecord).Name
        If LayNam.StartsWith(XrfPfx, StringComparison.OrdinalIgnoreCase) Then
          XrfLay.Add(LayNam.Substring(XrfPfx.Length))
        ElseIf Not LayNam.Contains("|") Then
          DwgLay.Add(LayNam)
        End If
      Next
      ' Both sides compare ignoring case. With XrfLay {Walls, Doors} and DwgLay {WALLS, Grid},
      ' XrfOnl is {Doors} and DwgOnl is {Grid}.
      Dim XrfOnl As List(Of String) = XrfLay.Where(Function(Nam) Not DwgLay.Contains(Nam, StringComparer.OrdinalIgnoreCase)).ToList
      Dim DwgOnl As List(Of String) = DwgLay.Where(Function(Nam) Not XrfLay.Contains(Nam, StringComparer.OrdinalIgnoreCase)).ToList
      SupExtEditor.EchoString(SupExtEditor.ActEdt, vbLf & "DS> Layers only in Xref [" & XrfBtr.Name & "]: " & String.Join(", ", XrfOnl), True)
      SupExtEditor.EchoString(SupExtEditor.ActEdt, vbLf & "DS> Layers only in Drawing: " & String.Join(", ", DwgOnl), True)
      Tx.Commit()
    End Using
  End Sub

  ' XrfPthTyp: makes the paths of every xref absolute or relative to the drawing's file.
  Public Sub ChangePathType()
    Dim KeyOpt As New PromptKeywordOptions(vbLf & "DS> Xref Path Type")
    KeyOpt.Keywords.Add("Absolute")
    KeyOpt.Keywords.Add("Relative")
    Dim KeyRes As PromptResult = SupExtEditor.ActEdt.GetKeywords(KeyOpt)
    ' Any accepted keyword other than "Relative" is treated below as Absolute.
    If KeyRes.Status <> PromptStatus.OK Then Exit Sub
    Dim DwgNam As String = SupExtDatabase.ActDbs.Filename
    ' Relative paths are measured from the drawing's file, so a drawing with no valid file name
    ' cannot be used.
    If Not GenStrings.IsValid(DwgNam) Then
      SupExtEditor.EchoString(SupExtEditor.ActEdt, vbLf & "DS> Drawing must be Saved First !!!", True)
      Exit Sub
    End If
    Dim ChgCnt As Integer = 0
    Using Tx As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
      For Each XrfBtr As BlockTableRecord In XrefList(Tx)
        Dim OldPth As String = XrfBtr.PathName
        ' A path already of the type asked for stays as it is.
        If GenSystem.IsRelativeName(OldPth) = (KeyRes.StringResult = "Relative") Then Continue For
        ' Because same-type paths were skipped above, a request for Relative arrives here with an
        ' absolute OldPth, which is kept as FulPth. A request for Absolute arrives with a relative
        ' OldPth, which GetRelativeRev makes full from the drawing's file.
        Dim FulPth As String = IIf(GenSystem.IsRelativeName(OldPth), GenSystem.GetRelativeRev(DwgNam, OldPth), OldPth)
        Dim NewPth As String = IIf(KeyRes.StringResult = "Relative", GenSystem.GetRelativePath(DwgNam, FulPth), FulPth)
        ' When the conversion returns the same text, the record is not opened for write and not
        ' counted.
        If NewPth = OldPth Then Continue For
        ' XrefList opened the record for read; it must be switched to write inside the same
        ' transaction before PathName is set.
        XrfBtr.UpgradeOpen()
        XrfBtr.PathName = NewPth
        ChgCnt += 1
      Next
      Tx.Commit()
    End Using
    SupExtEditor.EchoString(SupExtEditor.ActEdt, vbLf & "DS> " & ChgCnt & " Xref Path(s) Changed", True)
  End Sub

  ' XrfPurUnu: detaches the xrefs that nothing in the drawing inserts.
  Public Sub PurgeUnused()
    Dim PurCnt As Integer = 0
    Using Tx As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
      For Each XrfBtr As BlockTableRecord In XrefList(Tx)
        ' Any insertion found keeps the xref; only records with no references are detached.
        If XrfBtr.GetBlockReferenceIds(True, False).Count > 0 Then Continue For
        ' The loop runs over the list that XrefList built, not over the block table, so detaching
        ' does not change the collection being iterated.
        SupExtDatabase.ActDbs.DetachXref(XrfBtr.ObjectId)
        PurCnt += 1
      Next
      Tx.Commit()
    End Using
    SupExtEditor.EchoString(SupExtEditor.ActEdt, vbLf & "DS> " & PurCnt & " Unused Xref(s) Purged", True)
  End Sub

End Module
