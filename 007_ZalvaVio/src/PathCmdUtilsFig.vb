' Editor commands that rework the vertices of selected figures. They can turn arc segments into
' straight ones, rebuild arcs from runs of short segments, reverse a figure, scale it to a target
' area or length, or move the end vertex of an open figure. Commands with numeric or keyword
' prompts take their defaults from the registry under the "ZalvaVio" key and store the accepted
' value back, so the next run offers it again. Most commands read a figure as a vertex list with
' GetData, change it, write it back with SetData, and commit one transaction at the end.
Imports System.Math

Imports Bricscad.ApplicationServices
Imports Bricscad.EditorInput
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports DotNetSupp

Partial Public Module PathCmdUtils

  ''' <summary>
  ''' Each selected figure that has at least one bulge goes to Vertex3dList.RemoveArcs, along with
  ''' the entered middle ordinate and the figure's closed flag. The changed list is then written
  ''' back with SetData.
  ''' </summary>
  Public Sub RemoveArcs()

    SetCommandHelp(ActEdt, BtnRemArc)

    Dim Sid As String = "FigRemArc"

    ' INPUT:
    ActEdt.WriteMessage(vbLf & "DS> Select Figures ...")

    Dim Tvs As New List(Of TypedValue)
    ' The DXF start-code filter limits the selection to these linear entity types, which GetData
    ' and SupExtEntity.Points are then fed.
    Tvs.Add(New TypedValue(DxfCode.Start, "ARC,LINE,MLINE,POLYLINE,LWPOLYLINE,SPLINE"))
    Dim Sfl As New SelectionFilter(Tvs.ToArray)
    Dim Pmr As PromptSelectionResult = ActEdt.GetSelection(Sfl)
    If Pmr.Status <> PromptStatus.OK Then Exit Sub

    Dim Opt As New PromptDoubleOptions(vbCrLf & "DS> Middle Ordinate:")
    ' On first use the default is 0.25. After that it is whatever value was last accepted.
    Opt.DefaultValue = GenRegistry.RegGetValue("ZalvaVio", Sid, "MidOrd", 0.25)
    Dim Pdr As PromptDoubleResult = ActEdt.GetDouble(Opt)
    If Pdr.Status <> PromptStatus.OK Then Exit Sub
    Dim Mdo As Double = Pdr.Value
    GenRegistry.RegPutValue("ZalvaVio", Sid, "MidOrd", Mdo)

    Using Trs As Transaction = ActDbs.TransactionManager.StartTransaction
      For Each Oid As ObjectId In Pmr.Value.GetObjectIds
        Dim Ent As Entity = Trs.GetObject(Oid, OpenMode.ForRead)
        Dim Lvp As List(Of Vertex3d) = GetData(Ent)
        If Not Vertex3dList.HasBulges(Lvp) Then Continue For
        Vertex3dList.RemoveArcs(Lvp, Mdo, SupExtEntity.IsClosed(Ent))
        SetData(Ent, Lvp)
      Next
      Trs.Commit()
    End Using

  End Sub

  ''' <summary>
  ''' Rebuilds arcs from runs of segments that are no longer than the entered maximum distance. Each
  ''' run becomes one bulged vertex. Centers and run points are drawn as temporary markers after the
  ''' commit.
  ''' </summary>
  Public Sub RestoreArcs()

    SetCommandHelp(ActEdt, BtnResArc)

    Dim Sid As String = "FigResArc"

    ' INPUT:
    ActEdt.WriteMessage(vbLf & "DS> Select Figures ...")

    Dim Tvs As New List(Of TypedValue)
    Tvs.Add(New TypedValue(DxfCode.Start, "ARC,LINE,MLINE,POLYLINE,LWPOLYLINE,SPLINE"))
    Dim Sfl As New SelectionFilter(Tvs.ToArray)
    Dim Pmr As PromptSelectionResult = ActEdt.GetSelection(Sfl)
    If Pmr.Status <> PromptStatus.OK Then Exit Sub

    Dim Opt As New PromptDistanceOptions(vbCrLf & "DS> Maximum Distance:")
    Opt.DefaultValue = GenRegistry.RegGetValue("ZalvaVio", Sid, "MaxDis", 10.0)
    Dim Pdr As PromptDoubleResult = ActEdt.GetDistance(Opt)
    If Pdr.Status <> PromptStatus.OK Then Exit Sub

    Dim Cnt As Integer = 0

    Dim Pts As New List(Of Point3d)
    Dim Lvp As New List(Of List(Of Point3d))
    Dim Tol As Double = Pdr.Value
    GenRegistry.RegPutValue("ZalvaVio", Sid, "MaxDis", Tol)

    Dim Fls As New List(Of ObjectId)(Pmr.Value.GetObjectIds)
    Using Trs As Transaction = ActDbs.TransactionManager.StartTransaction
      For Each Oid As ObjectId In Pmr.Value.GetObjectIds
        Dim Ent As Entity = Trs.GetObject(Oid, OpenMode.ForRead)

        ' For a closed figure the second point is appended again, so the scan also covers the
        ' segment that wraps past the start.
        Dim Lis As List(Of Point3d) = SupExtEntity.Points(Ent, 0.0)
        If IsClosed(Ent) Then Lis.Add(Lis(1))

        ' Dis(i) is the horizontal length of the segment that ends at point i. Dis(0) is zero
        ' because the first point is measured against itself.
        Dim Dst As Double = 0.0
        Dim Ppt As Point3d = Lis(0)

        Dim Dis As New List(Of Double)
        For Each Cpt As Point3d In Lis
          Dst = Distance(Ppt, Cpt, False)
          Dis.Add(Dst)
          Ppt = Cpt
        Next

        ' Pni is the index where the current run starts, and Iid holds the indexes already emitted
        ' as vertices. Vts is the rebuilt list, seeded with the first point.
        Dim Pni As Integer = 0
        Dim Iid As New List(Of Integer)({0})

        Dim Vts As New List(Of Vertex3d)({New Vertex3d(Lis(0))})

        For Pnt As Integer = 1 To Dis.Count - 1
          ' Short segments are skipped here. A run is resolved only when a segment longer than Tol
          ' follows it.
          If Not Dis(Pnt) > Tol Then Continue For

          ' If Pnt-1 is already in Iid, the previous segment was also long, so there is no run to
          ' resolve and only the new vertex is added below.
          If Not Iid.Contains(Pnt - 1) AndAlso Pnt - 1 - Pni < 2 Then
            ' A run of a single segment has no middle point, so its end vertex is kept as is.
            Vts.Add(New Vertex3d(Lis(Pnt - 1)))
          ElseIf Not Iid.Contains(Pnt - 1) Then
            ' Example: with Tol 10 and segment lengths 20, 2, 2, 2, 20, the fifth segment closes
            ' the run from point 1 to point 4. Pm is 1 + 3 \ 2 = 2, so the arc passes through
            ' points 1, 2 and 4, and the result keeps points 0, 1, 4 and 5.
            Dim Si As Integer = Pnt - 1
            Dim Ps As Point3d = Lis(Pni)
            Dim Pe As Point3d = Lis(Si)
            Dim Pm As Integer = Pni + (Si - Pni) \ 2
            Dim Pma As Point3d = Lis.Item(Pm)
            Dim Arc As New CircularArc3d(Ps, Pma, Pe)
            ' The bulge is set on the vertex at the run start, which is the last vertex added so
            ' far.
            Vts(Vts.Count - 1).Bulge = ExtCircularArc.BulgeFactor(Arc)
            Vts.Add(New Vertex3d(Lis.Item(Si)))

            GenInteger.CheckAdd(Iid, Si)

            ' Start, center and end points, plus every point of the run, are collected for the
            ' markers drawn once the transaction is committed.
            Lvp.Add(New List(Of Point3d)({Ps, Arc.Center, Pe}))

            For Ndx As Integer = Pni To Si
              Pts.Add(Lis(Ndx))
            Next
            Cnt += 1
          End If

          Vts.Add(New Vertex3d(Lis(Pnt)))
          Iid.Add(Pnt)
          Pni = Pnt
        Next

        ' Only figures that actually lost vertices are rewritten.
        If Vts.Count < Lis.Count Then
          SetData(Ent, Vts)
        End If
      Next
      Trs.Commit()
    End Using

    EchoString(ActEdt, "DS> Restored (" & Cnt & ") Arcs on (" & Fls.Count & ") Figures.", True)
    If Cnt > 0 Then
      For Each Lv As List(Of Point3d) In Lvp
        DrawLines(ActEdt, Lv, 4)
        DrawDot(ActEdt, Lv(1), 3)
      Next
      For Each Pnt As Point3d In Pts
        DrawDot(ActEdt, Pnt, 5)
      Next
      EchoString(ActEdt, "DS> Use TPCLEAR to remove temporary markers !!!", True)
    End If

  End Sub

  ''' <summary>
  ''' FigReverse is called for each selected figure, and all of them share one transaction that is
  ''' committed at the end.
  ''' </summary>
  Public Sub Reverse()

    SetCommandHelp(ActEdt, BtnRevFig)

    ' INPUT:
    ActEdt.WriteMessage(vbLf & "DS> Select Figures ...")

    Dim Tvs As New List(Of TypedValue)
    Tvs.Add(New TypedValue(DxfCode.Start, "ARC,LINE,MLINE,POLYLINE,LWPOLYLINE,SPLINE"))
    Dim Sfl As New SelectionFilter(Tvs.ToArray)
    Dim Pmr As PromptSelectionResult = ActEdt.GetSelection(Sfl)
    If Pmr.Status <> PromptStatus.OK Then Exit Sub

    Using Trs As Transaction = ActDbs.TransactionManager.StartTransaction
      For Each Oid As ObjectId In Pmr.Value.GetObjectIds
        FigReverse(Oid)
      Next
      Trs.Commit()
    End Using

  End Sub

  ''' <summary>
  ''' Scales one figure about a picked base point, either until its area matches a target or
  ''' directly by the ratio of target to current length.
  ''' </summary>
  Public Sub Scale()

    SetCommandHelp(ActEdt, BtnSclFig)

    ' INPUT:
    Dim Opt As New PromptEntityOptions(vbLf & "DS> Select Figure:")
    Opt.SetRejectMessage(vbLf & "DS> Selection Error !")
    Opt.AddAllowedClass(GetType(Line), True)
    Opt.AddAllowedClass(GetType(Polyline), True)
    Opt.AddAllowedClass(GetType(Polyline3d), True)
    Dim Per As PromptEntityResult = ActEdt.GetEntity(Opt)
    If Per.Status <> PromptStatus.OK Then Exit Sub

    Dim Ido As ObjectId = Per.ObjectId
    Dim Opf As New PromptPointOptions(vbCrLf & "DS> Base Point:")
    Dim Pnf As PromptPointResult = ActEdt.GetPoint(Opf)
    If Pnf.Status <> PromptStatus.OK Then Exit Sub
    Dim Bpt As Point3d = Pnf.Value

    Using Trs As Transaction = ActDbs.TransactionManager.StartTransaction
      ' The entity is opened for write because TransformBy changes it in place.
      Dim Ent As Entity = Trs.GetObject(Ido, OpenMode.ForWrite)

      Dim Vtx As List(Of Vertex3d) = GetData(Ent)

      Dim Pko As New PromptKeywordOptions(vbCrLf & "DS> Method:")
      Pko.Keywords.Add("Area")
      Pko.Keywords.Add("Length")
      Pko.Keywords.Default = GenRegistry.RegGetValue("ZalvaVio", "FigSclOpt", "PrcMth", "Area")
      Dim Res As PromptResult = ActEdt.GetKeywords(Pko)
      If Res.Status = PromptStatus.OK Then
        GenRegistry.RegPutValue("ZalvaVio", "FigSclOpt", "PrcMth", Res.StringResult)

        ' The triangle marks the base point during the prompts, and DrawClear removes it before
        ' the commit.
        DrawTriangle(ActEdt, Bpt, 10)

        Select Case Res.StringResult
          Case "Area"
            Dim Are As Double = Vertex3dList.Area(Vtx)
            Dim Pdo As New PromptDoubleOptions(vbCrLf & "DS> Target Area:")
            Pdo.DefaultValue = Are
            Dim Pdr As PromptDoubleResult = ActEdt.GetDouble(Pdo)
            If Pdr.Status <> PromptStatus.OK Then Exit Select

            Dim Tar As Double = Pdr.Value
            ' A target within 1e-8 of the current area leaves the figure unchanged.
            If GenDouble.FuzzEqual(Tar, Are, 0.00000001) Then Exit Select

            Dim Cnt As Integer = 0
            Dim PAre As Double = 0.0
            Dim Fnd As Boolean = False
            ' The factor is found by trial rather than as a square root. The start is 1.5 times
            ' the area ratio, and each pass scales a fresh clone of Vtx and measures its area.
            ' Example: area 100 with target 200 starts at factor 3, which gives area 900; the
            ' factor then shrinks step by step toward about 1.414.
            Dim Sfa As Double = (Tar / Are) * 1.5
            EchoString(ActEdt, "DS> Finding Scale Factor ... ", False)
            GenSystem.DoEvents()

            For Itr As Integer = 1 To 100000
              Dim Nlv As List(Of Vertex3d) = Vertex3dList.Clone(Vtx)
              Vertex3dList.Scale(Nlv, Bpt, Sfa)
              PAre = Vertex3dList.Area(Nlv)
              ' The step is one tenth of the relative area error, so the steps get smaller as the
              ' area nears the target. The search stops within 0.001, and after 100000 passes it
              ' is reported as failed.
              Dim Adj As Double = (PAre - Tar) / PAre / 10.0
              If GenDouble.FuzzEqual(PAre, Tar, 0.001) Then Fnd = True : Exit For
              If PAre < Tar Then Sfa += Abs(Adj)
              If PAre > Tar Then Sfa -= Abs(Adj)
              Cnt += 1
            Next

            If Fnd Then
              EchoString(ActEdt, "DS> Final Area " & PAre.ToString("0.0000") & " (" & GenDouble.Variance(PAre, Tar).ToString("0.00") & "% Variance) in " & Cnt & " Iterations", True)
              ' Only the found factor is applied to the entity. Vtx itself was never scaled,
              ' because each pass works on a clone.
              Ent.TransformBy(Matrix3d.Scaling(Sfa, Bpt))
            Else
              EchoString(ActEdt, "DS> Scale By Area Failed!", True)
            End If

          Case "Length"
            Dim Len As Double = Vertex3dList.Length(Vtx, SupExtEntity.IsClosed(Ent))
            Dim Pdr As PromptDoubleResult
            Dim Pdo As New PromptDoubleOptions(vbCrLf & "DS> Target Length:")
            Pdo.DefaultValue = Len
            Pdr = ActEdt.GetDouble(Pdo)
            If Pdr.Status <> PromptStatus.OK Then Exit Select
            Dim Tar As Double = Pdr.Value
            If GenDouble.FuzzEqual(Tar, Len, 0.00000001) Then Exit Select
            ' Length changes linearly with scale, so a length of 50 with a target of 75 gives a
            ' factor of 1.5.
            Dim Sfa As Double = Tar / Len
            Ent.TransformBy(Matrix3d.Scaling(Sfa, Bpt))

        End Select
      End If

      DrawClear(ActEdt)

      Trs.Commit()
    End Using

  End Sub

  ''' <summary>
  ''' Moves one end vertex of the picked segment of an open Line or 3D polyline along that segment's
  ''' direction. The new position comes from a 3D distance, a target elevation, or the intersection
  ''' with a chosen surface.
  ''' </summary>
  Public Sub Segment()

    SetCommandHelp(ActEdt, BtnExtEnd)

    Dim Opt As New PromptEntityOptions(vbLf & "DS> Select Figure Segment:")
    Opt.SetRejectMessage(vbLf & "DS> Selection Error !")
    Opt.AddAllowedClass(GetType(Line), True)
    Opt.AddAllowedClass(GetType(Polyline3d), True)
    Dim Per As PromptEntityResult = ActEdt.GetEntity(Opt)
    If Per.Status <> PromptStatus.OK Then Exit Sub
    Dim Goc As Boolean = True
    Dim Fid As ObjectId = Per.ObjectId
    Dim Pck As Point3d = Per.PickedPoint

    Using Trs As Transaction = ActDbs.TransactionManager.StartTransaction

      Dim Ent As Entity = Trs.GetObject(Fid, OpenMode.ForWrite)

      ' Closed and improperly closed figures are rejected. The transaction is committed before
      ' leaving.
      If IsClosed(Ent) Then
        EchoString(ActEdt, "DS> Selected Figure Is Closed !!!", True)
        Trs.Commit() : Exit Sub
      End If

      Dim Ptc As Curve = Ent

      Dim Vlp As List(Of Vertex3d) = GetData(Ent)
      If Vertex3dList.ClosesBad(Vlp) Then
        EchoString(ActEdt, "DS> Selected Figure Is Improperly Closed !!!", True)
        DrawClear(ActEdt)
        Trs.Commit() : Exit Sub
      End If

      Dim Nsv As Double = SupExtCurve.Segment(Ptc, Pck)

      Dim Sdx As Integer
      Dim Edx As Integer
      ' The vertex nearer the pick is the one moved (Sdx). Example: 2.3 gives Sdx 2 and Edx 3,
      ' while 2.7 gives Sdx 3 and Edx 2.
      If (Nsv - Fix(Nsv) < 0.5) Then
        Sdx = CInt(Fix(Nsv) + 0)
        Edx = CInt(Fix(Nsv) + 1)
      Else
        Sdx = CInt(Fix(Nsv) + 1)
        Edx = CInt(Fix(Nsv) + 0)
      End If

      Dim Sps As Point3d = Vlp(Sdx).Point
      Dim Spe As Point3d = Vlp(Edx).Point
      ' Azm points from the fixed vertex Spe toward the moving vertex Sps, and Dis is the
      ' horizontal distance between them.
      Dim Azm As Double = Azimuth(Spe, Sps)
      Dim Dis As Double = Distance(Spe, Sps, False)
      Dim Slp As Double = SlopeTo(Spe, Sps)

      ' Temporary markers show the fixed end, the pick point and the direction of movement until
      ' DrawClear.
      DrawDot(ActEdt, Spe, 10)
      DrawPlus(ActEdt, Pck, 10)
      DrawArrow(ActEdt, Sps, Azm, 10)

      Dim Pko As New PromptKeywordOptions(vbCrLf & "DS> Method:")
      Pko.Keywords.Add("Distance")
      Pko.Keywords.Add("Elevation")
      Pko.Keywords.Add("Surface")
      Pko.Keywords.Default = GenRegistry.RegGetValue("ZalvaVio", "FigExtEnd", "PrcMth", "Elevation")
      Dim Res As PromptResult = ActEdt.GetKeywords(Pko)
      If Res.Status = PromptStatus.OK Then
        GenRegistry.RegPutValue("ZalvaVio", "FigExtEnd", "PrcMth", Res.StringResult)

        Select Case Res.StringResult.ToUpper
          Case "DISTANCE"
            Dim Seg As Double = Distance(Spe, Sps, True)
            EchoString(ActEdt, "DS> Current Segment (3D): " & Seg.ToString("0.000"), True)
            Dim Pdo As New PromptDoubleOptions(vbCrLf & "DS> Distance (3D):")
            Dim Pdr As PromptDoubleResult = ActEdt.GetDouble(Pdo)
            If Pdr.Status <> PromptStatus.OK Then Exit Select
            ' Scf is the ratio of 3D length to horizontal length, so dividing the entered 3D
            ' distance by it gives the horizontal distance. The grade is kept. Example: horizontal
            ' 4 and rise 3 give Seg 5, and a target of 10 gives Tsv 8 and Z = Spe.Z + 6.
            Dim Scf As Double = (Seg / Dis)
            Dim Slv As Double = (Sps.Z - Spe.Z)
            Dim Tsv As Double = (Pdr.Value / Scf)
            Dim Zdf As Double = Spe.Z + Slv * (Tsv / Dis)
            Vlp(Sdx).Point = PntPolar(Spe, Azm, Tsv, Zdf)

          Case "ELEVATION"
            ' With zero slope, dividing by Slp below would be impossible, so Goc blocks the
            ' write-back.
            If Slp = 0 Then
              EchoString(ActEdt, "DS> Flat Segment, Elevation Option Not Applicable !!!", True)
              Goc = False
              Exit Select
            End If

            Dim Pdo As New PromptDoubleOptions(vbCrLf & "DS> Elevation:")
            Pdo.DefaultValue = Sps.Z
            Dim Pdr As PromptDoubleResult = ActEdt.GetDouble(Pdo)
            If Pdr.Status <> PromptStatus.OK Then Exit Select

            ' Dividing the change in elevation by the slope gives the extra horizontal run.
            ' Example: with slope 0.02, raising the end by 1 moves it 50 further out.
            Dim Dlt As Double = (Pdr.Value - Sps.Z) / Slp
            Dim Hrz As Double = (Dis + Dlt)
            Dim Npt As Point3d = PntPolar(Spe, Azm, Hrz, Pdr.Value)
            Vlp(Sdx).Point = Npt

          Case "SURFACE"
            ' The new vertex is where the line through Spe and Sps meets the chosen surface. An
            ' empty surface name or an invalid point leaves the vertex unchanged.
            Dim Stp As String = Surfaces.EditorSelect
            If Not GenStrings.IsValid(Stp) Then Exit Select
            Dim Ipt As Point3d = Surfaces.Intersection(Stp, Spe, Sps)
            If Not IsValid(Ipt) Then Exit Select
            Vlp(Sdx).Point = Ipt
        End Select

        ' Goc is false only for a flat segment under Elevation. Other cancelled prompts still
        ' write back the unchanged list.
        If Goc Then
          SetData(Ent, Vlp)
        End If
      End If

      DrawClear(ActEdt)

      Trs.Commit()

    End Using

  End Sub

End Module
