Imports Teigha.DatabaseServices
Imports DotNetSupp

''' <summary>
''' Quick save of the drawing's layer settings as a named layer state (LayStaQui). A state of the
''' same name is replaced.
''' </summary>
Public Class LayStateQsave

  Dim ObjKey As String = "LayStaQui"

  Private Sub Accept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Accept.Click
    ' Surrounding spaces are trimmed, so " A " and "A" save as the same state.
    Dim StaTxt As String = StaNam.Text.Trim
    If Not GenStrings.IsValid(StaTxt) Then
      SupExtEditor.EchoString(SupExtEditor.ActEdt, vbLf & "DS> Layer State Name Required !!!", True)
      Exit Sub
    End If
    Using DtbMgr As LayerStateManager = SupExtDatabase.ActDbs.LayerStateManager
      ' Deleting an existing state of the same name first lets SaveLayerState write the new one in
      ' its place.
      If DtbMgr.HasLayerState(StaTxt) Then DtbMgr.DeleteLayerState(StaTxt)
      ' All layer properties are saved, with no viewport.
      DtbMgr.SaveLayerState(StaTxt, LayerStateMasks.All, ObjectId.Null)
    End Using
    SupExtEditor.EchoString(SupExtEditor.ActEdt, vbLf & "DS> Layer State [" & StaTxt & "] Saved", True)
    ' The dialog closes only after a successful save; an invalid name leaves it open for
    ' correction.
    Close()
  End Sub

  Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
    Close()
  End Sub

  Private Sub MainForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    If SupExtEditor.DarkTheme(SupExtEditor.ActEdt) Then GenForms.SetDark(Me, AppSupport.AppUseBlu)
    ' The suggested name is the current year, month and day, then the hour and minute on a 24-hour
    ' clock. Two saves within the same minute get the same default, and the second replaces the
    ' first.
    StaNam.Text = "State-" & Format(Now, "yyyyMMdd-HHmm")
  End Sub

End Class
