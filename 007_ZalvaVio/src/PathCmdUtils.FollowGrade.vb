' Two editor commands that work on the vertices of a picked figure in the active drawing. Follow
' finds the entry and exit picks among the figure's points by a rounded 2D match, then feeds the
' points between them, in pick order, into the editor as point input. Grade reads the figure's
' vertices through GenFigures.GetData and lets the user pick a start and end vertex. It then
' rewrites elevations over that range by interpolation, a fixed percent slope, projection onto a
' straight grade line, or a tilted plane, and writes them back with GenFigures.SetElevList. Its
' Report option shows station, elevation and per-segment slope figures in a grid instead, and both
' commands force OSMODE to endpoint snapping while picking.
Imports Teigha.DatabaseServices
Imports Bricscad.EditorInput
Imports Teigha.Runtime
Imports Teigha.Geometry
Imports Bricscad.ApplicationServices
Imports DotNetSupp
Imports System.Drawing
Imports BricscadApp = Bricscad.ApplicationServices.Application
Imports System.Windows.Forms

Partial Public Module PathCmdUtils

    ''' <summary>
    ''' Collects the figure's points from the entry pick to the exit pick and pumps them one at a
    ''' time into the editor, so that run of vertices can be supplied as point input. Cancelling at
    ''' the path or entry prompt ends the command. Cancelling at the exit prompt skips straight to
    ''' restoring OSMODE and clearing the markers.
    ''' </summary>
    Sub Follow()
        Call SupExtEditor.SetCommandHelp(SupExtEditor.ActEdt, "")

        Dim promOptBas As New PromptEntityOptions(vbCrLf & "DS> Select Path:")
        Dim promEntRes As PromptEntityResult = SupExtEditor.ActEdt.GetEntity(promOptBas)
        If promEntRes.Status <> PromptStatus.OK Then Exit Sub

        ' The current snap mode is saved so that each exit after the snap change can put it back.
        ' OSMODE value 1 is endpoint snap, as the echoed message says, so picks land on figure
        ' vertices.
        Dim sngOsNaS As Short = BricscadApp.GetSystemVariable("OSMODE")
        Call SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Osnap set to EndPoint ...", True)
        BricscadApp.SetSystemVariable("OSMODE", 1)

        Dim promOptPt As New PromptPointOptions(vbCrLf & "DS> Figure Entry Point:")
        Dim promResPt As PromptPointResult = SupExtEditor.ActEdt.GetPoint(promOptPt)
        ' Cancelling the entry pick must restore OSMODE here, because it leaves before the common
        ' restore at the end of the method.
        If promResPt.Status <> PromptStatus.OK Then BricscadApp.SetSystemVariable("OSMODE", sngOsNaS) : Exit Sub
        ' The triangle markers drawn at each pick are temporary and are removed by DrawClear when
        ' the command ends.
        Call SupExtEditor.DrawTriangle(SupExtEditor.ActEdt, promResPt.Value, 10)

        Dim promOptEnd As New PromptPointOptions(vbCrLf & "DS> Figure Exit Point:")
        Dim promResPtEnd As PromptPointResult = SupExtEditor.ActEdt.GetPoint(promOptEnd)
        If promResPtEnd.Status = PromptStatus.OK Then
            Call SupExtEditor.DrawTriangle(SupExtEditor.ActEdt, promResPtEnd.Value, 10)

            Dim lstPnt3d As New List(Of Point3d)
            Using oDocLock As DocumentLock = SupExtEditor.ActDoc.LockDocument
                Using oTrans As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
                    ' Both picks and every figure point are rounded to four decimals and reduced
                    ' to XY before comparing. This lets a snapped pick match its vertex even when
                    ' Z or tiny floating noise differs.
                    Dim pnt2dBeg As Point2d = SupExtPoint3d.To2D(SupExtPoint3d.Rounded(promResPt.Value, 4))
                    Dim pnt2dEnd As Point2d = SupExtPoint3d.To2D(SupExtPoint3d.Rounded(promResPtEnd.Value, 4))
                    Dim intPtBeg As Integer = -1
                    Dim intPtEnd As Integer = -1
                    Using oEntBas As Entity = promEntRes.ObjectId.GetObject(OpenMode.ForRead)
                        Dim lstPnt3dBas As List(Of Point3d) = SupExtTransform.GetPoints(promEntRes.ObjectId)
                        If lstPnt3dBas.Count > 0 Then
                            ' Each matching point overwrites the index, so if the figure passes
                            ' through the same XY twice, the last occurrence wins. Because of the
                            ' ElseIf, a point equal to the entry pick is never tested against the
                            ' exit pick. Identical entry and exit picks therefore leave intPtEnd
                            ' at -1, and nothing is collected.
                            For intRow As Integer = 0 To lstPnt3dBas.Count - 1
                                Dim pnt2dBas As Point2d = SupExtPoint3d.To2D(SupExtPoint3d.Rounded(lstPnt3dBas(intRow), 4))
                                If pnt2dBas.Equals(pnt2dBeg) Then
                                    intPtBeg = intRow
                                ElseIf pnt2dBas.Equals(pnt2dEnd) Then
                                    intPtEnd = intRow
                                End If
                            Next
                            ' Both picks must be found, and the slice is then copied in the
                            ' direction the user picked. Example: entry at index 5 and exit at
                            ' index 2 gives points 5, 4, 3, 2, while entry 2 and exit 5 gives 2,
                            ' 3, 4, 5. Equal indices add nothing.
                            If intPtBeg > -1 AndAlso intPtEnd > -1 Then
                                If intPtEnd > intPtBeg Then
                                    For intRow As Integer = intPtBeg To intPtEnd
                                        lstPnt3d.Add(lstPnt3dBas(intRow))
                                    Next
                                ElseIf intPtBeg > intPtEnd Then
                                    For intRow As Integer = intPtBeg To intPtEnd Step -1
                                        lstPnt3d.Add(lstPnt3dBas(intRow))
                                    Next
                                End If
                            End If
                        End If
                    End Using
                    ' Nothing in the drawing is changed here; the transaction only covers reading
                    ' the figure's points.
                    Call oTrans.Commit()
                End Using
            End Using

            ' An empty list means a pick missed every figure point or both picks resolved to one
            ' index, and all of these cases are reported as the same message.
            If lstPnt3d.Count > 0 Then
                Call SupExtEditor.EchoString(SupExtEditor.ActEdt, _
                          "DS> Following (" & promEntRes.ObjectId.ObjectClass.Name & ") Object (" & lstPnt3d.Count & ") Total Points.", True)
                For Each pnt3d As Point3d In lstPnt3d
                    ' Points are pushed in list order, and the loop stops at the first one
                    ' PumpPntString refuses, so no later points are sent after a failure.
                    If Not SupExtEditor.PumpPntString(SupExtEditor.ActEdt, pnt3d) Then
                        Call SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Error pushing point information into command !!!", True)
                        Exit For
                    End If
                Next
            Else
                Call SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Could not find figure entry/exit points !!!", True)
            End If
        End If

        ' Reached on both the success and the exit-cancel paths, followed by removal of the pick
        ' markers.
        BricscadApp.SetSystemVariable("OSMODE", sngOsNaS)
        Call SupExtEditor.DrawClear(SupExtEditor.ActEdt)

    End Sub

    ''' <summary>
    ''' Rewrites or reports the elevations of a line, 3D polyline or spline, and remembers the
    ''' chosen method as the next default. Every method except Report asks for a start and end pick
    ''' that must coincide with figure vertices. It changes only the vertices from one to the other,
    ''' inclusive, then writes the full elevation list back to the entity.
    ''' </summary>
    Sub Grade()

        Call SupExtEditor.SetCommandHelp(SupExtEditor.ActEdt, "")

        Dim promRes As PromptResult

        Dim promOptBas As New PromptEntityOptions(vbLf & "DS> Select Figure:")
        promOptBas.SetRejectMessage(vbLf & "DS> Selection Error !")
        ' Only these three classes pass the selection filter; the True argument also admits
        ' classes derived from them.
        promOptBas.AddAllowedClass(GetType(Line), True)
        promOptBas.AddAllowedClass(GetType(Polyline3d), True)
        promOptBas.AddAllowedClass(GetType(Spline), True)
        Dim promEntRes As PromptEntityResult = SupExtEditor.ActEdt.GetEntity(promOptBas)
        If promEntRes.Status <> PromptStatus.OK Then Exit Sub

        Dim oidBas As ObjectId = promEntRes.ObjectId

        Dim promOptKey As New PromptKeywordOptions(vbCrLf & "DS> Method ")
        promOptKey.Keywords.Add("Elevations")
        promOptKey.Keywords.Add("Grade")
        promOptKey.Keywords.Add("Plane")
        promOptKey.Keywords.Add("proJect")
        promOptKey.Keywords.Add("Report")
        ' The last method used is read from the registry and becomes the Enter default. The new
        ' choice is saved right after the prompt succeeds, so it is stored even if later prompts
        ' are cancelled.
        promOptKey.Keywords.Default = GenRegistry.RegGetValue("ZalvaVio", "FigGrdElv", "PrcMth", "Elevations")
        promRes = SupExtEditor.ActEdt.GetKeywords(promOptKey)
        If promRes.Status <> PromptStatus.OK Then Exit Sub
        GenRegistry.RegPutValue("ZalvaVio", "FigGrdElv", "PrcMth", promRes.StringResult)

        Using oTrans As Transaction = BricscadApp.DocumentManager.MdiActiveDocument.Database.TransactionManager.StartTransaction
            ' The figure is opened for write up front because the elevation methods rewrite it
            ' within this same transaction.
            Dim oEntBas As Entity = oTrans.GetObject(oidBas, OpenMode.ForWrite)

            ' This vertex list is the working copy every branch reads. The elevation methods set
            ' its point elevations and then pass its elevation list back to the entity.
            Dim lstVert3d As List(Of Vertex3d) = GenFigures.GetData(oEntBas)
            Dim pnt3dBeg As Point3d
            Dim pnt3dEnd As Point3d

            If promRes.StringResult.ToUpper <> "REPORT" Then
                Dim sngOsNaS As Short = BricscadApp.GetSystemVariable("OSMODE")
                Call SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Osnap set to EndPoint ...", True)
                BricscadApp.SetSystemVariable("OSMODE", 1)

                ' AllowNone lets Enter fall back to the first vertex, and the end prompt likewise
                ' falls back to the last vertex, so pressing Enter twice grades the whole figure.
                Dim promOptStaPt As New PromptPointOptions(vbCrLf & "DS> Figure Start Point (Enter for Beginning):")
                promOptStaPt.AllowNone = True
                Dim promResStaPt As PromptPointResult = SupExtEditor.ActEdt.GetPoint(promOptStaPt)
                If promResStaPt.Status = PromptStatus.OK Then
                    pnt3dBeg = promResStaPt.Value
                Else
                    pnt3dBeg = lstVert3d(0).Point
                End If
                ' When IsValid rejects the point, the rest is skipped without a message and only
                ' OSMODE and the markers are reset.
                If SupExtPoint3d.IsValid(pnt3dBeg) Then
                    Call SupExtEditor.DrawTriangle(SupExtEditor.ActEdt, pnt3dBeg, 10)

                    Dim promOptEndPt As New PromptPointOptions(vbCrLf & "DS> Figure Ending Point (Enter for Last):")
                    promOptEndPt.AllowNone = True
                    Dim promResEndPt As PromptPointResult = SupExtEditor.ActEdt.GetPoint(promOptEndPt)
                    If promResEndPt.Status = PromptStatus.OK Then
                        pnt3dEnd = promResEndPt.Value
                    Else
                        pnt3dEnd = lstVert3d(lstVert3d.Count - 1).Point
                    End If
                    If SupExtPoint3d.IsValid(pnt3dEnd) Then
                        Call SupExtEditor.DrawTriangle(SupExtEditor.ActEdt, pnt3dEnd, 10)

                        Dim boolPnt3dBeg As Boolean = False
                        Dim boolPnt3dEnd As Boolean = False
                        Dim lstPnt3d As List(Of Point3d) = Vertex3dList.Points(lstVert3d)
                        ' The picks are accepted only when each fuzzily matches some vertex. The
                        ' exact index is looked up again later with IndexOf, and a failure there
                        ' produces the separate not-on-vertices message.
                        For Each pnt3d As Point3d In lstPnt3d
                            If SupExtPoint3d.FuzzEquals(pnt3d, pnt3dBeg, True) Then boolPnt3dBeg = True
                            If SupExtPoint3d.FuzzEquals(pnt3d, pnt3dEnd, True) Then boolPnt3dEnd = True
                        Next
                        If boolPnt3dBeg AndAlso boolPnt3dEnd Then
                            Select Case promRes.StringResult.ToUpper

                                Case "ELEVATIONS", "PROJECT"

                                    ' Both elevation prompts default to the Z of the picked point,
                                    ' so pressing Enter keeps that elevation. Cancelling leaves
                                    ' the Select without touching the figure, and OSMODE is still
                                    ' restored afterwards.
                                    Dim promOptBegElv As New PromptDoubleOptions(vbCrLf & "DS> Starting Elevation:")
                                    promOptBegElv.AllowNone = True
                                    promOptBegElv.DefaultValue = pnt3dBeg.Z
                                    Dim promResBegElv As PromptDoubleResult = SupExtEditor.ActEdt.GetDouble(promOptBegElv)
                                    If promResBegElv.Status <> PromptStatus.OK Then Exit Select

                                    Dim promOptEndElv As New PromptDoubleOptions(vbCrLf & "DS> Ending Elevation:")
                                    promOptEndElv.AllowNone = True
                                    promOptEndElv.DefaultValue = pnt3dEnd.Z
                                    Dim promResEndElv As PromptDoubleResult = SupExtEditor.ActEdt.GetDouble(promOptEndElv)
                                    If promResEndElv.Status <> PromptStatus.OK Then Exit Select

                                    Dim intVertBegIdx As Integer = Vertex3dList.IndexOf(lstVert3d, pnt3dBeg)
                                    Dim intVertEndIdx As Integer = Vertex3dList.IndexOf(lstVert3d, pnt3dEnd)
                                    If intVertBegIdx > -1 And intVertEndIdx > -1 Then
                                        ' The entered elevations are stored on the pick points
                                        ' before any swap, so after swapping they still travel
                                        ' with their own vertex.
                                        Call SupExtPoint3d.SetElevAbsolute(pnt3dBeg, promResBegElv.Value)
                                        Call SupExtPoint3d.SetElevAbsolute(pnt3dEnd, promResEndElv.Value)
                                        ' Picks made against the vertex order are swapped so every
                                        ' loop below can run from the lower index to the higher
                                        ' one.
                                        If intVertBegIdx > intVertEndIdx Then
                                            Call GenSystem.SwapWith(pnt3dBeg, pnt3dEnd)
                                            Call GenSystem.SwapWith(intVertBegIdx, intVertEndIdx)
                                        End If

                                        If promRes.StringResult.ToUpper = "ELEVATIONS" Then

                                            ' The end vertex gets its elevation here because the
                                            ' interpolation loop below stops one vertex short of
                                            ' it.
                                            Call SupExtPoint3d.SetElevAbsolute(lstVert3d(intVertBegIdx).Point, pnt3dBeg.Z)
                                            Call SupExtPoint3d.SetElevAbsolute(lstVert3d(intVertEndIdx).Point, pnt3dEnd.Z)

                                            ' Total path length between the two vertices is summed
                                            ' segment by segment, passing each segment's
                                            ' start-vertex bulge to Distance.
                                            Dim dblBegEndElv As Double = pnt3dEnd.Z - pnt3dBeg.Z
                                            Dim dblDist As Double = 0
                                            For intVertIdx As Integer = intVertBegIdx To intVertEndIdx - 1
                                                dblDist += SupExtMath.Distance(lstVert3d(intVertIdx).Point, lstVert3d(intVertIdx + 1).Point, lstVert3d(intVertIdx).Bulge)
                                            Next
                                            Dim dblStaX As Double = 0
                                            ' Each vertex's elevation follows its share of the
                                            ' path length already covered. Example: start 10, end
                                            ' 20 and total length 100; a vertex reached after 40
                                            ' units gets 10 + 10 × 40/100 = 14. The first vertex
                                            ' has zero covered length and keeps the start
                                            ' elevation.
                                            For intVertIdx As Integer = intVertBegIdx To intVertEndIdx - 1
                                                Dim dblPrc As Double = dblStaX / dblDist
                                                Dim dblElvDspl As Double = dblBegEndElv * dblPrc
                                                Dim dblNewElv As Double = pnt3dBeg.Z + dblElvDspl
                                                Call SupExtPoint3d.SetElevAbsolute(lstVert3d(intVertIdx).Point, dblNewElv)
                                                dblStaX += SupExtMath.Distance(lstVert3d(intVertIdx).Point, lstVert3d(intVertIdx + 1).Point, lstVert3d(intVertIdx).Bulge)
                                            Next

                                        ElseIf promRes.StringResult.ToUpper = "PROJECT" Then

                                            ' A temporary 3D line from the start to the end
                                            ' elevation stands for the grade. Each vertex takes
                                            ' the Z of its snap point on that line, so vertices
                                            ' off the straight chord are graded by where they
                                            ' project onto it rather than by path length.
                                            Using lnGrd As New Line(pnt3dBeg, pnt3dEnd)
                                                For intVertIdx As Integer = intVertBegIdx To intVertEndIdx
                                                    Dim pnt3dAtX As Point3d = SupExtLine.SnapPoint(lnGrd, lstVert3d(intVertIdx).Point)
                                                    Call SupExtPoint3d.SetElevAbsolute(lstVert3d(intVertIdx).Point, pnt3dAtX.Z)
                                                Next
                                            End Using

                                        End If

                                        ' The elevations of the whole vertex list, including the
                                        ' changed range, are written to the entity in one call.
                                        Call GenFigures.SetElevList(oEntBas, Vertex3dList.Elevations(lstVert3d))
                                    Else
                                        Call SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> One or more picks were not on figure vertices !!!", True)
                                    End If

                                Case "GRADE"

                                    Dim promOptBegElv As New PromptDoubleOptions(vbCrLf & "DS> Starting Elevation:")
                                    promOptBegElv.AllowNone = True
                                    promOptBegElv.DefaultValue = pnt3dBeg.Z
                                    Dim promResBegElv As PromptDoubleResult = SupExtEditor.ActEdt.GetDouble(promOptBegElv)
                                    If promResBegElv.Status <> PromptStatus.OK Then Exit Select

                                    ' The default slope is the rise between the two picked points
                                    ' over their distance. Example: picks 50 apart with Z
                                    ' differing by 1 give 2 percent.
                                    Dim dblDist As Double = SupExtMath.Distance(pnt3dBeg, pnt3dEnd, False)
                                    Dim dblDltElv As Double = pnt3dEnd.Z - pnt3dBeg.Z

                                    Dim promOptSloPer As New PromptDoubleOptions(vbCrLf & "DS> Percent Slope:")
                                    promOptSloPer.DefaultValue = (dblDltElv / dblDist) * 100
                                    Dim promResSloPer As PromptDoubleResult = SupExtEditor.ActEdt.GetDouble(promOptSloPer)
                                    If promResSloPer.Status <> PromptStatus.OK Then Exit Select
                                    Dim dblSloPer As Double = promResSloPer.Value

                                    Dim intVertBegIdx As Integer = Vertex3dList.IndexOf(lstVert3d, pnt3dBeg)
                                    Dim intVertEndIdx As Integer = Vertex3dList.IndexOf(lstVert3d, pnt3dEnd)
                                    If intVertBegIdx > -1 And intVertEndIdx > -1 Then
                                        ' Elevation starts at the entered value on the start
                                        ' vertex and changes by segment length times slope for
                                        ' each vertex walked. Example: start 100 at 2 percent with
                                        ' segments 10 and 20 gives 100, 100.2 and 100.6. The picks
                                        ' are not swapped here, so elevations build outward from
                                        ' the start pick in whichever direction it lies.
                                        Dim dblCurElv = promResBegElv.Value
                                        If intVertBegIdx < intVertEndIdx Then
                                            For intVertIdx As Integer = intVertBegIdx To intVertEndIdx
                                                Call SupExtPoint3d.SetElevAbsolute(lstVert3d(intVertIdx).Point, dblCurElv)
                                                If intVertIdx < intVertEndIdx Then
                                                    Dim dblDblDist As Double = SupExtMath.Distance(lstVert3d(intVertIdx).Point, lstVert3d(intVertIdx + 1).Point, lstVert3d(intVertIdx).Bulge)
                                                    dblCurElv += (dblDblDist * (dblSloPer / 100))
                                                End If
                                            Next
                                        Else
                                            ' Walking backwards, the segment between a vertex and
                                            ' the one before it is measured with the earlier
                                            ' vertex's bulge, which is the same bulge the forward
                                            ' walk uses for that segment.
                                            For intVertIdx As Integer = intVertBegIdx To intVertEndIdx Step -1
                                                Call SupExtPoint3d.SetElevAbsolute(lstVert3d(intVertIdx).Point, dblCurElv)
                                                If intVertIdx > intVertEndIdx Then
                                                    Dim dblDblDist As Double = SupExtMath.Distance(lstVert3d(intVertIdx).Point, lstVert3d(intVertIdx - 1).Point, lstVert3d(intVertIdx - 1).Bulge)
                                                    dblCurElv += (dblDblDist * (dblSloPer / 100))
                                                End If
                                            Next
                                        End If

                                        Call GenFigures.SetElevList(oEntBas, Vertex3dList.Elevations(lstVert3d))
                                    Else
                                        Call SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> One or more picks were not on figure vertices !!!", True)
                                    End If

                                Case "PLANE"

                                    ' OSNAPZ is switched off only when it was 1, so snapped plane
                                    ' picks keep their real Z. It is set back to the saved value
                                    ' after the plane work on every path through this case.
                                    Dim sngOsnapz As Short = BricscadApp.GetSystemVariable("OSNAPZ")
                                    If sngOsnapz = 1 Then 'set osnapz due to information needed for plane surface
                                        Call SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> OSNAPZ set to 0 (Use Z-value of picked point) ...", True)
                                        BricscadApp.SetSystemVariable("OSNAPZ", 0)
                                    End If

                                    Dim promOptPtPln As New PromptPointOptions(vbCrLf & "DS> Plane Start:")
                                    Dim promResPtPln As PromptPointResult = SupExtEditor.ActEdt.GetPoint(promOptPtPln)
                                    If promResPtPln.Status = PromptStatus.OK Then
                                        Call SupExtEditor.DrawSquare(SupExtEditor.ActEdt, promResPtPln.Value, 10)

                                        Call SupExtEditor.EchoString(SupExtEditor.ActEdt, "", True)
                                        Call SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Plane Start Elevation: " & promResPtPln.Value.Z.ToString("0.000"), True)

                                        Dim promOptPtElv As New PromptPointOptions(vbCrLf & "DS> Plane Direction:")
                                        promOptPtElv.UseBasePoint = True
                                        promOptPtElv.BasePoint = promResPtPln.Value
                                        Dim promResPtElv As PromptPointResult = SupExtEditor.ActEdt.GetPoint(promOptPtElv)
                                        If promResPtElv.Status = PromptStatus.OK Then
                                            Call SupExtEditor.DrawSquare(SupExtEditor.ActEdt, promResPtElv.Value, 10)

                                            Dim pnt3dPlnBeg As Point3d = promResPtPln.Value
                                            Dim pnt3dPlnEnd As Point3d = promResPtElv.Value
                                            Dim dblDist As Double = SupExtMath.Distance(pnt3dPlnBeg, pnt3dPlnEnd, False)
                                            Dim dblDltElv As Double = pnt3dPlnEnd.Z - pnt3dPlnBeg.Z

                                            Dim promOptSloPer As New PromptDoubleOptions(vbCrLf & "DS> Percent Slope:")
                                            promOptSloPer.DefaultValue = (dblDltElv / dblDist) * 100
                                            Dim promResSloPer As PromptDoubleResult = SupExtEditor.ActEdt.GetDouble(promOptSloPer)
                                            If promResSloPer.Status = PromptStatus.OK Then
                                                Dim dblSloPer As Double = promResSloPer.Value

                                                ' The direction point's Z is replaced by the
                                                ' elevation reached at the entered slope over the
                                                ' pick distance, so the slope prompt overrides the
                                                ' picked height.
                                                Call SupExtPoint3d.SetElevAbsolute(pnt3dPlnEnd, pnt3dPlnBeg.Z + (dblDist * (dblSloPer / 100)))

                                                ' Two more points are placed at right angles to the
                                                ' plane direction, each half the pick distance to
                                                ' either side of the direction point and at its
                                                ' elevation. With the start point, they fix a plane
                                                ' that rises along the picked direction and is level
                                                ' across it.
                                                Dim dblDir As Double = SupExtMath.Azimuth(pnt3dPlnBeg, pnt3dPlnEnd)
                                                Dim pnt3dPlnPt1 As Point3d = SupExtMath.PntPolar(pnt3dPlnEnd, dblDir + 270, dblDist * 0.5, pnt3dPlnEnd.Z)
                                                Dim pnt3dPlnPt2 As Point3d = SupExtMath.PntPolar(pnt3dPlnEnd, dblDir + 90, dblDist * 0.5, pnt3dPlnEnd.Z)

                                                Dim intVertBegIdx As Integer = Vertex3dList.IndexOf(lstVert3d, pnt3dBeg)
                                                Dim intVertEndIdx As Integer = Vertex3dList.IndexOf(lstVert3d, pnt3dEnd)
                                                If intVertBegIdx > -1 And intVertEndIdx > -1 Then
                                                If intVertBegIdx > intVertEndIdx Then
                                                    Call GenSystem.SwapWith(pnt3dBeg, pnt3dEnd)
                                                    Call GenSystem.SwapWith(intVertBegIdx, intVertEndIdx)
                                                End If
                                                ' Each vertex gets the Z where a vertical ray
                                                ' through its XY meets the plane, and
                                                ' RayPlaneIntersect returns that hit in pnt3dX. The
                                                ' fixed top and bottom elevations only supply two
                                                ' points on the vertical line.
                                                For intVertIdx As Integer = intVertBegIdx To intVertEndIdx
                                                    Dim pnt3dX As Point3d = lstVert3d(intVertIdx).Point
                                                    Dim pnt3dTop As New Point3d(pnt3dX.X, pnt3dX.Y, 32000)
                                                    Dim pnt3dBot As New Point3d(pnt3dX.X, pnt3dX.Y, 30000)
                                                    Call SupExtMath.RayPlaneIntersect(pnt3dTop, pnt3dBot, pnt3dPlnBeg, pnt3dPlnPt1, pnt3dPlnPt2, pnt3dX)
                                                    Call SupExtPoint3d.SetElevAbsolute(lstVert3d(intVertIdx).Point, pnt3dX.Z)
                                                Next

                                                Call GenFigures.SetElevList(oEntBas, Vertex3dList.Elevations(lstVert3d))
                                                Else
                                                    Call SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> One or more picks were not on figure vertices !!!", True)
                                                End If
                                            End If
                                        End If
                                    End If
                                    Call BricscadApp.SetSystemVariable("OSNAPZ", sngOsnapz)
                            End Select
                        Else
                            Call SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> One or more picked points are not vertices of selected figure !!!", True)
                        End If
                    End If
                End If
                ' Reached however the method branches finished, so snapping and markers are reset
                ' once for all of them.
                Call BricscadApp.SetSystemVariable("OSMODE", sngOsNaS)
                Call SupExtEditor.DrawClear(SupExtEditor.ActEdt)

            Else
                ' Report writes nothing to the figure. It lays out one row per vertex with
                ' cumulative station and elevation. Between consecutive vertex rows it adds a
                ' segment row with grade, angle, ratio and horizontal, vertical and sloped
                ' distances, and each row shades the cells it leaves blank.
                Using dtaGrdFig As New DataGridView
                    dtaGrdFig.AllowUserToAddRows = False
                    dtaGrdFig.RowHeadersVisible = False
                    dtaGrdFig.Columns.Add("COL001", "Station")
                    dtaGrdFig.Columns.Add("COL002", "Elevation")
                    dtaGrdFig.Columns.Add("COL003", "Grade")
                    dtaGrdFig.Columns.Add("COL004", "Slope")
                    dtaGrdFig.Columns.Add("COL005", "Ratio")
                    dtaGrdFig.Columns.Add("COL006", "H-Dist")
                    dtaGrdFig.Columns.Add("COL007", "V-Dist")
                    dtaGrdFig.Columns.Add("COL008", "S-Dist")

                    Dim dblSta As Double
                    Dim dblElv As Double
                    Dim strSta As String
                    Dim strElv As String
                    Dim strGrd As String
                    Dim strSlp As String
                    Dim strRat As String
                    Dim strHDs As String
                    Dim strVDs As String
                    Dim strSDs As String

                    Dim dblDifSta As Double
                    Dim dblDifElv As Double
                    Dim intRow As Integer = 0
                    ' intRow counts the vertex rows already written, so the first vertex gets only
                    ' its own row, at station 0.
                    For intVertIdx As Integer = 0 To lstVert3d.Count - 1
                        dblElv = lstVert3d(intVertIdx).Point.Z
                        If intRow > 0 Then
                            dblSta += SupExtMath.Distance(lstVert3d(intVertIdx - 1).Point, lstVert3d(intVertIdx).Point, lstVert3d(intVertIdx - 1).Bulge)
                            ' dblDifSta and dblDifElv hold the previous vertex's station and
                            ' elevation until these lines turn them into segment differences.
                            ' Example: previous 0 and 100, now 50 and 101, gives 50 and 1. That
                            ' yields a 2.0% grade, 1.15 degrees, a 50:1 ratio and a sloped
                            ' distance of 50.010.
                            dblDifSta = dblSta - dblDifSta
                            dblDifElv = dblElv - dblDifElv
                            Dim dblDifDis As Double = Math.Sqrt(dblDifSta ^ 2 + dblDifElv ^ 2)
                            ' A zero horizontal run gives 0 percent and 0 degrees instead of
                            ' dividing. A zero rise gives an infinite ratio, which is shown as
                            ' INF:1, as is any ratio of 9999 or more.
                            Dim dblSlp As Double = IIf(dblDifSta > 0, (dblDifElv / dblDifSta) * 100, 0)
                            Dim dblGrd As Double = IIf(dblDifSta > 0, GenConvert.Rad2Deg(Math.Atan(dblDifElv / dblDifSta)), 0)
                            Dim dblRat As Double = IIf(Not dblDifElv = 0, Math.Abs(dblDifSta) / Math.Abs(dblDifElv), Double.PositiveInfinity)
                            ' The Grade column shows the percent figure, and the Slope column
                            ' shows the angle in degrees.
                            strGrd = Format(dblSlp, "0.0") & "%"
                            strSlp = Format(dblGrd, "0.00") & ChrW(176)
                            strRat = IIf(dblRat < 9999, Format(dblRat, "0") & ":1", "INF:1")
                            strHDs = Format(dblDifSta, "0.00")
                            strVDs = Format(dblDifElv, "0.00")
                            strSDs = Format(dblDifDis, "0.000")
                            dtaGrdFig.Rows.Add("", "", strGrd, strSlp, strRat, strHDs, strVDs, strSDs)
                            dtaGrdFig.Item(0, dtaGrdFig.Rows.Count - 1).Style.BackColor = Color.Gainsboro
                            dtaGrdFig.Item(1, dtaGrdFig.Rows.Count - 1).Style.BackColor = Color.Gainsboro
                        End If
                        strSta = Format(dblSta, "0.00")
                        ' Elevations are shown with thousands separators and three decimals, and
                        ' stations with two decimals.
                        strElv = Format(dblElv, "##,###.000")
                        dtaGrdFig.Rows.Add(strSta, strElv, "", "", "", "", "", "")
                        For intCol As Integer = 2 To 7 : dtaGrdFig.Item(intCol, dtaGrdFig.Rows.Count - 1).Style.BackColor = Color.Gainsboro : Next
                        ' The current station and elevation become the previous values for the
                        ' next segment row.
                        dblDifSta = dblSta
                        dblDifElv = dblElv
                        intRow = intRow + 1
                    Next
                    ' The filled grid is handed to SupExtDataGrid.PromptOutput before the Using
                    ' block disposes it.
                    Call SupExtDataGrid.PromptOutput(dtaGrdFig)
                End Using
            End If
            ' Every method commits here, including Report, which made no changes.
            Call oTrans.Commit()
        End Using

    End Sub

End Module
