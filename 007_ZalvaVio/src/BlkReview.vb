' Shows a list of the active database's blocks and previews the selected one as a bitmap, scaled
' by a chosen buffer factor. The user can copy or save the preview, or write the block to a
' drawing file. Load fills the controls and restores saved settings, then clears IsInit and
' selects the first block to draw its preview. DisBmp holds the displayed image that copy and save
' use. Closing stores the settings and disposes that image.
Imports DotNetSupp
Imports Teigha.DatabaseServices

Public Class BlkReview

    ''' <summary>
    ''' Stays True while Load fills the lists, so selection events raised during setup don't render
    ''' anything.
    ''' </summary>
    Private IsInit As Boolean = True
    Private DisBmp As Bitmap = Nothing
    Private ObjKey As String = "BlkInqRev"

    Private Sub BlkLst_SelectedIndexChanged(sender As Object, e As EventArgs) Handles BlkLst.SelectedIndexChanged
        If IsInit = True Then Exit Sub
        Using AcTrans As Transaction = ActDbs.TransactionManager.StartTransaction
            Using TmpBmp As Bitmap = ImageCapture(BlockRecByName(ActDbs, BlkLst.Text, OpenMode.ForRead), PicBox.Width, PicBox.Height, ToDouble(BufFac.Text))
                ' The old bitmap is disposed only after PicBox shows the new one, so the control
                ' never points at a disposed image.
                Dim OldBmp As Bitmap = DisBmp
                ' A clone is taken because TmpBmp is disposed at End Using.
                DisBmp = TmpBmp.Clone
                PicBox.Image = DisBmp
                If OldBmp IsNot Nothing Then OldBmp.Dispose()
                DoEvents()
            End Using
            AcTrans.Commit()
        End Using
    End Sub

    Private Sub BufFac_SelectedIndexChanged(sender As Object, e As EventArgs) Handles BufFac.SelectedIndexChanged
        If IsInit = True Then Exit Sub
        ' Redraws the current block at the new buffer factor.
        BlkLst_SelectedIndexChanged(Nothing, Nothing)
    End Sub

    Private Sub MainForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        RegPutValue("ZalvaVio", ObjKey, "BufFac", BufFac.Text)
        RegPutValue("ZalvaVio", ObjKey, "SplCon", SplCon.Panel1.Width)
        If DisBmp IsNot Nothing Then DisBmp.Dispose()
    End Sub

    Private Sub MainForm_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
    End Sub

    Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles Me.Load
        If DarkTheme(ActEdt) = True Then SetDark(Me, AppUseBlu)
        ' Items run upward from 0.1 in 0.1 steps, formatted to one decimal place.
        Dim BufVal As Single = 0.1
        Do
            BufFac.Items.Add(Format(BufVal, "0.0"))
            BufVal = BufVal + 0.1F
        Loop Until BufVal > 3
        BufFac.Text = RegGetValue("ZalvaVio", ObjKey, "BufFac", "0.8")
        ' The saved panel width, or the current width if none is stored, becomes the splitter
        ' position.
        SplCon.SplitterDistance = RegGetValue("ZalvaVio", ObjKey, "SplCon", SplCon.Panel1.Width)
        DisBmp = New Bitmap(PicBox.Width, PicBox.Height)
        PicBox.Image = DisBmp
        BlkLst.Items.AddRange(BlockListX(False, False).ToArray)
        IsInit = False
        If BlkLst.Items.Count > 0 Then
            BlkLst.SelectedIndex = 0
        End If
        Me.KeyPreview = True
    End Sub

    Private Sub TbrCpy_Click(sender As Object, e As EventArgs) Handles TbrCpy.Click
        Clipboard.SetImage(DisBmp)
    End Sub

    Private Sub TbrExp_Click(sender As Object, e As EventArgs) Handles TbrExp.Click
        Dim DlgBox As New SaveFileDialog
        DlgBox.Filter = "CAD Drawing File (*.dwg)|*.dwg"
        DlgBox.Title = "Create Drawing File"
        DlgBox.FileName = BlkLst.Text
        If DlgBox.ShowDialog = DialogResult.OK Then
            BlockWriteX(BlkLst.Text, DlgBox.FileName)
        End If
    End Sub

    Private Sub TbrHlp_Click(sender As Object, e As EventArgs) Handles TbrHlp.Click
        ShowHelp(ActEdt, ObjKey)
    End Sub

    Private Sub TbrSav_Click(sender As Object, e As EventArgs) Handles TbrSav.Click
        Dim DlgBox As New SaveFileDialog
        DlgBox.Filter = ImageFilters()
        DlgBox.Title = "Create Image File"
        DlgBox.FileName = BlkLst.Text
        DlgBox.DefaultExt = "png"
        If DlgBox.ShowDialog = DialogResult.OK Then
            DoEvents()
            Dim FndStr As String = DlgBox.FileName
            ' The format comes from the last three characters of the name, so "plan.png" gives
            ' "png".
            DisBmp.Save(FndStr, FormatByExt(FndStr.Substring(FndStr.Length - 3)))
        End If
    End Sub

End Class
