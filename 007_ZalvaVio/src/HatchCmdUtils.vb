Imports Teigha.Geometry
Imports Teigha.DatabaseServices
Imports Bricscad.EditorInput
Imports Bricscad.ApplicationServices
Imports DotNetSupp
Imports AcadApp = Bricscad.ApplicationServices.Application

Public Module HatchCmdUtils

  ''' <summary>
  ''' Command: HatBufOfs  Draws a buffer around the selected hatches: each loop's outline offset
  ''' outward by the distance given, as a closed polyline on the current layer.
  ''' </summary>
  Public Sub BufferOffset()
    SetCommandHelp(ActEdt, "")
    Dim selRes As PromptSelectionResult = SelectHatches()
    If selRes.Status <> PromptStatus.OK Then Exit Sub
    Dim optDst As New PromptDistanceOptions(vbCrLf & "DS> Offset Distance:")
    optDst.AllowZero = False
    optDst.AllowNegative = False
    Dim resDst As PromptDoubleResult = ActEdt.GetDistance(optDst)
    If resDst.Status <> PromptStatus.OK Then Exit Sub
    Using tr As Transaction = ActDbs.TransactionManager.StartTransaction
      For Each id As ObjectId In selRes.Value.GetObjectIds
        Dim hat As Hatch = CType(tr.GetObject(id, OpenMode.ForRead), Hatch)
        For I = 0 To hat.NumberOfLoops - 1
          Dim pts As New List(Of Point2d)
          For Each bv As BulgeVertex In hat.GetLoopAt(I).Polyline
            ' A loop may repeat its first vertex at its end.
            If pts.Count = 0 OrElse Not bv.Vertex.IsEqualTo(pts(pts.Count - 1)) Then pts.Add(bv.Vertex)
          Next
          If pts.Count > 1 AndAlso pts(0).IsEqualTo(pts(pts.Count - 1)) Then pts.RemoveAt(pts.Count - 1)
          If pts.Count < 3 Then Continue For
          Dim ofs As List(Of Point2d) = OffsetOutward(pts, resDst.Value)
          Dim pln As New Polyline(ofs.Count)
          pln.SetDatabaseDefaults()
          For J = 0 To ofs.Count - 1
            pln.AddVertexAt(J, ofs(J), 0, 0, 0)
          Next
          pln.Closed = True
          pln.Elevation = hat.Elevation
          pln.Layer = ActiveLayer()
          ActSpc.AppendEntity(pln)
          tr.AddNewlyCreatedDBObject(pln, True)
        Next
      Next
      tr.Commit()
    End Using
  End Sub

  ''' <summary>
  ''' A closed outline moved outward by Dst: each side is moved square to itself and the new
  ''' corners are where the moved sides meet (so a 10 by 10 square offset by 1 is 12 by 12).
  ''' </summary>
  Private Function OffsetOutward(Pts As List(Of Point2d), Dst As Double) As List(Of Point2d)
    ' The signed area says the winding: counter-clockwise sides have the outside on their right.
    Dim area As Double = 0
    For I = 0 To Pts.Count - 1
      Dim A As Point2d = Pts(I), B As Point2d = Pts((I + 1) Mod Pts.Count)
      area += A.X * B.Y - B.X * A.Y
    Next
    Dim sgn As Double = If(area > 0, 1, -1)
    Dim res As New List(Of Point2d)
    For I = 0 To Pts.Count - 1
      Dim P0 As Point2d = Pts((I - 1 + Pts.Count) Mod Pts.Count), P1 As Point2d = Pts(I), P2 As Point2d = Pts((I + 1) Mod Pts.Count)
      Dim D1 As Vector2d = Unit(P0, P1), D2 As Vector2d = Unit(P1, P2)
      ' Each side moved square to itself: (D.Y, -D.X) points right of a side.
      Dim Q1 As New Point2d(P1.X + D1.Y * sgn * Dst, P1.Y - D1.X * sgn * Dst)
      Dim Q2 As New Point2d(P1.X + D2.Y * sgn * Dst, P1.Y - D2.X * sgn * Dst)
      Dim den As Double = D1.X * D2.Y - D1.Y * D2.X
      If Math.Abs(den) < 0.000000001 Then
        ' Sides in line: the corner just moves square to them.
        res.Add(Q1)
      Else
        Dim t As Double = ((Q2.X - Q1.X) * D2.Y - (Q2.Y - Q1.Y) * D2.X) / den
        res.Add(New Point2d(Q1.X + D1.X * t, Q1.Y + D1.Y * t))
      End If
    Next
    Return res
  End Function

  ''' <summary>The unit vector from one point toward another.</summary>
  Private Function Unit(P1 As Point2d, P2 As Point2d) As Vector2d
    Dim Lng As Double = P1.GetDistanceTo(P2)
    Return New Vector2d((P2.X - P1.X) / Lng, (P2.Y - P1.Y) / Lng)
  End Function

  ''' <summary>
  ''' Command: HatPatGen  Makes a hatch pattern file (.pat, beside the drawing) from the lines
  ''' drawn in a square tile: the tile repeats across and up. Lines must run across or up the tile.
  ''' </summary>
  Public Sub MakePattern()
    SetCommandHelp(ActEdt, "")
    Dim optNam As New PromptStringOptions(vbCrLf & "DS> Pattern Name:")
    Dim resNam As PromptResult = ActEdt.GetString(optNam)
    If resNam.Status <> PromptStatus.OK Then Exit Sub
    Dim patNam As String = resNam.StringResult.Trim.ToUpper
    If patNam = "" OrElse patNam.IndexOfAny(IO.Path.GetInvalidFileNameChars) >= 0 OrElse patNam.Contains(" ") Then
      EchoString(ActEdt, "DS> Invalid Pattern Name !", True)
      Exit Sub
    End If
    Dim resCor As PromptPointResult = ActEdt.GetPoint(New PromptPointOptions(vbCrLf & "DS> Tile Lower Left Corner:"))
    If resCor.Status <> PromptStatus.OK Then Exit Sub
    Dim optSiz As New PromptDistanceOptions(vbCrLf & "DS> Tile Size:")
    optSiz.BasePoint = resCor.Value
    optSiz.UseBasePoint = True
    optSiz.AllowZero = False
    optSiz.AllowNegative = False
    Dim resSiz As PromptDoubleResult = ActEdt.GetDistance(optSiz)
    If resSiz.Status <> PromptStatus.OK Then Exit Sub
    EchoString(ActEdt, "DS> Select Lines ...", True)
    Dim typs As New List(Of TypedValue)
    typs.Add(New TypedValue(DxfCode.Start, "LINE"))
    Dim selRes As PromptSelectionResult = ActEdt.GetSelection(New SelectionFilter(typs.ToArray()))
    If selRes.Status <> PromptStatus.OK Then Exit Sub
    Dim siz As Double = resSiz.Value
    Dim patLst As New List(Of String)
    patLst.Add("*" & patNam & ", " & patNam & " (" & selRes.Value.Count & " lines)")
    Using tr As Transaction = ActDbs.TransactionManager.StartTransaction
      For Each id As ObjectId In selRes.Value.GetObjectIds
        Dim lin As Line = CType(tr.GetObject(id, OpenMode.ForRead), Line)
        Dim p1 As Point3d = lin.StartPoint, p2 As Point3d = lin.EndPoint
        Dim ang As Integer
        ' A family of lines: angle, origin in the tile, the step to the next line (along, across),
        ' then the dash (the line's length) and the gap that fills the tile's repeat.
        If Math.Abs(p1.Y - p2.Y) < Tolerance.Global.EqualPoint Then
          ang = 0
          If p2.X < p1.X Then Dim t As Point3d = p1 : p1 = p2 : p2 = t
        ElseIf Math.Abs(p1.X - p2.X) < Tolerance.Global.EqualPoint Then
          ang = 90
          If p2.Y < p1.Y Then Dim t As Point3d = p1 : p1 = p2 : p2 = t
        Else
          EchoString(ActEdt, "DS> Line [" & id.Handle.ToString & "] Not Across or Up, Skipped !", True)
          Continue For
        End If
        Dim lng As Double = p1.DistanceTo(p2)
        Dim fld As New List(Of String)
        fld.Add(ang.ToString)
        fld.Add(Num(p1.X - resCor.Value.X))
        fld.Add(Num(p1.Y - resCor.Value.Y))
        fld.Add("0")
        fld.Add(Num(If(ang = 0, siz, -siz)))
        If lng < siz - Tolerance.Global.EqualPoint Then
          fld.Add(Num(lng))
          fld.Add(Num(lng - siz))
        End If
        patLst.Add(String.Join(",", fld))
      Next
    End Using
    If patLst.Count < 2 Then
      EchoString(ActEdt, "DS> No Pattern Lines !", True)
      Exit Sub
    End If
    Dim patFil As String = IO.Path.Combine(CStr(AcadApp.GetSystemVariable("DWGPREFIX")), patNam & ".pat")
    IO.File.WriteAllLines(patFil, patLst)
    EchoString(ActEdt, "DS> Pattern File: " & patFil, True)
  End Sub

  Private Function Num(Val As Double) As String
    Return Math.Round(Val, 8).ToString(Globalization.CultureInfo.InvariantCulture)
  End Function

  ''' <summary>
  ''' Command: HatResBnd  Draws the boundary of each loop of the selected hatches as a closed
  ''' polyline with the hatch's layer and colour.
  ''' </summary>
  Public Sub RestoreBounds()
    SetCommandHelp(ActEdt, "")
    Dim selRes As PromptSelectionResult = SelectHatches()
    If selRes.Status <> PromptStatus.OK Then Exit Sub
    Dim bndCnt As Integer = 0
    Using tr As Transaction = ActDbs.TransactionManager.StartTransaction
      For Each id As ObjectId In selRes.Value.GetObjectIds
        Dim hat As Hatch = CType(tr.GetObject(id, OpenMode.ForRead), Hatch)
        For I = 0 To hat.NumberOfLoops - 1
          Dim vtx As BulgeVertexCollection = hat.GetLoopAt(I).Polyline
          Dim pln As New Polyline(vtx.Count)
          pln.SetDatabaseDefaults()
          For J = 0 To vtx.Count - 1
            pln.AddVertexAt(J, vtx(J).Vertex, vtx(J).Bulge, 0, 0)
          Next
          pln.Closed = True
          pln.Elevation = hat.Elevation
          pln.SetPropertiesFrom(hat)
          ActSpc.AppendEntity(pln)
          tr.AddNewlyCreatedDBObject(pln, True)
          bndCnt += 1
        Next
      Next
      tr.Commit()
    End Using
    EchoString(ActEdt, "DS> " & bndCnt & " Boundaries Restored", True)
  End Sub

  ''' <summary>
  ''' Command: HatSetCur  Makes the picked hatch's pattern, scale and angle the current ones
  ''' (HPNAME, HPSCALE, HPANG) for the hatches drawn next.
  ''' </summary>
  Public Sub SetCurrent()
    SetCommandHelp(ActEdt, "")
    Dim optEnt As New PromptEntityOptions(vbCrLf & "DS> Select Hatch:")
    optEnt.SetRejectMessage(vbCrLf & "DS> Selection Error !")
    optEnt.AddAllowedClass(GetType(Hatch), True)
    Dim resEnt As PromptEntityResult = ActEdt.GetEntity(optEnt)
    If resEnt.Status <> PromptStatus.OK Then Exit Sub
    Using tr As Transaction = ActDbs.TransactionManager.StartTransaction
      Dim hat As Hatch = CType(tr.GetObject(resEnt.ObjectId, OpenMode.ForRead), Hatch)
      AcadApp.SetSystemVariable("HPNAME", hat.PatternName)
      AcadApp.SetSystemVariable("HPSCALE", hat.PatternScale)
      AcadApp.SetSystemVariable("HPANG", hat.PatternAngle)
      EchoString(ActEdt, "DS> Current Hatch: " & hat.PatternName & " Scale=" & hat.PatternScale & " Angle=" & Math.Round(hat.PatternAngle * 180 / Math.PI, 4), True)
    End Using
  End Sub

  ''' <summary>Asks for hatches (the pick set first, when the command had one).</summary>
  Private Function SelectHatches() As PromptSelectionResult
    EchoString(ActEdt, "DS> Select Hatches ...", True)
    Dim typs As New List(Of TypedValue)
    typs.Add(New TypedValue(DxfCode.Start, "HATCH"))
    Return ActEdt.GetSelection(New SelectionFilter(typs.ToArray()))
  End Function

End Module
