' Fills the attribute values of chosen block inserts from a table in an external data file. The
' user picks a file and loads its table list, then selects inserts in the drawing, optionally
' limited to one block name. That selection also fills the key-attribute list with upper-cased
' tags. Accept reads the whole table and finds the column whose header matches the key attribute.
' For each insert it copies the first matching row into same-named attributes. HndCol carries the
' selection from SelObj_Click to Accept_Click, so selecting must happen before accepting.
Imports DotNetSupp
Imports Teigha.Runtime
Imports TD_SupportFiles

Public Class AttPopulate

    ''' <summary>
    ''' Holds the handles chosen in SelObj_Click. Each new selection replaces it, and while it is
    ''' empty Accept_Click returns without doing anything.
    ''' </summary>
    Private HndCol As New List(Of Long)
    Dim ObjKey As String = "BlkAttPop"

    Private Sub Accept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Accept.Click
        Dim NAXrfVal(,) As String
        Dim NumRow, NumCol, XcrCol As Integer
        Dim XrfCol, ColIdx As Short
        Dim Percent As Integer
        Dim InsDat As New GenTypeDef.DsInsertX
        If Not GenStrings.IsValid(FilNam.Text) OrElse Not GenStrings.IsValid(TblLst.Text) OrElse HndCol.Count = 0 Then Return
        Cursor = Cursors.WaitCursor
        GenSystem.DoEvents()
        ' Row 0 of the returned array is read as column headers and rows 1 to the upper bound as
        ' data.
        NAXrfVal = GenDatabase.DbGetAllData(FilNam.Text, TblLst.Text)
        Cursor = Cursors.Default
        GenSystem.DoEvents()
        ' With only a header row (upper bound 0) there is no data to apply, so the form closes
        ' without changes.
        If NAXrfVal.GetUpperBound(0) <= 0 Then
            Close()
            Exit Sub
        End If
        ' Both values are inclusive upper indexes, so a header plus three data rows gives NumRow
        ' 3.
        NumRow = UBound(NAXrfVal, 1) : NumCol = UBound(NAXrfVal, 2)
        XrfCol = -1
        For ColIdx = 0 To NumCol
            ' The header is matched to the chosen key attribute without regard to case.
            If NAXrfVal(0, ColIdx).ToUpper = AttLst.Text.ToUpper Then
                XrfCol = ColIdx : Exit For
            End If
        Next
        If XrfCol <= -1 Then
            MsgBox("Exteral Data Does Not Contain Key Field", MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, Text)
            Close()
            Exit Sub
        End If
        XcrCol = 0
        For Each LngVar As Long In HndCol
            ' A fresh dictionary for each insert keeps one insert's values from reaching the next.
            Dim AttDic As New Dictionary(Of String, String)
            ' Inserts without attributes, or without the key tag, are left unchanged but still
            ' count toward progress.
            If GenOther.InsertGetX(LngVar, InsDat, AttDic) AndAlso InsDat.HasAtt AndAlso AttDic.ContainsKey(AttLst.Text) Then
                Dim InsVal As String = AttDic.Item(AttLst.Text).ToUpper
                For NRowIdx = 1 To NumRow
                    ' The data cell is matched to the attribute value in any case.
                    If Not UCase(NAXrfVal(NRowIdx, XrfCol)) = InsVal.ToUpper Then Continue For
                    ' Every column whose upper-cased header is an attribute tag overwrites that
                    ' attribute, the key column included.
                    For NColIdx As Short = 0 To NumCol
                        If AttDic.ContainsKey(NAXrfVal(0, NColIdx).ToUpper) Then AttDic.Item(NAXrfVal(0, NColIdx).ToUpper) = NAXrfVal(NRowIdx, NColIdx)
                    Next
                    Call GenOther.InsertUpdateX(LngVar, Nothing, AttDic, True)
                    ' Only the first row with a matching key is applied, so later duplicate keys
                    ' are ignored.
                    Exit For
                Next
            End If
            ' With 4 handles, after the third one XcrCol is 3, and Int(3 / 4 * 100) gives 75%.
            XcrCol = XcrCol + 1 : Percent = Int(XcrCol / HndCol.Count * 100)
            ProBar.Value = Percent : ProLbl.Text = Percent.ToString & "%"
            GenSystem.DoEvents()
        Next
        Close()
    End Sub

    Private Sub MainForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Dim BlkNam As List(Of String)
        If SupExtEditor.DarkTheme(SupExtEditor.ActEdt) Then GenForms.SetDark(Me, AppSupport.AppUseBlu)
        If System.Diagnostics.Debugger.IsAttached Then FilNam.Text = "E:\Drawing\AttrPopu.xls"
        BlkNam = GenOther.BlockListX(False, True)
        If BlkNam IsNot Nothing Then BlkLst.Items.AddRange(BlkNam.ToArray)
        ' Called directly so BlkLst starts enabled or disabled to match the checkbox.
        Call FltBlk_CheckedChanged(Nothing, Nothing)
    End Sub

    Private Sub Cancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Cancel.Click
        Close()
    End Sub

    Private Sub FilSel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles FilSel.Click
        Dim GetDlg As New OpenFileDialog
        GetDlg.Filter = GenDatabase.DbExtFilter
        GetDlg.Title = "Select Data Source"
        If Not GetDlg.ShowDialog = Windows.Forms.DialogResult.OK Then Return
        FilNam.Text = GetDlg.FileName
    End Sub

    Private Sub FltBlk_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles FltBlk.CheckedChanged
        BlkLst.Enabled = FltBlk.Checked
    End Sub

    Private Sub Help_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ShoHlp.Click
        SupExtEditor.ShowHelp(SupExtEditor.ActEdt, ObjKey)
    End Sub

    Private Sub SelObj_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SelObj.Click
        Dim FilBlk As Short() = Nothing
        Dim FilVal As String() = Nothing
        ' The form is hidden so the user can pick in the drawing and is shown again on every exit
        ' path.
        Me.Hide()
        ' FilBlk and FilVal are parallel filter arrays, with each index pairing a code with its
        ' value. The block-name pair is added only when filtering is on.
        If FltBlk.Checked Then
            If GenStrings.IsValid(BlkLst.Text) Then
                ReDim FilBlk(2) : ReDim FilVal(2)
                FilBlk(0) = 0 : FilVal(0) = "INSERT"
                FilBlk(1) = 2 : FilVal(1) = BlkLst.Text
                FilBlk(2) = 66 : FilVal(2) = 1
            Else
                MsgBox("With filtering enabled, block name cannot be blank. ", MsgBoxStyle.Exclamation, Text)
                Me.Show() : Exit Sub
            End If
        Else
            ReDim FilBlk(1) : ReDim FilVal(1)
            FilBlk(0) = 0 : FilVal(0) = "INSERT"
            FilBlk(1) = 66 : FilVal(1) = 1
        End If
        HndCol = AcdApp.PmtGetSelection("Select Inserts to Process", FilBlk, FilVal)
        ' An empty selection shows the form again and leaves the attribute list unchanged.
        If HndCol.Count <= 0 Then Me.Show() : Exit Sub
        Dim InsDat As New GenTypeDef.DsInsertX
        Dim AttDic As New Dictionary(Of String, String)
        For Each LngVar As Long In HndCol
            If Not GenOther.InsertGetX(LngVar, InsDat, AttDic) OrElse Not InsDat.HasAtt Then Continue For
            For Each KevVar As KeyValuePair(Of String, String) In AttDic
                ' Tags are stored upper-cased without duplicates. The list is not cleared, so tags
                ' from earlier selections remain.
                If Not AttLst.Items.Contains(KevVar.Key.ToUpper) Then AttLst.Items.Add(KevVar.Key.ToUpper)
            Next
        Next
        If AttLst.Items.Count > 0 Then AttLst.SelectedIndex = 0
        Me.Show()
    End Sub

    Private Sub TblRet_Click(ByVal sender As Object, ByVal e As EventArgs) Handles TblRet.Click
        If GenStrings.IsValid(FilNam.Text) Then
            ' The table list is cleared first so tables from a previously chosen file do not
            ' remain.
            TblLst.Items.Clear()
            TblLst.Items.AddRange(GenDatabase.DbGetTableList(FilNam.Text).ToArray)
            If TblLst.Items.Count > 0 Then TblLst.SelectedIndex = 0
        Else
            MsgBox("Specify Filename First", MsgBoxStyle.Exclamation, Text)
        End If
    End Sub

End Class
