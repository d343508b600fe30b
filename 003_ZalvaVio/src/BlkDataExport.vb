' Lets the user export chosen data from selected block references to a CSV, DBF or XML file. On
' load the form hides itself and asks the user to select block inserts that carry attributes. It
' then gathers the upper-cased attribute tags of each distinct block definition into OptLst and
' shows itself again. The user moves items between OptLst and OutLst. On Accept, each OutLst item
' becomes one column and each selected reference becomes one row, and the file extension picks the
' writer. OidLst carries the selection from Load to Accept, and ObjKey names the registry settings
' and the help topic.
Imports BrxDbMgd = Bricscad.DatabaseServices
Imports BrxEdMgd = Bricscad.EditorInput
Imports BrxGepMgd = Bricscad.GraphicsInterface
Imports TD = Teigha.DatabaseServices
Imports TG = Teigha.Geometry
Imports TR = Teigha.Runtime

Public Class BlkDataExport
#Region "Variables"
  Private IsInit As Boolean = False
  ''' <summary>
  ''' Filled once in Load from the selection set and read again in Accept, where every id is opened
  ''' as a BlockReference.
  ''' </summary>
  Private OidLst As New List(Of TD.ObjectId)
  Private ObjKey As String = "BlkDatExp"
#End Region
#Region "Form Events"
  Private Sub Accept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Accept.Click
    ' Nothing is built or written unless IsValid accepts the file name.
    If SupGenStrings.IsValid(FilNam.Text) Then
      'Initialize Data Table
      Dim DatTbl As New DataTable
      ' The table takes the bare file name, so "C:\x\plan.csv" gives a table named "plan".
      DatTbl.TableName = System.IO.Path.GetFileNameWithoutExtension(FilNam.Text)
      'Create Column For Every Output Item
      Dim ColNam As String
      For Each ColNam In OutLst.Items
        ' Dot-prefixed names are block properties and get typed columns; anything else is an
        ' attribute tag stored as text.
        If ColNam.StartsWith(".") Then
          Select Case ColNam
            Case ".BLOCKNAME", ".HANDLE", ".LAYER", ".LINETYPE"
              DatTbl.Columns.Add(ColNam, GetType(String))
            Case ".COLOR"
              DatTbl.Columns.Add(ColNam, GetType(Integer))
            Case Else
              ' The remaining dotted names, such as .INSPTX, .ROTATION or .XSCALE, are read as
              ' Double values in the row loop below.
              DatTbl.Columns.Add(ColNam, GetType(Double))
          End Select
        Else
          DatTbl.Columns.Add(ColNam, GetType(String))
        End If
      Next
      'Create Row For Every Object Id
      Dim OidDow As DataRow
      Dim BlkRef As TD.BlockReference
      Dim Oid As TD.ObjectId
      Dim Atts As Dictionary(Of String, String)
      Dim AttVal As String
      Dim ParNam As String
      Dim Trans As TD.Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
      Try
        For Each Oid In OidLst
          ' Rows.Add() with no arguments appends an empty row and returns it, and the inner loop
          ' then fills it column by column.
          OidDow = DatTbl.Rows.Add()
          ' The cast to BlockReference depends on the INSERT-only selection filter set up in Load,
          ' and opening the object needs the transaction started above.
          BlkRef = Oid.GetObject(TD.OpenMode.ForRead)
          Atts = SupGenBlockRef.GetAttributes(BlkRef)
          For Each ParNam In OutLst.Items
            Select Case ParNam
              Case ".BLOCKNAME"
                OidDow(ParNam) = BlkRef.Name
              Case ".COLOR"
                OidDow(ParNam) = BlkRef.ColorIndex
              Case ".HANDLE"
                ' A handle of 255 is written as "'FF"; the leading apostrophe keeps the value a
                ' string, which spreadsheet programs read as a text marker.
                OidDow(ParNam) = "'" & BlkRef.Handle.Value.ToString("X")
              Case ".INSPTX"
                OidDow(ParNam) = BlkRef.Position.X
              Case ".INSPTY"
                OidDow(ParNam) = BlkRef.Position.Y
              Case ".INSPTZ"
                OidDow(ParNam) = BlkRef.Position.Z
              Case ".LAYER"
                OidDow(ParNam) = BlkRef.Layer
              Case ".LINETYPE"
                OidDow(ParNam) = BlkRef.Linetype
              Case ".ROTATION"
                OidDow(ParNam) = BlkRef.Rotation
              Case ".XSCALE"
                OidDow(ParNam) = BlkRef.ScaleFactors.X
              Case ".YSCALE"
                OidDow(ParNam) = BlkRef.ScaleFactors.Y
              Case ".ZSCALE"
                OidDow(ParNam) = BlkRef.ScaleFactors.Z
              Case Else
                AttVal = ""
                ' A reference whose block lacks the tag gets an empty string, so the column still
                ' has a value in every row.
                If Atts.ContainsKey(ParNam) Then
                  AttVal = Atts(ParNam)
                End If
                OidDow(ParNam) = AttVal
            End Select
          Next
        Next
        ' Only reads happen here, and Finally disposes the transaction even if opening an object
        ' throws.
        Trans.Commit()
      Finally
        If Trans IsNot Nothing Then Trans.Dispose()
      End Try
      'Set Data Table Export Parameters
      SupExtDataTable.CsvHdr = OutHed.Checked
      SupExtDataTable.CsvQuo = UseQuo.Checked
      'Output Data Table
      Select Case System.IO.Path.GetExtension(FilNam.Text.ToUpper)
        Case ".CSV"
          SupExtDataTable.SaveCSV(DatTbl, FilNam.Text)
        Case ".DBF"
          SupExtDataTable.SaveDBF(DatTbl, FilNam.Text)
        Case ".XML"
          SupExtDataTable.SaveXml(DatTbl, FilNam.Text)
        Case Else
          MsgBox("Unsupported Output File Format", MsgBoxStyle.Exclamation, Me.Text)
          Exit Sub
      End Select
      'Close Form
      Me.Close()
    Else
      MsgBox("No Output File Designated", MsgBoxStyle.Exclamation, Me.Text)
    End If
  End Sub
  Private Sub AddLst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddLst.Click
    Dim Itms As New List(Of String)
    Dim Itm As String
    ' Selected items are gathered first and removed in a second loop, because removing them while
    ' enumerating SelectedItems would change the collection mid-loop.
    For Each Itm In OptLst.SelectedItems
      OutLst.Items.Add(Itm)
      Itms.Add(Itm)
    Next
    For Each Itm In Itms
      OptLst.Items.Remove(Itm)
    Next
  End Sub
  Private Sub FilSel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FilSel.Click
    Using SelDlg As New SaveFileDialog
      'Set Filter
      SelDlg.Filter = "All Supported Formats|*.csv;*.dbf;*.xml" &
                      "|Comma Separated Ascii (*.csv)|*.csv" &
                      "|DBase III Database Format (*.dbf)|*.dbf" &
                      "|Extensible Markup Language (*.xml)|*.xml"
      SelDlg.Title = "Specify Output File"
      'Show Dialog And Return New Values To Form
      If SelDlg.ShowDialog = Windows.Forms.DialogResult.OK Then
        FilNam.Text = SelDlg.FileName
      End If
    End Using
  End Sub
  Private Sub MainForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
    'Write Registry Values
    With Me
      ' The checkbox states are saved on every close, including Cancel and Escape, and are read
      ' back in Load.
      SupGenRegistry.RegPutValue("ZalvaVio", ObjKey, "OutHed", .OutHed.Checked)
      SupGenRegistry.RegPutValue("ZalvaVio", ObjKey, "UseQuo", .UseQuo.Checked)
    End With
  End Sub
  Private Sub MainForm_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
    ' This handler sees Escape only because Load sets KeyPreview.
    If e.KeyCode = Keys.Escape Then
      Me.Close()
    End If
  End Sub
  Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles Me.Load
    'Set Form Colors To Dark
    If SupGenEditor.DarkTheme(SupGenEditor.ActEdt) Then SupGenForms.SetDark(Me, False)
    'Set Parameters From Registry Settings
    With Me
      ' The defaults apply when no registry value exists: headers on, quoting off.
      .OutHed.Checked = SupGenRegistry.RegGetValue("ZalvaVio", ObjKey, "OutHed", True)
      .UseQuo.Checked = SupGenRegistry.RegGetValue("ZalvaVio", ObjKey, "UseQuo", False)
    End With
    'Hide Current Form And Display Prompt
    Me.Opacity = 0.0
    ' The form is hidden and made transparent so the user can pick objects in the drawing.
    ' MainForm_Shown brings it back.
    SupGenEditor.FormHide(SupGenEditor.ActEdt, Me, False)
    SupGenEditor.ShowPrompt(SupGenEditor.ActEdt)
    'Solicit Filtered Selection From User
    Dim TypValLst As New List(Of TD.TypedValue)
    ' The filter keeps INSERT entities whose has-subentities flag is 1, meaning inserts followed
    ' by attributes.
    TypValLst.Add(New TD.TypedValue(CInt(TD.DxfCode.Start), "INSERT"))
    TypValLst.Add(New TD.TypedValue(CInt(TD.DxfCode.HasSubentities), 1))
    Dim SelFil As New BrxEdMgd.SelectionFilter(TypValLst.ToArray)
    Dim SelPmp As BrxEdMgd.PromptSelectionResult = SupGenEditor.ActEdt.GetSelection(SelFil)
    'Show Form If Valid Selection Set Acquired
    If SelPmp.Status = BrxEdMgd.PromptStatus.OK Then
      'Acquire Block Names
      Dim BlkNamLst As New List(Of String)
      Dim OptNamLst As New List(Of String)
      Dim Trans As TD.Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
      Try
        OidLst.AddRange(SelPmp.Value.GetObjectIds())
        Dim Oid As TD.ObjectId
        For Each Oid In OidLst
          Dim BlkRef As TD.BlockReference = Oid.GetObject(TD.OpenMode.ForRead)
          ' Block names already seen are skipped, so each definition's tags are read only once,
          ' however many references share it.
          If Not BlkNamLst.Contains(BlkRef.Name) Then
            Dim BlkRecId As TD.ObjectId = BlkRef.BlockTableRecord
            Dim BlkRec As TD.BlockTableRecord = BlkRecId.GetObject(TD.OpenMode.ForRead)
            Dim NamLst As List(Of String) = SupGenBlockRec.TagList(BlkRec)
            Dim TagItm As String
            For Each TagItm In NamLst
              ' Tags are upper-cased before CheckAdd adds them to OptNamLst.
              SupGenStrings.CheckAdd(OptNamLst, TagItm.ToUpper)
            Next
            BlkNamLst.Add(BlkRef.Name)
          End If
        Next
        Trans.Commit()
      Finally
        If Trans IsNot Nothing Then Trans.Dispose()
      End Try
      'Populate OptLst With Existing Attribute Names
      Dim OptNam As String
      For Each OptNam In OptNamLst
        OptLst.Items.Add(OptNam)
      Next
    Else
      ' When the selection is cancelled or fails, the form closes. The file name and KeyPreview
      ' lines below still run.
      Me.Close()
    End If
    'Set File Name
    FilNam.Text = System.IO.Path.ChangeExtension(SupGenEditor.DwgFull(SupGenEditor.ActEdt), ".csv")
    'Enable Keyboard Shortcuts
    Me.KeyPreview = True
  End Sub
  Private Sub MainForm_Shown(sender As Object, e As EventArgs) Handles Me.Shown
    ' This reverses the hiding done in Load once the form is first displayed.
    SupGenEditor.FormShow(SupGenEditor.ActEdt, Me, False)
    Me.Opacity = 100
  End Sub
#End Region
#Region "Button Events"
  Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
    Me.Close()
  End Sub
  Private Sub RemLst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemLst.Click
    'Transfer Items From Output To Option Field
    Dim Itms As New List(Of String)
    Dim Itm As String
    ' This is the reverse of AddLst_Click and uses the same two-pass removal for the same reason.
    For Each Itm In OutLst.SelectedItems
      OptLst.Items.Add(Itm)
      Itms.Add(Itm)
    Next
    For Each Itm In Itms
      OutLst.Items.Remove(Itm)
    Next
  End Sub
  Private Sub SelAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelAll.Click
    SupGenForms.SelectAll(OptLst)
  End Sub
  Private Sub SelNon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelNon.Click
    SupGenForms.SelectNone(OptLst)
  End Sub
  Private Sub ShoHlp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShoHlp.Click
    ' ObjKey doubles as the help topic key here.
    SupGenEditor.ShowHelp(SupGenEditor.ActEdt, ObjKey)
  End Sub
#End Region
End Class
