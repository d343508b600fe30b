' A dialog of checkboxes controls which display elements the CAD editor shows. On load, each box
' takes its saved state from the registry, and the three navigation boxes are enabled for version
' 18.1 or later. Accept writes the boxes to system variables, opens or closes the ribbon by
' command, and closes the form. Every close, Cancel included, passes through FormClosing, which
' saves the box states for the next load. The Current button fills the boxes from the live system
' variables instead.
Imports Bricscad.ApplicationServices
Imports DotNetSupp.GenForms
Imports DotNetSupp.GenRegistry
Imports DotNetSupp.SupExtEditor

Public Class DisFormatScreen

    ''' <summary>
    ''' Serves both as the registry subkey for the saved box states and as the topic key passed to
    ''' ShowHelp.
    ''' </summary>
    Dim ObjKey As String = "DisFmtScr"

    Private Sub Accept_Click(sender As Object, e As EventArgs) Handles Accept.Click

        ' A checked box sets DYNMODE to 3 and the other variables to 1; an unchecked box sets 0.
        Application.SetSystemVariable("DYNMODE", IIf(DynMod.Checked, 3, 0))
        Application.SetSystemVariable("UCSICON", IIf(UcsIco.Checked, 1, 0))
        Application.SetSystemVariable("MENUBAR", IIf(MnuBar.Checked, 1, 0))

        ' The ribbon is not set through a system variable here; the command name plus a carriage
        ' return is sent to the editor instead.
        If RibBar.Checked Then
            SendCommand(ActEdt, "RIBBON" & vbCr, False, False, False)
        Else
            SendCommand(ActEdt, "RIBBONCLOSE" & vbCr, False, False, False)
        End If

        ' Same 18.1 threshold as in Load and ChkCur, so these three variables are only written
        ' when their boxes can be enabled.
        If VersionNum(ActEdt) >= 18.1 Then
            Application.SetSystemVariable("NAVBARDISPLAY", IIf(NavBar.Checked, 1, 0))
            Application.SetSystemVariable("NAVVCUBEDISPLAY", IIf(NavCub.Checked, 3, 0))
            Application.SetSystemVariable("VPCONTROL", IIf(VptCon.Checked, 1, 0))

        End If
        ' Closing raises FormClosing, which stores the accepted states.
        Me.Close()

    End Sub

    Private Sub Cancel_Click(sender As Object, e As EventArgs) Handles Cancel.Click

        ' FormClosing still runs, so the box states are saved even though no system variable
        ' changes.
        Me.Close()

    End Sub

    Private Sub ChkAll_Click(sender As Object, e As EventArgs) Handles ChkAll.Click

        DynMod.Checked = True
        MnuBar.Checked = True
        NavBar.Checked = True
        NavCub.Checked = True
        RibBar.Checked = True
        UcsIco.Checked = True
        VptCon.Checked = True

    End Sub

    Private Sub ChkCur_Click(sender As Object, e As EventArgs) Handles ChkCur.Click

        ' Any nonzero value counts as checked; for example, DYNMODE 2 ticks the box. The ribbon is
        ' read from RIBBONSTATE.
        DynMod.Checked = IIf(Application.GetSystemVariable("DYNMODE") = 0, False, True)
        UcsIco.Checked = IIf(Application.GetSystemVariable("UCSICON") = 0, False, True)
        MnuBar.Checked = IIf(Application.GetSystemVariable("MENUBAR") = 0, False, True)
        RibBar.Checked = IIf(Application.GetSystemVariable("RIBBONSTATE") = 0, False, True)
        If VersionNum(ActEdt) >= 18.1 Then
            NavBar.Checked = IIf(Application.GetSystemVariable("NAVBARDISPLAY") = 0, False, True)
            NavCub.Checked = IIf(Application.GetSystemVariable("NAVVCUBEDISPLAY") = 0, False, True)
            VptCon.Checked = IIf(Application.GetSystemVariable("VPCONTROL") = 0, False, True)
        End If

    End Sub

    Private Sub ChkNon_Click(sender As Object, e As EventArgs) Handles ChkNon.Click

        DynMod.Checked = False
        MnuBar.Checked = False
        NavBar.Checked = False
        NavCub.Checked = False
        RibBar.Checked = False
        UcsIco.Checked = False
        VptCon.Checked = False

    End Sub

    Private Sub MainForm_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' One value per box under the "ZalvaVio" key and ObjKey, read back by Load.
        RegPutValue("ZalvaVio", ObjKey, "DynMod", DynMod.Checked)
        RegPutValue("ZalvaVio", ObjKey, "MnuBar", MnuBar.Checked)
        RegPutValue("ZalvaVio", ObjKey, "NavBar", NavBar.Checked)
        RegPutValue("ZalvaVio", ObjKey, "NavCub", NavCub.Checked)
        RegPutValue("ZalvaVio", ObjKey, "RibBar", RibBar.Checked)
        RegPutValue("ZalvaVio", ObjKey, "VptCon", VptCon.Checked)
        RegPutValue("ZalvaVio", ObjKey, "UcsIco", UcsIco.Checked)

    End Sub

    Private Sub MainForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        If DarkTheme(ActEdt) Then SetDark(Me, AppUseBlu)

        ' Fallback used when no value has been saved: only MnuBar defaults to checked.
        DynMod.Checked = RegGetValue("ZalvaVio", ObjKey, "DynMod", False)
        MnuBar.Checked = RegGetValue("ZalvaVio", ObjKey, "MnuBar", True)
        NavBar.Checked = RegGetValue("ZalvaVio", ObjKey, "NavBar", False)
        NavCub.Checked = RegGetValue("ZalvaVio", ObjKey, "NavCub", False)
        RibBar.Checked = RegGetValue("ZalvaVio", ObjKey, "RibBar", False)
        VptCon.Checked = RegGetValue("ZalvaVio", ObjKey, "VptCon", False)
        UcsIco.Checked = RegGetValue("ZalvaVio", ObjKey, "UcsIco", False)

        If VersionNum(ActEdt) >= 18.1 Then
            NavBar.Enabled = True
            NavCub.Enabled = True
            VptCon.Enabled = True
        End If

    End Sub

    Private Sub ShoHlp_Click(sender As Object, e As EventArgs) Handles ShoHlp.Click

        ShowHelp(ActEdt, ObjKey)

    End Sub

End Class
