Imports Bricscad.ApplicationServices
Imports Bricscad.EditorInput
Imports Teigha.DatabaseServices

' Layout commands: LyoDelAll.
Public Module LyoCmdUtils

  ' LyoDelAll: deletes every paper-space layout of the drawing after a Yes; model space stays.
  Public Sub DeleteAll()
    Dim LyoLst As List(Of String) = SupExtEditor.LayoutList(SupExtEditor.ActEdt)
    LyoLst.RemoveAll(Function(Nam) String.Equals(Nam, "Model", StringComparison.OrdinalIgnoreCase))
    If LyoLst.Count = 0 Then
      SupExtEditor.EchoString(SupExtEditor.ActEdt, vbLf & "DS> No Layouts to Delete !!!", True)
      Exit Sub
    End If
    Dim KeyOpt As New PromptKeywordOptions(vbLf & "DS> Delete " & LyoLst.Count & " Layout(s) ?")
    KeyOpt.Keywords.Add("Yes")
    KeyOpt.Keywords.Add("No")
    KeyOpt.Keywords.Default = "No"
    Dim KeyRes As PromptResult = SupExtEditor.ActEdt.GetKeywords(KeyOpt)
    If KeyRes.Status <> PromptStatus.OK OrElse KeyRes.StringResult <> "Yes" Then Exit Sub
    For Each LyoNam As String In LyoLst
      SupExtEditor.LayoutDelete(SupExtEditor.ActEdt, LyoNam)
    Next
    SupExtEditor.EchoString(SupExtEditor.ActEdt, vbLf & "DS> " & LyoLst.Count & " Layout(s) Deleted", True)
  End Sub

End Module
