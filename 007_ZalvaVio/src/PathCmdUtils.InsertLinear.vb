' Two commands for editing the vertex lists of polyline-like figures, both reading and writing
' vertices through GenFigures.GetData and GenFigures.SetData. Insert takes one polyline, marks its
' start direction and its vertices, and then adds vertices in a loop using one of three options:
' an absolute plan distance, a picked point placed after a snapped vertex, or an offset from a
' snapped vertex. The Distance and Relative options rebuild the vertex order by sorting every
' vertex by its distance along a flattened copy of the curve. Linear removes interior vertices
' whose incoming and outgoing directions agree within a tolerance, which is stored in the
' registry, for all selected figures in a single transaction. Each interactive loop runs until a
' prompt returns something other than OK.
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports BrxDb = Bricscad.ApplicationServices

Imports Bricscad.Windows
Imports Bricscad.ApplicationServices
Imports Bricscad.EditorInput

Imports BrxApp = Bricscad.ApplicationServices.Application
Imports BrxWnd = Bricscad.Windows

Imports DotNetSupp
Imports DotNetSupp.GenAutoCAD
Imports DotNetSupp.SupAutoCAD
Imports DotNetSupp.SupExtensions

Partial Public Module PathCmdUtils

    Public Sub Insert()

        SupExtEditor.SetCommandHelp(SupExtEditor.ActEdt(), "")

        ' Only polyline types, including classes derived from them, can be picked, because the
        ' later code casts the entity to Curve and measures distances along it.
        Dim SelectPromptOptions1 As New PromptEntityOptions("" & vbLf &
                                                            "DS> Select Figure:")
        SelectPromptOptions1.SetRejectMessage("" & vbLf &
                                              "DS> Selection Error !")
        SelectPromptOptions1.AddAllowedClass(GetType(Teigha.DatabaseServices.Polyline), True)
        SelectPromptOptions1.AddAllowedClass(GetType(Teigha.DatabaseServices.Polyline2d), True)
        SelectPromptOptions1.AddAllowedClass(GetType(Teigha.DatabaseServices.Polyline3d), True)

        Dim SelectPromptResult1 As PromptEntityResult
        SelectPromptResult1 = SupExtEditor.ActEdt().GetEntity(SelectPromptOptions1)

        If SelectPromptResult1.Status = PromptStatus.OK Then

            Using TrBc As Transaction = SupExtDatabase.ActDbs().TransactionManager.StartTransaction()

                Dim Figure As Teigha.DatabaseServices.Entity = SelectPromptResult1.ObjectId.GetObject(OpenMode.ForRead)
                ' The vertices are read in a short transaction only to draw feedback: a pointer at
                ' vertex 0 aimed at vertex 1 shows the direction of travel, and a dot marks each
                ' later vertex. Indexing PtColn(1) needs at least two vertices.
                Dim PtColn As List(Of Point3d) = Vertex3dList.Points(GenFigures.GetData(Figure))
                SupExtEditor.DrawPointer(SupExtEditor.ActEdt(), PtColn(0), SupExtMath.Azimuth(PtColn(0), PtColn(1)), 8)
                For i As Integer = 1 To PtColn.Count - 1
                    SupExtEditor.DrawDot(SupExtEditor.ActEdt(), PtColn(i), 8)
                Next
                Dim strFigProp As String = DotNetSupp.GenStrings.SplitLast(Figure.GetType.ToString, "")

                TrBc.Commit()

            End Using

            Dim PromptKeywordOptions1 As PromptKeywordOptions
            Dim PromptResultString As PromptResult

            ' The option is asked once, and the chosen branch then loops on its own prompts.
            ' Cancelling here skips straight to DrawClear.
            PromptKeywordOptions1 = New PromptKeywordOptions("" & vbCrLf & "DS> Option:")
            PromptKeywordOptions1.Keywords.Add("Distance")
            PromptKeywordOptions1.Keywords.Add("Picked")
            PromptKeywordOptions1.Keywords.Add("Relative")

            PromptResultString = SupExtEditor.ActEdt().GetKeywords(PromptKeywordOptions1)
            If PromptResultString.Status = PromptStatus.OK Or
                PromptResultString.Status = PromptStatus.Keyword Then

                Select Case PromptResultString.StringResult

                    Case "Distance"

                        Dim Done As Boolean = False
                        While Not Done

                            ' Each pass opens a fresh transaction and reads the figure again, so a
                            ' pass sees the vertices written and committed by the pass before it.
                            Using TrBc As Transaction = SupExtDatabase.ActDbs().TransactionManager.StartTransaction()

                                ' Extent starts at Double.MinValue so that the first measured
                                ' vertex distance always replaces it.
                                Dim Extent As Double = Double.MinValue
                                ' Vertices are keyed by their plan distance from the curve start,
                                ' and the SortedDictionary then yields them in order along the
                                ' curve. Two vertices at the same distance, or a typed distance
                                ' equal to an existing vertex's distance, make Add raise an
                                ' exception.
                                Dim InsPtSort As New SortedDictionary(Of Double, Vertex3d)
                                Dim Figure As Teigha.DatabaseServices.Entity = SelectPromptResult1.ObjectId.GetObject(OpenMode.ForWrite)
                                Dim PtColn As List(Of Vertex3d) = GenFigures.GetData(Figure)

                                Dim Current As Teigha.DatabaseServices.Curve = CType(Figure, Teigha.DatabaseServices.Curve)
                                ' Distances are measured on a flattened copy of the curve, so they
                                ' are plan lengths. Each vertex is flattened to Z 0 before
                                ' GetDistAtPoint so that it lies on that copy.
                                Dim CurFlat As Teigha.DatabaseServices.Curve = SupExtCurve.Flattened(Current)

                                For Each Vx3d As Vertex3d In PtColn
                                    Dim ParFig As Double = CurFlat.GetDistAtPoint(SupExtPoint3d.Flattened(Vx3d.Point, 0.0#))
                                    InsPtSort.Add(ParFig, Vx3d)
                                    Extent = Math.Max(Extent, ParFig)
                                Next

                                ' Extent is the largest vertex distance, so the echoed range runs
                                ' from the start to the farthest vertex. For example, vertices at
                                ' 0, 12.5 and 30 give "0.0 to 30.00".
                                SupExtEditor.EchoString(SupExtEditor.ActEdt(), "DS> Acceptable Values 0.0 to " & Extent.ToString("F2") & " ...", True)

                                Dim PromptDistanceOptions1 As PromptDistanceOptions
                                Dim PromptDoubleResult1 As PromptDoubleResult

                                PromptDistanceOptions1 = New PromptDistanceOptions("" & vbCrLf & "DS> Vertex Distance:")
                                ' AllowNone lets an empty Enter end the loop, because any status
                                ' other than OK sets Done.
                                PromptDistanceOptions1.AllowNone = True

                                PromptDoubleResult1 = SupExtEditor.ActEdt().GetDistance(PromptDistanceOptions1)
                                If PromptDoubleResult1.Status = PromptStatus.OK Then

                                    ' The typed plan distance is turned into a parameter on the
                                    ' flattened curve, and that parameter is evaluated on the
                                    ' original curve. The new vertex therefore keeps the original
                                    ' elevation at that location instead of the flattened one.
                                    Dim Param As Double = CurFlat.GetParameterAtDistance(PromptDoubleResult1.Value)

                                    Dim Vertex As New Vertex3d(Current.GetPointAtParameter(Param))
                                    ' The new vertex is keyed by the typed distance, which is the
                                    ' same plan-distance scale used for the existing vertices, so
                                    ' it sorts between its neighbours. For example, with vertices
                                    ' at 0, 10 and 20, entering 15 gives the order 0, 10, 15, 20.
                                    InsPtSort.Add(PromptDoubleResult1.Value, Vertex)

                                    SupExtEditor.DrawDot(SupExtEditor.ActEdt(), Vertex.Point, 8)

                                    ' The vertex list is rebuilt in ascending key order and
                                    ' written back whole.
                                    PtColn.Clear()
                                    For Each KVP As KeyValuePair(Of Double, Vertex3d) In InsPtSort
                                        PtColn.Add(KVP.Value)
                                    Next
                                    GenFigures.SetData(Figure, PtColn)

                                Else
                                    Done = True
                                End If

                                ' The flattened copy is a temporary curve produced by
                                ' SupExtCurve.Flattened and is disposed on every pass, including
                                ' the pass that ends the loop.
                                CurFlat.Dispose()

                                TrBc.Commit()
                            End Using

                        End While

                    Case "Picked"
                        Dim Done As Boolean = False

                        While Not Done

                            ' Done is set first and only cleared after a completed insertion, so
                            ' cancelling either point prompt ends the loop.
                            Done = True
                            Dim PromptPointOptions1 As New PromptPointOptions("" & vbCrLf &
                                                                              "DS> Point to Insert: ")
                            ' An empty Enter at the insert prompt ends the Picked option.
                            PromptPointOptions1.AllowNone = True

                            Dim PromptPointResult1 As PromptPointResult
                            PromptPointResult1 = SupExtEditor.ActEdt().GetPoint(PromptPointOptions1)

                            If PromptPointResult1.Status = PromptStatus.OK Then

                                ' OSMODE is saved and forced to 1, which is Endpoint snap, so the
                                ' reference pick lands exactly on an existing vertex. It is
                                ' restored after the pick has been handled.
                                Dim OSmodePrv As Short = BrxApp.GetSystemVariable("OSMODE")
                                BrxApp.SetSystemVariable("OSMODE", 1)

                                Dim PromptPointResult2 As PromptPointResult = SupExtEditor.ActEdt().GetPoint("" & vbCrLf &
                                                                                                             "DS> After Vertex: ")

                                If PromptPointResult2.Status = PromptStatus.OK Then

                                    Using TrBc As Transaction = SupExtDatabase.ActDbs().TransactionManager.StartTransaction()

                                        Dim Figure As Teigha.DatabaseServices.Entity = SelectPromptResult1.ObjectId.GetObject(OpenMode.ForWrite)
                                        Dim PtColn As List(Of Vertex3d) = GenFigures.GetData(Figure)

                                        ' The snapped point must match a stored vertex through
                                        ' Vertex3dList.IndexOf. The new vertex goes right after
                                        ' it, so choosing vertex 2 places the picked point at
                                        ' index 3.
                                        Dim Index As Integer = Vertex3dList.IndexOf(PtColn, PromptPointResult2.Value)
                                        If Index > -1 Then PtColn.Insert(Index + 1, New Vertex3d(PromptPointResult1.Value)) Else SupExtEditor.EchoString(SupExtEditor.ActEdt(), "DS> Picked Point Is Not a Vertex !", True)
                                        ' The dot is drawn and SetData is called even when no
                                        ' matching vertex was found, and in that case the
                                        ' unchanged list is written back.
                                        SupExtEditor.DrawDot(SupExtEditor.ActEdt(), PromptPointResult1.Value, 8)
                                        GenFigures.SetData(Figure, PtColn)

                                        TrBc.Commit()
                                        ' The loop continues after any handled reference pick,
                                        ' whether or not an insertion was made.
                                        Done = False

                                    End Using

                                End If

                                ' OSMODE is restored whenever the first pick succeeded, whether or
                                ' not the reference pick did.
                                BrxApp.SetSystemVariable("OSMODE", OSmodePrv)

                            End If
                        End While

                    Case "Relative"
                        ' The reference vertex is picked only once, with Endpoint snap forced and
                        ' then restored at once. Every later distance in this option is measured
                        ' from this same vertex and not from the previously inserted one.
                        Dim OSmodePrv As Short = BrxApp.GetSystemVariable("OSMODE")
                        BrxApp.SetSystemVariable("OSMODE", 1)

                        Dim PromptPointResult2 As PromptPointResult = SupExtEditor.ActEdt().GetPoint("" & vbCrLf &
                                                                                                     "DS> After Vertex: ")
                        BrxApp.SetSystemVariable("OSMODE", OSmodePrv)

                        Dim Done As Boolean = False
                        While Not Done

                            ' The loop runs again only after a distance has been applied, so
                            ' cancelling or pressing Enter at the distance prompt ends it.
                            Done = True
                            If PromptPointResult2.Status = PromptStatus.OK Then

                                Dim PromptDistanceOptions1 As PromptDistanceOptions
                                Dim PromptDoubleResult1 As PromptDoubleResult

                                PromptDistanceOptions1 = New PromptDistanceOptions("" & vbCrLf & "DS> Vertex Distance:")
                                PromptDistanceOptions1.AllowNone = True

                                PromptDoubleResult1 = SupExtEditor.ActEdt().GetDistance(PromptDistanceOptions1)
                                If PromptDoubleResult1.Status = PromptStatus.OK Then

                                    Using TrBc As Transaction = SupExtDatabase.ActDbs().TransactionManager.StartTransaction()

                                        Dim Figure As Teigha.DatabaseServices.Entity = SelectPromptResult1.ObjectId.GetObject(OpenMode.ForWrite)
                                        Dim PtColn As List(Of Vertex3d) = GenFigures.GetData(Figure)

                                        Dim CurFlat As Teigha.DatabaseServices.Curve = SupExtCurve.Flattened(CType(Figure, Teigha.DatabaseServices.Curve))

                                        Dim InsPtSort As New SortedDictionary(Of Double, Vertex3d)

                                        ' Existing vertices are keyed by plan distance in the same
                                        ' way as in the Distance option, which places the new
                                        ' vertex in sequence.
                                        For Each Vx3d As Vertex3d In PtColn
                                            Dim ParFig As Double = CurFlat.GetDistAtPoint(SupExtPoint3d.Flattened(Vx3d.Point, 0.0#))
                                            InsPtSort.Add(ParFig, Vx3d)
                                        Next

                                        ' The snapped pick is projected onto the flattened curve
                                        ' with no extension past its ends, which gives its plan
                                        ' distance from the start.
                                        Dim PtClosest As Point3d = CurFlat.GetClosestPointTo(PromptPointResult2.Value, False)
                                        ' The offset is added to the reference vertex's plan
                                        ' distance. For example, a vertex at 40 with an offset of
                                        ' 7.5 gives 47.5, and a negative offset moves toward the
                                        ' start.
                                        Dim DDist As Double = CurFlat.GetDistAtPoint(PtClosest) + PromptDoubleResult1.Value
                                        ' Unlike the Distance option, the new point is taken from
                                        ' the flattened curve, so it lies on that copy and not at
                                        ' the original elevation.
                                        Dim NewPt As Point3d = CurFlat.GetPointAtDist(DDist)

                                        SupExtEditor.DrawDot(SupExtEditor.ActEdt(), NewPt, 8)

                                        InsPtSort.Add(DDist, New Vertex3d(NewPt))

                                        PtColn.Clear()
                                        For Each KVP As KeyValuePair(Of Double, Vertex3d) In InsPtSort
                                            PtColn.Add(KVP.Value)
                                        Next
                                        GenFigures.SetData(Figure, PtColn)

                                        CurFlat.Dispose()

                                        TrBc.Commit()

                                    End Using

                                    ' The screen is refreshed so the edited figure is visible
                                    ' before the next distance prompt.
                                    SupExtEditor.ActEdt().UpdateScreen()
                                    Done = False

                                End If

                            End If

                        End While

                End Select

            End If

            ' The temporary pointer and dots are cleared only after the chosen option's loop has
            ' finished, so they stay visible during the whole edit.
            SupExtEditor.DrawClear(SupExtEditor.ActEdt())

        End If

    End Sub

    Public Sub Linear()

        SupExtEditor.SetCommandHelp(SupExtEditor.ActEdt(), "")
        ' Base names the registry section that stores this command's settings.
        Dim Base As String = "FigVtxLin"

        SupExtEditor.ActEdt().WriteMessage("" & vbLf &
                                           "DS> Select Figures ...")

        Dim FigFltrLst1 As New List(Of TypedValue)()
        ' The selection filter matches DXF entity names, so only these figure types can be
        ' selected.
        FigFltrLst1.Add(New TypedValue(DxfCode.Start, "ARC,LINE,MLINE,POLYLINE,LWPOLYLINE,SPLINE"))
        Dim SelectionFilter1 As New SelectionFilter(FigFltrLst1.ToArray)

        Dim SelectionResult1 As PromptSelectionResult
        SelectionResult1 = SupExtEditor.ActEdt().GetSelection(SelectionFilter1)

        If SelectionResult1.Status = PromptStatus.OK Then

            Dim PromptDoubleOptions1 As PromptDoubleOptions
            Dim PromptDoubleResult1 As PromptDoubleResult

            PromptDoubleOptions1 = New PromptDoubleOptions("" & vbCrLf & "DS> Deflection Tolerance:")
            ' The default is the last tolerance used, as read from the registry, falling back to
            ' 0.05 when none is stored.
            PromptDoubleOptions1.DefaultValue = CDbl(GenRegistry.RegGetValue("ZalvaVio", Base, "DefTol", 0.05))

            PromptDoubleResult1 = SupExtEditor.ActEdt().GetDouble(PromptDoubleOptions1)

            If PromptDoubleResult1.Status = PromptStatus.OK Then
                ' An accepted value is saved so it becomes the next default.
                GenRegistry.RegPutValue("ZalvaVio", Base, "DefTol", PromptDoubleResult1.Value)

                ' =========================================================================================
                ' Initialization
                ' -----------------------------------------------------------------------------------------
                Dim LineIdColn As New List(Of ObjectId)(SelectionResult1.Value.GetObjectIds)
                ' =========================================================================================

                Using TrBc As Transaction = SupExtDatabase.ActDbs().TransactionManager.StartTransaction()

                    ' All selected figures are processed in one transaction, and the commit at the
                    ' end applies every edit together.
                    For Each LineId As ObjectId In SelectionResult1.Value.GetObjectIds

                        ' =========================================================================================
                        ' Initialization
                        ' =========================================================================================
                        Dim VertexColn As New List(Of Integer)
                        Dim Figure As Teigha.DatabaseServices.Entity = TrBc.GetObject(LineId, OpenMode.ForRead)
                        Dim PtColn As List(Of Vertex3d) = GenFigures.GetData(Figure)
                        ' =========================================================================================

                        ' =========================================================================================
                        ' Current: Vertex at Index, PtLead: Vertex previous, PtTrail: Vertex following 
                        ' -----------------------------------------------------------------------------------------
                        Dim PtCurr As Point3d
                        Dim PtLead As New Point3d
                        Dim PtTrail As Point3d
                        Dim Azim1 As Double
                        Dim Azim2 As Double

                        ' Candidate vertices are collected against the original list before
                        ' anything is removed. Neighbours are therefore always original vertices,
                        ' and a run of collinear vertices is removed in full.
                        For Index As Integer = 0 To PtColn.Count - 1

                            PtCurr = PtColn.Item(Index).Point

                            ' The first and last vertices have only one neighbour, so they are
                            ' never tested or removed.
                            If Index > 0 AndAlso Index < PtColn.Count - 1 Then

                                PtTrail = PtColn.Item(Index + 1).Point

                                ' The azimuth back to the previous vertex is turned by 180 and
                                ' normalised, which gives the direction of travel arriving at the
                                ' current vertex. This is compared with the direction leaving it,
                                ' so a vertex on a straight run gives two equal azimuths.
                                Azim1 = DotNetSupp.GenMath.AzimuthNormal(DotNetSupp.GenDouble.Add(SupExtMath.Azimuth(PtCurr, PtLead), 180.0#))
                                Azim2 = SupExtMath.Azimuth(PtCurr, PtTrail)

                                ' The tolerance is compared directly with the azimuth difference,
                                ' in the same angular units as the added 180 half turn.
                                If DotNetSupp.GenDouble.FuzzEqual(Azim1, Azim2, PromptDoubleResult1.Value) Then

                                    VertexColn.Add(Index)

                                End If

                            End If


                            ' PtLead is assigned only at the end of each pass, so its initial
                            ' value is never used, because index 0 skips the test.
                            PtLead = PtCurr

                        Next Index
                        ' =========================================================================================

                        If VertexColn.Count > 0 Then

                            ' The dots mark the removed vertices and are not cleared by this
                            ' command.
                            For Each Index As Integer In VertexColn
                                SupExtEditor.DrawDot(SupExtEditor.ActEdt(), PtColn.Item(Index).Point, 4)
                            Next
                            SupExtEditor.EchoString(SupExtEditor.ActEdt(), "DS> Use TPCLEAR to remove temporary markers !!!", True)

                            ' -----------------------------------------------------------------------------------------
                            ' Attention: Remove from Highest !!!
                            ' -----------------------------------------------------------------------------------------
                            VertexColn.Reverse()
                            ' Removing from the highest index keeps the lower indices valid. For
                            ' example, with indices 2 and 5, removing 2 first would shift the old
                            ' index 5 to 4, and the wrong vertex would then be deleted.
                            For Each Index As Integer In VertexColn

                                PtColn.RemoveAt(Index)

                            Next Index
                            ' -----------------------------------------------------------------------------------------
                            GenFigures.SetData(Figure, PtColn)
                            ' -----------------------------------------------------------------------------------------
                        End If


                    Next LineId

                    ' The commit applies every figure's SetData at once, and leaving the Using
                    ' block without committing would discard all of them.
                    TrBc.Commit()

                End Using

            End If

        End If

    End Sub

End Module
