' Moves or rotates a user-picked set of drawing entities in small fixed steps. The select button
' hides the form, prompts for entities, keeps their handles in a list that every handler shares,
' and enables the move buttons. Each direction button fills a shared offset vector from the
' distance box and calls Process, which moves every stored handle and then redraws. The two rotate
' buttons turn every entity about the midpoint of the selection's combined X/Y extents. The
' distance and angle texts are loaded from the registry when the form opens and written back when
' it closes.
Imports BricscadApp
Imports BricscadDb
Imports BricscadEditor
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports System
Imports System.Collections.Generic
Imports GenScript

Public Class ObjNudge

    '
    '     ObjNudge.vb:  Module to Nudge objects
    '
    '-------------------------------------------------------------- Dichiarazioni ------------------------------------------------------------------
    '
    '
    '-------------------------------------------------------------- Variabili Globali --------------------------------------------------------------
    '
    Dim ExtVal As Boolean
    ''' <summary>
    ''' Rotation centre, set by CalcCenter from the extents of the selection.
    ''' </summary>
    Dim SelCen As GenTypeDef.PointXYZ

    ''' <summary>
    ''' Each direction button sets all three components before calling Process, so no value carries
    ''' over from an earlier click.
    ''' </summary>
    Dim OfsVec As New GenTypeDef.PointXYZ         'Vettore offset
    ''' <summary>
    ''' Handles of the current selection. SelObj_Click replaces the whole list, and the move and
    ''' rotate loops read it.
    ''' </summary>
    Dim HndCol As New List(Of Long)

    ''' <summary>
    ''' Registry subkey under "ZalvaVio" that holds the RelDis and RotAng texts.
    ''' </summary>
    Dim ObjKey As String = "ObjNudMov"
    '
    '------------------------------------------------------------ Eventi -----------------------------------------------------------------------------
    '
    Private Sub BUL_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BUL.Click
        ' Diagonal buttons apply the full distance on both axes. With RelDis 0.1 the move is
        ' (-0.1, 0.1, 0), about 0.141 long rather than 0.1.
        OfsVec.X = -CDbl(RelDis.Text)
        OfsVec.Y = CDbl(RelDis.Text)
        OfsVec.Z = 0.0
        Process()
    End Sub
    Private Sub BUP_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BUP.Click
        OfsVec.X = 0.0
        OfsVec.Y = CDbl(RelDis.Text)
        OfsVec.Z = 0.0
        Process()
    End Sub
    Private Sub BUR_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BUR.Click
        OfsVec.X = CDbl(RelDis.Text)
        OfsVec.Y = CDbl(RelDis.Text)
        OfsVec.Z = 0.0
        Process()
    End Sub

    Private Sub BLT_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BLT.Click
        OfsVec.X = -CDbl(RelDis.Text)
        OfsVec.Y = 0.0
        OfsVec.Z = 0.0
        Process()
    End Sub
    Private Sub BRT_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BRT.Click
        OfsVec.X = CDbl(RelDis.Text)
        OfsVec.Y = 0.0
        OfsVec.Z = 0.0
        Process()
    End Sub

    Private Sub BDL_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BDL.Click
        OfsVec.X = -CDbl(RelDis.Text)
        OfsVec.Y = -CDbl(RelDis.Text)
        OfsVec.Z = 0.0
        Process()
    End Sub
    Private Sub BDN_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BDN.Click
        OfsVec.X = 0.0
        OfsVec.Y = -CDbl(RelDis.Text)
        OfsVec.Z = 0.0
        Process()
    End Sub
    Private Sub BDR_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BDR.Click
        OfsVec.X = CDbl(RelDis.Text)
        OfsVec.Y = -CDbl(RelDis.Text)
        OfsVec.Z = 0.0
        Process()
    End Sub
    ''' <summary>
    ''' The Z buttons move only along Z, so the X/Y position stays the same.
    ''' </summary>
    Private Sub BZU_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BZU.Click
        OfsVec.X = 0.0
        OfsVec.Y = 0.0
        OfsVec.Z = CDbl(RelDis.Text)

        Process()
    End Sub
    Private Sub BZD_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BZD.Click
        OfsVec.X = 0.0
        OfsVec.Y = 0.0
        OfsVec.Z = -CDbl(RelDis.Text)
        Process()
    End Sub


    ''' <summary>
    ''' Merges each entity's bounding box into one X/Y box and takes its midpoint. For example,
    ''' boxes (0,0)-(2,1) and (3,-1)-(4,4) merge to (0,-1)-(4,4), which gives a centre of (2,1.5).
    ''' </summary>
    Private Sub CalcCenter()
        ' center point
        ' find the extent of the selection
        'min Point for the moment big
        Dim LstExtMin, LstExtMax, SelExtMin As GenTypeDef.PointXYZ

        ' Starting the minimum at MaxValue and the maximum at MinValue lets the first box
        ' overwrite both.
        SelExtMin.X = Double.MaxValue
        SelExtMin.Y = Double.MaxValue

        Dim SelExtMax As GenTypeDef.PointXYZ
        SelExtMax.X = Double.MinValue
        SelExtMax.Y = Double.MinValue


        For Each obj In HndCol
            GenOther.ObjBoundingBoxX(obj, LstExtMin, LstExtMax)
            SelExtMin.X = Math.Min(LstExtMin.X, SelExtMin.X)
            SelExtMin.Y = Math.Min(LstExtMin.Y, SelExtMin.Y)
            SelExtMax.X = Math.Max(LstExtMax.X, SelExtMax.X)
            SelExtMax.Y = Math.Max(LstExtMax.Y, SelExtMax.Y)
        Next


        SelCen = GenTypeDef.P3D2XYZ(SupExtPoint3d.HalfWayTo(GenTypeDef.XYZ2P3D(SelExtMin), GenTypeDef.XYZ2P3D(SelExtMax)))


    End Sub
    '
    Private Sub MainForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Stores the raw text as typed. MainForm_Load puts it back unchanged.
        Call DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", ObjKey, "RelDis", RelDis.Text)
        Call DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", ObjKey, "RotAng", RotAng.Text)
    End Sub
    '
    Private Sub MainForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' This works because KeyPreview, set in MainForm_Load, lets the form see keys before the
        ' focused control does.
        If e.KeyCode = Keys.Escape Then Me.Close()
    End Sub
    '
    Private Sub MainForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If SupExtEditor.DarkTheme(SupExtEditor.ActEdt()) Then
            Call DotNetSupp.GenForms.SetDark(Me, AppSupport.AppUseBlu)
        End If
        ' Falls back to 0.1 and 1.0 when nothing has been stored yet.
        RelDis.Text = CStr(DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", ObjKey, "RelDis", "0.1"))
        RotAng.Text = CStr(DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", ObjKey, "RotAng", "1.0"))
        ' The move buttons stay disabled until a selection is made.
        SetButtons(False)
        KeyPreview = True
    End Sub
    '
    Private Sub Process()        'Esegui operazioni
        '
        If HndCol.Count > 0 Then
            ' Every entity gets the same offset. The view is redrawn once, after all moves are
            ' done.
            For Each ha As Long In HndCol
                GenOther.ObjMoveX(ha, OfsVec)
            Next
            SupExtEditor.Redraw(SupExtEditor.ActEdt(), Nothing, 1)
        End If
        '
    End Sub

    Private Sub SelObj_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SelObj.Click
        ' The form is hidden so the user can pick entities in the drawing.
        Me.Hide()                       'Nasconde il form
        Dim Codes(0) As Short   'Valori per trovare solo dei [ tipi di ] oggetti
        Dim Values(0) As String
        ' Filtering on DxfCode.Start with "*" accepts any entity type.
        Codes(0) = DxfCode.Start
        Values(0) = "*"
        HndCol = AcdApp.PmtGetSelection("DS> Select Objects ...", Codes, Values)
        ' If nothing is picked, the buttons keep their current state.
        If HndCol.Count > 0 Then
            SetButtons(True)
            ' Clearing ExtVal makes the rotate buttons compute a centre from the new selection.
            ExtVal = False
            OfsVec.X = 0.0
            OfsVec.Y = 0.0
            OfsVec.Z = 0.0
        End If
        Me.Show()                       'Visualizza il form
    End Sub

    Private Sub SetButtons(ByVal BooVal As Boolean)
        BUL.Enabled = BooVal
        BUP.Enabled = BooVal
        BUR.Enabled = BooVal
        BLT.Enabled = BooVal
        BRT.Enabled = BooVal
        BDL.Enabled = BooVal
        BDN.Enabled = BooVal
        BDR.Enabled = BooVal
        BZD.Enabled = BooVal
        BZU.Enabled = BooVal
    End Sub

    Private Sub RotClk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles RotClk.Click
        ' ExtVal is only ever set to False, so the centre is recomputed on every click and follows
        ' the entities as they turn.
        If Not ExtVal Then
            CalcCenter()
        End If

        For Each hand In HndCol
            ' Clockwise passes the negated angle. RotCtr_Click passes it positive.
            Call GenOther.ObjRotateX(hand, SelCen, -CDbl(RotAng.Text))
        Next
        SupExtEditor.Redraw(SupExtEditor.ActEdt(), Nothing, 1)

    End Sub

    Private Sub RotCtr_Click(ByVal sender As Object, ByVal e As EventArgs) Handles RotCtr.Click
        If Not ExtVal Then
            CalcCenter()
        End If

        For Each hand In HndCol
            Call GenOther.ObjRotateX(hand, SelCen, +CDbl(RotAng.Text))
        Next
        SupExtEditor.Redraw(SupExtEditor.ActEdt(), Nothing, 1)
    End Sub


End Class
