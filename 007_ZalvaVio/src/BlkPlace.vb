' Places block references into the active space of the current drawing, one for each row of a
' table read from an external data file. The user picks a file, retrieves its tables and selects
' one. That selection refills every option list with drawing blocks or layers plus the table's
' field names in brackets, and guesses a field for each option from its name. On Accept, row 0 of
' the data array supplies column names and every later row is turned into one insert. Each option
' is either a literal or, when written as "[field]", that row's value in the named column; all
' inserts share one transaction committed after the last row.
Imports DotNetSupp
Imports Teigha.DatabaseServices
Imports Teigha.Geometry

Public Class BlkPlace
    ''' <summary>
    ''' Key handed to ShowHelp so the help display can find this command's topic.
    ''' </summary>
    Dim ObjKey As String = "BlkFilPlc"

    Private Sub Accept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Accept.Click
        ' If the file or table is not valid, the click does nothing and shows no message.
        If IsValid(FilNam.Text) AndAlso IsValid(TblLst.Text) Then
            Dim tmpDat As String(,) = DbGetAllData(FilNam.Text, TblLst.Text)
            ' Upper bound 0 means only the header row came back, so a header-only table leaves the
            ' form open and inserts nothing.
            If tmpDat.GetUpperBound(0) > 0 Then
                Dim objids As New List(Of ObjectId)
                Dim rcd As Integer = UBound(tmpDat, 1)
                ' Cnt is the last column index, so every "0 To Cnt" loop below scans all headers.
                Dim Cnt As Integer = UBound(tmpDat, 2)
                ' rcd counts the data rows, header excluded: 11 rows of 4 columns gives 10.
                ProgressInit(ActEdt, "Processing: ", rcd)
                ' One transaction covers every row. An exception before Commit disposes it
                ' uncommitted, so no block from this run is kept.
                Using Trans As Transaction = ActDbs.TransactionManager.StartTransaction()
                    ' Starts at 1 because row 0 holds the column names used for "[field]"
                    ' matching.
                    For Rcf As Integer = 1 To UBound(tmpDat, 1)
                        Dim BlkNamVal As String = BlkNam.Text
                        ' Header matching is exact and case-sensitive: "[BLOCKNAME]" matches only
                        ' a header spelled BLOCKNAME. With no match, BlkNamVal keeps the bracketed
                        ' text itself.
                        If BlkNam.Text.StartsWith("[") Then
                            For cmp As Integer = 0 To Cnt
                                If "[" & tmpDat(0, cmp) & "]" = BlkNam.Text Then
                                    BlkNamVal = tmpDat(Rcf, cmp)
                                    Exit For
                                End If
                            Next
                        End If
                        ' Rows whose block name is not valid are skipped, but the progress bump
                        ' below still runs for them.
                        If IsValid(BlkNamVal) Then
                            Dim myBlk As BlockTableRecord = BlockRecByName(ActDbs, BlkNamVal, OpenMode.ForWrite)
                            ' The literal box text is parsed first. If the named column's cell is
                            ' not valid, the loop exits early and this parsed box value stays as
                            ' the coordinate. Y and Z below follow the same rule.
                            Dim InsInsPtx As Double = ToDouble(BlkHor.Text)
                            If BlkHor.Text.StartsWith("[") Then
                                For cmp As Integer = 0 To Cnt
                                    If "[" & tmpDat(0, cmp) & "]" = BlkHor.Text Then
                                        If Not IsValid(tmpDat(Rcf, cmp)) Then Exit For
                                        InsInsPtx = ToDouble(tmpDat(Rcf, cmp))
                                        Exit For
                                    End If
                                Next
                            End If
                            Dim InsInsPty As Double = ToDouble(BlkVer.Text)
                            If BlkVer.Text.StartsWith("[") Then
                                For cmp As Integer = 0 To Cnt
                                    If "[" & tmpDat(0, cmp) & "]" = BlkVer.Text Then
                                        If Not IsValid(tmpDat(Rcf, cmp)) Then Exit For
                                        InsInsPty = ToDouble(tmpDat(Rcf, cmp))
                                        Exit For
                                    End If
                                Next
                            End If
                            Dim InsInsPtz As Double = ToDouble(BlkElv.Text)
                            If BlkElv.Text.StartsWith("[") Then
                                For cmp As Integer = 0 To Cnt
                                    If "[" & tmpDat(0, cmp) & "]" = BlkElv.Text Then
                                        If Not IsValid(tmpDat(Rcf, cmp)) Then Exit For
                                        InsInsPtz = ToDouble(tmpDat(Rcf, cmp))
                                        Exit For
                                    End If
                                Next
                            End If
                            Dim InsScale As Double = ToDouble(BlkScl.Text)
                            If BlkScl.Text.StartsWith("[") Then
                                For cmp As Integer = 0 To Cnt
                                    If "[" & tmpDat(0, cmp) & "]" = BlkScl.Text Then
                                        InsScale = ToDouble(tmpDat(Rcf, cmp))
                                        Exit For
                                    End If
                                Next
                            End If
                            ' Both the literal and the column value pass through ToRadians before
                            ' use. Rotation also has no IsValid check on the cell.
                            Dim InsRotate As Double = ToRadians(ToDouble(BlkRot.Text))
                            If BlkRot.Text.StartsWith("[") Then
                                For cmp As Integer = 0 To Cnt
                                    If "[" & tmpDat(0, cmp) & "]" = BlkRot.Text Then
                                        InsRotate = ToRadians(ToDouble(tmpDat(Rcf, cmp)))
                                        Exit For
                                    End If
                                Next
                            End If
                            ' Layer is taken as text, either a literal layer name or the row's
                            ' cell, and is resolved by LayerAdd after the insert.
                            Dim InsLayerVal As String = BlkLay.Text
                            If BlkLay.Text.StartsWith("[") Then
                                For cmp As Integer = 0 To Cnt
                                    If "[" & tmpDat(0, cmp) & "]" = BlkLay.Text Then
                                        InsLayerVal = tmpDat(Rcf, cmp)
                                        Exit For
                                    End If
                                Next
                            End If
                            ' Color text goes through String2Index. The box defaults to "BYLAYER"
                            ' whenever a table is selected.
                            Dim InsColorVal As Integer = String2Index(BlkCol.Text)
                            If BlkCol.Text.StartsWith("[") Then
                                For cmp As Integer = 0 To Cnt
                                    If "[" & tmpDat(0, cmp) & "]" = BlkCol.Text Then
                                        InsColorVal = String2Index(tmpDat(Rcf, cmp))
                                        Exit For
                                    End If
                                Next
                            End If
                            'retrieve list of tags
                            Dim TagVals As List(Of String) = TagList(myBlk)
                            'process insert attribute values
                            Dim AtrVals As New Dictionary(Of String, String)
                            ' Each block tag is matched to a header ignoring case, and the first
                            ' matching column wins. ContainsKey keeps a repeated tag from throwing
                            ' on Add. Tags with no matching column get no entry.
                            For Each tstr As String In TagVals
                                For cmp As Integer = 0 To Cnt
                                    If tmpDat(0, cmp).ToUpper = tstr.ToUpper Then
                                        Dim cAtr As String = tmpDat(Rcf, cmp)
                                        If Not AtrVals.ContainsKey(tstr) Then AtrVals.Add(tstr, cAtr)
                                        Exit For
                                    End If
                                Next
                            Next
                            ' The insert goes into ActSpc at the point built from the three
                            ' resolved coordinates, with the row's scale, rotation and attribute
                            ' values.
                            Dim PlacedBlk As BlockReference = AddInsert(ActSpc, myBlk, New Point3d(InsInsPtx, InsInsPty, InsInsPtz), InsScale, InsRotate, AtrVals)
                            ' The layer is resolved by name together with the color index. The
                            ' same index is then also set on the reference itself.
                            PlacedBlk.LayerId = LayerAdd(ActDbs, InsLayerVal, InsColorVal)
                            PlacedBlk.ColorIndex = InsColorVal
                        End If
                        ' The bump runs once for every data row, skipped or not, so the count
                        ' matches the rcd passed to ProgressInit.
                        ProgressBump(ActEdt)
                    Next
                    Trans.Commit()
                End Using
                ProgressStop(ActEdt)
                ' The form closes only after the commit, so it stays open when no data rows come
                ' back.
                Me.Close()
            End If
        End If
    End Sub

    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
        Me.Close()
    End Sub

    Private Sub FilSel_Click(sender As Object, e As EventArgs) Handles FilSel.Click
        Dim OpenFileDialog1 As New OpenFileDialog()
        OpenFileDialog1.Filter = DbExtFilter()
        OpenFileDialog1.InitialDirectory = DwgPath(ActEdt)
        OpenFileDialog1.Title = "Select Data Source"
        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then FilNam.Text = OpenFileDialog1.FileName
    End Sub

    Private Sub MainForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    End Sub

    Private Sub MainForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Applies the dark styling only when the editor reports a dark theme.
        If DarkTheme(ActEdt()) Then SetDark(Me, AppUseBlu)

        ' Blocks are read inside a transaction. With none, Accept is disabled, and the Shown
        ' handler, which runs after Load, reports it.
        Using Trans As Transaction = ActDbs.TransactionManager.StartTransaction()
            Dim BlkLst As List(Of String) = BlockList(ActDbs, False, False)
            'check current database
            If BlkLst.Count > 0 Then
                BlkNam.Items.AddRange(BlkLst.ToArray)
            Else
                Accept.Enabled = False
            End If
            Trans.Commit()
        End Using
    End Sub

    Private Sub MainForm_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Accept is disabled only by Load when the drawing has no blocks, so this warns just in
        ' that case.
        If Not Accept.Enabled Then MsgBox("No Blocks Found!", vbExclamation, Text)
    End Sub

    ''' <summary>
    ''' Opens help for this command using the key held in ObjKey.
    ''' </summary>
    Private Sub ShoHlp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShoHlp.Click
        ShowHelp(ActEdt, ObjKey)
    End Sub

    Private Sub TblRet_Click(sender As Object, e As EventArgs) Handles TblRet.Click
        ' Table names come from the chosen file, so a file must be picked first.
        If IsValid(FilNam.Text) Then
            TblLst.Items.Clear()
            TblLst.Items.AddRange(DbGetTableList(FilNam.Text).ToArray)
            ' "Sheet1" is preferred when the file has it; otherwise the first table is chosen.
            ' Either choice can fire TblLst_SelectedIndexChanged, which rebuilds the option lists.
            If TblLst.Items.Contains("Sheet1") Then
                TblLst.Text = "Sheet1"
            ElseIf TblLst.Items.Count > 0 Then
                TblLst.SelectedIndex = 0
            End If
        Else
            MsgBox("Specify Filename First", vbExclamation, Text)
        End If
    End Sub

    Private Sub TblLst_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TblLst.SelectedIndexChanged
        ' Every option list is emptied first. BlkNam then gets drawing blocks, BlkLay gets layers,
        ' and the other lists hold only bracketed field names.
        If IsValid(TblLst.Text) Then
            BlkNam.Items.Clear()
            BlkHor.Items.Clear()
            BlkVer.Items.Clear()
            BlkElv.Items.Clear()
            BlkScl.Items.Clear()
            BlkRot.Items.Clear()
            BlkLay.Items.Clear()
            BlkCol.Items.Clear()
            Using Trans As Transaction = ActDbs.TransactionManager.StartTransaction()
                BlkNam.Items.AddRange(BlockList(ActDbs, False, False).ToArray)
                If BlkNam.Items.Count > 0 Then BlkNam.SelectedIndex = 0
                BlkLay.Items.AddRange(LayerList(ActDbs, False).ToArray)
                BlkLay.SelectedIndex = 0
                BlkCol.Text = "BYLAYER"
                Trans.Commit()
            End Using
            ' Field names are read from the file again here, so they follow the table now
            ' selected.
            Dim sFields As String() = DbGetFieldList(FilNam.Text, TblLst.Text).ToArray
            If sFields IsNot Nothing Then
                For Each fldnam As String In sFields
                    BlkNam.Items.Add("[" & fldnam & "]")
                    BlkHor.Items.Add("[" & fldnam & "]")
                    ' BLOCKNAME must match exactly; the other guesses use prefix or substring
                    ' tests. Each match overwrites the earlier one, so with fields XCOORD then
                    ' EASTING, BlkHor ends on "[EASTING]".
                    If fldnam.ToUpper = "BLOCKNAME" Then BlkNam.Text = "[" & fldnam & "]"
                    If fldnam.ToUpper.StartsWith("XCO") Or fldnam.ToUpper.Contains("EAST") Or fldnam.ToUpper.Contains("INSPTX") Then BlkHor.Text = "[" & fldnam & "]"
                    BlkVer.Items.Add("[" & fldnam & "]")
                    If fldnam.ToUpper.StartsWith("YCO") Or fldnam.ToUpper.Contains("NORTH") Or fldnam.ToUpper.Contains("INSPTY") Then BlkVer.Text = "[" & fldnam & "]"
                    BlkElv.Items.Add("[" & fldnam & "]")
                    If fldnam.ToUpper.StartsWith("ZCO") Or fldnam.ToUpper.Contains("ELEV") Or fldnam.ToUpper.Contains("INSPTZ") Then BlkElv.Text = "[" & fldnam & "]"
                    BlkScl.Items.Add("[" & fldnam & "]")
                    If fldnam.ToUpper.Contains("SCALE") Then BlkScl.Text = "[" & fldnam & "]"
                    BlkRot.Items.Add("[" & fldnam & "]")
                    If fldnam.ToUpper.Contains("ROTAT") Then BlkRot.Text = "[" & fldnam & "]"
                    BlkLay.Items.Add("[" & fldnam & "]")
                    If fldnam.ToUpper.Contains("LAYER") Then BlkLay.Text = "[" & fldnam & "]"
                    BlkCol.Items.Add("[" & fldnam & "]")
                    If fldnam.ToUpper.Contains("COLOR") Then BlkCol.Text = "[" & fldnam & "]"
                Next
            End If
        End If
    End Sub
End Class
