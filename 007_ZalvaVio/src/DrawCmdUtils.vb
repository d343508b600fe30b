' Interactive drawing commands, each run as one Sub. A typical command prompts through the active
' editor, stops when a prompt returns anything but OK, and then adds entities inside a
' transaction. Nothing is kept unless Commit runs, so a transaction left by an exception adds
' nothing. Several commands remember their last options in the registry under "ZalvaVio" and a
' per-command key. They read the saved value as the prompt default and write the answer back
' afterward. The commands work out positions, label text and which entities to build, and the
' SupExt and Gen helpers do the low-level creation and conversion.
Imports Teigha.Geometry
Imports Teigha.DatabaseServices
Imports Bricscad.EditorInput
Imports Bricscad.ApplicationServices
Imports DotNetSupp
Imports AcadApp = Bricscad.ApplicationServices.Application

Public Module DrawCmdUtils

  ''' <summary>
  ''' Command: DrwBnzSpn
  ''' </summary>
  Public Sub BezierSpline()
    SetCommandHelp(ActEdt, "")
    Dim ptDSBas As GenTypeDef.PointXYZ
    Dim ptDSNxt As GenTypeDef.PointXYZ
    Dim ptDERef As GenTypeDef.PointXYZ
    Dim ptDSRef As GenTypeDef.PointXYZ
    ' The four picks become the control points of a single cubic Bézier curve. Each reference pick
    ' uses its own end point as the base point, so the two references act as tangent handles at
    ' the start and at the end.
    If Not AcdApp.PmtGetPoint("DS> Beginning Point: ", New GenTypeDef.PointXYZ, ptDSBas, False, False) Then Exit Sub
    If Not AcdApp.PmtGetPoint("DS> Beginning Reference: ", ptDSBas, ptDERef, True, False) Then Exit Sub
    If Not AcdApp.PmtGetPoint("DS> Ending Point: ", New GenTypeDef.PointXYZ, ptDSNxt, False, False) Then Exit Sub
    If Not AcdApp.PmtGetPoint("DS> Ending Reference: ", ptDSNxt, ptDSRef, True, False) Then Exit Sub
    Dim db As Database = Application.DocumentManager.MdiActiveDocument.Database
    Using tr As Transaction = db.TransactionManager.StartTransaction()
      Dim bt As BlockTable = CType(db.BlockTableId.GetObject(OpenMode.ForWrite), BlockTable)

      ' Control point order matters: start, start handle, end handle, end. The curve leaves the
      ' start heading toward the first handle and reaches the end from the direction of the second
      ' handle. Swapping the middle two changes both end tangents.
      Dim pts As New Point3dCollection
      pts.Add(GenTypeDef.XYZ2P3D(ptDSBas))
      pts.Add(GenTypeDef.XYZ2P3D(ptDERef))
      pts.Add(GenTypeDef.XYZ2P3D(ptDSRef))
      pts.Add(GenTypeDef.XYZ2P3D(ptDSNxt))

      Dim kts As DoubleCollection
      ' Degree 3 with four control points needs 4 + 3 + 1 = 8 knots. Four zeros followed by four
      ' ones is a clamped vector, so the spline is one Bézier segment that passes through the
      ' first and last control points.
      kts = New DoubleCollection(New Double() {0, 0, 0, 0, 1, 1, 1, 1})

      ' The arguments are degree 3, not rational, not closed and not periodic. The empty weight
      ' collection matches the non-rational flag, and both tolerances are 0.
      Dim spl As Spline = New Spline(3, False, False, False, pts, kts, New DoubleCollection, 0, 0)
      spl.SetDatabaseDefaults(db)
      ' The spline goes into the space held by ActSpc. Registering it with the transaction means
      ' it is kept only if Commit runs.
      ActSpc.AppendEntity(spl)
      tr.AddNewlyCreatedDBObject(spl, True)
      tr.Commit()
    End Using
  End Sub

  ''' <summary>
  ''' Command: DrwBndBox Creates bounding box around selected objects.
  ''' </summary>
  Public Sub BoundBox()
    SetCommandHelp(ActEdt, "")
    Dim sKeyNam As String = "DrwBndBox"
    '
    Dim typs As New List(Of TypedValue)
    ' A start filter of "*" matches every entity type, so any selection passes.
    typs.Add(New TypedValue(DxfCode.Start, "*"))
    Dim filter As New SelectionFilter(typs.ToArray())
    Dim selRes As PromptSelectionResult = ActEdt.GetSelection(filter)
    If selRes.Status <> PromptStatus.OK Then Exit Sub
    '
    Dim optKeys As New PromptKeywordOptions(vbCrLf & "DS> Bounding:")
    optKeys.Keywords.Add("Box")
    optKeys.Keywords.Add("Cube")
    ' The default is the last saved choice, or Box on first use.
    optKeys.Keywords.Default = GenRegistry.RegGetValue("ZalvaVio", sKeyNam, "PriOpt", "Box")
    Dim resKeys As PromptResult = ActEdt.GetKeywords(optKeys)
    If resKeys.Status <> PromptStatus.OK Then Exit Sub
    ' The choice is saved as soon as the prompt succeeds, before any box is built.
    GenRegistry.RegPutValue("ZalvaVio", sKeyNam, "PriOpt", resKeys.StringResult)
    '
    Dim ids As New List(Of ObjectId)(selRes.Value.GetObjectIds)
    Using tr As Transaction = ActDbs.TransactionManager.StartTransaction
      For Each id As ObjectId In ids
        Dim ent As Entity = CType(id.GetObject(OpenMode.ForRead), Entity)
        ' GeometricExtents is the world-axis box around the entity. Its XY corners give the
        ' rectangle, and its Z range gives the solid's height for Cube.
        Dim ext As Extents3d = ent.GeometricExtents
        ' New geometry goes into the block record that owns the source entity, which may be model
        ' space, a layout or a block definition, not necessarily the current space.
        Dim btr As BlockTableRecord = CType(ent.BlockId.GetObject(OpenMode.ForWrite), BlockTableRecord)
        Dim ply As Polyline = CType(SupExtPoint3d.ToPolyline(SupExtExtents3d.Points2D(ext)), Polyline)
        ' SetPropertiesFrom copies the source's layer, color, linetype and similar properties, so
        ' each box matches its object.
        ply.SetPropertiesFrom(ent)
        ' The flat rectangle sits at the bottom of the extents, so a Cube extrusion starts at
        ' MinPoint.Z.
        ply.Elevation = ext.MinPoint.Z
        ply.Closed = True
        btr.AppendEntity(ply)
        tr.AddNewlyCreatedDBObject(ply, True)
        If resKeys.StringResult = "Cube" Then
          ' For Cube, the closed rectangle becomes a region, which is extruded by the extents'
          ' thickness with taper 0. The region and the rectangle are then erased, leaving only the
          ' solid.
          Dim reg As Region = SupExtBlockRec.AddRegion(btr, SupExtObjectId.ToList(ply.ObjectId))
          Dim sos As New Solid3d
          sos.Extrude(reg, SupExtExtents3d.Thickness(ext), 0D)
          btr.AppendEntity(sos)
          tr.AddNewlyCreatedDBObject(sos, True)
          reg.Erase() ' region is a throw away - not needed
          ply.Erase()
        End If
      Next
      ' One commit covers all selected entities. An exception on any entity leaves the Using block
      ' before this line, and disposing the uncommitted transaction discards every box added so
      ' far.
      tr.Commit()
    End Using
  End Sub

  ''' <summary>
  ''' Command: DrwBndCen Creates center points of bounding boxes.
  ''' </summary>
  Public Sub BoundCenter()
    SetCommandHelp(ActEdt, "")
    Dim typs As New List(Of TypedValue)
    typs.Add(New TypedValue(DxfCode.Start, "*"))
    Dim filter As New SelectionFilter(typs.ToArray())
    Dim selRes As PromptSelectionResult = ActEdt.GetSelection(filter)
    If selRes.Status <> PromptStatus.OK Then Exit Sub
    '
    Dim ids As New List(Of ObjectId)(selRes.Value.GetObjectIds)
    Using tr As Transaction = ActDbs.TransactionManager.StartTransaction
      For Each id As ObjectId In ids
        Dim ent As Entity = CType(id.GetObject(OpenMode.ForRead), Entity)
        ' The point goes at the center of the world-axis bounding box, not a centroid. For an
        ' L-shaped outline this center can lie outside the shape.
        Dim ext As Extents3d = ent.GeometricExtents
        ' AddPoint returns an ObjectId, which is reopened for write so the point can take the
        ' source entity's properties.
        Dim pnt As DBPoint = CType(SupExtBlockRec.AddPoint(ActSpc, SupExtExtents3d.Center(ext)).GetObject(OpenMode.ForWrite), DBPoint)
        pnt.SetPropertiesFrom(ent)
      Next
      tr.Commit()
    End Using
  End Sub

  ''' <summary>
  ''' Command: DrwBuffer (formerly called DrwOutBuf)
  ''' </summary>
  Public Sub Buffer()
    SetCommandHelp(ActEdt, "")
    EchoString(ActEdt, "DS> Select Objects ...", True)
    Dim typs As New List(Of TypedValue)
    typs.Add(New TypedValue(DxfCode.Start, "*"))
    Dim filter As New SelectionFilter(typs.ToArray())
    Dim selRes As PromptSelectionResult = ActEdt.GetSelection(filter)
    If selRes.Status <> PromptStatus.OK Then Exit Sub
    '
    Dim optDst As New PromptDistanceOptions(vbCrLf & "DS> Offset Distance:")
    ' TEXTSIZE only supplies the default offset, which Enter accepts.
    optDst.DefaultValue = CDbl(AcadApp.GetSystemVariable("TEXTSIZE"))
    Dim resDst As PromptDoubleResult = ActEdt.GetDistance(optDst)
    If resDst.Status <> PromptStatus.OK Then Exit Sub
    '
    Dim ids As New List(Of ObjectId)
    Dim dbs As Database = Application.DocumentManager.MdiActiveDocument.Database
    Using tr As Transaction = dbs.TransactionManager.StartTransaction
      ' All temporary and final geometry goes to model space, wherever the selected objects live.
      Dim bTbRec As BlockTableRecord = CType(tr.GetObject(SymbolUtilityServices.GetBlockModelSpaceId(dbs), OpenMode.ForWrite), BlockTableRecord)
      ' Create pointing lines
      For Each objID As ObjectId In selRes.Value.GetObjectIds
        '
        Dim pts As Point3dCollection = GenOther.ObjPointsGetX(CType(tr.GetObject(objID, OpenMode.ForRead), Entity).Database, tr, objID, -1)
        ' Reset for each object so that rectangles never join the last vertex of one object to the
        ' first of the next. A flag marks whether a previous vertex exists.
        Dim lastPoint As Point3d = Point3d.Origin
        Dim hasLast As Boolean = False
        ' Each object's vertices are walked in order, and each pair of consecutive vertices is
        ' treated as a segment to buffer.
        For Each Item As Point3d In pts
          '
          Dim juncPt As Point3d = Item
          '
          Dim ptlA As Polyline = New Polyline(2)
          ' A closed polyline with two vertices, each with bulge 1, is two half circles, i.e. a
          ' full circle with the offset as radius, centered on the vertex. Example: vertex (10,5)
          ' with offset 2 gives a circle through (8,5) and (12,5).
          ptlA.SetDatabaseDefaults()
          ptlA.AddVertexAt(0, New Point2d(juncPt.X - resDst.Value, juncPt.Y), 1, 0, 0)
          ptlA.AddVertexAt(1, New Point2d(juncPt.X + resDst.Value, juncPt.Y), 1, 0, 0)
          ptlA.Closed = True
          '
          bTbRec.AppendEntity(ptlA)
          tr.AddNewlyCreatedDBObject(ptlA, True)
          ' ids collects every temporary circle and band, so they can feed the region step and
          ' then be erased.
          ids.Add(ptlA.ObjectId)
          '
          If hasLast Then
            ' The band covers the segment from the previous vertex to this one, widened by the
            ' offset on each side. Azimuth + 270 and + 90 are the two perpendicular directions.
            ' Example: segment (0,0)-(10,0) with offset 2 gives corners at y = -2 and y = 2 at
            ' both ends.
            Dim ptlB As Polyline = New Polyline(4)
            ptlB.SetDatabaseDefaults()
            Dim razx As Double = GenMath.AzimuthX(GenTypeDef.P3D2XYZ(lastPoint), GenTypeDef.P3D2XYZ(juncPt))
            '
            ptlB.AddVertexAt(0, GenTypeDef.XYZ2P2D(GenMath.PntPolarX(GenTypeDef.P3D2XYZ(lastPoint), razx + 270, resDst.Value)), 0, 0, 0)
            ptlB.AddVertexAt(1, GenTypeDef.XYZ2P2D(GenMath.PntPolarX(GenTypeDef.P3D2XYZ(juncPt), razx + 270, resDst.Value)), 0, 0, 0)
            ptlB.AddVertexAt(2, GenTypeDef.XYZ2P2D(GenMath.PntPolarX(GenTypeDef.P3D2XYZ(juncPt), razx + 90, resDst.Value)), 0, 0, 0)
            ptlB.AddVertexAt(3, GenTypeDef.XYZ2P2D(GenMath.PntPolarX(GenTypeDef.P3D2XYZ(lastPoint), razx + 90, resDst.Value)), 0, 0, 0)
            ptlB.Closed = True
            '
            bTbRec.AppendEntity(ptlB)
            tr.AddNewlyCreatedDBObject(ptlB, True)
            ids.Add(ptlB.ObjectId)
          End If
          ' The current vertex becomes the start of the next segment, within this object only.
          lastPoint = juncPt
          hasLast = True
        Next
      Next
      ' Create Region
      Dim objCol As New DBObjectCollection
      For Each objId As ObjectId In ids
        Dim ent As Entity = CType(tr.GetObject(objId, OpenMode.ForRead), Entity)
        objCol.Add(ent)
      Next
      ' CreateFromCurves makes one region per closed polyline. The loop below unites every other
      ' region into the first, giving one region that covers all circles and bands.
      Dim regCol As DBObjectCollection = Region.CreateFromCurves(objCol)
      Dim reg As Region = CType(regCol(0), Region)
      reg.SetDatabaseDefaults()
      For indice As Integer = 1 To (regCol.Count - 1)
        reg.BooleanOperation(BooleanOperationType.BoolUnite, CType(regCol.Item(indice), Region))
        ' The merged regions were never added to the database, so they are disposed rather than
        ' erased.
        regCol.Item(indice).Dispose()
      Next
      bTbRec.AppendEntity(reg)
      tr.AddNewlyCreatedDBObject(reg, True)
      ' Erase the pointer objects
      For Each Id As ObjectId In ids
        Dim ent As Entity = CType(Id.GetObject(OpenMode.ForWrite), Entity)
        ent.Erase()
      Next
      ' Create the buffer polylines
      Dim polCol As DBObjectCollection = SupExtRegion.ToPolylines(reg)
      ' ToPolylines turns the united region's loops into polylines, which form the visible buffer.
      ' The region itself is erased afterward, so only these polylines remain.
      For Each ent As Entity In polCol
        bTbRec.AppendEntity(ent)
        tr.AddNewlyCreatedDBObject(ent, True)
      Next
      reg.Erase()
      tr.Commit()
    End Using
  End Sub

  ''' <summary>
  ''' Command: DrwCmp (formerly called DrwComplnt)  Creates complimentary arc.
  ''' </summary>
  Public Sub Complement()
    SetCommandHelp(ActEdt, "")
    Dim optEnt As New PromptEntityOptions(vbLf & "DS> Select Existing Arc:")
    optEnt.SetRejectMessage(vbLf & "DS> Selection Error !")
    ' With exact match set to True, only Arc entities can be picked, and anything else shows the
    ' reject message.
    optEnt.AddAllowedClass(GetType(Arc), True)
    Dim resEnt As PromptEntityResult = ActEdt.GetEntity(optEnt)
    If resEnt.Status <> PromptStatus.OK Then Exit Sub

    Using tr As Transaction = ActDbs.TransactionManager.StartTransaction
      ' The new arc always goes into model space, wherever the source arc sits.
      Dim mSpc As BlockTableRecord = SupExtDatabase.ModelSpace(ActDbs, OpenMode.ForWrite)
      ' The source arc is only read and cloned. Only the clone is changed and added, so the picked
      ' arc stays as it was.
      Dim aEnt As Arc = CType(CType(resEnt.ObjectId.GetObject(OpenMode.ForRead), Arc).Clone, Arc)
      With aEnt
        ' Arcs run counterclockwise from StartAngle to EndAngle, so swapping the two angles gives
        ' the rest of the circle. Example: an arc from 0° to 90° becomes one from 90° to 0°,
        ' covering the remaining 270°.
        GenSystem.SwapWith(.StartAngle, .EndAngle)
      End With
      mSpc.AppendEntity(aEnt)
      tr.AddNewlyCreatedDBObject(aEnt, True)
      tr.Commit()
    End Using
  End Sub

  ''' <summary>
  ''' Command: DrwCon (formerly DrwConcentric)  Draws multiple concentric circles.
  ''' </summary>
  Public Sub Concentric()
    SetCommandHelp(ActEdt, "")
    Dim optPnt As New PromptPointOptions(vbCrLf & "DS> Center Point:")
    Dim resPnt As PromptPointResult = ActEdt.GetPoint(optPnt)
    If resPnt.Status <> PromptStatus.OK Then
      Exit Sub
    End If
    Dim optDst As New PromptDistanceOptions(vbCrLf & "DS> Radius of First:")
    ' The base point lets the first radius be dragged out from the center.
    optDst.BasePoint = resPnt.Value
    optDst.UseBasePoint = True
    Dim resDst As PromptDoubleResult = ActEdt.GetDistance(optDst)
    If resDst.Status <> PromptStatus.OK Then
      Exit Sub
    End If
    Dim optInt As New PromptIntegerOptions(vbCrLf & "DS> Number of Circles:")
    Dim resInt As PromptIntegerResult = ActEdt.GetInteger(optInt)
    If resInt.Status <> PromptStatus.OK Then
      Exit Sub
    End If
    Dim optSpc As New PromptDistanceOptions(vbCrLf & "DS> Distance Between:")
    Dim resSpc As PromptDoubleResult = ActEdt.GetDistance(optSpc)
    If resSpc.Status <> PromptStatus.OK Then
      Exit Sub
    End If
    ' Radii grow by a fixed step from the first radius. Example: radius 5, 3 circles and spacing 2
    ' give radii 5, 7 and 9. A count of 0 or less draws nothing, because the For loop never runs.
    Dim crcRad As Double = resDst.Value
    Using tr As Transaction = ActDbs.TransactionManager.StartTransaction()
      For Item As Integer = 1 To resInt.Value
        Call SupExtBlockRec.AddCircle(ActSpc, resPnt.Value, crcRad)
        crcRad += resSpc.Value
      Next
      tr.Commit()
    End Using
  End Sub

  ''' <summary>
  '''  Command: DrwLabXyz (formerly called DrwLabelCoord)  Labels point coordinate at user picked point.
  ''' </summary>
  Public Sub CoordLabel()
    SetCommandHelp(ActEdt, "")
    Dim sKeyNam As String = "DrwLabXyz"
    '
    Dim optKeys As New PromptKeywordOptions(vbCrLf & "DS> Label Option:")
    optKeys.Keywords.Add("2dimensions")
    optKeys.Keywords.Add("3dimensions")
    optKeys.Keywords.Add("Elevation")
    ' The default is the last saved option, or Elevation on first use.
    optKeys.Keywords.Default = GenRegistry.RegGetValue("ZalvaVio", sKeyNam, "PriOpt", "Elevation")
    Dim resKeys As PromptResult = ActEdt.GetKeywords(optKeys)
    If resKeys.Status <> PromptStatus.OK Then Exit Sub
    GenRegistry.RegPutValue("ZalvaVio", sKeyNam, "PriOpt", resKeys.StringResult)
    '
    Dim optPkx As New PromptPointOptions(vbCrLf & "DS> Coordinate Point:")
    Dim resPkx As PromptPointResult = ActEdt.GetPoint(optPkx)
    If resPkx.Status <> PromptStatus.OK Then Exit Sub
    '
    Dim optPtx As New PromptPointOptions(vbCrLf & "DS> Label Point:")
    optPtx.UseBasePoint = True
    optPtx.BasePoint = resPkx.Value
    Dim resPtx As PromptPointResult = ActEdt.GetPoint(optPtx)
    If resPtx.Status <> PromptStatus.OK Then Exit Sub
    '
    Dim txt As String = ""
    ' Decimals(ActEdt) sets the digit count of a fixed-point format. Example: 3 gives "F3", so an
    ' X of 12.34567 prints as 12.346.
    Dim dfmt As String = "F" & Decimals(ActEdt).ToString
    ' The keyword is matched by its first character: "2" labels X and Y, "3" labels X, Y and Z,
    ' and "E" labels Z only. Any other value leaves txt empty.
    If resKeys.StringResult.StartsWith("2") Then
      txt = String.Format("X:{0}  Y:{1}", resPkx.Value.X.ToString(dfmt), resPkx.Value.Y.ToString(dfmt))
    ElseIf resKeys.StringResult.StartsWith("3") Then
      txt = String.Format("X:{0}  Y:{1}  Z:{2}", resPkx.Value.X.ToString(dfmt), resPkx.Value.Y.ToString(dfmt), resPkx.Value.Z.ToString(dfmt))
    ElseIf resKeys.StringResult.StartsWith("E") Then
      txt = String.Format("Z:{0}", resPkx.Value.Z.ToString(dfmt))
    End If
    Using tr As Transaction = ActDbs.TransactionManager.StartTransaction
      ' The ordinate dimension runs from the picked coordinate to the label point and shows txt as
      ' its text.
      Call SupExtBlockRec.AddDimOrd(ActSpc, resPkx.Value, resPtx.Value, txt)
      tr.Commit()
    End Using
  End Sub

  ''' <summary>
  ''' Command: DrwFrc  Command to draw fractional point
  ''' </summary>
  Public Sub Fractional()
    SetCommandHelp(ActEdt, "")
    Dim optPnt As New PromptPointOptions(vbCrLf & "DS> First Point:")
    Dim resPnt As PromptPointResult = ActEdt.GetPoint(optPnt)
    If resPnt.Status <> PromptStatus.OK Then
      Exit Sub
    End If
    Dim optPtx As New PromptPointOptions(vbCrLf & "DS> Second Point:")
    optPtx.BasePoint = resPnt.Value
    optPtx.UseBasePoint = True
    Dim resPtx As PromptPointResult = ActEdt.GetPoint(optPtx)
    If resPtx.Status <> PromptStatus.OK Then
      Exit Sub
    End If
    Dim optNum As New PromptIntegerOptions(vbCrLf & "DS> Integer Numerator:")
    Dim resNum As PromptIntegerResult = ActEdt.GetInteger(optNum)
    If resNum.Status <> PromptStatus.OK Then
      Exit Sub
    End If
    Dim optDen As New PromptIntegerOptions(vbCrLf & "DS> Integer Denominator:")
    Dim resDen As PromptIntegerResult = ActEdt.GetInteger(optDen)
    If resDen.Status <> PromptStatus.OK Then
      Exit Sub
    End If
    Using tr As Transaction = ActDbs.TransactionManager.StartTransaction()
      Dim dist As Double = SupExtMath.Distance(resPnt.Value, resPtx.Value, False)
      ' The fraction is numerator over denominator, both converted to Double before dividing.
      ' Example: 3 and 4 give 0.75.
      Dim frac As Double = GenDouble.DivideBy(GenInteger.ToDouble(resNum.Value), GenInteger.ToDouble(resDen.Value))
      ' The end point lies that fraction of the way from the first point toward the second.
      ' Example: (0,0) to (8,0) with 0.75 gives (6,0), and the line runs from (0,0) to (6,0).
      Dim frpt As Point3d = SupExtPoint3d.PartWayTo(resPnt.Value, resPtx.Value, frac)
      Call SupExtBlockRec.AddLine(ActSpc, resPnt.Value, frpt)
      tr.Commit()
    End Using
  End Sub

  ''' <summary>
  ''' Command: DrwLabXy, Label the coordinates of a point picked on screen.
  ''' </summary>
  Public Sub LabelCoord()
    SetCommandHelp(ActEdt, "")
    '
    Dim optPkx As New PromptPointOptions(vbCrLf & "DS> Coordinate Point:")
    Dim resPkx As PromptPointResult = ActEdt.GetPoint(optPkx)
    If resPkx.Status <> PromptStatus.OK Then Exit Sub
    '
    Dim optPtx As New PromptPointOptions(vbCrLf & "DS> Label Point:")
    optPtx.UseBasePoint = True
    optPtx.BasePoint = resPkx.Value
    Dim resPtx As PromptPointResult = ActEdt.GetPoint(optPtx)
    If resPtx.Status <> PromptStatus.OK Then Exit Sub
    '
    Dim mText As String = ""
    ' Northing is Y and easting is X, and northing is written first. "\P" is the MText paragraph
    ' break, so the label has two lines. Example with F2: point (100.5, 200.25) gives "N:200.25"
    ' over "E:100.50".
    mText &= "N:" & resPkx.Value.Y.ToString("F" & Decimals(ActEdt))
    mText &= "\P" 'newline
    mText &= "E:" & resPkx.Value.X.ToString("F" & Decimals(ActEdt))
    Using tr As Transaction = ActDbs.TransactionManager.StartTransaction()
      Call SupExtBlockRec.AddDimOrd(ActSpc, resPkx.Value, resPtx.Value, mText)
      tr.Commit()
    End Using
  End Sub

  ''' <summary>
  ''' Command: DrwDimDir  Labels segment azimuth and distance.
  ''' </summary>
  Public Sub LabelDirDis(ByVal LabOpt As String)
    SetCommandHelp(ActEdt, "")
    Dim optEnt As New PromptEntityOptions(vbCrLf & "DS> Select Segment to Label:")
    Dim resEnt As PromptEntityResult = ActEdt.GetEntity(optEnt)
    If resEnt.Status <> PromptStatus.OK Then Exit Sub
    ' Three object snaps locate the segment. The nearest snap puts a point on it at the pick. The
    ' midpoint and endpoint snaps at that point then give the segment's middle and its end nearer
    ' the pick.
    Dim pntSta As Point3d = GetOsnap(ActEdt, resEnt.PickedPoint, "_nea", True)
    Dim pntMid As Point3d = GetOsnap(ActEdt, pntSta, "_mid", True)
    Dim pntEnd As Point3d = GetOsnap(ActEdt, pntSta, "_end", True)
    ' Going from the end toward the midpoint for twice their distance reaches the opposite end.
    ' Example: end (10,0) and midpoint (5,0) give (0,0), so pntTmp and pntEnd are the two ends.
    Dim pntTmp As Point3d = SupExtMath.PntPolar(pntEnd, SupExtMath.Azimuth(pntEnd, pntMid), SupExtMath.Distance(pntEnd, pntMid, False) * 2, Double.MinValue)
    '
    Dim razBtw As Double = SupExtMath.Azimuth(pntTmp, pntEnd)
    Dim dimRaz As String = GenFormat.FmtDmsAng(razBtw, 0)
    Dim azmRaz As String = GenFormat.FmtBearing(razBtw, 0, 0)
    Dim dimDis As String = SupExtMath.Distance(pntTmp, pntEnd, False).ToString("F" & Decimals(ActEdt))
    '
    Dim txtSiz As Double = CDbl(AcadApp.GetSystemVariable("TEXTSIZE"))
    Using tr As Transaction = ActDbs.TransactionManager.StartTransaction()
      Dim bTbRec As BlockTableRecord = SupExtDatabase.ModelSpace(ActDbs, OpenMode.ForWrite)
      ' The direction text sits on the +270 side, attached at its bottom. The distance text sits
      ' on the +90 side, attached at its top. Both are rotated to the segment's math angle. LabOpt
      ' "B" shows the bearing, and any other value shows the DMS angle.
      SupExtBlockRec.AddMtext(bTbRec, SupExtMath.PntPolar(pntMid, razBtw + 270, txtSiz * 0.35, Double.MinValue), SupExtMath.AngleMath(pntTmp, pntEnd), AttachmentPoint.BottomCenter, CStr(IIf(LabOpt = "B", azmRaz, dimRaz)))
      SupExtBlockRec.AddMtext(bTbRec, SupExtMath.PntPolar(pntMid, razBtw + 090, txtSiz * 0.35, Double.MinValue), SupExtMath.AngleMath(pntTmp, pntEnd), AttachmentPoint.TopCenter, dimDis)
      tr.Commit()
    End Using
  End Sub

  ''' <summary>
  ''' Command: DrwDimPnt  Labels distance along selected linear objects to a picked point
  ''' </summary>
  Public Sub LabelDisObj()
    SetCommandHelp(ActEdt, "")
    '
    Dim optPnt As New PromptPointOptions(vbCrLf & "DS> Point to measure from:")
    Dim resPnt As PromptPointResult = ActEdt.GetPoint(optPnt)
    If resPnt.Status <> PromptStatus.OK Then
      Exit Sub
    End If
    '
    Dim typs As New List(Of TypedValue)
    typs.Add(New TypedValue(DxfCode.Start, "*"))
    EchoString(ActEdt, "DS> Select Linear Objects ...", True)
    Dim filter As New SelectionFilter(typs.ToArray())
    Dim selRes As PromptSelectionResult = ActEdt.GetSelection(filter)
    If selRes.Status <> PromptStatus.OK Then
      Exit Sub
    End If
    Dim ids As New List(Of ObjectId)(selRes.Value.GetObjectIds)
    Using tr As Transaction = ActDbs.TransactionManager.StartTransaction
      For Each id As ObjectId In ids
        Dim ent As Entity = DirectCast(id.GetObject(OpenMode.ForRead), Entity)
        ' A non-linear entity is reported by its id and skipped, and the remaining entities are
        ' still labeled.
        If SupExtEntity.IsLinear(ent) Then
          Dim cuv As Curve = CType(ent, Curve)
          ' With extend false the foot is kept on the curve between its ends.
          Dim prx As Point3d = cuv.GetClosestPointTo(resPnt.Value, False)
          ' GetDistAtPoint measures along the curve from its start, so D is the foot point's
          ' station, not a straight-line distance.
          Dim prd As Double = cuv.GetDistAtPoint(prx)
          ' The text has two lines. The first is "D:" plus the station in N3 format (three
          ' decimals with group separators, depending on culture). The second is "O:" plus <>,
          ' which the dimension replaces with its measured length, i.e. the offset from the point
          ' to the foot.
          Dim dmTxt As String = "D:" & prd.ToString("N3") & "\PO:<>"
          Dim aliDim As AlignedDimension = SupExtBlockRec.AddDimAli(ActSpc, resPnt.Value, prx, dmTxt)
          ' Both extension lines are suppressed, so only the dimension line from the point to the
          ' curve shows.
          aliDim.Dimse1 = True
          aliDim.Dimse2 = True
        Else
          Dim repText As String = "DS> Selected Object [" & SupExtObjectId.AsString(id) & "] Not Linear !!!"
          EchoString(ActEdt, repText, True)
        End If
      Next
      tr.Commit()
    End Using
  End Sub

  ''' <summary>
  ''' Command: DrwDimOff Labels offset from selected line to selected points.
  ''' <remarks>This routine locates the closest point on the curve and draws distance
  ''' from that point to the source point. This will work if the source point has
  ''' been collocated to the curve and if not. If the source point is NOT collocated
  ''' to the curve than the label will be off by the perpendicular offset.</remarks>
  ''' </summary>
  Public Sub LabelDisOff()
    SetCommandHelp(ActEdt, "")
    Dim optEnt As New PromptEntityOptions(vbCrLf & "DS> Select Linear Object:")
    Dim resEnt As PromptEntityResult = ActEdt.GetEntity(optEnt)
    If resEnt.Status <> PromptStatus.OK Then
      Exit Sub
    End If
    '
    Dim typs As New List(Of TypedValue)
    ' Only block references and point entities pass the filter, and their Position gives each
    ' node's location.
    typs.Add(New TypedValue(DxfCode.Start, "INSERT,POINT"))
    EchoString(ActEdt, "DS> Select Nodal Objects ...", True)
    Dim filter As New SelectionFilter(typs.ToArray())
    Dim selRes As PromptSelectionResult = ActEdt.GetSelection(filter)
    If selRes.Status <> PromptStatus.OK Then
      Exit Sub
    End If
    Dim ids As New List(Of ObjectId)(selRes.Value.GetObjectIds)
    Using tr As Transaction = ActDbs.TransactionManager.StartTransaction
      Dim seg As Entity = DirectCast(resEnt.ObjectId.GetObject(OpenMode.ForRead), Entity)
      If SupExtEntity.IsLinear(seg) Then
        Dim cuv As Curve = CType(seg, Curve)
        For Each id As ObjectId In ids
          ' pnt starts as the default Point3d and is replaced for the two admitted entity types.
          Dim pnt As Point3d = Nothing
          Dim ent As Entity = DirectCast(id.GetObject(OpenMode.ForRead), Entity)
          If TypeOf ent Is BlockReference Then
            pnt = CType(ent, BlockReference).Position
          ElseIf TypeOf ent Is DBPoint Then
            pnt = CType(ent, DBPoint).Position
          End If
          If SupExtPoint3d.IsValid(pnt) Then
            ' Each node gets the same station-and-offset label as in DrwDimPnt, measured to its
            ' foot on the one selected curve.
            Dim prx As Point3d = cuv.GetClosestPointTo(pnt, False)
            Dim prd As Double = cuv.GetDistAtPoint(prx)
            Dim dmTxt As String = "D:" & prd.ToString("N3") & "\PO:<>"
            Dim aliDim As AlignedDimension = SupExtBlockRec.AddDimAli(ActSpc, pnt, prx, dmTxt)
            aliDim.Dimse1 = True
            aliDim.Dimse2 = True
          End If
        Next
      Else
        ' If the selected object is not linear, no labels are made, and the transaction commits
        ' with nothing added.
        EchoString(ActEdt, "DS> Selected Object Not Linear !!!", True)
      End If
      tr.Commit()
    End Using

  End Sub

  ''' <summary>
  ''' Command: DrwDimLen  Labels straight line segments with distance
  ''' </summary>
  Public Sub LabelDistance()
    SetCommandHelp(ActEdt, "")
    Dim curDimTad As Integer = CInt(AcadApp.GetSystemVariable("DIMTAD"))
    ' The current DIMTAD is shown because the new dimension copies the database setting, which
    ' decides which side of the line the text falls on.
    EchoString(ActEdt, "DS> DIMTAD 1=Above, 4=Below, Current=" & curDimTad, True)
    '
    Dim optEnt As New PromptEntityOptions("" & vbLf & "DS> Select Segment to Label:")
    optEnt.SetRejectMessage("" & vbLf & "DS> Selection Error !")
    ' Only lines and the three polyline kinds can be picked.
    optEnt.AddAllowedClass(GetType(Line), True)
    optEnt.AddAllowedClass(GetType(Polyline), True)
    optEnt.AddAllowedClass(GetType(Polyline2d), True)
    optEnt.AddAllowedClass(GetType(Polyline3d), True)
    Dim resEnt As PromptEntityResult = ActEdt.GetEntity(optEnt)
    If resEnt.Status <> PromptStatus.OK Then
      Exit Sub
    End If
    ' Endpoint and midpoint snaps at the pick give one end and the middle of the segment under the
    ' cursor. For a polyline this is the picked segment, not the whole polyline.
    Dim pntSta As Point3d = ActEdt.Snap("_END", resEnt.PickedPoint)
    Dim pntMid As Point3d = ActEdt.Snap("_MID", resEnt.PickedPoint)
    ' A factor of 2 from the end through the midpoint reaches the other end. Example: end (0,0)
    ' and midpoint (5,0) give (10,0).
    Dim pntRef As Point3d = SupExtPoint3d.PartWayTo(pntSta, pntMid, 2)
    Using tr As Transaction = ActDbs.TransactionManager.StartTransaction
      ' The dimension spans the segment end to end, and the text "<>" shows the measured length
      ' unchanged.
      Dim dim1 As AlignedDimension = SupExtBlockRec.AddDimAli(ActSpc, pntSta, pntRef, "<>")
      ' Dimension lines and extension lines are all suppressed, and the text stays aligned with
      ' the dimension instead of turning horizontal. Only the length text remains, lying along the
      ' segment.
      dim1.Dimsd1 = True
      dim1.Dimsd2 = True
      dim1.Dimse1 = True
      dim1.Dimse2 = True
      dim1.Dimtih = False
      dim1.Dimtoh = False
      dim1.Dimtad = ActDbs.Dimtad
      tr.Commit()
    End Using
  End Sub

  ''' <summary>
  ''' Command: DrwLabPrp  Labels object property from application field expression set in registry under application string
  ''' </summary>
  ''' <remarks>The registry has two settings under DrwLabPrp: KeyInd - key index to string list, 
  ''' AppFldLst - key string list set under application string. The purpose of the list is to 
  ''' collect the List access window order and associate number with the list. Like a document.
  ''' of access items.</remarks>
  Public Sub LabelProperties()
    SetCommandHelp(ActEdt, "")
    Dim sKeyNam As String = "DrwLabPrp"
    Dim sLstNam As String = "AppFldLst"
    ' Templates load from the registry as a map from name to field expression, sorted by name.
    ' Area and Length are added when absent, so the menu always has at least two entries.
    Dim oDicLst As SortedDictionary(Of String, String) = GenRegistry.RegDictionary("ZalvaVio", sLstNam)
    If Not oDicLst.ContainsKey("Area") Then
      ' OBJECTID is a placeholder that is replaced by the picked object's id when a label is made.
      oDicLst.Add("Area", "%<\AcObjProp Object(%<\_ObjId OBJECTID>%).Area>%")
    End If
    If Not oDicLst.ContainsKey("Length") Then
      oDicLst.Add("Length", "%<\AcObjProp Object(%<\_ObjId OBJECTID>%).Length>%")
    End If
    ' Menu numbers start at 1 and follow the sorted key order. Number 0 is kept for adding or
    ' editing a template.
    Dim keyCtr As Integer = 1
    EchoString(ActEdt, vbCrLf, True)
    EchoString(ActEdt, "0. Add/Edit", True)
    For Each kvp As KeyValuePair(Of String, String) In oDicLst
      EchoString(ActEdt, keyCtr.ToString & ". " & kvp.Key, True)
      keyCtr += 1
    Next
    ' Get user choice
    Dim keyInd As Integer = CInt(GenRegistry.RegGetValue("ZalvaVio", sKeyNam, "KeyInd", 1)) ' return index into list
    Dim optInt As New PromptIntegerOptions(vbCrLf & "DS> Process Field: ")
    ' The saved index is the default only while it still fits the list. Otherwise the default is
    ' 1.
    optInt.DefaultValue = IIf(keyInd <= oDicLst.Count, keyInd, 1)
    optInt.LowerLimit = 0
    ' The range 0 to Count matches the printed menu.
    optInt.UpperLimit = oDicLst.Count
    Dim resInt As PromptIntegerResult = ActEdt.GetInteger(optInt)
    If resInt.Status <> PromptStatus.OK Then Exit Sub
    '
    If resInt.Value = 0 Then
      '
      Dim expr As String = InputBox("Field Expression:", "Add/Edit Property", "").Trim
      ' The property name and the embedded object id are cut out of the typed expression. Every
      ' occurrence of the id text becomes OBJECTID, so the template fits any object. An existing
      ' name is overwritten.
      If GenStrings.IsValid(expr) Then
        Dim kword As String = GenStrings.Extract(expr, "%).", " ")
        Dim kclid As String = GenStrings.Extract(expr, "ObjId ", ">%")
        expr = expr.Replace(kclid, "OBJECTID")
        If Not oDicLst.ContainsKey(kword) Then
          oDicLst.Add(kword, expr)
        Else
          oDicLst(kword) = expr
        End If
      End If
    Else
      ' The chosen number maps back to a name by position, at index Value - 1 in the key list.
      Dim keyWrd As String = SupExtDictionary.KeyList(SupExtDictionary.ToDictionary(oDicLst))(resInt.Value - 1)
      EchoString(ActEdt, "DS> Field: " & keyWrd, True)
      EchoString(ActEdt, "DS> Template: " & oDicLst.Item(keyWrd), True)
      EchoString(ActEdt, StrDup(65, "-"), True)
      Dim kclTxt As String = oDicLst.Item(keyWrd)
      Dim isAbort As Boolean = False
      ' Labels are placed repeatedly until the object prompt returns None (Enter) or Cancel. A
      ' cancelled label point just asks for the next object.
      While Not isAbort
        ' Select the object
        Dim optEnt As New PromptEntityOptions(vbCrLf & "DS> Select Object to Label:")
        optEnt.AllowNone = True
        Dim resEnt As PromptEntityResult = ActEdt.GetEntity(optEnt)
        If resEnt.Status = PromptStatus.OK Then
          Dim optPtx As New PromptPointOptions(vbCrLf & "DS> Pick Label Point:")
          Dim resPtx As PromptPointResult = ActEdt.GetPoint(optPtx)
          If resPtx.Status = PromptStatus.OK Then
            Using tr As Transaction = ActDbs.TransactionManager.StartTransaction
              ' The MText is created at the picked point with rotation 0 and stand-by text, then
              ' turned into a field, so the label follows the object's property.
              Dim mtxId As ObjectId = SupExtBlockRec.AddMtext(SupExtDatabase.ModelSpace(ActDbs, OpenMode.ForWrite), resPtx.Value, 0, AttachmentPoint.MiddleCenter, "???")
              Dim mtxEnt As MText = CType(mtxId.GetObject(OpenMode.ForWrite), MText)
              SupExtText.SetTextAsField(mtxEnt, kclTxt.Replace("OBJECTID", SupExtObjectId.AsString(resEnt.ObjectId)))
              tr.Commit()
            End Using
          End If
        ElseIf resEnt.Status = PromptStatus.None Or resEnt.Status = PromptStatus.Cancel Then
          isAbort = True
        End If
      End While
    End If
    '
    GenRegistry.RegPutValue("ZalvaVio", sKeyNam, "KeyInd", resInt.Value)
    '
    For Each kvp As KeyValuePair(Of String, String) In oDicLst
      ' The last menu choice and every template, including seeds and edits, are written back after
      ' either branch.
      GenRegistry.RegPutValue("ZalvaVio", sLstNam, kvp.Key, kvp.Value)
    Next
  End Sub

  ''' <summary>
  ''' Command: DrwLeaBas  Draws basic leader.
  ''' </summary>
  Public Sub LeaderBasic()
    SetCommandHelp(ActEdt, "")
    Dim optPts As New PromptPointOptions(vbCrLf & "DS> Leader Start Point:")
    Dim resPts As PromptPointResult = ActEdt.GetPoint(optPts)
    If resPts.Status <> PromptStatus.OK Then Exit Sub
    '
    Dim optPte As New PromptPointOptions(vbCrLf & "DS> Leader End Point:")
    optPte.UseBasePoint = True
    optPte.BasePoint = resPts.Value
    Dim resPte As PromptPointResult = ActEdt.GetPoint(optPte)
    If resPte.Status <> PromptStatus.OK Then Exit Sub
    '
    Using tr As Transaction = ActDbs.TransactionManager.StartTransaction
      ' The multileader runs from the start point to the end point and has no text.
      SupExtBlockRec.AddMleader(ActSpc, resPts.Value, resPte.Value, "")
      tr.Commit()
    End Using
  End Sub

  ''' <summary>
  ''' Command: DrwLeaXyz  Leader with coordinate AND label options.
  ''' </summary>
  Public Sub LeaderCoordAdd()
    SetCommandHelp(ActEdt, "")
    Dim optPkx As New PromptPointOptions(vbCrLf & "DS> Coordinate Point:")
    Dim resPkx As PromptPointResult = ActEdt.GetPoint(optPkx)
    If resPkx.Status <> PromptStatus.OK Then Exit Sub
    '
    Dim optPtx As New PromptPointOptions(vbCrLf & "DS> Label Point:")
    optPtx.UseBasePoint = True
    optPtx.BasePoint = resPkx.Value
    Dim resPtx As PromptPointResult = ActEdt.GetPoint(optPtx)
    If resPtx.Status <> PromptStatus.OK Then Exit Sub
    '
    Dim mText As String = ""
    ' The X and Y prefixes come from shared settings under AppGenSet, defaulting to "E:" and "N:".
    Dim strPre As String = CStr(GenRegistry.RegGetValue("ZalvaVio", "AppGenSet", "LeaPrx", "E:"))
    Dim strPry As String = CStr(GenRegistry.RegGetValue("ZalvaVio", "AppGenSet", "LeaPry", "N:"))
    ' Y is written first only when the Y prefix starts with N and the X prefix starts with E. Any
    ' other pair puts X first. Example: "N:" and "E:" give N over E, while "Y=" and "X=" give X
    ' over Y.
    If strPry.StartsWith("N") AndAlso strPre.StartsWith("E") Then
      mText &= strPry & resPkx.Value.Y.ToString("F" & Decimals(ActEdt))
      mText &= "\P" 'newline
      mText &= strPre & resPkx.Value.X.ToString("F" & Decimals(ActEdt))
    Else
      mText &= strPre & resPkx.Value.X.ToString("F" & Decimals(ActEdt))
      mText &= "\P" 'newline
      mText &= strPry & resPkx.Value.Y.ToString("F" & Decimals(ActEdt))
    End If
    Using tr As Transaction = ActDbs.TransactionManager.StartTransaction
      ' The multileader goes to model space, with its arrow at the picked coordinate.
      SupExtBlockRec.AddMleader(SupExtDatabase.ModelSpace(ActDbs, OpenMode.ForWrite), resPkx.Value, resPtx.Value, mText)
      tr.Commit()
    End Using
  End Sub

  ''' <summary>
  ''' Command: DrwLeaXya  Leader with updated coordinate.
  ''' </summary>
  Public Sub LeaderCoordUpd()
    SetCommandHelp(ActEdt, "")
    Dim typs As New List(Of TypedValue)
    ' Only dimensions, classic leaders and multileaders can be selected, and each one's text is
    ' rebuilt from the point it annotates.
    typs.Add(New TypedValue(DxfCode.Start, "DIMENSION,LEADER,MULTILEADER"))
    Dim filter As New SelectionFilter(typs.ToArray())
    Dim selRes As PromptSelectionResult = ActEdt.GetSelection(filter)
    If selRes.Status <> PromptStatus.OK Then Exit Sub
    Using tr As Transaction = ActDbs.TransactionManager.StartTransaction
      For Each id As ObjectId In selRes.Value.GetObjectIds
        ' For dimensions other than OrdinateDimension, pntPos keeps this default of (0,0,0).
        Dim pntPos As New Point3d
        Dim ent As Entity = CType(id.GetObject(OpenMode.ForWrite), Entity)
        If TypeOf ent Is Dimension Then
          Dim dim1 As Dimension = CType(ent, Dimension)
          If TypeOf dim1 Is OrdinateDimension Then
            pntPos = CType(dim1, OrdinateDimension).Origin
          End If
        ElseIf TypeOf ent Is Leader Then
          pntPos = CType(ent, Leader).StartPoint
        ElseIf TypeOf ent Is MLeader Then
          pntPos = CType(ent, MLeader).GetFirstVertex(0)
        End If
        '
        Dim mText As String = ""
        ' The prefix order rule matches DrwLeaXyz, so updated and new labels read the same way.
        Dim strPre As String = CStr(GenRegistry.RegGetValue("ZalvaVio", "AppGenSet", "LeaPrx", "E:"))
        Dim strPry As String = CStr(GenRegistry.RegGetValue("ZalvaVio", "AppGenSet", "LeaPry", "N:"))
        If strPry.StartsWith("N") AndAlso strPre.StartsWith("E") Then
          mText &= strPry & pntPos.Y.ToString("F" & Decimals(ActEdt))
          mText &= "\P" 'newline
          mText &= strPre & pntPos.X.ToString("F" & Decimals(ActEdt))
        Else
          mText &= strPre & pntPos.X.ToString("F" & Decimals(ActEdt))
          mText &= "\P" 'newline
          mText &= strPry & pntPos.Y.ToString("F" & Decimals(ActEdt))
        End If
        ' SetText writes the rebuilt text into whichever of the three entity types was found.
        SupExtEntity.SetText(ent, mText)
      Next
      tr.Commit()
    End Using
  End Sub

  ''' <summary>
  ''' Command: DrwLeaDst  Draws leader to specified location with distance label
  ''' </summary>
  Public Sub LeaderDist()
    SetCommandHelp(ActEdt, "")
    Dim optEnt As New PromptEntityOptions(vbCrLf & "DS> Select Segment to Label:")
    Dim resEnt As PromptEntityResult = ActEdt.GetEntity(optEnt)
    If resEnt.Status <> PromptStatus.OK Then Exit Sub
    '
    Dim optPtx As New PromptPointOptions(vbCrLf & "DS> Label Point:")
    optPtx.UseBasePoint = True
    ' The label point is rubber-banded from the pick point.
    optPtx.BasePoint = resEnt.PickedPoint
    Dim resPtx As PromptPointResult = ActEdt.GetPoint(optPtx)
    If resPtx.Status <> PromptStatus.OK Then Exit Sub
    ' These are the same snap and reflection steps as DrwDimDir: the nearest point on the segment,
    ' its midpoint and nearer end, then the far end found by doubling the end-to-midpoint
    ' distance.
    Dim pntMid As Point3d = GetOsnap(ActEdt, resEnt.PickedPoint, "_nea", True)
    Dim pntBis As Point3d = GetOsnap(ActEdt, pntMid, "_mid", True)
    Dim pntEnd As Point3d = GetOsnap(ActEdt, pntMid, "_end", True)
    Dim pntTmp As Point3d = SupExtMath.PntPolar(pntEnd, SupExtMath.Azimuth(pntEnd, pntBis), SupExtMath.Distance(pntEnd, pntBis, False) * 2, Double.MinValue)
    Dim mTxt As String = SupExtMath.Distance(pntTmp, pntEnd, False).ToString("F" & Decimals(ActEdt))
    Using tr As Transaction = ActDbs.TransactionManager.StartTransaction
      ' The arrow starts at the raw pick point, not the snapped one, and the text is the segment
      ' length.
      SupExtBlockRec.AddMleader(SupExtDatabase.ModelSpace(ActDbs, OpenMode.ForWrite), resEnt.PickedPoint, resPtx.Value, mTxt)
      tr.Commit()
    End Using
  End Sub

  ''' <summary>
  ''' Command: DrwLeaSpl  Draws spline leader with text label
  ''' </summary>
  Public Sub LeaderSplined()
    SetCommandHelp(ActEdt, "")
    Dim optBps As New PromptPointOptions(vbCrLf & "DS> Begin Point:")
    Dim resBps As PromptPointResult = ActEdt.GetPoint(optBps)
    If resBps.Status <> PromptStatus.OK Then Exit Sub
    Dim optBpe As New PromptPointOptions(vbCrLf & "DS> End Point:")
    optBpe.UseBasePoint = True
    optBpe.BasePoint = resBps.Value
    Dim resBpe As PromptPointResult = ActEdt.GetPoint(optBpe)
    If resBpe.Status <> PromptStatus.OK Then Exit Sub
    Dim optTxt As New PromptStringOptions(vbCrLf & "DS> Leader Text:")
    Dim resTxt As PromptResult = ActEdt.GetString(optTxt)
    If resTxt.Status <> PromptStatus.OK Then Exit Sub
    Using tr As Transaction = ActDbs.TransactionManager.StartTransaction
      Dim mlId As ObjectId = SupExtBlockRec.AddMleader(ActSpc, resBps.Value, resBpe.Value, resTxt.StringResult)
      ' The leader is created straight, then reopened for write in the same transaction to switch
      ' it to a spline leader before commit.
      Dim mld As MLeader = CType(mlId.GetObject(OpenMode.ForWrite), MLeader)
      mld.LeaderLineType = LeaderType.SplineLeader
      tr.Commit()
    End Using
  End Sub

  ''' <summary>
  ''' Command: DrwLeaTxt  Draws leader with text.
  ''' </summary>
  Public Sub LeaderText()
    SetCommandHelp(ActEdt, "")
    Dim optBps As New PromptPointOptions(vbCrLf & "DS> Leader Start Point:")
    Dim resBps As PromptPointResult = ActEdt.GetPoint(optBps)
    If resBps.Status <> PromptStatus.OK Then Exit Sub
    '
    Dim optBpe As New PromptPointOptions(vbCrLf & "DS> Leader End Point:")
    optBpe.UseBasePoint = True
    optBpe.BasePoint = resBps.Value
    Dim resBpe As PromptPointResult = ActEdt.GetPoint(optBpe)
    If resBpe.Status <> PromptStatus.OK Then Exit Sub
    '
    Dim optTxt As New PromptStringOptions(vbCrLf & "DS> Leader Text:")
    Dim resTxt As PromptResult = ActEdt.GetString(optTxt)
    If resTxt.Status <> PromptStatus.OK Then Exit Sub
    Using tr As Transaction = ActDbs.TransactionManager.StartTransaction
      ' The multileader carries the typed string as its text and goes into the current space.
      Call SupExtBlockRec.AddMleader(ActSpc, resBps.Value, resBpe.Value, resTxt.StringResult)
      tr.Commit()
    End Using
  End Sub

  ''' <summary>
  ''' Command: DrwJmp Line jumps at intersections.
  ''' </summary>
  Public Sub LineJump()
    SetCommandHelp(ActEdt, "")
    Dim sRunCmd As Boolean = True
    Dim sKeyNam As String = "DrwLinJmp"
    ' Gap, reverse flag and style persist between runs. The gap defaults to the current text size,
    ' reverse to False and style to Round.
    Dim dGapDis As Double = CDbl(GenRegistry.RegGetValue("ZalvaVio", sKeyNam, "GapDis", TextSize(ActEdt)))
    Dim bResRev As Boolean = CBool(GenRegistry.RegGetValue("ZalvaVio", sKeyNam, "ResRev", "False"))
    Dim sStyTyp As String = CStr(GenRegistry.RegGetValue("ZalvaVio", sKeyNam, "StyTyp", "Round"))
    '
    While sRunCmd
      EchoString(ActEdt, "DS> Gap:" & dGapDis.ToString & ", Reverse:" & bResRev & ", Style:" & sStyTyp, True)
      Dim optKey As New PromptKeywordOptions(vbCrLf & "DS> Option:")
      optKey.Keywords.Add("Begin")
      optKey.Keywords.Add("Gap")
      optKey.Keywords.Add("Reverse")
      optKey.Keywords.Add("Style")
      optKey.Keywords.Default = "Begin"
      Dim resKey As PromptResult = ActEdt.GetKeywords(optKey)
      ' Enter (None) is accepted alongside OK, and the Select Case works from StringResult.
      If resKey.Status <> PromptStatus.OK AndAlso resKey.Status <> PromptStatus.None Then
        sRunCmd = False
      Else
        Select Case resKey.StringResult
          Case "Begin"
            Dim typs As New List(Of TypedValue)
            typs.Add(New TypedValue(DxfCode.Start, "MLINE,POLYLINE,LWPOLYLINE,SPLINE"))
            Dim filter As New SelectionFilter(typs.ToArray())
            ActEdt.WriteMessage(vbLf & "DS> Select Geometry to Add Jumps ...")
            Dim selJmp As PromptSelectionResult = ActEdt.GetSelection(filter)
            ' Cancelling either selection returns to the menu instead of ending the command.
            If selJmp.Status <> PromptStatus.OK Then Continue While
            ActEdt.WriteMessage(vbLf & "DS> Select Geometry to Intersect ...")
            Dim selInt As PromptSelectionResult = ActEdt.GetSelection(filter)
            If selInt.Status <> PromptStatus.OK Then Continue While
            Dim oDelLst As New List(Of ObjectId)
            ' razAng picks the side of the path that raised jump points go to: -90 normally and
            ' +90 when reversed.
            Dim razAng As Double = IIf(bResRev = "False", -90, 90)
            Dim intPol As Double = IIf(bResRev = "False", 1, -1)
            Dim jmpLst As New List(Of ObjectId)(selJmp.Value.GetObjectIds)
            Dim intLst As New List(Of ObjectId)(selInt.Value.GetObjectIds)
            Using tr As Transaction = ActDbs.TransactionManager.StartTransaction
              Dim bTbRec As BlockTableRecord = SupExtDatabase.ModelSpace(ActDbs, OpenMode.ForWrite)
              For Each jmpId As ObjectId In jmpLst
                Dim jmpEnt As Entity = CType(jmpId.GetObject(OpenMode.ForWrite), Entity)
                If Not TypeOf jmpEnt Is Curve Then Continue For
                ' Step 1. Get list of vertices
                Dim vLst As List(Of Vertex3d) = GenFigures.GetData(jmpEnt)
                Dim vSor As New SortedDictionary(Of Double, Vertex3d)
                ' Step 2. Sort the vertex list
                Dim jmpCur As Curve = CType(jmpEnt, Curve)
                ' The flattened copy is used only for measuring. It is never added to the database
                ' and is disposed at the end of each entity.
                Dim jmpLin As Curve = SupExtCurve.Flattened(jmpCur)
                For Each v As Vertex3d In vLst
                  Dim dst As Double = jmpLin.GetDistAtPoint(SupExtPoint3d.Flattened(v.Point, 0))
                  ' Keys must be unique, because SortedDictionary.Add throws ArgumentException
                  ' when a distance is already present.
                  vSor.Add(dst, v)
                Next
                ' Step 3. Rebuild the sorted dictionary with gaps and jumps
                For Each jmpId2 As ObjectId In intLst
                  ' An entity that is in both selections is not tested against itself.
                  If Not jmpId2.Equals(jmpId) Then
                    Dim jmpEnt2 As Entity = CType(jmpId2.GetObject(OpenMode.ForWrite), Entity)
                    Dim intPnts As New Point3dCollection
                    ' OnBothOperands keeps only crossings that lie on both entities as they are,
                    ' without extending either one.
                    jmpEnt.IntersectWith(jmpEnt2, Intersect.OnBothOperands, intPnts, IntPtr.Zero, IntPtr.Zero)
                    If intPnts.Count > 0 Then
                      For Each intPnt As Point3d In intPnts
                        Dim pntPos As Point3d = intPnt
                        ' Each crossing is projected onto the flattened path to find its
                        ' parameter. Crossings at exactly the start or end parameter are skipped,
                        ' so no jump forms at a path end.
                        pntPos = jmpLin.GetClosestPointTo(pntPos, False)
                        Dim vPrmPos As Double = jmpLin.GetParameterAtPoint(pntPos)
                        If vPrmPos > jmpLin.StartParam AndAlso vPrmPos < jmpLin.EndParam Then
                          Dim vDstPos As Double = jmpLin.GetDistanceAtParameter(vPrmPos)
                          ' The gap is centered on the crossing. Example: gap 2 at distance 10
                          ' puts the gap ends at distances 9 and 11, and their points are taken on
                          ' the original 3D curve.
                          Dim vDstBeg As Double = vDstPos - (dGapDis * 0.5)
                          Dim vPntBeg As Point3d = jmpCur.GetPointAtDist(vDstBeg)
                          Dim vDstEnd As Double = vDstPos + (dGapDis * 0.5)
                          Dim vPntEnd As Point3d = jmpCur.GetPointAtDist(vDstEnd)
                          ' razBtw is the direction across the gap, and adding razAng to it gives
                          ' the sideways direction for raised points.
                          Dim razBtw As Double = SupExtMath.Azimuth(vPntBeg, vPntEnd)
                          Dim vDstRun As Double = vDstBeg
                          Select Case sStyTyp
                            ' Angled: the apex is the midpoint of the gap, offset sideways by half
                            ' the gap. Keys stay inside the gap. Example: gap 2 starting at 9 gives
                            ' the keys 9, 10 and 11.
                            Case "Angled"
                              Dim v2 As New Vertex3d(vPntBeg, 0)
                              vSor.Add(vDstBeg, v2)
                              Dim vPntRef As Point3d = SupExtPoint3d.HalfWayTo(vPntBeg, vPntEnd)
                              vPntRef = SupExtMath.PntPolar(vPntRef, razBtw + razAng, dGapDis * 0.5, Double.MinValue)
                              vDstRun += (dGapDis * 0.5)
                              vSor.Add(vDstRun, New Vertex3d(vPntRef))
                              vDstRun += (dGapDis * 0.5)
                              Dim v3 As New Vertex3d(vPntEnd, 0)
                              vSor.Add(vDstRun, v3)
                            ' Boxed: up half a gap, across one gap, then down half a gap. Keys stay
                            ' inside the gap. Example: gap 2 starting at 9 gives keys 9, 9.5, 10.5
                            ' and 11.
                            Case "Boxed"
                              Dim v1 As New Vertex3d(vPntBeg, 0)
                              vSor.Add(vDstBeg, v1)
                              vDstRun += (dGapDis * 0.25)
                              Dim vPntRef As Point3d = SupExtMath.PntPolar(vPntBeg, razBtw + razAng, dGapDis * 0.5, Double.MinValue)
                              vSor.Add(vDstRun, New Vertex3d(vPntRef))
                              vDstRun += (dGapDis * 0.5)
                              vPntRef = SupExtMath.PntPolar(vPntEnd, razBtw + razAng, dGapDis * 0.5, Double.MinValue)
                              vSor.Add(vDstRun, New Vertex3d(vPntRef))
                              vDstRun += (dGapDis * 0.25)
                              Dim v2 As New Vertex3d(vPntEnd, 0)
                              vSor.Add(vDstRun, v2)
                            ' None marks a break. The gap ends become plain vertices, and a vertex
                            ' of Type -1 at the crossing tells step 4 where to split. Example: gap
                            ' 2 at distance 10 adds keys 9, 10 (the break) and 11.
                            Case "None"
                              Dim v1 As New Vertex3d(vPntBeg)
                              vSor.Add(vDstBeg, v1)
                              Dim v2 As New Vertex3d(pntPos, 0, -1)
                              vSor.Add(vDstPos, v2)
                              Dim v3 As New Vertex3d(vPntEnd, 0)
                              vSor.Add(vDstEnd, v3)
                            ' Round keeps only the two gap ends. The begin vertex gets 1 instead
                            ' of 0, the bulge of a half circle spanning the gap.
                            Case "Round"
                              Dim v1 As New Vertex3d(vPntBeg, 1)
                              vSor.Add(vDstBeg, v1)
                              Dim v2 As New Vertex3d(vPntEnd, 0)
                              vSor.Add(vDstEnd, v2)
                          End Select
                        End If
                      Next
                    End If
                  End If
                Next
                ' Step 4. Rebuild the geometry
                If sStyTyp.Equals("None") Then
                  ' Step 4 for None adds a sentinel break at Double.MaxValue, which sorts last and
                  ' forces the final piece to be written. Points collect until a Type -1 vertex,
                  ' which emits them as a new polyline with the source's properties and starts a
                  ' fresh list. The break point itself is dropped. Example: ends at 0 and 20 with
                  ' a crossing at 10 and gap 2 give pieces 0–9 and 11–20.
                  Dim p3dLst As New List(Of Point3d)
                  vSor.Add(Double.MaxValue, New Vertex3d(Point3d.Origin, 0, -1))
                  For Each kvp As KeyValuePair(Of Double, Vertex3d) In vSor
                    If kvp.Value.Type = -1 Then
                      Dim pln As Polyline = SupExtBlockRec.AddLwPolyline(bTbRec, p3dLst, Nothing)
                      pln.SetPropertiesFrom(jmpEnt)
                      p3dLst.Clear()
                    Else
                      p3dLst.Add(kvp.Value.Point)
                    End If
                  Next
                  ' The original entity is only queued here. It is erased after every entity has
                  ' been processed.
                  oDelLst.Add(jmpId)
                Else
                  ' The other styles rewrite the entity in place with the merged, distance-ordered
                  ' vertex list.
                  vLst.Clear()
                  For Each kvp As KeyValuePair(Of Double, Vertex3d) In vSor
                    vLst.Add(kvp.Value)
                  Next
                  GenFigures.SetData(jmpEnt, vLst)
                End If
                ' Dispose of the linear object
                jmpLin.Dispose()
              Next
              ' Erasing after the loop means a queued entity can still be read as a crossing
              ' partner for entities processed later.
              SupExtDatabase.ObjectErase(ActDbs, oDelLst)
              tr.Commit()
            End Using
            ' Begin ends the command whether or not any jumps were made.
            sRunCmd = False
          Case "Gap"
            Dim optDst As New PromptDistanceOptions(vbCrLf & "DS> Gap Distance:")
            optDst.DefaultValue = dGapDis
            Dim resDst As PromptDoubleResult = ActEdt.GetDistance(optDst)
            If resDst.Status <> PromptStatus.OK Then Continue While
            dGapDis = resDst.Value
            GenRegistry.RegPutValue("ZalvaVio", sKeyNam, "GapDis", dGapDis)
          Case "Reverse"
            ' Reverse toggles between the two values and saves the new value at once.
            If bResRev = "True" Then
              bResRev = "False"
            ElseIf bResRev = "False" Then
              bResRev = "True"
            End If
            GenRegistry.RegPutValue("ZalvaVio", sKeyNam, "ResRev", bResRev)
          Case "Style"
            Dim optKeyStyp As New PromptKeywordOptions(vbCrLf & "DS> Option:")
            optKeyStyp.Keywords.Add("Angled")
            optKeyStyp.Keywords.Add("Boxed")
            optKeyStyp.Keywords.Add("None")
            optKeyStyp.Keywords.Add("Round")
            optKeyStyp.Keywords.Default = sStyTyp
            Dim resKeyStyp As PromptResult = ActEdt.GetKeywords(optKeyStyp)
            ' Both OK and Enter (None) store the style result.
            If resKeyStyp.Status = PromptStatus.OK OrElse resKeyStyp.Status = PromptStatus.None Then
              sStyTyp = resKeyStyp.StringResult
              GenRegistry.RegPutValue("ZalvaVio", sKeyNam, "StyTyp", sStyTyp)
            End If
          Case Else
        End Select
      End If
    End While
  End Sub

  ''' <summary>
  ''' Command: DrwMskInt Masks(wipeout) interior of selected object
  ''' </summary>
  Public Sub MaskInterior()
    SetCommandHelp(ActEdt, "")
    Dim sKeyNam As String = "DrwMskInt"
    '
    Dim optKeys As New PromptKeywordOptions(vbCrLf & "DS> Masking Method:")
    optKeys.Keywords.Add("Hatch")
    optKeys.Keywords.Add("Wipeout")
    ' The default is the last saved method, or Wipeout on first use.
    optKeys.Keywords.Default = GenRegistry.RegGetValue("ZalvaVio", sKeyNam, "MthOpt", "Wipeout")
    Dim resKeys As PromptResult = ActEdt.GetKeywords(optKeys)
    If resKeys.Status <> PromptStatus.OK Then Exit Sub
    '
    Dim typs As New List(Of TypedValue)
    typs.Add(New TypedValue(DxfCode.Start, "*"))
    Dim filter As New SelectionFilter(typs.ToArray())
    Dim selRes As PromptSelectionResult = ActEdt.GetSelection(filter)
    If selRes.Status <> PromptStatus.OK Then Exit Sub
    '
    AcadApp.SetSystemVariable("SORTENTS", 127)
    '
    Dim optBnd As New PromptKeywordOptions(vbCrLf & "DS> Bind Mask/Geometry:")
    optBnd.Keywords.Add("Yes")
    optBnd.Keywords.Add("No")
    optBnd.Keywords.Default = GenRegistry.RegGetValue("ZalvaVio", sKeyNam, "BndOpt", "Yes")
    Dim resBnd As PromptResult = ActEdt.GetKeywords(optBnd)
    If resBnd.Status <> PromptStatus.OK Then Exit Sub
    '
    GenRegistry.RegPutValue("ZalvaVio", sKeyNam, "MthOpt", resKeys.StringResult)
    GenRegistry.RegPutValue("ZalvaVio", sKeyNam, "BndOpt", resBnd.StringResult)
    '
    Dim ids As New List(Of ObjectId)(selRes.Value.GetObjectIds)
    Using tr As Transaction = ActDbs.TransactionManager.StartTransaction
      For Each id As ObjectId In ids
        Dim ent As Entity = CType(id.GetObject(OpenMode.ForRead), Entity)
        ' Each mask goes into the block record that owns its source object.
        Dim bTbRec As BlockTableRecord = CType(ent.BlockId.GetObject(OpenMode.ForWrite), BlockTableRecord)
        ' The source's points outline the wipeout, while the hatch uses the object itself as its
        ' boundary.
        Dim geomLst As List(Of Point3d) = SupExtEntity.Points(ent, -1)
        Dim masking As Entity = Nothing
        Select Case resKeys.StringResult
          Case "Hatch"
            ' The hatch has the SOLID pattern, and its boundary is the selected object.
            Dim hatId As ObjectId = SupExtBlockRec.AddHatch(bTbRec, id, "SOLID", 1, True)
            masking = CType(hatId.GetObject(OpenMode.ForWrite), Hatch)
          Case "Wipeout"
            Dim wpo As New Wipeout()
            wpo.SetDatabaseDefaults()
            ' The wipeout frame is built in 2D with a +Z normal, so the source's Z values are
            ' dropped.
            wpo.SetFrom(SupExtPoint2d.ToCollection(SupExtPoint3d.To2D(geomLst)), New Vector3d(0, 0, 1))
            bTbRec.AppendEntity(wpo)
            tr.AddNewlyCreatedDBObject(wpo, True)
            masking = wpo
        End Select
        ' The source object is raised above its mask in draw order, so the mask hides what lies
        ' beneath without hiding the object.
        SupExtBlockRec.MoveToTop(bTbRec, SupExtObjectId.ToList(id))
        If resBnd.StringResult = "Yes" Then
          ' With Yes, each object and its mask go into a new anonymous group, so selecting one
          ' selects both.
          Dim anonGrp As Group = SupExtGroup.GroupAddAnon("")
          Dim oIdLst As New List(Of ObjectId)
          oIdLst.Add(id)
          oIdLst.Add(masking.ObjectId)
          SupExtGroup.AddObjectIds(anonGrp, oIdLst)
        End If
      Next
      tr.Commit()
    End Using
  End Sub

  ''' <summary>
  ''' Command: DrwPntPrc Points on linear object at percent distance value. Works with lines
  ''' arcs, ellipses, and splines.
  ''' </summary>
  Public Sub PointsAtPerc()
    SetCommandHelp(ActEdt, "")
    Dim optEnt As New PromptEntityOptions(vbCrLf & "DS> Select Linear Object:")
    Dim resEnt As PromptEntityResult = ActEdt.GetEntity(optEnt)
    If resEnt.Status <> PromptStatus.OK Then Exit Sub
    Dim isAbort As Boolean = False
    ' The same object is reused for every percentage until Enter, Cancel or any other non-OK
    ' result.
    While isAbort = False
      Dim optDbl As New PromptDoubleOptions(vbCrLf & "DS> Percent Distance (0.0 to 100.0):")
      optDbl.AllowNone = True
      Dim resDbl As PromptDoubleResult = ActEdt.GetDouble(optDbl)
      If resDbl.Status = PromptStatus.OK Then
        Using tr As Transaction = ActDbs.TransactionManager.StartTransaction
          Dim ent As Entity = CType(resEnt.ObjectId.GetObject(OpenMode.ForRead), Entity)
          If SupExtEntity.IsLinear(ent) Then
            ' The percentage is scaled to a fraction. Example: 25 gives 0.25, a quarter of the way
            ' along the curve.
            Dim dist As Point3d = SupExtCurve.PointAtPerc(CType(ent, Curve), resDbl.Value / 100, True)
            ' A point is added only when the helper returns a valid one. A non-linear object gives
            ' no point, but the loop goes on asking.
            If SupExtPoint3d.IsValid(dist) Then
              SupExtBlockRec.AddPoint(ActSpc, dist)
              EchoString(ActEdt, "DS> Point At: " & SupExtPoint3d.ToStringXYZ(dist, ""), True)
            End If
          End If
          tr.Commit()
        End Using
      Else
        isAbort = True
      End If
    End While
  End Sub


  ''' <summary>
  ''' Command: DrwShaRec Creates shadow rectangle with option for filleted corners.
  ''' Only two corners are required for definition as drawn parallel to world coordinate axis.
  ''' </summary>
  Public Sub ShadowRectangle()
    SetCommandHelp(ActEdt, "")
    Dim sKeyNam As String = "DrwShaRec"
    '
    Dim optKeys As New PromptKeywordOptions(vbCrLf & "DS> Draw Option: ")
    optKeys.Keywords.Add("Rounded")
    optKeys.Keywords.Add("Squared")
    optKeys.AllowNone = True
    optKeys.Keywords.Default = CStr(GenRegistry.RegGetValue("ZalvaVio", sKeyNam, "PmtRes", "Squared"))
    Dim resKeys As PromptResult = ActEdt.GetKeywords(optKeys)
    ' Enter (None) is accepted for the draw option as well as OK.
    If resKeys.Status <> PromptStatus.OK AndAlso resKeys.Status <> PromptStatus.None Then Exit Sub

    'width
    Dim optWid As New PromptDoubleOptions(vbCrLf & "DS> Polyline Width: ")
    optWid.AllowZero = False
    optWid.AllowNegative = False
    optWid.AllowNone = True
    optWid.DefaultValue = CDbl(GenRegistry.RegGetValue("ZalvaVio", sKeyNam, "WidRes", 0.1))
    ' UseDefaultValue lets Enter accept the saved width, and zero or negative widths are refused.
    optWid.UseDefaultValue = True

    Dim resWid As PromptDoubleResult = ActEdt.GetDouble(optWid)
    If resWid.Status <> PromptStatus.OK Then Exit Sub

    Dim dFilRes As Double = 0
    If resKeys.StringResult = "Rounded" Then
      Dim optFir As New PromptDoubleOptions(vbCrLf & "DS> Fillet Radius: ")
      optFir.AllowZero = False
      optFir.AllowNegative = False
      optFir.AllowNone = True
      optFir.DefaultValue = CDbl(GenRegistry.RegGetValue("ZalvaVio", sKeyNam, "FilRes", 0.25))
      Dim resFir As PromptDoubleResult = ActEdt.GetDouble(optFir)
      ' If no fillet value is entered, the radius stays 0.
      If resFir.Status = PromptStatus.OK Then
        dFilRes = resFir.Value
      End If
    End If

    Dim optPnt As New PromptPointOptions(vbCrLf & "DS> First Corner): ")
    Dim resPnt As PromptPointResult = ActEdt.GetPoint(optPnt)
    If resPnt.Status = PromptStatus.OK Then
      Dim optCnr As New PromptCornerOptions(vbCrLf & "DS> Other Corner): ", resPnt.Value)
      Dim resCnr As PromptPointResult = ActEdt.GetCorner(optCnr)
      If resCnr.Status = PromptStatus.OK Then
        ' Building extents from the two picks sorts the corners into minimum and maximum. Example:
        ' picks (5,1) and (2,4) give min (2,1) and max (5,4), whichever corner comes first.
        Dim extSqr As New Extents3d(resPnt.Value, resPnt.Value)
        extSqr.AddPoint(resPnt.Value)
        extSqr.AddPoint(resCnr.Value)
        If resKeys.StringResult = "Rounded" Then
          Using tr As Transaction = ActDbs.TransactionManager.StartTransaction
            ' The rounded variant takes the fillet radius as well as the width, while the squared
            ' variant takes only the width.
            Dim pln As Polyline = SupExtPolyline.PolyShadowRnd(SupExtExtents3d.Points2D(extSqr), resWid.Value, dFilRes)
            ActSpc.AppendEntity(pln)
            tr.AddNewlyCreatedDBObject(pln, True)
            tr.Commit()
          End Using
        ElseIf resKeys.StringResult = "Squared" Then
          Using tr As Transaction = ActDbs.TransactionManager.StartTransaction
            Dim pln As Polyline = SupExtPolyline.PolyShadowSqr(SupExtExtents3d.Points2D(extSqr), resWid.Value)
            ActSpc.AppendEntity(pln)
            tr.AddNewlyCreatedDBObject(pln, True)
            tr.Commit()
          End Using
        End If
      End If
    End If
    ' The settings are saved whenever the width prompt succeeded, even if no corner was picked.
    GenRegistry.RegPutValue("ZalvaVio", sKeyNam, "FilRes", dFilRes)
    GenRegistry.RegPutValue("ZalvaVio", sKeyNam, "PmtRes", resKeys.StringResult)
    GenRegistry.RegPutValue("ZalvaVio", sKeyNam, "WidRes", resWid.Value)
  End Sub

  ''' <summary>
  ''' Command: DrwShrPnt Draws a closed boundary polyline around selected nodal points.
  ''' </summary>
  Public Sub ShrinkPoints()
    SetCommandHelp(ActEdt, "")
    '
    Dim aType(0) As Short
    Dim aValue(0) As String
    ' The selection uses one DXF filter pair, type code 0 with GenOther's nodal type list, and
    ' returns entity ids as Long values.
    aType(0) = 0 : aValue(0) = GenOther.ObjPointsNodal
    Dim eids As List(Of Long) = AcdApp.PmtGetSelection("DS> Select Nodal Objects to Process ...", aType, aValue)
    Dim pntMin As GenTypeDef.PointXYZ
    If eids.Count > 0 Then
      Dim eObjs(eids.Count - 1) As GenTypeDef.PointXYZ
      ' The progress bar advances once per node while the nodes are read.
      ProgressInit(ActEdt, "Evaluating Nodes: ", eids.Count)
      Dim valMin As Double = Double.MaxValue
      For pnte As Long = 0 To eids.Count - 1
        ' Only the first point of each object serves as its node. The start is the node with the
        ' smallest X, and a tie keeps the first one found.
        Dim entPnts As List(Of GenTypeDef.PointXYZ) = GenOther.ObjPointsGetX(eids(pnte), -1)
        eObjs(pnte) = entPnts(0)
        If entPnts(0).X < valMin Then
          valMin = entPnts(0).X
          pntMin = entPnts(0)
        End If
        ProgressBump(ActEdt)
      Next
      ProgressStop(ActEdt)
      EchoString(ActEdt, "DS> Processing ... Please Wait", True)
      '
      Dim isExit As Boolean = False
      Dim oLinLst As New List(Of GenTypeDef.PointXYZ)
      oLinLst.Add(pntMin)
      ' pntTmp holds the walk's previous point. At the start it is a reference point 1 unit from
      ' the start at angle 0.
      Dim pntTmp As GenTypeDef.PointXYZ = GenMath.PntPolarX(oLinLst(oLinLst.Count - 1), 0, 1)
      Dim ilin As Long = 0
      Dim razMin As Double
      ' Each step picks the node with the smallest angle at the current point, measured from the
      ' previous point. Nodes equal to the current or previous point within 1e-8 are skipped. The
      ' walk stops when the chosen node is the start again or when no node qualifies.
      While Not isExit
        ilin = -1
        razMin = 360.0
        For pnte As Long = 0 To eObjs.Length - 1
          If Not (GenMath.PntEqualX(eObjs(pnte), oLinLst(oLinLst.Count - 1), False, 0.00000001) OrElse GenMath.PntEqualX(eObjs(pnte), pntTmp, False, 0.00000001)) Then
            Dim razTmp As Double = SupExtMath.Angle3P(GenTypeDef.XYZ2P3D(oLinLst(oLinLst.Count - 1)), GenTypeDef.XYZ2P3D(pntTmp), GenTypeDef.XYZ2P3D(eObjs(pnte)), True)
            If razTmp < razMin Then
              razMin = razTmp
              ilin = pnte
            End If
          End If
        Next
        If ilin > -1 Then
          ' Reaching the start node ends the walk without adding the start a second time, because
          ' the polyline is closed.
          If Not GenMath.PntEqualX(eObjs(ilin), oLinLst(0), True, 0.00000001) Then ' Not the entry point do this
            pntTmp = oLinLst(oLinLst.Count - 1)
            oLinLst.Add(eObjs(ilin))
          Else
            isExit = True
          End If
        Else
          isExit = True
        End If
      End While
      ' A closed polyline with at least two vertices is added to model space on the active layer
      ' and color, through the Gen helpers rather than a transaction.
      If oLinLst.Count >= 2 Then
        Dim plnObjx As New GenTypeDef.DsPolylineX
        plnObjx.Layer = ActiveLayer()
        plnObjx.Color = CInt(ActiveColor())
        GenPolyline.PolylineResizeX(plnObjx, oLinLst.Count, True)
        plnObjx.VtxPts = oLinLst.ToArray
        plnObjx.Closed = True
        GenOther.PolyAddX("Model", plnObjx)
      End If
    End If
  End Sub

  ''' <summary>
  ''' Command: DrwTrv Draw sub traverse
  ''' </summary>
  Public Sub Traverse()
    SetCommandHelp(ActEdt, "")
    '
    Dim optPnt As New PromptPointOptions(vbCrLf & "DS> Starting Point:")
    Dim resPnt As PromptPointResult = ActEdt.GetPoint(optPnt)
    If resPnt.Status <> PromptStatus.OK Then Exit Sub
    '
    Dim trvAng As Double = 0
    ' trvAng is an azimuth in degrees: North 0, East 90, South 180 and West 270. trvRes records
    ' how the loop ended: 1 for Close, 0 for other non-cancel exits such as Enter, and -1 for
    ' Cancel.
    Dim trvRes As Integer = -1
    Dim trvEnd As Boolean = False
    Dim trvPnt As Point3d = resPnt.Value
    DrawPointer(ActEdt, trvPnt, trvAng, 10)
    ' trvPts holds the traverse vertices, starting with the start point. Undo is offered only once
    ' at least one leg exists.
    Dim trvPts As New List(Of Point3d)(New Point3d() {trvPnt})
    '
    Using tr As Transaction = ActDbs.TransactionManager.StartTransaction()
      ' The prompt loop runs inside the outer transaction, and the polyline is written in a nested
      ' one.
      While Not trvEnd
        Dim optDst As New PromptDistanceOptions(vbCrLf & "DS> Enter Distance or :")
        optDst.Keywords.Add("Angle")
        optDst.Keywords.Add("Close")
        optDst.Keywords.Add("Flip")
        optDst.Keywords.Add("Left")
        optDst.Keywords.Add("Right")
        optDst.Keywords.Add("North")
        optDst.Keywords.Add("South")
        optDst.Keywords.Add("East")
        optDst.Keywords.Add("West")
        If trvPts.Count > 1 Then optDst.Keywords.Add("Undo")
        optDst.AllowNone = True
        Dim resDst As PromptDoubleResult = ActEdt.GetDistance(optDst)
        ' After each prompt, transient graphics are cleared and every leg is redrawn. The
        ' direction pointer is then redrawn at the current point.
        DrawClear(ActEdt)
        If trvPts.Count > 1 Then
          For pnte As Integer = 0 To trvPts.Count - 2
            DrawLine(ActEdt, trvPts(pnte + 0), trvPts(pnte + 1), 1)
          Next
        End If
        If resDst.Status = PromptStatus.Keyword Then
          Select Case resDst.StringResult.ToUpper
            Case "ANGLE"
              Dim optAng As New PromptAngleOptions(vbCrLf & "DS> Enter or Pick Two Points for New Angle Direction:")
              optAng.BasePoint = trvPnt
              optAng.UseBasePoint = True
              Dim resAng As PromptDoubleResult = ActEdt.GetAngle(optAng)
              ' A typed or picked angle is converted from a math angle to an azimuth.
              If resAng.Status = PromptStatus.OK Then trvAng = DotNetSupp.GenMath.Math2Azimuth(resAng.Value)
            Case "CLOSE" : trvEnd = True : trvRes = 1
            Case "EAST" : trvAng = 90.0
            ' Flip, Left and Right turn relative to the current direction, while North, East,
            ' South and West set an absolute one.
            Case "FLIP" : trvAng = trvAng + 180.0
            Case "LEFT" : trvAng = trvAng - 90.0
            Case "NORTH" : trvAng = 0.0
            Case "RIGHT" : trvAng = trvAng + 90.0
            Case "SOUTH" : trvAng = 180.0
            Case "UNDO"
              If trvPts.Count > 0 Then
                trvPts.RemoveAt(trvPts.Count - 1)
                ' Undo drops the last vertex and moves the current point back to the new last
                ' vertex.
                trvPnt = trvPts(trvPts.Count - 1)
                DrawClear(ActEdt)
                If trvPts.Count > 1 Then
                  For pnte As Integer = 0 To trvPts.Count - 2
                    DrawLine(ActEdt, trvPts(pnte + 0), trvPts(pnte + 1), 1)
                  Next
                End If
              End If
            Case "WEST" : trvAng = 270.0
            Case Else
          End Select
          If Not trvEnd Then
            ' One turn is wrapped back into range. Example: Left from 0 gives -90, which becomes
            ' 270, and Right from 300 gives 390, which becomes 30.
            If trvAng < 0 Then
              trvAng = 360.0 - Math.Abs(trvAng)
            ElseIf trvAng > 360.0 Then
              trvAng = trvAng - 360.0
            End If
          End If
        ElseIf resDst.Status = PromptStatus.OK Then
          Dim traDis As Double = resDst.Value
          ' A distance adds a leg along trvAng from the current point. Example: at (0,0) heading
          ' East, 100 gives (100,0).
          Dim traPnt As Point3d = SupExtMath.PntPolar(trvPnt, trvAng, traDis, Double.MinValue)
          DrawLine(ActEdt, trvPnt, traPnt, 1)
          trvPts.Add(traPnt)
          trvPnt = traPnt
        ElseIf resDst.Status = PromptStatus.Cancel Then
          trvEnd = True
          trvRes = -1
        Else
          ' Any other status, such as Enter with nothing typed, finishes with an open polyline.
          trvEnd = True
          trvRes = 0
        End If
        DrawPointer(ActEdt, trvPnt, trvAng, 10)
      End While
      ' Nothing is drawn on Cancel or when no leg exists. Close makes the polyline closed.
      If trvRes > -1 AndAlso trvPts.Count > 1 Then
        Dim iPlx As ObjectId = ObjectId.Null
        Using tr2 As Transaction = ActDbs.TransactionManager.StartTransaction
          Dim bTbRec As BlockTableRecord = SupExtDatabase.ModelSpace(ActDbs, OpenMode.ForWrite)
          Using pln As New Polyline(trvPts.Count)
            pln.SetDatabaseDefaults()
            For pnte As Integer = 0 To trvPts.Count - 1
              pln.AddVertexAt(pnte, SupExtPoint3d.To2D(trvPts(pnte)), 0.0, 0.0, 0.0)
            Next
            ' Plinegen makes the linetype pattern run continuously through the vertices.
            pln.Plinegen = True
            pln.Closed = IIf(trvRes = 1, True, False)
            bTbRec.AppendEntity(pln)
            tr2.AddNewlyCreatedDBObject(pln, True)
            iPlx = pln.ObjectId
          End Using
          tr2.Commit()
        End Using
      End If
      tr.Commit()
    End Using
    ' Transient graphics are cleared after both transactions have ended.
    DrawClear(ActEdt)
  End Sub

End Module
