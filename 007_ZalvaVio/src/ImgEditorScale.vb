' Dialog for choosing a new image size, either in pixels or as a percentage of the original,
' keeping each pixel box and its percent box in step. The caller fills OrgWid and OrgHgt; Load
' copies them into the pixel boxes. The IsInit flag blocks cross-updates until the form is shown,
' and also while one box writes into its partner. Accept or Cancel reports the choice through
' DialogResult.
Imports System.Windows.Forms.Control
Imports DotNetSupp

Public Class ImgEditorScale

    ''' <summary>
    ''' Starts True so the text set during Load does not trigger conversions; Shown clears it.
    ''' </summary>
    Private IsInit As Boolean = True

    Private Sub Accept_Click(sender As Object, e As EventArgs) Handles Accept.Click
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub AbsWid_TextChanged(sender As Object, e As EventArgs) Handles AbsWid.TextChanged
        If IsInit Then Return
        If IsValid(AbsWid.Text) AndAlso IsNumeric(AbsWid.Text) Then
            ' Pixels become a percent of the original and are rounded when stored as Integer, e.g.
            ' 50 of 200 gives 50 / 200 * 100 = 25.
            Dim W As Integer = CInt(AbsWid.Text) / CSng(OrgWid.Text) * 100.0
            ' Raising the flag stops RelWid_TextChanged from writing back into AbsWid and looping.
            IsInit = True
            RelWid.Text = W.ToString
            IsInit = False
        End If
    End Sub

    Private Sub AbsHgt_TextChanged(sender As Object, e As EventArgs) Handles AbsHgt.TextChanged
        If IsInit Then Return
        If IsValid(AbsHgt.Text) AndAlso IsNumeric(AbsHgt.Text) Then
            Dim H As Integer = CInt(AbsHgt.Text) / CSng(OrgHgt.Text) * 100.0
            IsInit = True
            RelHgt.Text = H.ToString
            IsInit = False
        End If
    End Sub

    Private Sub Cancel_Click(sender As Object, e As EventArgs) Handles Cancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If DarkTheme(ActEdt) Then
            SetDark(Me, AppUseBlu) 'Set Dark Theme
        End If
        AbsWid.Text = OrgWid.Text
        AbsHgt.Text = OrgHgt.Text
    End Sub

    Private Sub MainForm_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        IsInit = False
    End Sub

    Private Sub RelWid_TextChanged(sender As Object, e As EventArgs) Handles RelWid.TextChanged
        If IsInit Then Return
        If IsValid(RelWid.Text) AndAlso IsNumeric(RelWid.Text) Then
            ' The percent becomes pixels of the original, e.g. 25 percent of 200 gives 200 * 25 /
            ' 100 = 50.
            Dim W As Integer = CInt(OrgWid.Text) * CSng(RelWid.Text) / 100.0
            IsInit = True
            AbsWid.Text = W.ToString
            IsInit = False
        End If
    End Sub

    Private Sub RelHgt_TextChanged(sender As Object, e As EventArgs) Handles RelHgt.TextChanged
        If IsInit Then Return
        If IsValid(RelHgt.Text) AndAlso IsNumeric(RelHgt.Text) Then
            Dim H As Integer = CInt(OrgHgt.Text) * CSng(RelHgt.Text) / 100.0
            IsInit = True
            AbsHgt.Text = H.ToString
            IsInit = False
        End If
    End Sub

    Private Sub SclRel_CheckedChanged(sender As Object, e As EventArgs) Handles SclRel.CheckedChanged
        ' Both radio handlers enable only the frame whose option is checked.
        AbsFrm.Enabled = SclAbs.Checked
        RelFrm.Enabled = SclRel.Checked
    End Sub

    Private Sub SclAbs_CheckedChanged(sender As Object, e As EventArgs) Handles SclAbs.CheckedChanged
        AbsFrm.Enabled = SclAbs.Checked
        RelFrm.Enabled = SclRel.Checked
    End Sub
End Class
