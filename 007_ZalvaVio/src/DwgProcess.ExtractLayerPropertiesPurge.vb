' Holds the event handlers of a batch drawing dialog: saving extraction results, editing a layer
' process grid, reading and mapping drawing summary properties, setting purge options and listing
' drawings. Layer names are read once from every drawing in DwgLst.PrcLst into LayerNamLst and
' offered for picking into the grid. Layer grid rows go to and from ASCII files that start with a
' row count, followed by one "¦"-separated line per row. Clipboard data fills PropSetData and
' PropSetKey, and the property fields then hold "<Column>" placeholders that PrpGetString resolves
' against the row matching the current DwgFil.
Imports Teigha.DatabaseServices
Imports DotNetSupp
Partial Public Class DwgProcess
    Inherits System.Windows.Forms.Form

#Region "ExtractProperties"
    ''' <summary>
    ''' Writes the ExtractResults box in the format given by the chosen file's extension. HTM is
    ''' converted from RTF with Rtf2Htm and written as text, overwriting any existing file. A
    ''' FilterIndex of 2 preselects RTF because filter indexes are one-based.
    ''' </summary>
    Private Sub ExtractSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ExtractSave.Click
        Dim SavDlg As New SaveFileDialog
        SavDlg.Filter = "Hypertext Markup Language (*.htm)|*.htm" & "|" &
                        "Rich Text Format (*.rtf)|*.rtf" & "|" &
                        "Plain Text Format (*.txt)|*.txt"
        SavDlg.FilterIndex = 2
        SavDlg.Title = "Save Document"
        If SavDlg.ShowDialog = Windows.Forms.DialogResult.OK Then      'open dialog
            Dim SavNam As String = SavDlg.FileName
            If GenStrings.IsValid(SavNam) Then
                ' The extension is upper-cased, so "Report.Htm" matches ".HTM". A name with any
                ' other extension writes nothing.
                Select Case IO.Path.GetExtension(SavNam).ToUpper
                    Case ".HTM"
                        Dim DocHtm As String = GenRichTextBox.Rtf2Htm(ExtractResults.Rtf)
                        My.Computer.FileSystem.WriteAllText(SavNam, DocHtm, False)
                    Case ".RTF" : ExtractResults.SaveFile(SavNam, RichTextBoxStreamType.RichText)
                    Case ".TXT" : ExtractResults.SaveFile(SavNam, RichTextBoxStreamType.PlainText)
                End Select
            End If
        End If
    End Sub
#End Region
#Region "LayerProcessing"
    Private Sub LayerDatClr_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LayerDatClr.Click
        LayerPrcGrd.Rows.Clear()
    End Sub

    Private Sub LayerRowAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LayerRowAdd.Click
        ' Adds a row of empty values so the new row can be typed into or filled through
        ' LayerDatSel.
        LayerPrcGrd.Rows.Add({"", "", "", "", "", "", ""})
    End Sub

    Private Sub LayerRowDel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LayerRowDel.Click
        GenDataGrid.RowDelete(LayerPrcGrd)
    End Sub

    ''' <summary>
    ''' Puts a layer name, picked from the layers found in the listed drawings, into the current
    ''' cell. While LayerDwgScn is True the drawing scan is skipped and the cached LayerNamLst is
    ''' reused.
    ''' </summary>
    Private Sub LayerDatSel_Click(sender As Object, e As EventArgs) Handles LayerDatSel.Click
        If LayerPrcGrd.RowCount > 0 Then
            ' Only column indexes 0 and 1 take a picked layer; a current cell in any other column
            ' makes the button do nothing.
            If LayerPrcGrd.CurrentCell.ColumnIndex < 2 Then     'do so only in old/new columns
                Dim LayStr As String

                If Not LayerDwgScn AndAlso DwgLst.PrcLst.RowCount > 0 Then      'only if the dwg list has something
                    Me.Cursor = Cursors.WaitCursor
                    ProgressInit(ActEdt, "Evaluating Drawings", DwgLst.PrcLst.RowCount)
                    For RowIdx As Integer = 0 To DwgLst.PrcLst.Rows.Count - 1   'walk thru all drawings
                        ' DwgFil is a form-level field read by PrpGetString too, so after the scan
                        ' it holds the path of the last listed drawing.
                        DwgFil = DwgLst.PrcLst.Rows(RowIdx).Cells(0).Value
                        ' Database(False, False) creates an empty database without default
                        ' objects, which ReadDwgFile then loads. FileShare.ReadWrite lets drawings
                        ' that are open elsewhere still be read.
                        Using DwgDbs As New Database(False, False)      'and collect every layer
                            Using DwgTrn As Transaction = DwgDbs.TransactionManager.StartTransaction
                                DwgDbs.ReadDwgFile(DwgFil, System.IO.FileShare.ReadWrite, False, Nothing)
                                Using LayTbl As LayerTable = DwgDbs.LayerTableId.GetObject(OpenMode.ForRead)
                                    For Each ObjId In LayTbl
                                        Using LayRcd As LayerTableRecord = DwgTrn.GetObject(ObjId, OpenMode.ForRead)
                                            With LayRcd
                                                ' Layer "0" is left out because every drawing has
                                                ' it, and the Contains check keeps a name found in
                                                ' several drawings only once.
                                                If .Name <> "0" AndAlso Not LayerNamLst.Contains(.Name) Then LayerNamLst.Add(.Name)
                                            End With
                                        End Using
                                    Next
                                End Using
                            End Using
                        End Using
                        ' Advances the progress display once per drawing, matching the count
                        ' passed to ProgressInit.
                        ProgressBump(ActEdt)
                    Next
                    ProgressStop(ActEdt)
                    LayerNamLst.Sort()      'make pretty
                    Me.Cursor = Cursors.Default
                    LayerDwgScn = True      'never do that again!!!
                End If

                ' The names are passed as dictionary keys with empty values. A result that
                ' GenStrings.IsValid rejects leaves the cell unchanged.
                LayStr = SelectItem("Select Layer", GenStrings.ToDictionary(LayerNamLst, ""), False)
                If GenStrings.IsValid(LayStr) Then LayerPrcGrd.Item(LayerPrcGrd.CurrentCell.ColumnIndex, LayerPrcGrd.CurrentCell.RowIndex).Value = LayStr
            End If
        Else
            MsgBox("Add a row and place cursor in desired cell first.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, Me.Text)
        End If
    End Sub

    ''' <summary>
    ''' Replaces the grid with rows read from a file whose first line is the row count. An LRA
    ''' line's seven fields fill columns 0, 1 and 5 to 9, leaving columns 2 to 4 empty. An LPA
    ''' line's field n goes to column n.
    ''' </summary>
    Private Sub LayerFilLod_Click(sender As Object, e As EventArgs) Handles LayerFilLod.Click
        Dim FilDlg As New OpenFileDialog
        FilDlg.Filter = "All Supported Formats|*.lra;*.lpa" & "|" &
                        "Layer Process Ascii (*.lpa)|*.lpa" & "|" &
                        "Layer Rename Ascii (*.lra)|*.lra"
        FilDlg.Title = "Load Data File"
        If FilDlg.ShowDialog = Windows.Forms.DialogResult.OK Then
            Using LayFil As New System.IO.StreamReader(FilDlg.FileName, System.Text.Encoding.Default)
                ' The first line is converted implicitly to Integer. For example, "3" makes
                ' Rows.Add(3) create three rows, and then three more lines are read.
                Dim LinCnt As Integer = LayFil.ReadLine
                LayerPrcGrd.Rows.Clear()
                If LinCnt > 0 Then LayerPrcGrd.Rows.Add(LinCnt)
                For LinIdx As Integer = 0 To LinCnt - 1
                    Dim LinStr As String = LayFil.ReadLine
                    ' Splitting "Old¦New¦x" on "¦" gives the fields Old, New and x, in column
                    ' order.
                    Dim LinLst As New Generic.List(Of String)(LinStr.Split("¦"))
                    If IO.Path.GetExtension(FilDlg.FileName).ToUpper = ".LRA" Then
                        LayerPrcGrd.Item(0, LinIdx).Value = LinLst(0)
                        LayerPrcGrd.Item(1, LinIdx).Value = LinLst(1)
                        LayerPrcGrd.Item(5, LinIdx).Value = LinLst(2)
                        LayerPrcGrd.Item(6, LinIdx).Value = LinLst(3)
                        LayerPrcGrd.Item(7, LinIdx).Value = LinLst(4)
                        LayerPrcGrd.Item(8, LinIdx).Value = LinLst(5)
                        LayerPrcGrd.Item(9, LinIdx).Value = LinLst(6)
                    ElseIf IO.Path.GetExtension(FilDlg.FileName).ToUpper = ".LPA" Then
                        For ColIdx As Int16 = 0 To LinLst.Count - 1
                            LayerPrcGrd.Item(ColIdx, LinIdx).Value = LinLst(ColIdx)
                        Next
                    End If
                Next
                LayFil.Close()
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Writes the row count first so LayerFilLod can create the rows before reading them. Each
    ''' row's cells are then joined with "¦", so cells A, B and an empty one give "A¦B¦".
    ''' </summary>
    Private Sub LayerFilSav_Click(sender As Object, e As EventArgs) Handles LayerFilSav.Click
        Dim FilDlg As New SaveFileDialog
        FilDlg.Filter = "Layer Process Ascii (*.lpa)|*.lpa"
        FilDlg.Title = "Create Data File"
        If FilDlg.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' Uses legacy VB file number 1. Output mode creates the file or overwrites it.
            FileOpen(1, FilDlg.FileName, Microsoft.VisualBasic.OpenMode.Output)
            PrintLine(1, LayerPrcGrd.RowCount.ToString)          'must be first!
            For RowIdx As Int16 = 0 To CShort(LayerPrcGrd.RowCount - 1)
                Dim PrpStr As String = ""
                For ColIdx As Int16 = 0 To CShort(LayerPrcGrd.ColumnCount - 1)
                    ' The "¦" separator goes in before every column but the first.
                    PrpStr &= IIf(ColIdx > 0, "¦", "")
                    PrpStr &= LayerPrcGrd.Item(ColIdx, RowIdx).Value
                Next
                PrintLine(1, PrpStr)
            Next
            FileClose(1)
        End If
    End Sub
#End Region
#Region "Properties"
    ''' <summary>
    ''' Copies the active BricsCAD document's summary info into the eight property fields, and
    ''' replaces the PrpGrd rows with its custom properties as name and value pairs.
    ''' </summary>
    Private Sub PrpAcq_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PrpAcq.Click
        Dim DwgDbs As Database = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database
        Dim DwgPrp As DatabaseSummaryInfoBuilder = New DatabaseSummaryInfoBuilder(DwgDbs.SummaryInfo)

        PrpFL1.Text = DwgPrp.Title
        PrpFL2.Text = DwgPrp.Subject
        PrpFL3.Text = DwgPrp.Author
        PrpFL4.Text = DwgPrp.Keywords
        PrpFL5.Text = DwgPrp.Comments
        PrpFL6.Text = DwgPrp.HyperlinkBase
        PrpFL7.Text = DwgPrp.LastSavedBy
        PrpFL8.Text = DwgPrp.RevisionNumber
        PrpGrd.Rows.Clear()
        For Each Itm In DwgPrp.CustomPropertyTable
            ' CustomPropertyTable yields DictionaryEntry items whose Key is the property name and
            ' whose Value is its text.
            Dim ItmEnt As DictionaryEntry = CType(Itm, DictionaryEntry)
            PrpGrd.Rows.Add(ItmEnt.Key, ItmEnt.Value)
        Next
    End Sub

    ''' <summary>
    ''' Loads clipboard data into PropSetData and treats a TableName of "Clipboard" as a successful
    ''' load. It then binds the data for display and maps each column to a property placeholder.
    ''' </summary>
    Private Sub PrpClp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PrpClp.Click
        DotNetSupp.GenDataTable.LoadClip(PropSetData)
        If PropSetData.TableName = "Clipboard" Then
            PrpDat.SuspendLayout()
            PrpDat.Columns.Clear()
            PrpDat.DataSource = PropSetData
            For Each column As DataGridViewColumn In PrpDat.Columns
                column.AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            Next
            PrpDat.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.DisplayedCells
            PrpDat.ResumeLayout()

            PropSetKey = ""
            PrpGrd.Rows.Clear()
            For Each PropSetDatCol As DataColumn In PropSetData.Columns
                Dim ColNamUpr As String = PropSetDatCol.ColumnName.ToUpper
                ' A column whose name contains DWG or DRAWING becomes the lookup key. If several
                ' columns match, the last one wins, and the key column itself is never mapped to a
                ' property.
                If ColNamUpr.Contains("DWG") Or ColNamUpr.Contains("DRAWING") Then
                    PropSetKey = PropSetDatCol.ColumnName
                Else
                    ' Removing spaces lets "Last Saved By" match LASTSAVEDBY. A matched column
                    ' checks its box and sets its field to "<Name>", and Continue For skips the
                    ' rest of the loop. Unmatched columns are added to PrpGrd as custom properties
                    ' with a "<Name>" value.
                    Dim ColNamFmt As String = ColNamUpr.Replace(" ", "")
                    Select Case ColNamFmt
                        Case "TITLE" : PrpTit.Checked = True : PrpFL1.Text = "<Title>" : Continue For
                        Case "SUBJECT" : PrpSub.Checked = True : PrpFL2.Text = "<Subject>" : Continue For
                        Case "AUTHOR" : PrpAut.Checked = True : PrpFL3.Text = "<Author>" : Continue For
                        Case "KEYWORDS" : PrpKey.Checked = True : PrpFL4.Text = "<Keywords>" : Continue For
                        Case "COMMENTS" : PrpCom.Checked = True : PrpFL5.Text = "<Comments>" : Continue For
                        Case "HYPERLINKBASE" : PrpHlb.Checked = True : PrpFL6.Text = "<HyperlinkBase>" : Continue For
                        Case "LASTSAVEDBY" : PrpLsb.Checked = True : PrpFL7.Text = "<LastSavedBy>" : Continue For
                        Case "REVISIONNUMBER" : PrpRev.Checked = True : PrpFL8.Text = "<RevisionNumber>" : Continue For
                        Case Else : PrpGrd.Rows.Add(PropSetDatCol.ColumnName, "<" & PropSetDatCol.ColumnName & ">")
                    End Select
                End If
            Next
            If PropSetKey = "" Then MsgBox("No Drawing Lookup Key Found", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, Me.Text)
        End If
    End Sub

    ''' <summary>
    ''' One handler serves all eight boxes and refreshes every field, so each field stays enabled
    ''' only while its box is checked.
    ''' </summary>
    Private Sub PrpFieldCheck(ByVal sender As Object, ByVal e As EventArgs) _
        Handles PrpTit.CheckedChanged, PrpSub.CheckedChanged, PrpAut.CheckedChanged, PrpKey.CheckedChanged, PrpCom.CheckedChanged,
            PrpHlb.CheckedChanged, PrpLsb.CheckedChanged, PrpRev.CheckedChanged
        PrpFL1.Enabled = PrpTit.Checked
        PrpFL2.Enabled = PrpSub.Checked
        PrpFL3.Enabled = PrpAut.Checked
        PrpFL4.Enabled = PrpKey.Checked
        PrpFL5.Enabled = PrpCom.Checked
        PrpFL6.Enabled = PrpHlb.Checked
        PrpFL7.Enabled = PrpLsb.Checked
        PrpFL8.Enabled = PrpRev.Checked
    End Sub

    ''' <summary>
    ''' Returns the input unchanged unless it is a "&lt;Column&gt;" placeholder and a key column
    ''' exists. For a placeholder, it looks up the first PropSetData row whose key, upper-cased with
    ''' ".DWG" removed, equals DwgFil's upper-cased name without its extension. For example, DwgFil
    ''' "C:\p\A-101.dwg" gives "A-101" and key "a-101.dwg" matches, so "&lt;Title&gt;" returns that
    ''' row's Title cell. If no row matches, the placeholder itself is returned.
    ''' </summary>
    Private Function PrpGetString(ChkStr As String) As String
        PrpGetString = ChkStr
        If ChkStr.StartsWith("<") And ChkStr.EndsWith(">") AndAlso GenStrings.IsValid(PropSetKey) Then
            Dim LkpStr As String = ChkStr.Substring(1, ChkStr.Length - 2)
            Dim FilNam As String = IO.Path.GetFileNameWithoutExtension(DwgFil).ToUpper
            For LkpIdx As Integer = 0 To PropSetData.Rows.Count - 1
                Dim LkpRow As DataRow = PropSetData.Rows(LkpIdx)
                If LkpRow(PropSetKey).ToString.ToUpper.Replace(".DWG", "") = FilNam Then
                    PrpGetString = LkpRow(LkpStr).ToString
                    Exit For
                End If
            Next
        End If
    End Function
#End Region
#Region "PurgeDics"
    Private Sub PurDic_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PurDic.Click
        ' Asks for confirmation only when the box becomes checked. Answering No unchecks it again,
        ' while unchecking never asks.
        If PurDic.Checked AndAlso
        MsgBox("Are you absolutely sure you want to purge dictionaries?" & vbCrLf & vbCrLf &
               "This option should be used with extreme caution and" & vbCrLf &
               "only when backup copies of drawings exist", MsgBoxStyle.YesNo + MsgBoxStyle.OkOnly, Me.Text) = MsgBoxResult.No Then PurDic.Checked = False
    End Sub

    ''' <summary>
    ''' The include and exclude controls are enabled only while PurSpc is selected, and disabled
    ''' when PurAll is chosen.
    ''' </summary>
    Private Sub DicIncExc_Changed(ByVal sender As Object, ByVal e As EventArgs) Handles PurSpc.CheckedChanged, PurAll.CheckedChanged
        PurInc.Enabled = PurSpc.Checked
        PurExc.Enabled = PurSpc.Checked
    End Sub
#End Region
#Region "Ribbon tasks"
    ''' <summary>
    ''' Adds one row per selected drawing, holding its name without extension and its full path. A
    ''' file that is already listed is added again.
    ''' </summary>
    Private Sub RedAdd_Click(sender As Object, e As EventArgs) Handles RedAdd.Click
        Dim FilDlg As New OpenFileDialog
        FilDlg.Filter = "CAD Drawing Files (*.dwg)|*.dwg"
        FilDlg.Title = "Select Drawings to Process"
        FilDlg.Multiselect = True
        If FilDlg.ShowDialog = Windows.Forms.DialogResult.OK Then
            For Each FilNam In FilDlg.FileNames
                RedGrd.Rows.Add(IO.Path.GetFileNameWithoutExtension(FilNam), FilNam)
            Next
        End If
    End Sub

    Private Sub RedNew_Click(sender As Object, e As EventArgs) Handles RedNew.Click
        RedGrd.Rows.Clear()
    End Sub

    Private Sub RenClr_Click(sender As Object, e As EventArgs) Handles RenClr.Click
        RenGrd.Rows.Clear()
    End Sub
#End Region
End Class
