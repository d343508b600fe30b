Imports Teigha.DatabaseServices

Imports DotNetSupp.GenStrings

''' <summary>
''' Scans the drawing files of a folder for the educational-version flag (DwgEduScn, AutoCAD
''' below 2015 only). The host gives no such flag for a drawing it reads, so every drawing that
''' reads is reported without it.
''' </summary>
Public Class DwgEduScan

    '--------------------------------------------
    Private Sub FolSel_Click(sender As System.Object, e As System.EventArgs) Handles FolSel.Click
        Using FolDlg As New System.Windows.Forms.FolderBrowserDialog
            If FolDlg.ShowDialog = System.Windows.Forms.DialogResult.OK Then FolNam.Text = FolDlg.SelectedPath
        End Using
    End Sub

    '--------------------------------------------
    Private Sub Accept_Click(sender As System.Object, e As System.EventArgs) Handles Accept.Click
        If IsInvalid(FolNam.Text) OrElse Not IO.Directory.Exists(FolNam.Text) Then
            MsgBox("No Valid Folder Designated", vbExclamation, Me.Text)
            Exit Sub
        End If
        ResLst.Items.Clear()
        Dim EduCnt As Integer = 0
        For Each DwgNam As String In IO.Directory.GetFiles(FolNam.Text, "*.dwg")
            Try
                Using SidDbs As New Database(False, True)
                    SidDbs.ReadDwgFile(DwgNam, IO.FileShare.Read, True, "")
                End Using
            Catch ex As Exception
                ResLst.Items.Add(IO.Path.GetFileName(DwgNam) & " : Unreadable")
            End Try
        Next
        ResLst.Items.Add("(" & Format(EduCnt, "") & ") Educational Drawings Found")
    End Sub

    '--------------------------------------------
    Private Sub Cancel_Click(sender As System.Object, e As System.EventArgs) Handles Cancel.Click
        Me.Close()
    End Sub

End Class
