Imports Teigha.DatabaseServices
Imports DotNetSupp

''' <summary>
''' Line type manager (GenLtpMgr): lists the drawing's line types with their descriptions and
''' whether they are used; the ticked unused ones are purged, the selected one is made current.
''' </summary>
Public Class LtypeManager

  Dim ObjKey As String = "GenLtpMgr"

  ''' <summary>
  ''' Rebuilds the grid from the drawing: an unticked box, the name, the ASCII description, and
  ''' whether the line type is in use.
  ''' </summary>
  Private Sub ListFill()
    LtpGrd.Rows.Clear()
    Using Tx As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
      Dim LtpTbl As LinetypeTable = Tx.GetObject(SupExtDatabase.ActDbs.LinetypeTableId, OpenMode.ForRead)
      Dim LtpIds As New ObjectIdCollection
      For Each LtpId As ObjectId In LtpTbl
        LtpIds.Add(LtpId)
      Next
      ' Purge leaves in the collection only the line types that nothing uses.
      Dim UnuIds As New ObjectIdCollection
      ' Purge shrinks the collection it is given, so a separate copy is passed and LtpIds keeps
      ' the full list for the grid.
      For Each LtpId As ObjectId In LtpIds
        UnuIds.Add(LtpId)
      Next
      SupExtDatabase.ActDbs.Purge(UnuIds)
      For Each LtpId As ObjectId In LtpIds
        Dim LtpRec As LinetypeTableRecord = Tx.GetObject(LtpId, OpenMode.ForRead)
        ' "Used" means Purge did not leave the id in its list. Line types that can never be purged
        ' therefore show as used even when no object refers to them.
        LtpGrd.Rows.Add(False, LtpRec.Name, LtpRec.AsciiDescription, Not UnuIds.Contains(LtpId))
      Next
      Tx.Commit()
    End Using
  End Sub

  Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
    Close()
  End Sub

  Private Sub MainForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    If SupExtEditor.DarkTheme(SupExtEditor.ActEdt) Then GenForms.SetDark(Me, AppSupport.AppUseBlu)
    ListFill()
  End Sub

  Private Sub LtpCur_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LtpCur.Click
    ' CurrentRow is Nothing when the grid has no rows.
    If LtpGrd.CurrentRow Is Nothing Then
      SupExtEditor.EchoString(SupExtEditor.ActEdt, vbLf & "DS> No Linetype Selected !!!", True)
      Exit Sub
    End If
    Dim LtpNam As String = CStr(LtpGrd.CurrentRow.Cells("LtpNam").Value)
    Using Tx As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
      Dim LtpTbl As LinetypeTable = Tx.GetObject(SupExtDatabase.ActDbs.LinetypeTableId, OpenMode.ForRead)
      ' The name from the grid is looked up in the line type table, and that record's id becomes
      ' the current line type.
      SupExtDatabase.ActDbs.Celtype = LtpTbl(LtpNam)
      Tx.Commit()
    End Using
    SupExtEditor.EchoString(SupExtEditor.ActEdt, vbLf & "DS> Current Linetype: " & LtpNam, True)
  End Sub

  Private Sub LtpPur_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LtpPur.Click
    Dim PurCnt As Integer = 0
    Using Tx As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
      Dim LtpTbl As LinetypeTable = Tx.GetObject(SupExtDatabase.ActDbs.LinetypeTableId, OpenMode.ForRead)
      For Each CurRow As System.Windows.Forms.DataGridViewRow In LtpGrd.Rows
        ' Only rows whose tick box is set are purged. The "LtpChk", "LtpNam" and "LtpUse" column
        ' names must match the grid's columns.
        If Not CBool(CurRow.Cells("LtpChk").Value) Then Continue For
        Dim LtpNam As String = CStr(CurRow.Cells("LtpNam").Value)
        ' Used line types are never erased.
        If CBool(CurRow.Cells("LtpUse").Value) Then
          SupExtEditor.EchoString(SupExtEditor.ActEdt, vbLf & "DS> Linetype [" & LtpNam & "] in Use !!!", True)
          Continue For
        End If
        ' A ticked line type that ListFill marked as unused is opened for write by name and
        ' erased.
        Dim LtpRec As LinetypeTableRecord = Tx.GetObject(LtpTbl(LtpNam), OpenMode.ForWrite)
        LtpRec.Erase()
        PurCnt += 1
      Next
      Tx.Commit()
    End Using
    SupExtEditor.EchoString(SupExtEditor.ActEdt, vbLf & "DS> " & PurCnt & " Linetype(s) Purged", True)
    ' Refilling after the commit clears every tick and recomputes the used flags, so the grid
    ' lists only the line types that remain.
    ListFill()
  End Sub

End Class
