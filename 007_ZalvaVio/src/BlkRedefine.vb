' Edits a grid of block names (column 0) and source drawing paths (column 1), then redefines each
' listed block in the active drawing from its drawing file. The grid can be filled by hand, from
' the drawing's own block list, from a browsed drawing, or from a comma-separated .red file. It
' can also be saved back to that format or exported. Accept runs every row inside one transaction
' on the active database, passing the three checkbox options to BlockRedefine.RedefineBlock, then
' commits and closes the form.
Imports Bricscad.ApplicationServices
Imports Teigha.DatabaseServices
Imports DotNetSupp
Public Class BlkRedefine

    Private Sub Accept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Accept.Click

        ' An empty grid does nothing and leaves the form open.
        If PrcGrd.RowCount > 0 Then
            Dim _Doc As Document = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
            Dim _Db As Database = _Doc.Database
            Using Tx As Transaction = _Db.TransactionManager.StartTransaction

                ' The last grid row is not read: with three filled rows plus the empty new row,
                ' RowCount is 4 and indices 0 to 2 are processed.
                For _rec = 0 To PrcGrd.RowCount - 2
                    ' Convert.ToString turns an empty (Nothing) cell into an empty string, so Trim
                    ' never runs on a null value.
                    Dim _Blk As String = System.Convert.ToString(PrcGrd.Item(0, _rec).Value).Trim
                    Dim _Dwg As String = System.Convert.ToString(PrcGrd.Item(1, _rec).Value).Trim
                    ' A missing drawing file is reported on the command line and the loop moves on
                    ' to the next row.
                    If IO.File.Exists(_Dwg) Then
                        ' A failed redefinition is only echoed; it does not stop later rows or the
                        ' commit below.
                        If Not BlockRedefine.RedefineBlock(_Db, _Blk, _Dwg, RedAtt.Checked, RedPos.Checked, RedWid.Checked) Then
                            SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Error Redefining [" & _Blk & "] in current drawing !!", True)
                        End If
                    Else
                        SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> File [" & _Dwg & "] Doesn't Exist !!!", True)
                    End If
                Next

                ' The commit comes after the whole loop, so every successful redefinition is kept
                ' even when some rows failed.
                Tx.Commit()

            End Using
            Me.Close()
        End If

    End Sub

    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
        Me.Close()
    End Sub

    Private Sub MainForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        If SupExtEditor.DarkTheme(SupExtEditor.ActEdt) Then
            GenForms.SetDark(Me, AppSupport.AppUseBlu)
        End If
    End Sub

    ''' <summary>
    ''' Pushes each pending cell edit into the cell's Value at once, so Accept and Save read what
    ''' the user typed even while that cell is still being edited.
    ''' </summary>
    Private Sub PrcGrd_CurrentCellDirtyStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles PrcGrd.CurrentCellDirtyStateChanged
        If PrcGrd.IsCurrentCellDirty Then
            PrcGrd.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End If
    End Sub

    Private Sub RowAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RowAdd.Click
        GenDataGrid.RowAdd(PrcGrd)
        PrcGrd.Focus()
    End Sub

    Private Sub RowDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RowDel.Click
        GenDataGrid.RowDelete(PrcGrd)
    End Sub

    Private Sub RowDnn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RowDnn.Click
        GenDataGrid.MoveRowsDown(PrcGrd)
    End Sub

    Private Sub RowIns_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RowIns.Click
        GenDataGrid.RowInsert(PrcGrd)
    End Sub

    Private Sub RowUpp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RowUpp.Click
        GenDataGrid.MoveRowsUp(PrcGrd)
    End Sub

    ''' <summary>
    ''' Key passed to the help viewer to select this form's topic.
    ''' </summary>
    Private ObjKey As String = "BlkRedPro"

    Private Sub ShoHlp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShoHlp.Click
        SupExtEditor.ShowHelp(SupExtEditor.ActEdt, ObjKey)
    End Sub

    Private Sub TbrBlk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TbrBlk.Click
        Dim _Dict As Dictionary(Of String, String)
        ' The block list is read inside its own transaction on the active database, separate from
        ' the one used by Accept.
        Using Tx As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
            _Dict = SupExtDatabase.BlockCommentDict(SupExtDatabase.ActDbs, False, False)
            Tx.Commit()
        End Using
        If _Dict.Count > 0 Then
            ' SelectItem works on the name-to-comment dictionary, and the chosen text goes through
            ' the clipboard. GenDataGrid.Paste then places it into the grid at the current cell,
            ' replacing whatever the clipboard held before.
            Dim _Selection As String = AppSupport.SelectItem("Select Blocks", _Dict, False)
            If GenStrings.IsValid(_Selection) Then
                Clipboard.SetText(_Selection)
                GenDataGrid.Paste(PrcGrd)
                ' Raising the dirty state triggers the handler above, which commits the pasted
                ' value.
                PrcGrd.NotifyCurrentCellDirty(True)
            End If
        Else
            SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> No Blocks Defined !!!", True)
        End If

    End Sub

    Private Sub TbrCpy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TbrCpy.Click
        Clipboard.SetDataObject(PrcGrd.GetClipboardContent)
    End Sub

    Private Sub TbrCut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TbrCut.Click
        GenDataGrid.Cut(PrcGrd)
    End Sub

    Private Sub TbrDwg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TbrDwg.Click
        Using _FBox As New OpenFileDialog
            With _FBox

                .Filter = "CAD Drawing Files (*.dwg)|*.dwg"
                .Title = "Select Drawing File"
                If .ShowDialog = Windows.Forms.DialogResult.OK Then
                    ' The chosen path is written into column 1 of the row holding the current
                    ' cell, leaving the block name in column 0 untouched.
                    PrcGrd.Item(1, PrcGrd.CurrentCell.RowIndex).Value = .FileName
                    PrcGrd.NotifyCurrentCellDirty(True)
                End If

            End With
        End Using

    End Sub

    Private Sub TbrExl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TbrExl.Click
        GenDataGrid.SendToExcel(PrcGrd, False)
    End Sub

    Private Sub TbrLod_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TbrLod.Click
        Using _FBox As New OpenFileDialog
        With _FBox

            .Filter = "Block Redefine File (*.red)|*.red"
            .Title = "Select File to Open"

            If .ShowDialog = Windows.Forms.DialogResult.OK Then
                ' Loading replaces all existing rows rather than appending to them.
                PrcGrd.Rows.Clear()
                Using sR As New IO.StreamReader(_FBox.FileName, System.Text.Encoding.Default)
                    While sR.Peek >= 0
                        Dim _Line As String = sR.ReadLine
                        ' Each line is split on commas, so "DOOR,C:\Blocks\door.dwg" becomes the
                        ' row DOOR | C:\Blocks\door.dwg. Lines with fewer than two fields are
                        ' skipped, and any fields after the second are ignored.
                        Dim _Lst As New List(Of String)(_Line.Split(","c))
                        If _Lst.Count > 1 Then
                        PrcGrd.Rows.Add(_Lst.Item(0), _Lst.Item(1))
                        End If
                    End While
                    sR.Close()
                End Using
            End If

        End With
        End Using
        ' Focus moves to Accept whether or not a file was loaded.
        Accept.Focus()

    End Sub

    Private Sub TbrNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TbrNew.Click
        PrcGrd.Rows.Clear()
    End Sub

    Private Sub TbrPrt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TbrPrt.Click
        SupExtDataGrid.SendToBrowser(PrcGrd)
    End Sub

    Private Sub TbrPst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TbrPst.Click
        GenDataGrid.Paste(PrcGrd)
    End Sub

    Private Sub TbrSav_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TbrSav.Click
        Using _FBox As New SaveFileDialog
            With _FBox

                .Filter = "Block Redefine File (*.red)|*.red"
                .Title = "Specify File to Save"

                If .ShowDialog = Windows.Forms.DialogResult.OK Then
                    ' Encoding.Default matches the encoding used by the loader, so saved files
                    ' read back unchanged.
                    Using sW As New IO.StreamWriter(_FBox.FileName, False, System.Text.Encoding.Default)

                        For _rec = 0 To PrcGrd.RowCount - 1
                            ' The empty new row is left out, so the file holds only real entries.
                            If PrcGrd.Rows(_rec).IsNewRow Then Continue For
                            ' Writes the same name,path layout that the loader splits on commas.
                            sW.WriteLine(PrcGrd.Item(0, _rec).Value & "," & PrcGrd.Item(1, _rec).Value)
                        Next

                        sW.Close()
                    End Using

                End If
            End With
        End Using

    End Sub

    Private Sub TbrSrt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TbrSrt.Click
        ' Sorts rows on the block-name column.
        GenDataGrid.Sort(PrcGrd, 0, "A")
    End Sub

    Private Sub TbrTbl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TbrTbl.Click
        SupExtDataGrid.SendToTable(PrcGrd)

    End Sub

    Private Sub TbrWrd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TbrWrd.Click
        GenDataGrid.SendToWord(PrcGrd, False)
    End Sub
End Class
