' Lets the user pick dimension entities in the active drawing and overwrite their displayed text
' with one string built from five text boxes. Picking hides the form, runs a dimension-only
' selection, stores the ids in OidCol and enables Accept only when at least one was found. Accept
' writes the same composed text to every stored dimension inside one document lock and one
' transaction. The box contents are saved to the registry under ObjKey on close and restored on
' load.
Imports Bricscad.ApplicationServices
Imports Bricscad.EditorInput
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports DotNetSupp

Public Class DimOverride
    Dim OidCol As New List(Of ObjectId) ' List of Externally Selected Object Ids
    ''' <summary>
    ''' Serves both as the registry subkey for the saved texts and as the help topic key.
    ''' </summary>
    Dim ObjKey As String = "DimOvrAdd"

    Private Sub Accept_Click(sender As Object, e As EventArgs) Handles Accept.Click ' Accept Button
        If OidCol.Count > 0 Then ' If Something Selected
            Using DocLck As DocumentLock = Application.DocumentManager.MdiActiveDocument.LockDocument(), Trans As Transaction = Application.DocumentManager.MdiActiveDocument.Database.TransactionManager.StartTransaction
                For Each Oid As ObjectId In OidCol
                    Using Dim_ As Dimension = Trans.GetObject(Oid, OpenMode.ForWrite)
                        Dim DimTxt As String = ""
                        If GenStrings.IsValid(TopTxt.Text) Then
                            ' Each line break in the top box becomes \P, the MText paragraph
                            ' break, so "A" CRLF "B" yields "A\PB\P" ahead of the main line.
                            DimTxt = DimTxt & TopTxt.Text.Replace(vbCrLf, "\P") & "\P"
                        End If
                        ' Left, centre and right parts are joined with no separator, so a centre
                        ' of "<>" keeps the measured value between any prefix and suffix.
                        DimTxt = DimTxt & LftTxt.Text & CenTxt.Text & RgtTxt.Text
                        If GenStrings.IsValid(BotTxt.Text) Then
                            DimTxt = DimTxt & "\P" & BotTxt.Text.Replace(vbCrLf, "\P")
                        End If
                        Dim_.DimensionText = DimTxt
                    End Using
                Next
                ' Committing once after the loop means an exception on any dimension leaves none
                ' changed.
                Trans.Commit()
            End Using
            Close()
        Else
            MsgBox("No Objects Selected !", MsgBoxStyle.Exclamation, Text)
        End If
    End Sub

    Private Sub Cancel_Click(sender As Object, e As EventArgs) Handles Cancel.Click ' Cancel Button
        Close()
    End Sub

    Private Sub ObjSel_Click(sender As Object, e As EventArgs) Handles ObjSel.Click
        Me.Hide()
        Dim Flt(0) As TypedValue
        Flt.SetValue(New TypedValue(DxfCode.Start, "DIMENSION"), 0)
        Dim Fltr As SelectionFilter = New SelectionFilter(Flt)
        Dim PmtSelRes As PromptSelectionResult = Application.DocumentManager.MdiActiveDocument.Editor.GetSelection(Fltr)
        ' A cancelled or empty pick leaves the previous list in place, so the count shown below
        ' can reflect an earlier selection.
        If PmtSelRes.Status = PromptStatus.OK Then OidCol = New List(Of ObjectId)(PmtSelRes.Value.GetObjectIds())
        ObjRes.Text = "(" & Format(OidCol.Count, "") & ") Objects Selected"
        Accept.Enabled = (OidCol.Count > 0)
        Show()
    End Sub

    Private Sub ShoHlp_Click(sender As Object, e As EventArgs) Handles ShoHlp.Click
        SupExtEditor.ShowHelp(SupExtEditor.ActEdt(), ObjKey)
    End Sub

    ''' <summary>
    ''' Runs on every close, whether through Accept, Cancel or the window's close box.
    ''' </summary>
    Private Sub MainForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "TopTxt", TopTxt.Text)
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "LftTxt", LftTxt.Text)
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "CenTxt", CenTxt.Text)
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "RgtTxt", RgtTxt.Text)
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "BotTxt", BotTxt.Text)
    End Sub

    Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles Me.Load
        If SupExtEditor.DarkTheme(SupExtEditor.ActEdt()) Then GenForms.SetDark(Me, AppSupport.AppUseBlu)

        TopTxt.Text = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "TopTxt", "")
        LftTxt.Text = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "LftTxt", "")
        ' The centre box falls back to "<>" so a first use keeps the measured dimension value.
        CenTxt.Text = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "CenTxt", "<>")
        RgtTxt.Text = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "RgtTxt", "")
        BotTxt.Text = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "BotTxt", "")
    End Sub
End Class
