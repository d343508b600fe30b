Imports System.IO
Imports DotNetSupp

''' <summary>
''' Dialog that lists the point blocks, the drawings of the Data folder beside the plug-in, and sets
''' DiaRes to the name (without .dwg) of the one chosen; BlkInsPts inserts it when OK is pressed.
''' </summary>
Public Class BlkPoints

    Private ObjKey As String = "BlkInsPts"

    Private Sub Accept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Accept.Click
        If BlkLst.SelectedIndex < 0 Then
            MsgBox("Select a Point Block!", MsgBoxStyle.Exclamation, Me.Text)
            Exit Sub
        End If
        DiaRes = CStr(BlkLst.SelectedItem)
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub BlkLst_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BlkLst.DoubleClick
        Accept.PerformClick()
    End Sub

    Private Sub ShoHlp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShoHlp.Click
        ShowHelp(ActEdt(), ObjKey)
    End Sub

    Private Sub MainForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If DarkTheme(ActEdt()) Then
            SetDark(Me, AppUseBlu)
        End If
        ' Nothing is chosen until the user picks, so an earlier choice is not inserted again.
        DiaRes = ""
        Dim DatPth As String = Path.Combine(My.Application.Info.DirectoryPath, "Data")
        If Directory.Exists(DatPth) Then
            For Each DwgFil In Directory.GetFiles(DatPth, "*.dwg").OrderBy(Function(f) f)
                BlkLst.Items.Add(Path.GetFileNameWithoutExtension(DwgFil))
            Next
        End If
    End Sub
End Class
