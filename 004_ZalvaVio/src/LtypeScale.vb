''' <summary>
''' A form that changes the AutoCAD LTSCALE system variable. On load it reads the current LTSCALE
''' into UseScl and restores the step size from the registry. The increment, decrement and Process
''' buttons all go through DoProcess, which writes the variable, regenerates the active editor and
''' refreshes the displayed value. The step size is saved back to the registry when the form closes.
''' </summary>
Public Class LtypeScale
    Dim UseScl As Single
    Dim ObjKey As String = "GenLtpScl"

    Private Sub DoProcess(ByVal Direction As Short)
        ' A Direction of 0 skips this check and uses UseScl exactly as the caller already set it.
        If (Direction = 1 OrElse Direction = -1) AndAlso Not IsNumeric(TxtInc.Text) Then Exit Sub
        If Direction = 1 Then
            ' TxtInc.Text is converted to a number implicitly, so 1.00 plus "0.5" gives 1.5.
            UseScl = UseScl + TxtInc.Text
        ElseIf Direction = -1 Then
            UseScl = UseScl - TxtInc.Text
        End If
        ' A zero or negative result is not applied to the drawing, but UseScl keeps it and it is
        ' still shown. For example, 0.50 minus 1.0 displays -0.50.
        If UseScl > 0 Then
            DotNetSupp.GenSystem.DoEvents()
            Autodesk.AutoCAD.ApplicationServices.Application.SetSystemVariable("LTSCALE", UseScl)
            SupExtEditor.ActEdt.Regen()
            DotNetSupp.GenSystem.DoEvents()
        End If
        TxtScl.Text = Format(UseScl, "0.00")
    End Sub

#Region "Form Events"

    Private Sub MainForm_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", ObjKey, "TxtInc", TxtInc.Text)
    End Sub

    Private Sub MainForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        If SupExtEditor.DarkTheme(SupExtEditor.ActEdt) Then
            DotNetSupp.GenForms.SetDark(Me, AppUseBlu)
        End If
        TxtInc.Text = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", ObjKey, "TxtInc", "1.0")
        UseScl = Autodesk.AutoCAD.ApplicationServices.Application.GetSystemVariable("LTSCALE")
        TxtScl.Text = Format(UseScl, "0.00")
    End Sub

    Private Sub Process_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Process.Click
        If Not IsNumeric(TxtScl.Text) Then Exit Sub
        ' The Double from CDbl is stored in a Single field.
        UseScl = CDbl(TxtScl.Text)
        Call DoProcess(0)
    End Sub

    Private Sub ShoHlp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShoHlp.Click
        SupExtEditor.ShowHelp(SupExtEditor.ActEdt, ObjKey)
    End Sub

    Private Sub ValDec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ValDec.Click
        Call DoProcess(-1)
    End Sub

    Private Sub ValInc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ValInc.Click
        Call DoProcess(1)
    End Sub
#End Region

End Class
