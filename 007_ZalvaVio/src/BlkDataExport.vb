' Exports chosen properties and attribute values of a set of block references to a table file. On
' load the form copies the object ids from AppSupport.AppOidLst and fills the available list with
' the attribute tags of every distinct block definition. The user moves fields between the
' available and output lists. Accept then builds a DataTable whose columns follow the output list
' order, fills one row per reference inside a read transaction, and passes it to a writer chosen
' by file extension. The header and quote checkbox states are read from the registry on load and
' written back on closing.
Imports Teigha.DatabaseServices
Imports DotNetSupp
Imports System.IO

Public Class BlkDataExport
  Private IsInit As Boolean = False
  ''' <summary>
  ''' Filled once in MainForm_Load and read again in Accept_Click, so both see the same references
  ''' in the same order.
  ''' </summary>
  Private OidLst As List(Of ObjectId) = New List(Of ObjectId)
  ''' <summary>
  ''' Serves both as the registry subkey for this form's settings and as the help topic key.
  ''' </summary>
  Private ObjKey As String = "BlkDatExp"

  Private Sub Accept_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Accept.Click
    If GenStrings.IsValid(FilNam.Text) Then
      Dim Dt As DataTable = New DataTable
      Dt.TableName = Path.GetFileNameWithoutExtension(FilNam.Text)
      For Each Fld As String In OutLst.Items
        ' Names starting with a dot are built-in reference properties, and every other name is an
        ' attribute tag. Handle, name, layer and linetype are text, color is an integer, and the
        ' rest (position, rotation, scale) are doubles.
        If Fld.StartsWith(".") Then
          Select Case Fld
            Case ".BLOCKNAME", ".HANDLE", ".LAYER", ".LINETYPE"
              Dt.Columns.Add(Fld, GetType(String))
            Case ".COLOR"
              Dt.Columns.Add(Fld, GetType(Integer))
            Case Else
              Dt.Columns.Add(Fld, GetType(Double))
          End Select
        Else
          Dt.Columns.Add(Fld, GetType(String))
        End If
      Next
      Using TR As Transaction = SupExtDatabase.ActDbs().TransactionManager.StartTransaction
        For Each Oid As ObjectId In OidLst
          ' Adds an empty row, which the loop below fills column by column in output list order.
          Dim DR As DataRow = Dt.Rows.Add
          Dim BR As BlockReference = Oid.GetObject(OpenMode.ForRead)
          Dim BD As Dictionary(Of String, String) = SupExtBlockRef.GetAttributes(BR)
          For Each Fld As String In OutLst.Items
            Select Case Fld
              Case ".BLOCKNAME"
                DR(Fld) = BR.Name
              Case ".COLOR"
                DR(Fld) = BR.ColorIndex
              Case ".HANDLE"
                ' The handle is written as uppercase hex after an apostrophe, so handle 255
                ' becomes "'FF".
                DR(Fld) = "'" & BR.Handle.Value.ToString("X")
              Case ".INSPTX"
                DR(Fld) = BR.Position.X
              Case ".INSPTY"
                DR(Fld) = BR.Position.Y
              Case ".INSPTZ"
                DR(Fld) = BR.Position.Z
              Case ".LAYER"
                DR(Fld) = BR.Layer
              Case ".LINETYPE"
                DR(Fld) = BR.Linetype
              Case ".ROTATION"
                DR(Fld) = BR.Rotation
              Case ".XSCALE"
                DR(Fld) = BR.ScaleFactors.X
              Case ".YSCALE"
                DR(Fld) = BR.ScaleFactors.Y
              Case ".ZSCALE"
                DR(Fld) = BR.ScaleFactors.Z
              Case Else
                Dim BV As String = ""
                ' A reference whose block lacks this tag gets an empty string, so references of
                ' different blocks can share one table.
                If BD.ContainsKey(Fld) Then
                  BV = BD(Fld)
                End If
                DR(Fld) = BV
            End Select
          Next
        Next
        TR.Commit()
      End Using
      ' These flags are set on GenDataTable before the save call that follows.
      GenDataTable.CsvHdr = OutHed.Checked
      GenDataTable.CsvQuo = UseQuo.Checked
      ' The extension is uppercased before matching, so ".csv" and ".CSV" both match. Any other
      ' extension writes no file and keeps the form open.
      Select Case Path.GetExtension(FilNam.Text.ToUpper)
        Case ".CSV"
          GenDataTable.SaveCSV(Dt, FilNam.Text)
        Case ".DBF"
          GenDataTable.SaveDBF(Dt, FilNam.Text)
        Case ".XML"
          GenDataTable.SaveXML(Dt, FilNam.Text)
        Case ".XLSX"
          GenDataTable.SaveXLSx(Dt, FilNam.Text)
        Case Else
          MsgBox("Unsupported Output File Format", MsgBoxStyle.Exclamation, Me.Text)
          Exit Sub
      End Select
      ' Reached only after one of the four extensions matched.
      Me.Close()
    Else
      MsgBox("No Output File Designated", MsgBoxStyle.Exclamation, Me.Text)
    End If
  End Sub
  ''' <summary>
  ''' Selected items are gathered into a separate list first, because removing them from OptLst
  ''' while enumerating SelectedItems would change the collection being walked.
  ''' </summary>
  Private Sub AddLst_Click(sender As Object, e As EventArgs) Handles AddLst.Click
    Dim Lst As List(Of String) = New List(Of String)
    For Each Fld As String In OptLst.SelectedItems
      OutLst.Items.Add(Fld)
      Lst.Add(Fld)
    Next
    For Each Fld As String In Lst
      OptLst.Items.Remove(Fld)
    Next
  End Sub
  Private Sub FilSel_Click(sender As Object, e As EventArgs) Handles FilSel.Click
    Using Dlg As SaveFileDialog = New SaveFileDialog
      Dlg.Filter = "All Supported Formats|*.csv;*.dbf;*.xlsx;*.xml|Comma Separated Ascii (*.csv)|*.csv|DBase III Database Format (*.dbf)|*.dbf|" &
                   "Extensible Markup Language (*.xml)|*.xml|Microsoft Excel Spreadsheet (*.xlsx)|*.xlsx"
      Dlg.Title = "Specify Output File"
      If Dlg.ShowDialog = Windows.Forms.DialogResult.OK Then
        FilNam.Text = Dlg.FileName
      End If
    End Using
  End Sub
  ''' <summary>
  ''' Runs on every close, including Cancel and Escape, so checkbox changes persist even when
  ''' nothing is exported.
  ''' </summary>
  Private Sub MainForm_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
    GenRegistry.RegPutValue("ZalvaVio", ObjKey, "OutHed", OutHed.Checked)
    GenRegistry.RegPutValue("ZalvaVio", ObjKey, "UseQuo", UseQuo.Checked)
  End Sub
  Private Sub MainForm_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
    If e.KeyCode = Keys.Escape Then
      Me.Close()
    End If
  End Sub
  Private Sub MainForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
    ' -------- Theme Form ------------
    If SupExtEditor.DarkTheme(SupExtEditor.ActEdt()) Then
      GenForms.SetDark(Me, AppSupport.AppUseBlu)
    End If
    ' --------------------------------
    OutHed.Checked = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "OutHed", True)
    UseQuo.Checked = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "UseQuo", False)
    ' With no references the form closes, yet execution still continues to the lines after this
    ' block.
    If AppSupport.AppOidLst.Count > 0 Then
      Dim NamLst As List(Of String) = New List(Of String)
      Dim AttLst As List(Of String) = New List(Of String)
      Using TR As Transaction = SupExtDatabase.ActDbs().TransactionManager.StartTransaction
        OidLst.AddRange(AppSupport.AppOidLst)
        For Each Oid In OidLst
          Dim BR As BlockReference = Oid.GetObject(OpenMode.ForRead)
          ' Tags are read from the block definition, and only once per block name, so many
          ' references to one block cost a single lookup. Each tag is uppercased before it is
          ' added.
          If Not NamLst.Contains(BR.Name) Then
            For Each Fld As String In SupExtBlockRec.TagList(BR.BlockTableRecord.GetObject(OpenMode.ForRead))
              GenStrings.CheckAdd(AttLst, Fld.ToUpper)
            Next
            NamLst.Add(BR.Name)
          End If
        Next
        TR.Commit()
      End Using
      For Each Fld As String In AttLst
        OptLst.Items.Add(Fld)
      Next
    Else
      Me.Close()
    End If
    ' The default output path is the drawing's full path with a .csv extension, so plan.dwg
    ' becomes plan.csv.
    FilNam.Text = Path.ChangeExtension(SupExtEditor.DwgFull(SupExtEditor.ActEdt()), ".csv")
    ' Lets the form see Escape in MainForm_KeyDown before any focused control does.
    Me.KeyPreview = True
  End Sub
  Private Sub MainForm_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
    SupExtEditor.FormShow(SupExtEditor.ActEdt(), Me, False)
    Me.Opacity = 100
  End Sub
  Private Sub Cancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Cancel.Click
    Me.Close()
  End Sub
  ''' <summary>
  ''' Mirror of AddLst_Click: the selected output fields return to the available list.
  ''' </summary>
  Private Sub RemLst_Click(sender As Object, e As EventArgs) Handles RemLst.Click
    Dim Lst As List(Of String) = New List(Of String)
    For Each Fld As String In OutLst.SelectedItems
      OptLst.Items.Add(Fld)
      Lst.Add(Fld)
    Next
    For Each Fld As String In Lst
      OutLst.Items.Remove(Fld)
    Next

  End Sub
  ''' <summary>
  ''' Select all and select none act only on the available list.
  ''' </summary>
  Private Sub SelAll_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SelAll.Click
    GenForms.SelectAll(OptLst)
  End Sub
  Private Sub SelNon_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SelNon.Click
    GenForms.SelectNone(OptLst)
  End Sub
  Private Sub ShoHlp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ShoHlp.Click
    SupExtEditor.ShowHelp(SupExtEditor.ActEdt(), ObjKey)
  End Sub

End Class
