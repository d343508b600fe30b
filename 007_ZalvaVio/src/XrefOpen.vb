Imports System.IO
Imports Teigha.DatabaseServices
Imports DotNetSupp

''' <summary>
''' Lists the drawing's external references; the ticked ones whose files are found are queued in
''' AppSupport.OpnCol for XrfOpnDwg to open after the dialog closes.
''' </summary>
Public Class XrefOpen

  Dim ObjKey As String = "XrfOpnDwg"
  ''' <summary>Full file name of each listed xref, in list order.</summary>
  Dim XrfPth As New List(Of String)

  Private Sub Accept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Accept.Click
    If XrfLst.CheckedIndices.Count = 0 Then
      SupExtEditor.EchoString(SupExtEditor.ActEdt, vbLf & "DS> No Xrefs Selected !!!", True)
      Exit Sub
    End If
    For Each XrfIdx As Integer In XrfLst.CheckedIndices
      If File.Exists(XrfPth(XrfIdx)) Then
        AppSupport.OpnCol.Add(XrfPth(XrfIdx))
      Else
        SupExtEditor.EchoString(SupExtEditor.ActEdt, vbLf & "DS> Xref File not Found [" & XrfPth(XrfIdx) & "]", True)
      End If
    Next
    Close()
  End Sub

  Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
    Close()
  End Sub

  Private Sub MainForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    If SupExtEditor.DarkTheme(SupExtEditor.ActEdt) Then GenForms.SetDark(Me, AppSupport.AppUseBlu)
    Dim DwgNam As String = SupExtDatabase.ActDbs.Filename
    Using Tx As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
      Dim BlkTbl As BlockTable = Tx.GetObject(SupExtDatabase.ActDbs.BlockTableId, OpenMode.ForRead)
      For Each BtrId As ObjectId In BlkTbl
        Dim CurBtr As BlockTableRecord = Tx.GetObject(BtrId, OpenMode.ForRead)
        If Not (CurBtr.IsFromExternalReference OrElse CurBtr.IsFromOverlayReference) Then Continue For
        ' A relative path is taken from the drawing's folder.
        Dim FulNam As String = CurBtr.PathName
        If GenSystem.IsRelativeName(FulNam) AndAlso GenStrings.IsValid(DwgNam) Then FulNam = GenSystem.GetRelativeRev(DwgNam, FulNam)
        XrfPth.Add(FulNam)
        XrfLst.Items.Add(CurBtr.Name & "  (" & CurBtr.PathName & ")", False)
      Next
      Tx.Commit()
    End Using
  End Sub

End Class
