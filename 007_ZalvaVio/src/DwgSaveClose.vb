Imports Bricscad.ApplicationServices

''' <summary>
''' Saves or closes several open drawings at once (DwgSavMul, DwgClsMul). FrmOpt, set by the
''' command, is "Save" or "Close"; the open drawings are listed and the checked ones are processed.
''' When closing, SavChg saves each drawing that has a name before it is closed.
''' </summary>
Partial Public Class DwgSaveClose
    Private FrmMod As String = "Save"

    Private Sub DwgSaveClose_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        FrmMod = IIf(FrmOpt = "Close", "Close", "Save")
        FrmOpt = ""
        Me.Text = "ZalvaVio " & FrmMod & " Multiple Drawings"
        Accept.Text = FrmMod
        SavChg.Visible = (FrmMod = "Close")
        DwgLst.Items.Clear()
        For Each DwgNam As String In Documents(ActEdt)
            DwgLst.Items.Add(DwgNam, True)
        Next
    End Sub

    Private Sub Accept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Accept.Click
        If DwgLst.CheckedItems.Count = 0 Then
            EchoString(ActEdt, "DS> No Drawings Selected !!!", True)
            Exit Sub
        End If
        Dim DwgCnt As Integer = 0
        For Each DwgNam As String In DwgLst.CheckedItems.Cast(Of String).ToList
            For Each CurDoc As Document In Application.DocumentManager.Cast(Of Document).ToList
                If CurDoc.Name <> DwgNam Then Continue For
                If FrmMod = "Save" Then
                    If CurDoc.IsNamedDrawing Then
                        Using DocLck As DocumentLock = CurDoc.LockDocument
                            CurDoc.Database.SaveAs(CurDoc.Name, DwgVersion.Current)
                        End Using
                        DwgCnt += 1
                    Else
                        EchoString(ActEdt, "DS> [" & DwgNam & "] Is Untitled, Not Saved !!!", True)
                    End If
                Else
                    If SavChg.Checked AndAlso CurDoc.IsNamedDrawing Then
                        CurDoc.CloseAndSave(CurDoc.Name)
                    Else
                        CurDoc.CloseAndDiscard()
                    End If
                    DwgCnt += 1
                End If
            Next
        Next
        EchoString(ActEdt, "DS> " & DwgCnt.ToString & " Drawing(s) " & IIf(FrmMod = "Save", "Saved", "Closed") & "!", True)
        Me.Close()
    End Sub

    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
        Me.Close()
    End Sub

End Class
