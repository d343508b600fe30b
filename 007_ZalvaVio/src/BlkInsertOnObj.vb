' Places either point objects or block references at points taken from objects the user picks in
' the drawing. Each pick appends object ids to a list held by the form. Accept then walks that
' list inside one transaction, derives one or more points per object and creates the chosen item
' at each, then closes the form. The option controls are restored from the registry on load and
' written back whenever the form closes, whether by Accept or Cancel. The block name list is built
' once on load and looked up by the selected name at insert time.
#If nanoCAD Then
Imports HostMgd.ApplicationServices
Imports HostMgd.EditorInput
Imports Teigha.Runtime
#Else
Imports Bricscad.ApplicationServices
Imports Bricscad.EditorInput
Imports Teigha.Runtime
Imports Application = Bricscad.ApplicationServices.Application
#End If
Imports Teigha.DatabaseServices
Imports DotNetSupp
Imports Teigha.Geometry
Imports SupExtDatabase
Imports SupExtBlockRec
Imports SupExtEditor
Imports SupExtEntity
Imports SupExtLeader
Imports SupExtDictionary

Public Class BlkInsertOnObj

    ''' <summary>
    ''' Ids gathered by every pick. Repeated picks append without removing duplicates, so an object
    ''' picked twice is processed twice.
    ''' </summary>
    Private OidLst As New List(Of ObjectId)
    ''' <summary>
    ''' Maps block name to definition id and is filled on load. The text selected in BlkLst is the
    ''' key used at insert time.
    ''' </summary>
    Private BlkDic As Dictionary(Of String, ObjectId)
    ''' <summary>
    ''' Registry key for the saved options and the topic passed to ShowHelp.
    ''' </summary>
    Private ObjKey As String = "BlkInsObj"

    Private Sub Accept_Click(sender As System.Object, e As System.EventArgs) Handles Accept.Click
        If OidLst.Count > 0 Then
            Using ActTrn As Transaction = ActDbs.TransactionManager.StartTransaction
                Dim LUPREC As Integer = Application.GetSystemVariable("LUPREC")
                ' The number format follows the drawing's linear unit precision. LUPREC 3 gives
                ' "0.000", so a Z of 12.3456 is written as 12.346.
                Dim DecFmt As String = "0." & StrDup(LUPREC, "0")
                ProgressInit(ActEdt, "Processing:", OidLst.Count)
                For Each Oid As ObjectId In OidLst
                    Dim PntLst As New List(Of Point3d)
                    Dim Ent As Entity = ActTrn.GetObject(Oid, OpenMode.ForRead)
                    Dim BlkRec As BlockTableRecord = ActDbs.CurrentSpaceId.GetObject(OpenMode.ForWrite)
                    ' Leaders contribute only their tip point, and the AcDbMLeader class only the
                    ' first point from Points. Any other class contributes every point Points
                    ' returns, so one object can yield many inserts.
                    Select Case Oid.ObjectClass.Name
                        Case "AcDbLeader"
                            Dim Obj As Leader = Ent
                            PntLst.Add(Obj.TipPoint)
                        Case "MLeader"
                            Dim Obj As MLeader = Ent
                            PntLst.Add(Obj.TipPoint)
                        Case "AcDbMLeader"
                            PntLst.Add(SupExtEntity.Points(Ent, 0)(0))
                        Case Else
                            PntLst = SupExtEntity.Points(Ent, 0)
                    End Select
                    For Each IntPnt As Point3d In PntLst
                        ' If InsPnt Is checked then insert a point object
                        If InsPnt.Checked = True Then
                            Dim DbPnt As DBPoint = AddPoint(BlkRec, IntPnt).GetObject(OpenMode.ForWrite)
                            ' The layer is the picked object's layer or the active layer, and
                            ' color 256 is ByLayer.
                            DbPnt.LayerId = LayerAdd(ActDbs, IIf(LayObj.Checked, Ent.Layer, ActiveLayer))
                            DbPnt.ColorIndex = 256
                        Else    ' otherwise create a new block instance
                            Dim BlkId As ObjectId = BlkDic.Item(BlkLst.Text)
                            Dim AttDic As New Dictionary(Of String, String)
                            ' The elevation entry is always filled from Z. The coordinate and
                            ' source-layer entries are added only when FilDot is checked.
                            AttDic.Add("ELEVATION", IntPnt.Z.ToString(DecFmt))
                            If FilDot.Checked = True Then
                                AttDic.Add(".INSPTX", IntPnt.X.ToString(DecFmt))
                                AttDic.Add(".INSPTY", IntPnt.Y.ToString(DecFmt))
                                AttDic.Add(".INSPTZ", IntPnt.Z.ToString(DecFmt))
                                AttDic.Add(".LAYER", Ent.Layer)
                            End If
                            Dim BlkTblRec As BlockTableRecord = BlkId.GetObject(OpenMode.ForRead)
                            ' The average of the two scales is passed to AddInsert, and the scale
                            ' factors set below then replace it with the separate values. For
                            ' example, 2 and 1 give 1.5 here and then (2, 1, 1).
                            Dim ScnAvg As Double = (GenStrings.ToDouble(HorScl.Text) + GenStrings.ToDouble(VerScl.Text)) * 0.5
                            Dim BlkIns As BlockReference = AddInsert(ActSpc, BlkTblRec, IntPnt, ScnAvg, 0.0, AttDic)
                            BlkIns.LayerId = LayerAdd(ActDbs, IIf(LayObj.Checked, Ent.Layer, ActiveLayer))
                            BlkIns.ColorIndex = 256
                            BlkIns.ScaleFactors = New Scale3d(HorScl.Text, VerScl.Text, 1.0)
                            ' Rotation is entered in degrees and stored in radians.
                            BlkIns.Rotation = DotNetSupp.GenMath.Deg2Rad(RotAng.Text)
                        End If
                    Next
                    ProgressBump(ActEdt)
                Next
                ProgressStop(ActEdt)
                EchoString(ActEdt, "DS> Committing Transaction ... ", False)
                ' DoEvents lets the echoed message show before the commit runs.
                DoEvents()
                ActTrn.Commit()
                EchoString(ActEdt, "DS> Committing Transaction ... Done.", True)
                DoEvents()
            End Using
            ' Closing raises FormClosing, which saves the options.
            Me.Close()
        Else
            MsgBox("No Objects Selected", vbExclamation, Me.Text)
        End If
    End Sub

    Private Sub Cancel_Click(sender As System.Object, e As System.EventArgs) Handles Cancel.Click
        Me.Close()
    End Sub

    Private Sub MainForm_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' save form data in registry
        RegPutValue("ZalvaVio", ObjKey, "InsPnt", InsPnt.Checked)
        RegPutValue("ZalvaVio", ObjKey, "InsBlk", InsBlk.Checked)
        RegPutValue("ZalvaVio", ObjKey, "HorScl", HorScl.Text)
        RegPutValue("ZalvaVio", ObjKey, "VerScl", VerScl.Text)
        RegPutValue("ZalvaVio", ObjKey, "RotAng", RotAng.Text)
        RegPutValue("ZalvaVio", ObjKey, "LayCur", LayCur.Checked)
        RegPutValue("ZalvaVio", ObjKey, "LayObj", LayObj.Checked)
        RegPutValue("ZalvaVio", ObjKey, "FilDot", FilDot.Checked)
    End Sub

    Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Force dark mode if that Is the current theme.
        If DarkTheme(ActEdt) = True Then SetDark(Me, AppSupport.AppUseBlu)
        ' get form data from registry
        InsPnt.Checked = RegGetValue("ZalvaVio", ObjKey, "InsPnt", True)
        ' Each value falls back to the given default when nothing is stored yet.
        InsBlk.Checked = RegGetValue("ZalvaVio", ObjKey, "InsBlk", False)
        HorScl.Text = RegGetValue("ZalvaVio", ObjKey, "HorScl", "1.0")
        VerScl.Text = RegGetValue("ZalvaVio", ObjKey, "VerScl", "1.0")
        RotAng.Text = RegGetValue("ZalvaVio", ObjKey, "RotAng", "0.0")
        LayCur.Checked = RegGetValue("ZalvaVio", ObjKey, "LayCur", False)
        LayObj.Checked = RegGetValue("ZalvaVio", ObjKey, "LayObj", True)
        FilDot.Checked = RegGetValue("ZalvaVio", ObjKey, "FilDot", True)
        ' Get list of block definitions in the drawing
        Using ActTrn As Transaction = ActDbs.TransactionManager.StartTransaction
            ' Reads block definitions inside a transaction. Only the resulting name-to-id map is
            ' kept after commit.
            BlkDic = BlockDictionary(ActDbs, False, False)
            BlkLst.Items.AddRange(KeyArray(BlkDic))
            ActTrn.Commit()
        End Using
        ' With no block definitions, the point option is forced on and the block option is
        ' disabled.
        If BlkLst.Items.Count > 0 Then
            BlkLst.SelectedIndex = 0
        Else
            InsPnt.Checked = True
            InsBlk.Enabled = False
        End If
        ' Syncs the block panel with the restored option state.
        OptionChanged(Nothing, Nothing)
    End Sub

    Private Sub ObjSel_Click(sender As System.Object, e As System.EventArgs) Handles ObjSel.Click
        Dim Flt(0) As TypedValue
        ' A start filter of "*" admits every entity type.
        Flt.SetValue(New TypedValue(DxfCode.Start, "*"), 0)
        Dim PromptResult As PromptSelectionResult = Application.DocumentManager.MdiActiveDocument.Editor.GetSelection(New SelectionFilter(Flt))
        If PromptResult.Status = PromptStatus.OK Then
            OidLst.AddRange(PromptResult.Value.GetObjectIds)
        End If
        ObjRes.Text = "(" & Format(OidLst.Count, "") & ") Objects Selected"
        ' Accept is usable only once at least one object has been picked.
        Accept.Enabled = If(OidLst.Count > 0, True, False)
    End Sub

    Private Sub OptionChanged(sender As Object, e As EventArgs) Handles InsPnt.CheckedChanged, InsBlk.CheckedChanged
        If InsBlk.Checked = True Then
            BlkPan.Enabled = True
            If BlkLst.Items.Count > 0 Then BlkLst.SelectedIndex = 0
        Else
            BlkPan.Enabled = False
            ' Clearing the selection leaves BlkLst.Text empty while the block panel is disabled.
            BlkLst.SelectedIndex = -1
        End If
    End Sub

    Private Sub ShoHlp_Click(sender As System.Object, e As System.EventArgs) Handles ShoHlp.Click
        ShowHelp(ActEdt, ObjKey)
    End Sub

End Class
