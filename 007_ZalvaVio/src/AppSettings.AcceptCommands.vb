Imports System.IO
Imports System.Text
Imports DotNetSupp

Partial Public Class AppSettings
    Inherits System.Windows.Forms.Form

    Public WithEvents Label18 As System.Windows.Forms.Label

    Public WithEvents ReaSavDwg As System.Windows.Forms.CheckBox
    Public WithEvents ReaSavCnt As System.Windows.Forms.TextBox
    Public WithEvents LodVar As System.Windows.Forms.CheckBox
    Public WithEvents ReaBlkDuo As System.Windows.Forms.CheckBox
    Public WithEvents ReaBlkDus As System.Windows.Forms.CheckBox
    Public WithEvents HtmSiz As System.Windows.Forms.ComboBox
    Public WithEvents ReaUpdMtx As System.Windows.Forms.CheckBox
    Public WithEvents LnkUpd As System.Windows.Forms.CheckBox
    Public WithEvents LnkRel As System.Windows.Forms.CheckBox
    Public WithEvents LnkLok As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' Saves every section to the ZalvaVio registry keys, mostly AppGenSet with hover settings under
    ''' Hover. It also writes the command-layer and variable data files, then closes the form.
    ''' Nothing is saved until this runs.
    ''' </summary>
    Private Sub Accept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Accept.Click

        'Drawing settings section
        GenRegistry.RegPutValue("ZalvaVio", "AppGenSet", "DwgLsp", DwgLsp.Checked)                                       'Drawing Load Option
        ' Some flags are stored as the strings "1" or "0", while others such as DwgLsp are stored
        ' as Boolean Checked values. Readers of each key must expect the form used here.
        GenRegistry.RegPutValue("ZalvaVio", "AppGenSet", "LodQks", IIf(LodQks.Checked, "1", "0"))                        'Quick Load Option
        'Clipboard settings
        GenRegistry.RegPutValue("ZalvaVio", "AppGenSet", "HtmBrd", HtmBrd.Checked)                                       'HTML Table Border Flag
        GenRegistry.RegPutValue("ZalvaVio", "AppGenSet", "HtmFnt", HtmFnt.Text)                                          'HTML Content Font Face
        GenRegistry.RegPutValue("ZalvaVio", "AppGenSet", "HtmImg", HtmImg.Value)                                         'HTML Content Image Width
        GenRegistry.RegPutValue("ZalvaVio", "AppGenSet", "HtmPad", HtmPad.Text)                                          'HTML Table Cell Pad
        GenRegistry.RegPutValue("ZalvaVio", "AppGenSet", "HtmSiz", HtmSiz.Text)                                          'HTML Content Font Size 
        'Data handling section
        GenRegistry.RegPutValue("ZalvaVio", "AppGenSet", "IntDat", IIf(IntDat.Checked, "1", "0"))                        'Internal data selector
        GenRegistry.RegPutValue("ZalvaVio", "AppGenSet", "CsvChr", CsvChr.Text)                                          'CSV field selector
        'Import data replacement character
        Dim TmpChr As String = ""
        ' Codes are "1" for FltCpy, "2" for FltDro and "3" for FltRec. If more than one is
        ' checked, the later check wins. If none is checked, an empty string is stored.
        If FltCpy.Checked Then
            TmpChr = "1"
        End If
        If FltDro.Checked Then
            TmpChr = "2"
        End If
        If FltRec.Checked Then
            TmpChr = "3"
        End If
        GenRegistry.RegPutValue("ZalvaVio", "AppGenSet", "FltMth", TmpChr)                                               'Import Filter Char Replacement
        'Dynamic link properties
        GenRegistry.RegPutValue("ZalvaVio", "AppGenSet", "LnkLok", LnkLok.Checked)                                       'Dynamic Link Lock Property
        GenRegistry.RegPutValue("ZalvaVio", "AppGenSet", "LnkRel", LnkRel.Checked)                                       'Dynamic Link Release Property
        GenRegistry.RegPutValue("ZalvaVio", "AppGenSet", "LnkUpd", LnkUpd.Checked)                                       'Dynamic Link Updatable Property
        'Block information prompts
        GenRegistry.RegPutValue("ZalvaVio", "AppGenSet", "BlkPmt", IIf(BlockPrompt.Checked, "1", "0"))                   'Use Block Insertion Prompt
        GenRegistry.RegPutValue("ZalvaVio", "AppGenSet", "BlkXsc", BlkHor.Text)                                          'Block Horizontal Scale
        GenRegistry.RegPutValue("ZalvaVio", "AppGenSet", "BlkYsc", BlkVer.Text)                                          'Block Vertical Scale
        GenRegistry.RegPutValue("ZalvaVio", "AppGenSet", "BlkZsc", BlkElv.Text)                                          'Block Elevation Factor
        GenRegistry.RegPutValue("ZalvaVio", "AppGenSet", "BlkRot", BlkRot.Text)                                          'Block Rotation
        'Leader prompt connection
        GenRegistry.RegPutValue("ZalvaVio", "AppGenSet", "LeaGrp", IIf(LeaGrp.Checked, "1", "0"))                        'Do Not offer to group leader blocks
        ' LeaAli is saved as "0" when the horizontal option is checked and "1" otherwise. The
        ' LeaAli radio button itself is not read here.
        GenRegistry.RegPutValue("ZalvaVio", "AppGenSet", "LeaAli", IIf(LeaHor.Checked, "0", "1"))                        'Do Not add Aligned Leaders
        GenRegistry.RegPutValue("ZalvaVio", "AppGenSet", "LeaBub", LeaBub.Text)
        GenRegistry.RegPutValue("ZalvaVio", "AppGenSet", "LeaArr", LeaArr.Text)
        GenRegistry.RegPutValue("ZalvaVio", "AppGenSet", "LeaPrx", LeaPrx.Text)
        GenRegistry.RegPutValue("ZalvaVio", "AppGenSet", "LeaPry", LeaPry.Text)
        'Distribution section
        GenRegistry.RegPutValue("ZalvaVio", "AppGenSet", "DisSuf", DisSuf.Text)                                          'Distribution suffix
        GenRegistry.RegPutValue("ZalvaVio", "AppGenSet", "WipImg", WipImg.Text)                                          'Wipeout Image Selector
        'Hover settings
        GenRegistry.RegPutValue("ZalvaVio", "Hover", "HovIni", HovIni.Checked)
        ' Hover styles are taken from the AppSupport fields rather than from controls on this
        ' form, and all of them are written on every accept.
        GenRegistry.RegPutValue("ZalvaVio", "Hover", "ArcStr", AppSupport.HovArc)                                        'Default Arc Object Style
        GenRegistry.RegPutValue("ZalvaVio", "Hover", "CirStr", AppSupport.HovCir)                                        'Default Circle Object Style
        GenRegistry.RegPutValue("ZalvaVio", "Hover", "FacStr", AppSupport.HovFac)
        GenRegistry.RegPutValue("ZalvaVio", "Hover", "ImgStr", AppSupport.HovImg)                                        'Default Image Object Style
        GenRegistry.RegPutValue("ZalvaVio", "Hover", "InsStr", AppSupport.HovIns)                                        'Default Insert Object Style
        GenRegistry.RegPutValue("ZalvaVio", "Hover", "LinStr", AppSupport.HovLin)                                        'Default Line Object Style
        GenRegistry.RegPutValue("ZalvaVio", "Hover", "LwpStr", AppSupport.HovLwp)                                        'Default Lightweight Polyline Object Style
        GenRegistry.RegPutValue("ZalvaVio", "Hover", "MtxStr", AppSupport.HovMtx)                                        'Default MText Object Style
        GenRegistry.RegPutValue("ZalvaVio", "Hover", "Pl2Str", AppSupport.HovPl2)                                        'Default Polyline 2D Object Style
        GenRegistry.RegPutValue("ZalvaVio", "Hover", "Pl3Str", AppSupport.HovPl3)                                        'Default Polyline 3D Object Style
        GenRegistry.RegPutValue("ZalvaVio", "Hover", "PntStr", AppSupport.HovPnt)                                        'Default Point Object Style
        GenRegistry.RegPutValue("ZalvaVio", "Hover", "So3Str", AppSupport.HovSo3)
        GenRegistry.RegPutValue("ZalvaVio", "Hover", "SplStr", AppSupport.HovSpl)                                        'Default Spline Object Style
        GenRegistry.RegPutValue("ZalvaVio", "Hover", "TblStr", AppSupport.HovTbl)                                        'Default Table Object Style
        GenRegistry.RegPutValue("ZalvaVio", "Hover", "TxtStr", AppSupport.HovTxt)                                        'Default Text Object Style
        ' UseNes is stored as a Boolean that follows the HovNes option.
        If HovNes.Checked Then
            GenRegistry.RegPutValue("ZalvaVio", "Hover", "UseNes", True)
        Else
            GenRegistry.RegPutValue("ZalvaVio", "Hover", "UseNes", False)
        End If
        'Layer isolation
        If LayFrz.Checked Then
            ' IsoMth is stored as an integer, 1 for freeze and 2 for turn off, unlike the string
            ' flags above.
            GenRegistry.RegPutValue("ZalvaVio", "AppGenSet", "IsoMth", Int(1))                                           'Layer Isolate Method - Freeze
        Else
            GenRegistry.RegPutValue("ZalvaVio", "AppGenSet", "IsoMth", Int(2))                                           'Layer Isolate Method - Turnoff
        End If
        ' This setting goes only to the in-memory default and is not written to the registry in
        ' this handler.
        AppDefault.LayLitObj = LayLit.Checked                                                                           'Force Literal Object Layer Import

        'Command handler Setings
        GenRegistry.RegPutValue("ZalvaVio", "AppGenSet", "ReaCmdLay", IIf(CmdTog.Checked, "1", "0"))                     'Command handler Active flag
        ' With only the new-entry row present and no CmdLayer.dat there is nothing to write; an
        ' existing CmdLayer.dat is then emptied.
        If CmdGrd.RowCount > 1 OrElse File.Exists(My.Application.Info.DirectoryPath + "\Data\" + "CmdLayer.dat") Then
            Dim CmdPath As String = My.Application.Info.DirectoryPath + "\Data\" + "CmdLayer.dat"
            ' False overwrites the whole file. Encoding.Default is the system ANSI code page, so
            ' the broken-bar separator is stored as a single byte in that page.
            Using OutFile As StreamWriter = New StreamWriter(CmdPath, False, Encoding.Default)
                ' The last grid row is the empty new-entry row, so the loop stops one short of
                ' RowCount. Three rows on screen write two lines.
                For X As Integer = 0 To CmdGrd.RowCount - 2
                    ' Each line is command, broken-bar separator, then layer. The & operator turns
                    ' an empty cell into an empty field rather than failing.
                    OutFile.WriteLine(CmdGrd.Item(0, X).Value & "¦" & CmdGrd.Item(1, X).Value)
                Next X
                OutFile.Close()
            End Using
        End If

        'Reactor Properties
        GenRegistry.RegPutValue("ZalvaVio", "AppGenSet", "ReaAutSnk", ReaAutSnk.Checked)
        GenRegistry.RegPutValue("ZalvaVio", "AppGenSet", "ReaAutSol", ReaAutSol.Checked)
        GenRegistry.RegPutValue("ZalvaVio", "AppGenSet", "ReaAutImg", ReaAutImg.Checked)                               'Reactor Auto Edit Setting - Image
        GenRegistry.RegPutValue("ZalvaVio", "AppGenSet", "ReaAutHat", ReaAutHat.Checked)                               'Reactor Auto Edit Setting - Hatch
        GenRegistry.RegPutValue("ZalvaVio", "AppGenSet", "ReaBlkDuo", ReaBlkDuo.Checked)
        GenRegistry.RegPutValue("ZalvaVio", "AppGenSet", "ReaBlkDus", ReaBlkDus.Checked)
        GenRegistry.RegPutValue("ZalvaVio", "AppGenSet", "ReaLayOut", ReaLayOut.Checked)
        GenRegistry.RegPutValue("ZalvaVio", "AppGenSet", "ReaLayBeg", ReaLayBeg.Checked)
        GenRegistry.RegPutValue("ZalvaVio", "AppGenSet", "ReaLayEnd", ReaLayEnd.Checked)
        GenRegistry.RegPutValue("ZalvaVio", "AppGenSet", "ReaLogMod", ReaLogMod.Checked)
        GenRegistry.RegPutValue("ZalvaVio", "AppGenSet", "ReaUpdMtx", ReaUpdMtx.Checked)
        GenRegistry.RegPutValue("ZalvaVio", "AppGenSet", "ReaSavPur", ReaSavPur.Checked)                               'Reactor Purge on Save
        GenRegistry.RegPutValue("ZalvaVio", "AppGenSet", "ReaZomExt", ReaZomExt.Checked)                               'Reactor Save Zoom Extents
        GenRegistry.RegPutValue("ZalvaVio", "AppGenSet", "ReaSavDwg", ReaSavDwg.Checked)                               'Reactor Save Drawing
        ' Counts from 5 to 500 are accepted. Values such as 4 or 501 show the message and keep the
        ' previously stored count, as does text that is not a number.
        If Not IsNumeric(ReaSavCnt.Text) OrElse CSng(ReaSavCnt.Text) < 5 OrElse CSng(ReaSavCnt.Text) > 500 Then
            MsgBox("Invalid Command Count, Entry Ignored!")
        Else
            GenRegistry.RegPutValue("ZalvaVio", "AppGenSet", "ReaSavCnt", ReaSavCnt.Text)                              'Reactor Save Count
        End If

        'Variable Settings
        GenRegistry.RegPutValue("ZalvaVio", "AppGenSet", "LodVar", IIf(LodVar.Checked, "1", "0"))                        'Variable Load on start?
        ' The variable file is rewritten only when VarChg has been set, so an untouched grid
        ' leaves the file as it was.
        If VarChg = True Then
            ' With no file chosen, the default zalvavio.vsf under the data folder of AppPth is
            ' used.
            If VarFil.Length = 0 Then
                VarFil = AppPth + "\data\zalvavio.vsf"
            End If
            Using outfile As StreamWriter = New StreamWriter(VarFil, False, Encoding.Default)
                ' As with the command grid, RowCount - 2 skips the trailing new-entry row. Each
                ' line holds the variable name and its value, separated by the broken bar.
                For X As Int16 = 0 To VarGrd.RowCount - 2
                    Dim CmdFld As String = VarGrd.Item(0, X).Value
                    Dim DatFld As String = VarGrd.Item(1, X).Value
                    outfile.WriteLine(CmdFld + "¦" + DatFld)
                Next
            End Using
        End If

        ' Closing comes last so the form is dismissed only after every registry value and file has
        ' been written.
        Me.Close()

    End Sub

    ''' <summary>
    ''' Closes without writing anything, so changes made in the dialog are discarded.
    ''' </summary>
    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click

        Me.Close()

    End Sub

    Private Sub CmdClr_Click(sender As Object, e As EventArgs)
        ' This removes all command rows from the grid only. The data file changes only when Accept
        ' rewrites it.
        CmdGrd.Rows.Clear()
    End Sub

    Private Sub CmdAdd_Click(sender As Object, e As EventArgs)
        GenDataGrid.RowAdd(CmdGrd)
    End Sub

    Private Sub CmdDel_Click(sender As Object, e As EventArgs)
        GenDataGrid.RowDelete(CmdGrd)
    End Sub

    ''' <summary>
    ''' The command grid and its toolbar are usable only while the command handler is switched on.
    ''' </summary>
    Private Sub CmdTog_CheckedChanged(sender As Object, e As EventArgs) Handles CmdTog.CheckedChanged
        CmdGrd.Enabled = CmdTog.Checked
        CmdBar.Enabled = CmdTog.Checked
    End Sub

    Private Sub HovPst_Click(sender As Object, e As EventArgs)
        ' Clipboard.SetText throws on empty text, so nothing is pasted until a field is selected.
        ' The previous clipboard contents are replaced.
        If HovFld.Text.Length = 0 Then Exit Sub
        Clipboard.SetText(HovFld.Text)
        ' The pasted text goes into the edit box at the caret, or replaces the current selection
        ' there.
        HovEdt.Paste()
        HovEdt.Focus()
    End Sub


End Class
