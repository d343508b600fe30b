Imports Teigha.DatabaseServices
Imports DotNetSupp

''' <summary>
''' Layout frame underlay (LyoFrmUnd): overlays one drawing (a title block frame) as an xref at 0,0
''' in the paper space of each layout checked. The xref is defined once and named after the file.
''' </summary>
Public Class LyoUnderlay

  Dim ObjKey As String = "LyoFrmUnd"

  Private Sub Accept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Accept.Click
    Dim FilNam As String = FilTxt.Text.Trim
    ' The path is trimmed before the check, and nothing in the drawing is touched when the file or
    ' the layout choice is missing.
    If Not IO.File.Exists(FilNam) Then
      SupExtEditor.EchoString(SupExtEditor.ActEdt, vbLf & "DS> Drawing File Not Found !!!", True)
      Exit Sub
    End If
    If LyoLst.CheckedItems.Count = 0 Then
      SupExtEditor.EchoString(SupExtEditor.ActEdt, vbLf & "DS> No Layout Selected !!!", True)
      Exit Sub
    End If
    Dim CurDbs As Database = SupExtDatabase.ActDbs
    ' The block name is the file name without its folder or extension, so "frame_a3.dwg" gives
    ' "frame_a3".
    Dim BlkNam As String = IO.Path.GetFileNameWithoutExtension(FilNam)
    ' The lock covers both transactions and the OverlayXref call, all of which write to the
    ' drawing.
    Using SupExtEditor.ActDoc.LockDocument
      Dim XrfIdn As ObjectId
      Using CurTrn As Transaction = CurDbs.TransactionManager.StartTransaction
        Dim BlkTbl As BlockTable = CurTrn.GetObject(CurDbs.BlockTableId, OpenMode.ForRead)
        ' Any existing block with this name is reused as it is. The file is therefore overlaid
        ' only when no block of that name exists yet.
        If BlkTbl.Has(BlkNam) Then XrfIdn = BlkTbl(BlkNam)
        CurTrn.Commit()
      End Using
      ' OverlayXref runs between the two transactions, after the first one has committed.
      If XrfIdn.IsNull Then XrfIdn = CurDbs.OverlayXref(FilNam, BlkNam)
      Using CurTrn As Transaction = CurDbs.TransactionManager.StartTransaction
        ' Each checked layout gets a new reference on every run, so accepting twice for the same
        ' layout leaves two frames there.
        For Each LyoNam As String In LyoLst.CheckedItems
          Dim CurLyo As Layout = CurTrn.GetObject(LayoutManager.Current.GetLayoutId(LyoNam), OpenMode.ForRead)
          Dim LyoBlk As BlockTableRecord = CurTrn.GetObject(CurLyo.BlockTableRecordId, OpenMode.ForWrite)
          ' The reference is placed at the origin with the constructor's default scale and
          ' rotation.
          Dim XrfRef As New BlockReference(Teigha.Geometry.Point3d.Origin, XrfIdn)
          LyoBlk.AppendEntity(XrfRef) : CurTrn.AddNewlyCreatedDBObject(XrfRef, True)
        Next
        CurTrn.Commit()
      End Using
    End Using
    SupExtEditor.EchoString(SupExtEditor.ActEdt, vbLf & "DS> [" & BlkNam & "] Placed In " & LyoLst.CheckedItems.Count & " Layout(s)", True)
    Close()
  End Sub

  Private Sub Browse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Browse.Click
    Using FilDlg As New System.Windows.Forms.OpenFileDialog With {.Filter = "Drawing (*.dwg)|*.dwg"}
      If FilDlg.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then FilTxt.Text = FilDlg.FileName
    End Using
  End Sub

  Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
    Close()
  End Sub

  Private Sub MainForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    If SupExtEditor.DarkTheme(SupExtEditor.ActEdt) Then GenForms.SetDark(Me, AppSupport.AppUseBlu)
    For Each LyoNam As String In SupExtEditor.LayoutList(SupExtEditor.ActEdt)
      ' Model space is left out of the list, because the frame goes only into paper-space layouts.
      If Not LyoNam.Equals("Model", StringComparison.OrdinalIgnoreCase) Then LyoLst.Items.Add(LyoNam)
    Next
  End Sub

End Class
