' Lets the user reorder the attribute definitions of a block in a grid, then writes that order
' back to the block definition and to its inserts. Load fills the block list and restores three
' option checkboxes from the registry. Choosing a block fills the grid with its attribute
' definitions, and each row's Tag holds the definition's ObjectId. Toolbar buttons rearrange rows
' and set WasChg, which Accept needs before it rebuilds the definition, gathers the inserts to
' update and rewrites their attribute tags and values in one transaction. Closing the form saves
' the checkbox states.
Imports Bricscad.EditorInput
Imports Teigha.DatabaseServices
Imports DotNetSupp
Public Class AttOrder
    ''' <summary>
    ''' Set by every toolbar reorder and cleared when another block is loaded, so Accept writes only
    ''' when the grid order was touched for the current block.
    ''' </summary>
    Dim WasChg As Boolean = False
    Dim IsInit As Boolean = True
    ''' <summary>
    ''' Block references to update. InsSel or Accept's select-all fills it, and it is emptied
    ''' whenever the chosen block changes.
    ''' </summary>
    Dim OidLst As New List(Of ObjectId)
    ''' <summary>
    ''' Both dictionaries are keyed by the block name shown in BlkLst. This one maps to the block
    ''' record id, and DesDic maps to the Comments text shown in BlkDes.
    ''' </summary>
    Dim NamDic As New Dictionary(Of String, ObjectId)
    Dim DesDic As New Dictionary(Of String, String)
    ''' <summary>
    ''' Used both as the registry section for the saved options and as the help topic key.
    ''' </summary>
    Dim ObjKey As String = "BlkAttOrd"
    Private Sub Accept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Accept.Click
        Dim StrTim As Date
        If WasChg Then
            StrTim = Now()
            EchoString(ActEdt, "DS> Processing Selected Opiions ... ", False)
            DoEvents()
            Using Trans As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
                ' Clones are taken in grid row order before any original is erased, because the
                ' rows hold only the ids of the definitions about to be erased.
                If RedBlk.Checked Then
                    Dim LocBid As ObjectId = NamDic(BlkLst.Text)
                    Dim LocBlk As BlockTableRecord = LocBid.GetObject(OpenMode.ForWrite)
                    Dim NewLst As New List(Of AttributeDefinition)
                    For i As Integer = 0 To AttGrd.RowCount - 1
                        Dim LocOid As ObjectId = AttGrd.Rows(i).Tag
                        Dim LocDef As AttributeDefinition = LocOid.GetObject(OpenMode.ForRead).Clone
                        NewLst.Add(LocDef)
                    Next
                    For Each Oid As ObjectId In LocBlk
                        Dim LocEnt As Entity = Oid.GetObject(OpenMode.ForWrite)
                        If TypeOf LocEnt Is AttributeDefinition Then
                            LocEnt.Erase()
                        End If
                    Next
                    ' Appending the clones in list order puts the attribute definitions at the end
                    ' of the block's entity list, in the grid's order.
                    For Each EnuRec As AttributeDefinition In NewLst
                        LocBlk.AppendEntity(EnuRec)
                        Trans.AddNewlyCreatedDBObject(EnuRec, True)
                    Next
                End If
                ' Select-all runs only when no inserts were picked beforehand. HasSubentities 1
                ' limits it to inserts that carry attributes.
                If AttAll.Checked And OidLst.Count = 0 Then
                    Dim TypVal As New List(Of TypedValue)
                    TypVal.Add(New TypedValue(DxfCode.Start, "INSERT"))
                    TypVal.Add(New TypedValue(DxfCode.BlockName, BlockNames(BlkLst.Text)))
                    TypVal.Add(New TypedValue(DxfCode.HasSubentities, 1))
                    Dim SelFltr As New SelectionFilter(TypVal.ToArray)
                    Dim SelRes As PromptSelectionResult = ActEdt.SelectAll(SelFltr)
                    If SelRes.Status = PromptStatus.OK Then
                        OidLst = New List(Of ObjectId)(SelRes.Value.GetObjectIds)
                    End If
                End If
                If OidLst.Count > 0 Then
                    For Each BlkID As ObjectId In OidLst
                        Dim BlkRef As BlockReference = BlkID.GetObject(OpenMode.ForWrite)
                        If BlkRef.AttributeCollection.Count > 0 Then
                            Dim AtrCol As AttributeCollection = BlkRef.AttributeCollection
                            ' Tag-to-value map taken before any tag changes. A reference with a
                            ' repeated tag would make Add throw.
                            Dim TxtDic As New Dictionary(Of String, String)
                            For Each ID2 As ObjectId In AtrCol
                                Dim LocAtr As AttributeReference = ID2.GetObject(OpenMode.ForWrite)
                                TxtDic.Add(LocAtr.Tag, LocAtr.TextString)
                            Next
                            ' Attribute references keep their slots in the collection, and only
                            ' Tag and TextString are reassigned in grid order. For example, tags
                            ' A,B,C holding 1,2,3 with grid order C,A,B become C=3, A=1, B=2 in
                            ' the first three slots. The grid must have at least as many rows as
                            ' the reference has attributes.
                            Dim LocIdx As Integer = 0
                            For Each ID2 As ObjectId In AtrCol
                                Dim LocAtr As AttributeReference = ID2.GetObject(OpenMode.ForWrite)
                                LocAtr.Tag = AttGrd.Item(0, LocIdx).Value
                                LocAtr.TextString = TxtDic(LocAtr.Tag)
                                LocIdx += 1
                            Next
                        End If
                    Next
                End If
                Trans.Commit()
            End Using
            ' Reports the seconds elapsed since StrTim to four decimals, then closes the form.
            EchoString(ActEdt, "DS> Processing Selected Opiions ... " + Now().Subtract(StrTim).TotalSeconds.ToString("0.0000 Seconds"), True)
            DoEvents()
            Close()
        Else
            MsgBox("No Ordering Changes Made", MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, Text)
        End If
    End Sub
    Private Sub BlkLst_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BlkLst.SelectedIndexChanged
        ' Reloads the grid from the chosen block's definition, drops earlier picks and marks the
        ' order as unchanged.
        AttGrd.Rows.Clear()
        OidLst.Clear()
        BlkDes.Text = DesDic(BlkLst.Text)
        Using Trans As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
            Dim LocBid As ObjectId = NamDic(BlkLst.Text)
            Dim LocBlk As BlockTableRecord = LocBid.GetObject(OpenMode.ForRead)
            For Each EnuBid As ObjectId In LocBlk
                Dim LocEnt As Entity = EnuBid.GetObject(OpenMode.ForRead)
                If TypeOf LocEnt Is AttributeDefinition Then
                    Dim LocDef As AttributeDefinition = LocEnt
                    ' Columns are tag, default text and prompt. The row Tag keeps the definition
                    ' id that Accept clones from.
                    Dim LocIdx As Integer = AttGrd.Rows.Add(LocDef.Tag, LocDef.TextString, LocDef.Prompt)
                    AttGrd.Rows.Item(LocIdx).Tag = LocDef.ObjectId
                End If
            Next
            Trans.Commit()
        End Using
        WasChg = False
    End Sub
    Private Sub BlkPik_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BlkPik.Click
        ' The form is hidden so the user can pick in the drawing, and it is shown again whatever
        ' the pick result.
        FormHide(ActEdt, Me, False)
        Dim PekOpt As New PromptEntityOptions(vbCrLf + "DS> Select Block:")
        PekOpt.SetRejectMessage(vbCrLf + "Select only insert objects !!!")
        PekOpt.AddAllowedClass(GetType(BlockReference), True)
        Dim PekRes As PromptEntityResult = ActEdt.GetEntity(PekOpt)
        If PekRes.Status = PromptStatus.OK Then
            Using Trans As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
                ' Reading the picked insert needs the open transaction. Setting BlkLst.Text
                ' selects the matching item, which fires the grid reload.
                Dim BlkNam As String = EffectiveName(PekRes.ObjectId.GetObject(OpenMode.ForRead))
                If BlkLst.Items.Contains(BlkNam) Then
                    BlkLst.Text = BlkNam
                Else
                    MsgBox("Selected Block Not Found", vbExclamation + vbOKOnly, Me.Text)
                End If
                Trans.Commit()
            End Using
        End If
        FormShow(ActEdt, Me, False)
    End Sub
    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
        Close()
    End Sub
    Private Sub InsSel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InsSel.Click
        ' Lets the user pick inserts of the current block only. A cancelled selection leaves
        ' OidLst as it was.
        FormHide(ActEdt, Me, False)
        Dim TypVal As New List(Of TypedValue)
        TypVal.Add(New TypedValue(DxfCode.Start, "INSERT"))
        TypVal.Add(New TypedValue(DxfCode.BlockName, BlockNames(BlkLst.Text)))
        Dim SelFltr As New SelectionFilter(TypVal.ToArray)
        Dim SelRes As PromptSelectionResult = ActEdt.GetSelection(SelFltr)
        If SelRes.Status = PromptStatus.OK Then
            OidLst = New List(Of ObjectId)(SelRes.Value.GetObjectIds)
        End If
        FormShow(ActEdt, Me, False)
    End Sub
    Private Sub MainForm_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Stores the three option states so the next Load restores them.
        RegPutValue("ZalvaVio", ObjKey, "RedBlk", RedBlk.Checked)
        RegPutValue("ZalvaVio", ObjKey, "AttAll", AttAll.Checked)
        RegPutValue("ZalvaVio", ObjKey, "AttSel", AttSel.Checked)
    End Sub
    Private Sub MainForm_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then Me.Close()
    End Sub
    Private Sub MainForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        If DarkTheme(ActEdt) Then SetDark(Me, AppUseBlu)
        ' Defaults when nothing is stored are to rebuild the block and update all inserts rather
        ' than only selected ones.
        RedBlk.Checked = CBool(RegGetValue("ZalvaVio", ObjKey, "RedBlk", True))
        AttAll.Checked = CBool(RegGetValue("ZalvaVio", ObjKey, "AttAll", True))
        AttSel.Checked = CBool(RegGetValue("ZalvaVio", ObjKey, "AttSel", False))
        Using Trans As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
            For Each BlkNam As String In BlockList(SupExtDatabase.ActDbs, False, True)
                Dim BlkRec As BlockTableRecord = BlockRecByName(SupExtDatabase.ActDbs, BlkNam, OpenMode.ForRead)
                NamDic.Add(BlkRec.Name, BlkRec.ObjectId)
                DesDic.Add(BlkRec.Name, BlkRec.Comments)
                BlkLst.Items.Add(BlkRec.Name)
            Next
            Trans.Commit()
        End Using
        If BlkLst.Items.Count > 0 Then
            ' Sorting is switched on after the list is filled. Selecting index 0 then fires the
            ' change handler, which fills the grid for the first block.
            BlkLst.Sorted = True
            BlkLst.SelectedIndex = 0
        End If
        ' KeyPreview lets KeyDown see Escape even when a child control has focus.
        Me.KeyPreview = True
        IsInit = False
    End Sub
    Private Sub ShoHlp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShoHlp.Click
        ShowHelp(ActEdt, ObjKey)
    End Sub
    Private Sub AttSelModeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AttAll.CheckedChanged, AttSel.CheckedChanged
        ' The pick button can be used only in selected-inserts mode.
        InsSel.Enabled = AttSel.Checked
    End Sub
    Private Sub TbrBot_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TbrBot.Click
        ' Each toolbar handler works the same way. It disables its button and pumps messages while
        ' a grid helper moves rows, then re-enables the button, returns focus to the grid and
        ' marks the order as changed.
        TbrBot.Enabled = False
        DoEvents()
        MoveRowsToBottom(AttGrd)
        TbrBot.Enabled = True
        DoEvents()
        AttGrd.Focus()
        WasChg = True
    End Sub
    Private Sub TbrDnn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TbrDnn.Click
        TbrDnn.Enabled = False
        DoEvents()
        MoveRowsDown(AttGrd)
        TbrDnn.Enabled = True
        DoEvents()
        AttGrd.Focus()
        WasChg = True
    End Sub
    Private Sub TbrRev_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TbrRev.Click
        TbrRev.Enabled = False
        DoEvents()
        GenDataGrid.Reverse(AttGrd)
        TbrRev.Enabled = True
        DoEvents()
        AttGrd.Focus()
        WasChg = True
    End Sub
    Private Sub TbrSrt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TbrSrt.Click
        TbrSrt.Enabled = False
        DoEvents()
        ' Sorts on column 0, the tag column.
        Sort(AttGrd, 0, "A")
        TbrSrt.Enabled = True
        DoEvents()
        AttGrd.Focus()
        WasChg = True
    End Sub
    Private Sub TbrTop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TbrTop.Click
        TbrTop.Enabled = False
        DoEvents()
        MoveRowsToTop(AttGrd)
        TbrTop.Enabled = True
        DoEvents()
        AttGrd.Focus()
        WasChg = True
    End Sub
    Private Sub TbrUpp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TbrUpp.Click
        TbrUpp.Enabled = False
        DoEvents()
        MoveRowsUp(AttGrd)
        TbrUpp.Enabled = True
        DoEvents()
        AttGrd.Focus()
        WasChg = True
    End Sub
End Class
