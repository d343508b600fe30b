Imports System.Data.OleDb
Imports DotNetSupp

''' <summary>
''' The block data links that BlkDataLinkMgr keeps, put to work. Each link is a record of the drawing
''' dictionary DSTP_DATABLOCK ("1.0", block, key tag, table, connection string): the references of
''' the block meet the rows of the table whose key-tag column holds their key-tag text, and the
''' block's other tags meet the columns of their names. UpdateAllBlocks takes the table's values into
''' the attributes (BlkDatUbl, and on opening a drawing); UpdateDataSource writes the attributes into
''' the table (BlkDatUda, and before saving).
''' </summary>
Public Module BlkDataLinkSup

    Private Const DicNam As String = "DSTP_DATABLOCK"

    Private Structure DataLink
        Dim Name As String
        Dim Block As String
        Dim Tag As String
        Dim Table As String
        Dim ConStr As String
    End Structure

    ''' <summary>The drawing's links that are filled in (records of format "1.0" with every field set).</summary>
    Private Function LinkList() As List(Of DataLink)
        LinkList = New List(Of DataLink)
        Dim TypCods() As Short = Nothing
        Dim ValStrs() As Object = Nothing
        For Each TmpRec In XRecordKeysX(DicNam)
            If XRecordGetX(DicNam, TmpRec, TypCods, ValStrs) AndAlso ValStrs.Length > 4 AndAlso ValStrs(0) = "1.0" Then
                Dim TmpLnk As New DataLink With {.Name = TmpRec, .Block = ValStrs(1), .Tag = ValStrs(2), .Table = ValStrs(3), .ConStr = ValStrs(4)}
                If IsValid(TmpLnk.Block) And IsValid(TmpLnk.Tag) And IsValid(TmpLnk.Table) And IsValid(TmpLnk.ConStr) Then
                    LinkList.Add(TmpLnk)
                End If
            End If
        Next
    End Function

    ''' <summary>The references of the link's block that carry its key tag, by handle, with their attributes (tag upper-cased to text).</summary>
    Private Function LinkInserts(ByVal TmpLnk As DataLink) As Dictionary(Of Long, Dictionary(Of String, String))
        LinkInserts = New Dictionary(Of Long, Dictionary(Of String, String))
        Dim TypCods() As Short = {0, 2}
        Dim ValStrs() As String = {"INSERT", TmpLnk.Block}
        For Each InsHnd In GetSelectSetX(TypCods, ValStrs, "", Nothing)
            Dim InsRcd As New DsInsertX
            Dim InsDic As New Dictionary(Of String, String)
            If InsertGetX(InsHnd, InsRcd, InsDic) AndAlso InsDic.ContainsKey(TmpLnk.Tag.ToUpper) Then
                LinkInserts.Add(InsHnd, InsDic)
            End If
        Next
    End Function

    ''' <summary>Takes each linked reference's values from the row of its key: every column named like one of its other tags.</summary>
    Public Sub UpdateAllBlocks()
        Dim LnkLst As List(Of DataLink) = LinkList()
        If LnkLst.Count = 0 Then
            EchoString(ActEdt, "DS> No Block Data Links in this Drawing !!!", True)
            Exit Sub
        End If
        Dim UpdCnt As Integer = 0
        For Each TmpLnk In LnkLst
            Dim InsLst = LinkInserts(TmpLnk)
            If InsLst.Count = 0 Then Continue For
            Try
                Using connection As New OleDbConnection(TmpLnk.ConStr)
                    connection.Open()
                    For Each InsHnd In InsLst.Keys
                        Dim InsDic As Dictionary(Of String, String) = InsLst(InsHnd)
                        Using cmd As New OleDbCommand("select * from [" & TmpLnk.Table & "] where [" & TmpLnk.Tag & "] = ?", connection)
                            cmd.Parameters.AddWithValue("@p0", InsDic(TmpLnk.Tag.ToUpper))
                            Using reader As OleDbDataReader = cmd.ExecuteReader
                                If reader.Read Then
                                    Dim NewDic As New Dictionary(Of String, String)
                                    For ColIdx As Integer = 0 To reader.FieldCount - 1
                                        Dim ColNam As String = reader.GetName(ColIdx).ToUpper
                                        ' char(128) columns come back padded with blanks.
                                        If ColNam <> TmpLnk.Tag.ToUpper AndAlso InsDic.ContainsKey(ColNam) Then
                                            NewDic(ColNam) = RTrim(reader(ColIdx).ToString)
                                        End If
                                    Next
                                    If InsertUpdateX(InsHnd, New DsInsertX, NewDic, True) Then UpdCnt += 1
                                End If
                            End Using
                        End Using
                    Next
                    connection.Close()
                End Using
            Catch ex As Exception
                EchoString(ActEdt, "DS> Data Link [" & TmpLnk.Name & "] Failed: " & ex.Message, True)
            End Try
        Next
        EchoString(ActEdt, "DS> [" & UpdCnt & "] Block(s) Updated from Data Source", True)
    End Sub

    ''' <summary>Writes each linked reference's other tags into the row of its key, adding the row when the table has none.</summary>
    Public Sub UpdateDataSource()
        Dim LnkLst As List(Of DataLink) = LinkList()
        If LnkLst.Count = 0 Then
            EchoString(ActEdt, "DS> No Block Data Links in this Drawing !!!", True)
            Exit Sub
        End If
        Dim UpdCnt As Integer = 0
        For Each TmpLnk In LnkLst
            Dim InsLst = LinkInserts(TmpLnk)
            If InsLst.Count = 0 Then Continue For
            Try
                Using connection As New OleDbConnection(TmpLnk.ConStr)
                    connection.Open()
                    For Each InsDic In InsLst.Values
                        Dim KeyVal As String = InsDic(TmpLnk.Tag.ToUpper)
                        Dim OthTag As List(Of String) = InsDic.Keys.Where(Function(t) t <> TmpLnk.Tag.ToUpper).ToList
                        Using cmd As New OleDbCommand("", connection)
                            ' OLE DB binds the "?" marks by position: the other tags, then the key.
                            If OthTag.Count > 0 Then
                                cmd.CommandText = "update [" & TmpLnk.Table & "] set " & Join(OthTag.Select(Function(t) "[" & t & "] = ?").ToArray, ", ") & " where [" & TmpLnk.Tag & "] = ?"
                                For Each TmpTag In OthTag
                                    cmd.Parameters.AddWithValue("@p" & cmd.Parameters.Count, InsDic(TmpTag))
                                Next
                                cmd.Parameters.AddWithValue("@p" & cmd.Parameters.Count, KeyVal)
                                If cmd.ExecuteNonQuery() > 0 Then UpdCnt += 1 : Continue For
                            End If
                            Dim AllTag As List(Of String) = InsDic.Keys.ToList
                            cmd.Parameters.Clear()
                            cmd.CommandText = "insert into [" & TmpLnk.Table & "] (" & Join(AllTag.Select(Function(t) "[" & t & "]").ToArray, ",") & ") values(" & Join(AllTag.Select(Function(t) "?").ToArray, ", ") & ")"
                            For Each TmpTag In AllTag
                                cmd.Parameters.AddWithValue("@p" & cmd.Parameters.Count, InsDic(TmpTag))
                            Next
                            cmd.ExecuteNonQuery()
                            UpdCnt += 1
                        End Using
                    Next
                    connection.Close()
                End Using
            Catch ex As Exception
                EchoString(ActEdt, "DS> Data Link [" & TmpLnk.Name & "] Failed: " & ex.Message, True)
            End Try
        Next
        EchoString(ActEdt, "DS> [" & UpdCnt & "] Record(s) Written to Data Source", True)
    End Sub

End Module
