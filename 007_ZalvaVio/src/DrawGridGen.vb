' Builds a coordinate grid over a rectangular window in the drawing and places it as an inserted
' anonymous block. The dialog holds the window corners, the intervals, label text and tick
' options. The corners can be typed in, taken from the drawing extents or limits, or picked with
' snap temporarily set to the grid intervals. On Accept, lines, ticks and MText labels are built
' relative to the window's lower-left corner, written into a new block and inserted at that
' corner. Settings come from the registry on load and are written back only when the dialog closes
' with OK.
Imports System.Windows.Forms
Imports Bricscad.ApplicationServices
Imports Bricscad.EditorInput
Imports Teigha.DatabaseServices
Imports Teigha.Geometry

Imports BrxDbg = Bricscad.EditorInput
Imports DbgUtil = DotNetSupp.GenDouble
Imports FmtUtil = DotNetSupp.GenFormat
Imports FrmUtil = DotNetSupp.GenForms
Imports RegUtil = DotNetSupp.GenRegistry
Imports StrUtil = DotNetSupp.GenStrings
Public Class DrawGridGen

    ''' <summary>
    ''' Used both as the registry subkey under "ZalvaVio" for the saved settings and as the help
    ''' topic key.
    ''' </summary>
    Dim ObjKey As String = "DrwGrdGen"

    ''' <summary>
    ''' Every entity is built with coordinates relative to the lower-left corner, so the block holds
    ''' small numbers while the labels still show real coordinates. The same line and text variables
    ''' are changed and added again for each piece.
    ''' </summary>
    Private Sub Accept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Accept.Click
        Dim Lower As Double
        Dim Limit As Double
        Dim Upper As Double

        ' This checks only that the fields are filled; the CDbl calls below throw if the text is
        ' not numeric.
        If (LowEas.Text.Length = 0) Or (HghEas.Text.Length = 0) Or (LowNor.Text.Length = 0) Or (HghNor.Text.Length = 0) Then
            MsgBox("No Grid Window Designated", vbExclamation, Text)
            ' Clearing the result keeps the modal dialog open after the click, and FormClosing
            ' then saves nothing.
            DialogResult = DialogResult.None
        Else
            Dim NewObjs As New List(Of Object)
            Dim SftEnt As GenTypeDef.DsLineX
            SftEnt = New GenTypeDef.DsLineX
            Dim TxtEnt As GenTypeDef.DsMtextX
            TxtEnt = New GenTypeDef.DsMtextX
            Dim InsNam As String
            ' The block name is obtained first because every entity collected below goes into this
            ' block, not straight into model space.
            InsNam = GenOther.BlockAddAnonX()
            SftEnt.Layer = "0"
            SftEnt.Color = 0
            TxtEnt.Layer = "0"
            TxtEnt.Color = 0
            ' The height comes from the text box by implicit conversion. It also sets the label
            ' offset below, 0.9 of the text height past the tick ends.
            TxtEnt.Height = TxtSiz.Text
            TxtEnt.Style = IIf(UseSty.SelectedIndex > -1, UseSty.Text, "")
            ' The decimal count is parsed once and kept in Tag, so both label loops format with
            ' the same value.
            NumDec.Tag = CInt(NumDec.Text)
            ' Each tick, and each full line's overshoot past the window, reaches this far on
            ' either side. For example, TicSiz 10 gives 5.
            Dim DltTic As Double = CDbl(TicSiz.Text) / 2
            Dim LftOrg As Double = CDbl(LowEas.Text)
            Dim RgtOrg As Double = CDbl(HghEas.Text)
            Dim HorStp As Double = CDbl(HorInt.Text)
            Dim BotOrg As Double = CDbl(LowNor.Text)
            Dim TopOrg As Double = CDbl(HghNor.Text)
            Dim VerStp As Double = CDbl(VerInt.Text)
            Dim Insert As GenTypeDef.DsInsertX

            ' Horizontal pass, one easting per step. For example, LowEas 1000, HghEas 1300 and
            ' HorInt 100 give Lower values of 1000, 1100, 1200 and 1300 at block X 0, 100, 200 and
            ' 300. The labels still read 1000 to 1300 because they format Lower, not the relative
            ' X.
            Limit = LftOrg
            Upper = RgtOrg
            If HorDrw.Checked Then
            For Lower = Limit To Upper Step HorStp

                SftEnt.BegPnt.X = Lower - LftOrg
                SftEnt.EndPnt.X = Lower - LftOrg
                If IntLin.Checked Then
                    ' In full-line mode, one line spans the window height plus DltTic past each
                    ' edge. Subtracting BotOrg makes it run from -DltTic to height + DltTic.
                    SftEnt.BegPnt.Y = BotOrg - DltTic - BotOrg
                    SftEnt.EndPnt.Y = TopOrg + DltTic - BotOrg
                    NewObjs.Add(SftEnt)
                Else
                    ' In tick mode, a segment 2*DltTic long is placed at every northing step along
                    ' this easting. It uses VerStp even when vertical drawing is off.
                    Dim LclLim As Double = BotOrg
                    Dim LclUpr As Double = TopOrg
                    For LclLow As Double = LclLim To LclUpr Step VerStp
                        SftEnt.BegPnt.Y = LclLow - BotOrg - DltTic
                        SftEnt.EndPnt.Y = LclLow - BotOrg + DltTic
                        NewObjs.Add(SftEnt)
                    Next LclLow
                End If
                TxtEnt.InsPnt.X = Lower - LftOrg
                TxtEnt.Text = HorPre.Text & Format(Lower, FmtUtil.FormatStr(CInt(NumDec.Tag), UseCom.Checked)) & HorSuf.Text
                If LabBot.Checked Then
                    TxtEnt.Attach = 2
                    ' The bottom label sits below the tick end by 0.9 of the text height. With
                    ' DltTic 5 and Height 10, Y = -5 - 9 = -14.
                    TxtEnt.InsPnt.Y = BotOrg - BotOrg - DltTic - (TxtEnt.Height * 0.9)
                    NewObjs.Add(TxtEnt)
                End If
                If LabTop.Checked Then
                    TxtEnt.Attach = 8
                    ' This mirrors the bottom label above the window. With a window height of 500,
                    ' it sits at 500 + 5 + 9 = 514.
                    TxtEnt.InsPnt.Y = TopOrg - BotOrg + DltTic + (TxtEnt.Height * 0.9)
                    NewObjs.Add(TxtEnt)
                End If
            Next Lower
            End If
            ' The vertical pass mirrors the horizontal one with the axes swapped. It draws one
            ' horizontal line or row of ticks per northing step, labelled with the northing.
            Limit = BotOrg
            Upper = TopOrg
            If VerDrw.Checked Then
            For Lower = Limit To Upper Step VerStp
                SftEnt.BegPnt.Y = Lower - BotOrg
                SftEnt.EndPnt.Y = Lower - BotOrg
                If IntLin.Checked Then
                    SftEnt.BegPnt.X = LftOrg - DltTic - LftOrg
                    SftEnt.EndPnt.X = RgtOrg + DltTic - LftOrg
                    NewObjs.Add(SftEnt)
                Else
                    Dim LclLim As Double = LftOrg
                    Dim LclUpr As Double = RgtOrg
                    For LclLow As Double = LclLim To LclUpr Step HorStp
                        SftEnt.BegPnt.X = LclLow - LftOrg - DltTic
                        SftEnt.EndPnt.X = LclLow - LftOrg + DltTic
                        NewObjs.Add(SftEnt)
                    Next LclLow
                End If
                TxtEnt.InsPnt.Y = Lower - BotOrg
                TxtEnt.Text = VerPre.Text & Format(Lower, FmtUtil.FormatStr(CInt(NumDec.Tag), UseCom.Checked)) & VerSuf.Text
                If LabLft.Checked Then
                    TxtEnt.Attach = 6
                    ' The left label sits at -DltTic - 0.9 × height, for example -14. The right
                    ' label is at the window width plus the same amount.
                    TxtEnt.InsPnt.X = LftOrg - LftOrg - DltTic - (TxtEnt.Height * 0.9)
                    NewObjs.Add(TxtEnt)
                End If
                If LabRgt.Checked Then
                    TxtEnt.Attach = 4
                    TxtEnt.InsPnt.X = RgtOrg - LftOrg + DltTic + (TxtEnt.Height * 0.9)
                    NewObjs.Add(TxtEnt)
                End If
            Next Lower
            End If
            ' In tick mode the window outline is added as four edges: up the left side, along the
            ' top, down the right side, then the bottom. Each edge starts where the previous one
            ' ended. Full-line mode adds no outline.
            If IntTic.Checked Then
                SftEnt.BegPnt.X = 0.0
                SftEnt.BegPnt.Y = 0.0
                SftEnt.EndPnt.X = 0.0
                SftEnt.EndPnt.Y = TopOrg - BotOrg
                NewObjs.Add(SftEnt)
                SftEnt.BegPnt = SftEnt.EndPnt
                SftEnt.EndPnt.X = RgtOrg - LftOrg
                SftEnt.EndPnt.Y = TopOrg - BotOrg
                NewObjs.Add(SftEnt)
                SftEnt.BegPnt = SftEnt.EndPnt
                SftEnt.EndPnt.X = RgtOrg - LftOrg
                SftEnt.EndPnt.Y = 0.0
                NewObjs.Add(SftEnt)
                SftEnt.BegPnt = SftEnt.EndPnt
                ' For the bottom edge the start moves back to the origin, while the end stays at
                ' (width, 0).
                SftEnt.BegPnt.X = 0.0
                SftEnt.BegPnt.Y = 0.0
                NewObjs.Add(SftEnt)
            End If

            ' All collected entities are written into the anonymous block definition in the active
            ' database.
            GenDrawObjs.DbDrawObjects(SupExtDatabase.ActDbs, InsNam, NewObjs, "DSMW_XDATA")
            Insert = New GenTypeDef.DsInsertX
            Insert.BlkNam = InsNam
            ' Inserting at (LftOrg, BotOrg) with unit scale undoes the origin shift, so the grid
            ' lands at its real coordinates. The layer is the listed choice, or the active layer
            ' when nothing is selected.
            Insert.InsPnt = New GenTypeDef.PointXYZ(LftOrg, BotOrg)
            Insert.Scale = New GenTypeDef.PointXYZ(1.0, 1.0, 1.0)
            Insert.Layer = IIf(UseLay.SelectedIndex > -1, UseLay.Text, SupExtEditor.ActiveLayer)
            Insert.Color = 256
            GenOther.InsertAddX("Model", Insert, Nothing)
            ' OK is set before Close so that FormClosing stores the settings.
            DialogResult = DialogResult.OK
            Close()
        End If
    End Sub

    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
        Close()
    End Sub

    ''' <summary>
    ''' Fills the window from the drawing extents and rounds each value with the matching interval,
    ''' negated for the minimum corner and positive for the maximum. The interval boxes are
    ''' converted to integers here, so they need usable values first.
    ''' </summary>
    Private Sub CrdExt_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CrdExt.Click
        Dim ExtLim As Teigha.DatabaseServices.Extents3d
        ExtLim = SupExtEditor.Extents(SupExtEditor.ActEdt)
        LowEas.Text = DbgUtil.RoundBy(ExtLim.MinPoint.X, -StrUtil.ToInteger(HorInt.Text))
        LowNor.Text = DbgUtil.RoundBy(ExtLim.MinPoint.Y, -StrUtil.ToInteger(VerInt.Text))
        HghEas.Text = DbgUtil.RoundBy(ExtLim.MaxPoint.X, +StrUtil.ToInteger(HorInt.Text))
        HghNor.Text = DbgUtil.RoundBy(ExtLim.MaxPoint.Y, +StrUtil.ToInteger(VerInt.Text))
    End Sub

    Private Sub CrdLim_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CrdLim.Click
        Dim LimMin As Object
        Dim LimMax As Object

        ' Both limits are read late-bound as Object and indexed for X and Y. They are then rounded
        ' the same way as the extents.
        LimMin = Bricscad.ApplicationServices.Application.GetSystemVariable("LIMMIN")
        LimMax = Bricscad.ApplicationServices.Application.GetSystemVariable("LIMMAX")
        LowEas.Text = LimMin(0).RoundBy(-StrUtil.ToInteger(HorInt.Text))
        LowNor.Text = LimMin(1).RoundBy(-StrUtil.ToInteger(VerInt.Text))
        HghEas.Text = LimMax(0).RoundBy(+StrUtil.ToInteger(HorInt.Text))
        HghNor.Text = LimMax(1).RoundBy(+StrUtil.ToInteger(VerInt.Text))
    End Sub

    Private Sub CrdPik_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CrdPik.Click
        Dim PntBeg As GenTypeDef.PointXYZ
        Dim PntMid As GenTypeDef.PointXYZ
        Dim PntOpp As GenTypeDef.PointXYZ
        Dim Snap As Short

        ' The dialog is hidden so picks can be made in the drawing. The current snap settings are
        ' saved before being changed, so Finally can put them back.
        SupExtEditor.FormHide(SupExtEditor.ActEdt, Me, False)
        Snap = CShort(Bricscad.ApplicationServices.Application.GetSystemVariable("SNAPMODE"))
        Dim SnpUnt As Object = Bricscad.ApplicationServices.Application.GetSystemVariable("SNAPUNIT")
        Try
        Bricscad.ApplicationServices.Application.SetSystemVariable("SNAPMODE", CShort(1))
        ' Snap spacing is set to the two intervals, so picked corners fall on points spaced by the
        ' grid steps.
        Bricscad.ApplicationServices.Application.SetSystemVariable("SNAPUNIT", New Teigha.Geometry.Point2d(CDbl(HorInt.Text), CDbl(VerInt.Text)))

        SupExtEditor.EchoString(SupExtEditor.ActEdt, "Snap Temporarily Set (" & HorInt.Text & "," & VerInt.Text & ")", True)

        ' The corner prompt uses PntMid as its base, and the window comes from PntMid and PntOpp.
        ' Min and Max make the pick order irrelevant. If either prompt fails, the fields stay
        ' unchanged.
        If AcdApp.PmtGetPoint("First Corner: ", PntBeg, PntMid, False, False) Then
            If AcdApp.PmtGetCorner("Other Corner: ", PntMid, PntOpp) Then
                LowEas.Text = Math.Min(PntMid.X, PntOpp.X)
                LowNor.Text = Math.Min(PntMid.Y, PntOpp.Y)
                HghEas.Text = Math.Max(PntMid.X, PntOpp.X)
                HghNor.Text = Math.Max(PntMid.Y, PntOpp.Y)
            End If
        End If
        Finally
        ' Snap mode and spacing are restored whether the picks succeed, are cancelled or fail.
        Bricscad.ApplicationServices.Application.SetSystemVariable("SNAPUNIT", SnpUnt)
        Bricscad.ApplicationServices.Application.SetSystemVariable("SNAPMODE", Snap)
        SupExtEditor.FormShow(SupExtEditor.ActEdt, Me, False)
        End Try
    End Sub

    ''' <summary>
    ''' The horizontal interval, prefix and suffix are enabled only while horizontal lines are
    ''' drawn. Their background switches to the form's own colour, so they blend in even under the
    ''' dark theme. HorInt is still read by the vertical tick loop and the corner buttons.
    ''' </summary>
    Private Sub HorDrw_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles HorDrw.CheckedChanged
        HorInt.Enabled = HorDrw.Checked
        HorPre.Enabled = HorDrw.Checked
        HorSuf.Enabled = HorDrw.Checked
        If HorDrw.Checked Then
            HorInt.BackColor = System.Drawing.SystemColors.Window
            HorPre.BackColor = System.Drawing.SystemColors.Window
            HorSuf.BackColor = System.Drawing.SystemColors.Window
        Else
            HorInt.BackColor = BackColor
            HorPre.BackColor = BackColor
            HorSuf.BackColor = BackColor
        End If
    End Sub

    ''' <summary>
    ''' This runs on every close but writes only after OK, so Cancel leaves the stored values
    ''' unchanged. IntOpt is stored as byte 1 for full lines and 2 for ticks.
    ''' </summary>
    Private Sub DrawMapGrid_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        If DialogResult = DialogResult.OK Then
            RegUtil.RegPutValue("ZalvaVio", ObjKey, "LabTop", LabTop.Checked)
            RegUtil.RegPutValue("ZalvaVio", ObjKey, "LabBot", LabBot.Checked)
            RegUtil.RegPutValue("ZalvaVio", ObjKey, "LabLft", LabLft.Checked)
            RegUtil.RegPutValue("ZalvaVio", ObjKey, "LabRgt", LabRgt.Checked)
            RegUtil.RegPutValue("ZalvaVio", ObjKey, "HorDrw", HorDrw.Checked)
            RegUtil.RegPutValue("ZalvaVio", ObjKey, "HorInt", HorInt.Text)
            RegUtil.RegPutValue("ZalvaVio", ObjKey, "HorPre", HorPre.Text)
            RegUtil.RegPutValue("ZalvaVio", ObjKey, "HorSuf", HorSuf.Text)
            RegUtil.RegPutValue("ZalvaVio", ObjKey, "VerDrw", VerDrw.Checked)
            RegUtil.RegPutValue("ZalvaVio", ObjKey, "VerInt", VerInt.Text)
            RegUtil.RegPutValue("ZalvaVio", ObjKey, "VerPre", VerPre.Text)
            RegUtil.RegPutValue("ZalvaVio", ObjKey, "VerSuf", VerSuf.Text)
            RegUtil.RegPutValue("ZalvaVio", ObjKey, "TicTop", TicTop.Checked)
            RegUtil.RegPutValue("ZalvaVio", ObjKey, "TicBot", TicBot.Checked)
            RegUtil.RegPutValue("ZalvaVio", ObjKey, "TicLft", TicLft.Checked)
            RegUtil.RegPutValue("ZalvaVio", ObjKey, "TicRgt", TicRgt.Checked)
            RegUtil.RegPutValue("ZalvaVio", ObjKey, "UseLay", UseLay.Text)
            RegUtil.RegPutValue("ZalvaVio", ObjKey, "UseSty", UseSty.Text)
            RegUtil.RegPutValue("ZalvaVio", ObjKey, "TxtSiz", TxtSiz.Text)
            RegUtil.RegPutValue("ZalvaVio", ObjKey, "NumDec", NumDec.Text)
            RegUtil.RegPutValue("ZalvaVio", ObjKey, "UseCom", UseCom.Checked)
            RegUtil.RegPutValue("ZalvaVio", ObjKey, "TicSiz", TicSiz.Text)
            If IntLin.Checked Then
                RegUtil.RegPutValue("ZalvaVio", ObjKey, "IntOpt", CByte(1))
            Else
                RegUtil.RegPutValue("ZalvaVio", ObjKey, "IntOpt", CByte(2))
            End If
        End If
    End Sub

    ''' <summary>
    ''' The dark theme is applied before the lists are filled and the controls are restored from the
    ''' registry with built-in defaults. Restoring HorDrw and VerDrw fires their CheckedChanged
    ''' handlers when the value changes, which keeps the field states in step.
    ''' </summary>
    Private Sub MainForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Dim UseDefSty As String

        If SupExtEditor.DarkTheme(SupExtEditor.ActEdt) Then FrmUtil.SetDark(Me, AppSupport.AppUseBlu)

        UseLay.Items.AddRange(GenOther.LayerListX(False).ToArray)
        UseSty.Items.AddRange(GenOther.StyleListX(False).ToArray)

        LabTop.Checked = CBool(RegUtil.RegGetValue("ZalvaVio", ObjKey, "LabTop", True))
        LabBot.Checked = CBool(RegUtil.RegGetValue("ZalvaVio", ObjKey, "LabBot", True))
        LabLft.Checked = CBool(RegUtil.RegGetValue("ZalvaVio", ObjKey, "LabLft", True))
        LabRgt.Checked = CBool(RegUtil.RegGetValue("ZalvaVio", ObjKey, "LabRgt", True))
        HorDrw.Checked = CBool(RegUtil.RegGetValue("ZalvaVio", ObjKey, "HorDrw", True))
        HorInt.Text = CStr(RegUtil.RegGetValue("ZalvaVio", ObjKey, "HorInt", "100.00"))
        HorPre.Text = CStr(RegUtil.RegGetValue("ZalvaVio", ObjKey, "HorPre", ""))
        HorSuf.Text = CStr(RegUtil.RegGetValue("ZalvaVio", ObjKey, "HorSuf", " E"))
        VerDrw.Checked = CBool(RegUtil.RegGetValue("ZalvaVio", ObjKey, "VerDrw", True))
        VerInt.Text = CStr(RegUtil.RegGetValue("ZalvaVio", ObjKey, "VerInt", "100.00"))
        VerPre.Text = CStr(RegUtil.RegGetValue("ZalvaVio", ObjKey, "VerPre", ""))
        VerSuf.Text = CStr(RegUtil.RegGetValue("ZalvaVio", ObjKey, "VerSuf", " N"))
        TicTop.Checked = CBool(RegUtil.RegGetValue("ZalvaVio", ObjKey, "TicTop", True))
        TicBot.Checked = CBool(RegUtil.RegGetValue("ZalvaVio", ObjKey, "TicBot", True))
        TicLft.Checked = CBool(RegUtil.RegGetValue("ZalvaVio", ObjKey, "TicLft", True))
        TicRgt.Checked = CBool(RegUtil.RegGetValue("ZalvaVio", ObjKey, "TicRgt", True))
        UseLay.Text = CStr(RegUtil.RegGetValue("ZalvaVio", ObjKey, "UseLay", SupExtEditor.ActiveLayer))
        UseDefSty = CStr(RegUtil.RegGetValue("ZalvaVio", ObjKey, "UseSty", "Standard"))
        ' A stored style is applied only if it is still in the drawing's list. Otherwise UseSty
        ' stays unselected and Accept uses an empty style. The layer is set as text without this
        ' check.
        If UseSty.Items.Contains(UseDefSty) Then
            UseSty.Text = UseDefSty
        End If
        TxtSiz.Text = CStr(RegUtil.RegGetValue("ZalvaVio", ObjKey, "TxtSiz", "10.0"))
        NumDec.Text = CStr(RegUtil.RegGetValue("ZalvaVio", ObjKey, "NumDec", "0"))
        UseCom.Checked = CBool(RegUtil.RegGetValue("ZalvaVio", ObjKey, "UseCom", False))
        TicSiz.Text = CStr(RegUtil.RegGetValue("ZalvaVio", ObjKey, "TicSiz", "10.0"))
        ' A value of 1 selects full lines; any other value, including the default 2, selects
        ' ticks.
        Select Case CByte(RegUtil.RegGetValue("ZalvaVio", ObjKey, "IntOpt", "2"))
            Case 1
                IntLin.Checked = True
            Case Else
                IntTic.Checked = True
        End Select
    End Sub

    Private Sub ShoHlp_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles ShoHlp.Click
        ' Help is keyed by the same ObjKey used for the registry settings.
        SupExtEditor.ShowHelp(SupExtEditor.ActEdt, ObjKey)
    End Sub

    ''' <summary>
    ''' This mirrors HorDrw_CheckedChanged for the vertical fields. VerInt is still read by the
    ''' horizontal tick loop and the corner buttons.
    ''' </summary>
    Private Sub VerDrw_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles VerDrw.CheckedChanged
        VerInt.Enabled = VerDrw.Checked
        VerPre.Enabled = VerDrw.Checked
        VerSuf.Enabled = VerDrw.Checked
        If VerDrw.Checked Then
            VerInt.BackColor = System.Drawing.SystemColors.Window
            VerPre.BackColor = System.Drawing.SystemColors.Window
            VerSuf.BackColor = System.Drawing.SystemColors.Window
        Else
            VerInt.BackColor = BackColor
            VerPre.BackColor = BackColor
            VerSuf.BackColor = BackColor
        End If
    End Sub

End Class
