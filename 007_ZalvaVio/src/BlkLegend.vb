' Lets the user pick blocks in the active drawing and builds a legend table of them. On load, the
' form restores its field checkboxes and scale text from the registry, lists the drawing's blocks,
' and preselects those that have references in the drawing. Accept seeds a zero count and the
' block comment for each picked block. It then counts every block reference, splitting dynamic
' blocks by visibility state, and fills a DataGridView with one row per key. The grid goes to
' SupExtDataGrid.SendToTable, and the form closes, which stores the settings again.
Imports Bricscad.EditorInput
Imports Teigha.DatabaseServices
Imports Teigha.Geometry

Public Class BlkLegend

    ''' <summary>
    ''' Serves as the registry subkey for the saved settings and as the help topic; inside Accept's
    ''' reference loop a local of the same name shadows it.
    ''' </summary>
    Private ObjKey As String = "BlkLegGen"

    Private Sub Accept_Click(sender As Object, e As EventArgs) Handles Accept.Click

        ' With nothing picked, the form stays open and only the warning shows.
        If BlkLst.SelectedItems.Count > 0 Then

            SupExtEditor.FormHide(SupExtEditor.ActEdt, Me, False)

            ' Columns are added in this dictionary's order (Symbol, Count, Name, Description), not
            ' in the order of the checkboxes on the form.
            Dim LodFldDic As New Dictionary(Of String, String)
            LodFldDic.Add("FldSym", "Symbol")
            LodFldDic.Add("FldCnt", "Count")
            LodFldDic.Add("FldNam", "Name")
            LodFldDic.Add("FldDes", "Description")

            Using DatGrd As New DataGridView
                DatGrd.RowHeadersVisible = False
                DatGrd.AllowUserToAddRows = False

                For Each LodFld As KeyValuePair(Of String, String) In LodFldDic
                    ' Each key must name a CheckBox inside FldLyo; a missing control makes the
                    ' lookup return Nothing and the Checked read fails.
                    If CType(FldLyo.Controls.Item(LodFld.Key), CheckBox).Checked = True Then
                        Dim NewCol As New DataGridViewTextBoxColumn
                        NewCol.Name = LodFld.Key
                        NewCol.HeaderText = LodFld.Value
                        ' Only unchecked fields lack a column, so every later cell write first
                        ' tests Columns.Contains.
                        Select Case LodFld.Key
                            Case "FldSym" : NewCol.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                            Case "FldCnt" : NewCol.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                            Case "FldNam" : NewCol.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                            Case "FldDes" : NewCol.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                        End Select
                        DatGrd.Columns.Add(NewCol)
                    End If
                Next

                '--- enumerate selected blocks from the list and load dict of block and comment ---

                Dim BlkCmtDic As New Dictionary(Of String, String)
                ' Sorted by key, so the grid rows come out in name order, with state rows such as
                ' "Door|Open" following one another under their base name.
                Dim BlkCntDic As New SortedDictionary(Of String, Integer)
                Using Trans As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
                    Dim BlkTbl As BlockTable = SupExtDatabase.ActDbs.BlockTableId.GetObject(OpenMode.ForRead)
                    For Each ObjNam As String In BlkLst.SelectedItems
                        Dim ObjBtr As BlockTableRecord = BlkTbl.Item(ObjNam).GetObject(OpenMode.ForRead)
                        ' The zero seed keeps a picked block that has no references in the legend
                        ' with a count of 0.
                        BlkCntDic.Add(ObjNam, 0)
                        BlkCmtDic.Add(ObjNam, ObjBtr.Comments)
                    Next
                    Trans.Commit()
                End Using

                '--- select all blocks and determine effective name plus unique properties ---

                Dim FltBlk As New List(Of TypedValue)
                FltBlk.Add(New TypedValue(DxfCode.Start, "INSERT"))

                Dim ModFlt As New SelectionFilter(FltBlk.ToArray)
                Dim ModSel As PromptSelectionResult = SupExtEditor.ActEdt.SelectAll(ModFlt)
                ' When this selection does not succeed, only the seeded zero-count rows are added.
                    Using Trans As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction

                        If ModSel.Status = PromptStatus.OK Then
                        ' Block references of any block are visited here; only those whose name is
                        ' in the picked list produce a key.
                        For Each ObjId In ModSel.Value.GetObjectIds

                            Dim ObjKey As String = String.Empty
                            Dim PosBlkRef As BlockReference = ObjId.GetObject(OpenMode.ForRead)
                            Dim ObjBtr As BlockTableRecord = PosBlkRef.BlockTableRecord.GetObject(OpenMode.ForRead)
                            ' A dynamic reference points at an anonymous block record, so the
                            ' picked list is checked against the defining record's name instead.
                            If PosBlkRef.IsDynamicBlock Then
                                Dim DynBtr As BlockTableRecord = PosBlkRef.DynamicBlockTableRecord.GetObject(OpenMode.ForRead)
                                If BlkLst.SelectedItems.Contains(DynBtr.Name) = True Then
                                    PosBlkRef.BlockTableRecord.GetObject(OpenMode.ForRead)
                                    ObjKey = DynBtr.Name
                                    For Each DynPrp As DynamicBlockReferenceProperty In PosBlkRef.DynamicBlockReferencePropertyCollection
                                        ' The property name is matched case-insensitively. A
                                        ' dynamic reference without a visibility property is
                                        ' counted under its plain name.
                                        If DynPrp.PropertyName.ToUpper = "VISIBILITY" Then
                                            ' For example, a reference of picked block "Door" in
                                            ' state "Open" gets the key "Door|Open", and each
                                            ' state is counted on its own.
                                            ObjKey = DynBtr.Name & "|" & DynPrp.Value.ToString
                                            ' The state rows replace the unplaced base-name row.
                                            If BlkCntDic.ContainsKey(DynBtr.Name) AndAlso BlkCntDic.Item(DynBtr.Name) = 0 Then BlkCntDic.Remove(DynBtr.Name)
                                        End If
                                    Next
                                End If
                            Else
                                ' A plain reference is matched by its own block name.
                                If BlkLst.SelectedItems.Contains(PosBlkRef.Name) = True Then
                                    ObjKey = PosBlkRef.Name
                                End If
                            End If

                            ' An empty key means the reference is not a selected block.
                            If DotNetSupp.GenStrings.IsValid(ObjKey) = True Then
                                ' A key that appears for the first time starts at 1, which covers
                                ' state keys and base-name rows that were removed earlier.
                                If BlkCntDic.ContainsKey(ObjKey) = False Then BlkCntDic.Add(ObjKey, 1) Else BlkCntDic(ObjKey) += 1
                                ' Only the first reference per key stores a comment, and it is
                                ' taken from the reference's own block record.
                                If BlkCmtDic.ContainsKey(ObjKey) = False Then BlkCmtDic.Add(ObjKey, ObjBtr.Comments)
                            End If


                        Next
                        End If

                        '--- load data grid with keys and count and comments ---

                        For Each BlkCnt As KeyValuePair(Of String, Integer) In BlkCntDic
                            Dim BlkKey As String = String.Empty
                            Dim BlkNam As String = String.Empty
                            ' Rows.Add returns the index of the new row, which the cell writes
                            ' below address.
                            Dim PosRow As Integer = DatGrd.Rows.Add
                            ' A state key is split back into base name and state: "Door|Open"
                            ' gives Tag "Door", symbol "<<Door>>" and name "Door (Open)".
                            If BlkCnt.Key.Contains("|") = True Then
                                Dim StrTmp As New List(Of String)(BlkCnt.Key.Split("|"c))
                                DatGrd.Rows.Item(PosRow).Tag = StrTmp.Item(0)
                                BlkKey = StrTmp.Item(0)
                                BlkNam = BlkKey & " (" & StrTmp.Item(1) & ")"
                            Else
                                DatGrd.Rows.Item(PosRow).Tag = BlkCnt.Key
                                BlkKey = BlkCnt.Key
                                BlkNam = BlkCnt.Key
                            End If
                            ' The symbol cell always uses the base name, so all states of one
                            ' dynamic block share a symbol text.
                            If DatGrd.Columns.Contains("FldSym") Then DatGrd.Item("FldSym", PosRow).Value = "<<" & BlkKey & ">>"
                            If DatGrd.Columns.Contains("FldNam") Then DatGrd.Item("FldNam", PosRow).Value = BlkNam
                            If DatGrd.Columns.Contains("FldCnt") Then DatGrd.Item("FldCnt", PosRow).Value = BlkCnt.Value
                            If DatGrd.Columns.Contains("FldDes") Then
                                ' The lookup uses the base name, so state rows show the comment
                                ' seeded from the picked block's record.
                                If BlkCmtDic.ContainsKey(BlkKey) = True Then DatGrd.Item("FldDes", PosRow).Value = BlkCmtDic.Item(BlkKey)
                            End If
                        Next

                        Trans.Commit()
                    End Using

                ' The label travels on the grid's Tag into SendToTable together with the rows and
                ' column headers.
                DatGrd.Tag = "Block Legend"
                SupExtDataGrid.SendToTable(DatGrd)
            End Using

            ' Closing raises FormClosing, so the field choices are saved after a legend is made as
            ' well as on Cancel.
            Me.Close()

        Else
            MsgBox("No Blocks Selected",
                   MsgBoxStyle.Exclamation, Text)
        End If

    End Sub

    Private Sub BlkAll_Click(sender As Object, e As EventArgs) Handles BlkAll.Click
        ' Selects every item in the block list.
        DotNetSupp.GenForms.SelectAll(BlkLst)
    End Sub

    Private Sub BlkNon_Click(sender As Object, e As EventArgs) Handles BlkNon.Click
        ' Clears the selection in the block list.
        DotNetSupp.GenForms.SelectNone(BlkLst)
    End Sub

    Private Sub Cancel_Click(sender As Object, e As EventArgs) Handles Cancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Runs on every close path, writing the four checkbox states and the scale text back under
    ''' ObjKey for the next load.
    ''' </summary>
    Private Sub MainForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", ObjKey, "FldSym", FldSym.Checked)
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", ObjKey, "FldNam", FldNam.Checked)
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", ObjKey, "FldCnt", FldCnt.Checked)
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", ObjKey, "FldDes", FldDes.Checked)
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", ObjKey, "BlkScl", BlkScl.Text)
    End Sub

    Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles Me.Load

        ' The dark palette is applied only when the editor reports a dark theme.
        If SupExtEditor.DarkTheme(SupExtEditor.ActEdt) = True Then DotNetSupp.GenForms.SetDark(Me, AppSupport.AppUseBlu)

        ' The product name is put in front of the title only when no debugger is attached.
        If System.Diagnostics.Debugger.IsAttached = False Then Me.Text = My.Application.Info.ProductName & " " & Me.Text

        ' Defaults apply on first use: Symbol and Description are on, Name and Count are off, and
        ' the scale is "0.00".
        FldSym.Checked = CBool(DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", ObjKey, "FldSym", True))
        FldNam.Checked = CBool(DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", ObjKey, "FldNam", False))
        FldCnt.Checked = CBool(DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", ObjKey, "FldCnt", False))
        FldDes.Checked = CBool(DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", ObjKey, "FldDes", True))
        BlkScl.Text = CStr(DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", ObjKey, "BlkScl", "0.00"))

        '--- load block listing and select those inserted in drawing ---

        Using Trans As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
            BlkLst.Items.AddRange(SupExtDatabase.BlockList(SupExtDatabase.ActDbs, False, False).ToArray)

            ' A progress message is echoed because the following selection scans all block
            ' references in the drawing.
            SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Determining Blocks Inserted in Drawing ...", False)

            Dim BlkSel As New List(Of String)
            Dim FltBlk As New List(Of TypedValue)
            FltBlk.Add(New TypedValue(DxfCode.Start, "INSERT"))

            Dim ModFlt As New SelectionFilter(FltBlk.ToArray)
            Dim ModSel As PromptSelectionResult = SupExtEditor.ActEdt.SelectAll(ModFlt)
            If ModSel.Status = PromptStatus.OK Then
                For Each ObjId As ObjectId In ModSel.Value.GetObjectIds
                    Dim BlkPrf As BlockReference = ObjId.GetObject(OpenMode.ForRead)
                    If BlkPrf.IsDynamicBlock = True Then
                        ' The effective name turns an anonymous dynamic record into its defining
                        ' block's name, so it can match a list entry.
                        DotNetSupp.GenStrings.CheckAdd(BlkSel, SupExtBlockRef.EffectiveName(BlkPrf))
                    Else
                        DotNetSupp.GenStrings.CheckAdd(BlkSel, BlkPrf.Name)
                    End If
                Next

                ' Each list item is explicitly selected or deselected, so the preselection is
                ' exactly the set of blocks that have references.
                For Ndx As Integer = 0 To BlkLst.Items.Count - 1
                    BlkLst.SetSelected(Ndx, BlkSel.Contains(CStr(BlkLst.Items.Item(Ndx))))
                Next

            End If

            SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Determining Blocks Inserted in Drawing ... Done.", True)
            Trans.Commit()
        End Using

    End Sub

    Private Sub ShoHlp_Click(sender As Object, e As EventArgs) Handles ShoHlp.Click
        ' Opens the help topic named by ObjKey for the active editor.
        SupExtEditor.ShowHelp(SupExtEditor.ActEdt, ObjKey)
    End Sub


End Class
