' Interactive drafting commands for marking, offsetting, re-origining, listing and projecting
' figures (arcs, lines, mlines, polylines, splines). Mark, Offsets and Output gather figures
' through the same entity-type selection filter, then read each figure's vertices or curve inside
' a transaction. Prompt defaults come from the ZalvaVio registry key, and answers are written back
' once the prompts they depend on have succeeded. Results take one of three forms: transient
' editor graphics that are cleared with DrawClear or REGENALL, new database entities committed in
' model space, or a DataGridView of coordinates shown through SupExtDataGrid.PromptOutput.
Imports System.Windows.Forms
Imports Bricscad.EditorInput
Imports Teigha.DatabaseServices
Imports Teigha.Geometry

Imports DotNetSupp

Partial Public Module PathCmdUtils

    ''' <summary>
    ''' Builds a list of marker positions, or arrows, from the selected figures using the chosen
    ''' method, then draws them as transient symbols or as DBPoint entities. The Type keyword only
    ''' changes the stored symbol type and size and then exits, so the command must be run again to
    ''' place markers with the new symbol.
    ''' </summary>
    Public Sub Mark()

        ' Clears transient graphics from earlier runs so new markers are not mixed with old ones.
        SupExtEditor.DrawClear(SupExtEditor.ActEdt)
        SupExtEditor.SetCommandHelp(SupExtEditor.ActEdt, "")

        ' The symbol type and size fall back to Point and 10 when nothing is stored, and they
        ' decide how the collected points are drawn at the end.
        Dim SymTyp As String = CType(GenRegistry.RegGetValue("ZalvaVio", "FigMrkTmp", "SymTyp", "Point"), String)
        Dim SymSiz As Integer = CType(GenRegistry.RegGetValue("ZalvaVio", "FigMrkTmp", "SymSiz", 10), Integer)

        ActEdt.WriteMessage(vbLf & "DS> Select Figures ...")

        Dim SelFltLst As New List(Of TypedValue)
        ' DxfCode.Start takes a comma-separated list of entity type names, and an entity matching
        ' any one of them is accepted.
        SelFltLst.Add(New TypedValue(DxfCode.Start, "ARC,LINE,MLINE,POLYLINE,LWPOLYLINE,SPLINE"))
        Dim SelFlt As New SelectionFilter(SelFltLst.ToArray)

        Dim SelRes As PromptSelectionResult = ActEdt.GetSelection(SelFlt)
        If SelRes.Status <> PromptStatus.OK Then Exit Sub

        Dim PrmKeyOpt As New PromptKeywordOptions(vbCrLf & "DS> Method:")
        PrmKeyOpt.Keywords.Add("Centroids")
        PrmKeyOpt.Keywords.Add("coMmon")
        PrmKeyOpt.Keywords.Add("Elevation")
        PrmKeyOpt.Keywords.Add("Origin")
        PrmKeyOpt.Keywords.Add("Surface")
        PrmKeyOpt.Keywords.Add("Type")
        PrmKeyOpt.Keywords.Add("Vertices")
        ' The default method is the one used last, stored under PrcMth.
        PrmKeyOpt.Keywords.Default = CType(GenRegistry.RegGetValue("ZalvaVio", "FigMrkTmp", "PrcMth", "Vertices"), String)

        Dim PrmKeyRes As PromptResult = ActEdt.GetKeywords(PrmKeyOpt)
        ' Both OK and Keyword are accepted because picking a keyword from the list can come back
        ' with either status.
        If PrmKeyRes.Status <> PromptStatus.OK AndAlso PrmKeyRes.Status <> PromptStatus.Keyword Then Exit Sub

        If PrmKeyRes.StringResult = "Type" Then

            Dim PrmKeyOpt1 As New PromptKeywordOptions(vbCrLf & "DS> Symbol:")
            PrmKeyOpt1.Keywords.Add("Dot")
            PrmKeyOpt1.Keywords.Add("Point")
            PrmKeyOpt1.Keywords.Add("Square")
            PrmKeyOpt1.Keywords.Add("Triangle")
            PrmKeyOpt1.Keywords.Default = SymTyp

            Dim PrmKeyRes1 As PromptResult = ActEdt.GetKeywords(PrmKeyOpt1)
            If PrmKeyRes1.Status <> PromptStatus.OK Then Exit Sub

            ' The size is not asked for Point because the DBPoint output below never uses SymSiz.
            If PrmKeyRes1.StringResult = "Point" Then
                GenRegistry.RegPutValue("ZalvaVio", "FigMrkTmp", "SymTyp", "Point")
                Exit Sub

            Else
                Dim PrmIntOpt As New PromptIntegerOptions(vbCrLf & "DS> Size:")
                PrmIntOpt.DefaultValue = SymSiz
                Dim PrmIntRes As PromptIntegerResult = ActEdt.GetInteger(PrmIntOpt)
                If PrmIntRes.Status <> PromptStatus.OK Then Exit Sub

                GenRegistry.RegPutValue("ZalvaVio", "FigMrkTmp", "SymTyp", PrmKeyRes1.StringResult)
                GenRegistry.RegPutValue("ZalvaVio", "FigMrkTmp", "SymSiz", PrmIntRes.Value)
                SymTyp = PrmKeyRes1.StringResult
                SymSiz = PrmIntRes.Value
            End If

        Else
            ' The method is saved before its own follow-up prompts, so cancelling the Elevation or
            ' Surface prompt still changes the stored default.
            GenRegistry.RegPutValue("ZalvaVio", "FigMrkTmp", "PrcMth", PrmKeyRes.StringResult)

            ' CenPntCol feeds the symbol drawing below, and MrkArwLst is filled only by the Origin
            ' method.
            Dim CenPntCol As New List(Of Point3d)
            Dim MrkArwLst As New List(Of Segment)

            Using ActTrn As Transaction = ActDbs.TransactionManager.StartTransaction

                Select Case PrmKeyRes.StringResult
                    Case "Centroids"

                        Dim SelObjIdeCol() As ObjectId = SelRes.Value.GetObjectIds

                        For Each SelObjIde As ObjectId In SelObjIdeCol
                            Dim SelEnt As Entity = CType(ActTrn.GetObject(SelObjIde, OpenMode.ForRead), Entity)
                            ' Each figure gives exactly one point, its vertex centroid computed
                            ' with the AlwaysInside option.
                            CenPntCol.Add(SupExtPoint3d.Centroid(Vertex3dList.Points(GenFigures.GetData(SelEnt)), SupExtPoint3d.CentroidMethod.AlwaysInside))
                        Next

                    ' Marks XY positions that occur more than once among all vertices of all
                    ' selected figures, ignoring Z. A repeated vertex inside a single figure
                    ' counts as well.
                    Case "coMmon"

                        '* Points list
                        Dim CmnPntCol As New List(Of Point3d)

                        '* Build Common Points list
                        Dim SelObjIdeCol() As ObjectId = SelRes.Value.GetObjectIds
                        For Each SelObjIde As ObjectId In SelObjIdeCol
                            Dim SelEnt As Entity = CType(ActTrn.GetObject(SelObjIde, OpenMode.ForRead), Entity)
                            CmnPntCol.AddRange(Vertex3dList.Points(GenFigures.GetData(SelEnt)))
                        Next

                        '* Sort List
                        CmnPntCol.Sort(AddressOf SupExtPoint3d.Point3dByXY)

                        '* Remove Duplicate Entries
                        Dim DupIdx As Integer = 0
                        ' DupIdx is the first point of the current run of equal XY values, and
                        ' DupCnt counts the extra copies found after it. A run is emitted once,
                        ' when it ends, only if DupCnt is above zero.
                        Dim DupCnt As Integer = 0
                        ' The loop depends on the sort placing equal X and Y values next to each
                        ' other. For sorted points A, A, B, C, C, C the result is A and C. An
                        ' empty or single-point list adds nothing.
                        For IdxOne As Integer = 1 To CmnPntCol.Count - 1
                            Dim DupPrm As Boolean = False
                            ' X and Y are compared for exact floating-point equality, with no
                            ' tolerance.
                            If CmnPntCol(IdxOne).X = CmnPntCol(DupIdx).X Then
                                If CmnPntCol(IdxOne).Y = CmnPntCol(DupIdx).Y Then
                                    DupPrm = True
                                End If
                            End If
                            If DupPrm Then
                                DupCnt = DupCnt + 1
                            Else
                                If DupCnt > 0 Then CenPntCol.Add(CmnPntCol(DupIdx))
                                DupIdx = IdxOne
                                DupCnt = 0
                            End If
                        Next
                        ' Emits the last run, which the loop cannot close because no differing
                        ' point follows it.
                        If DupCnt > 0 Then CenPntCol.Add(CmnPntCol(DupIdx))

                    ' Finds where each segment of a figure crosses the entered elevation, giving
                    ' one point per crossing segment.
                    Case "Elevation"

                        '* Elevation
                        Dim PrmDblOpt As New PromptDoubleOptions(vbCrLf & "DS> Elevation:")
                        Dim PrmDblRes As PromptDoubleResult = ActEdt.GetDouble(PrmDblOpt)
                        ' Exiting here disposes the read-only transaction without a commit, which
                        ' leaves the drawing unchanged.
                        If PrmDblRes.Status <> PromptStatus.OK Then Exit Sub

                        Dim SelObjIdeCol() As ObjectId = SelRes.Value.GetObjectIds
                        For Each SelObjIde As ObjectId In SelObjIdeCol

                            Dim SelEnt As Entity = CType(ActTrn.GetObject(SelObjIde, OpenMode.ForRead), Entity)
                            Dim PntOldCol As List(Of Point3d) = Vertex3dList.Points(GenFigures.GetData(SelEnt))
                            ' Figures that IsFlat reports as flat are skipped.
                            If Not SupExtPoint3d.IsFlat(PntOldCol, -1) Then
                                ' Repeats the first vertex at the end of a closed figure so its
                                ' closing segment is tested too.
                                If SupExtEntity.IsClosed(SelEnt) Then PntOldCol.Add(PntOldCol(0))
                                For IdxOne As Integer = 0 To PntOldCol.Count - 2
                                    Dim PntBeg As Point3d = PntOldCol(IdxOne + 0)
                                    Dim PntEnd As Point3d = PntOldCol(IdxOne + 1)
                                    ' A segment qualifies when the elevation lies between its end
                                    ' Z values. For example, 104 qualifies on a segment from Z 100
                                    ' to Z 110, and not on one from 100 to 103.
                                    If GenDouble.Between(PrmDblRes.Value, PntBeg.Z, PntEnd.Z) Then
                                        ' The distance along the segment comes from DistOnLine,
                                        ' and PntOnLine turns that distance into the crossing
                                        ' point.
                                        Dim PntDis As Double = SupExtPoint3d.DistOnLine(PntBeg, PntEnd, PrmDblRes.Value)
                                        Dim PntNew As Point3d = SupExtMath.PntOnLine(PntBeg, PntEnd, PntDis)
                                        CenPntCol.Add(PntNew)
                                    End If
                                Next
                            End If
                        Next

                    ' Draws one arrow per figure at its first point, aimed at its second point.
                    ' SupExtEntity.Points must return at least two points or indexing fails.
                    Case "Origin"

                        Dim SelObjIdeCol() As ObjectId = SelRes.Value.GetObjectIds
                        For Each SelObjIde As ObjectId In SelObjIdeCol

                            Dim SelEnt As Entity = CType(ActTrn.GetObject(SelObjIde, OpenMode.ForRead), Entity)
                            Dim SelPntCol As List(Of Point3d) = SupExtEntity.Points(SelEnt, 0)
                            MrkArwLst.Add(New Segment(SelPntCol(0), SelPntCol(1)))

                        Next

                    ' Intersects each segment between consecutive vertices with a surface the user
                    ' picks in the editor.
                    Case "Surface"

                        Dim SurName As String = Surfaces.EditorSelect
                        ' An invalid surface name jumps past the other methods, leaves both lists
                        ' empty, and so nothing gets drawn.
                        If Not GenStrings.IsValid(SurName) Then GoTo ErrorPoint

                        Dim SelObjIdeCol() As ObjectId = SelRes.Value.GetObjectIds
                        For Each SelObjIde As ObjectId In SelObjIdeCol

                            Dim SelEnt As Entity = CType(SelObjIde.GetObject(OpenMode.ForRead), Entity)
                            Dim PntOldCol As List(Of Point3d) = Vertex3dList.Points(GenFigures.GetData(SelEnt))
                            For IdxOne As Integer = 0 To PntOldCol.Count - 2
                                Dim PntBeg As Point3d = PntOldCol(IdxOne + 0)
                                Dim PntEnd As Point3d = PntOldCol(IdxOne + 1)
                                Dim PntInt As Point3d = Surfaces.Intersection(SurName, PntBeg, PntEnd)
                                ' Segments that do not hit the surface return a point IsValid
                                ' rejects, and those are dropped.
                                If SupExtPoint3d.IsValid(PntInt) Then CenPntCol.Add(PntInt)
                            Next

                        Next

                    ' Marks every vertex of every figure, and shared vertices are marked once per
                    ' figure.
                    Case "Vertices"

                        Dim SelObjIdeCol() As ObjectId = SelRes.Value.GetObjectIds
                        For Each SelObjIde As ObjectId In SelObjIdeCol
                            Dim SelEnt As Entity = CType(ActTrn.GetObject(SelObjIde, OpenMode.ForRead), Entity)
                            CenPntCol.AddRange(Vertex3dList.Points(GenFigures.GetData(SelEnt)))
                        Next

                End Select

' ErrorPoint sits inside the Using block, so the jump still disposes the transaction. Nothing was
' modified, so the missing commit loses nothing.
ErrorPoint:
            End Using

            If MrkArwLst.Count > 0 Then
                For Each Arw As Segment In MrkArwLst
                    ' The arrow is drawn at the start point, uses the azimuth toward the second
                    ' point for its direction, and takes SymSiz as its size.
                    SupExtEditor.DrawArrow(SupExtEditor.ActEdt, Arw.BegPnt, SupExtMath.Azimuth(Arw.BegPnt, Arw.EndPnt), SymSiz)
                Next
            End If

            If CenPntCol.Count > 0 Then
                Select Case SymTyp
                    ' Dot, Square and Triangle are transient editor graphics that are not saved in
                    ' the drawing, which is why the user is told how to remove them.
                    Case "Dot"
                        For Each Pnt As Point3d In CenPntCol
                            SupExtEditor.DrawDot(SupExtEditor.ActEdt, Pnt, SymSiz)
                        Next
                        SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Use the REGENALL command to remove markers.", True)
                    Case "Point"
                        ' A new transaction is needed because the collecting transaction has
                        ' already been disposed. Only the Point symbol writes to the database.
                        Using ActTrn As Transaction = ActDbs.TransactionManager.StartTransaction
                            Dim BlkTblRcd As BlockTableRecord = ModelSpace(ActDbs, OpenMode.ForWrite)
                            For Each Pnt As Point3d In CenPntCol
                                Dim DbiPnt As DBPoint = New DBPoint(Pnt)
                                ' New points take the current database defaults such as layer and
                                ' color before being appended to model space.
                                DbiPnt.SetDatabaseDefaults()
                                BlkTblRcd.AppendEntity(DbiPnt)
                                ActTrn.AddNewlyCreatedDBObject(DbiPnt, True)
                            Next
                            ActTrn.Commit()
                        End Using
                    Case "Square"
                        For Each Pnt As Point3d In CenPntCol
                            SupExtEditor.DrawSquare(SupExtEditor.ActEdt, Pnt, SymSiz)
                        Next
                        SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Use the REGENALL command to remove markers.", True)
                    Case "Triangle"
                        For Each Pnt As Point3d In CenPntCol
                            SupExtEditor.DrawTriangle(SupExtEditor.ActEdt, Pnt, SymSiz)
                        Next
                        SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Use the REGENALL command to remove markers.", True)
                End Select
            End If

        End If

    End Sub

    ''' <summary>
    ''' Creates offset copies of each selected curve using a horizontal and a vertical distance, on
    ''' one side or on both flow directions. All three answers are saved only after every prompt has
    ''' succeeded.
    ''' </summary>
    Public Sub Offsets()

        SupExtEditor.SetCommandHelp(SupExtEditor.ActEdt, "")

        ActEdt.WriteMessage(vbLf & "DS> Select Figures ...")

        Dim SelFltLst As New List(Of TypedValue)
        SelFltLst.Add(New TypedValue(DxfCode.Start, "ARC,LINE,MLINE,POLYLINE,LWPOLYLINE,SPLINE"))
        Dim SelFlt As New SelectionFilter(SelFltLst.ToArray)

        Dim SelRes As PromptSelectionResult = ActEdt.GetSelection(SelFlt)

        If SelRes.Status <> PromptStatus.OK Then Exit Sub

        Dim HorDis As PromptDoubleOptions = New PromptDoubleOptions(vbCrLf & "DS> Horizontal Distance:")
        ' The default horizontal distance is 10.0 and the default vertical distance is 0.0 when
        ' nothing is stored.
        HorDis.DefaultValue = CType(GenRegistry.RegGetValue("ZalvaVio", "FigDrwOfs", "HorDis", 10.0), Double)
        Dim HorDisRes As PromptDoubleResult = ActEdt.GetDouble(HorDis)
        If HorDisRes.Status <> PromptStatus.OK Then Exit Sub

        Dim VerDis As PromptDoubleOptions = New PromptDoubleOptions(vbCrLf & "DS> Vertical Distance:")
        VerDis.DefaultValue = CType(GenRegistry.RegGetValue("ZalvaVio", "FigDrwOfs", "VerDis", 0.0), Double)
        Dim VerDisRes As PromptDoubleResult = ActEdt.GetDouble(VerDis)
        If VerDisRes.Status <> PromptStatus.OK Then Exit Sub

        Dim FloDir As PromptKeywordOptions = New PromptKeywordOptions(vbCrLf & "DS> Flow Direction:")
        FloDir.Keywords.Add("Both")
        FloDir.Keywords.Add("Normal")
        FloDir.Keywords.Add("Reversed")
        FloDir.Keywords.Default = CType(GenRegistry.RegGetValue("ZalvaVio", "FigDrwOfs", "FloDir", "Normal"), String)
        Dim FloDirRes As PromptResult = ActEdt.GetKeywords(FloDir)
        If FloDirRes.Status <> PromptStatus.OK Then Exit Sub

        Dim OfsEntIdeCol As New List(Of ObjectId)

        GenRegistry.RegPutValue("ZalvaVio", "FigDrwOfs", "FloDir", FloDirRes.StringResult)
        GenRegistry.RegPutValue("ZalvaVio", "FigDrwOfs", "HorDis", HorDisRes.Value)
        GenRegistry.RegPutValue("ZalvaVio", "FigDrwOfs", "VerDis", VerDisRes.Value)

        Using ActTrn As Transaction = ActDbs.TransactionManager.StartTransaction

            Dim SelObjIdeCol() As ObjectId = SelRes.Value.GetObjectIds
            For Each SelObjIde As ObjectId In SelObjIdeCol

                Dim SelCrv As Curve = TryCast(SelObjIde.GetObject(OpenMode.ForRead), Curve)
                ' Selected entities that are not Curve objects are skipped without any message.
                If SelCrv Is Nothing Then Continue For

                ' Both runs SupExtCurve.Offsets twice for each curve, once with "N" and once with
                ' "R".
                If FloDirRes.StringResult = "Both" Then
                    OfsEntIdeCol.AddRange(SupExtCurve.Offsets(SelCrv, "N", HorDisRes.Value, VerDisRes.Value))
                    OfsEntIdeCol.AddRange(SupExtCurve.Offsets(SelCrv, "R", HorDisRes.Value, VerDisRes.Value))
                Else
                    OfsEntIdeCol.AddRange(SupExtCurve.Offsets(SelCrv, FloDirRes.StringResult, HorDisRes.Value, VerDisRes.Value))
                End If

            Next

            ' Committing keeps any entities SupExtCurve.Offsets added to the database inside this
            ' transaction.
            ActTrn.Commit()

        End Using

    End Sub

    ''' <summary>
    ''' Lets the user move the origin of a closed figure to a picked point. Endpoint object snap is
    ''' forced during the pick and the previous OSMODE value is put back afterwards.
    ''' </summary>
    Public Sub Origin()

        SupExtEditor.SetCommandHelp(SupExtEditor.ActEdt, "")

        Dim EntPrmOpt As New PromptEntityOptions(vbLf & "DS> Select Figure:")
        Dim SelFltLst As New List(Of TypedValue)
        SelFltLst.Add(New TypedValue(DxfCode.Start, "ARC,LINE,MLINE,POLYLINE,LWPOLYLINE,SPLINE"))
        Dim EntPrmRes As PromptEntityResult = ActEdt.GetEntity(EntPrmOpt)
        If EntPrmRes.Status <> PromptStatus.OK Then Exit Sub

        Using ActTrn = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database.TransactionManager.StartTransaction

            ' The figure is opened for write only to test whether it is closed, and FigOrigin
            ' receives the ObjectId instead of this object.
            If SupExtEntity.IsClosed(CType(EntPrmRes.ObjectId.GetObject(OpenMode.ForWrite), Entity)) Then

                ' The current snap mode is saved so it can be restored whether or not a point is
                ' picked.
                Dim SavOsm As Short = CShort(Bricscad.ApplicationServices.Application.GetSystemVariable("OSMODE"))
                SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Osnap set to EndPoint ...", True)
                ' Setting OSMODE to 1 limits snapping to endpoints, as the echoed message states.
                Bricscad.ApplicationServices.Application.SetSystemVariable("OSMODE", 1)

                Dim PtnOpt As New PromptPointOptions(vbCrLf & "DS> Pick New Origin Point:")
                Dim PtnRes As PromptPointResult = ActEdt.GetPoint(PtnOpt)
                ' A cancelled pick skips FigOrigin but still reaches the OSMODE restore below.
                If PtnRes.Status = PromptStatus.OK Then FigOrigin(EntPrmRes.ObjectId, PtnRes.Value)

                Bricscad.ApplicationServices.Application.SetSystemVariable("OSMODE", SavOsm)

            Else
                ' Open figures are rejected, and the transaction still commits with no changes
                ' made.
                SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Selected Figure is Not Closed !!!", True)
            End If

            ActTrn.Commit()

        End Using

    End Sub

    ''' <summary>
    ''' Lists each selected figure as a header row holding its handle, followed by one row per
    ''' vertex. Northing holds Y, Easting holds X and Elevation holds Z. When the previous vertex
    ''' has a bulge, an extra row with the arc radius is placed before the next vertex row.
    ''' </summary>
    Public Sub Output()

        SupExtEditor.SetCommandHelp(SupExtEditor.ActEdt, "")

        ActEdt.WriteMessage(vbLf & "DS> Select Figures ...")

        Dim SelFltLst As New List(Of TypedValue)
        SelFltLst.Add(New TypedValue(DxfCode.Start, "ARC,LINE,MLINE,POLYLINE,LWPOLYLINE,SPLINE"))
        Dim SelFlt As New SelectionFilter(SelFltLst.ToArray)

        Dim SelRes As PromptSelectionResult = ActEdt.GetSelection(SelFlt)

        If SelRes.Status <> PromptStatus.OK Then Exit Sub

        Using ActTrn As Transaction = ActDbs.TransactionManager.StartTransaction
            ' The grid lives only while PromptOutput shows it and is disposed when this block
            ' ends.
            Using ActDgv As DataGridView = New DataGridView
                ActDgv.AllowUserToAddRows = False
                ActDgv.RowHeadersVisible = False
                ActDgv.Columns.Add("COL001", "Name")
                ActDgv.Columns.Add("COL002", "Northing")
                ActDgv.Columns.Add("COL003", "Easting")
                ActDgv.Columns.Add("COL004", "Elevation")
                ActDgv.Columns.Add("COL005", "Radius")
                Dim SelObjIdeCol() As ObjectId = SelRes.Value.GetObjectIds
                For Each SelObjIde As ObjectId In SelObjIdeCol
                    Dim SelEnt As Entity = CType(ActTrn.GetObject(SelObjIde, OpenMode.ForRead), Entity)
                    Dim VtxIdeCol As List(Of Vertex3d) = GenFigures.GetData(SelEnt)
                    Dim TxtNam As String = SupExtObjectId.HandleString(SelEnt.ObjectId)
                    ActDgv.Rows.Add(TxtNam, "", "", "", "")
                    ' The bulge is carried over from the previous vertex because it describes the
                    ' segment that starts at that vertex.
                    Dim PntPrpBul As Double = 0.0
                    Dim PntPrv As Point3d = New Point3d()
                    For IdxOne As Integer = 0 To VtxIdeCol.Count - 1
                        Dim PntRow As Vertex3d = VtxIdeCol(IdxOne)
                        If IdxOne > 0 AndAlso PntPrpBul <> 0.0 Then
                            ' The included angle is 4·atan(bulge), so atan(|b|)·2 is half that
                            ' angle and the radius is half the chord divided by its sine. For
                            ' example, bulge 1 with a chord of 10 gives sin(π/2) = 1 and a radius
                            ' of 5.
                            Dim PntRdi As Double = Math.Abs(SupExtMath.Distance(PntPrv, PntRow.Point, False) / 2.0 / Math.Sin(Math.Atan(Math.Abs(PntPrpBul)) * 2.0))
                            ActDgv.Rows.Add("", "", "", "", PntRdi)
                        End If
                        ActDgv.Rows.Add("", PntRow.Point.Y, PntRow.Point.X, PntRow.Point.Z, "")
                        PntPrv = PntRow.Point
                        PntPrpBul = PntRow.Bulge
                    Next

                Next

                SupExtDataGrid.PromptOutput(ActDgv)

            End Using

            ActTrn.Commit()

        End Using

    End Sub

    ''' <summary>
    ''' Draws slope lines from a base curve or point onto a chosen surface, repeating a ProjectJig
    ''' at the entered percent slope until the jig returns anything other than OK. Each accepted
    ''' result is stored as a two-point 3D polyline in model space.
    ''' </summary>
    Public Sub Project()

        SupExtEditor.SetCommandHelp(SupExtEditor.ActEdt, "")

        Dim EntObjIdeCol As New List(Of ObjectId)

        Using ActTrn As Transaction = ActDbs.TransactionManager.StartTransaction

            ' Model space is opened for write once and reused for every polyline created in the
            ' loop.
            Dim TmpBlkTbl As BlockTableRecord = ModelSpace(ActDbs, OpenMode.ForWrite)

            '* Select Surface
            Dim PrjSurNam As String = Surfaces.EditorSelect
            If Not GenStrings.IsValid(PrjSurNam) Then
                SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> No Surfaces or Invalid Surface Selected !!!", True)
                GoTo ExitPoint
            End If

            '* Select Object of projection
            Dim PrjCrvObj As Curve = Nothing
            Dim PrjCrvPrm As PromptEntityOptions = New PromptEntityOptions(vbLf & "DS> Base Object:")
            PrjCrvPrm.SetRejectMessage(vbLf & "DS> Selection Error !")
            ' Passing False for exactMatch allows any class derived from Curve, such as lines,
            ' arcs and polylines.
            PrjCrvPrm.AddAllowedClass(GetType(Curve), False)
            ' Typing the Point keyword returns Keyword status, which leads to the base-point
            ' prompt.
            PrjCrvPrm.Keywords.Add("Point")
            Dim PrjCrvRes As PromptEntityResult = ActEdt.GetEntity(PrjCrvPrm)
            If PrjCrvRes.Status = PromptStatus.OK Then
                PrjCrvObj = CType(PrjCrvRes.ObjectId.GetObject(OpenMode.ForRead), Curve)
            ElseIf PrjCrvRes.Status = PromptStatus.Keyword Then
                Dim PrjRefPnt As PromptPointOptions = New PromptPointOptions(vbCrLf & "DS> Base Point:")
                Dim PrjRefRes As PromptPointResult = ActEdt.GetPoint(PrjRefPnt)
                If PrjRefRes.Status = PromptStatus.OK Then
                    ' A zero-length Line at the picked point lets the jig handle a point as a
                    ' Curve. It is never added to the database.
                    Dim PrjCrvWrk As Line = New Line
                        PrjCrvWrk.StartPoint = PrjRefRes.Value
                        PrjCrvWrk.EndPoint = PrjRefRes.Value
                    PrjCrvObj = PrjCrvWrk
                End If
            Else
                GoTo ExitPoint
            End If

            ' PrjCrvObj is still Nothing when the base-point prompt is cancelled.
            If PrjCrvObj Is Nothing Then GoTo ExitPoint

            '* Get Percent Slope
            Dim HorDis As PromptDoubleOptions = New PromptDoubleOptions(vbCrLf & "DS> Percent Slope:")
            HorDis.DefaultValue = CType(GenRegistry.RegGetValue("ZalvaVio", "FigPrjSur", "PerSlp", 10.0), Double)
            Dim HorDisRes As PromptDoubleResult = ActEdt.GetDouble(HorDis)
            ' Jumping to ExitPoint commits the transaction, which holds no new entities at this
            ' stage.
            If HorDisRes.Status <> PromptStatus.OK Then GoTo ExitPoint

            '* Save Percent Slope
            GenRegistry.RegPutValue("ZalvaVio", "FigPrjSur", "PerSlp", HorDisRes.Value)

            '* Create Projection
            Dim ProLop As Boolean = False
            While Not ProLop

                Dim LinEdt As Line = New Line
                ' A new Line and jig are made on every pass, and each receives the same base
                ' object, surface name and slope.
                Dim LinJig As ProjectJig = New ProjectJig(LinEdt)
                LinJig.PrjCrvObj = PrjCrvObj
                LinJig.PrjSurNam = PrjSurNam
                LinJig.PrjUseSlp = HorDisRes.Value
                If LinJig.Run = PromptStatus.OK Then
                    Dim SegPntCol As New List(Of Point3d)
                    ' The polyline runs from the jig's reference point to its result point.
                    SegPntCol.Add(LinJig.PrjRefPnt)
                    SegPntCol.Add(LinJig.PrjUsePnt)
                    Using PlgEnt = New Polyline3d(Poly3dType.SimplePoly, SupExtPntCollection.ToCollection(SegPntCol), False)
                        PlgEnt.SetDatabaseDefaults()
                        TmpBlkTbl.AppendEntity(PlgEnt)
                        ActTrn.AddNewlyCreatedDBObject(PlgEnt, True)
                        ' The vector drawn right after appending keeps the new polyline visible in
                        ' the polyline's own color while the loop keeps running.
                        EntObjIdeCol.Add(PlgEnt.ObjectId)
                        SupExtEditor.ActEdt.DrawVector(LinJig.PrjRefPnt, LinJig.PrjUsePnt, PlgEnt.ColorIndex, False)
                    End Using
                Else
                    ProLop = True
                End If
                ' The jig's Line is never added to the database, so it is disposed on every pass.
                LinEdt.Dispose()

            End While

            ' A null ObjectId marks the temporary Line built from a point. A curve picked from the
            ' drawing is left open in the transaction.
            If PrjCrvObj.ObjectId.IsNull Then PrjCrvObj.Dispose()

            SupExtEditor.DrawClear(SupExtEditor.ActEdt)

' Every path reaches this commit, so the polylines created before the jig ended are kept. The
' early jumps commit an empty transaction.
ExitPoint:
            ActTrn.Commit()

        End Using

        ' Clears the vectors again after the transaction, including on the early-exit paths that
        ' skip the clear inside the Using block.
        SupExtEditor.DrawClear(SupExtEditor.ActEdt)

    End Sub

End Module
