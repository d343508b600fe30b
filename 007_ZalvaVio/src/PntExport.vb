' Collects 3D coordinates from drawing entities that the user picks and writes one formatted text
' line per point to a file. SelObj_Click hides the form while the user picks, then stores the
' picked object ids in OidLst for Accept_Click. Accept_Click reads every object in one
' transaction: a DBPoint gives its position, and any other entity is passed to Points. Each point
' then fills the [X], [Y] and [Z] tags of the FmtStr template. The template and decimal choice are
' read from the registry on load and saved on close.
Imports System.Text
Imports DotNetSupp
Imports ZalvaVio.SupExtEditor
Imports Teigha.Colors
Imports Teigha.Runtime
Imports Teigha.Geometry
Imports Bricscad.ApplicationServices
Imports Bric = Bricscad.ApplicationServices
Imports _
    acApp = Bricscad.ApplicationServices.Application,
    acCmColor = Teigha.Colors.Color,
    acColor = Teigha.Colors,
    acDbCmColor = Teigha.Colors.Color,
    acRtRx = Teigha.Runtime,
    acDbEnts = Teigha.DatabaseServices,
    acBr = Teigha.BoundaryRepresentation,
    acGeo = Teigha.Geometry,
    acCntxMnu = Teigha.GraphicsInterface,
    acPub = Teigha.Publishing
Imports System.Collections.Generic
Public Class PntExport
    ''' <summary>
    ''' Help key passed to ShowHelp.
    ''' </summary>
    Dim ObjKey As String = "GenPntExp"
    ''' <summary>
    ''' Only SelObj_Click fills this list, replacing it on each successful pick; while it is empty
    ''' Accept_Click only shows a warning.
    ''' </summary>
    Dim OidLst As New List(Of acDbEnts.ObjectId)
    Private Sub Accept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Accept.Click
        If OidLst.Count > 0 Then
            If FilNam.Text.IsValid() Then
                Dim FmtDec As String = ""
                ' With "TrimZero", FmtDec stays empty, so Double.ToString("") uses the general
                ' format, e.g. 2.50 prints as "2.5"; otherwise FormatStr builds the pattern from
                ' the parsed decimal count.
                If NumDec.Text <> "TrimZero" Then FmtDec = CStr(FormatStr(NumDec.Text.ToInteger(), False))
                Dim BgnTim As Date = Now
                Dim PntLst As New List(Of acGeo.Point3d)
                EchoString(ActEdt, "DS> Collecting Points ... ", False)
                DoEvents()
                Using Trans As acDbEnts.Transaction = ActDbs.TransactionManager.StartTransaction
                    For Each Oid As acDbEnts.ObjectId In OidLst
                        ' Points are identified by class name and read directly; every other
                        ' entity is handed to Points with a second argument of 0.
                        If Oid.ObjectClass.Name = "AcDbPoint" Then
                            Dim DBP As acDbEnts.DBPoint = Oid.GetObject(acDbEnts.OpenMode.ForRead)
                            PntLst.Add(DBP.Position)
                        Else
                            Dim PL As List(Of acGeo.Point3d) = Points(Oid.GetObject(acDbEnts.OpenMode.ForRead), 0)
                            PntLst.AddRange(PL.ToArray)
                        End If
                    Next
                    ' Nothing is written to the drawing here, so committing changes nothing.
                    Trans.Commit()
                End Using
                EchoString(ActEdt, "DS> Collecting Points ... " & Now.Subtract(BgnTim).TotalSeconds.ToString("0.0000 Seconds"), True)
                DoEvents()

                BgnTim = Now
                EchoString(ActEdt, "DS> Exporting Points ... ", False)
                DoEvents()
                ' Passing False overwrites any existing file, and Encoding.Default uses the
                ' system's ANSI code page.
                Using Wtr As New IO.StreamWriter(FilNam.Text, False, Encoding.Default)
                    For Each Pnt As acGeo.Point3d In PntLst
                        ' Each point starts again from the template; Replace swaps every
                        ' occurrence of a tag, so "[X],[Y],[Z]" with point (1.5, 2, 0) under
                        ' TrimZero becomes "1.5,2,0".
                        Dim Str As String = FmtStr.Text
                        Str = Str.Replace("[X]", Pnt.X.ToString(FmtDec))
                        Str = Str.Replace("[Y]", Pnt.Y.ToString(FmtDec))
                        Str = Str.Replace("[Z]", Pnt.Z.ToString(FmtDec))
                        Wtr.WriteLine(Str)
                    Next
                    Wtr.Close()
                End Using
                EchoString(ActEdt, "DS> Exporting Points ... " & Now.Subtract(BgnTim).TotalSeconds.ToString("0.0000 Seconds"), True)
                DoEvents()
                ' Closing raises FormClosing, which saves the template and decimal choice.
                Close()
            Else
                MsgBox("No File Name Specified", MsgBoxStyle.Exclamation, Me.Text)
            End If
        Else
            MsgBox("No Objects Selected", MsgBoxStyle.Exclamation, Me.Text)
        End If
    End Sub

    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
        Close()
    End Sub

    Private Sub FilSel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FilSel.Click
        Using DlgBox As New SaveFileDialog
            DlgBox.Filter = "Comma Separated Values File (*.csv)|*.csv"
            DlgBox.Title = "Create Data File"
            DlgBox.InitialDirectory = DwgPath(ActEdt)
            ' The suggested name is the drawing's full path with its extension changed to .csv.
            DlgBox.FileName = IO.Path.ChangeExtension(DwgFull(ActEdt), ".csv")
            If DlgBox.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                FilNam.Text = DlgBox.FileName
            End If
        End Using
    End Sub

    Private Sub PntExport_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' These values are read back in MainForm_Load, with "[X],[Y],[Z]" and "TrimZero" as
        ' defaults.
        RegPutValue("ZalvaVio", "PntExport", "FmtStr", FmtStr.Text)
        RegPutValue("ZalvaVio", "PntExport", "NumDec", NumDec.Text)
    End Sub

    Private Sub MainForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If DarkTheme(ActEdt) Then SetDark(Me, AppSupport.AppUseBlu)
        FmtStr.Text = CStr(RegGetValue("ZalvaVio", "PntExport", "FmtStr", "[X],[Y],[Z]"))
        NumDec.Text = CStr(RegGetValue("ZalvaVio", "PntExport", "NumDec", "TrimZero"))
        FilNam.Text = IO.Path.ChangeExtension(FullName(ActEdt), ".csv")
    End Sub

    Private Sub SelObj_Click(sender As Object, e As EventArgs) Handles SelObj.Click
        ' The form is hidden so the user can pick in the drawing; a cancelled pick keeps the
        ' previous OidLst and Accept state.
        Hide()
        ' A start code of "*" matches any entity type, so nothing is filtered out.
        Dim Values As New List(Of acDbEnts.TypedValue) From {New acDbEnts.TypedValue(acDbEnts.DxfCode.Start, "*")}
        Dim Filter As New Bricscad.EditorInput.SelectionFilter(Values.ToArray)
        Dim PmtSSRes As Bricscad.EditorInput.PromptSelectionResult = ActEdt.GetSelection(Filter)
        If PmtSSRes.Status = Bricscad.EditorInput.PromptStatus.OK Then
            OidLst = New List(Of acDbEnts.ObjectId)(PmtSSRes.Value.GetObjectIds)
            SelCnt.Text = "(" & OidLst.Count.ToString & ") Objects Selected"
            Accept.Enabled = True
        End If
        Show()
    End Sub

    Private Sub ShoHlp_Click(sender As Object, e As EventArgs) Handles ShoHlp.Click
        ShowHelp(ActEdt, ObjKey)
    End Sub
End Class
