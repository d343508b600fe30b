' Gives four interactive commands for linear figures: narrowing a selection by an area, elevation
' or length range; making figures run clockwise or counterclockwise; showing summary statistics in
' a grid; and straightening a figure between two picked points. Each command clears command help,
' prompts through the active editor, and reads or edits entities inside a transaction on the
' active database. The selection and direction commands store the last chosen keyword in the
' registry, and it becomes the default next time. Vertex data comes from GenFigures.GetData and
' the Vertex3dList helpers. Reversal, origin and straightening edits are handed to FigReverse,
' FigOrigin and FigStraighten.
Imports Brx = Bricscad.ApplicationServices
Imports Brp = DotNetSupp.GenRegistry

Partial Public Module PathCmdUtils

    ''' <summary>
    ''' Narrows a user selection to the figures whose 2D area, vertex elevations or 2D length fall
    ''' inside an inclusive range, and leaves those figures as the implied selection. Every
    ''' cancelled prompt jumps or falls through to ExitSub, so the closing report still runs.
    ''' Because aryIDs stays empty after a cancel, the report then shows the no-figures message.
    ''' </summary>
    Public Sub SelectBy()
        SupExtEditor.SetCommandHelp(SupExtEditor.ActEdt, "")
        Dim aryIDs As New List(Of Teigha.DatabaseServices.ObjectId)
        Dim rpRes As Bricscad.EditorInput.PromptSelectionResult
        ' These bounds are shared by whichever method is chosen, and they are assigned only after
        ' both the minimum and the maximum prompts succeed.
        Dim sngMin As Double : Dim sngMax As Double

        SupExtEditor.ActEdt.WriteMessage(vbLf & "DS> Select Figures To Evaluate ...")
        ' The DXF start-code filter limits the pick to these entity types, so the selection prompt
        ' skips any other object.
        Dim aryType As New List(Of Teigha.DatabaseServices.TypedValue)
        aryType.Add(New Teigha.DatabaseServices.TypedValue(CInt(Teigha.DatabaseServices.DxfCode.Start), _
                                                                  "ARC,LINE,MLINE,POLYLINE,LWPOLYLINE,SPLINE"))
        Dim pSelFtr As Bricscad.EditorInput.SelectionFilter = New Bricscad.EditorInput.SelectionFilter(aryType.ToArray)
        rpRes = SupExtEditor.ActEdt.GetSelection(pSelFtr)
        If rpRes.Status = Bricscad.EditorInput.PromptStatus.OK Then
            Dim rPrOp As Bricscad.EditorInput.PromptKeywordOptions
            rPrOp = New Bricscad.EditorInput.PromptKeywordOptions(vbCrLf & "DS> Method:")
            rPrOp.Keywords.Add("Area")
            rPrOp.Keywords.Add("Elevation")
            rPrOp.Keywords.Add("Length")
            ' The last accepted method is read from the registry as the default, falling back to
            ' Area, and it is written back once a keyword is accepted.
            rPrOp.Keywords.Default = Brp.RegGetValue("ZalvaVio", "FigSelCmd", "PriOpt", "Area")
            Dim rPrRes As Bricscad.EditorInput.PromptResult = SupExtEditor.ActEdt.GetKeywords(rPrOp)
            If rPrRes.Status = Bricscad.EditorInput.PromptStatus.OK Then
                Brp.RegPutValue("ZalvaVio", "FigSelCmd", "PriOpt", rPrRes.StringResult)
                ' ToUpper makes the match work however the keyword is capitalised.
                Select Case rPrRes.StringResult.ToUpper
                    Case "AREA"
                        Dim blnOK As Boolean = False
                        Dim pdOptn As Bricscad.EditorInput.PromptDoubleOptions
                        Dim pdRslt As Bricscad.EditorInput.PromptDoubleResult
                        pdOptn = New Bricscad.EditorInput.PromptDoubleOptions(vbCrLf & "DS> Minimum Area:")
                        pdOptn.DefaultValue = 0
                        pdRslt = SupExtEditor.ActEdt.GetDouble(pdOptn)
                        If pdRslt.Status = Bricscad.EditorInput.PromptStatus.OK Then
                            pdOptn = New Bricscad.EditorInput.PromptDoubleOptions(vbCrLf & "DS> Maximum Area:")
                            ' With a default of Int32.MaxValue, pressing Enter accepts any
                            ' practical area as the upper bound.
                            pdOptn.DefaultValue = System.Int32.MaxValue
                            Dim pdRes2 As Bricscad.EditorInput.PromptDoubleResult = SupExtEditor.ActEdt.GetDouble(pdOptn)
                            If pdRes2.Status = Bricscad.EditorInput.PromptStatus.OK Then
                                sngMin = pdRslt.Value : sngMax = pdRes2.Value
                                blnOK = True
                            End If
                        End If
                        ' Jumping to ExitSub without evaluating anything leaves aryIDs empty, so a
                        ' cancel reports that no figures were found.
                        If Not blnOK Then GoTo ExitSub
                        Using myT As Teigha.DatabaseServices.Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction()
                            ' Each id is opened through GetObject while this transaction is open,
                            ' and the commit only ends this read-only pass.
                            For Each oId As Teigha.DatabaseServices.ObjectId In rpRes.Value.GetObjectIds
                                Dim sngArea As Double = SupExtCurve.Area2D(oId.GetObject(Teigha.DatabaseServices.OpenMode.ForRead))
                                ' Both bounds are inclusive: with a minimum of 10 and a maximum of
                                ' 50, figures with an area of exactly 10 or exactly 50 are kept. A
                                ' minimum above the maximum matches nothing.
                                If sngArea >= sngMin AndAlso sngArea <= sngMax Then aryIDs.Add(oId)
                            Next
                            myT.Commit()
                        End Using
                    Case "ELEVATION"
                        Dim rPrOp2 As Bricscad.EditorInput.PromptKeywordOptions
                        rPrOp2 = New Bricscad.EditorInput.PromptKeywordOptions(vbCrLf & "DS> Option:")
                        rPrOp2.Keywords.Add("Flat")
                        rPrOp2.Keywords.Add("Range")
                        Dim pr1 As Bricscad.EditorInput.PromptResult = SupExtEditor.ActEdt.GetKeywords(rPrOp2)
                        ' The Flat/Range prompt has no default, so pressing Enter or cancelling
                        ' ends the command here.
                        If pr1.Status <> Bricscad.EditorInput.PromptStatus.OK Then GoTo ExitSub
                        ' Flat needs no bounds, so blnOK starts as True; only Range resets it and
                        ' then needs both bound prompts to succeed.
                        Dim blnOK As Boolean = True
                        If pr1.StringResult.ToUpper = "RANGE" Then
                            blnOK = False
                            Dim pdOptn As Bricscad.EditorInput.PromptDoubleOptions
                            Dim pdRslt As Bricscad.EditorInput.PromptDoubleResult
                            pdOptn = New Bricscad.EditorInput.PromptDoubleOptions(vbCrLf & "DS> Minimum Elevation:")
                            ' The Int32.MinValue and Int32.MaxValue defaults let Enter leave
                            ' either end of the range open.
                            pdOptn.DefaultValue = System.Int32.MinValue
                            pdRslt = SupExtEditor.ActEdt.GetDouble(pdOptn)
                            If pdRslt.Status = Bricscad.EditorInput.PromptStatus.OK Then
                                pdOptn = New Bricscad.EditorInput.PromptDoubleOptions(vbCrLf & "DS> Maximum Elevation:")
                                pdOptn.DefaultValue = System.Int32.MaxValue
                                Dim pdRes2 As Bricscad.EditorInput.PromptDoubleResult = SupExtEditor.ActEdt.GetDouble(pdOptn)
                                If pdRes2.Status = Bricscad.EditorInput.PromptStatus.OK Then
                                    sngMin = pdRslt.Value : sngMax = pdRes2.Value
                                    blnOK = True
                                End If
                            End If
                        End If
                        If Not blnOK Then GoTo ExitSub
                        Using myT As Teigha.DatabaseServices.Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction()
                            For Each oId As Teigha.DatabaseServices.ObjectId In rpRes.Value.GetObjectIds
                                ' Every vertex elevation of the figure is read, so the test below
                                ' looks at the whole figure and not just its endpoints.
                                Dim aryElv As List(Of Double) = Vertex3dList.Elevations(GenFigures.GetData(oId.GetObject(Teigha.DatabaseServices.OpenMode.ForRead)))
                                Dim dblMin As Double = DotNetSupp.GenDouble.Minimum(aryElv)
                                Dim dblMax As Double = DotNetSupp.GenDouble.Maximum(aryElv)
                                If pr1.StringResult.ToUpper = "FLAT" Then
                                    ' Flat keeps a figure only when its lowest and highest vertex
                                    ' elevations are exactly equal, with no tolerance: vertices at
                                    ' 100.0 and 100.0001 make the figure fail.
                                    If dblMin.Equals(dblMax) Then aryIDs.Add(oId)
                                ElseIf pr1.StringResult.ToUpper = "RANGE" Then
                                    ' Range needs the whole figure inside the bounds: with bounds
                                    ' of 0 to 50, vertices at 10 and 60 reject the figure because
                                    ' its highest elevation is above the maximum.
                                    If dblMin >= sngMin AndAlso dblMax <= sngMax Then aryIDs.Add(oId)
                                End If
                            Next
                            myT.Commit()
                        End Using
                    Case "LENGTH"
                        Dim blnOK As Boolean = False
                        Dim pdOptn As Bricscad.EditorInput.PromptDoubleOptions
                        Dim pdRslt As Bricscad.EditorInput.PromptDoubleResult
                        pdOptn = New Bricscad.EditorInput.PromptDoubleOptions(vbCrLf & "DS> Minimum Length:")
                        pdOptn.DefaultValue = 0
                        pdRslt = SupExtEditor.ActEdt.GetDouble(pdOptn)
                        If pdRslt.Status = Bricscad.EditorInput.PromptStatus.OK Then
                            pdOptn = New Bricscad.EditorInput.PromptDoubleOptions(vbCrLf & "DS> Maximum Length:")
                            pdOptn.DefaultValue = System.Int32.MaxValue
                            Dim pdRes2 As Bricscad.EditorInput.PromptDoubleResult = SupExtEditor.ActEdt.GetDouble(pdOptn)
                            If pdRes2.Status = Bricscad.EditorInput.PromptStatus.OK Then
                                sngMin = pdRslt.Value : sngMax = pdRes2.Value
                                blnOK = True
                            End If
                        End If
                        If blnOK Then
                            Using myT As Teigha.DatabaseServices.Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction()
                                For Each oId As Teigha.DatabaseServices.ObjectId In rpRes.Value.GetObjectIds
                                    ' Length is measured in plan (2D), so a sloped line is judged
                                    ' by its horizontal span.
                                    Dim sngLen As Double = SupExtCurve.Length2D(oId.GetObject(Teigha.DatabaseServices.OpenMode.ForRead))
                                    If sngLen >= sngMin AndAlso sngLen <= sngMax Then aryIDs.Add(oId)
                                Next
                                myT.Commit()
                            End Using
                        End If
                End Select
            End If
        End If
ExitSub:
        If aryIDs.Count > 0 Then
            ' SetImpliedSelection makes the matches the pickfirst selection, so the next command
            ' the user runs acts on them.
            SupExtEditor.ActEdt.SetImpliedSelection(aryIDs.ToArray)
            SupExtEditor.EchoString(SupExtEditor.ActEdt(), "DS> Total of (" & aryIDs.Count & ") Figures Selected", True)
        Else
            SupExtEditor.EchoString(SupExtEditor.ActEdt(), "DS> No Qualifying Figures Found !!!", True)
        End If
    End Sub

    ''' <summary>
    ''' Reverses each figure whose vertex order does not match the chosen direction, then reports
    ''' how many closed and open figures it changed. A zero-area figure, such as a straight line,
    ''' has no winding, so instead it is turned to run from smaller X to larger X.
    ''' </summary>
    Public Sub SetClkWise()
        SupExtEditor.SetCommandHelp(SupExtEditor.ActEdt, "")
        SupExtEditor.ActEdt.WriteMessage(vbLf & "DS> Select Figures ...")
        Dim aryType As New List(Of Teigha.DatabaseServices.TypedValue)
        ' Taking ARC out of the shared type list leaves LINE, MLINE, POLYLINE, LWPOLYLINE and
        ' SPLINE as the types that can be selected.
        aryType.Add(New Teigha.DatabaseServices.TypedValue(CInt(Teigha.DatabaseServices.DxfCode.Start), _
                                                                  "ARC,LINE,MLINE,POLYLINE,LWPOLYLINE,SPLINE".Replace("ARC,", "")))
        Dim pSelFtr As Bricscad.EditorInput.SelectionFilter = New Bricscad.EditorInput.SelectionFilter(aryType.ToArray)
        Dim rpRes As Bricscad.EditorInput.PromptSelectionResult = SupExtEditor.ActEdt.GetSelection(pSelFtr)
        If rpRes.Status = Bricscad.EditorInput.PromptStatus.OK Then
            Dim rPrOp As New Bricscad.EditorInput.PromptKeywordOptions(vbCrLf & "DS> Set Direction to:")
            rPrOp.Keywords.Add("clockWise")
            rPrOp.Keywords.Add("Counterclockwise")
            rPrOp.Keywords.Default = Brp.RegGetValue("ZalvaVio", "FigSetClk", "PriOpt", "clockWise")
            Dim rPrRes As Bricscad.EditorInput.PromptResult = SupExtEditor.ActEdt.GetKeywords(rPrOp)
            ' The answer is accepted whether the editor returns OK or Keyword status.
            If rPrRes.Status = Bricscad.EditorInput.PromptStatus.OK Or rPrRes.Status = Bricscad.EditorInput.PromptStatus.Keyword Then
                Brp.RegPutValue("ZalvaVio", "FigSetClk", "PriOpt", rPrRes.StringResult)
                ' The comparison is case-sensitive against the keyword text as it was added, so
                ' any other answer, here Counterclockwise, means counterclockwise.
                Dim bFor As Boolean = IIf(rPrRes.StringResult = "clockWise", True, False)
                Dim iFOpen As Integer = 0 : Dim iFClos As Integer = 0
                Using myT As Teigha.DatabaseServices.Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction()
                    For Each aId As Teigha.DatabaseServices.ObjectId In rpRes.Value.GetObjectIds
                        Dim enFg As Teigha.DatabaseServices.Entity = myT.GetObject(aId, Teigha.DatabaseServices.OpenMode.ForWrite)
                        ' The points are captured before any reversal, so vXdats(0) still holds
                        ' the original first vertex afterwards.
                        Dim vXdats As List(Of Teigha.Geometry.Point3d) = Vertex3dList.Points(GenFigures.GetData(enFg))
                        ' Rounding to five decimals lets nearly collinear figures count as
                        ' zero-area; for example, an area of 0.000004 rounds to 0.
                        Dim dbl As Double = DotNetSupp.GenDouble.RoundTo(vXdats.Area, 5)
                        If dbl.Equals(0) Then
                            ' A zero-area figure is reversed only when it runs right to left. With
                            ' a first X of 10 and a last X of 2 it is reversed and then runs from
                            ' 2 to 10. These figures are counted as open here, closed or not.
                            If vXdats.First.X > vXdats.Last.X Then
                                FigReverse(aId) : iFOpen += 1
                            End If
                        Else
                            ' A reversal happens only when the figure's current winding differs
                            ' from the requested one; figures already running the right way are
                            ' left alone and not counted.
                            If vXdats.Clockwise <> bFor Then
                                FigReverse(aId)
                                If enFg.IsClosed Then
                                    ' After reversal, a closed figure gets its original start
                                    ' vertex back as its origin, so only the direction changes and
                                    ' the start point stays where it was.
                                    FigOrigin(aId, vXdats(0)) : iFClos += 1
                                Else
                                    iFOpen += 1
                                End If
                            End If
                        End If
                    Next
                    myT.Commit()
                End Using
                SupExtEditor.EchoString(SupExtEditor.ActEdt(), "DS> Processed (" & iFClos & ") Closed Figures, (" & iFOpen & ") Open Figures.", True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Collects area, elevation and length values from the selected figures and shows their
    ''' summaries in a two-column grid through SupExtDataGrid.PromptOutput. The transaction is open
    ''' across the selection prompt and the grid display, and it is committed even when the
    ''' selection is cancelled.
    ''' </summary>
    Public Sub Stats()
        SupExtEditor.SetCommandHelp(SupExtEditor.ActEdt, "")
        Using myT As Teigha.DatabaseServices.Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction()
            SupExtEditor.ActEdt.WriteMessage(vbLf & "DS> Select Figures ...")
            Dim aryType As New List(Of Teigha.DatabaseServices.TypedValue)
            aryType.Add(New Teigha.DatabaseServices.TypedValue(CInt(Teigha.DatabaseServices.DxfCode.Start), _
                                                                      "ARC,LINE,MLINE,POLYLINE,LWPOLYLINE,SPLINE"))
            Dim pSelFtr As Bricscad.EditorInput.SelectionFilter = New Bricscad.EditorInput.SelectionFilter(aryType.ToArray)
            Dim rpRes As Bricscad.EditorInput.PromptSelectionResult = SupExtEditor.ActEdt.GetSelection(pSelFtr)
            If rpRes.Status = Bricscad.EditorInput.PromptStatus.OK Then
                Using dgvStats As New System.Windows.Forms.DataGridView
                    dgvStats.Tag = "Figure Statistics"
                    ' Turning off the new-row placeholder and the row headers leaves only the
                    ' field/value rows in the grid.
                    dgvStats.AllowUserToAddRows = False
                    dgvStats.RowHeadersVisible = False
                    dgvStats.Columns.Add("COL000", "Field")
                    dgvStats.Columns.Add("COL001", "Value")

                    ' aryA collects areas, aryZ elevations, and aryL2 and aryL3 the plan and 3D
                    ' lengths; each list fills only from the figures that qualify for it.
                    Dim aryA As New List(Of Double)
                    Dim aryZ As New List(Of Double)
                    Dim aryL2 As New List(Of Double)
                    Dim aryL3 As New List(Of Double)
                    For Each oId As Teigha.DatabaseServices.ObjectId In rpRes.Value.GetObjectIds
                        Dim enFg As Teigha.DatabaseServices.Entity = myT.GetObject(oId, Teigha.DatabaseServices.OpenMode.ForRead)
                        Dim vXdats As List(Of Vertex3d) = GenFigures.GetData(enFg)
                        ' Area is collected only for closed figures, so the area rows appear only
                        ' when at least one closed figure was picked.
                        If enFg.IsClosed Then aryA.Add(enFg.Area2D)
                        Using enF2 As Teigha.DatabaseServices.Curve = TryCast(enFg, Teigha.DatabaseServices.Curve)
                            ' This is a single-line If, so both lengths are added only when the
                            ' cast to Curve succeeds.
                            If enF2 IsNot Nothing Then aryL2.Add(enF2.Length2D) : aryL3.Add(enF2.Length3D)
                        End Using
                        Dim aryV As List(Of Double) = Vertex3dList.Elevations(vXdats)
                        ' A flat figure adds one elevation instead of one per vertex, so a flat
                        ' polyline with 40 vertices at 12.0 does not outweigh a sloped line in the
                        ' average or median. A sloped figure adds every vertex elevation.
                        If Not DotNetSupp.GenDouble.IsEqual(aryV) Then
                            aryZ.AddRange(aryV.ToArray)
                        Else
                            aryZ.Add(aryV(0))
                        End If
                    Next
                    ' The count covers every selected object, including open figures that add
                    ' nothing to the area rows.
                    dgvStats.Rows.Add(New Object() {"Object Count:", rpRes.Value.GetObjectIds.Length.ToString})
                    If aryA.Count > 0 Then
                        ' All statistics are formatted to three decimals.
                        dgvStats.Rows.Add(New Object() {"Area2D Average:", DotNetSupp.GenDouble.Average(aryA).ToString("0.000")})
                        dgvStats.Rows.Add(New Object() {"Area2D Minimum:", DotNetSupp.GenDouble.Minimum(aryA).ToString("0.000")})
                        dgvStats.Rows.Add(New Object() {"Area2D Maximum:", DotNetSupp.GenDouble.Maximum(aryA).ToString("0.000")})
                        dgvStats.Rows.Add(New Object() {"Area2D Median:", DotNetSupp.GenDouble.Median(aryA).ToString("0.000")})
                        dgvStats.Rows.Add(New Object() {"Area2D Total:", DotNetSupp.GenDouble.Total(aryA).ToString("0.000")})
                    End If
                    dgvStats.Rows.Add(New Object() {"Elevation Average:", DotNetSupp.GenDouble.Average(aryZ).ToString("0.000")})
                    dgvStats.Rows.Add(New Object() {"Elevation Minimum:", DotNetSupp.GenDouble.Minimum(aryZ).ToString("0.000")})
                    dgvStats.Rows.Add(New Object() {"Elevation Maximum:", DotNetSupp.GenDouble.Maximum(aryZ).ToString("0.000")})
                    dgvStats.Rows.Add(New Object() {"Elevation Median:", DotNetSupp.GenDouble.Median(aryZ).ToString("0.000")})
                    dgvStats.Rows.Add(New Object() {"Length2D Average:", DotNetSupp.GenDouble.Average(aryL2).ToString("0.000")})
                    dgvStats.Rows.Add(New Object() {"Length2D Minimum:", DotNetSupp.GenDouble.Minimum(aryL2).ToString("0.000")})
                    dgvStats.Rows.Add(New Object() {"Length2D Maximum:", DotNetSupp.GenDouble.Maximum(aryL2).ToString("0.000")})
                    dgvStats.Rows.Add(New Object() {"Length2D Median:", DotNetSupp.GenDouble.Median(aryL2).ToString("0.000")})
                    dgvStats.Rows.Add(New Object() {"Length2D Total:", DotNetSupp.GenDouble.Total(aryL2).ToString("0.000")})
                    dgvStats.Rows.Add(New Object() {"Length3D Average:", DotNetSupp.GenDouble.Average(aryL3).ToString("0.000")})
                    dgvStats.Rows.Add(New Object() {"Length3D Minimum:", DotNetSupp.GenDouble.Minimum(aryL3).ToString("0.000")})
                    dgvStats.Rows.Add(New Object() {"Length3D Maximum:", DotNetSupp.GenDouble.Maximum(aryL3).ToString("0.000")})
                    dgvStats.Rows.Add(New Object() {"Length3D Median:", DotNetSupp.GenDouble.Median(aryL3).ToString("0.000")})
                    dgvStats.Rows.Add(New Object() {"Length3D Total:", DotNetSupp.GenDouble.Total(aryL3).ToString("0.000")})
                    SupExtDataGrid.PromptOutput(dgvStats)
                End Using
            End If
            myT.Commit()
        End Using
    End Sub

    ''' <summary>
    ''' Asks for one figure and two endpoint-snapped points, then passes the figure and both points
    ''' to FigStraighten. The current OSMODE is saved first and restored after the prompts, whether
    ''' or not they were cancelled, and the temporary point markers are cleared at the end.
    ''' </summary>
    Public Sub Straighten()
        SupExtEditor.SetCommandHelp(SupExtEditor.ActEdt, "")
        Dim prEOp As New Bricscad.EditorInput.PromptEntityOptions(vbLf & "DS> Select Figure:")
        Dim aryType As New List(Of Teigha.DatabaseServices.TypedValue)
        aryType.Add(New Teigha.DatabaseServices.TypedValue(CInt(Teigha.DatabaseServices.DxfCode.Start), _
                                                                  "ARC,LINE,MLINE,POLYLINE,LWPOLYLINE,SPLINE"))
        Dim prERes As Bricscad.EditorInput.PromptEntityResult = SupExtEditor.ActEdt.GetEntity(prEOp)
        If prERes.Status = Bricscad.EditorInput.PromptStatus.OK Then
            Using myT As Teigha.DatabaseServices.Transaction = Brx.Application.DocumentManager.MdiActiveDocument.Database.TransactionManager.StartTransaction()
                ' OSMODE is saved here so the user's snap settings can be put back after the
                ' forced endpoint snap.
                Dim sngOsnap As Int16 = CShort(Brx.Application.GetSystemVariable("OSMODE"))
                SupExtEditor.EchoString(SupExtEditor.ActEdt(), "DS> Osnap set to EndPoint ...", True)
                ' OSMODE 1 turns on endpoint snap alone, which is what the message says.
                Brx.Application.SetSystemVariable("OSMODE", 1)
                Dim prPOp As New Bricscad.EditorInput.PromptPointOptions(vbCrLf & "DS> Start Point:")
                Dim prPRes As Bricscad.EditorInput.PromptPointResult = SupExtEditor.ActEdt.GetPoint(prPOp)
                If prPRes.Status = Bricscad.EditorInput.PromptStatus.OK Then
                    ' A triangle marker of size 10 flags each accepted point until DrawClear
                    ' removes the markers.
                    SupExtEditor.DrawTriangle(SupExtEditor.ActEdt, prPRes.Value, 10)
                    prPOp = New Bricscad.EditorInput.PromptPointOptions(vbCrLf & "DS> Ending Point:")
                    ' Using the start point as the base point draws a rubber-band line from it
                    ' while the end point is picked.
                    prPOp.UseBasePoint = True : prPOp.BasePoint = prPRes.Value
                    Dim prPR2 As Bricscad.EditorInput.PromptPointResult = SupExtEditor.ActEdt.GetPoint(prPOp)
                    If prPR2.Status = Bricscad.EditorInput.PromptStatus.OK Then
                        SupExtEditor.DrawTriangle(SupExtEditor.ActEdt, prPR2.Value, 10)
                        FigStraighten(prERes.ObjectId, prPRes.Value, prPR2.Value)
                    End If
                End If
                ' Restoring the snap mode outside the point-prompt checks means a cancelled prompt
                ' still leaves OSMODE as it was before.
                Brx.Application.SetSystemVariable("OSMODE", sngOsnap)
                SupExtEditor.DrawClear(SupExtEditor.ActEdt)
                myT.Commit()
            End Using
        End If
    End Sub

End Module
