Imports Teigha.DatabaseServices
Imports DotNetSupp

''' <summary>
''' Object manager (ObjMgrDia): the objects of the current space counted by type. Select makes the
''' objects of the types picked in the list the pick set and closes; Erase erases them.
''' </summary>
Public Class ObjManager

  Private Sub MainForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    If SupExtEditor.DarkTheme(SupExtEditor.ActEdt) Then GenForms.SetDark(Me, AppSupport.AppUseBlu)
    ResGrd.Columns.Add("", "Type")
    ResGrd.Columns.Add("", "Count")
    ResGrd.ReadOnly = True
    ResGrd.AllowUserToAddRows = False
    ResGrd.AllowUserToDeleteRows = False
    ResGrd.RowHeadersVisible = False
    ResGrd.SelectionMode = Windows.Forms.DataGridViewSelectionMode.FullRowSelect
    GridFill()
  End Sub

  Private Sub ObjSel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ObjSel.Click
    Dim ObjIds As List(Of ObjectId) = TypeObjects()
    If ObjIds Is Nothing Then Exit Sub
    SupExtEditor.ActEdt.SetImpliedSelection(ObjIds.ToArray)
    SupExtEditor.EchoString(SupExtEditor.ActEdt, vbLf & "DS> Objects Selected: " & ObjIds.Count, True)
    Close()
  End Sub

  Private Sub ObjErs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ObjErs.Click
    Dim ObjIds As List(Of ObjectId) = TypeObjects()
    If ObjIds Is Nothing Then Exit Sub
    Using CurTrn As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
      For Each ObjIdn As ObjectId In ObjIds
        CurTrn.GetObject(ObjIdn, OpenMode.ForWrite).Erase()
      Next
      CurTrn.Commit()
    End Using
    SupExtEditor.EchoString(SupExtEditor.ActEdt, vbLf & "DS> Objects Erased: " & ObjIds.Count, True)
    GridFill()
  End Sub

  Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
    Close()
  End Sub

  ''' <summary>One row per type of object in the current space, with its count, by type name.</summary>
  Private Sub GridFill()
    ResGrd.Rows.Clear()
    Using CurTrn As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
      Dim CurSpc As BlockTableRecord = CurTrn.GetObject(SupExtDatabase.ActDbs.CurrentSpaceId, OpenMode.ForRead)
      For Each TypGrp In CurSpc.Cast(Of ObjectId).GroupBy(Function(I) CurTrn.GetObject(I, OpenMode.ForRead).GetType.Name).OrderBy(Function(G) G.Key)
        ResGrd.Rows.Add(TypGrp.Key, TypGrp.Count)
      Next
      CurTrn.Commit()
    End Using
  End Sub

  ''' <summary>The objects of the current space whose type is picked in the list; Nothing (with a message) when no type is picked.</summary>
  Private Function TypeObjects() As List(Of ObjectId)
    Dim TypNam As List(Of String) = ResGrd.SelectedRows.Cast(Of Windows.Forms.DataGridViewRow).Select(Function(R) CStr(R.Cells(0).Value)).ToList
    If TypNam.Count = 0 Then
      SupExtEditor.EchoString(SupExtEditor.ActEdt, vbLf & "DS> No Object Type Selected !!!", True)
      Return Nothing
    End If
    Using CurTrn As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
      Dim CurSpc As BlockTableRecord = CurTrn.GetObject(SupExtDatabase.ActDbs.CurrentSpaceId, OpenMode.ForRead)
      Return CurSpc.Cast(Of ObjectId).Where(Function(I) TypNam.Contains(CurTrn.GetObject(I, OpenMode.ForRead).GetType.Name)).ToList
    End Using
  End Function

End Class
