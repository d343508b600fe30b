' DisFltKeyboard: the palette of DisFltKey: an on-screen keyboard whose keys each send their
' character to the command line, as the number pad's (DisFltNumPad) do.

Public Class DisFltKeyboard

    Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If DarkTheme(ActEdt) Then SetDark(Me, AppSupport.AppUseBlu)
        KeyPnl.Controls.Clear()
        For Each KeyChr As Char In "1234567890QWERTYUIOPASDFGHJKLZXCVBNM-.,"
            AddKey(KeyChr.ToString, KeyChr.ToString)
        Next
        AddKey("Space", " ")
        ' vbBack is the backspace control character, as on the number pad.
        AddKey("Back", vbBack)
        AddKey("Enter", vbCr)
    End Sub

    Private Sub AddKey(ByVal KeyTxt As String, ByVal KeyStr As String)
        Dim KeyBtn As New Button With {.Text = KeyTxt, .Tag = KeyStr, .Margin = New Padding(1),
            .Size = New Size(If(KeyTxt.Length > 1, 56, 28), 24)}
        AddHandler KeyBtn.Click, AddressOf Key_Click
        KeyPnl.Controls.Add(KeyBtn)
    End Sub

    Private Sub Key_Click(sender As Object, e As EventArgs)
        SupExtEditor.SendCommand(SupExtEditor.ActEdt(), CStr(CType(sender, Button).Tag), True, False, True)
    End Sub

End Class
