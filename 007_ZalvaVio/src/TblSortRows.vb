' Reorders the data rows of a chosen table by up to three of its header columns. TblSel_Click
' prompts for a table, keeps its id in TblOid and fills the three column lists from the header
' row, so Accept_Click has nothing to work on until a selection succeeds. Accept_Click loads each
' data row's text and original row index into a DataTable, sorts a view of it, appends formatted
' copies of the rows in that order and deletes the originals, committing the transaction only at
' the end.
Imports Teigha.DatabaseServices
Imports Bricscad.EditorInput
Imports DotNetSupp

Public Class TblSortRows
    ''' <summary>
    ''' Stays Null until a table is picked; Accept_Click exits quietly while it is not valid.
    ''' </summary>
    Dim TblOid As ObjectId = ObjectId.Null
    Dim ObjKey As String = "TblSrtRow"

    Private Sub Accept_Click(sender As Object, e As EventArgs) Handles Accept.Click
        ' Only the first list must have a choice; the second and third are optional.
        If Sp1Val.SelectedIndex <= -1 Then
            MsgBox("Nothing To Do !!!", vbExclamation, Me.Text)
            Exit Sub
        End If
        If Not TblOid.IsValid Then Exit Sub

        Dim Sort As String = ""
        If GenStrings.IsValid(Sp1Val.Text) Then
            Sort &= "[" & Sp1Val.Text & "]"
            ' A checked box adds DESC. The copy loop below inserts each row above the previous
            ' copy, which reverses the order, so a checked Sp1Asc ends up ascending in the
            ' drawing.
            Sort &= IIf(Sp1Asc.Checked, " DESC", " ASC")
        End If
        If GenStrings.IsValid(Sp2Val.Text) Then
            Sort &= IIf(GenStrings.IsValid(Sort), ", ", "")
            Sort &= "[" & Sp2Val.Text & "]"
            Sort &= IIf(Sp2Asc.Checked, " DESC", " ASC")
        End If
        If GenStrings.IsValid(Sp3Val.Text) Then
            Sort &= IIf(GenStrings.IsValid(Sort), ", ", "")
            Sort &= "[" & Sp3Val.Text & "]"
            Sort &= IIf(Sp3Asc.Checked, " DESC", " ASC")
        End If

        ' Reached only if all three list texts are empty, so no sort keys exist.
        If Not GenStrings.IsValid(Sort) Then Exit Sub

        ' The key names an extra column that holds each row's original table index, so the sorted
        ' view can point back to the source row.
        Dim DtFld As String = GenDateTime.DateTimeKey(Nothing)

        Dim dt As New DataTable

        Using CurTrs = ActDbs.TransactionManager.StartTransaction

            ' The third argument opens the table even on a locked layer, matching
            ' AllowObjectOnLockedLayer in TblSel_Click.
            Dim CurTbl As Table = TblOid.GetObject(OpenMode.ForWrite, False, True)
            Dim NumRws As Integer = CurTbl.Rows.Count
            Dim NumCol As Integer = CurTbl.Columns.Count
            ' Row 0 is taken as the title, so headers sit in row 1, or row 0 when the title is suppressed.
            Dim HdrRow As Integer = IIf(CType(CurTrs.GetObject(CurTbl.TableStyle, OpenMode.ForRead), TableStyle).IsTitleSuppressed, 0, 1)

            Using dgv As New DataGridView
                For c As Long = 0 To NumCol - 1
                    Dim hd As String = CurTbl.TextString(HdrRow, c, FormatOption.FormatOptionNone)
                    dgv.Columns.Add(hd, hd)
                Next
                dgv.Columns.Add(DtFld, DtFld)
                dgv.Columns(DtFld).Tag = "Integer"
                Dim cnt As Integer = 0
                dgv.AllowUserToAddRows = False
                ' Leaving here skips Commit, so the disposed transaction changes nothing and the
                ' form stays open.
                If NumRws - HdrRow - 1 <= 0 Then Exit Sub
                dgv.Rows.Add(NumRws - HdrRow - 1)
                For rw As Integer = HdrRow + 1 To NumRws - 1
                    For c As Integer = 0 To NumCol - 1
                        Dim cl As String = CurTbl.TextString(rw, c, FormatOption.FormatOptionNone)
                        dgv.Item(c, cnt).Value = cl
                    Next
                    dgv.Item(DtFld, cnt).Value = rw
                    cnt += 1
                Next
                Call GenDataTable.LoadGrid(dt, dgv)
            End Using

            Using dv As DataView = dt.DefaultView
                dv.Sort = Sort
                For Each drw As DataRowView In dv
                    Dim rw1 As Integer = CInt(drw.Item(DtFld))
                    ' NumRws does not change, so every copy goes in at the same index below the
                    ' original rows. With a title, a header and three data rows, copies land at
                    ' row 5, pushing earlier copies down, while source rows 2 to 4 keep their
                    ' indexes.
                    Dim rw2 As Integer = NumRws
                    CurTbl.InsertRows(rw2, CurTbl.RowHeight(rw1), 1)
                    For c As Integer = 0 To NumCol - 1
                        Dim cd As ObjectId = CurTbl.BlockTableRecordId(rw1, c)
                        If cd.IsValid Then CurTbl.SetBlockTableRecordId(rw2, c, cd, False)
                        CurTbl.SetAlignment(rw2, c, CurTbl.Alignment(rw1, c))
                        CurTbl.SetBackgroundColor(rw2, c, CurTbl.BackgroundColor(rw1, c))
                        CurTbl.SetContentColor(rw2, c, CurTbl.ContentColor(rw1, c))
                        CurTbl.SetTextHeight(rw2, c, CurTbl.TextHeight(rw1, c))
                        CurTbl.SetTextRotation(rw2, c, CurTbl.TextRotation(rw1, c))
                        ' Full precision keeps numeric text from being rounded when it is copied.
                        CurTbl.SetTextString(rw2, c, CurTbl.TextString(rw1, c, FormatOption.UseMaximumPrecision))
                        CurTbl.SetTextStyle(rw2, c, CurTbl.TextStyle(rw1, c))
                    Next
                Next
                ' With a title and three data rows, this removes rows 2 to 4 and leaves the copies
                ' directly under the header.
                Call CurTbl.DeleteRows(HdrRow + 1, dt.Rows.Count)
            End Using
            Call CurTrs.Commit()
        End Using
        Me.Close()
    End Sub

    Private Sub Cancel_Click(sender As Object, e As EventArgs) Handles Cancel.Click
        Me.Close()
    End Sub

    Private Sub TblSel_Click(sender As Object, e As EventArgs) Handles TblSel.Click
        Dim OptTbl As PromptEntityOptions = New PromptEntityOptions(vbCrLf & "DS> Select Existing Table:")
        OptTbl.SetRejectMessage(vbCrLf & "Select only table objects !!!")
        OptTbl.AddAllowedClass(GetType(Table), True)
        OptTbl.AllowObjectOnLockedLayer = True
        Dim RetTbl As PromptEntityResult = ActEdt.GetEntity(OptTbl)

        If RetTbl.Status <> PromptStatus.OK Then Exit Sub

        ' Kept for Accept_Click, which reopens the table from this id.
        TblOid = RetTbl.ObjectId

        Using CurTrs = ActDbs.TransactionManager.StartTransaction

            Dim CurTbl As Table = TblOid.GetObject(OpenMode.ForRead)
            ' Shows the full row and column counts, including title and header rows.
            TblRes.Text = "(" & CurTbl.Rows.Count.ToString & ") Rows x ((" & CurTbl.Columns.Count.ToString & ") Columns"

            ' Suppressed headers are refused and OK stays off, so the header always sits in row 1,
            ' or row 0 when the title is suppressed.
            If CType(CurTrs.GetObject(CurTbl.TableStyle, OpenMode.ForRead), TableStyle).IsHeaderSuppressed Then
                MsgBox("Table Header Suppressed", vbExclamation, Me.Text)
                Accept.Enabled = False
                Exit Sub
            End If
            Sp1Val.Items.Clear()
            Sp2Val.Items.Clear()
            Sp3Val.Items.Clear()
            Dim HdrRow As Integer = IIf(CType(CurTrs.GetObject(CurTbl.TableStyle, OpenMode.ForRead), TableStyle).IsTitleSuppressed, 0, 1)
            For c As Long = 0 To CurTbl.Columns.Count - 1
                Dim hd As String = CurTbl.TextString(HdrRow, c, FormatOption.FormatOptionNone)
                Sp1Val.Items.Add(hd)
                Sp2Val.Items.Add(hd)
                Sp3Val.Items.Add(hd)
            Next

            SrtFrm.Enabled = True
            Accept.Enabled = True
            Accept.Focus()

        End Using

    End Sub

    Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If DarkTheme(ActEdt) Then
            Call GenForms.SetDark(Me, AppUseBlu)
        End If
        TblSel.Focus()
    End Sub

    Private Sub ShoHlp_Click(sender As Object, e As EventArgs) Handles ShoHlp.Click
        ' ObjKey chooses the help topic for this form.
        Call ShowHelp(ActEdt, ObjKey)
    End Sub

End Class
