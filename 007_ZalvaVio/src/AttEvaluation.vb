' Collects numeric attribute values from block inserts in the active drawing's pickfirst selection
' and shows count, sum, average, minimum and maximum per attribute in a grid. The load handler
' restores the toggles and decimal count from the registry, hooks SelChanged to selection changes,
' and runs it once. SelChanged rebuilds WrkLst from the selection and hands it to DisplayData,
' which groups, formats and fills the grid. WrkLst is kept between calls, so changing the grouping
' or decimals regroups it without reading the drawing again. The disposed handler saves the
' settings and unhooks the events.
Imports Bricscad.ApplicationServices
Imports Bricscad.EditorInput

Imports Teigha.DatabaseServices
Imports Teigha.Runtime

Public Class AttEvaluation
  ''' <summary>
  ''' One reading per attribute reference whose text passed IsNumeric, holding the owning block
  ''' name, the tag and the parsed value.
  ''' </summary>
  Private Structure AttRec
    Dim BlkNam As String
    Dim AttNam As String
    Dim AttVal As Double
  End Structure
  ''' <summary>
  ''' Running totals for one grouping key; AttAvg is recomputed as sum divided by count after each
  ''' value rather than adjusted step by step.
  ''' </summary>
  Private Structure AttDat
    Dim AttCnt As Integer
    Dim AttSum As Double
    Dim AttAvg As Double
    Dim AttMin As Double
    Dim AttMax As Double
  End Structure
  '
  Private ObjKey As String = "BlkAttEva"
  ''' <summary>
  ''' Filled only by SelChanged and read by DisplayData.
  ''' </summary>
  Private WrkLst As New List(Of AttRec)
  '
  Private Sub AddDocEvents()
    ' Only the document active at call time is hooked; documents created later are hooked through
    ' DocCreated.
    AddHandler Application.DocumentManager.MdiActiveDocument.ImpliedSelectionChanged,
                New EventHandler(AddressOf SelChanged)
  End Sub
  Private Sub CpyClp_Click(sender As Object, e As EventArgs) Handles CpyClp.Click
    DotNetSupp.GenDataGrid.Copy(PrcGrd)
  End Sub
  Private Sub DocCreated(sender As Object, e As DocumentCollectionEventArgs)
    AddDocEvents()
  End Sub
  Private Sub DisplayData()
    ' A sorted dictionary orders rows by key, so by block and then tag when grouping by block,
    ' otherwise by tag alone.
    Dim AttDic As New SortedDictionary(Of String, AttDat)
    For Each Rec In WrkLst
      ' With grouping on, block DOOR with tag WIDTH gives key "DOOR¦WIDTH"; with it off the key is
      ' "WIDTH", merging that tag across all blocks.
      Dim SchStr As String = IIf(TogByb.Checked,
                                 Rec.BlkNam & "¦" & Rec.AttNam,
                                 Rec.AttNam)
      If Not AttDic.ContainsKey(SchStr) Then
        Dim Dat As New AttDat With {.AttCnt = 1,
                                    .AttMin = Rec.AttVal,
                                    .AttMax = Rec.AttVal,
                                    .AttSum = Rec.AttVal,
                                    .AttAvg = Rec.AttVal}
        AttDic.Add(SchStr, Dat)
      Else
        ' AttDat is a structure, so Dat is a copy and the update is kept only by the write-back
        ' below. For values 2 then 4: count 2, sum 6, average 3, minimum 2, maximum 4.
        Dim Dat = AttDic(SchStr)
        Dat.AttCnt += 1
        Dat.AttMin = Math.Min(Dat.AttMin, Rec.AttVal)
        Dat.AttMax = Math.Max(Dat.AttMax, Rec.AttVal)
        Dat.AttSum += Rec.AttVal
        Dat.AttAvg = Dat.AttSum / Dat.AttCnt
        AttDic(SchStr) = Dat
      End If
    Next
    PrcGrd.Rows.Clear()
    For Each Kvp In AttDic
      Dim BlkNam As String
      Dim AttNam As String
      ' Keys without the separator come from ungrouped mode and get an empty block column.
      If Kvp.Key.Contains("¦") Then
        Dim Str = Kvp.Key.Split(New Char() {"¦"c})
        BlkNam = Str(0)
        AttNam = Str(1)
      Else
        BlkNam = ""
        AttNam = Kvp.Key
      End If
      Dim Dat = Kvp.Value
      ' The decimal count in NumDec sets the number format used for all four statistics.
      Dim Frm As String = DotNetSupp.GenFormat.FormatStr(CInt(NumDec.Text), False)
      Dim Cnt = Dat.AttCnt.ToString()
      Dim Sum = Format(Dat.AttSum, Frm)
      Dim Avg = Format(Dat.AttAvg, Frm)
      Dim Min = Format(Dat.AttMin, Frm)
      Dim Max = Format(Dat.AttMax, Frm)
      PrcGrd.Rows.Add(BlkNam, AttNam, Cnt, Sum, Avg, Min, Max)
    Next
    ' Clearing the current cell leaves no row highlighted after the refill.
    PrcGrd.CurrentCell = Nothing
    DotNetSupp.GenSystem.DoEvents()
  End Sub
  Private Sub MainForm_Disposed(sender As Object, e As System.EventArgs) Handles Me.Disposed
    ' Settings are stored under ObjKey and read back in MainForm_Load.
    Call DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", ObjKey, "TogAvg", TogAvg.Checked)
    Call DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", ObjKey, "TogCnt", TogCnt.Checked)
    Call DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", ObjKey, "TogMax", TogMax.Checked)
    Call DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", ObjKey, "TogMin", TogMin.Checked)
    Call DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", ObjKey, "TogSum", TogSum.Checked)
    Call DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", ObjKey, "TogByb", TogByb.Checked)
    Call DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", ObjKey, "NumDec", NumDec.Text)
    RemoveHandler Application.DocumentManager.DocumentCreated, AddressOf DocCreated
    For Each Doc As Document In Application.DocumentManager
      RemoveHandler Doc.ImpliedSelectionChanged, AddressOf SelChanged
    Next
  End Sub
  Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles Me.Load
    If SupExtEditor.DarkTheme(SupExtEditor.ActEdt) Then
      Call DotNetSupp.GenForms.SetDark(Me, AppSupport.AppUseBlu)
    End If
    TogAvg.Checked = CBool(DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", ObjKey, "TogAvg", True))
    TogCnt.Checked = CBool(DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", ObjKey, "TogCnt", True))
    TogMax.Checked = CBool(DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", ObjKey, "TogMax", True))
    TogMin.Checked = CBool(DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", ObjKey, "TogMin", True))
    TogSum.Checked = CBool(DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", ObjKey, "TogSum", True))
    TogByb.Checked = CBool(DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", ObjKey, "TogByb", True))
    ' Setting 2 first makes it the fallback when the registry holds no value.
    NumDec.Text = 2
    NumDec.Text = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", ObjKey, "NumDec", NumDec.Text)
    '
    AddHandler Application.DocumentManager.DocumentCreated, AddressOf DocCreated
    '
    AddDocEvents()
    ' Fills the grid from whatever is already selected when the form opens.
    SelChanged(Nothing, Nothing)
  End Sub
  Private Sub NumDec_SelectedIndexChanged(sender As Object, e As EventArgs) Handles NumDec.SelectedIndexChanged
    DisplayData()
  End Sub
  Private Sub SelChanged(sender As Object, e As EventArgs)
    Dim Sel = Application.DocumentManager.MdiActiveDocument.Editor.SelectImplied
    ' With nothing selected the grid is emptied but WrkLst keeps the previous readings.
    If Sel.Value IsNot Nothing Then
      WrkLst.Clear()
      Dim SelSet = Sel.Value
      Dim IdCol As New ObjectIdCollection(SelSet.GetObjectIds())
      ' Objects are only opened for reading, and the transaction is not committed.
      Using tr As Transaction = Application.
                     DocumentManager.MdiActiveDocument.Database.
                     TransactionManager.StartTransaction()
        SupExtEditor.ProgressInit(SupExtEditor.ActEdt, "Evaluating Inserts: ", IdCol.Count)
        For Each ObjId As ObjectId In IdCol
          Dim IdEnt As Entity = tr.GetObject(ObjId, OpenMode.ForRead)
          If TypeOf IdEnt Is BlockReference Then
            Dim BlkRef = CType(IdEnt, BlockReference)
            ' Inserts without attributes, and non-insert entities, still bump the progress, so it
            ' counts every selected object.
            If BlkRef.AttributeCollection.Count > 0 Then
              Dim BlkDef = CType(tr.GetObject(BlkRef.BlockTableRecord, OpenMode.ForRead), BlockTableRecord)
              For Each AttId As ObjectId In BlkRef.AttributeCollection
                Dim AttRef = CType(tr.GetObject(AttId, OpenMode.ForRead), AttributeReference)
                ' Text that IsNumeric rejects is skipped without notice.
                If IsNumeric(AttRef.TextString) Then
                  Dim RecAtt As New AttRec With {.BlkNam = BlkDef.Name,
                                                 .AttNam = AttRef.Tag,
                                                 .AttVal = CDbl(AttRef.TextString)}
                  WrkLst.Add(RecAtt)
                End If
              Next
            End If
          End If
          SupExtEditor.ProgressBump(SupExtEditor.ActEdt)
        Next
        SupExtEditor.ProgressStop(SupExtEditor.ActEdt)
      End Using
      DisplayData()
    Else
      PrcGrd.Rows.Clear()
    End If
  End Sub
  Private Sub ShoHlp_Click(sender As Object, e As EventArgs) Handles ShoHlp.Click
    Call SupExtEditor.ShowHelp(SupExtEditor.ActEdt, ObjKey)
  End Sub
  Private Sub TogAvg_CheckStateChanged(sender As Object, e As EventArgs) Handles TogAvg.CheckStateChanged
    ' Only visibility changes; the data stays in the grid, and a missing column is ignored.
    If PrcGrd.Columns.Contains("_Avg") Then
      PrcGrd.Columns("_Avg").Visible = TogAvg.Checked
    End If
  End Sub
  Private Sub TogCnt_CheckStateChanged(sender As Object, e As EventArgs) Handles TogCnt.CheckStateChanged
    If PrcGrd.Columns.Contains("_Cnt") Then
      PrcGrd.Columns("_Cnt").Visible = TogCnt.Checked
    End If
  End Sub
  Private Sub TogMax_CheckStateChanged(sender As Object, e As EventArgs) Handles TogMax.CheckStateChanged
    If PrcGrd.Columns.Contains("_Max") Then
      PrcGrd.Columns("_Max").Visible = TogMax.Checked
    End If
  End Sub
  Private Sub TogMin_CheckStateChanged(sender As Object, e As EventArgs) Handles TogMin.CheckStateChanged
    If PrcGrd.Columns.Contains("_Min") Then
      PrcGrd.Columns("_Min").Visible = TogMin.Checked
    End If
  End Sub
  Private Sub TogSum_CheckStateChanged(sender As Object, e As EventArgs) Handles TogSum.CheckStateChanged
    If PrcGrd.Columns.Contains("_Sum") Then
      PrcGrd.Columns("_Sum").Visible = TogSum.Checked
    End If
  End Sub
  Private Sub TogByb_CheckStateChanged(sender As Object, e As EventArgs) Handles TogByb.CheckStateChanged
    If PrcGrd.Columns.Contains("_Block") Then
      PrcGrd.Columns("_Block").Visible = TogByb.Checked
    End If
    ' Unlike the other toggles this one changes the grouping key, so the rows are rebuilt.
    DisplayData()
  End Sub
End Class
