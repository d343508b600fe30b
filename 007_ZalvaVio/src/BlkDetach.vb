' Opens each drawing listed in PrcGrd without showing it and finds the block definitions named in
' BlkNam. It erases their references that sit directly in a layout, and erases a definition only
' when no other block definition holds a reference to it. PrcAdd_Click and PrcNew_Click build the
' list, and Accept_Click walks it in order, echoing a count for each file. The progress bar
' advances whether a file succeeds or fails, and a file is written back only when something was
' removed.
Imports System.IO
Imports DotNetSupp
Imports Teigha.DatabaseServices

''' <summary>
''' Dialog that removes the named blocks from every drawing listed in PrcGrd: their references in
''' model and paper space are erased, then their definitions when nothing else uses them. Each
''' changed drawing is kept as a .bak beside it before it is saved.
''' </summary>
Public Class BlkDetach

    Private ObjKey As String = "BlkMulDet"

    Private Sub Accept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Accept.Click
        ' Block names are separated by commas and matched without regard to case.
        Dim BlkLst As New List(Of String)
        ' For example, " A, b ,,C" gives A, B and C; empty and blank entries are dropped.
        For Each TmpNam In BlkNam.Text.Split(","c)
            If IsValid(TmpNam.Trim) Then BlkLst.Add(TmpNam.Trim.ToUpper)
        Next
        If PrcGrd.RowCount = 0 Or BlkLst.Count = 0 Then
            MsgBox("Drawings and Block Names Cannot be Blank!", MsgBoxStyle.Exclamation, Me.Text)
            Exit Sub
        End If
        ProgressInit(ActEdt, "Processing: ", PrcGrd.RowCount)
        For Irow As Integer = 0 To PrcGrd.RowCount - 1
            Dim Fnam As String = Path.Combine(CStr(PrcGrd.Item(1, Irow).Value), CStr(PrcGrd.Item(0, Irow).Value))
            Try
                Dim DetCnt As Integer = 0
                ' With these arguments the database starts empty and is not tied to an open
                ' document. ReadDwgFile then fills it from disk, and FileShare.ReadWrite lets a
                ' drawing that is open elsewhere still be read.
                Using db As Database = New Database(False, True)
                    db.ReadDwgFile(Fnam, FileShare.ReadWrite, False, Nothing)
                    Using tr As Transaction = db.TransactionManager.StartTransaction()
                        Dim bt As BlockTable = tr.GetObject(db.BlockTableId, OpenMode.ForRead)
                        Dim DetLst As New List(Of ObjectId)
                        For Each id_btr As ObjectId In bt
                            Dim btr As BlockTableRecord = tr.GetObject(id_btr, OpenMode.ForRead)
                            ' Layouts are excluded, so model and paper space can never be removed,
                            ' even if their names are typed.
                            If Not btr.IsLayout AndAlso BlkLst.Contains(btr.Name.ToUpper) Then DetLst.Add(id_btr)
                        Next
                        If DetLst.Count > 0 Then
                            ' Only model and paper space are scanned, as XrefDetach does; a
                            ' definition still used inside another block is kept.
                            Dim UseLst As New List(Of ObjectId)
                            ' Every record is walked. A matching reference directly in a layout is
                            ' erased and counted, while one inside any other definition only marks
                            ' its definition as still in use.
                            For Each id_btr As ObjectId In bt
                                Dim btr As BlockTableRecord = tr.GetObject(id_btr, OpenMode.ForRead)
                                For Each id_ent As ObjectId In btr
                                    Dim br As BlockReference = TryCast(tr.GetObject(id_ent, OpenMode.ForRead), BlockReference)
                                    If br Is Nothing OrElse Not DetLst.Contains(br.BlockTableRecord) Then Continue For
                                    If btr.IsLayout Then
                                        br.UpgradeOpen()
                                        br.Erase()
                                        DetCnt += 1
                                    Else
                                        UseLst.Add(br.BlockTableRecord)
                                    End If
                                Next
                            Next
                            ' For example, with two references in model space and one inside
                            ' another block, DetCnt becomes 2 and the definition stays.
                            For Each id_btr As ObjectId In DetLst
                                If Not UseLst.Contains(id_btr) Then
                                    tr.GetObject(id_btr, OpenMode.ForWrite).Erase()
                                    DetCnt += 1
                                End If
                            Next
                        End If
                        ' Without a match the transaction is disposed uncommitted and the file is
                        ' neither backed up nor saved.
                        If DetCnt > 0 Then
                            tr.Commit()
                            ' The untouched file is copied to .bak, replacing any earlier backup,
                            ' before anything is written.
                            Dim BakNam As String = Path.ChangeExtension(Fnam, ".bak")
                            File.Delete(BakNam)
                            File.Copy(Fnam, BakNam)
                            ' Reads in whatever is still pending from the file and releases it, so
                            ' the original can be deleted below.
                            db.CloseInput(True)
                            Dim TmpNam As String = Path.ChangeExtension(Fnam, ".tmp")
                            ' Saving to .tmp first removes the original only after the new file is
                            ' fully written; if SaveAs throws, both the original and its .bak
                            ' remain.
                            db.SaveAs(TmpNam, DwgVersion.Current)
                            File.Delete(Fnam)
                            File.Move(TmpNam, Fnam)
                        End If
                    End Using
                End Using
                EchoString(ActEdt, "DS> [" & DetCnt & "] Blocks/Inserts Removed: [" & Fnam & "]", True)
            Catch exi As System.Exception
                ' A failure is reported and the loop carries on with the next file.
                EchoString(ActEdt, "DS> Error Processing: [" & Fnam & "]", True)
            End Try
            ProgressBump(ActEdt)
        Next
        ProgressStop(ActEdt)
        Me.Close()
    End Sub

    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
        Me.Close()
    End Sub

    Private Sub PrcAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrcAdd.Click
        Using DB As New OpenFileDialog
            DB.Filter = "CAD Drawing Files (*.dwg)|*.dwg"
            DB.Title = "Select Drawings to Process"
            DB.Multiselect = True
            If DB.ShowDialog() = DialogResult.OK Then
                For Each Fnam As String In DB.FileNames
                    ' Each row holds the file name, then its folder, in the column order
                    ' Accept_Click reads back.
                    PrcGrd.Rows.Add(Path.GetFileName(Fnam), Path.GetDirectoryName(Fnam))
                Next
            End If
        End Using
    End Sub

    Private Sub PrcNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrcNew.Click
        PrcGrd.Rows.Clear()
    End Sub

    Private Sub ShoHlp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShoHlp.Click
        ShowHelp(ActEdt(), ObjKey)
    End Sub

    Private Sub MainForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If DarkTheme(ActEdt()) Then
            SetDark(Me, AppUseBlu)
        End If
    End Sub
End Class
