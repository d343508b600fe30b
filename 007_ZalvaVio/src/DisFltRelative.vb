' DisFltRelative: the palette of DisFltRel: relative point entry, the distance typed and a
' direction button sending "@distance<angle" to the command line.

Public Class DisFltRelative

    ''' <summary>
    ''' Each of the eight direction buttons stands for a multiple of 45 degrees. Its Tag holds the
    ''' angle as a plain Integer, and the degree sign appears only in the button's Text.
    ''' </summary>
    Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If DarkTheme(ActEdt) Then SetDark(Me, AppSupport.AppUseBlu)
        DirPnl.Controls.Clear()
        For Each DirAng As Integer In {0, 45, 90, 135, 180, 225, 270, 315}
            Dim DirBtn As New Button With {.Text = DirAng.ToString & "°", .Tag = DirAng, .Margin = New Padding(1), .Size = New Size(32, 24)}
            AddHandler DirBtn.Click, AddressOf Dir_Click
            DirPnl.Controls.Add(DirBtn)
        Next
    End Sub

    Private Sub Dir_Click(sender As Object, e As EventArgs)
        Dim DisVal As Double
        If Not Double.TryParse(DisTxt.Text, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, DisVal) Then
            EchoString(ActEdt, "DS> Enter a Distance first !!!", True)
            Exit Sub
        End If
        Dim CmdStr As String = "@" & DisVal.ToString(Globalization.CultureInfo.InvariantCulture) & "<" & CStr(CType(sender, Button).Tag) & vbCr
        SupExtEditor.SendCommand(SupExtEditor.ActEdt(), CmdStr, True, False, True)
    End Sub

End Class
