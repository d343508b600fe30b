Imports Bricscad.EditorInput
Imports Teigha.Geometry
Imports Teigha.DatabaseServices

''' <summary>Polyline commands (Pln*) that AppCommands calls.</summary>
Public Module PolyCmdUtils
    ''' <summary>PlnClsChk: open polylines whose last vertex lies on the first lose that vertex and are closed.</summary>
    Public Sub FixClose()
        SupExtEditor.SetCommandHelp(SupExtEditor.ActEdt, "")
        SupExtEditor.ActEdt.WriteMessage(vbLf & "DS> Select Polylines ...")

        ' The DxfCode.Start filter lets through only entities whose DXF name is POLYLINE or
        ' LWPOLYLINE, so the loop below sees polylines only.
        Dim Filtlist As New List(Of Teigha.DatabaseServices.TypedValue)
        Filtlist.Add(New Teigha.DatabaseServices.TypedValue(DxfCode.Start, "POLYLINE,LWPOLYLINE"))
        Dim FilObj As New SelectionFilter(Filtlist.ToArray)
        Dim PrSelRes As PromptSelectionResult = SupExtEditor.ActEdt.GetSelection(FilObj)
        If PrSelRes.Status <> PromptStatus.OK Then Exit Sub

        Dim FixCnt As Integer = 0
        For Each Sid As ObjectId In PrSelRes.Value.GetObjectIds
            Dim PlnDat As New GenTypeDef.DsPolylineX
            ' Each selected entity is read by its handle into a DsPolylineX record; one that can't
            ' be read is skipped and not counted.
            If Not GenOther.PolyGetX(Sid.Handle.Value, PlnDat) Then Continue For
            Dim LstIdx As Integer = UBound(PlnDat.VtxPts)
            ' Three vertices at least, so a closed figure of two sides remains.
            If PlnDat.Closed OrElse LstIdx < 2 Then Continue For
            ' Ends farther apart than 0.000001 leave the polyline open and untouched.
            If GenMath.DistanceX(PlnDat.VtxPts(0), PlnDat.VtxPts(LstIdx), True) > 0.000001 Then Continue For
            ' Dropping the last vertex also drops its bulge and width entries. The bulge at
            ' LstIdx-1, which ran to the dropped vertex, then serves the new closing side back to
            ' vertex 0, so an arc arriving there stays an arc: A,B,C,A' with A' on A becomes A,B,C
            ' closed, and side C–A keeps C's bulge.
            VtxRemove(PlnDat, LstIdx)
            PlnDat.Closed = True
            ' A polyline is counted only when the write-back reports success.
            If GenOther.PolyUpdateX(PlnDat.Handle, PlnDat) Then FixCnt += 1
        Next
        SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Polylines closed: " & FixCnt, True)
    End Sub

    ''' <summary>PlnVtxDel: the vertex nearest the point picked is removed from the polyline picked.</summary>
    Public Sub VertexDelete()
        Dim PlnDat As New GenTypeDef.DsPolylineX
        If Not PickPoly(PlnDat) Then Exit Sub
        ' UBound below 2 means two vertices or fewer; deleting one would leave a single point, so
        ' the command stops before the pick.
        If UBound(PlnDat.VtxPts) < 2 Then
            SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Polyline has only two vertices", True)
            Exit Sub
        End If
        Dim PikPnt As New GenTypeDef.PointXYZ
        If Not AcdApp.PmtGetPoint("DS> Vertex to delete: ", PikPnt, PikPnt, False) Then Exit Sub
        ' The search starts at vertex 0 and switches only on a strictly smaller distance, so on a
        ' tie the lower index wins.
        Dim NeaIdx As Integer = 0
        For I As Integer = 1 To UBound(PlnDat.VtxPts)
            If GenMath.DistanceX(PikPnt, PlnDat.VtxPts(I)) < GenMath.DistanceX(PikPnt, PlnDat.VtxPts(NeaIdx)) Then NeaIdx = I
        Next
        ' VtxRemove drops the vertex's bulge and widths with it; the previous vertex's side now
        ' runs straight on to the next vertex with the previous vertex's own bulge.
        VtxRemove(PlnDat, NeaIdx)
        GenOther.PolyUpdateX(PlnDat.Handle, PlnDat)
    End Sub

    ''' <summary>PlnVtxIns: the point picked becomes a vertex in the segment (closing side too) nearest to it in plan.</summary>
    Public Sub VertexInsert()
        Dim PlnDat As New GenTypeDef.DsPolylineX
        If Not PickPoly(PlnDat) Then Exit Sub
        Dim PikPnt As New GenTypeDef.PointXYZ
        If Not AcdApp.PmtGetPoint("DS> Vertex to insert: ", PikPnt, PikPnt, False) Then Exit Sub
        Dim LstIdx As Integer = UBound(PlnDat.VtxPts)
        ' A closed polyline has one segment more, the closing side from the last vertex to vertex
        ' 0; the Mod below wraps P2 to vertex 0 for it. Four vertices give 3 segments open, 4
        ' closed.
        Dim SegCnt As Integer = If(PlnDat.Closed, LstIdx + 1, LstIdx)
        Dim NeaIdx As Integer = 0 : Dim NeaDis As Double = Double.MaxValue
        For I As Integer = 0 To SegCnt - 1
            Dim P1 As GenTypeDef.PointXYZ = PlnDat.VtxPts(I), P2 As GenTypeDef.PointXYZ = PlnDat.VtxPts((I + 1) Mod (LstIdx + 1))
            Dim SegDis As Double = SegDist(P1, P2, PikPnt)
            ' Strict less keeps the earlier segment on ties, as when the pick is nearest a vertex
            ' shared by two segments.
            If SegDis < NeaDis Then NeaDis = SegDis : NeaIdx = I
        Next
        ' A picked point without its own elevation takes the one on the segment's grade; an arc's bulge is split into the two arcs' (Alf: the turn at its start from the chord to the point).
        Dim SegBeg As GenTypeDef.PointXYZ = PlnDat.VtxPts(NeaIdx), SegEnd As GenTypeDef.PointXYZ = PlnDat.VtxPts((NeaIdx + 1) Mod (LstIdx + 1))
        Dim Dx As Double = SegEnd.X - SegBeg.X, Dy As Double = SegEnd.Y - SegBeg.Y, Ex As Double = PikPnt.X - SegBeg.X, Ey As Double = PikPnt.Y - SegBeg.Y
        ' Z = 0 counts as "no elevation". The pick is projected in plan onto the chord and the
        ' fraction clamped to 0..1: segment (0,0,10)-(10,0,20) and pick (4,3) give 40/100 = 0.4,
        ' so Z = 14. A zero-length chord gives fraction 0, the start's Z.
        If PikPnt.Z = 0 Then PikPnt.Z = SegBeg.Z + (SegEnd.Z - SegBeg.Z) * If(Dx = 0 AndAlso Dy = 0, 0, Math.Max(0, Math.Min(1, (Ex * Dx + Ey * Dy) / (Dx * Dx + Dy * Dy))))
        ' The bulge is read before VtxAdd, which sets HorBul(NeaIdx) to 0; reading it afterwards
        ' would always give 0 and lose the arc.
        Dim Bul As Double = PlnDat.HorBul(NeaIdx), Alf As Double = Math.Atan2(Dx * Ey - Dy * Ex, Dx * Ex + Dy * Ey)
        VtxAdd(PlnDat, NeaIdx + 1, PikPnt)
        ' A bulge is tan of a quarter of the arc's included angle, so Atan(Bul) is that quarter.
        ' For a point on the arc, the second arc's angle is −2·Alf and the first gets the rest. A
        ' semicircle (bulge 1) split at its middle has Alf = −45°, giving both bulges tan 22.5° ≈
        ' 0.414, two quarter arcs. A straight segment (Bul 0) stays as VtxAdd leaves it.
        If Bul <> 0 Then PlnDat.HorBul(NeaIdx) = Math.Tan(Math.Atan(Bul) + Alf / 2) : PlnDat.HorBul(NeaIdx + 1) = Math.Tan(-Alf / 2)
        GenOther.PolyUpdateX(PlnDat.Handle, PlnDat)
    End Sub

    ''' <summary>PlnVtxEdt: the vertex nearest the point picked is shown in PolyVtxEditDia; OK moves it to the coordinates typed.</summary>
    Public Sub VertexEdit()
        Dim PlnDat As New GenTypeDef.DsPolylineX
        If Not PickPoly(PlnDat) Then Exit Sub
        Dim PikPnt As New GenTypeDef.PointXYZ
        If Not AcdApp.PmtGetPoint("DS> Vertex to edit: ", PikPnt, PikPnt, False) Then Exit Sub
        Dim NeaIdx As Integer = 0
        For I As Integer = 1 To UBound(PlnDat.VtxPts)
            If GenMath.DistanceX(PikPnt, PlnDat.VtxPts(I)) < GenMath.DistanceX(PikPnt, PlnDat.VtxPts(NeaIdx)) Then NeaIdx = I
        Next
        ' VtxNor holds Y, VtxEas X and VtxElv Z, each shown with three decimals.
        Using Dlg As New PolyVtxEditDia
            Dlg.VtxNor.Text = Format(PlnDat.VtxPts(NeaIdx).Y, "0.000")
            Dlg.VtxEas.Text = Format(PlnDat.VtxPts(NeaIdx).X, "0.000")
            Dlg.VtxElv.Text = Format(PlnDat.VtxPts(NeaIdx).Z, "0.000")
            ' Any result but OK leaves the polyline unchanged; the Using block disposes the dialog
            ' on every exit, including these early ones.
            If Bricscad.ApplicationServices.Application.ShowModalDialog(Dlg) <> Windows.Forms.DialogResult.OK Then Exit Sub
            ' All three fields are checked before any is written, so one bad entry changes none of
            ' the coordinates.
            If Not (IsNumeric(Dlg.VtxNor.Text) AndAlso IsNumeric(Dlg.VtxEas.Text) AndAlso IsNumeric(Dlg.VtxElv.Text)) Then
                SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Coordinates must be numbers", True)
                Exit Sub
            End If
            ' Only the coordinates change; the vertex's bulge and widths in the record stay as
            ' they were read.
            PlnDat.VtxPts(NeaIdx).Y = CDbl(Dlg.VtxNor.Text)
            PlnDat.VtxPts(NeaIdx).X = CDbl(Dlg.VtxEas.Text)
            PlnDat.VtxPts(NeaIdx).Z = CDbl(Dlg.VtxElv.Text)
        End Using
        GenOther.PolyUpdateX(PlnDat.Handle, PlnDat)
    End Sub

    ''' <summary>PlnOfs3dp: a copy of the polyline picked, offset in plan by the distance to the side picked, each vertex keeping its elevation.</summary>
    Public Sub Offset3d()
        Dim PlnDat As New GenTypeDef.DsPolylineX
        If Not PickPoly(PlnDat) Then Exit Sub
        ' The last distance used is read from the registry (1.0 when none) and offered as the
        ' default; only a positive value is stored back.
        Dim OfsDis As Double = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", "PlnOfs3dp", "OfsDis", 1.0)
        If Not AcdApp.PmtGetReal("DS> Offset distance: ", OfsDis, OfsDis) Then Exit Sub
        If OfsDis <= 0 Then
            SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Offset distance must be positive", True)
            Exit Sub
        End If
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", "PlnOfs3dp", "OfsDis", OfsDis)
        Dim SidPnt As New GenTypeDef.PointXYZ
        If Not AcdApp.PmtGetPoint("DS> Side to offset: ", SidPnt, SidPnt, False) Then Exit Sub

        ' The vertices are only read from here on; the picked polyline itself is never changed.
        Dim Pts As GenTypeDef.PointXYZ() = PlnDat.VtxPts
        Dim LstIdx As Integer = UBound(Pts)
        Dim SegCnt As Integer = If(PlnDat.Closed, LstIdx + 1, LstIdx)
        ' Left normals in plan of each segment; the side picked (nearest segment) gives the sign.
        Dim Nrm As New List(Of Vector3d)
        Dim NeaIdx As Integer = 0 : Dim NeaDis As Double = Double.MaxValue
        For I As Integer = 0 To SegCnt - 1
            Dim P1 As GenTypeDef.PointXYZ = Pts(I), P2 As GenTypeDef.PointXYZ = Pts((I + 1) Mod (LstIdx + 1))
            ' (−dy, dx) normalised is the left normal in plan, Z ignored: a segment along +X gives
            ' (0,1,0).
            Nrm.Add(New Vector3d(-(P2.Y - P1.Y), P2.X - P1.X, 0).GetNormal)
            If SegDist(P1, P2, SidPnt) < NeaDis Then NeaDis = SegDist(P1, P2, SidPnt) : NeaIdx = I
        Next
        ' The side vector runs from the nearest segment's start to the pick. A negative dot with
        ' that segment's left normal means the pick is on the right, and the negated distance then
        ' moves every vertex along the right normals.
        Dim SidVec As New Vector3d(SidPnt.X - Pts(NeaIdx).X, SidPnt.Y - Pts(NeaIdx).Y, 0)
        If SidVec.DotProduct(Nrm(NeaIdx)) < 0 Then OfsDis = -OfsDis

        Dim NewPts As New List(Of Point3d)
        For I As Integer = 0 To LstIdx
            ' A vertex between two segments moves along their bisector, far enough to keep both sides at the distance.
            Dim NrmIn As Vector3d = If(I > 0, Nrm(I - 1), If(PlnDat.Closed, Nrm(SegCnt - 1), Nrm(0)))
            Dim NrmOut As Vector3d = If(I < SegCnt, Nrm(I), NrmIn)
            Dim Bis As Vector3d = (NrmIn + NrmOut).GetNormal
            ' Dividing by the bisector's component along the side's normal lengthens the shift at
            ' a corner. A right angle gives cos 45° ≈ 0.707, so a distance of 1 moves the vertex
            ' about 1.414 along the bisector and leaves each side 1 away; collinear segments give
            ' exactly 1.
            Dim Fac As Double = OfsDis / Bis.DotProduct(NrmOut)
            ' Each new point keeps the original vertex's Z. Bulges aren't carried, so the 3D
            ' polyline runs straight between the offset vertices.
            NewPts.Add(New Point3d(Pts(I).X + Bis.X * Fac, Pts(I).Y + Bis.Y * Fac, Pts(I).Z))
        Next
        Using Tx As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
            ' The copy goes into the current space with the source's layer and closed flag, in one
            ' transaction committed at the end.
            Dim NewPl3 As Polyline3d = SupExtBlockRec.Add3dPolyline(SupExtEditor.ActSpc, NewPts)
            NewPl3.Closed = PlnDat.Closed
            NewPl3.Layer = PlnDat.Layer
            Tx.Commit()
        End Using
    End Sub

    ''' <summary>PlnCnvNod: each polyline selected is replaced by a 3D polyline whose vertices take the elevation of the node (point) selected at their place; a vertex without one keeps its own.</summary>
    Public Sub ConvTo3dByNodes()
        SupExtEditor.SetCommandHelp(SupExtEditor.ActEdt, "")
        SupExtEditor.ActEdt.WriteMessage(vbLf & "DS> Select Polylines and Nodes ...")
        Dim Filtlist As New List(Of Teigha.DatabaseServices.TypedValue)
        ' One selection gathers both kinds: POINT entities are the nodes, the polylines are the
        ' ones to convert.
        Filtlist.Add(New Teigha.DatabaseServices.TypedValue(DxfCode.Start, "POINT,POLYLINE,LWPOLYLINE"))
        Dim PrSelRes As PromptSelectionResult = SupExtEditor.ActEdt.GetSelection(New SelectionFilter(Filtlist.ToArray))
        If PrSelRes.Status <> PromptStatus.OK Then Exit Sub
        Dim Nodes As New List(Of Point3d)
        Dim PlnIds As New List(Of ObjectId)
        Using Tx As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
            For Each Sid As ObjectId In PrSelRes.Value.GetObjectIds
                Dim Ent As Entity = Tx.GetObject(Sid, OpenMode.ForRead)
                ' Anything that isn't a DBPoint is taken as a polyline, since the filter admits
                ' nothing else.
                If TypeOf Ent Is DBPoint Then Nodes.Add(CType(Ent, DBPoint).Position) Else PlnIds.Add(Sid)
            Next
            Tx.Commit()
        End Using
        If Nodes.Count = 0 OrElse PlnIds.Count = 0 Then
            SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Select polylines and the nodes on them", True)
            Exit Sub
        End If
        Dim CnvCnt As Integer = 0
        For Each Sid As ObjectId In PlnIds
            Dim PlnDat As New GenTypeDef.DsPolylineX
            If Not GenOther.PolyGetX(Sid.Handle.Value, PlnDat) Then Continue For
            Dim NewPts As New List(Of Point3d)
            For Each Vtx As GenTypeDef.PointXYZ In PlnDat.VtxPts
                Dim VtxZ As Double = Vtx.Z
                For Each Nod As Point3d In Nodes
                    ' A node matches when both X and Y are within 0.001 of the vertex. The first
                    ' matching node in selection order wins and its Z replaces the vertex's.
                    If Math.Abs(Nod.X - Vtx.X) < 0.001 AndAlso Math.Abs(Nod.Y - Vtx.Y) < 0.001 Then VtxZ = Nod.Z : Exit For
                Next
                NewPts.Add(New Point3d(Vtx.X, Vtx.Y, VtxZ))
            Next
            ' A polyline with no node on it is still replaced and counted, its vertices keeping
            ' their own Z.
            Replace3d(Sid, NewPts, PlnDat.Closed)
            CnvCnt += 1
        Next
        SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Polylines converted: " & CnvCnt, True)
    End Sub

    ''' <summary>PlnDrwCon: drawing goes on from the end of the polyline nearer the pick, a vertex for each point given until Enter.</summary>
    Public Sub DrawContinue()
        Dim Ent As Long = 0 : Dim PikPnt As New GenTypeDef.PointXYZ
        Dim PlnDat As New GenTypeDef.DsPolylineX
        If Not AcdApp.PmtGetObject("DS> Select Polyline near the end to continue: ", Ent, PikPnt, "POLYLINE,LWPOLYLINE") Then Exit Sub
        If Not GenOther.PolyGetX(Ent, PlnDat) Then Exit Sub
        If PlnDat.Closed Then
            SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Polyline is closed", True)
            Exit Sub
        End If
        ' Picked nearer the start, the polyline is turned so that its start becomes the end drawn on.
        Dim AtStart As Boolean = GenMath.DistanceX(PikPnt, PlnDat.VtxPts(0)) < GenMath.DistanceX(PikPnt, PlnDat.VtxPts(UBound(PlnDat.VtxPts)))
        If AtStart Then GenPolyline.PolylineReverseX(PlnDat)
        Dim AddCnt As Integer = 0
        Dim NewPnt As New GenTypeDef.PointXYZ
        ' Each prompt has the current last vertex as its base point, so every new point follows
        ' the one before. The loop ends when PmtGetPoint returns false, on Enter or cancel.
        Do While AcdApp.PmtGetPoint("DS> Next point: ", PlnDat.VtxPts(UBound(PlnDat.VtxPts)), NewPnt, True)
            ' Appending at UBound+1: VtxAdd gives the new segment no bulge and starts it with the
            ' previous end's width.
            VtxAdd(PlnDat, UBound(PlnDat.VtxPts) + 1, NewPnt)
            AddCnt += 1
        Loop
        ' With no point given nothing is written, and the reversal made in memory is dropped with
        ' the record.
        If AddCnt = 0 Then Exit Sub
        ' Turned back so the polyline keeps its direction; points drawn from the start then come
        ' before the old vertex 0.
        If AtStart Then GenPolyline.PolylineReverseX(PlnDat)
        GenOther.PolyUpdateX(PlnDat.Handle, PlnDat)
    End Sub

    ''' <summary>PlnFilMul: every corner between two straight sides of the 2D polylines selected is rounded with the radius given; a corner whose sides are too short for it is left.</summary>
    Public Sub Fillet()
        SupExtEditor.SetCommandHelp(SupExtEditor.ActEdt, "")
        SupExtEditor.ActEdt.WriteMessage(vbLf & "DS> Select Polylines ...")
        Dim Filtlist As New List(Of Teigha.DatabaseServices.TypedValue)
        ' Only LWPOLYLINE, the 2D polylines that hold a bulge and widths per vertex.
        Filtlist.Add(New Teigha.DatabaseServices.TypedValue(DxfCode.Start, "LWPOLYLINE"))
        Dim PrSelRes As PromptSelectionResult = SupExtEditor.ActEdt.GetSelection(New SelectionFilter(Filtlist.ToArray))
        If PrSelRes.Status <> PromptStatus.OK Then Exit Sub
        ' The last radius used is read from the registry (1.0 when none) and offered as the
        ' default; only a positive value is stored back.
        Dim FilRad As Double = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", "PlnFilMul", "FilRad", 1.0)
        If Not AcdApp.PmtGetReal("DS> Fillet radius: ", FilRad, FilRad) Then Exit Sub
        If FilRad <= 0 Then
            SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Fillet radius must be positive", True)
            Exit Sub
        End If
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", "PlnFilMul", "FilRad", FilRad)

        Dim FilCnt As Integer = 0
        For Each Sid As ObjectId In PrSelRes.Value.GetObjectIds
            Dim PlnDat As New GenTypeDef.DsPolylineX
            If Not GenOther.PolyGetX(Sid.Handle.Value, PlnDat) Then Continue For
            Dim Pts As GenTypeDef.PointXYZ() = PlnDat.VtxPts
            Dim VtxCnt As Integer = Pts.Length
            Dim NewDat As GenTypeDef.DsPolylineX = PlnDat
            ' NewDat is rebuilt vertex by vertex from Pts; its other fields, such as handle and
            ' closed flag, come from PlnDat.
            NewDat.VtxPts = {} : NewDat.HorBul = {} : NewDat.VerBul = {} : NewDat.WidBeg = {} : NewDat.WidEnd = {}
            ' Bulges and widths are gathered apart, as VtxAdd clears the bulge before each vertex added and gives it the widths before it.
            Dim NewBul As New List(Of Double), WidIdx As New List(Of Integer)
            For I As Integer = 0 To VtxCnt - 1
                ' The first and last vertex of an open polyline have one side only and are copied
                ' as they are. In a closed one the Mod indices wrap: vertex 0's previous is the
                ' last vertex.
                Dim HasNbr As Boolean = PlnDat.Closed OrElse (I > 0 AndAlso I < VtxCnt - 1)
                Dim PrvIdx As Integer = (I - 1 + VtxCnt) Mod VtxCnt, NxtIdx As Integer = (I + 1) Mod VtxCnt
                Dim Done As Boolean = False
                ' Both sides must be straight: the bulge of the arriving side (at PrvIdx) and of
                ' the leaving side (at I).
                If HasNbr AndAlso PlnDat.HorBul(PrvIdx) = 0 AndAlso PlnDat.HorBul(I) = 0 Then
                    Dim VecPrv As New Vector3d(Pts(PrvIdx).X - Pts(I).X, Pts(PrvIdx).Y - Pts(I).Y, 0), VecNxt As New Vector3d(Pts(NxtIdx).X - Pts(I).X, Pts(NxtIdx).Y - Pts(I).Y, 0)
                    Dim LenPrv As Double = Math.Sqrt(VecPrv.X ^ 2 + VecPrv.Y ^ 2), LenNxt As Double = Math.Sqrt(VecNxt.X ^ 2 + VecNxt.Y ^ 2)
                    If LenPrv > 0 AndAlso LenNxt > 0 Then
                        ' VecPrv and VecNxt both point away from the corner, so Ang is the
                        ' interior angle between the sides; the cosine is clamped against rounding
                        ' before Acos.
                        Dim CosAng As Double = (VecPrv.X * VecNxt.X + VecPrv.Y * VecNxt.Y) / (LenPrv * LenNxt)
                        Dim Ang As Double = Math.Acos(Math.Max(-1, Math.Min(1, CosAng)))
                        ' A straight-through vertex (angle 180) has no corner to round.
                        If Ang > 0.000001 AndAlso Ang < Math.PI - 0.000001 Then
                            ' Tangent points lie R / tan(Ang/2) from the corner: radius 2 at a
                            ' right angle gives 2, at a 60° corner 2/tan 30° ≈ 3.46. Angles within
                            ' 0.000001 of 0, a spike, are skipped like straight ones.
                            Dim TanDis As Double = FilRad / Math.Tan(Ang / 2)
                            ' Each side gives at most half its length, so neighbouring fillets never overlap.
                            If TanDis <= LenPrv / 2 AndAlso TanDis <= LenNxt / 2 Then
                                ' Turn is the cross product of the arriving direction (−VecPrv)
                                ' with VecNxt: positive for a left turn, which gives a positive,
                                ' counter-clockwise bulge.
                                Dim Turn As Double = -(VecPrv.X * VecNxt.Y - VecPrv.Y * VecNxt.X)
                                ' The arc turns through π − Ang, and the bulge is tan of a quarter
                                ' of that: a right angle gives tan 22.5° ≈ 0.414.
                                Dim Bul As Double = Math.Tan((Math.PI - Ang) / 4) * Math.Sign(Turn)
                                ' The first tangent point lies on the arriving side at the
                                ' corner's Z; the arc starts here, so its bulge is the one
                                ' gathered for it.
                                VtxAdd(NewDat, NewDat.VtxPts.Length, New GenTypeDef.PointXYZ With {.X = Pts(I).X + VecPrv.X / LenPrv * TanDis, .Y = Pts(I).Y + VecPrv.Y / LenPrv * TanDis, .Z = Pts(I).Z})
                                NewBul.Add(Bul) : WidIdx.Add(I)
                                ' The second tangent point, on the leaving side, starts the
                                ' straight rest with bulge 0; both new points take the corner's
                                ' widths through WidIdx.
                                VtxAdd(NewDat, NewDat.VtxPts.Length, New GenTypeDef.PointXYZ With {.X = Pts(I).X + VecNxt.X / LenNxt * TanDis, .Y = Pts(I).Y + VecNxt.Y / LenNxt * TanDis, .Z = Pts(I).Z})
                                NewBul.Add(0) : WidIdx.Add(I)
                                FilCnt += 1 : Done = True
                            End If
                        End If
                    End If
                End If
                If Not Done Then
                    ' An unrounded vertex is copied with its own bulge and widths.
                    VtxAdd(NewDat, NewDat.VtxPts.Length, Pts(I))
                    NewBul.Add(PlnDat.HorBul(I)) : WidIdx.Add(I)
                End If
            Next
            ' The gathered bulges replace those VtxAdd left. Each width array is looked up in the
            ' original by WidIdx, one entry per new vertex, so the arrays stay the same length.
            NewDat.HorBul = NewBul.ToArray
            NewDat.WidBeg = WidIdx.Select(Function(W) PlnDat.WidBeg(W)).ToArray : NewDat.WidEnd = WidIdx.Select(Function(W) PlnDat.WidEnd(W)).ToArray
            ' Written back even when no corner of this polyline was rounded.
            GenOther.PolyUpdateX(PlnDat.Handle, NewDat)
        Next
        SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Corners filleted: " & FilCnt, True)
    End Sub

    ''' <summary>PlnDrwMid: a 3D polyline through the points midway between each pair of points given (both edges of a feature), until Enter.</summary>
    Public Sub DrawMidway()
        Dim MidPts As New List(Of Point3d)
        Dim Pnt1 As New GenTypeDef.PointXYZ, Pnt2 As New GenTypeDef.PointXYZ
        ' Pnt1 is both base and default of its prompt, so the previous first-edge point is offered
        ' again.
        Do While AcdApp.PmtGetPoint("DS> First edge point: ", Pnt1, Pnt1, False)
            ' The second prompt uses the first point as base; ending here drops that unpaired
            ' first point.
            If Not AcdApp.PmtGetPoint("DS> Second edge point: ", Pnt1, Pnt2, True) Then Exit Do
            ' Midway in all three coordinates: (0,0,10) and (4,2,12) give (2,1,11).
            MidPts.Add(New Point3d((Pnt1.X + Pnt2.X) / 2, (Pnt1.Y + Pnt2.Y) / 2, (Pnt1.Z + Pnt2.Z) / 2))
        Loop
        ' One midpoint can't make a segment.
        If MidPts.Count < 2 Then
            SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Two pairs of points at least are needed", True)
            Exit Sub
        End If
        Using Tx As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
            SupExtBlockRec.Add3dPolyline(SupExtEditor.ActSpc, MidPts)
            Tx.Commit()
        End Using
    End Sub

    ''' <summary>
    ''' PlnCnvInt: each polyline selected is replaced by a 3D polyline with a vertex where it crosses a contour (line or
    ''' polyline, at its elevation); its own vertices take the elevation interpolated along its length between crossings.
    ''' </summary>
    Public Sub ConvTo3dByIsect()
        SupExtEditor.SetCommandHelp(SupExtEditor.ActEdt, "")
        Dim Filtlist As New List(Of Teigha.DatabaseServices.TypedValue)
        Filtlist.Add(New Teigha.DatabaseServices.TypedValue(DxfCode.Start, "POLYLINE,LWPOLYLINE"))
        SupExtEditor.ActEdt.WriteMessage(vbLf & "DS> Select Polylines to convert ...")
        Dim PrSelRes As PromptSelectionResult = SupExtEditor.ActEdt.GetSelection(New SelectionFilter(Filtlist.ToArray))
        If PrSelRes.Status <> PromptStatus.OK Then Exit Sub
        ' The same filter list is reused; its only entry is replaced so the contours may be lines
        ' as well.
        Filtlist(0) = New Teigha.DatabaseServices.TypedValue(DxfCode.Start, "LINE,POLYLINE,LWPOLYLINE")
        SupExtEditor.ActEdt.WriteMessage(vbLf & "DS> Select Contours ...")
        Dim PrConRes As PromptSelectionResult = SupExtEditor.ActEdt.GetSelection(New SelectionFilter(Filtlist.ToArray))
        If PrConRes.Status <> PromptStatus.OK Then Exit Sub

        ' Every contour as its straight pieces.
        Dim ConSeg As New List(Of Point3d())
        Using Tx As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
            For Each Sid As ObjectId In PrConRes.Value.GetObjectIds
                Dim Ent As Entity = Tx.GetObject(Sid, OpenMode.ForRead)
                ' A LINE is one piece with its own end elevations. A polyline gives one piece per
                ' segment, with the closing side when it is closed; only vertices are used, so
                ' arcs count as chords.
                If TypeOf Ent Is Line Then
                    ConSeg.Add({CType(Ent, Line).StartPoint, CType(Ent, Line).EndPoint})
                Else
                    Dim ConDat As New GenTypeDef.DsPolylineX
                    If Not GenOther.PolyGetX(Sid.Handle.Value, ConDat) Then Continue For
                    Dim ConCnt As Integer = ConDat.VtxPts.Length
                    For I As Integer = 0 To If(ConDat.Closed, ConCnt - 1, ConCnt - 2)
                        ConSeg.Add({O2N(ConDat.VtxPts(I)), O2N(ConDat.VtxPts((I + 1) Mod ConCnt))})
                    Next
                End If
            Next
            Tx.Commit()
        End Using

        Dim CnvCnt As Integer = 0
        For Each Sid As ObjectId In PrSelRes.Value.GetObjectIds
            Dim PlnDat As New GenTypeDef.DsPolylineX
            If Not GenOther.PolyGetX(Sid.Handle.Value, PlnDat) Then Continue For
            Dim VtxCnt As Integer = PlnDat.VtxPts.Length
            ' Stations along the polyline: its vertices (no elevation yet, NaN) and the crossings (with one).
            Dim Sta As New List(Of Tuple(Of Double, Point3d))
            Dim StaDis As Double = 0
            ' The closing side is walked too when the polyline is closed.
            For I As Integer = 0 To If(PlnDat.Closed, VtxCnt - 1, VtxCnt - 2)
                Dim P1 As GenTypeDef.PointXYZ = PlnDat.VtxPts(I), P2 As GenTypeDef.PointXYZ = PlnDat.VtxPts((I + 1) Mod VtxCnt)
                Dim SegLen As Double = GenMath.DistanceX(P1, P2)
                ' Stations are running distances along the polyline by DistanceX; each segment
                ' adds its start vertex with a NaN Z, to be filled in later.
                Sta.Add(Tuple.Create(StaDis, New Point3d(P1.X, P1.Y, Double.NaN)))
                For Each Con As Point3d() In ConSeg
                    Dim Dx As Double = P2.X - P1.X, Dy As Double = P2.Y - P1.Y
                    Dim Ex As Double = Con(1).X - Con(0).X, Ey As Double = Con(1).Y - Con(0).Y
                    ' Den is the plan cross product of the two directions; zero means parallel
                    ' pieces, which are skipped even when they overlap.
                    Dim Den As Double = Dx * Ey - Dy * Ex
                    If Den = 0 Then Continue For
                    ' Solving P1 + ParA·D = Con(0) + ParB·E gives ParA along the polyline segment
                    ' and ParB along the contour piece. Segment (0,0)-(10,0) and contour
                    ' (4,−1)-(4,1): Den = 20, ParA = 0.4, ParB = 0.5.
                    Dim ParA As Double = ((Con(0).X - P1.X) * Ey - (Con(0).Y - P1.Y) * Ex) / Den
                    Dim ParB As Double = ((Con(0).X - P1.X) * Dy - (Con(0).Y - P1.Y) * Dx) / Den
                    ' A crossing at the segment's end is taken once, by the next segment.
                    If ParA >= 0 AndAlso ParA < 1 AndAlso ParB >= 0 AndAlso ParB <= 1 Then
                        ' The crossing's Z is interpolated along the contour piece by ParB, so a
                        ' sloping line gives its elevation at the crossing point.
                        Sta.Add(Tuple.Create(StaDis + ParA * SegLen, New Point3d(P1.X + ParA * Dx, P1.Y + ParA * Dy, Con(0).Z + ParB * (Con(1).Z - Con(0).Z))))
                    End If
                Next
                StaDis += SegLen
            Next
            ' An open polyline's last vertex is added as the final station; a closed one ends back
            ' at vertex 0, which is already a station.
            If Not PlnDat.Closed Then Sta.Add(Tuple.Create(StaDis, New Point3d(PlnDat.VtxPts(VtxCnt - 1).X, PlnDat.VtxPts(VtxCnt - 1).Y, Double.NaN)))
            Dim Crs As List(Of Tuple(Of Double, Point3d)) = Sta.Where(Function(T) Not Double.IsNaN(T.Item2.Z)).ToList
            ' With no crossing there is no elevation to interpolate; the polyline is left alone
            ' and not counted.
            If Crs.Count = 0 Then
                SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Polyline crosses no contour", True)
                Continue For
            End If
            Dim NewPts As New List(Of Point3d)
            ' Sorting by distance places the crossings between the vertices around them; the
            ' crossings become vertices of the new polyline too.
            For Each T As Tuple(Of Double, Point3d) In Sta.OrderBy(Function(S) S.Item1)
                Dim StaZ As Double = T.Item2.Z
                If Double.IsNaN(StaZ) Then
                    ' Bef is the last crossing at or before the vertex, Aft the first at or after
                    ' it.
                    Dim Bef As Tuple(Of Double, Point3d) = Crs.LastOrDefault(Function(C) C.Item1 <= T.Item1)
                    Dim Aft As Tuple(Of Double, Point3d) = Crs.FirstOrDefault(Function(C) C.Item1 >= T.Item1)
                    ' Bef is Nothing only when every crossing lies further on, and then Aft exists
                    ' because Crs isn't empty: a vertex before the first crossing takes its
                    ' elevation flat, and one after the last takes the last's.
                    If Bef Is Nothing Then
                        StaZ = Aft.Item2.Z
                    ElseIf Aft Is Nothing OrElse Aft.Item1 = Bef.Item1 Then
                        StaZ = Bef.Item2.Z
                    Else
                        ' Crossings at 10 (Z 100) and 30 (Z 105) with a vertex at 16 give 100 +
                        ' 6/20·5 = 101.5.
                        StaZ = Bef.Item2.Z + (T.Item1 - Bef.Item1) / (Aft.Item1 - Bef.Item1) * (Aft.Item2.Z - Bef.Item2.Z)
                    End If
                End If
                NewPts.Add(New Point3d(T.Item2.X, T.Item2.Y, StaZ))
            Next
            Replace3d(Sid, NewPts, PlnDat.Closed)
            CnvCnt += 1
        Next
        SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Polylines converted: " & CnvCnt, True)
    End Sub

    ''' <summary>PlnProWid: the 2D polylines selected taper from the start width to the end width, each vertex's width in proportion to its distance along the polyline.</summary>
    Public Sub Proportional()
        SupExtEditor.SetCommandHelp(SupExtEditor.ActEdt, "")
        SupExtEditor.ActEdt.WriteMessage(vbLf & "DS> Select Polylines ...")
        Dim Filtlist As New List(Of Teigha.DatabaseServices.TypedValue)
        Filtlist.Add(New Teigha.DatabaseServices.TypedValue(DxfCode.Start, "LWPOLYLINE"))
        Dim PrSelRes As PromptSelectionResult = SupExtEditor.ActEdt.GetSelection(New SelectionFilter(Filtlist.ToArray))
        If PrSelRes.Status <> PromptStatus.OK Then Exit Sub
        ' 0 and 1 are only the defaults offered at the prompts.
        Dim WidBeg As Double = 0, WidEnd As Double = 1
        If Not AcdApp.PmtGetReal("DS> Start width: ", WidBeg, WidBeg) Then Exit Sub
        If Not AcdApp.PmtGetReal("DS> End width: ", WidEnd, WidEnd) Then Exit Sub
        If WidBeg < 0 OrElse WidEnd < 0 Then
            SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Widths cannot be negative", True)
            Exit Sub
        End If
        For Each Sid As ObjectId In PrSelRes.Value.GetObjectIds
            Dim PlnDat As New GenTypeDef.DsPolylineX
            If Not GenOther.PolyGetX(Sid.Handle.Value, PlnDat) Then Continue For
            Dim VtxCnt As Integer = PlnDat.VtxPts.Length
            Dim SegCnt As Integer = If(PlnDat.Closed, VtxCnt, VtxCnt - 1)
            ' StaLst(k) is the running length up to vertex k, so StaLst(SegCnt) is the total
            ' length, including the closing side when closed.
            Dim StaLst As New List(Of Double) From {0}
            For I As Integer = 0 To SegCnt - 1
                StaLst.Add(StaLst(I) + GenMath.DistanceX(PlnDat.VtxPts(I), PlnDat.VtxPts((I + 1) Mod VtxCnt)))
            Next
            Dim TotLen As Double = StaLst(SegCnt)
            ' A polyline of no length is skipped, as every width would divide by zero.
            If TotLen = 0 Then Continue For
            For I As Integer = 0 To SegCnt - 1
                ' A segment's widths come from the stations of its two ends: lengths 3 and 7 with
                ' widths 0 to 1 give segment 0 from 0 to 0.3 and segment 1 from 0.3 to 1.
                PlnDat.WidBeg(I) = WidBeg + (WidEnd - WidBeg) * StaLst(I) / TotLen
                PlnDat.WidEnd(I) = WidBeg + (WidEnd - WidBeg) * StaLst(I + 1) / TotLen
            Next
            GenOther.PolyUpdateX(PlnDat.Handle, PlnDat)
        Next
    End Sub

    ''' <summary>PlnPrjVtx: each vertex of the polyline picked takes the elevation of the surface selected straight above or below it; a vertex off the surface keeps its own.</summary>
    Public Sub Project()
        Dim PlnDat As New GenTypeDef.DsPolylineX
        If Not PickPoly(PlnDat) Then Exit Sub
        ' The surface comes back as a string that is read below as a hexadecimal handle.
        Dim SurNam As String = Surfaces.EditorSelect
        If Not DotNetSupp.GenStrings.IsValid(SurNam) Then
            SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> No Surfaces or Invalid Surface Selected !!!", True)
            Exit Sub
        End If
        ' The vertical through each vertex runs from above the surface's extents to below them.
        Dim MinPnt As New GenTypeDef.PointXYZ, MaxPnt As New GenTypeDef.PointXYZ
        If Not GenOther.ObjBoundingBoxX(System.Convert.ToInt64(SurNam, 16), MinPnt, MaxPnt) Then Exit Sub
        Dim OffCnt As Integer = 0
        For I As Integer = 0 To UBound(PlnDat.VtxPts)
            Dim Vtx As GenTypeDef.PointXYZ = PlnDat.VtxPts(I)
            ' A NaN Z from Intersection marks a vertical that misses the surface.
            Dim SurPnt As Point3d = Surfaces.Intersection(SurNam, New Point3d(Vtx.X, Vtx.Y, MaxPnt.Z + 1), New Point3d(Vtx.X, Vtx.Y, MinPnt.Z - 1))
            If Not Double.IsNaN(SurPnt.Z) Then PlnDat.VtxPts(I).Z = SurPnt.Z Else OffCnt += 1
        Next
        If OffCnt > 0 Then SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Vertices off the surface: " & OffCnt, True)
        ' Written back even when some vertices were off the surface.
        ElevUpdate(PlnDat)
    End Sub

    ''' <summary>PlnPrpSla: the polyline picked slopes evenly from the start elevation to the end elevation given, each vertex's elevation in proportion to its distance along the polyline in plan.</summary>
    Public Sub Slant()
        Dim PlnDat As New GenTypeDef.DsPolylineX
        If Not PickPoly(PlnDat) Then Exit Sub
        Dim LstIdx As Integer = UBound(PlnDat.VtxPts)
        ' The polyline's current end elevations are the defaults offered.
        Dim ElvBeg As Double = PlnDat.VtxPts(0).Z, ElvEnd As Double = PlnDat.VtxPts(LstIdx).Z
        If Not AcdApp.PmtGetReal("DS> Start elevation: ", ElvBeg, ElvBeg) Then Exit Sub
        If Not AcdApp.PmtGetReal("DS> End elevation: ", ElvEnd, ElvEnd) Then Exit Sub
        Dim StaLst As New List(Of Double) From {0}
        ' Stations run from vertex 0 to the last vertex only; a closed polyline's closing side
        ' isn't counted, so the last vertex gets exactly the end elevation.
        For I As Integer = 1 To LstIdx
            StaLst.Add(StaLst(I - 1) + GenMath.DistanceX(PlnDat.VtxPts(I - 1), PlnDat.VtxPts(I)))
        Next
        If StaLst(LstIdx) = 0 Then
            SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Polyline has no length", True)
            Exit Sub
        End If
        For I As Integer = 0 To LstIdx
            ' Sides of 4 and 6 with elevations 10 to 20 put the middle vertex at 14.
            PlnDat.VtxPts(I).Z = ElvBeg + (ElvEnd - ElvBeg) * StaLst(I) / StaLst(LstIdx)
        Next
        ElevUpdate(PlnDat)
    End Sub

    ''' <summary>PlnSplCom: each spline-fit 3D polyline selected is committed: replaced by a simple 3D polyline through its fit vertices (the curve as shown), its control frame dropped.</summary>
    Public Sub Commit()
        SupExtEditor.SetCommandHelp(SupExtEditor.ActEdt, "")
        SupExtEditor.ActEdt.WriteMessage(vbLf & "DS> Select Polylines ...")
        Dim Filtlist As New List(Of Teigha.DatabaseServices.TypedValue)
        ' POLYLINE admits the heavy polylines, 2D ones too; TryCast below keeps only Polyline3d.
        Filtlist.Add(New Teigha.DatabaseServices.TypedValue(DxfCode.Start, "POLYLINE"))
        Dim PrSelRes As PromptSelectionResult = SupExtEditor.ActEdt.GetSelection(New SelectionFilter(Filtlist.ToArray))
        If PrSelRes.Status <> PromptStatus.OK Then Exit Sub
        Dim ComCnt As Integer = 0
        For Each Sid As ObjectId In PrSelRes.Value.GetObjectIds
            Using Tx As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
                Dim OldPl3 As Polyline3d = TryCast(Tx.GetObject(Sid, OpenMode.ForWrite), Polyline3d)
                ' Continue For leaves the Using block without Commit, so the transaction is
                ' disposed uncommitted and nothing changes; a simple polyline has no fit curve and
                ' isn't counted.
                If OldPl3 Is Nothing OrElse OldPl3.PolyType = Poly3dType.SimplePoly Then Continue For
                Dim FitPts As New List(Of Point3d)
                ' Iterating a Polyline3d yields its vertex ids; only fit vertices are kept, so the
                ' control vertices drop out.
                For Each Vid As ObjectId In OldPl3
                    Dim Vtx As PolylineVertex3d = Tx.GetObject(Vid, OpenMode.ForRead)
                    If Vtx.VertexType = Vertex3dType.FitVertex Then FitPts.Add(Vtx.Position)
                Next
                Dim NewPl3 As Polyline3d = SupExtBlockRec.Add3dPolyline(SupExtEditor.ActSpc, FitPts)
                NewPl3.Closed = OldPl3.Closed
                ' Properties are copied before the old polyline is erased, and both happen in the
                ' one transaction committed next.
                NewPl3.SetPropertiesFrom(OldPl3)
                OldPl3.Erase()
                Tx.Commit()
            End Using
            ComCnt += 1
        Next
        SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Polylines committed: " & ComCnt, True)
    End Sub

    ''' <summary>The record's elevations written back: a 3D polyline's in place; a 2D polyline, which holds one elevation only, is replaced by a 3D polyline with its properties (its arcs become chords).</summary>
    Private Sub ElevUpdate(ByVal PlnDat As GenTypeDef.DsPolylineX)
        ' A 3D polyline is written in place and keeps its handle.
        If PlnDat.Type = CByte(GenTypeDef.PlineType.Poly3d) Then
            GenOther.PolyUpdateX(PlnDat.Handle, PlnDat)
            Exit Sub
        End If
        ' GetObjectId with False looks up the id for the record's handle without creating one.
        Replace3d(SupExtDatabase.ActDbs.GetObjectId(False, New Handle(PlnDat.Handle), 0), PlnDat.VtxPts.Select(Function(V) O2N(V)).ToList, PlnDat.Closed)
    End Sub

    ''' <summary>The polyline is replaced by a 3D polyline through the points, with its properties.</summary>
    Private Sub Replace3d(ByVal OldId As ObjectId, ByVal Pts As List(Of Point3d), ByVal Closed As Boolean)
        Using Tx As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
            ' Opened for write because it is erased in this transaction.
            Dim OldEnt As Entity = Tx.GetObject(OldId, OpenMode.ForWrite)
            Dim NewPl3 As Polyline3d = SupExtBlockRec.Add3dPolyline(SupExtEditor.ActSpc, Pts)
            NewPl3.Closed = Closed
            NewPl3.SetPropertiesFrom(OldEnt)
            ' The replacement has a new handle; the old one's id is no longer live after the
            ' commit.
            OldEnt.Erase()
            Tx.Commit()
        End Using
    End Sub

    ''' <summary>One polyline picked and read; false when the pick is cancelled or wrong.</summary>
    Private Function PickPoly(ByRef PlnDat As GenTypeDef.DsPolylineX) As Boolean
        Dim Ent As Long = 0 : Dim XYZ As New GenTypeDef.PointXYZ
        If Not AcdApp.PmtGetObject("DS> Select Polyline: ", Ent, XYZ, "POLYLINE,LWPOLYLINE") Then Return False
        ' The result is whatever PolyGetX reports for the picked handle.
        Return GenOther.PolyGetX(Ent, PlnDat)
    End Function

    ''' <summary>Plan distance from a point to the segment P1-P2.</summary>
    Private Function SegDist(ByVal P1 As GenTypeDef.PointXYZ, ByVal P2 As GenTypeDef.PointXYZ, ByVal Pnt As GenTypeDef.PointXYZ) As Double
        Dim Dx As Double = P2.X - P1.X, Dy As Double = P2.Y - P1.Y
        Dim SqLen As Double = Dx * Dx + Dy * Dy
        ' The projection fraction is clamped to 0..1: segment (0,0)-(10,0) and point (15,3) give
        ' 1.5, clamped to 1, distance √(25+9) ≈ 5.83. A zero-length segment measures to P1.
        Dim Par As Double = If(SqLen = 0, 0, Math.Max(0, Math.Min(1, ((Pnt.X - P1.X) * Dx + (Pnt.Y - P1.Y) * Dy) / SqLen)))
        Return Math.Sqrt((Pnt.X - P1.X - Par * Dx) ^ 2 + (Pnt.Y - P1.Y - Par * Dy) ^ 2)
    End Function

    ''' <summary>
    ''' The same index is dropped from all five parallel arrays to keep them aligned; ByRef lets the
    ''' caller's record receive the new arrays.
    ''' </summary>
    Private Sub VtxRemove(ByRef PlnDat As GenTypeDef.DsPolylineX, ByVal VtxIdx As Integer)
        With PlnDat
            .VtxPts = .VtxPts.Where(Function(V, I) I <> VtxIdx).ToArray
            .HorBul = .HorBul.Where(Function(V, I) I <> VtxIdx).ToArray
            .VerBul = .VerBul.Where(Function(V, I) I <> VtxIdx).ToArray
            .WidBeg = .WidBeg.Where(Function(V, I) I <> VtxIdx).ToArray
            .WidEnd = .WidEnd.Where(Function(V, I) I <> VtxIdx).ToArray
        End With
    End Sub

    ''' <summary>
    ''' Each array gets an entry inserted at VtxIdx; an index equal to the length appends, as
    ''' DrawContinue and Fillet use it.
    ''' </summary>
    Private Sub VtxAdd(ByRef PlnDat As GenTypeDef.DsPolylineX, ByVal VtxIdx As Integer, ByVal VtxPnt As GenTypeDef.PointXYZ)
        With PlnDat
            Dim Pts As List(Of GenTypeDef.PointXYZ) = .VtxPts.ToList : Pts.Insert(VtxIdx, VtxPnt) : .VtxPts = Pts.ToArray
            ' The split segment keeps its start width and no bulge on either part.
            If VtxIdx > 0 Then .HorBul(VtxIdx - 1) = 0
            Dim Hb As List(Of Double) = .HorBul.ToList : Hb.Insert(VtxIdx, 0) : .HorBul = Hb.ToArray
            Dim Vb As List(Of Double) = .VerBul.ToList : Vb.Insert(VtxIdx, 0) : .VerBul = Vb.ToArray
            ' A new first vertex (index 0) gets widths 0; otherwise both of its widths equal the
            ' split segment's end width.
            Dim Wb As List(Of Double) = .WidBeg.ToList : Wb.Insert(VtxIdx, If(VtxIdx > 0, .WidEnd(VtxIdx - 1), 0)) : .WidBeg = Wb.ToArray
            Dim We As List(Of Double) = .WidEnd.ToList : We.Insert(VtxIdx, If(VtxIdx > 0, .WidEnd(VtxIdx - 1), 0)) : .WidEnd = We.ToArray
        End With
    End Sub
End Module
