' Reads the drawing's LTSCALE system variable when the form loads, lets the user step it up or
' down by an increment or type a new value, and writes positive results back with a regen. Every
' change goes through DoProcess, which works on the cached UseScl field. The increment text is
' kept in the registry between sessions.
Imports DotNetSupp
Imports Bricscad.ApplicationServices

Public Class LtypeScale
    Private UseScl As Single
    Private ObjKey As String = "GenLtpScl"
    ''' <summary>
    ''' Direction 1 adds the increment, -1 subtracts it, and 0 applies UseScl as it stands; for
    ''' example, a scale of 1.00 with an increment of 0.5 and Direction -1 gives 0.50.
    ''' </summary>
    Private Sub DoProcess(ByVal Direction As Short)
        'upd 8-Aug-2017
        ' An increment that is not numeric leaves the scale as it is.
        If (Direction = 1 OrElse Direction = -1) AndAlso Not IsNumeric(TxtInc.Text) Then Exit Sub
        If Direction = 1 Then
            UseScl = UseScl + CDbl(TxtInc.Text)
        ElseIf Direction = -1 Then
            UseScl = UseScl - CDbl(TxtInc.Text)
        End If
        ' A zero or negative result is not sent to the drawing, yet UseScl keeps it and the box
        ' shows it, so the next step starts from there.
        If UseScl > 0 Then
            GenSystem.DoEvents()
            Bricscad.ApplicationServices.Application.SetSystemVariable("LTSCALE", UseScl)
            ActEdt.Regen()
            GenSystem.DoEvents()
        End If
        TxtScl.Text = Format(UseScl, "0.00")
    End Sub
    Private Sub MainForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "TxtInc", TxtInc.Text)
    End Sub
    Private Sub MainForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'upd 8-Aug-2017
        If DarkTheme(ActEdt) Then
            GenForms.SetDark(Me, AppUseBlu)
        End If
        TxtInc.Text = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "TxtInc", "1.0")
        UseScl = Bricscad.ApplicationServices.Application.GetSystemVariable("LTSCALE")
        TxtScl.Text = Format(UseScl, "0.00")
    End Sub
    Private Sub Process_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Process.Click
        ' A typed scale that is not numeric is ignored and leaves UseScl unchanged.
        If Not IsNumeric(TxtScl.Text) Then Exit Sub
        UseScl = CDbl(TxtScl.Text)
        DoProcess(0)
    End Sub
    Private Sub ShoHlp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ShoHlp.Click
        ShowHelp(ActEdt, ObjKey)
    End Sub
    Private Sub ValDec_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ValDec.Click
        DoProcess(-1)
    End Sub
    Private Sub ValInc_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ValInc.Click
        DoProcess(1)
    End Sub
End Class
