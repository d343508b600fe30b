' A dialog that collects the settings for a labelled coordinate grid: its extent, spacing, label
' prefixes and suffixes, tick options, layer, text style and sizes. The extent can come from the
' active editor's drawing extents, from the LIMMIN/LIMMAX limits, or from two picked corners, and
' each path fills the same four corner boxes. Settings are read from the registry when the form
' loads and written back only when it closes with an OK result. The load and closing handlers must
' use the same value names under ObjKey for each setting to survive between sessions.
Imports DotNetSupp

Public Class DrawGridGen
    ''' <summary>
    ''' Serves as the registry subkey for every stored setting and as the topic key passed to the
    ''' help viewer.
    ''' </summary>
    Dim ObjKey As String = "DrwGrdGen"
    ' Main commands
    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
        Me.Close()
    End Sub
    Private Sub CrdExt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CrdExt.Click
        ' Takes the extents of the whole drawing in the active editor.
        Dim EdtWrk As Autodesk.AutoCAD.DatabaseServices.Extents3d = SupExtEditor.Extents(SupExtEditor.ActEdt)
        ' The interval boxes are converted to integers here. The lower corner passes the negated
        ' interval and the upper corner the interval as given, so the two corners are rounded with
        ' opposite signs.
        LowEas.Text = GenDouble.RoundBy(EdtWrk.MinPoint.X, -GenStrings.ToInteger(HorInt.Text)) : LowNor.Text = GenDouble.RoundBy(EdtWrk.MinPoint.Y, -GenStrings.ToInteger(VerInt.Text))
        HghEas.Text = GenDouble.RoundBy(EdtWrk.MaxPoint.X, +GenStrings.ToInteger(HorInt.Text)) : HghNor.Text = GenDouble.RoundBy(EdtWrk.MaxPoint.Y, +GenStrings.ToInteger(VerInt.Text))
    End Sub
    Private Sub CrdLim_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CrdLim.Click
        ' Each system variable comes back as an untyped point, so elements 0 and 1 are read as X
        ' and Y and converted with CDbl.
        Dim EdtMin As Object = Autodesk.AutoCAD.ApplicationServices.Application.GetSystemVariable("LIMMIN")
        Dim EdtWrk As Object = Autodesk.AutoCAD.ApplicationServices.Application.GetSystemVariable("LIMMAX")
        ' Uses the same rounding rule as the extents button, so both buttons give corners of the
        ' same form for the same spacing.
        LowEas.Text = GenDouble.RoundBy(CDbl(EdtMin(0)), -GenStrings.ToInteger(HorInt.Text)) : LowNor.Text = GenDouble.RoundBy(CDbl(EdtMin(1)), -GenStrings.ToInteger(VerInt.Text))
        HghEas.Text = GenDouble.RoundBy(CDbl(EdtWrk(0)), +GenStrings.ToInteger(HorInt.Text)) : HghNor.Text = GenDouble.RoundBy(CDbl(EdtWrk(1)), +GenStrings.ToInteger(VerInt.Text))
    End Sub
    Private Sub CrdPik_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CrdPik.Click
        ' The form is hidden so the user can pick in the drawing. The Finally block shows it
        ' again, even when a prompt fails or is cancelled.
        SupExtEditor.FormHide(SupExtEditor.ActEdt, Me, False)
        Dim PtLow As GenTypeDef.PointXYZ, PtUpr As GenTypeDef.PointXYZ
        ' Saves the user's snap state so it can be restored after the picks.
        Dim IniSnp As Short = CShort(Autodesk.AutoCAD.ApplicationServices.Application.GetSystemVariable("SNAPMODE"))
        Dim IniUnt As Object = Autodesk.AutoCAD.ApplicationServices.Application.GetSystemVariable("SNAPUNIT")
        ' The Try starts before either variable is changed, so a failed conversion of the interval
        ' text still restores the saved values.
        Try
        Autodesk.AutoCAD.ApplicationServices.Application.SetSystemVariable("SNAPMODE", CShort(1))
        ' Snapping to the grid spacing makes each picked corner land on a multiple of the
        ' intervals.
        Autodesk.AutoCAD.ApplicationServices.Application.SetSystemVariable("SNAPUNIT", New Autodesk.AutoCAD.Geometry.Point2d(CDbl(HorInt.Text), CDbl(VerInt.Text)))
        SupExtEditor.EchoString(SupExtEditor.ActEdt, "Snap Temporarily Set (" & HorInt.Text & "," & VerInt.Text & ")", True)
        If AcdApp.PmtGetPoint("First Corner: ", Nothing, PtLow, False, False) Then
            ' The second corner is asked for only if the first was given. If either prompt returns
            ' False, the corner boxes keep their old values.
            If AcdApp.PmtGetCorner("Other Corner: ", PtLow, PtUpr) Then
                ' Min and Max normalise the corners whatever the pick order: picks (500,300) then
                ' (100,700) give a lower corner of (100,300) and an upper corner of (500,700).
                LowEas.Text = CStr(Math.Min(PtLow.X, PtUpr.X)) : LowNor.Text = CStr(Math.Min(PtLow.Y, PtUpr.Y))
                HghEas.Text = CStr(Math.Max(PtLow.X, PtUpr.X)) : HghNor.Text = CStr(Math.Max(PtLow.Y, PtUpr.Y))
            End If
        End If
        Finally
        Autodesk.AutoCAD.ApplicationServices.Application.SetSystemVariable("SNAPUNIT", IniUnt)
        Autodesk.AutoCAD.ApplicationServices.Application.SetSystemVariable("SNAPMODE", IniSnp)
        SupExtEditor.FormShow(SupExtEditor.ActEdt, Me, False)
        End Try
    End Sub
    ' Internal macros
    Private Sub HorDrw_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles HorDrw.CheckedChanged
        ' Turning off the horizontal lines disables their interval, prefix and suffix boxes
        ' together.
        HorInt.Enabled = HorDrw.Checked : HorPre.Enabled = HorDrw.Checked : HorSuf.Enabled = HorDrw.Checked
        If HorDrw.Checked = True Then
            HorInt.BackColor = SystemColors.Window : HorPre.BackColor = SystemColors.Window : HorSuf.BackColor = SystemColors.Window
        Else
            ' Disabled boxes take the form's own colour, so with the dark theme they blend into
            ' the form instead of showing the light window colour.
            HorInt.BackColor = Me.BackColor : HorPre.BackColor = Me.BackColor : HorSuf.BackColor = Me.BackColor
        End If
    End Sub
    Private Sub VerDrw_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles VerDrw.CheckedChanged
        VerInt.Enabled = VerDrw.Checked : VerPre.Enabled = VerDrw.Checked : VerSuf.Enabled = VerDrw.Checked
        If VerDrw.Checked = True Then
            VerInt.BackColor = SystemColors.Window : VerPre.BackColor = SystemColors.Window : VerSuf.BackColor = SystemColors.Window
        Else
            VerInt.BackColor = Me.BackColor : VerPre.BackColor = Me.BackColor : VerSuf.BackColor = Me.BackColor
        End If
    End Sub
    ' Start and end macros
    Private Sub MainForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The theme is applied before the lists are filled and the values are loaded.
        If SupExtEditor.DarkTheme(SupExtEditor.ActEdt) = True Then DotNetSupp.GenForms.SetDark(Me, AppSupport.AppUseBlu)
        ' The layer and style lists must be filled before the stored values are applied, because
        ' the style check below looks in this list.
        UseLay.Items.AddRange(GenOther.LayerListX(False).ToArray) : UseSty.Items.AddRange(GenOther.StyleListX(False).ToArray)
        LabTop.Checked = CBool(DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", ObjKey, "LabTop", True))
        LabBot.Checked = CBool(DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", ObjKey, "LabBot", True))
        LabLft.Checked = CBool(DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", ObjKey, "LabLft", True))
        LabRgt.Checked = CBool(DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", ObjKey, "LabRgt", True))
        HorDrw.Checked = CBool(DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", ObjKey, "HorDrw", True))
        HorInt.Text = CStr(DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", ObjKey, "HorInt", "100.00"))
        HorPre.Text = CStr(DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", ObjKey, "HorPre", ""))
        HorSuf.Text = CStr(DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", ObjKey, "HorSuf", " E"))
        VerDrw.Checked = CBool(DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", ObjKey, "VerDrw", True))
        VerInt.Text = CStr(DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", ObjKey, "VerInt", "100.00"))
        VerPre.Text = CStr(DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", ObjKey, "VerPre", ""))
        VerSuf.Text = CStr(DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", ObjKey, "VerSuf", " N"))
        TicTop.Checked = CBool(DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", ObjKey, "TicTop", True))
        TicBot.Checked = CBool(DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", ObjKey, "TicBot", True))
        TicLft.Checked = CBool(DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", ObjKey, "TicLft", True))
        TicRgt.Checked = CBool(DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", ObjKey, "TicRgt", True))
        ' The layer text is set directly, so a stored layer that is not in the list still appears.
        ' With no stored value it defaults to the editor's current layer.
        UseLay.Text = CStr(DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", ObjKey, "UseLay", SupExtEditor.ActiveLayer))
        Dim UseStyWrk As String = CStr(DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", ObjKey, "UseSty", "Standard"))
        ' A stored style that is no longer in the list is ignored, and the box keeps its initial
        ' text.
        If UseSty.Items.Contains(UseStyWrk) Then UseSty.Text = UseStyWrk
        TxtSiz.Text = CStr(DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", ObjKey, "TxtSiz", "10.0"))
        NumDec.Text = CStr(DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", ObjKey, "NumDec", "0"))
        UseCom.Checked = CBool(DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", ObjKey, "UseCom", False))
        TicSiz.Text = CStr(DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", ObjKey, "TicSiz", "10.0"))
        ' The option is stored as a byte: 1 selects grid lines, and any other value, including the
        ' default 2, selects ticks.
        Dim IntOptCur As Byte = CByte(DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", ObjKey, "IntOpt", "2"))
        If IntOptCur = 1 Then IntLin.Checked = True Else IntTic.Checked = True
    End Sub
    Private Sub DrawMapGrid_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        ' Only an OK result saves the settings. Any other close leaves the stored values as they
        ' were, so the next load shows the last accepted settings.
        If Me.DialogResult = Windows.Forms.DialogResult.OK Then
            DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", ObjKey, "LabTop", LabTop.Checked)
            DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", ObjKey, "LabBot", LabBot.Checked)
            DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", ObjKey, "LabLft", LabLft.Checked)
            DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", ObjKey, "LabRgt", LabRgt.Checked)
            DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", ObjKey, "HorDrw", HorDrw.Checked)
            DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", ObjKey, "HorInt", HorInt.Text)
            DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", ObjKey, "HorPre", HorPre.Text)
            DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", ObjKey, "HorSuf", HorSuf.Text)
            DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", ObjKey, "VerDrw", VerDrw.Checked)
            DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", ObjKey, "VerInt", VerInt.Text)
            DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", ObjKey, "VerPre", VerPre.Text)
            DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", ObjKey, "VerSuf", VerSuf.Text)
            DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", ObjKey, "TicTop", TicTop.Checked)
            DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", ObjKey, "TicBot", TicBot.Checked)
            DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", ObjKey, "TicLft", TicLft.Checked)
            DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", ObjKey, "TicRgt", TicRgt.Checked)
            DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", ObjKey, "UseLay", UseLay.Text)
            DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", ObjKey, "UseSty", UseSty.Text)
            DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", ObjKey, "TxtSiz", TxtSiz.Text)
            DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", ObjKey, "NumDec", NumDec.Text)
            DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", ObjKey, "UseCom", UseCom.Checked)
            DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", ObjKey, "TicSiz", TicSiz.Text)
            ' Mirrors the read in the load handler: lines store 1, and ticks store 2.
            If IntLin.Checked = True Then DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", ObjKey, "IntOpt", CByte(1)) Else DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", ObjKey, "IntOpt", CByte(2))
        End If
    End Sub
    Private Sub ShoHlp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ShoHlp.Click
        ' Help is looked up by the same key that names the registry subkey.
        SupExtEditor.ShowHelp(SupExtEditor.ActEdt, ObjKey)
    End Sub
End Class
