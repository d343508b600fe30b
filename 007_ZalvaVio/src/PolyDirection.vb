' Lets the user pick polylines and then reverses only those whose direction differs from the
' chosen rule: clockwise or counter-clockwise for closed shapes, uphill or downhill for open ones.
' Picking replaces the stored handle list. Accept then walks that list, reading each polyline,
' testing it, reversing it and writing it back, with a progress bar driven per handle. The chosen
' options are saved to the registry when the form closes and restored when it loads.
Imports DotNetSupp
Public Class PolyDirection
    ' ----------------------------------------------------------------------
    Private HndCol As New List(Of Long)               'Selected Entities
    ''' <summary>
    ''' Used both as the help topic key and as the registry section name, so the help link and the
    ''' saved options share one key.
    ''' </summary>
    Private ObjKey As String = "PlnSetDir"            'Tie to internal helpfile

    ' ----------------------------------------------------------------------
    Private Sub Accept_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Accept.Click

        'Make sure  there is at least one object
        If HndCol.Count > 0 Then
            ' One polyline object is reused for every handle; DoUpd is reset at the top of each
            ' pass so one entity's decision never carries over to the next.
            Dim Dspl As New DsPolylineX, DoUpd As Boolean

            'Write shape to screen and save changes if desired
            SupExtEditor.ProgressInit(SupExtEditor.ActEdt, "Processing: ", HndCol.Count)
            For Each Hnd As Long In HndCol
                ' Handles that fail to load are skipped, but the progress bar is still bumped
                ' below so its count stays equal to HndCol.Count.
                If PolyGetX(Hnd, Dspl) Then
                    'OK process it
                    DoUpd = False
                    If Dspl.Closed Then
                        'Closed Object
                        If (Not ClsNon.Checked) Then
                            Dim ItsClk As Boolean = ClockwiseX(Dspl.VtxPts)
                            ' A shape is reversed only when its current winding disagrees with the
                            ' chosen option; matching shapes are left untouched.
                            If ClsClk.Checked AndAlso (Not ItsClk) Then
                                'Set to Clockwise but reversed
                                DoUpd = True
                            ElseIf ClsCtr.Checked Then
                                If ItsClk Then
                                    'Set to Counter Clockwise but reversed
                                    DoUpd = True
                                End If
                            End If

                        End If
                    Else
                        'Open Object
                        If (Not PntIsFlatX(Dspl.VtxPts) AndAlso (Not OpnNon.Checked)) Then
                            ' Uphill means the last vertex is higher than the first. With first
                            ' Z=10 and last Z=10, ItsUph is False, so Uphill reverses it and
                            ' Downhill leaves it.
                            Dim ItsUph As Boolean = Dspl.VtxPts(Dspl.VtxPts.Length - 1).Z > Dspl.VtxPts(0).Z
                            If OpnUph.Checked AndAlso (Not ItsUph) Then
                                'Set to Uphill but reversed
                                DoUpd = True
                            ElseIf OpnDnh.Checked Then
                                If ItsUph Then
                                    'Set to Downhill but reversed
                                    DoUpd = True
                                End If
                            End If
                        End If
                    End If

                    ' The entity is written back only if the reversal itself succeeded, so a
                    ' failed reversal changes nothing.
                    If DoUpd Then
                        'Reverse and save changes
                        If PolylineReverseX(Dspl) Then
                            PolyUpdateX(Hnd, Dspl)
                        End If
                    End If
                End If
                SupExtEditor.ProgressBump(SupExtEditor.ActEdt)
            Next
            SupExtEditor.ProgressStop(SupExtEditor.ActEdt)
        End If

        'Close this form
        Me.Close()


    End Sub

    ' ----------------------------------------------------------------------
    Private Sub Cancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Cancel.Click
        'We are done.
        Me.Close()
    End Sub

    ' ----------------------------------------------------------------------
    Private Sub Help_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Help.Click
        SupExtEditor.ShowHelp(SupExtEditor.ActEdt, ObjKey)
    End Sub

    ' ----------------------------------------------------------------------
    Private Sub MainForm_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        'Save Last Used Option
        Dim ClsOpt As Integer
        Dim OpnOpt As Integer
        ' Options are encoded as 0 for none, 1 for clockwise or uphill, and 2 for
        ' counter-clockwise or downhill; MainForm_Load reads the same codes.
        If ClsClk.Checked Then ClsOpt = 1
        If ClsCtr.Checked Then ClsOpt = 2
        If OpnUph.Checked Then OpnOpt = 1
        If OpnDnh.Checked Then OpnOpt = 2
        Call DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", ObjKey, "ClsOpt", ClsOpt)
        Call DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", ObjKey, "OpnOpt", OpnOpt)

    End Sub

    ' ----------------------------------------------------------------------
    Private Sub MainForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        If (SupExtEditor.DarkTheme(SupExtEditor.ActEdt())) Then GenForms.SetDark(Me, AppSupport.AppUseBlu)
        ' The default of 0 means nothing was saved, so the designer's initial choices stay as they
        ' are.
        Dim ClsOpt As Integer = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", ObjKey, "ClsOpt", 0)
        Dim OpnOpt As Integer = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", ObjKey, "OpnOpt", 0)

        If ClsOpt = 1 Then
            ClsClk.Checked = True
        ElseIf ClsOpt = 2 Then
            ClsCtr.Checked = True
        End If

        If OpnOpt = 1 Then
            OpnUph.Checked = True
        ElseIf OpnOpt = 2 Then
            OpnDnh.Checked = True
        End If

        ' Accept stays off until ObjSel_Click returns a non-empty selection.
        Accept.Enabled = False  'Waiting for object to be selected

    End Sub

    ' ----------------------------------------------------------------------
    Private Sub ObjSel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ObjSel.Click

        'Hide and select objects
        Me.Hide()
        ' Single-entry filter arrays pair the DXF object-name code with the allowed type names, so
        ' only polylines can be picked.
        Dim TypVal(0) As Short
        Dim TypStr(0) As String
        TypVal(0) = Cad_OpCodes.DXF_Object_name : TypStr(0) = "LWPOLYLINE,POLYLINE"
        ' Each pick replaces the whole list, so earlier selections are dropped rather than merged.
        HndCol = AcdApp.PmtGetSelection("DS> Select Polylines to Set Direction ...", TypVal, TypStr)
        ObjRes.Text = "(" & Format(HndCol.Count, "") & ") Objects Selected"

        'Enable Accept button if items found
        Accept.Enabled = HndCol.Count > 0

        'Show this form
        Me.Show()

    End Sub


End Class
