' A dialog that lets the user turn display features of the AutoCAD editor on or off with
' checkboxes. On load it restores the boxes from saved registry values. ChkAll, ChkNon and ChkCur
' only change the boxes; ChkCur copies the editor's current settings into them. Accept writes the
' boxes to system variables and closes the form. Every close, whether from Accept or Cancel, saves
' the boxes back to the registry in FormClosing.
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.EditorInput
Imports DotNetSupp
Public Partial Class DisFormatScreen
    ''' <summary>
    ''' Serves both as the registry subkey under "ZalvaVio" for the saved checkbox states and as the
    ''' key passed to ShowHelp.
    ''' </summary>
    Private ObjKey As String = "DisFmtScr"
    Private Sub Accept_Click(sender As Object, e As EventArgs) Handles Accept.Click
        ' Each box maps to a pair of values for its system variable, for example DYNMODE becomes 3
        ' when checked and 0 when not.
        Autodesk.AutoCAD.ApplicationServices.Application.SetSystemVariable("DYNMODE", IIf(DynMod.Checked, 3, 0))
        Autodesk.AutoCAD.ApplicationServices.Application.SetSystemVariable("UCSICON", IIf(UcsIco.Checked, 1, 0))
        Autodesk.AutoCAD.ApplicationServices.Application.SetSystemVariable("MENUBAR", IIf(MnuBar.Checked, 1, 0))
        ' The ribbon is switched by sending a command string ended with a carriage return rather
        ' than by setting a variable, so the change runs through the command line.
        If RibBar.Checked Then
            SendCommand(ActEdt(), "RIBBON" & vbCr, False, False, False)
        Else
            SendCommand(ActEdt(), "RIBBONCLOSE" & vbCr, False, False, False)
        End If
        ' The three navigation settings are written only when VersionNum reports 18.1 or higher;
        ' below that their boxes are ignored here.
        If VersionNum(ActEdt()) >= 18.1 Then
            Autodesk.AutoCAD.ApplicationServices.Application.SetSystemVariable("NAVBARDISPLAY", IIf(NavBar.Checked, 1, 0))
            Autodesk.AutoCAD.ApplicationServices.Application.SetSystemVariable("NAVVCUBEDISPLAY", IIf(NavCub.Checked, 3, 0))
            Autodesk.AutoCAD.ApplicationServices.Application.SetSystemVariable("VPCONTROL", IIf(VptCon.Checked, 1, 0))
        End If
        ' Closing raises FormClosing, which saves the current boxes as next time's defaults.
        Me.Close()
    End Sub
    Private Sub Cancel_Click(sender As Object, e As EventArgs) Handles Cancel.Click
        ' No system variable changes here, but FormClosing still saves whatever the boxes show at
        ' this point.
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
        ' Any nonzero value counts as on, so a NAVVCUBEDISPLAY of 2 would also check NavCub, even
        ' though Accept only writes 3 or 0.
        DynMod.Checked = IIf(Autodesk.AutoCAD.ApplicationServices.Application.GetSystemVariable("DYNMODE") = 0, False, True)
        UcsIco.Checked = IIf(Autodesk.AutoCAD.ApplicationServices.Application.GetSystemVariable("UCSICON") = 0, False, True)
        MnuBar.Checked = IIf(Autodesk.AutoCAD.ApplicationServices.Application.GetSystemVariable("MENUBAR") = 0, False, True)
        RibBar.Checked = IIf(Autodesk.AutoCAD.ApplicationServices.Application.GetSystemVariable("RIBBONSTATE") = 0, False, True)
        ' Below 18.1 the three navigation boxes keep whatever they already showed.
        If VersionNum(ActEdt()) >= 18.1 Then
            NavBar.Checked = IIf(Autodesk.AutoCAD.ApplicationServices.Application.GetSystemVariable("NAVBARDISPLAY") = 0, False, True)
            NavCub.Checked = IIf(Autodesk.AutoCAD.ApplicationServices.Application.GetSystemVariable("NAVVCUBEDISPLAY") = 0, False, True)
            VptCon.Checked = IIf(Autodesk.AutoCAD.ApplicationServices.Application.GetSystemVariable("VPCONTROL") = 0, False, True)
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
    ''' <summary>
    ''' Handles every close path, so both buttons and the window's own close save the same seven
    ''' keys.
    ''' </summary>
    Private Sub MainForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        RegPutValue("ZalvaVio", ObjKey, "DynMod", DynMod.Checked)
        RegPutValue("ZalvaVio", ObjKey, "MnuBar", MnuBar.Checked)
        RegPutValue("ZalvaVio", ObjKey, "NavBar", NavBar.Checked)
        RegPutValue("ZalvaVio", ObjKey, "NavCub", NavCub.Checked)
        RegPutValue("ZalvaVio", ObjKey, "RibBar", RibBar.Checked)
        RegPutValue("ZalvaVio", ObjKey, "VptCon", VptCon.Checked)
        RegPutValue("ZalvaVio", ObjKey, "UcsIco", UcsIco.Checked)
    End Sub
    Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles Me.Load
        If DarkTheme(ActEdt()) Then SetDark(Me, AppUseBlu)
        ' When no saved value exists, every box starts unchecked except MnuBar, which defaults to
        ' checked.
        DynMod.Checked = CBool(RegGetValue("ZalvaVio", ObjKey, "DynMod", False))
        MnuBar.Checked = CBool(RegGetValue("ZalvaVio", ObjKey, "MnuBar", True))
        NavBar.Checked = CBool(RegGetValue("ZalvaVio", ObjKey, "NavBar", False))
        NavCub.Checked = CBool(RegGetValue("ZalvaVio", ObjKey, "NavCub", False))
        RibBar.Checked = CBool(RegGetValue("ZalvaVio", ObjKey, "RibBar", False))
        VptCon.Checked = CBool(RegGetValue("ZalvaVio", ObjKey, "VptCon", False))
        UcsIco.Checked = CBool(RegGetValue("ZalvaVio", ObjKey, "UcsIco", False))
        ' These three boxes are only enabled here, so below 18.1 they keep whatever Enabled state
        ' the form was given elsewhere.
        If VersionNum(ActEdt()) >= 18.1 Then
            NavBar.Enabled = True
            NavCub.Enabled = True
            VptCon.Enabled = True
        End If
    End Sub
    Private Sub ShoHlp_Click(sender As Object, e As EventArgs) Handles ShoHlp.Click
        ShowHelp(ActEdt(), ObjKey)
    End Sub
End Class
