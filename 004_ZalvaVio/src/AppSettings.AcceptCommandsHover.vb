' Saves the settings form: Accept copies the controls' state into registry values under the
' ZalvaVio "AppGenSet" and "Hover" sections, rewrites the command-layer and variable files from
' their grids, then closes the form. Hover templates are kept per object type in the HovXxx string
' fields. Choosing a type in HovLst loads its template into HovEdt and fills HovFld with
' placeholder tokens. HovEdt_Validated writes edits back into the field for the type selected at
' that moment, so Accept saves the text last validated for each type. Every way of closing clears
' FrmOpt.
Option Explicit On
Imports System.Drawing
Imports System.Windows.Forms
Imports DotNetSupp.GenRegistry
Imports DotNetSupp.GenDataGrid

Partial Public Class AppSettings
    Inherits System.Windows.Forms.Form

    '_________________________________________________________________________________End Declarations

    Private Sub Accept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Accept.Click

        '--------------------------------------------------------------- REGISTRY

        RegPutValue("ZalvaVio", "AppGenSet", "DwgLsp", DwgLsp.Checked)
        ' Some flags are stored as "1"/"0" text through IIf while others, such as DwgLsp above,
        ' pass the Boolean Checked value directly, so whatever reads a key must expect that key's
        ' own form.
        RegPutValue("ZalvaVio", "AppGenSet", "LodQks", IIf(LodQks.Checked, "1", "0"))
        RegPutValue("ZalvaVio", "AppGenSet", "HtmBrd", HtmBrd.Checked)
        RegPutValue("ZalvaVio", "AppGenSet", "HtmFnt", HtmFnt.Text)
        RegPutValue("ZalvaVio", "AppGenSet", "HtmImg", HtmImg.Value)
        RegPutValue("ZalvaVio", "AppGenSet", "HtmPad", HtmPad.Text)
        RegPutValue("ZalvaVio", "AppGenSet", "HtmSiz", HtmSiz.Text)
        RegPutValue("ZalvaVio", "AppGenSet", "IntDat", IIf(IntDat.Checked, "1", "0"))
        RegPutValue("ZalvaVio", "AppGenSet", "CsvChr", CsvChr.Text)

        ' The three filter radio buttons become one code. Later checks overwrite earlier ones, so
        ' FltRec wins over FltDro, which wins over FltCpy. If none is checked, an empty string is
        ' stored.
        Dim BufTxt As String = ""
        If FltCpy.Checked Then BufTxt = "1"
        If FltDro.Checked Then BufTxt = "2"
        If FltRec.Checked Then BufTxt = "3"
        RegPutValue("ZalvaVio", "AppGenSet", "FltMth", BufTxt)

        RegPutValue("ZalvaVio", "AppGenSet", "LnkLok", LnkLok.Checked)
        RegPutValue("ZalvaVio", "AppGenSet", "LnkRel", LnkRel.Checked)
        RegPutValue("ZalvaVio", "AppGenSet", "LnkUpd", LnkUpd.Checked)

        RegPutValue("ZalvaVio", "AppGenSet", "BlkPmt", IIf(BlockPrompt.Checked, "1", "0"))
        RegPutValue("ZalvaVio", "AppGenSet", "BlkXsc", BlkHor.Text)
        RegPutValue("ZalvaVio", "AppGenSet", "BlkYsc", BlkVer.Text)
        RegPutValue("ZalvaVio", "AppGenSet", "BlkZsc", BlkElv.Text)
        RegPutValue("ZalvaVio", "AppGenSet", "BlkRot", BlkRot.Text)

        RegPutValue("ZalvaVio", "AppGenSet", "LeaGrp", IIf(LeaGrp.Checked, "1", "0"))
        ' The stored value is inverted relative to the control: LeaHor checked gives "0", anything
        ' else gives "1".
        RegPutValue("ZalvaVio", "AppGenSet", "LeaAli", IIf(LeaHor.Checked, "0", "1"))
        RegPutValue("ZalvaVio", "AppGenSet", "LeaBub", LeaBub.Text)
        RegPutValue("ZalvaVio", "AppGenSet", "LeaArr", LeaArr.Text)
        RegPutValue("ZalvaVio", "AppGenSet", "LeaPrx", LeaPrx.Text)
        RegPutValue("ZalvaVio", "AppGenSet", "LeaPry", LeaPry.Text)

        RegPutValue("ZalvaVio", "AppGenSet", "DisSuf", DisSuf.Text)
        RegPutValue("ZalvaVio", "AppGenSet", "WipImg", WipImg.Text)

        RegPutValue("ZalvaVio", "Hover", "HovIni", HovIni.Checked)
        ' These values come from the HovXxx fields, not from HovEdt, so an edit reaches the
        ' registry only after HovEdt_Validated has copied it into the field for its type.
        RegPutValue("ZalvaVio", "Hover", "ArcStr", HovArc)
        RegPutValue("ZalvaVio", "Hover", "CirStr", HovCir)
        RegPutValue("ZalvaVio", "Hover", "FacStr", HovFac)
        RegPutValue("ZalvaVio", "Hover", "ImgStr", HovImg)
        RegPutValue("ZalvaVio", "Hover", "InsStr", HovIns)
        RegPutValue("ZalvaVio", "Hover", "LinStr", HovLin)
        RegPutValue("ZalvaVio", "Hover", "LwpStr", HovLwp)
        RegPutValue("ZalvaVio", "Hover", "MtxStr", HovMtx)
        RegPutValue("ZalvaVio", "Hover", "Pl2Str", HovPl2)
        RegPutValue("ZalvaVio", "Hover", "Pl3Str", HovPl3)
        RegPutValue("ZalvaVio", "Hover", "PntStr", HovPnt)
        RegPutValue("ZalvaVio", "Hover", "So3Str", HovSo3)
        RegPutValue("ZalvaVio", "Hover", "SplStr", HovSpl)
        RegPutValue("ZalvaVio", "Hover", "TblStr", HovTbl)
        RegPutValue("ZalvaVio", "Hover", "TxtStr", HovTxt)
        ' UseNes is stored as a Boolean, unlike the "1"/"0" text used for several AppGenSet flags.
        If HovNes.Checked Then RegPutValue("ZalvaVio", "Hover", "UseNes", True) Else RegPutValue("ZalvaVio", "Hover", "UseNes", False)

        ' IsoMth is stored as the number 1 when LayFrz is checked and 2 otherwise.
        If LayFrz.Checked Then RegPutValue("ZalvaVio", "AppGenSet", "IsoMth", Int(1)) Else RegPutValue("ZalvaVio", "AppGenSet", "IsoMth", Int(2))
        ' This setting is assigned to AppDefault in memory and is not written to the registry
        ' here.
        AppDefault.LayLitObj = LayLit.Checked

        RegPutValue("ZalvaVio", "AppGenSet", "ReaCmdLay", IIf(CmdTog.Checked, "1", "0"))
        ' The command-layer file is rewritten when the grid holds rows besides the bottom one, or
        ' when it exists. After CmdClr, the existing file is emptied.
        If CmdGrd.RowCount > 1 OrElse System.IO.File.Exists(My.Application.Info.DirectoryPath & "\Data\CmdLayer.dat") Then
            Dim BufPth As String = My.Application.Info.DirectoryPath & "\Data\CmdLayer.dat"
            ' Append is False, so the file is replaced on each save, using the system's default
            ' ANSI encoding.
            Using CmdWrt As System.IO.StreamWriter = New System.IO.StreamWriter(BufPth, False, System.Text.Encoding.Default)
                ' The loop stops at RowCount - 2 to skip the grid's bottom row. For example, with
                ' 4 rows, rows 0 to 2 are written, each as "command¦layer".
                For I As Integer = 0 To CmdGrd.RowCount - 2
                    CmdWrt.WriteLine(CmdGrd.Item(0, I).Value & "¦" & CmdGrd.Item(1, I).Value)
                Next
                CmdWrt.Close()
            End Using
        End If

        RegPutValue("ZalvaVio", "AppGenSet", "ReaAutSnk", ReaAutSnk.Checked)
        RegPutValue("ZalvaVio", "AppGenSet", "ReaAutSol", ReaAutSol.Checked)
        RegPutValue("ZalvaVio", "AppGenSet", "ReaAutImg", ReaAutImg.Checked)
        RegPutValue("ZalvaVio", "AppGenSet", "ReaAutHat", ReaAutHat.Checked)
        RegPutValue("ZalvaVio", "AppGenSet", "ReaBlkDuo", ReaBlkDuo.Checked)
        RegPutValue("ZalvaVio", "AppGenSet", "ReaBlkDus", ReaBlkDus.Checked)
        RegPutValue("ZalvaVio", "AppGenSet", "ReaLayOut", ReaLayOut.Checked)
        RegPutValue("ZalvaVio", "AppGenSet", "ReaLayBeg", ReaLayBeg.Checked)
        RegPutValue("ZalvaVio", "AppGenSet", "ReaLayEnd", ReaLayEnd.Checked)
        RegPutValue("ZalvaVio", "AppGenSet", "ReaLogMod", ReaLogMod.Checked)
        RegPutValue("ZalvaVio", "AppGenSet", "ReaUpdMtx", ReaUpdMtx.Checked)
        RegPutValue("ZalvaVio", "AppGenSet", "ReaSavPur", ReaSavPur.Checked)
        RegPutValue("ZalvaVio", "AppGenSet", "ReaZomExt", ReaZomExt.Checked)
        RegPutValue("ZalvaVio", "AppGenSet", "ReaSavDwg", ReaSavDwg.Checked)

        ' Values from 5 to 500 inclusive are stored exactly as typed, so "12.5" passes. Outside
        ' that range, or for non-numeric or empty text, the previous registry value stays.
        If Not IsNumeric(ReaSavCnt.Text) OrElse CSng(ReaSavCnt.Text) < 5 OrElse CSng(ReaSavCnt.Text) > 500 Then MsgBox("Invalid Command Count, Entry Ignored!") Else RegPutValue("ZalvaVio", "AppGenSet", "ReaSavCnt", ReaSavCnt.Text)
        RegPutValue("ZalvaVio", "AppGenSet", "LodVar", IIf(LodVar.Checked, "1", "0"))
        ' The variable file is written only when VarChg is True. Otherwise it is left untouched.
        If VarChg = True Then
            ' An empty path falls back to zalvavio.vsf under the application's data folder.
            If VarFil.Length = 0 Then VarFil = AppPth & "\data\zalvavio.vsf"
            ' This overwrites VarFil completely with the grid contents.
            Using VarWrt As System.IO.StreamWriter = New System.IO.StreamWriter(VarFil, False, System.Text.Encoding.Default)
                ' The loop skips the bottom row, as in the command grid. An empty cell adds
                ' nothing to the line, so a row with no value is written as "¦" followed by its
                ' definition.
                For I As Short = 0 To CShort(VarGrd.RowCount - 2)
                    Dim VluTxt As String = CStr(VarGrd.Item(0, I).Value)
                    Dim DefTxt As String = CStr(VarGrd.Item(1, I).Value)
                    VarWrt.WriteLine(VluTxt & "¦" & DefTxt)
                Next I
            End Using
        End If
        ' Closing raises FormClosing, which clears FrmOpt.
        Me.Close()
    End Sub

    ''' <summary>
    ''' Nothing is written to the registry or to the files. Edits already copied into the HovXxx
    ''' fields are not undone here.
    ''' </summary>
    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' This only empties the grid. CmdLayer.dat is emptied later, when Accept rewrites it.
    ''' </summary>
    Private Sub CmdClr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdClr.Click
        CmdGrd.Rows.Clear()
    End Sub

    Private Sub CmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        Call RowAdd(CmdGrd)
    End Sub

    Private Sub CmdDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdDel.Click
        Call RowDelete(CmdGrd)
    End Sub

    ''' <summary>
    ''' CmdTog only enables or disables the grid and its bar. Accept writes the grid to the file
    ''' whether or not the toggle is checked.
    ''' </summary>
    Private Sub CmdTog_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdTog.CheckedChanged
        CmdGrd.Enabled = CmdTog.Checked
        CmdBar.Enabled = CmdTog.Checked
    End Sub

    ''' <summary>
    ''' The selected token is inserted at HovEdt's caret by pasting through the clipboard, so it
    ''' replaces whatever the user had on the clipboard. When no token is selected, nothing happens.
    ''' </summary>
    Private Sub HovPst_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles HovPst.Click
        If HovFld.Text.Length = 0 Then Exit Sub
        Clipboard.SetText(HovFld.Text)
        HovEdt.Paste()
        HovEdt.Focus()
    End Sub

    ''' <summary>
    ''' Every object type gets the three common tokens, plus its own, and the list is then sorted.
    ''' For example, "Point" yields &lt;Color&gt;, &lt;Layer&gt;, &lt;NodeX&gt;, &lt;NodeY&gt;,
    ''' &lt;NodeZ&gt;, &lt;ObjType&gt;. If the text matches no case, only the three common tokens
    ''' are offered and HovEdt keeps its previous text.
    ''' </summary>
    Private Sub HovLst_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles HovLst.SelectedIndexChanged
        Dim DynLst As New System.Collections.Generic.List(Of String)
        DynLst.Add("<ObjType>")
        DynLst.Add("<Color>")
        DynLst.Add("<Layer>")
        ' The match on the list text is exact. "Polyline" maps to HovLwp, while "Polyline2d" and
        ' "Polyline3d" map to HovPl2 and HovPl3.
        Select Case HovLst.Text
            Case "3DFace"
                DynLst.AddRange({"<MinElv>", "<MaxElv>"})
                HovEdt.Text = HovFac
            Case "Arc"
                DynLst.AddRange({"<CenterX>", "<CenterY>", "<CenterZ>", "<Radius>", "<Length>", "<Diameter>", "<StartX>", "<StartY>", "<StartZ>", "<EndX>", "<EndY>", "<EndZ>", "<StartAngle>", "<EndAngle>", "<TotalAngle>"})
                HovEdt.Text = HovArc
            Case "Circle"
                DynLst.AddRange({"<CenterX>", "<CenterY>", "<CenterZ>", "<Radius>", "<Diameter>"})
                HovEdt.Text = HovCir
            Case "Image"
                DynLst.AddRange({"<Brightness>", "<Clipped>", "<Contrast>", "<Fade>", "<ScaleX>", "<ScaleY>", "<Transparent>", "<ActiveFile>", "<ColorDepth>", "<FileType>", "<Pixels>", "<SourceFile>"})
                HovEdt.Text = HovImg
            Case "Insert"
                DynLst.AddRange({"<Name>", "<InsertX>", "<InsertY>", "<InsertZ>", "<Rotation>", "<XScale>", "<YScale>", "<ZScale>", "<AttrColl>"})
                HovEdt.Text = HovIns
            Case "Line"
                DynLst.AddRange({"<StartX>", "<StartY>", "<StartZ>", "<EndX>", "<EndY>", "<EndZ>", "<Angle>", "<Length2D>", "<Length3D>"})
                HovEdt.Text = HovLin
            Case "Mtext"
                DynLst.AddRange({"<Text>", "<Attach>", "<Position>", "<Height>", "<Width>"})
                HovEdt.Text = HovMtx
            Case "Point"
                DynLst.AddRange({"<NodeX>", "<NodeY>", "<NodeZ>"})
                HovEdt.Text = HovPnt
            Case "Polyline"
                DynLst.AddRange({"<Area>", "<Closed>", "<Elevation>", "<HasBulges>", "<HasWidth>", "<IsPlanar>", "<Length2D>", "<NumVertices>", "<PlineGen>", "<Thickness>", "<Width>"})
                HovEdt.Text = HovLwp
            Case "Polyline2d"
                DynLst.AddRange({"<Area>", "<Closed>", "<Elevation>", "<Length2D>", "<IsPlanar>", "<Thickness>"})
                HovEdt.Text = HovPl2
            Case "Polyline3d"
                DynLst.AddRange({"<Area>", "<Closed>", "<Length2D>", "<IsPlanar>", "<MinElv>", "<MaxElv>"})
                HovEdt.Text = HovPl3
            Case "Solid3d"
                DynLst.AddRange({"<Area>", "<Centroid>", "<MomentsOfIntertia>", "<PrincipalMoments>", "<ProductsOfIntertia>", "<RadiiOfGyration>", "<Volume>"})
                HovEdt.Text = HovSo3
            Case "Spline"
                DynLst.AddRange({"<Area>", "<Closed>", "<HasFitData>", "<IsPeriodic>", "<IsPlanar>", "<IsRational>", "<Length2D>", "<MinElv>", "<MaxElv>", "<NumControlPts>", "<NumFitPnts>"})
                HovEdt.Text = HovSpl
            Case "Table"
                DynLst.AddRange({"<Rows>", "<Cols>"})
                HovEdt.Text = HovTbl
            Case "Text"
                DynLst.AddRange({"<Text>", "<Position>", "<Height>"})
                HovEdt.Text = HovTxt
        End Select
        ' Sorting uses the default string comparer, so the token order shown is alphabetical
        ' rather than the order in which tokens were added.
        DynLst.Sort()
        HovFld.Items.Clear()
        HovFld.Items.AddRange(DynLst.ToArray)
    End Sub

    ''' <summary>
    ''' This runs when focus leaves HovEdt and stores its text in the field for whichever type
    ''' HovLst shows at that moment. It must use the same type-to-field mapping as
    ''' HovLst_SelectedIndexChanged, or an edit would be saved under the wrong type. Text that
    ''' matches no case changes no field.
    ''' </summary>
    Private Sub HovEdt_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HovEdt.Validated
        Select Case HovLst.Text
            Case "3DFace"
                HovFac = HovEdt.Text
            Case "Arc"
                HovArc = HovEdt.Text
            Case "Circle"
                HovCir = HovEdt.Text
            Case "Image"
                HovImg = HovEdt.Text
            Case "Insert"
                HovIns = HovEdt.Text
            Case "Line"
                HovLin = HovEdt.Text
            Case "Mtext"
                HovMtx = HovEdt.Text
            Case "Point"
                HovPnt = HovEdt.Text
            Case "Polyline"
                HovLwp = HovEdt.Text
            Case "Polyline2d"
                HovPl2 = HovEdt.Text
            Case "Polyline3d"
                HovPl3 = HovEdt.Text
            Case "Solid3d"
                HovSo3 = HovEdt.Text
            Case "Spline"
                HovSpl = HovEdt.Text
            Case "Table"
                HovTbl = HovEdt.Text
            Case "Text"
                HovTxt = HovEdt.Text
        End Select
    End Sub


#Region "Form Control"
    ''' <summary>
    ''' This runs on every close path (Accept, Cancel and the window's close box), so FrmOpt is
    ''' always reset when the form goes away.
    ''' </summary>
    Private Sub MainForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        FrmOpt = ""
    End Sub

#End Region
End Class
