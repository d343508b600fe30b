''' <summary>
''' Deletes the drawing backup files (*.bak) and, when chosen, the automatic save files (*.sv$)
''' of a folder, with its subfolders when SubDir is checked. The folder starts as the drawing's
''' own.
''' </summary>
Partial Public Class DwgPurgeBak

    ''' <summary>
    ''' Fills the folder from the active drawing's path only when the box is empty, so a folder
    ''' already entered is kept.
    ''' </summary>
    Private Sub DwgPurgeBak_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If String.IsNullOrEmpty(FolNam.Text) Then FolNam.Text = DwgPath(ActEdt)
    End Sub

    Private Sub FolBrw_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FolBrw.Click
        Using FolDlg As New FolderBrowserDialog
            FolDlg.Description = "Select Folder"
            FolDlg.SelectedPath = FolNam.Text
            If FolDlg.ShowDialog(Me) = DialogResult.OK Then FolNam.Text = FolDlg.SelectedPath
        End Using
    End Sub

    Private Sub Accept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Accept.Click
        ' A missing or empty folder is reported and the form stays open.
        If Not IO.Directory.Exists(FolNam.Text) Then
            EchoString(ActEdt, "DS> Folder Not Found !!!", True)
            Exit Sub
        End If
        Dim SubDirs As IO.SearchOption = IIf(SubDir.Checked, IO.SearchOption.AllDirectories, IO.SearchOption.TopDirectoryOnly)
        Dim FilLst As New List(Of String)
        ' Each pattern is searched separately and appended to one list. With neither box checked,
        ' the list is empty and "0 Backup File(s) Deleted." is still reported.
        If BakFil.Checked Then FilLst.AddRange(IO.Directory.GetFiles(FolNam.Text, "*.bak", SubDirs))
        If SavFil.Checked Then FilLst.AddRange(IO.Directory.GetFiles(FolNam.Text, "*.sv$", SubDirs))
        Dim DelCnt As Integer = 0
        For Each FilNam As String In FilLst
            ' A file that fails to delete is reported and the loop goes on. DelCnt counts only
            ' successes, .sv$ files included: five found with one locked reports 4.
            Try
                IO.File.Delete(FilNam)
                DelCnt += 1
            Catch ex As System.Exception
                EchoString(ActEdt, "DS> Could not delete [" & FilNam & "]", True)
            End Try
        Next
        EchoString(ActEdt, "DS> " & DelCnt.ToString & " Backup File(s) Deleted.", True)
        Me.Close()
    End Sub

    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
        Me.Close()
    End Sub

End Class
