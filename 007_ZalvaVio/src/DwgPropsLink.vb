' Walks a user-supplied list of drawing files and writes a status for each into the list's grid,
' using a form whose tag grid is filled from the attribute definitions in the active drawing's
' model space. Each file is checked for existence, a lock file, the read-only attribute and its
' version, then opened in a side database with no document. It is saved back only when the found
' flag is set, with an optional backup and an optional restored write time. PrcAct is the shared
' run flag: StartStop_Click sets it, and DoProcess rechecks it on each row. The two option
' checkboxes are restored from the registry on load and stored on close.
Imports Bricscad.ApplicationServices
Imports Teigha.Runtime
Imports Bricscad.EditorInput
Imports Teigha.Geometry
Imports Teigha.DatabaseServices
Imports ZalvaVio.SupExtEditor
Imports ZalvaVio.SupExtDatabase
Imports DotNetSupp.GenForms
Imports System.Environment
Imports System.IO
Imports System.Threading


Public Class DwgPropsLink

    ''' <summary>
    ''' DoProcess yields through DoEvents, so a second StartStop click can clear this flag, and the
    ''' loop then stops before the next file.
    ''' </summary>
    Dim PrcAct As Boolean = False                       ' Processing Active
    Dim ObjKey As String = "DwgPrpLnk"

    Private Sub DoProcess()

        ' An unchecked box and an empty list both end with the same message and change no row.
        If BlkChk.Checked Then
            If DwgLst.PrcLst.Rows.Count > 0 Then

                Dim FilCnt As Integer = 0

                For Row = 0 To DwgLst.PrcLst.Rows.Count - 1 Step 1
                    Dim Ste As String = ""
                    ' Leaving here gives the remaining rows no status and skips the column resize.
                    If Not PrcAct Then Exit Sub

                    DwgLst.PrcLst.Rows(Row).Selected = True
                    DwgLst.PrcLst.FirstDisplayedScrollingRowIndex = Row
                    ' Lets the grid repaint the selected row and lets a Stop click reach
                    ' StartStop_Click.
                    DotNetSupp.GenSystem.DoEvents()

                    Dim DwgNam As String = DwgLst.PrcLst.Rows(Row).Cells(0).Value

                    ' The first failing check wins, so a read-only drawing that also has a .dwl
                    ' lock reports the lock; any non-empty Ste means the file is never opened.
                    If Not File.Exists(DwgNam) Then
                        Ste = "Skipped, Drawing File Missing!"
                    ElseIf File.Exists(Path.ChangeExtension(DwgNam, ".dwl")) Then
                        Ste = "Skipped, Drawing Lock Found!"
                    ElseIf (File.GetAttributes(DwgNam) And FileAttributes.ReadOnly) = FileAttributes.ReadOnly Then
                        Ste = "Skipped, Drawing is Read Only!"
                    ElseIf DwgVersInt(DwgNam) > VersionNum(ActEdt) Then
                        Ste = "Skipped, Drawing Version Higher!"
                    End If

                    If Ste.Length = 0 Then
                        Dim Fnd As Boolean = False                              ' Drawing Found (in Database)

                        ' False and True mean no default drawing is built and the database has no
                        ' document, so it can be read and saved without opening a window.
                        Using PrcDwg As New Database(False, True)
                        ' The time is taken before reading so the original timestamp can be put
                        ' back after the file is replaced.
                        Dim DwgTim = Directory.GetLastWriteTime(DwgNam)
                        PrcDwg.ReadDwgFile(DwgNam, FileShare.ReadWrite, False, Nothing)

                        Using ActTrn As Transaction = PrcDwg.TransactionManager.StartTransaction
                            ' Points the working database back at the active document so later
                            ' editor calls do not act on the side database.
                            HostApplicationServices.WorkingDatabase = Application.DocumentManager.MdiActiveDocument.Database

                            DotNetSupp.GenSystem.DoEvents()

                            ActTrn.Commit()

                            ' Save Drawing and Replace (Only When Completed without Error)

                            If Fnd Then
                                If DwgBak.Checked Then
                                    ' The .bak is deleted first because File.Copy will not
                                    ' overwrite it; the delete does not fail when no backup exists
                                    ' yet.
                                    Dim DwgBak = Path.ChangeExtension(DwgNam, ".bak")
                                    File.Delete(DwgBak)
                                    File.Copy(DwgNam, DwgBak)
                                End If

                                PrcDwg.RetainOriginalThumbnailBitmap = True
                                ' The temp file sits in the drawing's own folder, so the final
                                ' File.Move is a rename on the same volume.
                                Dim DwgTmp As String = Path.GetDirectoryName(DwgNam) & "\" &
                                                       Path.GetFileNameWithoutExtension(DwgNam) & ".tmp"

                                ' The original is deleted only after this save returns, so a
                                ' failed save leaves the drawing untouched.
                                PrcDwg.SaveAs(DwgTmp, DwgVersion.Current)
                                File.Delete(DwgNam)
                                File.Move(DwgTmp, DwgNam)

                                If PreDat.Checked Then
                                    Directory.SetLastWriteTime(DwgNam, DwgTim)
                                End If
                                Ste = "Processed, Drawing File Updated!"
                            End If

                        End Using
                        End Using

                    End If

                    ' Column 3 holds the status text and column 0 the full path.
                    DwgLst.PrcLst.Rows(Row).Cells(3).Value = Ste
                    FilCnt += 1

                Next

                DwgLst.PrcLst.AutoResizeColumns()

            Else
                MsgBox("Nothing to Do !!!", MsgBoxStyle.Exclamation, Text)
            End If

        Else
            MsgBox("Nothing to Do !!!", MsgBoxStyle.Exclamation, Text)
        End If
    End Sub

    Private Sub MainForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        ' Stored under ZalvaVio\AppGenSet and read back in MainForm_Load.
        DotNetSupp.GenRegistry.RegPutValue(("ZalvaVio"), "AppGenSet", "DwgBak", DwgBak.Checked)
        DotNetSupp.GenRegistry.RegPutValue(("ZalvaVio"), "AppGenSet", "PreDat", PreDat.Checked)

    End Sub

    Private Sub MainForm_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' This works from any focused control because Load sets KeyPreview.
        If e.KeyCode = Keys.Escape Then Me.Close()
    End Sub

    Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles Me.Load

        If ZalvaVio.SupExtEditor.DarkTheme(ZalvaVio.SupExtEditor.ActEdt) Then SetDark(Me, AppSupport.AppUseBlu)

        ' On first run, backup defaults to on and date preservation to off.
        DwgBak.Checked = DotNetSupp.GenRegistry.RegGetValue(("ZalvaVio"), "AppGenSet", "DwgBak", True)
        PreDat.Checked = DotNetSupp.GenRegistry.RegGetValue(("ZalvaVio"), "AppGenSet", "PreDat", False)

        DwgLst.PrcLst.Columns("StaOne").Visible = False
        DwgLst.PrcLst.Columns("StaTwo").Visible = False

        ' Tags are listed only for a drawing that has been saved under a name; otherwise Start
        ' stays disabled.
        If SupExtEditor.Titled(SupExtEditor.ActEdt()) Then
            Dim Nam = Application.GetSystemVariable("DWGNAME")
            BlkNam.Text = Path.GetFileNameWithoutExtension(Nam)

            Using DwgTrn = ActDbs.TransactionManager.StartTransaction
                Dim BlkTbl = ModelSpace(ActDbs, OpenMode.ForWrite)
                Dim BlkTbo As Entity
                ' Only loose attribute definitions in model space are collected, each added as a
                ' row checked by default.
                For Each ObjInt As ObjectId In BlkTbl
                    BlkTbo = DwgTrn.GetObject(ObjInt, OpenMode.ForRead, False, True)
                    ' The exact type-name match means only AttributeDefinition objects become tag
                    ' rows.
                    If BlkTbo.GetType.Name = "AttributeDefinition" Then
                        Dim AttRed = DirectCast(BlkTbo, AttributeDefinition)
                        TagGrd.Rows.Add(True, AttRed.Tag)
                    End If

                Next

            End Using

            TagGrd.CurrentCell = Nothing
            ' Start is enabled only when at least one tag was found.
            If TagGrd.RowCount > 0 Then StartStop.Enabled = True


        End If

        KeyPreview = True

    End Sub

    Private Sub ShoHlp_Click(sender As Object, e As EventArgs) Handles ShoHlp.Click
        ShowHelp(ActEdt, ObjKey)

    End Sub

    ''' <summary>
    ''' While DoProcess runs, a click comes back in through DoEvents and takes the Else branch; the
    ''' first call then resumes and resets the text and flag itself.
    ''' </summary>
    Private Sub StartStop_Click(sender As Object, e As EventArgs) Handles StartStop.Click

        If Not PrcAct Then      ' Not Currently Processing, allow Process Start

            StartStop.Text = "Stop"                     ' Text Change to Stop
            PrcAct = True

            DoProcess()

            StartStop.Text = "Start"

            PrcFrm.Text = "Processing"
            PrcAct = False

        Else                    ' Currently Processing, allow Process Stop

            StartStop.Text = "Start"

            PrcFrm.Text = "Processing"
            PrcAct = False
        End If

    End Sub

End Class
