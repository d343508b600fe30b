' Lists the active drawing's saved layer states in a form and restores whichever one the user
' picks. On load the form turns dark when DarkTheme reports true for the editor, subscribes to
' document switches and fills the list. Each switch refills the list from the newly current
' drawing, and disposal unsubscribes.
Imports Bricscad.ApplicationServices
Imports Teigha.DatabaseServices
Public Class DisFltLayerState
    Private Sub DocChanged(ByVal sender As System.Object, ByVal e As Bricscad.ApplicationServices.DocumentCollectionEventArgs)
        UpdateList()
    End Sub
    Private Sub MainForm_Disposed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Disposed
        ' Unsubscribing here stops the document manager from calling UpdateList on a disposed
        ' form.
        RemoveHandler Application.DocumentManager.DocumentBecameCurrent, AddressOf DocChanged
    End Sub
    Private Sub MainForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If DarkTheme(ActEdt()) Then
            DotNetSupp.GenForms.SetDark(Me, AppUseBlu)
        End If
        AddHandler Application.DocumentManager.DocumentBecameCurrent, AddressOf DocChanged
        UpdateList()
    End Sub
    Private Sub UpdateList()
        StaLst.Items.Clear()
        ' The blank first entry is selected before any names are added, so the list starts with no
        ' layer state chosen.
        StaLst.Items.Add("")
        StaLst.SelectedIndex = 0
        Dim adb As Database = Application.DocumentManager.MdiActiveDocument.Database
        Using adbtr As Transaction = adb.TransactionManager.StartTransaction()
            Try
                ' Passing False asks for the dictionary without creating it; if that fails, the
                ' catch leaves only the blank entry.
                Using lsdict As DBDictionary = CType(adbtr.GetObject(adb.LayerStateManager.LayerStatesDictionaryId(False), OpenMode.ForRead), DBDictionary)
                    If lsdict.Count > 0 Then
                        For Each dictEntry As DBDictionaryEntry In lsdict
                            StaLst.Items.Add(dictEntry.Key.ToString)
                        Next
                    End If
                End Using
            Catch ex As Exception
                Return
            End Try
        End Using
    End Sub
    Private Sub StaLst_SelectedIndexChanged(sender As Object, e As EventArgs) Handles StaLst.SelectedIndexChanged
        If IsValid(StaLst.Text) Then
            Dim adb As Database = Application.DocumentManager.MdiActiveDocument.Database
            Using GS_LayerStateManager As LayerStateManager = adb.LayerStateManager
                ' The document is locked because restoring writes to the drawing's layers;
                ' ObjectId.Null targets no viewport.
                Using GS_docLoc As DocumentLock = Application.DocumentManager.MdiActiveDocument.LockDocument
                    GS_LayerStateManager.RestoreLayerState(StaLst.Text,
                            ObjectId.Null,
                            0,
                            CType(1023, LayerStateMasks))
                    ActEdt().Regen()
                End Using
            End Using
        End If
    End Sub

End Class
