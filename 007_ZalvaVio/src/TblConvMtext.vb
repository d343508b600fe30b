' A dialog that turns the text of a selected MText entity into a table. ObjSel reads the entity's
' text into TotStr, and UpdateTextBox fills the title and body boxes from it. UpdateTextBox is the
' only place that enables OK, so OK stays off until an entity has been read. Accept splits each
' body line on the chosen separator into cells of a temporary grid, passes the grid to
' SupExtDataGrid.SendToTable and closes the form. The TitFst choice is saved to the registry when
' the form closes and restored when it loads.
Imports Bricscad.EditorInput
Imports DotNetSupp

Public Class TblConvMtext
    ''' <summary>
    ''' Holds the whole entity text with breaks as \P, so both TitFst modes can rebuild the boxes
    ''' from it.
    ''' </summary>
    Private TotStr As String = ""
    Private ObjKey As String = "TblCnvMtx"

    Private Sub Accept_Click(sender As Object, e As EventArgs) Handles Accept.Click
        Dim SplCnt As Integer = 0

        ' The markers "(Tab)" and "(Space)" become real characters, and any other text is used as
        ' typed. The result is kept in Tag for every later Split.
        If SplChr.Text = "(Tab)" Then
            SplChr.Tag = vbTab
        ElseIf SplChr.Text = "(Space)" Then
            SplChr.Tag = " "
        Else
            SplChr.Tag = SplChr.Text
        End If

        Opacity = 0

        Using DG As New DataGridView()
            ' Leaving out the blank new-row placeholder keeps RowCount - 1 pointing at the row
            ' just added.
            DG.AllowUserToAddRows = False
            DG.ColumnHeadersVisible = False
            ' The body uses CRLF, so removing LF and splitting on CR gives one entry per line.
            Dim StrLsp As New List(Of String)(TxtBox.Text.Replace(vbLf, "").Split(vbCr))
            For Line As Integer = 0 To StrLsp.Count - 1
                ' In a line with no separator, the first ". " becomes "." plus the separator. With
                ' Tab, "1. Alpha" gives the cells "1." and "Alpha".
                If Not StrLsp(Line).Contains(SplChr.Tag) Then StrLsp(Line) = Replace(StrLsp(Line), ". ", "." & SplChr.Tag, 1, 1)
                Dim SplLsp As New List(Of String)(StrLsp(Line).Split(SplChr.Tag))
                ' The widest line sets the column count. Lines with 3, 1 and 2 parts give 3
                ' columns, and the shorter rows leave their trailing cells empty.
                SplCnt = Math.Max(SplCnt, SplLsp.Count)
            Next Line
            For C As Integer = 0 To SplCnt - 1
                DG.Columns.Add("_" & C.ToString(), "")
            Next

            For R As Integer = 0 To StrLsp.Count - 1
                DG.Rows.Add()
                Dim Lsp As New List(Of String)(StrLsp(R).Split(SplChr.Tag))
                For C As Integer = 0 To Lsp.Count - 1
                    DG(C, DG.RowCount - 1).Value = Lsp(C)
                Next
            Next
            ' The title reaches SendToTable through the grid's Tag.
            DG.Tag = TblTit.Text
            SupExtDataGrid.SendToTable(DG)
        End Using

        Me.Close()
    End Sub

    Private Sub MainForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "TitFst", TitFst.Checked)
    End Sub

    Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles Me.Load
        If SupExtEditor.DarkTheme(SupExtEditor.ActEdt()) Then GenForms.SetDark(Me, AppSupport.AppUseBlu)
        TitFst.Checked = CBool(GenRegistry.RegGetValue("ZalvaVio", ObjKey, "TitFst", TitFst.Checked))
        Accept.Enabled = False
    End Sub

    Private Sub ObjSel_Click(sender As Object, e As EventArgs) Handles ObjSel.Click
        Dim Ent As PromptEntityResult
        Dim Selopt As New PromptEntityOptions(vbLf & "DS> Select Mtext Object:")

        Selopt.SetRejectMessage(vbLf & "DS> Selection Error !")
        ' Passing True means only MText entities are accepted.
        Selopt.AddAllowedClass(GetType(Teigha.DatabaseServices.MText), True)
        Ent = SupExtEditor.ActEdt().GetEntity(Selopt)

        If Ent.Status = PromptStatus.OK Then
            Using ActTrans As Teigha.DatabaseServices.Transaction = SupExtDatabase.ActDbs().TransactionManager.StartTransaction()
                Dim EntObj As Teigha.DatabaseServices.MText = Ent.ObjectId.GetObject(Teigha.DatabaseServices.OpenMode.ForRead)
                TotStr = EntObj.Text.Replace(vbCrLf, "\P")
                UpdateTextBox()
                ActTrans.Commit()
            End Using
        End If

    End Sub

    Private Sub ShoHlp_Click(sender As Object, e As EventArgs) Handles ShoHlp.Click
        SupExtEditor.ShowHelp(SupExtEditor.ActEdt(), ObjKey)
    End Sub

    Private Sub TitFst_CheckedChanged(sender As Object, e As EventArgs) Handles TitFst.CheckedChanged
        UpdateTextBox()
    End Sub

    Private Sub UpdateTextBox()

        ' With "Parts\PA,1\PB,2", the title is "Parts" and the body is "A,1" and "B,2" on two
        ' lines. P + 2 skips the two-character \P.
        If TitFst.Checked Then
            Dim P As Integer = TotStr.IndexOf("\P")
            ' \P is the mtext paragraph break. With no \P, or one at position 0, both boxes keep
            ' their previous text and OK is disabled.
            If P > 0 Then
                TblTit.Text = TotStr.Substring(0, P).Trim
                TxtBox.Text = TotStr.Substring(P + 2).Trim.Replace("\P", vbCrLf)
            Else
                Accept.Enabled = False
                Return
            End If
        Else
            TblTit.Text = "Table Title"
            TxtBox.Text = TotStr.Replace("\P", vbCrLf)
        End If
        Accept.Enabled = True

    End Sub

End Class
