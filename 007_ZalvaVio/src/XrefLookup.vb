Imports System.IO
Imports Teigha.DatabaseServices
Imports DotNetSupp

''' <summary>
''' Reverse xref lookup (XrfRevRef): searches the drawings of a folder for those that attach the
''' active drawing as an external reference, and lists them.
''' </summary>
Public Class XrefLookup

  ''' <summary>
  ''' Registry key under which the folder and the subfolder choice are kept between uses of the
  ''' dialog.
  ''' </summary>
  Dim ObjKey As String = "XrfRevRef"

  Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
    Close()
  End Sub

  Private Sub FolSel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FolSel.Click
    ' The browser opens at the folder typed in the box; cancelling leaves the box as it was.
    Using FolDlg As New System.Windows.Forms.FolderBrowserDialog With {.SelectedPath = FolNam.Text}
      If FolDlg.ShowDialog = System.Windows.Forms.DialogResult.OK Then FolNam.Text = FolDlg.SelectedPath
    End Using
  End Sub

  Private Sub MainForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    ' Runs on every close, including Cancel, so the last folder typed is remembered even without a
    ' search.
    GenRegistry.RegPutValue("ZalvaVio", ObjKey, "FolNam", FolNam.Text)
    GenRegistry.RegPutValue("ZalvaVio", ObjKey, "SubFol", SubFol.Checked)
  End Sub

  Private Sub MainForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    If SupExtEditor.DarkTheme(SupExtEditor.ActEdt) Then GenForms.SetDark(Me, AppSupport.AppUseBlu)
    Dim DwgNam As String = SupExtDatabase.ActDbs.Filename
    ' With nothing saved yet, the default is the active drawing's folder, or an empty box when the
    ' drawing has no valid file name.
    FolNam.Text = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "FolNam", If(GenStrings.IsValid(DwgNam), Path.GetDirectoryName(DwgNam), ""))
    SubFol.Checked = CBool(GenRegistry.RegGetValue("ZalvaVio", ObjKey, "SubFol", False))
  End Sub

  Private Sub Search_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Search.Click
    ' The list is cleared first, so a search that stops at either check below leaves it empty.
    ResLst.Items.Clear()
    Dim DwgNam As String = SupExtDatabase.ActDbs.Filename
    If Not GenStrings.IsValid(DwgNam) Then
      SupExtEditor.EchoString(SupExtEditor.ActEdt, vbLf & "DS> Drawing must be Saved First !!!", True)
      Exit Sub
    End If
    If Not Directory.Exists(FolNam.Text) Then
      SupExtEditor.EchoString(SupExtEditor.ActEdt, vbLf & "DS> Folder not Found [" & FolNam.Text & "]", True)
      Exit Sub
    End If
    ' Names are compared as full paths ignoring case, so different spellings of the same file
    ' still match.
    Dim DwgFul As String = Path.GetFullPath(DwgNam)
    For Each FilNam As String In Directory.GetFiles(FolNam.Text, "*.dwg", If(SubFol.Checked, SearchOption.AllDirectories, SearchOption.TopDirectoryOnly))
      ' The active drawing itself is skipped, so it is never read as a side database.
      If String.Equals(Path.GetFullPath(FilNam), DwgFul, StringComparison.OrdinalIgnoreCase) Then Continue For
      Try
        ' Each drawing is read into a side database, never opened in the editor.
        Using SidDbs As New Database(False, True)
          SidDbs.ReadDwgFile(FilNam, FileShare.Read, False, Nothing)
          Using Tx As Transaction = SidDbs.TransactionManager.StartTransaction
            Dim BlkTbl As BlockTable = Tx.GetObject(SidDbs.BlockTableId, OpenMode.ForRead)
            For Each BtrId As ObjectId In BlkTbl
              Dim CurBtr As BlockTableRecord = Tx.GetObject(BtrId, OpenMode.ForRead)
              If Not (CurBtr.IsFromExternalReference OrElse CurBtr.IsFromOverlayReference) Then Continue For
              Dim XrfNam As String = CurBtr.PathName
              ' A relative xref path is resolved from the searched file's own name, not from the
              ' active drawing's.
              If GenSystem.IsRelativeName(XrfNam) Then XrfNam = GenSystem.GetRelativeRev(FilNam, XrfNam)
              If String.Equals(Path.GetFullPath(XrfNam), DwgFul, StringComparison.OrdinalIgnoreCase) Then
                ResLst.Items.Add(FilNam)
                ' One match is enough, so a drawing that attaches this file several times is
                ' listed only once.
                Exit For
              End If
            Next
            Tx.Commit()
          End Using
        End Using
      Catch Exc As System.Exception
        ' Any exception while reading or scanning one file is reported, and the search continues
        ' with the next file.
        SupExtEditor.EchoString(SupExtEditor.ActEdt, vbLf & "DS> Error Reading [" & FilNam & "]", True)
      End Try
    Next
    ' The count is taken from the result list, so it is the number of drawings found, not the
    ' number of attachments.
    SupExtEditor.EchoString(SupExtEditor.ActEdt, vbLf & "DS> (" & ResLst.Items.Count & ") Drawings Reference " & Path.GetFileName(DwgNam), True)
  End Sub

End Class
