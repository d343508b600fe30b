' Fills block attribute values in the drawing from the rows of an external data table. The user
' picks a data file and table, selects block inserts that carry attributes (optionally only one
' named block), and picks a key attribute. SelObj_Click stores the insert handles in HndCol and
' gathers their attribute tags into AttLst. Accept_Click then matches each insert's key attribute
' value against the table's key column and copies that row's fields into attributes of the same
' name. HndCol links selection to processing, so inserts must be selected before Accept does any
' work.
Imports DotNetSupp
Imports ZalvaVio.GenTypeDef
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.Runtime
Imports System.Runtime.InteropServices
Imports System.Collections.Generic
Public Class AttPopulate
  Private HndCol As New List(Of Long)
  Private ObjKey As String = "BlkAttPop"
  Private Sub Accept_Click(sender As System.Object, e As System.EventArgs) Handles Accept.Click
    ' Unless a file, a table and at least one selected insert are present, nothing runs and the
    ' form stays open.
    If IsValid(FilNam.Text) AndAlso IsValid(TblLst.Text) AndAlso HndCol.Count > 0 Then
      Cursor = Cursors.WaitCursor
      DoEvents()
      Dim ValArr = DbGetAllData(FilNam.Text, TblLst.Text)
      Cursor = Cursors.Default
      DoEvents()
      ' Row 0 of ValArr holds the field names, so an upper bound of 0 means there are no data
      ' records to match.
      If ValArr.GetUpperBound(0) > 0 Then
        Dim RecCnt = UBound(ValArr), FldCnt = UBound(ValArr, 2), KeyFld As Int16 = -1
        ' Finds the column whose header equals the chosen attribute tag, ignoring case; KeyFld
        ' stays -1 when no header matches.
        For rec As Int16 = 0 To FldCnt
          If ValArr(0, rec).ToUpper = AttLst.Text.ToUpper Then
            KeyFld = rec
            Exit For
          End If
        Next
        If KeyFld > -1 Then
          Dim FldVal As Object, PrePos As Int32 = 0, DsInsIO As New DsInsertX
          For Each Ho In HndCol
            Dim AttDic As New Dictionary(Of String, String)
            ' Inserts without attributes or without the key tag are skipped but still advance the
            ' progress bar.
            If InsertGetX(Ho, DsInsIO, AttDic) AndAlso DsInsIO.HasAtt AndAlso AttDic.ContainsKey(AttLst.Text) Then
              Dim LkuVal As String = AttDic(AttLst.Text).ToUpper
              For rec As Int32 = 1 To RecCnt
                ' The key comparison ignores case, and only the first matching record is applied
                ' because Exit For follows the update.
                If UCase(ValArr(rec, KeyFld)) = LkuVal.ToUpper Then
                  For fld As Int16 = 0 To FldCnt
                    ' Only fields whose upper-cased header is a key in AttDic are copied; other
                    ' fields are ignored.
                    If AttDic.ContainsKey(ValArr(0, fld).ToUpper) Then
                      AttDic(ValArr(0, fld).ToUpper) = ValArr(rec, fld)
                    End If
                  Next
                  InsertUpdateX(Ho, Nothing, AttDic, True)
                  Exit For
                End If
              Next
            End If
            PrePos += 1
            ' Gives the percent done, truncated: after 1 of 3 inserts, Int(1 / 3 * 100) = 33.
            FldVal = Int(PrePos / HndCol.Count * 100)
            ProBar.Value = CInt(FldVal)
            ProLbl.Text = FldVal.ToString & "%"
            DoEvents()
          Next
        Else
          MsgBox("Exteral Data Does Not Contain Key Field", MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, Me.Text)
        End If
      End If
      ' The form closes once processing was attempted, even when the key field was missing.
      Me.Close()
    End If
  End Sub
  Private Sub MainForm_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
    If DarkTheme(ActEdt) Then GenForms.SetDark(Me, AppUseBlu)
    If Debugger.IsAttached Then FilNam.Text = "E:\Drawing\AttrPopu.xls"
    Dim BlkList = BlockListX(False, True)
    If BlkList IsNot Nothing Then BlkLst.Items.AddRange(BlkList.ToArray)
    ' Sets BlkLst's enabled state to match the filter checkbox at startup.
    FltBlk_CheckedChanged(Nothing, Nothing)
  End Sub
  Private Sub Cancel_Click(EventSender As System.Object, EventArgs As System.EventArgs) Handles Cancel.Click
    Me.Close()
  End Sub
  Private Sub FilSel_Click(EventSender As System.Object, EventArgs As System.EventArgs) Handles FilSel.Click
    Dim dlg As New OpenFileDialog
    dlg.Filter = DbExtFilter
    dlg.Title = "Select Data Source"
    If dlg.ShowDialog = DialogResult.OK Then FilNam.Text = dlg.FileName
  End Sub
  Private Sub FltBlk_CheckedChanged(EventSender As System.Object, EventArgs As System.EventArgs) Handles FltBlk.CheckedChanged
    BlkLst.Enabled = FltBlk.Checked
  End Sub
  Private Sub Help_Click(EventSender As System.Object, EventArgs As System.EventArgs) Handles ShoHlp.Click
    ShowHelp(ActEdt, ObjKey)
  End Sub
  Private Sub SelObj_Click(EventSender As System.Object, EventArgs As System.EventArgs) Handles SelObj.Click
    Me.Hide()
    ' The ntt and dxv arrays pair DXF group codes with values for the selection filter: 0 is the
    ' entity type, 2 the block name, and 66 set to 1 means attributes follow.
    Dim ntt() As Int16 = Nothing, dxv() As String = Nothing
    If FltBlk.Checked Then
      If IsValid(BlkLst.Text) Then
        ReDim ntt(2), dxv(2)
        ntt(0) = 0 : dxv(0) = "INSERT"
        ntt(1) = 2 : dxv(1) = BlkLst.Text
        ntt(2) = 66 : dxv(2) = CStr(1)
      Else
        MsgBox("With filtering enabled, block name cannot be blank. ", MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, Me.Text)
        Me.Show()
        Exit Sub
      End If
    Else
      ReDim ntt(1), dxv(1)
      ntt(0) = 0 : dxv(0) = "INSERT"
      ntt(1) = 66 : dxv(1) = CStr(1)
    End If
    ' Replaces any earlier selection of handles.
    HndCol = PmtGetSelection("Select Inserts to Process", ntt, dxv)
    If HndCol.Count > 0 Then
      Dim dsIns As New DsInsertX, AttDic As New Dictionary(Of String, String)
      For Each Ho In HndCol
        If InsertGetX(Ho, dsIns, AttDic) AndAlso dsIns.HasAtt Then
          For Each kvp In AttDic
            ' Each tag is stored upper-cased and added only once, so AttLst holds the union of
            ' tags across all selected inserts.
            If Not AttLst.Items.Contains(kvp.Key.ToUpper) Then AttLst.Items.Add(kvp.Key.ToUpper)
          Next
        End If
      Next
      If AttLst.Items.Count > 0 Then AttLst.SelectedIndex = 0
    End If
    Me.Show()
  End Sub
  Private Sub TblRet_Click(EventSender As System.Object, EventArgs As System.EventArgs) Handles TblRet.Click
    If IsValid(FilNam.Text) Then
      TblLst.Items.Clear()
      TblLst.Items.AddRange(DbGetTableList(FilNam.Text).ToArray)
      ' Preselects the first table the data source returned.
      TblLst.SelectedIndex = 0
    Else
      MsgBox("Specify Filename First", MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, Me.Text)
    End If
  End Sub
End Class
