' Provides commands that show each vertex elevation of selected linear figures as a temporary text
' tag you can edit, and that thin out figure vertices. It also has helpers that close, re-start,
' reverse or straighten a figure, plus a jig that drags a line from a curve to a surface. Each tag
' carries xdata that names the figure by handle and holds its vertex index, so an edit goes from
' the tag back to that figure's elevation list. The tag loop keeps the tag ids so it can reformat
' them and erase them all, then removes the registered application. Callers must set the jig's
' public fields before calling Run.
Imports DotNetSupp
Imports TD = Teigha.Geometry
Imports BD = Teigha.DatabaseServices
Imports BG = Teigha.Geometry
Imports BA = Bricscad.ApplicationServices
Imports BE = Bricscad.EditorInput

Partial Public Module PathCmdUtils

  Public Sub TagEdit()

    SetCommandHelp(ActEdt, "")

    ActEdt.WriteMessage(vbLf & "DS> Select Figures ...")
    Dim SpcTvs As New List(Of BD.TypedValue)
    ' The DXF start code filters on entity type, and the comma list accepts any of the listed
    ' types.
    SpcTvs.Add(New BD.TypedValue(CInt(BD.DxfCode.Start), "ARC,LINE,MLINE,POLYLINE,LWPOLYLINE,SPLINE"))
    Dim FigSel As New BE.SelectionFilter(SpcTvs.ToArray)
    Dim FigPmt As BE.PromptSelectionResult = ActEdt.GetSelection(FigSel)
    ' Cancel, or any other status that is not OK, ends the command before any tag or xdata
    ' application is created.
    If FigPmt.Status <> BE.PromptStatus.OK Then Exit Sub

    ' This name marks tags in xdata: XdataGet, the Move and Rotate selection filters and the final
    ' RegAppDel all rely on it.
    Dim TagApp = "DSMW_TEMPTAG"
    Dim Tags As New List(Of BD.ObjectId)

    ' LUPREC sets the digit count for the "F" format, so Prec = 3 turns 12.5 into "12.500".
    Dim Prec As Integer = CInt(BA.Application.GetSystemVariable("LUPREC"))

    Using ACT As BD.Transaction = ActDbs.TransactionManager.StartTransaction

      Dim BTR As BD.BlockTableRecord = SupExtDatabase.ModelSpace(ActDbs, BD.OpenMode.ForWrite)
      ' The application must be registered before xdata that names it can be attached to the tags.
      Call SupExtDatabase.RegAppAdd(ActDbs, TagApp)

      For Each FigOid As BD.ObjectId In FigPmt.Value.GetObjectIds

        ' Index JJ is stored in the tag as its vertex index and later indexes
        ' Vertex3dList.Elevations of the same figure, so both lists must keep the same vertex
        ' order.
        Dim FigPnts As List(Of BG.Point3d) = Vertex3dList.Points(GenFigures.GetData(FigOid.GetObject(BD.OpenMode.ForRead)))

        For JJ As Integer = 0 To FigPnts.Count - 1

          Using Tag As New BD.MText

            Tag.SetDatabaseDefaults()
            Tag.Location = FigPnts(JJ)
            Tag.Contents = FigPnts(JJ).Z.ToString("F" & Prec.ToString)

            ' The tag is appended and added to the transaction before its xdata is set, so it has
            ' a valid ObjectId for the Tags list.
            BTR.AppendEntity(Tag)
            ACT.AddNewlyCreatedDBObject(Tag, True)

            ' There are three xdata items: the application name, the figure handle, and the vertex
            ' index as a 32-bit integer. Items 1 and 2 are read back during the tag edit.
            Dim XD_Type(2) As Short
            Dim XD_Data(2) As String

            XD_Type(0) = CInt(BD.DxfCode.ExtendedDataRegAppName)
            XD_Data(0) = TagApp
            XD_Type(1) = CInt(BD.DxfCode.ExtendedDataHandle)
            XD_Data(1) = SupExtObjectId.HandleString(FigOid)
            XD_Type(2) = CInt(BD.DxfCode.ExtendedDataInteger32)
            XD_Data(2) = CStr(JJ)

            XdataSet(Tag, XD_Type, XD_Data)
            Tags.Add(Tag.ObjectId)

          End Using

        Next

      Next

      ' The tags are committed before the prompt loop, so they are visible and can be picked.
      ACT.Commit()

    End Using

    ' The loop ends on eXit, or on any prompt status that is neither OK nor Keyword. Cleanup after
    ' the loop therefore always runs.
    Dim RetLop As Boolean = False
    While Not RetLop

      Dim TagPmo As New BE.PromptEntityOptions(vbLf & "DS> Select Tag or :")
      TagPmo.Keywords.Add("Decimals")
      TagPmo.Keywords.Add("Move")
      TagPmo.Keywords.Add("Rotate")
      TagPmo.Keywords.Add("eXit")

      TagPmo.SetRejectMessage("DS> Selected Object Was Not Mtext !!!")
      ' A True exactMatch accepts MText objects only, not derived classes.
      TagPmo.AddAllowedClass(GetType(BD.MText), True)

      Dim TagPmr As BE.PromptEntityResult = ActEdt.GetEntity(TagPmo)

      If TagPmr.Status = BE.PromptStatus.OK Then

        Using ACT As BD.Transaction = ActDbs.TransactionManager.StartTransaction

          Dim TagObj As BD.MText = TagPmr.ObjectId.GetObject(BD.OpenMode.ForWrite)

          Dim XD_Type() As Short = Nothing
          Dim XD_Data() As Object = Nothing
          ' Continue While leaves the Using block without committing, so the transaction is
          ' disposed and nothing changes for a non-tag MText.
          If Not XdataGet(TagObj, TagApp, XD_Type, XD_Data) Then ActEdt.WriteMessage(vbLf & "DS> Selected Object Was Not a Tag !!!") : Continue While

          ' The handle is stored as hexadecimal text, so "2A" parses to 42.
          Dim FigHnd As Long = Integer.Parse(CType(XD_Data(1), String), Globalization.NumberStyles.HexNumber)
          ' The False argument looks up the existing object and does not create one when the
          ' handle is missing.
          Dim FigOid As BD.ObjectId = ActDbs.GetObjectId(False, New BD.Handle(FigHnd), 0)
          Dim FigObj As BD.Entity = FigOid.GetObject(BD.OpenMode.ForRead)

          ' The whole elevation list is read, one element is replaced, and SetElevList writes the
          ' full list back to the figure.
          Dim Elevs As List(Of Double) = Vertex3dList.Elevations(GenFigures.GetData(FigObj))
          Dim Vtded As Integer = XD_Data(2)

          Dim TxtPmo As New BE.PromptDoubleOptions(vbCrLf & "DS> New Elevation:")
          TxtPmo.DefaultValue = Elevs(Vtded)

          Dim TxtPmr As BE.PromptDoubleResult = ActEdt.GetDouble(TxtPmo)

          If TxtPmr.Status = BE.PromptStatus.OK Then
            Elevs(Vtded) = TxtPmr.Value
            GenFigures.SetElevList(FigObj, Elevs)
            ' The tag text is reformatted with the current Prec, so it matches the Decimals
            ' setting.
            TagObj.Contents = TxtPmr.Value.ToString("F" & Prec.ToString)
            Call SupExtPoint3d.SetElevAbsolute(TagObj.Location, TxtPmr.Value)

          End If

          ' The commit also runs when the elevation prompt is cancelled, but in that case nothing
          ' was modified.
          ACT.Commit()

        End Using

      ElseIf TagPmr.Status = BE.PromptStatus.Keyword Then

        Select Case TagPmr.StringResult

          Case ("Decimals")

            Dim DecPmo As New BE.PromptIntegerOptions(vbCrLf & "DS> Decimal Places:")

            DecPmo.DefaultValue = Prec

            Dim DecPmr As BE.PromptIntegerResult = ActEdt.GetInteger(DecPmo)

            ' Tags are reformatted only when the precision actually changes.
            If DecPmr.Status = BE.PromptStatus.OK AndAlso DecPmr.Value <> Prec Then

              Prec = DecPmr.Value

              Using ACT As BD.Transaction = ActDbs.TransactionManager.StartTransaction

                For Each TagOid In Tags

                  Dim TagTxt As BD.MText = TagOid.GetObject(BD.OpenMode.ForWrite)
                  ' Each tag is reformatted from its own location Z, not from the figure, so this
                  ' step needs no figure lookup.
                  TagTxt.Contents = TagTxt.Location.Z.ToString("F" & Prec.ToString)

                Next

                ACT.Commit()

              End Using

            End If


          Case ("Move")

            Dim TagTvs As New List(Of BD.TypedValue)
            ' Filtering on MText plus this application's xdata lets only tags be selected in a
            ' window.
            TagTvs.Add(New BD.TypedValue(CInt(BD.DxfCode.Start), "MTEXT"))
            TagTvs.Add(New BD.TypedValue(CInt(BD.DxfCode.ExtendedDataRegAppName), TagApp))
            Dim TagSel As New BE.SelectionFilter(TagTvs.ToArray)
            Dim TagPmr01 As BE.PromptSelectionResult = ActEdt.GetSelection(TagSel)

            If TagPmr01.Status = BE.PromptStatus.OK Then

              Dim TagPmo02 As New BE.PromptPointOptions(vbCrLf & "DS> Starting Point:")
              Dim TagPmr02 As BE.PromptPointResult = ActEdt.GetPoint(TagPmo02)

              If TagPmr02.Status = BE.PromptStatus.OK Then

                Using ACT As BD.Transaction = ActDbs.TransactionManager.StartTransaction
                  ' The selection set and the picked base point go to DragMove, and the
                  ' transaction is committed when it returns.
                  Call SupExtEditor.DragMove(ActEdt, TagPmr01.Value, TagPmr02.Value)
                  ACT.Commit()
                End Using

              End If

            End If


          Case ("Rotate")

            Dim TagTvs As New List(Of BD.TypedValue)
            TagTvs.Add(New BD.TypedValue(CInt(BD.DxfCode.Start), "MTEXT"))
            TagTvs.Add(New BD.TypedValue(CInt(BD.DxfCode.ExtendedDataRegAppName), TagApp))
            Dim TagSel As New BE.SelectionFilter(TagTvs.ToArray)
            Dim TagPmr01 As BE.PromptSelectionResult = ActEdt.GetSelection(TagSel)

            If TagPmr01.Status = BE.PromptStatus.OK Then

              Dim DgrPmo02 As New BE.PromptDoubleOptions(vbCrLf & "DS> New Angle (Azimuth):")
              Dim DgrPmr02 As BE.PromptDoubleResult = ActEdt.GetDouble(DgrPmo02)

              If DgrPmr02.Status = BE.PromptStatus.OK Then

                ' Every selected tag gets this absolute rotation; it is not added to the tag's
                ' current rotation.
                Dim DgrRot As Double = Azimuth2Math(DgrPmr02.Value)

                Using ACT As BD.Transaction = ActDbs.TransactionManager.StartTransaction

                  For Each TagOid In TagPmr01.Value.GetObjectIds
                    CType(TagOid.GetObject(BD.OpenMode.ForWrite), BD.MText).Rotation = DgrRot
                  Next
                  ACT.Commit()
                End Using

              End If

            End If


          Case ("eXit")
            RetLop = True

        End Select


      Else
        ' Cancel and Enter end the loop in the same way as eXit.
        RetLop = True

      End If

    End While

    ' Tags are erased in their own committed transaction first, so no tag still carries the
    ' application's xdata when the application is deleted.
    Using ACT As BD.Transaction = ActDbs.TransactionManager.StartTransaction
      Call ObjectErase(ActDbs, Tags)
      ACT.Commit()
    End Using

    Using ACT As BD.Transaction = ActDbs.TransactionManager.StartTransaction
      Call SupExtDatabase.RegAppDel(ActDbs, TagApp)
      ACT.Commit()
    End Using

  End Sub

  Public Sub Weed()

    SetCommandHelp(ActEdt, "")
    ' Weeded figures are rebuilt from bare points with no bulge, so arc segments become straight.
    EchoString(ActEdt, "DS> Warning: Removes arc segments contained in polylines.", True)

    ActEdt.WriteMessage(vbLf & "DS> Select Figures ...")
    Dim SpcTvs As New List(Of BD.TypedValue)
    SpcTvs.Add(New BD.TypedValue(CInt(BD.DxfCode.Start), "ARC,LINE,MLINE,POLYLINE,LWPOLYLINE,SPLINE"))
    Dim FigSel As New BE.SelectionFilter(SpcTvs.ToArray)
    Dim FigPmt As BE.PromptSelectionResult = ActEdt.GetSelection(FigSel)

    If FigPmt.Status = BE.PromptStatus.OK Then

      Dim TagPmo01 As New BE.PromptDoubleOptions(vbCrLf & "DS> Deflection Angle:")
      TagPmo01.AllowNone = True
      ' The registry values, or 2.0, 5.0 and 10.0 when none are stored, become the prompt
      ' defaults.
      TagPmo01.DefaultValue = CDbl(RegGetValue("ZalvaVio", "FigVtxWed", "DefAng", 2.0))

      Dim TagPmr01 As BE.PromptDoubleResult = ActEdt.GetDouble(TagPmo01)

      If TagPmr01.Status = BE.PromptStatus.OK Then

        Dim TagPmo02 As New BE.PromptDoubleOptions(vbCrLf & "DS> Minimum Distance:")
        TagPmo02.AllowNone = True
        TagPmo02.DefaultValue = CDbl(RegGetValue("ZalvaVio", "FigVtxWed", "MinDis", 5.0))

        Dim TagPmr02 As BE.PromptDoubleResult = ActEdt.GetDouble(TagPmo02)

        If TagPmr02.Status = BE.PromptStatus.OK Then

          Dim TagPmo03 As New BE.PromptDoubleOptions(vbCrLf & "DS> Maximum Distance:")
          TagPmo03.AllowNone = True
          TagPmo03.DefaultValue = CDbl(RegGetValue("ZalvaVio", "FigVtxWed", "MaxDis", 10.0))

          Dim TagPmr03 As BE.PromptDoubleResult = ActEdt.GetDouble(TagPmo03)

          If TagPmr03.Status = BE.PromptStatus.OK Then

            ' The settings are saved only after all three prompts return OK, and they become the
            ' next defaults.
            RegPutValue("ZalvaVio", "FigVtxWed", "DefAng", TagPmr01.Value)
            RegPutValue("ZalvaVio", "FigVtxWed", "MinDis", TagPmr02.Value)
            RegPutValue("ZalvaVio", "FigVtxWed", "MaxDis", TagPmr03.Value)

            ' OldLen counts the vertices of every selected figure, while NewLen adds counts only
            ' for figures that pass MultiPoint.
            Dim NewLen As UInteger
            Dim OldLen As UInteger

            Using ACT As BD.Transaction = ActDbs.TransactionManager.StartTransaction

              Dim BTR As BD.BlockTableRecord = SupExtDatabase.ModelSpace(ActDbs, BD.OpenMode.ForWrite)

              For Each FigOid As BD.ObjectId In FigPmt.Value.GetObjectIds

                Dim FigObj As BD.Entity = ACT.GetObject(FigOid, BD.OpenMode.ForWrite)
                Dim FigPnts As List(Of BG.Point3d) = Vertex3dList.Points(GenFigures.GetData(FigObj))

                OldLen += FigPnts.Count

                If SupExtEntity.MultiPoint(FigObj) Then

                  Dim XYZs As New List(Of Vertex3d)

                  ' The weeded points are read back from FigPnts afterwards, so Weed must change
                  ' the list it is given.
                  Call SupExtPoint3d.Weed(FigPnts, TagPmr01.Value, TagPmr02.Value, TagPmr03.Value)

                  For Each Pnt In FigPnts
                    XYZs.Add(New Vertex3d(Pnt))
                  Next

                  GenFigures.SetData(FigObj, XYZs)

                  NewLen += FigPnts.Count

                End If

              Next

              ACT.Commit()

            End Using

            ' For example, 200 vertices weeded to 150 gives (1 - 150/200) * 100 = 25.0%.
            Dim Perc As Single = (1 - NewLen / OldLen) * 100

            EchoString(ActEdt, "DS> Weeded " & OldLen.ToString & " vertices to " & NewLen.ToString & " vertices ... " & Format(Perc, "0.0") & "% Reduction", True)

          End If

        End If

      End If

    End If

  End Sub


  Private Sub FigClose(FigOid As BD.ObjectId, Optional BldCls As Boolean = False)

    ' A transaction must already be open, because the figure is opened through the top
    ' transaction.
    Dim ACT As BD.Transaction = ActDbs.TransactionManager.TopTransaction
    Dim FigObj As BD.Entity = ACT.GetObject(FigOid, BD.OpenMode.ForWrite)
    ' Figures that are already closed are left unchanged.
    If SupExtEntity.IsClosed(FigObj) Then Exit Sub

    If BldCls Then

      Dim Pnts As List(Of BG.Point3d) = Vertex3dList.Points(GenFigures.GetData(FigObj))
      ' A closing point is appended only when PolyBldgClose returns a valid point; otherwise the
      ' figure stays open.
      Dim ClsPnt As BG.Point3d = SupExtPolyline.PolyBldgClose(Pnts)

      If SupExtPoint3d.IsValid(ClsPnt) Then

        ' The runtime class name selects the branch, and types not listed here are left as they
        ' are.
        Select Case FigObj.GetType.Name

          Case ("Mline")
            Dim Fig As BD.Mline = FigObj
            Fig.AppendSegment(ClsPnt)
            Fig.IsClosed = True

          Case ("Polyline")
            Dim Fig As BD.Polyline = FigObj
            ' The vertex is appended at the end, projected to 2D, with zero bulge and zero widths.
            Fig.AddVertexAt(Fig.NumberOfVertices, SupExtPoint3d.To2D(ClsPnt), 0.0, 0.0, 0.0)
            Fig.Closed = True

          Case ("Polyline2d")
            Dim Fig As BD.Polyline2d = FigObj

            Using Vtx As New BD.Vertex2d

              ' The new vertex copies the polyline's entity properties, and it is registered with
              ' the transaction after it is appended.
              Vtx.SetPropertiesFrom(Fig)
              Vtx.Position = ClsPnt

              Fig.AppendVertex(Vtx)

              ACT.AddNewlyCreatedDBObject(Vtx, True)


            End Using

            Fig.Closed = True

          Case ("Polyline3d")
            Dim Fig As BD.Polyline3d = FigObj

            Using Vtx As New BD.PolylineVertex3d


              Vtx.SetPropertiesFrom(Fig)
              Vtx.Position = ClsPnt

              Fig.AppendVertex(Vtx)

              ACT.AddNewlyCreatedDBObject(Vtx, True)

            End Using

            Fig.Closed = True

        End Select

      End If

    Else

      ' Without BldCls, only the closed flag is set, which joins the last vertex to the first.
      Select Case FigObj.GetType.Name

        Case ("Mline")
          CType(FigObj, BD.Mline).IsClosed = True

        Case ("Polyline")
          CType(FigObj, BD.Polyline).Closed = True

        Case ("Polyline2d")
          CType(FigObj, BD.Polyline2d).Closed = True

        Case ("Polyline3d")
          CType(FigObj, BD.Polyline3d).Closed = True

        Case ("Spline")

          ' The spline is dropped to read so the SPLINEDIT command can open it itself. The empty
          ' string ends the command.
          FigObj.DowngradeOpen()

          Using ARB As New BD.ResultBuffer

            ARB.Add(New BD.TypedValue(LispDataType.Text, "_SPLINEDIT"))
            ARB.Add(New BD.TypedValue(LispDataType.ObjectId, FigOid))
            ARB.Add(New BD.TypedValue(LispDataType.Text, "_C"))
            ARB.Add(New BD.TypedValue(LispDataType.Text, ""))

            Call RunCommand(ARB)

          End Using

      End Select

    End If


  End Sub

  Private Sub FigOrigin(FigOid As BD.ObjectId, NewOrg As BG.Point3d)

    Dim FigObj As BD.Entity = FigOid.GetObject(BD.OpenMode.ForWrite)
    Dim Figpts As List(Of Vertex3d) = GenFigures.GetData(FigObj)
    Dim Pnts As List(Of BG.Point3d) = Vertex3dList.Points(Figpts)

    ' Matching uses exact Point3d equality, and a point that is missing or already first leaves
    ' the figure unchanged.
    If Pnts.Contains(NewOrg) = False Then Exit Sub
    If Pnts(0).Equals(NewOrg) Then Exit Sub

    ' The list is rotated so NewOrg comes first: A,B,C,D with NewOrg = C becomes C,D,A,B.
    Dim NewPnts As Integer = Pnts.IndexOf(NewOrg)
    Dim EndPnts As List(Of Vertex3d) = New List(Of Vertex3d)

    For JJ As Integer = NewPnts To Figpts.Count - 1
      EndPnts.Add(Figpts(JJ))
    Next

    For JJ As Integer = 0 To NewPnts - 1
      EndPnts.Add(Figpts(JJ))
    Next

    If Pnts.Count = 2 Then
      ' With two vertices the rotation swaps the endpoints, so the arc's bulge is negated. This
      ' line reads Figpts(0).Bulge before the next line clears the new last vertex.
      EndPnts(0).Bulge = Figpts(0).Bulge.Inverted
      EndPnts(1).Bulge = 0.0
    End If

    GenFigures.SetData(FigObj, EndPnts)

  End Sub

  Private Sub FigReverse(FigOid As BD.ObjectId)

    Dim FigObj As BD.Entity = FigOid.GetObject(BD.OpenMode.ForWrite)
    Dim Figpts As List(Of Vertex3d) = GenFigures.GetData(FigObj)
    Dim NewPts As List(Of Vertex3d) = GenFigures.GetData(FigObj)

    ' Reading from Figpts while writing to NewPts requires the two GetData lists not to share
    ' vertex objects.
    For JJ As Integer = 0 To Figpts.Count - 1
      NewPts(JJ).Point = Figpts(Figpts.Count - JJ - 1).Point
      If JJ < Figpts.Count - 1 Then
        ' Bulges b0..b3 on A..D become D(-b2), C(-b1), B(-b0), A(-b3); the last vertex takes the
        ' negated closing bulge.
        NewPts(JJ).Bulge = Figpts(Figpts.Count - JJ - 2).Bulge.Inverted
      Else
        NewPts(JJ).Bulge = Figpts(Figpts.Count - 1).Bulge.Inverted
      End If
    Next

    GenFigures.SetData(FigObj, NewPts)
    ' Re-starting at the old first point turns D,C,B,A into A,D,C,B, with A carrying the closing
    ' bulge -b3.
    FigOrigin(FigOid, Figpts(0).Point)

  End Sub

  Private Sub FigStraighten(FigOid As BD.ObjectId, BegPnt As BG.Point3d, EndPnt As BG.Point3d)

    Dim FigObj As BD.Entity = FigOid.GetObject(BD.OpenMode.ForWrite)
    Dim Figpts As List(Of Vertex3d) = GenFigures.GetData(FigObj)

    Dim FstOff As Integer = Vertex3dList.IndexOf(Figpts, BegPnt)
    Dim EndOff As Integer = Vertex3dList.IndexOf(Figpts, EndPnt)

    ' After the swap, FstOff is the lower index, so the removal loop runs forward in the vertex
    ' list.
    If FstOff > EndOff Then
      SwapWith(BegPnt, EndPnt)
      SwapWith(FstOff, EndOff)
    End If

    ' Vertices are removed from the highest index down, so the lower indices stay valid. With
    ' FstOff = 1 and EndOff = 4, indices 3 then 2 are removed.
    For JJ As Integer = EndOff - 1 To FstOff + 1 Step -1
      Figpts.RemoveAt(JJ)
    Next
    ' A zero bulge makes the segment that now joins the two vertices straight.
    Figpts(FstOff).Bulge = 0

    GenFigures.SetData(FigObj, Figpts)

  End Sub

End Module

''' <summary>
''' Drags a line from the closest point on PrjCrvObj to where a sloped ray from it meets surface
''' PrjSurNam. The status bar shows horizontal, vertical and slope distances while the line is
''' dragged.
''' </summary>
Public Class ProjectJig

  Inherits BE.EntityJig

  Public PrjCrvObj As BD.Curve
  Public PrjLstPnt As BG.Point3d
  Public PrjRefPnt As BG.Point3d
  Public PrjUsePnt As BG.Point3d
  ''' <summary>
  ''' The slope is in percent: RefLen 20 with PrjUseSlp 5 raises the trial point by 20 * 5 / 100 =
  ''' 1.0.
  ''' </summary>
  Public PrjUseSlp As Double = 0.0
  Public PrjSurNam As String

  Public PrjCurPnt As BG.Point3d
  Public PrjCurPos As BG.Point3d = Nothing

  Public Sub New(LinObj As BD.Line)
    MyBase.New(LinObj)
  End Sub

  ''' <summary>
  ''' The line runs from the reference point on the curve to the last good surface point.
  ''' </summary>
  Protected Overrides Function Update() As Boolean
    CType(MyBase.Entity, BD.Line).StartPoint = PrjRefPnt
    CType(MyBase.Entity, BD.Line).EndPoint = PrjUsePnt
    Return True
  End Function

  Protected Overrides Function Sampler(ByVal JigPmt As BE.JigPrompts) As BE.SamplerStatus

    Dim JigOpt As BE.JigPromptPointOptions = New BE.JigPromptPointOptions(vbLf & "DS> Direction (Pick to Add)")

    ' The rubber band starts at the line's start point, which Update keeps at PrjRefPnt.
    JigOpt.BasePoint = TryCast(MyBase.Entity, BD.Line).StartPoint
    JigOpt.UseBasePoint = True

    JigOpt.UserInputControls = _
    BE.UserInputControls.AnyBlankTerminatesInput Or _
    BE.UserInputControls.GovernedByOrthoMode Or _
    BE.UserInputControls.GovernedByUCSDetect Or _
    BE.UserInputControls.NoNegativeResponseAccepted

    Dim JigPmr As BE.PromptPointResult = JigPmt.AcquirePoint(JigOpt)

    ' Nothing is recomputed while the cursor stays at the last processed point.
    If JigPmr.Value.Equals(PrjLstPnt) = False Then

      ' The False argument finds the closest point on the curve without extending it.
      PrjRefPnt = PrjCrvObj.GetClosestPointTo(JigPmr.Value, False)
      Dim RefLen As Double = SupExtPoint3d.DistanceTo(PrjRefPnt, JigPmr.Value, False)
      Dim NewPnt As New BG.Point3d(JigPmr.Value.X, JigPmr.Value.Y, PrjRefPnt.Z + RefLen * (PrjUseSlp / 100))
      Dim SurPnt As BG.Point3d = Surfaces.Intersection(PrjSurNam, PrjRefPnt, NewPnt)

      If SupExtPoint3d.IsValid(SurPnt) = False Then
        ' When the first slope finds no surface hit, the ray is retried with the inverted slope.
        NewPnt = New BG.Point3d(JigPmr.Value.X, JigPmr.Value.Y, PrjRefPnt.Z + RefLen * (PrjUseSlp.Inverted / 100))
        SurPnt = Surfaces.Intersection(PrjSurNam, PrjRefPnt, NewPnt)
      End If

      ' Without a valid hit, PrjUsePnt keeps its previous value, so the line stays at the last
      ' good point.
      If SupExtPoint3d.IsValid(SurPnt) Then
        PrjUsePnt = SurPnt
      End If

      PrjLstPnt = JigPmr.Value

      Dim MacStr As String = ""

      MacStr = MacStr & "H: " & SupExtPoint3d.DistanceTo(PrjRefPnt, SurPnt, False).ToString("0.0000") & "   "
      MacStr = MacStr & "V: " & GenDouble.Subtract(SurPnt.Z, PrjRefPnt.Z).ToString("0.0000") & "   "
      MacStr = MacStr & "S: " & SupExtPoint3d.DistanceTo(PrjRefPnt, SurPnt, True).ToString("0.0000")

      ' MODEMACRO shows the H, V and S distances in the status bar; Run clears it after dragging.
      BA.Application.SetSystemVariable("MODEMACRO", MacStr)

    End If

    If JigPmr.Status = BE.PromptStatus.Cancel Then
      Return BE.SamplerStatus.Cancel
    ElseIf JigPmr.Value.Equals(PrjCurPos) Then
      Return BE.SamplerStatus.NoChange
    Else
      PrjCurPos = JigPmr.Value
      Return BE.SamplerStatus.OK
    End If

  End Function

  Public Function Run() As BE.PromptStatus

    ' The drag status is returned after MODEMACRO is reset, whatever that status is.
    Dim JigRes As BE.PromptResult = ActEdt.Drag(Me)

    BA.Application.SetSystemVariable("MODEMACRO", "")

    Return JigRes.Status


  End Function

End Class
