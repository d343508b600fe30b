Imports Bricscad.EditorInput
Imports Teigha.Geometry
Imports Teigha.DatabaseServices

''' <summary>Polyline commands (Pln*) that AppCommands calls; written from their callers, as no part held them.</summary>
Public Module PolyCmdUtils
    ''' <summary>PlnClsChk: open polylines whose last vertex lies on the first lose that vertex and are closed.</summary>
    Public Sub FixClose()
        SupExtEditor.SetCommandHelp(SupExtEditor.ActEdt, "")
        SupExtEditor.ActEdt.WriteMessage(vbLf & "DS> Select Polylines ...")

        Dim Filtlist As New List(Of Teigha.DatabaseServices.TypedValue)
        Filtlist.Add(New Teigha.DatabaseServices.TypedValue(CInt(DxfCode.Start), "POLYLINE,LWPOLYLINE"))
        Dim FilObj As New SelectionFilter(Filtlist.ToArray)
        Dim PrSelRes As PromptSelectionResult = SupExtEditor.ActEdt.GetSelection(FilObj)
        If PrSelRes.Status <> PromptStatus.OK Then Exit Sub

        Dim FixCnt As Integer = 0
        For Each Sid As ObjectId In PrSelRes.Value.GetObjectIds
            Dim PlnDat As New GenTypeDef.DsPolylineX
            If Not GenOther.PolyGetX(Sid.Handle.Value, PlnDat) Then Continue For
            Dim LstIdx As Integer = UBound(PlnDat.VtxPts)
            ' Three vertices at least, so a closed figure of two sides remains.
            If PlnDat.Closed OrElse LstIdx < 2 Then Continue For
            If GenMath.DistanceX(PlnDat.VtxPts(0), PlnDat.VtxPts(LstIdx), True) > 0.000001 Then Continue For
            VtxRemove(PlnDat, LstIdx)
            PlnDat.Closed = True
            If GenOther.PolyUpdateX(PlnDat.Handle, PlnDat) Then FixCnt += 1
        Next
        SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Polylines closed: " & FixCnt, True)
    End Sub

    ''' <summary>PlnVtxDel: the vertex nearest the point picked is removed from the polyline picked.</summary>
    Public Sub VertexDelete()
        Dim PlnDat As New GenTypeDef.DsPolylineX
        If Not PickPoly(PlnDat) Then Exit Sub
        If UBound(PlnDat.VtxPts) < 2 Then
            SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Polyline has only two vertices", True)
            Exit Sub
        End If
        Dim PikPnt As New GenTypeDef.PointXYZ
        If Not AcdApp.PmtGetPoint("DS> Vertex to delete: ", PikPnt, PikPnt, False) Then Exit Sub
        Dim NeaIdx As Integer = 0
        For I As Integer = 1 To UBound(PlnDat.VtxPts)
            If GenMath.DistanceX(PikPnt, PlnDat.VtxPts(I)) < GenMath.DistanceX(PikPnt, PlnDat.VtxPts(NeaIdx)) Then NeaIdx = I
        Next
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
        Dim SegCnt As Integer = If(PlnDat.Closed, LstIdx + 1, LstIdx)
        Dim NeaIdx As Integer = 0 : Dim NeaDis As Double = Double.MaxValue
        For I As Integer = 0 To SegCnt - 1
            Dim P1 As GenTypeDef.PointXYZ = PlnDat.VtxPts(I), P2 As GenTypeDef.PointXYZ = PlnDat.VtxPts((I + 1) Mod (LstIdx + 1))
            Dim SegDis As Double = SegDist(P1, P2, PikPnt)
            If SegDis < NeaDis Then NeaDis = SegDis : NeaIdx = I
        Next
        ' A picked point without its own elevation takes the one of the segment's start.
        If PikPnt.Z = 0 Then PikPnt.Z = PlnDat.VtxPts(NeaIdx).Z
        VtxAdd(PlnDat, NeaIdx + 1, PikPnt)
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
        Using Dlg As New PolyVtxEditDia
            Dlg.VtxNor.Text = Format(PlnDat.VtxPts(NeaIdx).Y, "0.000")
            Dlg.VtxEas.Text = Format(PlnDat.VtxPts(NeaIdx).X, "0.000")
            Dlg.VtxElv.Text = Format(PlnDat.VtxPts(NeaIdx).Z, "0.000")
            If Bricscad.ApplicationServices.Application.ShowModalDialog(Dlg) <> Windows.Forms.DialogResult.OK Then Exit Sub
            If Not (IsNumeric(Dlg.VtxNor.Text) AndAlso IsNumeric(Dlg.VtxEas.Text) AndAlso IsNumeric(Dlg.VtxElv.Text)) Then
                SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Coordinates must be numbers", True)
                Exit Sub
            End If
            PlnDat.VtxPts(NeaIdx).Y = CDbl(Dlg.VtxNor.Text)
            PlnDat.VtxPts(NeaIdx).X = CDbl(Dlg.VtxEas.Text)
            PlnDat.VtxPts(NeaIdx).Z = CDbl(Dlg.VtxElv.Text)
        End Using
        GenOther.PolyUpdateX(PlnDat.Handle, PlnDat)
    End Sub

    ''' <summary>One polyline picked and read; false when the pick is cancelled or wrong.</summary>
    Private Function PickPoly(ByRef PlnDat As GenTypeDef.DsPolylineX) As Boolean
        Dim Ent As Long = 0 : Dim XYZ As New GenTypeDef.PointXYZ
        If Not AcdApp.PmtGetObject("DS> Select Polyline: ", Ent, XYZ, "POLYLINE,LWPOLYLINE") Then Return False
        Return GenOther.PolyGetX(Ent, PlnDat)
    End Function

    ''' <summary>Plan distance from a point to the segment P1-P2.</summary>
    Private Function SegDist(ByVal P1 As GenTypeDef.PointXYZ, ByVal P2 As GenTypeDef.PointXYZ, ByVal Pnt As GenTypeDef.PointXYZ) As Double
        Dim Dx As Double = P2.X - P1.X, Dy As Double = P2.Y - P1.Y
        Dim SqLen As Double = Dx * Dx + Dy * Dy
        Dim Par As Double = If(SqLen = 0, 0, Math.Max(0, Math.Min(1, ((Pnt.X - P1.X) * Dx + (Pnt.Y - P1.Y) * Dy) / SqLen)))
        Return Math.Sqrt((Pnt.X - P1.X - Par * Dx) ^ 2 + (Pnt.Y - P1.Y - Par * Dy) ^ 2)
    End Function

    Private Sub VtxRemove(ByRef PlnDat As GenTypeDef.DsPolylineX, ByVal VtxIdx As Integer)
        With PlnDat
            .VtxPts = .VtxPts.Where(Function(V, I) I <> VtxIdx).ToArray
            .HorBul = .HorBul.Where(Function(V, I) I <> VtxIdx).ToArray
            .VerBul = .VerBul.Where(Function(V, I) I <> VtxIdx).ToArray
            .WidBeg = .WidBeg.Where(Function(V, I) I <> VtxIdx).ToArray
            .WidEnd = .WidEnd.Where(Function(V, I) I <> VtxIdx).ToArray
        End With
    End Sub

    Private Sub VtxAdd(ByRef PlnDat As GenTypeDef.DsPolylineX, ByVal VtxIdx As Integer, ByVal VtxPnt As GenTypeDef.PointXYZ)
        With PlnDat
            Dim Pts As List(Of GenTypeDef.PointXYZ) = .VtxPts.ToList : Pts.Insert(VtxIdx, VtxPnt) : .VtxPts = Pts.ToArray
            ' The split segment keeps its start width and no bulge on either part.
            If VtxIdx > 0 Then .HorBul(VtxIdx - 1) = 0
            Dim Hb As List(Of Double) = .HorBul.ToList : Hb.Insert(VtxIdx, 0) : .HorBul = Hb.ToArray
            Dim Vb As List(Of Double) = .VerBul.ToList : Vb.Insert(VtxIdx, 0) : .VerBul = Vb.ToArray
            Dim Wb As List(Of Double) = .WidBeg.ToList : Wb.Insert(VtxIdx, If(VtxIdx > 0, .WidEnd(VtxIdx - 1), 0)) : .WidBeg = Wb.ToArray
            Dim We As List(Of Double) = .WidEnd.ToList : We.Insert(VtxIdx, If(VtxIdx > 0, .WidEnd(VtxIdx - 1), 0)) : .WidEnd = We.ToArray
        End With
    End Sub
End Module
