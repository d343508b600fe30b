' A form for finding block inserts by their attribute values. The user picks block names and
' attribute tags, and each "add" turns the current picks, an operator and a value into one row of
' the rule grid. GetMatches collects inserts of every block named in the grid. It keeps each
' insert where any attribute passes any row, and MakSel or MakGrp then selects the matches or puts
' them in a new group. IsInit stops the list-change handler from running while the block list is
' selected or cleared in bulk.
Imports DotNetSupp
Imports Teigha.DatabaseServices

Public Class BlkSelectAtt

  ''' <summary>
  ''' While True, BlkLst_SelectedIndexChanged exits at once, so bulk selection changes do not
  ''' rebuild the tag list item by item.
  ''' </summary>
  Private IsInit As Boolean = False
  Private ObjKey As String = "BlkSelAtt"

  Private Sub BlkClr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BlkClr.Click

    ' The guard is set around SelectNone and the handler is then called once by hand, so the tag
    ' list is rebuilt a single time.
    IsInit = True
    GenForms.SelectNone(BlkLst)
    IsInit = False
    BlkLst_SelectedIndexChanged(Nothing, Nothing)

  End Sub

  Private Sub BlkLst_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BlkLst.SelectedIndexChanged

    Dim BlkAttTags As List(Of String)

    If IsInit Then Exit Sub

    TagLst.Items.Clear()

    ' With one block selected its tags are added directly. With several, the union of their tags
    ' is built and duplicates are skipped. With none, the loop does nothing and the tag list stays
    ' empty.
    If BlkLst.SelectedItems.Count = 1 Then
      TagLst.Items.AddRange(BlockAttrTagsX(BlkLst.Text).ToArray)
    Else
      For Each Blk As String In BlkLst.SelectedItems
        BlkAttTags = BlockAttrTagsX(Blk)
        For Each Nam As String In BlkAttTags
          If Not TagLst.Items.Contains(Nam) Then TagLst.Items.Add(Nam)
        Next
      Next
    End If

  End Sub

  Private Sub BlkPik_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BlkPik.Click

    Dim BlkSel As List(Of Long)
    ' A one-entry filter pairing code 0 with "INSERT", so only inserts can be picked.
    Dim TypLst(0) As Short
    Dim ValLst(0) As String
    Dim DsBlk As GenTypeDef.DsInsertX
    Dim BlkLst As List(Of String)
    Dim IntAtt As Dictionary(Of String, String)

    ' The form is hidden while picking in the drawing and shown again afterwards.
    Hide()

    TypLst(0) = 0 : ValLst(0) = "INSERT"
    BlkSel = AcdApp.PmtGetSelection("DS> Select Inserts ...", TypLst, ValLst)
    If BlkSel.Count > 0 Then
      DsBlk = New GenTypeDef.DsInsertX
      BlkLst = New List(Of String)
      For Each Han As Long In BlkSel
        IntAtt = Nothing
        If InsertGetX(Han, DsBlk, IntAtt) Then
          If Not BlkLst.Contains(DsBlk.BlkNam) Then BlkLst.Add(DsBlk.BlkNam)
        End If
      Next
      If BlkLst.Count > 0 Then
        For Each Nam As String In BlkLst
          ' Only picked block names that already appear in the list get selected. Each SetSelected
          ' fires the change handler, so the tag list follows along.
          If Me.BlkLst.Items.IndexOf(Nam) >= 0 Then Me.BlkLst.SetSelected(Me.BlkLst.Items.IndexOf(Nam), True)
        Next
      End If
    End If

    Show()

  End Sub

  Private Sub BlkSel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BlkSel.Click

    IsInit = True
    GenForms.SelectAll(BlkLst)
    IsInit = False
    BlkLst_SelectedIndexChanged(Nothing, Nothing)

  End Sub

  Private Sub MainForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

    If DarkTheme(ActEdt) Then Call SetDark(Me, AppUseBlu)
    BlkLst.Items.AddRange(BlockListX(False, False).ToArray)
    ' Seven operators for CompareAt. "=" is the default.
    OptLst.Items.AddRange({"=", "<", "<=", ">", ">=", "<>", "*"})
    OptLst.Text = "="

  End Sub

  Private Function GetMatches() As List(Of Long)

    Dim BlkSel As New List(Of Long)
    Dim BlkLst As List(Of String)
    Dim StrDat As String
    Dim BlkFnd As List(Of Long)
    Dim DsBlk As GenTypeDef.DsInsertX
    Dim IntAtt As Dictionary(Of String, String)

    If PrcGrd.RowCount > 0 Then

      '*** get objects by block names to test
      BlkLst = New List(Of String)
      For Lop0 As Short = 0 To PrcGrd.RowCount - 1
        ' Column 0 holds comma-joined block names. They are merged across all rows without
        ' duplicates, so each block is fetched only once.
        For Each Nam As String In PrcGrd.Item(0, Lop0).Value.ToString.Split(",")
          If Not BlkLst.Contains(Nam) Then BlkLst.Add(Nam)
        Next
      Next

      '*** get objects to test
      StrDat = ""
      For Each Nam As String In BlkLst
        StrDat = StrDat & IIf(IsValid(StrDat), ",", "") & Nam
      Next
      ' The joined names sit beside code 2 in the filter, so one selection set covers every block
      ' in the grid.
      BlkFnd = AcdApp.GetSelectSetX(New Short() {0, 2}, New String() {"INSERT", StrDat}, "", Nothing)

      '*** save matched block objects and tested values
      If BlkFnd.Count > 0 Then

        DsBlk = New GenTypeDef.DsInsertX
        IntAtt = New Dictionary(Of String, String)

        ProgressInit(ActEdt, "Evaluating: ", BlkFnd.Count)

        For Each Han As Long In BlkFnd

          ' Rows and attributes are combined with OR. For example, rows ("A,B", "TAG1", "=", "5")
          ' and ("C", "TAG2", ">", "3") keep an insert of B whose TAG1 passes the first row,
          ' whatever its TAG2 holds.
          Dim IncAdd As Boolean = False

          If InsertGetX(Han, DsBlk, IntAtt) Then
            If DsBlk.HasAtt Then
              For Each TagVal As KeyValuePair(Of String, String) In IntAtt

                ' The attribute tag is upper-cased before it is checked against the row's tags.
                ' The value is passed to CompareAt unchanged.
                Dim GrdTag As String = TagVal.Key.ToUpper
                Dim BlkVal As String = TagVal.Value

                For Lop As Integer = 0 To PrcGrd.RowCount - 1

                  Dim BlkChk As String

                  BlkChk = DsBlk.BlkNam
                  ' Columns 0 to 3 are read in the order PrcAdd writes them: names, tags,
                  ' operator, value.
                  Dim MatNam As String = CStr(PrcGrd.Item(0, Lop).Value)
                  Dim MatTag As String = CStr(PrcGrd.Item(1, Lop).Value)
                  Dim MatOpt As String = CStr(PrcGrd.Item(2, Lop).Value)
                  Dim MatVal As String = CStr(PrcGrd.Item(3, Lop).Value)

                  '*** block names has match from matchlist
                  If Member(BlkChk, MatNam.Split(",")) Then

                    '*** tags has match from matchlist
                    If Member(GrdTag, MatTag.Split(",")) Then

                      '*** values has match from matchlist
                      If CompareAt(MatVal, BlkVal, MatOpt) Then
                        IncAdd = True
                      End If

                    End If

                  End If

                Next

              Next

            End If
          End If

          ' IncAdd is reset for each insert, so each handle is added at most once.
          If IncAdd Then BlkSel.Add(Han)

          ' Bumped once per insert, including inserts that do not match, so the progress count
          ' reaches BlkFnd.Count.
          ProgressBump(ActEdt)

        Next

        ProgressStop(ActEdt)

      End If

    End If

    Return BlkSel

  End Function

  Private Sub Help_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Help.Click

    ShowHelp(ActEdt, ObjKey)

  End Sub

  Private Sub MakGrp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MakGrp.Click

    Dim BlkFnd As List(Of Long)
    Dim GrpNam As String
    Dim GrpNew As Group

    BlkFnd = GetMatches()
    ' The group name is asked for only when something matched.
    If BlkFnd.Count > 0 Then
      GrpNam = InputBox("Group Name:", Me.Text)
      If IsValid(GrpNam) Then
        Using Tr As Transaction = ActDbs.TransactionManager.StartTransaction
          ' An existing name only shows a message. The form stays open, and the transaction is
          ' still committed.
          If GroupList.Contains(GrpNam) Then
            MsgBox("Group Name Already Exists")
          Else
            GrpNew = GroupAdd(GrpNam, "")
            AddHandles(GrpNew, BlkFnd)
            SelectObjects(GrpNew)
            EchoString(ActEdt, "(" & CStr(BlkFnd.Count) & ") Objects Selected", True)
            Me.Close()
          End If
          Tr.Commit()
        End Using
      End If
    End If

  End Sub

  Private Sub MakSel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MakSel.Click

    Dim BlkFnd As List(Of Long)

    BlkFnd = GetMatches()
    If BlkFnd.Count > 0 Then ObjSelectX(BlkFnd)
    ' The count is echoed and the form closes even when nothing matched.
    EchoString(ActEdt, "(" & CStr(BlkFnd.Count) & ") Objects Selected", True)
    Me.Close()

  End Sub

  Private Sub PrcClr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrcClr.Click

    PrcGrd.Rows.Clear()

  End Sub

  Private Sub PrcAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrcAdd.Click

    Dim BlkSel As String = ""
    Dim TagSel As String

    For Each Nam As String In BlkLst.SelectedItems
      ' Selected names are comma-joined, which is the form GetMatches splits. An empty selection
      ' leaves an empty cell.
      BlkSel = BlkSel & IIf(IsValid(BlkSel), ",", "") & Nam
    Next

    TagSel = ""
    For Each Nam As String In TagLst.SelectedItems
      TagSel = TagSel & IIf(IsValid(TagSel), ",", "") & Nam
    Next

    PrcGrd.Rows.Add(BlkSel, TagSel, OptLst.Text, FndVal.Text)
    ' The value box is cleared so the next rule starts blank.
    FndVal.Text = ""

  End Sub

  Private Sub TagClr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TagClr.Click

    GenForms.SelectNone(TagLst)

  End Sub

  Private Sub TagSel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TagSel.Click

    GenForms.SelectAll(TagLst)

  End Sub

End Class
