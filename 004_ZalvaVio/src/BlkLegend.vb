' Builds a block legend table from the active drawing. On load the form lists block definitions,
' restores its field checkboxes and scale text from the registry, and preselects every listed
' block that has at least one insertion. On Accept it reads the selected definitions' comments,
' tallies every INSERT by block name (or by name and visibility state for dynamic blocks), and
' turns the sorted tallies into rows of a DataGridView passed to SendToTable. Inside Accept_Click,
' BlkLst is a local SortedDictionary that hides the list box, so the list box is reached there
' only as Me.BlkLst.
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports DotNetSupp

Partial Public Class BlkLegend
    ''' <summary>
    ''' Shared key for the registry values read in Load and written in FormClosing, and the help
    ''' topic passed to ShowHelp.
    ''' </summary>
    Private ObjKey As String = "BlkLegGen"
    Private Sub Accept_Click(sender As Object, e As EventArgs) Handles Accept.Click
        If BlkLst.SelectedItems.Count > 0 Then
            FormHide(ActEdt, Me, False)
            ' Maps checkbox names to column headers. The grid's columns follow the order of these
            ' pairs (Symbol, Count, Name, Description), not the order the boxes were ticked.
            Dim FldLkp As New Dictionary(Of String, String)
            FldLkp.Add("FldSym", "Symbol")
            FldLkp.Add("FldCnt", "Count")
            FldLkp.Add("FldNam", "Name")
            FldLkp.Add("FldDes", "Description")
            Using DrwGrd As New DataGridView
                DrwGrd.RowHeadersVisible = False
                DrwGrd.AllowUserToAddRows = False
                For Each FldKvp As KeyValuePair(Of String, String) In FldLkp
                    ' Each key must name a CheckBox inside FldLyo. Otherwise the lookup gives
                    ' Nothing and reading Checked throws.
                    Dim ChkFld As CheckBox = FldLyo.Controls(FldKvp.Key)
                    If ChkFld.Checked Then
                        Dim DtaCol As New DataGridViewTextBoxColumn()
                        DtaCol.Name = FldKvp.Key
                        DtaCol.HeaderText = FldKvp.Value
                        Select Case FldKvp.Key
                            Case "FldSym"
                                DtaCol.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                            Case "FldCnt"
                                DtaCol.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                            Case "FldNam"
                                DtaCol.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                            Case "FldDes"
                                DtaCol.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                        End Select
                        DrwGrd.Columns.Add(DtaCol)
                    End If
                Next
                ' Descriptions keyed by block name, filled first from the selected definitions'
                ' Comments.
                Dim BlkDes As New Dictionary(Of String, String)
                ' Every selected definition starts at count 0, so a selected block with no
                ' insertions still gets a row. Sorting puts rows in name order, with a block's
                ' visibility-state keys next to its base name.
                Dim BlkLst As New SortedDictionary(Of String, Integer)
                Using BlkTrn As Transaction = ActDbs.TransactionManager.StartTransaction
                    Dim BlkTbl As BlockTable = ActDbs.BlockTableId.GetObject(OpenMode.ForRead)
                    For Each BlkStr As String In Me.BlkLst.SelectedItems
                        Dim BlkTrc As BlockTableRecord = BlkTbl.Item(BlkStr).GetObject(OpenMode.ForRead)
                        BlkLst.Add(BlkStr, 0)
                        BlkDes.Add(BlkStr, BlkTrc.Comments)
                    Next
                    BlkTrn.Commit()
                End Using
                Dim BlkFlt As New List(Of TypedValue)
                BlkFlt.Add(New TypedValue(DxfCode.Start, "INSERT"))
                Dim BlkSel As New SelectionFilter(BlkFlt.ToArray)
                Dim BlkSet As PromptSelectionResult = ActEdt.SelectAll(BlkSel)
                If BlkSet.Status = PromptStatus.OK Then
                    Using RefTrn As Transaction = ActDbs.TransactionManager.StartTransaction
                        ' Each insertion is counted under one key: the plain block name, or
                        ' "name|state" for a dynamic block with a Visibility property.
                        For Each RefIds As ObjectId In BlkSet.Value.GetObjectIds
                            Dim BlkNam As String = String.Empty
                            Dim BlkRef As BlockReference = RefIds.GetObject(OpenMode.ForRead)
                            Dim BlkTrc As BlockTableRecord = BlkRef.BlockTableRecord.GetObject(OpenMode.ForRead)
                            ' A dynamic reference's own BlockTableRecord can be an anonymous copy,
                            ' so selection is checked against the dynamic definition's name
                            ' instead.
                            If BlkRef.IsDynamicBlock Then
                                Dim BlkTrc0 As BlockTableRecord = BlkRef.DynamicBlockTableRecord.GetObject(OpenMode.ForRead)
                                If Me.BlkLst.SelectedItems.Contains(BlkTrc0.Name) Then
                                    Dim BlkTrc1 As BlockTableRecord = BlkRef.BlockTableRecord.GetObject(OpenMode.ForRead)
                                    Dim BlkPrp As DynamicBlockReferencePropertyCollection = BlkRef.DynamicBlockReferencePropertyCollection
                                    For Each BlkVlu As DynamicBlockReferenceProperty In BlkPrp
                                        If BlkVlu.PropertyName.ToUpper = "VISIBILITY" Then
                                            ' For example, three "Door" insertions in state
                                            ' "Single" and one in "Double" produce "Door|Single"=3
                                            ' and "Door|Double"=1, and the "Door"=0 seed is
                                            ' removed.
                                            BlkNam = BlkTrc0.Name & "|" & BlkVlu.Value.ToString
                                            ' The state rows replace the unplaced base-name row.
                                            If BlkLst.ContainsKey(BlkTrc0.Name) AndAlso BlkLst.Item(BlkTrc0.Name) = 0 Then BlkLst.Remove(BlkTrc0.Name)
                                        End If
                                    Next
                                End If
                            Else
                                If Me.BlkLst.SelectedItems.Contains(BlkRef.Name) Then
                                    BlkNam = BlkRef.Name
                                End If
                            End If
                            ' BlkNam is still empty when the reference's block isn't selected, or
                            ' when a dynamic block has no Visibility property. Those references
                            ' are not counted.
                            If IsValid(BlkNam) Then
                                If Not BlkLst.ContainsKey(BlkNam) Then
                                    BlkLst.Add(BlkNam, 1)
                                Else
                                    Dim BlkCnt As Integer = BlkLst.Item(BlkNam)
                                    BlkCnt += 1
                                    BlkLst.Item(BlkNam) = BlkCnt
                                End If
                                ' For dynamic references this stores the comments of the possibly
                                ' anonymous record under the state key. Rows, however, look
                                ' descriptions up by base name.
                                If Not BlkDes.ContainsKey(BlkNam) Then
                                    BlkDes.Add(BlkNam, BlkTrc.Comments)
                                End If
                            End If
                        Next
                        ' Runs only when SelectAll returned OK. If the drawing has no insertions,
                        ' the grid keeps its column headers but gets no rows.
                        For Each BlkKvp As KeyValuePair(Of String, Integer) In BlkLst
                            Dim BlkShr As String = String.Empty
                            Dim BlkLng As String = String.Empty
                            Dim DrwRow As Integer = DrwGrd.Rows.Add
                            ' A key containing "|" is split into the block name and its visibility
                            ' state. Only the first two parts are used.
                            If BlkKvp.Key.Contains("|") Then
                                Dim DotSplit As New List(Of String)(BlkKvp.Key.Split("|"c))
                                ' The row Tag always holds the plain definition name, even for
                                ' state rows.
                                DrwGrd.Rows(DrwRow).Tag = DotSplit(0)
                                BlkShr = DotSplit(0)
                                ' "Door|Single" becomes Symbol "<<Door>>" and Name "Door
                                ' (Single)".
                                BlkLng = DotSplit(0) & " (" & DotSplit(1) & ")"
                            Else
                                DrwGrd.Rows(DrwRow).Tag = BlkKvp.Key
                                BlkShr = BlkKvp.Key
                                BlkLng = BlkKvp.Key
                            End If
                            If DrwGrd.Columns.Contains("FldSym") Then DrwGrd.Item("FldSym", DrwRow).Value = "<<" & BlkShr & ">>"
                            If DrwGrd.Columns.Contains("FldNam") Then DrwGrd.Item("FldNam", DrwRow).Value = BlkLng
                            If DrwGrd.Columns.Contains("FldCnt") Then DrwGrd.Item("FldCnt", DrwRow).Value = BlkKvp.Value
                            ' Looking up by BlkShr means state rows show the base definition's
                            ' comments collected in the first pass.
                            If DrwGrd.Columns.Contains("FldDes") AndAlso BlkDes.ContainsKey(BlkShr) Then DrwGrd.Item("FldDes", DrwRow).Value = BlkDes(BlkShr)
                        Next
                        RefTrn.Commit()
                    End Using
                End If
                ' The grid is disposed when the Using block ends, so SendToTable must finish with
                ' it before returning.
                DrwGrd.Tag = "Block Legend"
                SendToTable(DrwGrd)
            End Using
            ' Closing here also raises FormClosing, which saves the current field choices.
            Close()
        Else
            ' Accept requires at least one selected block. The form stays open so the user can
            ' choose.
            MsgBox("No Blocks Selected", MsgBoxStyle.Exclamation, Text)
        End If
    End Sub
    Private Sub BlkAll_Click(sender As Object, e As EventArgs) Handles BlkAll.Click
        SelectAll(BlkLst)
    End Sub
    Private Sub BlkNon_Click(sender As Object, e As EventArgs) Handles BlkNon.Click
        SelectNone(BlkLst)
    End Sub
    Private Sub Cancel_Click(sender As Object, e As EventArgs) Handles Cancel.Click
        Close()
    End Sub
    Private Sub MainForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' These values are read back by MainForm_Load with the same "ZalvaVio"/ObjKey location.
        RegPutValue("ZalvaVio", ObjKey, "FldSym", FldSym.Checked)
        RegPutValue("ZalvaVio", ObjKey, "FldNam", FldNam.Checked)
        RegPutValue("ZalvaVio", ObjKey, "FldCnt", FldCnt.Checked)
        RegPutValue("ZalvaVio", ObjKey, "FldDes", FldDes.Checked)
        RegPutValue("ZalvaVio", ObjKey, "BlkScl", BlkScl.Text)
    End Sub
    Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles Me.Load
        If DarkTheme(ActEdt) Then SetDark(Me, AppUseBlu)
        If Not Debugger.IsAttached Then Me.Text = My.Application.Info.ProductName & " " & Me.Text
        ' If nothing has been stored yet, Symbol and Description start ticked, Name and Count
        ' unticked, and scale "0.00".
        FldSym.Checked = RegGetValue("ZalvaVio", ObjKey, "FldSym", True)
        FldNam.Checked = RegGetValue("ZalvaVio", ObjKey, "FldNam", False)
        FldCnt.Checked = RegGetValue("ZalvaVio", ObjKey, "FldCnt", False)
        FldDes.Checked = RegGetValue("ZalvaVio", ObjKey, "FldDes", True)
        BlkScl.Text = RegGetValue("ZalvaVio", ObjKey, "BlkScl", "0.00")
        Using BlkTrn As Transaction = ActDbs.TransactionManager.StartTransaction
            ' The list box is filled before the selection pass, so item indexes in the loop below
            ' match these names.
            BlkLst.Items.AddRange(BlockList(ActDbs, False, False).ToArray)
            EchoString(ActEdt, "DS> Determining Blocks Inserted in Drawing ...", False)
            Dim BlkInD As New List(Of String)
            Dim BlkFlt As New List(Of TypedValue)
            BlkFlt.Add(New TypedValue(DxfCode.Start, "INSERT"))
            Dim BlkSel As New SelectionFilter(BlkFlt.ToArray)
            Dim BlkSet As PromptSelectionResult = ActEdt.SelectAll(BlkSel)
            If BlkSet.Status = PromptStatus.OK Then
                ' Each insertion in the drawing contributes its block name once to BlkInD, which
                ' is later matched against the list box items.
                For Each RefIds As ObjectId In BlkSet.Value.GetObjectIds
                    Dim BlkRef As BlockReference = RefIds.GetObject(OpenMode.ForRead)
                    If BlkRef.IsDynamicBlock Then
                        ' Dynamic references use EffectiveName so anonymous block names map back
                        ' to the definitions shown in the list.
                        CheckAdd(BlkInD, EffectiveName(BlkRef))
                    Else
                        CheckAdd(BlkInD, BlkRef.Name)
                    End If
                Next
                ' SetSelected with a Boolean both selects and clears each item, so only blocks
                ' found in BlkInD end up selected. If SelectAll failed, this loop is skipped and
                ' nothing is preselected.
                For NamIdx As Integer = 0 To Me.BlkLst.Items.Count - 1
                    BlkLst.SetSelected(NamIdx, BlkInD.Contains(CStr(BlkLst.Items.Item(NamIdx))))
                Next
            End If
            EchoString(ActEdt, "DS> Determining Blocks Inserted in Drawing ... Done.", True)
            BlkTrn.Commit()
        End Using
    End Sub
    Private Sub ShoHlp_Click(sender As Object, e As EventArgs) Handles ShoHlp.Click
        ' Opens help using the same key as the registry settings.
        ShowHelp(ActEdt, ObjKey)
    End Sub
End Class
