' Builds a linetype legend table in the active drawing from the linetypes the user selects in a
' form. On load it restores the saved options from the registry, lists the drawing's linetypes
' without ByBlock and ByLayer, and preselects those used by model-space entities. Accept asks for
' the table's upper-left corner and adds one column per checked field. For each selected linetype
' it creates or refills a block holding one sample line, then fills a row with that block, the
' name and the description. Closing the form writes the options back to the registry.
#Region "Imports"
Imports Bricscad.ApplicationServices
Imports Bricscad.Windows
Imports Bricscad.EditorInput
Imports Teigha.Runtime
Imports Teigha.DatabaseServices
Imports Teigha.Colors
Imports Teigha.Geometry
Imports DotNetSupp
Imports CmnDlg = System.Windows.Forms
#End Region

Public Class LtypeLegend
  ''' <summary>
  ''' Registry subkey for this form's settings, and also the help topic key.
  ''' </summary>
  Private ObjKey As String = "GenLinLeg"
#Region "Form Controls"
  Private Sub Accept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Accept.Click
#Region "Control, Accept Process"
    If LtpLst.SelectedItems.Count > 0 Then
      ' The form stays hidden after this, because it is closed at the end whether or not a point
      ' is picked.
      FormHide(ActEdt, Me, False)
      Dim Opts As New PromptPointOptions(vbCrLf & "DS> Table Upper Left:")
      Dim Rslt As PromptPointResult = ActEdt.GetPoint(Opts)
      If Rslt.Status = PromptStatus.OK Then
        Using Trans As Transaction = ActDbs.TransactionManager.StartTransaction
          Dim BlkTbl As BlockTable = ActDbs.BlockTableId.GetObject(OpenMode.ForWrite)
          ' Maps each linetype name to its description; each selected name is used as a key in the
          ' loop below.
          Dim LtpChk As Dictionary(Of String, String) = LtypeCommentDict(ActDbs, False)
#Region "   Create Table"
          ' Columns are added in Example, Name, Description order, skipping unchecked fields. The
          ' Example width is 1.75 times the width field: 5.75 gives 10.0625, which CInt rounds to
          ' 10.
          Dim SprTbl As TableColumn = Nothing
          Dim TblCol As New List(Of TableColumn)
          If FldExa.Checked Then
            SprTbl.ColNam = "Example"
            SprTbl.ColWid = CInt(WidVal.Text.ToDouble.MultiplyBy(1.75))
            SprTbl.ColAli = 1
            TblCol.Add(SprTbl)
          End If
          If FldNam.Checked Then
            SprTbl.ColNam = "Name"
            SprTbl.ColWid = 15
            SprTbl.ColAli = 2
            TblCol.Add(SprTbl)
          End If
          If FldDes.Checked Then
            SprTbl.ColNam = "Description"
            SprTbl.ColWid = 45
            SprTbl.ColAli = 1
            TblCol.Add(SprTbl)
          End If

          Dim LtsTbl As New Table()
          LtsTbl.Position = Rslt.Value
          Initialize(LtsTbl, "Linetype Table", TblCol)

          ActSpc.AppendEntity(LtsTbl)
          Trans.AddNewlyCreatedDBObject(LtsTbl, True)
#End Region
#Region "   Populate Table"
          ' One data row per selected linetype plus one, so three selections give four rows.
          ' Filling starts one row past the index FirstRow returns.
          Dim DatRowCnt As Integer = LtpLst.SelectedItems.Count + 1
          SetDataRowCount(LtsTbl, DatRowCnt, 1.0)
          Dim IniRowIdx As Integer = FirstRow(LtsTbl) + 1
          For I As Integer = 0 To LtpLst.SelectedItems.Count - 1
            Dim LtpRec As String = CType(LtpLst.SelectedItems(I), String)
            Dim LtpDsc As String = LtpChk(LtpRec)
#Region "     Create Linetype Block"
            ' The block name is the prefix plus the linetype, both uppercased: "ZLT-" and "Dashed"
            ' give "ZLT-DASHED".
            Dim LtpBlk As String = PreVal.Text.ToUpper + LtpRec.ToUpper
            If Not BlkTbl.Has(LtpBlk) Then
              Dim LtpLne As ObjectId = AddLine(BlockAdd(ActDbs, LtpBlk).GetObject(OpenMode.ForWrite), 0.0, 0.0, 10.0, 0.0)
              Dim LtpTst As Line = LtpLne.GetObject(OpenMode.ForWrite)
              LtpTst.Linetype = LtpRec
              LtpTst.LinetypeScale = SclVal.Text.ToDouble
            Else
              Dim BlkRec As BlockTableRecord = BlockRecByName(ActDbs, LtpBlk, OpenMode.ForWrite)
              EmptyContents(BlkRec, Nothing)
              Dim LtpLne As ObjectId = AddLine(BlkRec, 0.0, 0.0, 10.0, 0.0)
              Dim LtpTst As Line = LtpLne.GetObject(OpenMode.ForWrite)
              LtpTst.Linetype = LtpRec
              LtpTst.LinetypeScale = SclVal.Text.ToDouble
            End If
#End Region
            ' Cells are chosen by column name, so whichever columns were left out, each value
            ' lands in the right column.
            For J As Integer = 0 To LtsTbl.Columns.Count - 1
              Select Case LtsTbl.Columns.Item(J).Name
                Case "Example"
                  SetBlock(LtsTbl, IniRowIdx, J, LtpBlk, SclVal.Text.ToDouble)
                Case "Name"
                  LtsTbl.Cells.Item(IniRowIdx, J).Value = LtpRec
                  LtsTbl.Cells.Item(IniRowIdx, J).Alignment = CellAlignment.MiddleCenter
                Case "Description"
                  LtsTbl.Cells.Item(IniRowIdx, J).Value = LtpDsc
                  LtsTbl.Cells.Item(IniRowIdx, J).Alignment = CellAlignment.MiddleLeft
              End Select
            Next
            IniRowIdx += 1
          Next
#End Region
          ' The table layout is generated before the commit so the new rows and block cells are
          ' laid out.
          LtsTbl.GenerateLayout()
          Trans.Commit()
        End Using
      End If
      Me.Close()
    Else
      MsgBox("No Linetypes Selected", MsgBoxStyle.Exclamation, Me.Text)
      Exit Sub
    End If
#End Region
  End Sub
  Private Sub BlkAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BlkAll.Click
    SelectAll(LtpLst)
  End Sub
  Private Sub BlkNon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BlkNon.Click
    SelectNone(LtpLst)
  End Sub
  Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
    Me.Close()
  End Sub
  Private Sub MainForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    RegPutValue("ZalvaVio", ObjKey, "FldExa", FldExa.Checked)
    RegPutValue("ZalvaVio", ObjKey, "FldNam", FldNam.Checked)
    RegPutValue("ZalvaVio", ObjKey, "FldDes", FldDes.Checked)

    RegPutValue("ZalvaVio", ObjKey, "PreVal", PreVal.Text)
    RegPutValue("ZalvaVio", ObjKey, "SclVal", SclVal.Text)
    RegPutValue("ZalvaVio", ObjKey, "WidVal", WidVal.Text)
  End Sub
  Private Sub MainForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
    If DarkTheme(ActEdt) Then SetDark(Me, AppSupport.AppUseBlu)

    ' The product name is prefixed to the title only when no debugger is attached.
    If System.Diagnostics.Debugger.IsAttached = False Then _
    Me.Text = My.Application.Info.ProductName + " " + Me.Text

    ' The defaults given here apply when the registry holds no saved value.
    FldExa.Checked = RegGetValue("ZalvaVio", ObjKey, "FldExa", True)
    FldNam.Checked = RegGetValue("ZalvaVio", ObjKey, "FldNam", True)
    FldDes.Checked = RegGetValue("ZalvaVio", ObjKey, "FldDes", True)

    PreVal.Text = RegGetValue("ZalvaVio", ObjKey, "PreVal", "ZLT-")
    SclVal.Text = RegGetValue("ZalvaVio", ObjKey, "SclVal", "0.20")
    WidVal.Text = RegGetValue("ZalvaVio", ObjKey, "WidVal", "5.75")

#Region "Process Existing Linetypes"
    Using Trans As Transaction = ActDbs.TransactionManager.StartTransaction
      Dim LtpDic As Dictionary(Of String, ObjectId) = LtypeDictionary(ActDbs, False)
      Dim LtpNms As List(Of String) = LtypeList(ActDbs, False)
      ' These are removed so only named linetypes can be listed and chosen.
      LtpNms.Remove("ByBlock")
      LtpNms.Remove("ByLayer")
      LtpLst.Items.AddRange(LtpNms.ToArray)

      EchoString(ActEdt, "DS> Determining Linetypes Used in Drawing ...", False)
      ' Only model space is scanned, so linetypes used only in paper space or inside block
      ' definitions are not preselected.
      Dim MspRec As BlockTableRecord = ModelSpace(ActDbs, OpenMode.ForWrite)
      Dim LtpUsd As New Dictionary(Of String, ObjectId)
      For Each BlkObjId As Teigha.DatabaseServices.ObjectId In MspRec
        Dim BlkRef As Entity = BlkObjId.GetObject(OpenMode.ForRead)
        Dim LtpNam As String = BlkRef.Linetype
        ' A ByLayer entity counts as using its layer's linetype, found through the layer record's
        ' linetype id.
        If LtpNam.ToUpper = "BYLAYER" Then
          Dim LayObjId As ObjectId = BlkRef.LayerId
          LayObjId = CType(LayObjId.GetObject(OpenMode.ForRead), LayerTableRecord).LinetypeObjectId
          LtpNam = CType(CType(LayObjId.GetObject(OpenMode.ForRead), LinetypeTableRecord), SymbolTableRecord).Name
        End If
        ' Each linetype name is recorded once, however many entities use it.
        If Not LtpUsd.ContainsKey(LtpNam) Then LtpUsd.Add(LtpNam, LtpDic.Item(LtpNam))
      Next
      For Each LtpEnt As KeyValuePair(Of String, ObjectId) In LtpUsd
        For I As Integer = 0 To LtpLst.Items.Count - 1
          ' Items are matched by exact, case-sensitive key against the names gathered from
          ' entities.
          If LtpUsd.ContainsKey(CType(LtpLst.Items(I), String)) Then LtpLst.SetSelected(I, True)
        Next
      Next
      EchoString(ActEdt, "DS> Determining Linetypes Used in Drawing ... Done.", True)
      Trans.Commit()
    End Using
#End Region
  End Sub
  Private Sub ShoHlp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShoHlp.Click
    ShowHelp(ActEdt, ObjKey)
  End Sub
#End Region
  ''' <summary>
  ''' Hides the form while the user picks a distance, which must be above zero. A valid result is
  ''' written with four decimals, so 5.75 becomes "5.7500". The form is shown again whatever the
  ''' prompt status.
  ''' </summary>
  Private Sub WidPik_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WidPik.Click
    FormHide(ActEdt, Me, False)
    Dim OptDst As New PromptDistanceOptions(vbCrLf & "DS> Width:")
    OptDst.AllowZero = False
    OptDst.AllowNegative = False
    Dim RsltDst As PromptDoubleResult = ActEdt.GetDistance(OptDst)
    Select Case RsltDst.Status
      Case PromptStatus.OK
        WidVal.Text = CType(RsltDst.Value, Double).ToString("0.0000")
    End Select
    FormShow(ActEdt, Me, False)
  End Sub
End Class
