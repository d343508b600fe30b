' A form for viewing and editing the attributes of block inserts that the user picks in the
' drawing. The grid has one row per insert and one column per tag. SelPik_Click collects the
' inserts into OidCol and their names into BlkNam. Setting BlkNam's index triggers
' BlkNam_SelectedIndexChanged, which rebuilds the grid for that name; a change to DefSrt rebuilds
' it the same way. Each row keeps its insert's ObjectId in its Tag. CellEndEdit colours edited
' cells red, and Accept_Click writes back only the rows that contain red cells. The sort choice is
' saved to and read from the registry under ObjKey.
Imports DotNetSupp

Public Class AttGridEdit

  'The Attribute Grid Editor works as follows:
  '1) Select inserts and read in Block Names to Block Name ComboBox
  '2) Read attributes from each block with selected block name
  '   (one row per insert, one column per attribute tag)
  Dim OidCol As New List(Of Teigha.DatabaseServices.ObjectId)
  ''' <summary>
  ''' Serves as the registry section name for the saved sort choice and as the topic passed to
  ''' ShowHelp.
  ''' </summary>
  Dim ObjKey As String = "BlkAttGrd"

  Private Sub Accept_Click(sender As Object, e As EventArgs) Handles Accept.Click

    Using Tr As Teigha.DatabaseServices.Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
      'Loop through all rows
      'Find all rows that have been edited (marked red)
      'Create Dictionary and apply attributes to this object from grid
      For r As Integer = 0 To PrcGrd.Rows.Count - 1
        ' A row counts as edited when PrcGrd_CellEndEdit has turned one of its cells red; rows
        ' without red cells are skipped entirely.
        If GenDataGrid.RowHasRed(PrcGrd, r) Then
          Dim ObjId As Teigha.DatabaseServices.ObjectId = PrcGrd.Rows(r).Tag
          Dim cDct As New Dictionary(Of String, String)
          Dim cBlo As Teigha.DatabaseServices.BlockReference = ObjId.GetObject(Teigha.DatabaseServices.OpenMode.ForRead)
          For c = 0 To PrcGrd.ColumnCount - 1
            ' Column names are the tag with a leading underscore, set when the header is built, so
            ' Substring(1) recovers the tag; if two columns give the same tag, the first column's
            ' value is kept.
            Dim cNam As String = PrcGrd.Columns(c).Name.Substring(1)
            If Not cDct.ContainsKey(cNam) Then
              cDct.Add(cNam, PrcGrd(c, r).Value)
            End If
          Next
          ' The whole row is passed, so the row's unedited cells are also supplied along with the
          ' edited one.
          SupExtBlockRef.SetAttributes(cBlo, cDct)
        End If
      Next
      Tr.Commit()
    End Using

    Me.Close()

  End Sub

  Private Sub BlkNam_SelectedIndexChanged(sender As Object, e As EventArgs) Handles BlkNam.SelectedIndexChanged

    ' Nothing is built until a selection has filled OidCol, so the DefSrt change fired during
    ' MainForm_Load does no work.
    If OidCol.Count > 0 Then

      PrcGrd.SuspendLayout()
      PrcGrd.Rows.Clear()
      PrcGrd.Columns.Clear()
      Dim cCnt As Integer = 0
      'Read list of attributes
      Using Tr As Teigha.DatabaseServices.Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
        ' Columns come from the tags of the block definition, not of each insert; an insert
        ' lacking a tag gets an empty cell further down.
        Dim TagNamLis As List(Of String) = SupExtBlockRec.TagList(SupExtDatabase.BlockRecByName(SupExtDatabase.ActDbs, BlkNam.Text, Teigha.DatabaseServices.OpenMode.ForRead))
        'Header
        For Each tNam As String In TagNamLis
          PrcGrd.Columns.Add("_" & tNam, tNam)
        Next
        Dim oCnt As Integer = 0
        'Loop through all block references
        For Each Oid As Teigha.DatabaseServices.ObjectId In OidCol
          Dim cBlo As Teigha.DatabaseServices.BlockReference = Oid.GetObject(Teigha.DatabaseServices.OpenMode.ForRead)
          ' OidCol can hold inserts of several block names gathered over repeated picks, so only
          ' those matching the chosen name, ignoring case, become rows.
          If cBlo.Name.ToUpper = BlkNam.Text.ToUpper Then
            Dim cDct As Dictionary(Of String, String) = SupExtBlockRef.GetAttributes(cBlo)
            Dim CurRow As Integer = PrcGrd.Rows.Add()
            'Take default sort order and put into row header cell
            Dim rH As String = ""
            Select Case DefSrt.SelectedIndex
              Case 1
                ' Subtracting from 9999999.99 reverses the order, and the fixed-width format keeps
                ' text order equal to numeric order. For example, Y = 100 gives "9999899.99" and Y
                ' = 50 gives "9999949.99", so an ascending header sort puts higher inserts first.
                ' For choice 0 the header stays empty.
                rH = Format(9999999.99 - cBlo.Position.Y, "0000000.00")
              Case 2
                rH = Format(9999999.99 - cBlo.Position.X, "0000000.00")
            End Select
            PrcGrd.Rows(CurRow).HeaderCell.Value = rH
            PrcGrd.Rows(CurRow).Tag = Oid
            For Each AttNam As String In TagNamLis
              If cDct.ContainsKey(AttNam) Then
                PrcGrd("_" & AttNam, PrcGrd.RowCount - 1).Value = cDct(AttNam)
              Else
                PrcGrd("_" & AttNam, PrcGrd.RowCount - 1).Value = ""
              End If
            Next
            oCnt += 1
          End If
          cCnt += 1
        Next
        Tr.Commit()

        ' Rows are sorted by their header text, and only when a positional order was chosen.
        If DefSrt.SelectedIndex > 0 Then PrcGrd.Sort(New RowHeaderComparer)
        StaLab.Text = "Showing (" & oCnt & ") of (" & OidCol.Count & ") Inserts"
      End Using

      PrcGrd.CurrentCell = PrcGrd.Item(0, 0)
      PrcGrd.ResumeLayout()
      GenSystem.DoEvents()
    End If

  End Sub
  Private Sub Cancel_Click(sender As Object, e As EventArgs) Handles Cancel.Click

    Me.Close()

  End Sub

  Private Sub ClpCpy_Click(sender As Object, e As EventArgs) Handles ClpCpy.Click, MnuCpy.Click

    GenDataGrid.Copy(PrcGrd)
    StaLab.Text = "Total of (" & PrcGrd.SelectedCells.Count & ") Cells Copied"

  End Sub
  Private Sub ClpCut_Click(sender As Object, e As EventArgs) Handles ClpCut.Click

    GenDataGrid.Cut(PrcGrd)
    StaLab.Text = "Total of (" & PrcGrd.SelectedCells.Count & ") Cells Cut"

  End Sub
  Private Sub ClpPst_Click(sender As Object, e As EventArgs) Handles ClpPst.Click, MnuPst.Click

    Dim cCnt As Integer
    cCnt = GenDataGrid.Paste(PrcGrd)
    StaLab.Text = "Total of (" & cCnt & ") Cells Pasted"

  End Sub

  Private Sub DefSrt_Click(sender As Object, e As EventArgs) Handles DefSrt.SelectedIndexChanged

    ' Re-reading the drawing clears the red marks and any edits that have not yet been accepted.
    BlkNam_SelectedIndexChanged(Nothing, Nothing)

  End Sub

  Private Sub MainForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

    GenRegistry.RegPutValue("ZalvaVio", ObjKey, "DefSrt", DefSrt.SelectedIndex)

  End Sub
  Private Sub MainForm_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

    If e.KeyCode = Keys.Escape Then Me.Close()

  End Sub
  Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    If SupExtEditor.DarkTheme(SupExtEditor.ActEdt) Then GenForms.SetDark(Me, AppSupport.AppUseBlu)
    ' Restoring the index fires DefSrt_Click. That call does nothing here because OidCol is still
    ' empty.
    DefSrt.SelectedIndex = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "DefSrt", 0)
    ' Stays off until a pick finds at least one attributed block name.
    Accept.Enabled = False
    ' Lets the form see Escape before the focused control does.
    Me.KeyPreview = True

  End Sub

  Private Sub MnuAll_Click(sender As Object, e As EventArgs) Handles MnuAll.Click
    PrcGrd.SelectAll()
  End Sub
  Private Sub PrcGrd_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles PrcGrd.CellEndEdit
    ' The red colour is the only record of an edit, and Accept_Click looks for it.
    PrcGrd.Item(e.ColumnIndex, e.RowIndex).Style.ForeColor = Drawing.Color.Red
    StaLab.Text = "Cell R:" & e.RowIndex & " C:" & e.ColumnIndex & " Marked as Edited!"
  End Sub
  Private Sub PrcGrd_CurrentCellDirtyStateChanged(sender As Object, e As EventArgs) Handles PrcGrd.CurrentCellDirtyStateChanged
    If PrcGrd.IsCurrentCellDirty Then
      ' Commits a typed change to the cell right away instead of waiting for the user to leave the
      ' cell.
      PrcGrd.CommitEdit(DataGridViewDataErrorContexts.Commit)
    End If
  End Sub

  Private Sub SelPik_Click(sender As Object, e As EventArgs) Handles SelPik.Click

    ' Hides the form so the user can pick objects in the drawing.
    SupExtEditor.FormHide(SupExtEditor.ActEdt, Me, False)

    'Select Objects on Screen
    Dim acTypValAry As New List(Of Teigha.DatabaseServices.TypedValue)
    ' DXF code 0 with "INSERT" restricts the selection to block references.
    acTypValAry.Add(New Teigha.DatabaseServices.TypedValue(Teigha.DatabaseServices.DxfCode.Start, "INSERT"))
    SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Select Blocks w/Attributes ...", True)
    Dim SelFil As New Bricscad.EditorInput.SelectionFilter(acTypValAry.ToArray)
    Dim PmtSelSet As Bricscad.EditorInput.PromptSelectionResult = SupExtEditor.ActEdt.GetSelection(SelFil)

    If PmtSelSet.Status = Bricscad.EditorInput.PromptStatus.OK Then

      Dim BlkNamCol As New List(Of String) 'Collection of block names
      'Start Add All Selected Block Name to Block Combo Box
      Using Tr = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
        For Each objID As Teigha.DatabaseServices.ObjectId In PmtSelSet.Value.GetObjectIds
          Dim cBlo As Teigha.DatabaseServices.BlockReference = objID.GetObject(Teigha.DatabaseServices.OpenMode.ForRead)
          ' Inserts with no attributes are ignored, so their names never reach the combo box.
          If cBlo.AttributeCollection.Count > 0 Then
            GenStrings.CheckAdd(BlkNamCol, cBlo.Name)
            ' OidCol is never cleared, so repeated picks add to it without duplicates.
            If Not OidCol.Contains(objID) Then OidCol.Add(objID)
          End If
        Next
        Tr.Commit()
      End Using

      'Fill block name list and select the first block name
      If BlkNamCol.Count > 0 Then
        BlkNam.Items.Clear()
        BlkNam.Items.AddRange(BlkNamCol.ToArray)
        ' Changing the index rebuilds the grid for the first name listed.
        BlkNam.SelectedIndex = 0 'This will fire the BlkNam changed event
        Accept.Enabled = True
      End If

    Else
      SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> No Blocks w/Attributes Selected!", True)

    End If

    'Restore normal form visibility
    SupExtEditor.FormShow(SupExtEditor.ActEdt, Me, False)

  End Sub

  Private Sub ShoHlp_Click(sender As Object, e As EventArgs) Handles ShoHlp.Click

    SupExtEditor.ShowHelp(SupExtEditor.ActEdt, ObjKey)

  End Sub

  ''' <summary>
  ''' Uses the row header text, so the rows keep their order when the default sort is 0 and every
  ''' header is empty.
  ''' </summary>
  Private Sub SrtAsc_Click(sender As Object, e As EventArgs) Handles SrtAsc.Click

    'Sort the rows based on the value of row header cell
    PrcGrd.Sort(New RowHeaderComparer)

  End Sub
  Private Sub TbrExl_Click(sender As Object, e As EventArgs) Handles TbrExl.Click

    GenDataGrid.SendToExcel(PrcGrd, False)

  End Sub
  Private Sub TbrPrt_Click(sender As Object, e As EventArgs) Handles TbrPrt.Click

    SupExtDataGrid.SendToBrowser(PrcGrd)

  End Sub
  Private Sub TbrWrd_Click(sender As Object, e As EventArgs) Handles TbrWrd.Click

    GenDataGrid.SendToWord(PrcGrd, False)

  End Sub

End Class
