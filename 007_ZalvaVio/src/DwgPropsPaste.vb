' Pastes drawing summary properties from clipboard text into the active drawing's database. On
' load, the form restores each property checkbox from the registry. It keeps the clipboard text,
' and enables Accept only when that text starts with the ClipVers marker. Accept walks that text
' line by line, copies only the checked properties into a summary-info builder, and writes the
' result back inside one transaction. Closing the form by any route stores the checkbox states for
' next time.
Imports Bricscad.ApplicationServices
Imports Bricscad.EditorInput
Imports Teigha.DatabaseServices
Imports Teigha.Runtime

Public Class DwgPropsPaste

    ''' <summary>
    ''' Filled in MainForm_Load and read by Accept_Click; stays empty when the clipboard holds no
    ''' text.
    ''' </summary>
    Private ClpStr As String = "" ' Clipboard Text
    ''' <summary>
    ''' Shared key for the registry section holding the checkbox states and for the help topic.
    ''' </summary>
    Private ObjKey As String = "DwgPrpClp"

    Private Sub Accept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Accept.Click

        Dim acCurDb As Database
        acCurDb = Application.DocumentManager.MdiActiveDocument.Database

        Using actrans As Transaction = acCurDb.TransactionManager.StartTransaction
            ' The builder starts as a copy of the current summary, so properties that are
            ' unchecked or absent from the clipboard keep their present values.
            Dim acSum As New DatabaseSummaryInfoBuilder(acCurDb.SummaryInfo)
            Dim S As String
            For Each S In ClpStr.Split(Environment.NewLine)
                ' Each line is read as Key¦Value, with stray CR and LF stripped so the key
                ' compares exactly; "Title¦Plan A" sets Title to "Plan A". The ClipVers header
                ' matches no key and is skipped.
                Dim SS() As String = S.Replace(vbLf, "").Replace(vbCr, "").Split("¦")
                If PstAut.Checked = True Then
                    If SS(0) = "Author" Then acSum.Author = SS(1)
                End If
                If PstCom.Checked = True Then
                    If SS(0) = "Comments" Then acSum.Comments = SS(1)
                End If
                If PstHlb.Checked = True Then
                    If SS(0) = "HyperlinkBase" Then acSum.HyperlinkBase = SS(1)
                End If
                If PstKey.Checked = True Then
                    If SS(0) = "Keywords" Then acSum.Keywords = SS(1)
                End If
                If PstLsb.Checked = True Then
                    If SS(0) = "LastSavedBy" Then acSum.LastSavedBy = SS(1)
                End If
                If PstRev.Checked = True Then
                    If SS(0) = "RevisionNumber" Then acSum.RevisionNumber = SS(1)
                End If
                If PstSub.Checked = True Then
                    If SS(0) = "Subject" Then acSum.Subject = SS(1)
                End If
                If PstTit.Checked = True Then
                    If SS(0) = "Title" Then acSum.Title = SS(1)
                End If
                If PstCus.Checked = True Then
                    If SS(0) = "Custom" Then
                        ' Custom values carry a second level, name|value, so "Custom¦Client|North"
                        ' sets custom property Client to North.
                        Dim SSS() As String = SS(1).Split("|")
                        Dim tempTable As IDictionary = acSum.CustomPropertyTable
                        ' An existing custom name is overwritten rather than added again, since
                        ' IDictionary.Add rejects a key that is already present.
                        If tempTable.Contains(SSS(0)) Then
                            tempTable(SSS(0)) = SSS(1)
                        Else
                            tempTable.Add(SSS(0), SSS(1))
                        End If
                    End If
                End If
            Next
            ' The builder is converted back into summary info and assigned to the database before
            ' the commit.
            acCurDb.SummaryInfo = acSum.ToDatabaseSummaryInfo()
            actrans.Commit()
        End Using
        Me.Close()
    End Sub

    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
        Me.Close()
    End Sub

    Private Sub Help_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Help.Click
        SupExtEditor.ShowHelp(SupExtEditor.ActEdt, ObjKey)
    End Sub

    ''' <summary>
    ''' Runs whether the form is closed by Accept, Cancel, Escape or the window's close box, so the
    ''' checkbox choices persist however it is dismissed.
    ''' </summary>
    Private Sub MainForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", ObjKey, "PstAut", PstAut.Checked)
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", ObjKey, "PstCom", PstCom.Checked)
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", ObjKey, "PstCus", PstCus.Checked)
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", ObjKey, "PstHlb", PstHlb.Checked)
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", ObjKey, "PstKey", PstKey.Checked)
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", ObjKey, "PstLsb", PstLsb.Checked)
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", ObjKey, "PstRev", PstRev.Checked)
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", ObjKey, "PstSub", PstSub.Checked)
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", ObjKey, "PstTit", PstTit.Checked)
    End Sub

    Private Sub MainForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then Me.Close()
    End Sub

    Private Sub MainForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        If SupExtEditor.DarkTheme(SupExtEditor.ActEdt) Then DotNetSupp.GenForms.SetDark(Me, AppSupport.AppUseBlu)

        ' A setting that has not been saved yet defaults to checked for every property except
        ' LastSavedBy, which defaults to off.
        PstAut.Checked = CBool(DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", ObjKey, "PstAut", True))
        PstCom.Checked = CBool(DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", ObjKey, "PstCom", True))
        PstCus.Checked = CBool(DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", ObjKey, "PstCus", True))
        PstHlb.Checked = CBool(DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", ObjKey, "PstHlb", True))
        PstKey.Checked = CBool(DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", ObjKey, "PstKey", True))
        PstLsb.Checked = CBool(DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", ObjKey, "PstLsb", False))
        PstRev.Checked = CBool(DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", ObjKey, "PstRev", True))
        PstSub.Checked = CBool(DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", ObjKey, "PstSub", True))
        PstTit.Checked = CBool(DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", ObjKey, "PstTit", True))

        ' Clipboard text without the ClipVers prefix is still kept in ClpStr, but this code does
        ' not enable Accept for it.
        If Clipboard.ContainsText = True Then
            ClpStr = Clipboard.GetText
            If ClpStr.StartsWith("ClipVers") = True Then Accept.Enabled = True
        End If
        ' Lets the form see Escape in MainForm_KeyDown before the focused control does.
        Me.KeyPreview = True
    End Sub
End Class
