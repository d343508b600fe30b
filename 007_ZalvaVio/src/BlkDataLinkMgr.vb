' Manages a grid of data links where each row holds a link name, a block name, an attribute tag, a
' table name and an OleDb connection string for an Access .mdb or Excel .xls file. On load the
' rows are rebuilt from the records stored under DSTP_DATABLOCK. Accept purges those records and
' writes every grid row back, so the grid alone decides what is saved. RowAdd and SelCon fill
' cells from a chosen file, the block list, the selected block's tags or the tables behind the
' row's connection string. ExpLnk writes one table row per matching block insert into a new data
' file and points the row at that file, while the toolbar handlers pass the grid to shared
' helpers.
Imports System.Data.OleDb
Imports System.IO
Imports DotNetSupp

Public Class BlkDataLinkMgr

    ''' <summary>
    ''' Tracks whether the one-time warning has been shown. Load seeds it from the registry before
    ''' Activated checks it.
    ''' </summary>
    Private WasWrn As Boolean = False
    ''' <summary>
    ''' Key passed to ShowHelp to choose the help topic for this form.
    ''' </summary>
    Private ObjKey As String = "BlkDatLnk"
    ''' <summary>
    ''' Dictionary name under which each grid row is stored as one record keyed by the row's name
    ''' cell.
    ''' </summary>
    Private Const DicNam As String = "DSTP_DATABLOCK"

    ''' <summary>
    ''' Saving is a full replace. Purging first means a row deleted from the grid does not survive
    ''' as a stale record.
    ''' </summary>
    Private Sub Accept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Accept.Click
        '=======================> DICTIONARY <==================================
        XRecordPurgeX(DicNam)
        ' Slot 0 holds the "1.0" format marker that MainForm_Load checks, and slots 1 to 4 hold
        ' grid columns 1 to 4. Every slot uses type code 1001.
        Dim TypCod(4) As Short
        Dim ValStr(4) As String
        With PrcGrd
            ' Stops one short of RowCount, which leaves out the grid's last row. In a DataGridView
            ' that allows adding rows, that row is the empty new-row line.
            For x = 0 To .RowCount - 2
                Dim TmpNam As String = CStr(.Item(0, x).Value)
                TypCod(0) = 1001 : ValStr(0) = "1.0"
                TypCod(1) = 1001 : ValStr(1) = CStr(.Item(1, x).Value)
                TypCod(2) = 1001 : ValStr(2) = CStr(.Item(2, x).Value)
                TypCod(3) = 1001 : ValStr(3) = CStr(.Item(3, x).Value)
                TypCod(4) = 1001 : ValStr(4) = CStr(.Item(4, x).Value)
                XRecordSetX(DicNam, TmpNam, TypCod, ValStr)
            Next
        End With
        '=======================================================================
        Me.Close()
    End Sub

    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
        Me.Close()
    End Sub

    Private Sub ExpLnk_Click(sender As Object, e As EventArgs) Handles ExpLnk.Click
        ' Reads from the current row only: column 0 is the name, 1 the block, 2 the tag and 3 the
        ' table. The connection string in column 4 is not needed because a new one is built from
        ' the save path.
        Dim tmpName As String = CStr(PrcGrd.Item(0, PrcGrd.CurrentCell.RowIndex).Value)
        Dim tmpBlock As String = CStr(PrcGrd.Item(1, PrcGrd.CurrentCell.RowIndex).Value)
        Dim tmpTag As String = CStr(PrcGrd.Item(2, PrcGrd.CurrentCell.RowIndex).Value)
        Dim tmpTable As String = CStr(PrcGrd.Item(3, PrcGrd.CurrentCell.RowIndex).Value)
        If IsValid(tmpName) And IsValid(tmpBlock) And IsValid(tmpTag) And IsValid(tmpTable) Then
            Dim NewDlg As New SaveFileDialog
            With NewDlg
                .Filter = "All Supported Formats|*.mdb;*.xls|Microsoft Access Database (*.mdb)|*.mdb|Microsoft Excel Spreadsheets (*.xls)|*.xls"
                .Title = "Create Data File"
                If .ShowDialog = DialogResult.OK Then
                    Dim DataPrf As String = "", DataSuf As String = ""
                    ' The extension picks the Jet provider settings, and .xls adds the Excel 8.0
                    ' extended property. Any other extension stops the export before anything is
                    ' deleted or written.
                    Select Case Path.GetExtension(.FileName).ToUpper
                        Case ".MDB"
                            DataPrf = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source='" : DataSuf = "';"
                        Case ".XLS"
                            DataPrf = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source='" : DataSuf = "'; Extended Properties=Excel 8.0;"
                        Case Else
                            MsgBox("Unsupported File Type!", MsgBoxStyle.Exclamation, Me.Text) : Exit Sub
                    End Select
                    Dim connstr As String = DataPrf & .FileName & DataSuf
                    ' Removes any existing file at the chosen path before connecting, so the
                    ' export never mixes with earlier contents.
                    File.Delete(.FileName)
                    Dim CmdStr As String = ""
                    '========================================================
                    Dim TagNames As List(Of String) = BlockAttrTagsX(tmpBlock)
                    ' Brackets each tag for use as a column name, so tags A, B and C become
                    ' "[A],[B],[C]" for the insert column list.
                    Dim TagLstr As String = "[" & Join(TagNames.ToArray, "],[") & "]"
                    '========================================================
                    Using connection As OleDbConnection = New OleDbConnection(connstr)
                        Dim cmd As New OleDbCommand
                        cmd.Connection = connection
                        connection.Open()
                        CmdStr = ""
                        ' Builds one char(128) column per block tag, for example CREATE TABLE [T]
                        ' ([A] char(128), [B] char(128), [C] char(128)). IsValid on the list built
                        ' so far decides whether a comma comes before the next column.
                        CmdStr += "CREATE TABLE [" & tmpTable & "] ("
                        Dim TulStr As String = ""
                        For Each TmpChk In TagNames
                            TulStr += IIf(IsValid(TulStr), ", ", "")
                            TulStr += "[" & TmpChk & "] char(128)"
                        Next
                        CmdStr += TulStr & ")"
                        cmd.CommandText = CmdStr
                        cmd.ExecuteNonQuery()
                        Dim tmpTypCods(1) As Short
                        Dim tmpValStrs(1) As String
                        ' Filter pairs code 0 with "INSERT" and code 2 with the chosen block name.
                        ' Each returned id is then read through InsertGetX.
                        tmpTypCods(0) = 0 : tmpValStrs(0) = "INSERT"
                        tmpTypCods(1) = 2 : tmpValStrs(1) = tmpBlock
                        Dim IdsToIterate As List(Of Long) = GetSelectSetX(tmpTypCods, tmpValStrs, "", Nothing)
                        If IdsToIterate.Count > 0 Then
                            Dim InsRcd As New DsInsertX
                            Dim InsDic As New Dictionary(Of String, String)
                            For Each insID In IdsToIterate
                                If InsertGetX(insID, InsRcd, InsDic) Then
                                    ' Only inserts that carry the row's tag produce a table row.
                                    ' Lookups use upper-cased tag names, so the dictionary keys
                                    ' must be upper case to match.
                                    If InsDic.ContainsKey(tmpTag.ToUpper) Then
                                        CmdStr = "insert into [" & tmpTable & "] (" & TagLstr & ") values("
                                        Dim TulVal As String = ""
                                        ' One command object is reused for every row, so the
                                        ' parameters from the previous insert are cleared before
                                        ' the new value list is built.
                                        cmd.Parameters.Clear()
                                        For Each TmpChk In TagNames
                                            TulVal += IIf(IsValid(TulVal), ", ", "")
                                            If InsDic.ContainsKey(TmpChk.ToUpper) Then
                                                ' Plain numeric values go into the SQL text as they are,
                                                ' all others become parameters.
                                                Dim NumVal As Double
                                                ' Only a plain signed decimal in invariant form
                                                ' counts as numeric. "-3.5" passes, while "1,000",
                                                ' "1e5" or a value with surrounding spaces becomes a
                                                ' parameter.
                                                If Double.TryParse(InsDic(TmpChk.ToUpper), System.Globalization.NumberStyles.AllowLeadingSign Or System.Globalization.NumberStyles.AllowDecimalPoint, System.Globalization.CultureInfo.InvariantCulture, NumVal) Then
                                                    TulVal += InsDic(TmpChk.ToUpper)
                                                Else
                                                    ' OleDb binds "?" placeholders by position, so
                                                    ' parameters must be added in the same order as the
                                                    ' tags. The "@p" names are only labels.
                                                    TulVal += "?"
                                                    cmd.Parameters.AddWithValue("@p" & cmd.Parameters.Count, InsDic(TmpChk.ToUpper))
                                                End If
                                            Else
                                                ' A tag missing from this insert gets NULL, so the
                                                ' value list always matches TagLstr. For example,
                                                ' A="12.5", B="x" and C missing gives values(12.5,
                                                ' ?, NULL) with one parameter.
                                                TulVal += "NULL"
                                            End If
                                        Next
                                        CmdStr += TulVal & ")"
                                        cmd.CommandText = CmdStr
                                        cmd.ExecuteNonQuery()
                                    End If
                                End If
                            Next
                        End If
                        connection.Close()
                    End Using

                    ' Points the row's connection string at the file just written, so SelCon and
                    ' later saves use the exported data.
                    PrcGrd.Item(4, PrcGrd.CurrentCell.RowIndex).Value = connstr
                End If
            End With
        Else
            MsgBox("Name, Block, Tag & Table Fields Cannot be Blank!", MsgBoxStyle.Exclamation, Me.Text)
        End If
    End Sub

    Private Sub MainForm_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Load runs before the first activation, so once the registry flag is set the warning is
        ' not shown again in later sessions.
        If Not WasWrn Then
            WasWrn = True
            MsgBox("Warning: The software has the ability to make numerous" & vbCrLf & _
                            "irreversable changes to multiple datasources without" & vbCrLf & _
                            "prompting.  As such, it is highly recommended that you" & vbCrLf & _
                            "experiment with a copy of drawings and data files before" & vbCrLf & _
                            "implementing on actual drawings/data.", MsgBoxStyle.Exclamation, "ZalvaVio One Time Warning")

            ' Persists the shown flag so that MainForm_Load can restore WasWrn next time.
            RegPutValue("ZalvaVio", "AppGenSet", "DatWrn", True)
        End If
    End Sub

    Private Sub MainForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '=======================================================================
        If DarkTheme(ActEdt()) Then
            SetDark(Me, AppUseBlu)
        End If
        '=======================================================================
        WasWrn = CBool(RegGetValue("ZalvaVio", "AppGenSet", "DatWrn", False))
        '======================> DICTIONARY <=================================
        Dim rKeys = XRecordKeysX(DicNam)
        ' Each stored record becomes a grid row in stored order, keyed by its record name.
        If rKeys.Count > 0 Then
            Dim TypCods() As Short = Nothing
            Dim ValStrs() As Object = Nothing
            For Each TmpRec In rKeys
                Dim tmpName As String = ""
                Dim tmpBlock As String = ""
                Dim tmpTag As String = ""
                Dim tmpTable As String = ""
                If XRecordGetX(DicNam, TmpRec, TypCods, ValStrs) Then
                    ' Stored value n goes back into grid column n, mirroring Accept_Click. A
                    ' record without the "1.0" marker is still listed, but its four cells stay
                    ' blank.
                    If ValStrs(0) = "1.0" Then
                        tmpTag = ValStrs(1)
                        tmpTable = ValStrs(2)
                        tmpBlock = ValStrs(3)
                        tmpName = ValStrs(4)
                    End If
                    PrcGrd.Rows.Add(New Object() {TmpRec, tmpTag, tmpTable, tmpBlock, tmpName})
                End If
            Next
        End If
        '=======================================================================
    End Sub

    Private Sub RowAdd_Click(sender As Object, e As EventArgs) Handles RowAdd.Click
        Dim NewDlg As New OpenFileDialog
        With NewDlg
            .Filter = "All Supported Formats|*.mdb;*.xls|Microsoft Access Database (*.mdb)|*.mdb|Microsoft Excel Spreadsheets (*.xls)|*.xls"
            .Title = "Select Data Source"
            If .ShowDialog = DialogResult.OK Then
                Dim DataPrf As String = "", DataSuf As String = ""
                ' Other extensions leave both prefix and suffix empty, so the cell holds the bare
                ' path. Pumps.mdb gives the name "Pumps" and "Provider=Microsoft.Jet.OLEDB.4.0;
                ' Data Source='Pumps.mdb';".
                Select Case Path.GetExtension(.FileName).ToUpper
                    Case ".MDB"
                        DataPrf = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source='" : DataSuf = "';"
                    Case ".XLS"
                        DataPrf = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source='" : DataSuf = "'; Extended Properties=Excel 8.0;"
                End Select
                '====================================================================
                Dim tmpExist As Boolean = False
                Dim tmpName As String = Path.GetFileNameWithoutExtension(.FileName)
                ' Checks for a name clash without regard to case. If the file name is already
                ' used, DateTimeKey supplies the row name instead, so names written by
                ' Accept_Click stay distinct.
                For x = 0 To PrcGrd.RowCount - 2
                    If System.Convert.ToString(PrcGrd(0, x).Value).ToUpper = tmpName.ToUpper Then
                        tmpExist = True
                        Exit For
                    End If
                Next
                Dim AddName As String = IIf(tmpExist = False, tmpName, DateTimeKey(Nothing))
                Dim connstr As String = DataPrf & .FileName & DataSuf
                PrcGrd.Rows.Add(New Object() {AddName, "", "", "", connstr})
                '====================================================================
            End If
        End With
    End Sub

    Private Sub SelCon_Click(sender As Object, e As EventArgs) Handles SelCon.Click
        Dim SelectLst As New List(Of String)
        ' The choice list depends on the current column: 1 lists blocks, 2 lists the tags of the
        ' block in column 1, and 3 lists tables reached through column 4. Other columns leave the
        ' list empty, so no picker appears.
        Select Case PrcGrd.CurrentCell.ColumnIndex
            Case 1  'Block Name
                Dim BlkLst As List(Of String) = BlockListX(False, False)
                SelectLst.AddRange(BlkLst.ToArray)
            Case 2  'Tag Items
                Dim BlkNam As String = CStr(PrcGrd.Item(1, PrcGrd.CurrentCell.RowIndex).Value)
                If IsValid(BlkNam) Then
                    Dim TagLst As List(Of String) = BlockAttrTagsX(BlkNam)
                    SelectLst.AddRange(TagLst.ToArray)
                Else
                    MsgBox("Block Name Cell is Blank", MsgBoxStyle.Exclamation, Me.Text)
                End If
            Case 3  'Tables
                Dim TblNam As String = CStr(PrcGrd.Item(4, PrcGrd.CurrentCell.RowIndex).Value)
                If IsValid(TblNam) Then
                    'Get all tables from the data source.
                    Using connection As OleDbConnection = New OleDbConnection(TblNam)
                        connection.Open()
                        ' The fourth restriction limits the schema rows to TABLE_TYPE "Table",
                        ' which leaves out views and system tables. Item(2) is the TABLE_NAME
                        ' column.
                        Dim TblNams As DataTable = connection.GetSchema("Tables", New String() {Nothing, Nothing, Nothing, "Table"})
                        For Each TmpTbl As DataRow In TblNams.Rows
                            Dim FolNam As String = TmpTbl.Item(2).ToString
                            SelectLst.Add(FolNam)
                        Next
                        connection.Close()
                    End Using


                Else
                    MsgBox("Connection String is Blank", MsgBoxStyle.Exclamation, Me.Text)
                End If
        End Select
        If SelectLst.Count > 0 Then
            ' The chosen value goes into the current cell, and EndEdit commits it so that a
            ' following Accept reads it.
            Dim AttValue As String = SelectItem("Select Value", ToDictionary(SelectLst, ""), False) : If IsValid(AttValue) Then
                PrcGrd.Item(PrcGrd.CurrentCell.ColumnIndex, PrcGrd.CurrentCell.RowIndex).Value = AttValue : PrcGrd.EndEdit()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Handles both help buttons with the same topic key.
    ''' </summary>
    Private Sub ShoHlp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShoHlp.Click, ToolStripButton1.Click
        ShowHelp(ActEdt(), ObjKey)
    End Sub

    Private Sub TblLod_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TblLod.Click
        FileLoad(PrcGrd, "ZalvaVio Data Links (*.tdl)", "")
    End Sub

    Private Sub TblNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TblNew.Click
        ' Only clears the grid. The stored records change only when Accept purges and rewrites
        ' them.
        PrcGrd.Rows.Clear()
    End Sub

    ''' <summary>
    ''' Grid load, save, copy, print and export are all handed to shared helpers that take the grid
    ''' itself, so any change to the grid's columns reaches them too.
    ''' </summary>
    Private Sub TblSav_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TblSav.Click
        FileSave(PrcGrd, "ZalvaVio Data Links (*.tdl)")
    End Sub

    Private Sub TbrCpy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TbrCpy.Click
        Copy(PrcGrd)
    End Sub

    Private Sub TbrExl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TbrExl.Click
        SendToExcel(PrcGrd, False)
    End Sub

    Private Sub TbrPrt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TbrPrt.Click
        SendToBrowser(PrcGrd)
    End Sub

    Private Sub TbrTbl_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TbrTbl.Click
        SendToTable(PrcGrd)
    End Sub

    Private Sub TbrWrd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TbrWrd.Click
        SendToWord(PrcGrd, False)
    End Sub
End Class
